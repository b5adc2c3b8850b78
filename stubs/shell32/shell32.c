/* Stand-in for Windows' shell32.dll: ShellExecuteA opens a file with the desktop's program for it
   (xdg-open). Mono finds it as libshell32.so beside the assembly that declares the call. */
#include <libgen.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <unistd.h>

/* Returns a value above 32 when the file was handed on, else Windows' code: 2 when the file is
   not there, 3 when its folder is not there. A backslash is read as a folder separator. */
int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters,
                  const char *directory, int show)
{
    struct stat info;
    char *path = strdup(file), *folder;
    for (char *c = path; *c; c++)
        if (*c == '\\')
            *c = '/';
    if (stat(path, &info) != 0) {
        folder = strdup(path);
        int code = stat(dirname(folder), &info) == 0 ? 2 : 3;
        free(folder);
        free(path);
        return code;
    }
    /* The opener runs in a grandchild, so it is neither waited for nor left a zombie. */
    pid_t child = fork();
    if (child == 0) {
        if (fork() == 0) {
            execlp("xdg-open", "xdg-open", path, (char *)NULL);
            _exit(127);
        }
        _exit(0);
    }
    waitpid(child, NULL, 0);
    free(path);
    return 42;
}
