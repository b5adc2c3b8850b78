Imports System.Xml.Linq

Public Class ControlTests
    ''' <summary>
    ''' Tool tips of every push button except New Help Project, in toolbar order; Enabled keeps that
    ''' order and Assert.Equal compares arrays in order, so these checks also fix the order of the
    ''' buttons.
    ''' </summary>
    Shared ReadOnly AllButNew As String() = {"Compile Help", "Open Help Workshop", "View Compiled Help", "Options"}

    <Fact>
    Sub OpeningASolutionWithoutSettingsEnablesOnlyNewHelpProject()
        ' help.Sln is passed as the command-line argument, so the host opens it in OnLoad after
        ' the add-in has connected; no settings file exists yet.
        Using help As New HelpSolution, ide As New Ide(help.Sln)
            Assert.Equal({"New Help Project"}, ide.Enabled)
            Assert.Empty(ide.Listed)
        End Using
    End Sub

    <Fact>
    Sub NewHelpProjectWritesTheSettingsAndListsTheHTMLFiles()
        Using help As New HelpSolution, ide As New Ide(help.Sln)
            Dim compiler As String = Nothing
            ' No answers are given, so Modal.Run cancels every box that opens during this press.
            Dim seen As List(Of String) = ide.Press(ide.AddIn.tbbNewHelpProject)
            ' With no answer given, the Options dialog was cancelled: nothing is written.
            Assert.Equal(2, seen.Count)
            Assert.False(File.Exists(help.Settings))

            ' The first answer accepts the review prompt with OK. The second reads the default
            ' compiler path from Options, types the help project path and clicks OK.
            seen = ide.Press(ide.AddIn.tbbNewHelpProject, AddressOf Modal.OK,
                             Function(box)
                                 Dim options As frmOptions = CType(box, frmOptions)
                                 compiler = options.txtHTMLHelpWorkshopCompiler.Text
                                 options.txtHTMLHelpProjectPath.Text = help.Project
                                 options.cmdOK.PerformClick()
                                 Return DialogResult.OK
                             End Function)
            Assert.Equal({"As this is a new HTML Help Project, please review the Add-in configuration.", "Options"}, seen)
            Assert.Equal("C:\Program Files\HTML Help Workshop\hhc.exe", compiler)
            Dim settings As XElement = XDocument.Load(help.Settings).Root.Element("Settings")
            Assert.Equal("1", settings.Element("Version").Value)
            ' Only the project path was typed, yet the files location comes back as the project's
            ' folder, and ProjectToMonitor as Setup, the solution's second project.
            Assert.Equal(help.HelpFolder, settings.Element("HTMLHELPFilesLocation").Value)
            Assert.Equal("Setup", settings.Element("ProjectToMonitor").Value)
            ' Twelve children, the same count as Version plus the eleven values that
            ' HelpSolution.WriteSettings writes.
            Assert.Equal(12, settings.Elements().Count())
            Assert.Equal(AllButNew, ide.Enabled)
            ' notes.txt lies in the same folder but is not an HTML file, so it is not listed.
            Assert.Equal({"intro.htm", "topic.html"}, ide.Listed)
        End Using
    End Sub

    <Fact>
    Sub OptionsShowsTheStoredSettingsSavesOnOKAndKeepsThemOnCancel()
        Using help As New HelpSolution
            ' With a blank project path and the files location set to the solution folder rather
            ' than the help folder, nothing is listed when the solution opens.
            help.WriteSettings("HTMLHELPFilesLocation=" & help.Folder, "HTMLHelpProjectPath=")
            Using ide As New Ide(help.Sln)
                Assert.Empty(ide.Listed)
                Dim shown As String = Nothing
                Dim seen As List(Of String) = ide.Press(ide.AddIn.tbbOptions,
                    Function(box)
                        Dim options As frmOptions = CType(box, frmOptions)
                        shown = options.txtHTMLHelpFilesLocation.Text & "|" & options.txtProjectToMonitor.Text
                        ' TabPage2 is selected before the browse buttons are clicked. Each browse
                        ' click opens a dialog that Modal.Run cancels, because only one answer is
                        ' given.
                        options.tbcOptions.SelectedTab = options.TabPage2
                        options.cmdHTMLHelpProjectPath.PerformClick()
                        options.cmdHTMLHelpFilesLocation.PerformClick()
                        ' Cleared here, yet after OK the files location is saved as the project's
                        ' folder, as the check on the saved file shows.
                        options.txtHTMLHelpFilesLocation.Text = ""
                        ' Typed by hand, a key at a time.
                        For Each typed As Char In help.Project : options.txtHTMLHelpProjectPath.Text &= typed : Next
                        options.txtProjectToMonitor.Text = "DemoApp"
                        options.cmdOK.PerformClick()
                        Return DialogResult.OK
                    End Function)
                Assert.Equal({"Options", "Select HTML Help Project", "Browse For Folder"}, seen)
                Assert.Equal(help.Folder & "|Setup", shown)
                Assert.Equal({"intro.htm", "topic.html"}, ide.Listed)
                Dim saved As String = File.ReadAllText(help.Settings)
                Assert.Contains("<HTMLHELPFilesLocation>" & help.HelpFolder & "</HTMLHELPFilesLocation>", saved)
                Assert.Contains("<ProjectToMonitor>DemoApp</ProjectToMonitor>", saved)

                ' Cancel after an edit must leave both the file on disk and the ProjectToMonitor
                ' held in memory unchanged.
                ide.Press(ide.AddIn.tbbOptions, Function(box)
                                                    CType(box, frmOptions).txtProjectToMonitor.Text = "Other"
                                                    Return DialogResult.Cancel
                                                End Function)
                Assert.Equal(saved, File.ReadAllText(help.Settings))
                Assert.Equal("DemoApp", ide.AddIn.ProjectToMonitor)
            End Using
        End Using
    End Sub

    <Fact>
    Sub OpeningASolutionWithSettingsReadsThemAndTheHelpProject()
        Using help As New HelpSolution
            help.WriteSettings("ProjectToMonitor=DemoApp")
            Using ide As New Ide(help.Sln)
                Assert.Equal("DemoApp", ide.AddIn.ProjectToMonitor)
                ' Demo.chm and Demo.log are the names the .hhp gives on its Compiled file and
                ' Error log file lines. The add-in reports them inside the project's folder.
                Assert.Equal(help.HelpFolder & "\Demo.chm", ide.AddIn.CompiledHTMLHelpFileLocation)
                Assert.Equal(help.HelpFolder & "\Demo.log", ide.AddIn.HTMLHelpProjectLogFile)
                Assert.Equal(AllButNew, ide.Enabled)
                Assert.Equal({"intro.htm", "topic.html"}, ide.Listed)
            End Using
        End Using
    End Sub

    <Fact>
    Sub ListedFilesOpenInTheIDEsEditor()
        Using help As New HelpSolution
            help.WriteSettings()
            Using ide As New Ide(help.Sln)
                ' DoubleClick selects the file and then raises the list's double-click. No box
                ' opens, and the file appears in an editor window that the IDE's OpenFile made.
                Assert.Empty(ide.DoubleClick("intro.htm"))
                Assert.Contains("<h1>Intro</h1>", ide.Editor(help.HelpFolder & "\intro.htm").Controls(0).Text)
                ide.Select("topic.html")
                ' The menu item acts on the file selected just before, topic.html, and opens it in
                ' a second editor window.
                Assert.Empty(Modal.Run(AddressOf ide.AddIn.mnuHelpFilesEditVisualStudio.PerformClick))
                Assert.Contains("<p>Topic</p>", ide.Editor(help.HelpFolder & "\topic.html").Controls(0).Text)
            End Using
        End Using
    End Sub

    <Fact>
    Sub ClosingTheSolutionSavesTheSettingsThenClearsTheWindow()
        Using help As New HelpSolution
            help.WriteSettings("ProjectToMonitor=DemoApp")
            Using ide As New Ide(help.Sln)
                ' Deleting the file first shows that closing the solution writes it afresh from
                ' the settings held in memory.
                File.Delete(help.Settings)
                Assert.Empty(ide.Click("&File", "&Close Solution"))
                Assert.Contains("<ProjectToMonitor>DemoApp</ProjectToMonitor>", File.ReadAllText(help.Settings))
                ' Unlike a fresh open without settings, not even New Help Project stays enabled
                ' once the solution is closed.
                Assert.Empty(ide.Enabled)
                Assert.Empty(ide.Listed)
            End Using
        End Using
    End Sub

    <Fact>
    Sub AnUnreadableSettingsFileIsReportedAndTheAddInGoesOn()
        Using help As New HelpSolution
            ' The text is not XML, so reading it fails when the solution opens. The add-in still
            ' accepts a project path through Options afterwards and rewrites the file as valid
            ' settings.
            File.WriteAllText(help.Settings, "not XML")
            Using ide As New Ide(help.Sln)
                Assert.Equal(2, ide.Opened.Count)
                Assert.Equal("Error Report", ide.Opened(1))
                ide.Press(ide.AddIn.tbbOptions, Function(box)
                                                    CType(box, frmOptions).txtHTMLHelpProjectPath.Text = help.Project
                                                    CType(box, frmOptions).cmdOK.PerformClick()
                                                    Return DialogResult.OK
                                                End Function)
                Assert.Equal({"intro.htm", "topic.html"}, ide.Listed)
                Assert.Contains("<Version>1</Version>", File.ReadAllText(help.Settings))
            End Using
        End Using
    End Sub
End Class
