''' <summary>
''' Tests drive the add-in through a simulated IDE. Each test builds a temporary help solution and
''' writes its settings before opening an Ide on it. It then presses toolbar buttons, clicks menus
''' or double-clicks listed files, and checks the files produced, the paths handed to the desktop
''' and any message texts returned. An empty result from Press, Click or DoubleClick counts as
''' success.
''' </summary>
Public Class ShellTests
    <Fact>
    Sub CompileHelpWritesTheChmThenOpensItAndTheLog()
        Using help As New HelpSolution, desktop As New Desktop
            help.WriteSettings("ShowLogFileAfterCompilation=True", "ShowCompiledHelpFileAfterCompilation=True")
            Using ide As New Ide(help.Sln)
                Assert.Empty(ide.Press(ide.AddIn.tbbCompileHelp))
                Assert.True(File.Exists(Path.Combine(help.HelpFolder, "Demo.chm")))
                Assert.Contains("Demo.chm", File.ReadAllText(Path.Combine(help.HelpFolder, "Demo.log")))
                ' The array comparison is ordered, so the chm must be reported before the log.
                Assert.Equal({help.HelpFolder & "/Demo.chm", help.HelpFolder & "/Demo.log"}, desktop.Opened(2))
            End Using
        End Using
    End Sub

    <Fact>
    Sub WorkshopAndCompiledHelpOpenWithTheirPrograms()
        Using help As New HelpSolution, desktop As New Desktop
            help.WriteSettings()
            ' A placeholder chm gives the view button something to open without compiling first.
            File.WriteAllText(Path.Combine(help.HelpFolder, "Demo.chm"), "compiled")
            Using ide As New Ide(help.Sln)
                Assert.Empty(ide.Press(ide.AddIn.tbbHelpWorkshop))
                Assert.Equal({help.Project}, desktop.Opened(1))
                Assert.Empty(ide.Press(ide.AddIn.tbbViewCompiledHelp))
                ' The project from the first press is expected after the chm, so this order must
                ' match how Opened reports paths.
                Assert.Equal({help.HelpFolder & "/Demo.chm", help.Project}, desktop.Opened(2))
            End Using
        End Using
    End Sub

    <Fact>
    Sub ListedFilesOpenWithTheDefaultApplication()
        Using help As New HelpSolution, desktop As New Desktop
            help.WriteSettings("EditHTMLFilesWithVisualStudio=False")
            Using ide As New Ide(help.Sln)
                Assert.Empty(ide.DoubleClick("intro.htm"))
                ide.Select("topic.html")
                ' The menu click runs under Modal.Run, and an empty list means no message box
                ' appeared.
                Assert.Empty(Modal.Run(AddressOf ide.AddIn.mnuHelpFilesEditDefault.PerformClick))
                Assert.Equal({help.HelpFolder & "/intro.htm", help.HelpFolder & "/topic.html"}, desktop.Opened(2))
                ' Only the "HTML Help" window may be owned by the host, so no editor window opens
                ' inside the IDE.
                Assert.Equal({"HTML Help"}, ide.Host.OwnedForms.Select(Function(f) f.Text))
            End Using
        End Using
    End Sub

    <Fact>
    Sub BuildingTheMonitoredProjectCompilesWhereTheConfigurationAllows()
        Using help As New HelpSolution
            Dim chm As String = Path.Combine(help.HelpFolder, "Demo.chm")
            ' The monitored project name matches nothing in the solution, so a Release build must
            ' leave the chm absent.
            help.WriteSettings("ProjectToMonitor=Missing")
            Using ide As New Ide(help.Sln)
                ide.Click("&Build", "Build Solution (&Release)")
                Assert.False(File.Exists(chm))
            End Using
            help.WriteSettings()
            Using ide As New Ide(help.Sln)
                ide.Click("&Build", "Build Solution (&Debug)")
                Assert.False(File.Exists(chm))
                Assert.Empty(ide.Click("&Build", "Build Solution (&Release)"))
                Assert.True(File.Exists(chm))
            End Using
        End Using
    End Sub

    <Fact>
    Sub AMissingFileIsToldAsTheShellAnswers()
        Using help As New HelpSolution
            ' The project sits under a folder that does not exist. Viewing the chm then reports a
            ' missing file, while the workshop reports a missing path.
            help.WriteSettings("HTMLHelpProjectPath=" & help.Folder & "/Missing/Demo.hhp")
            Using ide As New Ide(help.Sln)
                Assert.Equal({"File not found"}, ide.Press(ide.AddIn.tbbViewCompiledHelp))
                Assert.Equal({"Path not found"}, ide.Press(ide.AddIn.tbbHelpWorkshop))
            End Using
        End Using
    End Sub
End Class
