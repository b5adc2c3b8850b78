' Part of the Visual Studio stand-in: the IDE's main window and its start,
' devenv.exe [Solution.sln]. It loads the add-in as Visual Studio does, by ProgId, and hands it
' the automation objects (Automation.vb) that it calls.
Public Class MainWindow
    Inherits Form

    Const AddInProgId As String = "HTMLHelp.Connect"

    Private ReadOnly dte As Dte
    Private ReadOnly solutionPath As String
    Private ReadOnly toolsMenu As MenuItem
    Private addIn As Extensibility.IDTExtensibility2
    Private custom As Array = New Object() {}

    Public Shared Sub Main(args() As String)
        Application.Run(New MainWindow(args))
    End Sub

    Public Sub New(args() As String)
        Text = "Visual Studio"
        Size = New Drawing.Size(800, 600)
        Menu = New MainMenu
        Menu.MenuItems.Add("&File", {New MenuItem("&Open Solution...", AddressOf OpenSolution),
                                     New MenuItem("&Close Solution", Sub() dte.OpenSolution.Close()),
                                     New MenuItem("E&xit", Sub() Close())})
        Menu.MenuItems.Add("&View", {New MenuItem("Oth&er Windows")})
        Menu.MenuItems.Add("&Build", {New MenuItem("Build Solution (&Debug)", Sub() dte.OpenSolution.Build("Debug")),
                                      New MenuItem("Build Solution (&Release)", Sub() dte.OpenSolution.Build("Release"))})
        toolsMenu = Menu.MenuItems.Add("&Tools")
        dte = New Dte(Me, Menu)
        If args.Length > 0 Then solutionPath = args(0)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Dim instance As Object = CreateObject(AddInProgId)
        addIn = CType(instance, Extensibility.IDTExtensibility2)
        ' Connects only the one add-in named by AddInProgId, always in ext_cm_Startup mode and
        ' with an empty custom array, unlike Visual Studio, which loads each registered add-in and
        ' may connect it in other modes.
        addIn.OnConnection(dte.Proxy, Extensibility.ext_ConnectMode.ext_cm_Startup, InteropProxy.Wrap(New AddIn(AddInProgId, instance)), custom)
        addIn.OnStartupComplete(custom)
        If solutionPath IsNot Nothing Then dte.OpenSolution.Open(solutionPath)
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        addIn.OnBeginShutdown(custom)
        addIn.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, custom)
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub OpenSolution()
        Using dialog As New OpenFileDialog With {.Filter = "Solution Files (*.sln)|*.sln"}
            If dialog.ShowDialog(Me) = DialogResult.OK Then dte.OpenSolution.Open(dialog.FileName)
        End Using
    End Sub

    ''' <summary>A window owned by this one, showing content.</summary>
    Friend Function NewWindow(caption As String, content As Control) As Form
        Dim window As New Form With {.Text = caption, .Owner = Me, .Size = New Drawing.Size(320, 420)}
        content.Dock = DockStyle.Fill
        window.Controls.Add(content)
        Return window
    End Function

    ''' <summary>Lists a named command in the Tools menu. Choosing it asks the add-in's QueryStatus,
    ''' and runs Exec when the command is enabled.</summary>
    Friend Sub AddToolsCommand(name As String, caption As String, target As EnvDTE.IDTCommandTarget)
        toolsMenu.MenuItems.Add(caption, Sub()
                                             Dim status As EnvDTE.vsCommandStatus, text As Object = Nothing, handled As Boolean
                                             target.QueryStatus(name, EnvDTE.vsCommandStatusTextWanted.vsCommandStatusTextWantedNone, status, text)
                                             If (status And EnvDTE.vsCommandStatus.vsCommandStatusEnabled) <> 0 Then
                                                 target.Exec(name, EnvDTE.vsCommandExecOption.vsCommandExecOptionDoDefault, Nothing, Nothing, handled)
                                             End If
                                         End Sub)
    End Sub
End Class
