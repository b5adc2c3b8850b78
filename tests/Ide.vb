' Test helpers: the Visual Studio stand-in driven as a user drives it, and the modal boxes that a
' step opens, answered in order.
Imports System.Diagnostics
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Modal
    ''' <summary>Runs a step. Each modal form it opens goes to the next answer, which reads or fills
    ''' the form and returns the result that closes it; a form beyond the answers is cancelled.
    ''' Returns each form's text: a message box's message, else its caption.</summary>
    Function Run(stepToRun As Action, ParamArray answers() As Func(Of Form, DialogResult)) As List(Of String)
        Dim seen As New List(Of String), answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
                                   If box Is Nothing Then Exit Sub
                                   answered.Add(box)
                                   Dim message As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   seen.Add(If(message Is Nothing, box.Text, CStr(message.GetValue(box))))
                                   Dim answer As Func(Of Form, DialogResult) = If(seen.Count <= answers.Length, answers(seen.Count - 1), Function(f) DialogResult.Cancel)
                                   ' Answered later, so that the timer goes on ticking for a box that the answer opens.
                                   box.BeginInvoke(Sub() box.DialogResult = answer(box))
                               End Sub
        timer.Start()
        Try
            stepToRun()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    Function OK(box As Form) As DialogResult
        Return DialogResult.OK
    End Function
End Module

Friend Class Ide
    Implements IDisposable

    Public ReadOnly Host As VisualStudio.MainWindow
    ''' <summary>The message boxes and dialogs that the start opened.</summary>
    Public ReadOnly Opened As List(Of String)

    Public Sub New(ParamArray args() As String)
        Host = New VisualStudio.MainWindow(args)
        Opened = Modal.Run(AddressOf Host.Show)
    End Sub

    ''' <summary>Finds a menu item by its captions, from the menu bar down.</summary>
    Public Function MenuItem(ParamArray captions() As String) As MenuItem
        Dim items As Menu.MenuItemCollection = Host.Menu.MenuItems
        Dim found As MenuItem = Nothing
        For Each caption As String In captions
            found = items.Cast(Of MenuItem).Single(Function(i) i.Text = caption)
            items = found.MenuItems
        Next
        Return found
    End Function

    Public Function Click(ParamArray captions() As String) As List(Of String)
        Return Modal.Run(AddressOf MenuItem(captions).PerformClick)
    End Function

    ''' <summary>Clicks a button of the add-in's toolbar.</summary>
    Public Function Press(button As ToolBarButton, ParamArray answers() As Func(Of Form, DialogResult)) As List(Of String)
        Dim onButtonClick As MethodInfo = GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return Modal.Run(Sub() onButtonClick.Invoke(AddIn.HTMLHelpToolbar, {New ToolBarButtonClickEventArgs(button)}), answers)
    End Function

    Public Sub [Select](fileName As String)
        For Each item As ListViewItem In AddIn.lvwHelpFiles.Items
            item.Selected = item.Text = fileName
        Next
    End Sub

    Public Function DoubleClick(fileName As String) As List(Of String)
        [Select](fileName)
        Dim onDoubleClick As MethodInfo = GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return Modal.Run(Sub() onDoubleClick.Invoke(AddIn.lvwHelpFiles, {EventArgs.Empty}))
    End Function

    ''' <summary>The IDE's editor window of a file.</summary>
    Public Function Editor(filePath As String) As Form
        Return Host.OwnedForms.Single(Function(f) f.Text = filePath)
    End Function

    ''' <summary>The files that the add-in lists.</summary>
    Public ReadOnly Property Listed As String()
        Get
            Return AddIn.lvwHelpFiles.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray()
        End Get
    End Property

    ''' <summary>The toolbar buttons that are enabled, by their tool tips.</summary>
    Public ReadOnly Property Enabled As String()
        Get
            Return AddIn.HTMLHelpToolbar.Buttons.Cast(Of ToolBarButton).Where(Function(b) b.Enabled AndAlso b.Style = ToolBarButtonStyle.PushButton).Select(Function(b) b.ToolTipText).ToArray()
        End Get
    End Property

    Public ReadOnly Property ToolWindow As Form
        Get
            Return Host.OwnedForms.Single(Function(f) f.Text = "HTML Help")
        End Get
    End Property

    ''' <summary>The add-in's control in its tool window.</summary>
    Public ReadOnly Property AddIn As Control
        Get
            Return CType(ToolWindow.Controls(0).Controls(0), Control)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Modal.Run(AddressOf Host.Close)
        Host.Dispose()
    End Sub
