' Stand-in for the HTML Help Workshop's compiler: hhc.exe PROJECT.hhp. It compiles the project by
' handing on to chmcmd (Debian's fp-utils), which writes the .chm that "Compiled file=" names, and
' writes the compiler's output to the file that "Error log file=" names (a name without a folder
' lies in the project's folder). Its exit code is chmcmd's.
Imports System.Diagnostics
Imports System.IO

Module Hhc
    Function Main(args() As String) As Integer
        Dim project As String = Path.GetFullPath(args(0).Replace("\", "/"))
        Dim folder As String = Path.GetDirectoryName(project)
        Dim start As New ProcessStartInfo("chmcmd", """" & project & """") With {
            .WorkingDirectory = folder, .UseShellExecute = False,
            .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using chmcmd As Process = Process.Start(start)
            Dim errors = chmcmd.StandardError.ReadToEndAsync()
            Dim output As String = chmcmd.StandardOutput.ReadToEnd() & errors.Result
            chmcmd.WaitForExit()
            Console.Write(output)
            For Each line As String In File.ReadAllLines(project)
                If line.StartsWith("Error log file=") Then
                    File.WriteAllText(Path.Combine(folder, line.Substring("Error log file=".Length).Replace("\", "/")), output)
                End If
            Next
            Return chmcmd.ExitCode
        End Using
    End Function
End Module