End Class

''' <summary>A solution of two projects on disk, with a help project whose folder holds two HTML
''' files and a text file.</summary>
Friend Class HelpSolution
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Sln As String = Path.Combine(Folder, "Demo.sln")
    Public ReadOnly HelpFolder As String = Path.Combine(Folder, "Help")
    Public ReadOnly Project As String = Path.Combine(HelpFolder, "Demo.hhp")
    Public ReadOnly Settings As String = Path.Combine(Folder, "HTML Help Settings.xml")

    Public Sub New()
        Directory.CreateDirectory(HelpFolder)
        File.WriteAllText(Sln, "Project(""{F184B08F-C81C-45F6-A57F-5ABD9991F28F}"") = ""DemoApp"", ""DemoApp\DemoApp.vbproj"", ""{6A0C4D2E-1B7F-4C55-9E3A-2F8D7B1C0A11}""" & vbLf &
                               "EndProject" & vbLf &
                               "Project(""{F184B08F-C81C-45F6-A57F-5ABD9991F28F}"") = ""Setup"", ""Setup\Setup.vbproj"", ""{6A0C4D2E-1B7F-4C55-9E3A-2F8D7B1C0A12}""" & vbLf &
                               "EndProject" & vbLf)
        File.WriteAllText(Path.Combine(HelpFolder, "intro.htm"), "<html><body><h1>Intro</h1></body></html>")
        File.WriteAllText(Path.Combine(HelpFolder, "topic.html"), "<html><body><p>Topic</p></body></html>")
        File.WriteAllText(Path.Combine(HelpFolder, "notes.txt"), "not help")
        File.WriteAllText(Project, "[OPTIONS]" & vbLf & "Compiled file=Demo.chm" & vbLf & "Default topic=intro.htm" & vbLf &
                                   "Error log file=Demo.log" & vbLf & "Title=Demo Help" & vbLf & vbLf &
                                   "[FILES]" & vbLf & "intro.htm" & vbLf & "topic.html" & vbLf)
    End Sub

    ''' <summary>Writes the settings file as the Options dialog leaves it, with these changes.</summary>
    Public Sub WriteSettings(ParamArray changes() As String)
        Dim values As New Dictionary(Of String, String) From {
            {"HTMLHelpWorkshopCompilerPath", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "hhc.exe")},
            {"HTMLHelpWorkshopPath", "hhw.exe"}, {"HTMLHELPFilesLocation", HelpFolder}, {"HTMLHelpProjectPath", Project},
            {"ShowLogFileAfterCompilation", "False"}, {"ShowCompiledHelpFileAfterCompilation", "False"},
            {"CompileHelpOnProjectBuild", "True"}, {"ProjectToMonitor", "Setup"}, {"CompileonDebugBuild", "False"},
            {"CompileonReleaseBuild", "True"}, {"EditHTMLFilesWithVisualStudio", "True"}}
        For Each change As String In changes
            values(change.Split("="c)(0)) = change.Split("="c)(1)
        Next
        File.WriteAllText(Settings, "<HTMLHelp><Settings><Version>1</Version>" &
                          String.Concat(values.Select(Function(v) "<" & v.Key & ">" & v.Value & "</" & v.Key & ">")) & "</Settings></HTMLHelp>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>Puts a recording xdg-open first on PATH, to see what the shell was asked to open.</summary>
Friend Class Desktop
    Implements IDisposable

    ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ReadOnly record As String = Path.Combine(folder, "opened")
    ReadOnly oldPath As String = Environment.GetEnvironmentVariable("PATH")

    Public Sub New()
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & record & """" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(folder, "xdg-open") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", folder & ":" & oldPath)
    End Sub

    ''' <summary>The files opened so far, in order of name, waiting a while for the count expected.</summary>
    Public Function Opened(expected As Integer) As String()
        Dim lines() As String = {}
        For attempt As Integer = 1 To 50
            If File.Exists(record) Then lines = File.ReadAllLines(record)
            If lines.Length >= expected Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return lines.OrderBy(Function(l) l).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("PATH", oldPath)
        Directory.Delete(folder, True)
    End Sub
End Class
