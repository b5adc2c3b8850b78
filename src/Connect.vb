Option Strict Off
Option Explicit On

'''<summary>The object for implementing an add-in.</summary>
'''<seealso class='IDTExtensibility2' />
<System.Runtime.InteropServices.ProgId("HTMLHelp.Connect"), System.Runtime.InteropServices.Guid("14DF9B36-A0C2-4ED8-875D-C37D60EFCA7B")> _
Public Class Connect

	Implements Extensibility.IDTExtensibility2
    Implements EnvDTE.IDTCommandTarget

    ''' <summary>
    ''' Set in OnConnection from the host's application object and kept for the life of the
    ''' connection.
    ''' </summary>
    Dim applicationObject As EnvDTE.DTE
    Dim addInInstance As EnvDTE.AddIn
    ''' <summary>
    ''' Created in OnConnection. The menu click toggles it and OnDisconnection hides it, so both
    ''' need it to stay referenced.
    ''' </summary>
    Private windowToolWindow As EnvDTE.Window
    Dim objControl As VSUserControlHostLib.IVSUserControlHostCtl
    Private cbcShowHTMLHelpAddin As Microsoft.VisualStudio.CommandBars.CommandBarControl
    Public WithEvents cbcShowHTMLHelpAddinEvents As EnvDTE.CommandBarEvents
    Private cmdShowHTMLHelpAddin As EnvDTE.Command

    Public Sub OnBeginShutdown(ByRef custom As System.Array) _
    Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub

    Sub OnAddInsUpdate(ByRef custom As System.Array) _
    Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Sub OnStartupComplete(ByRef custom As System.Array) _
    Implements Extensibility.IDTExtensibility2.OnStartupComplete
    End Sub

    Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) _
   Implements Extensibility.IDTExtensibility2.OnDisconnection
        On Error GoTo ErrorHandler
        ' TypeOf ... Is is False for Nothing, so if OnConnection failed before creating the
        ' window, disconnecting skips this step.
        If TypeOf windowToolWindow Is EnvDTE.Window Then
            windowToolWindow.Visible = False
        End If
        Exit Sub
ErrorHandler:
        mdlMain.ErrorHandler(Err.GetException, True)
    End Sub

    Public Sub OnConnection( _
    ByVal application As Object, _
    ByVal connectMode As Extensibility.ext_ConnectMode, _
    ByVal addInInst As Object, _
    ByRef custom As System.Array) _
    Implements Extensibility.IDTExtensibility2.OnConnection


        Dim applicationAssembly As System.Reflection.Assembly
        Dim objUserControl As Control
        ' Left empty here; CreateToolWindow fills it through its ByRef argument with the host
        ' control instance.
        Dim objHostControl As Object
        Dim strToolWindowGuid As String
        Dim menuBarCmdBar As Microsoft.VisualStudio.CommandBars.CommandBar
        Dim menuBarCmp As Object

        Try

        ' Define a string variable to hold the GUID of the tool window.
        strToolWindowGuid = "{1DD350B5-D963-4f23-A891-038CAF417B7D}"

        ' Set application and addInInstance object variables.
        applicationObject = CType(application, EnvDTE.DTE)
        addInInstance = CType(addInInst, EnvDTE.AddIn)

        ' Create a tool window on which to host the user control.
        windowToolWindow = applicationObject.Windows.CreateToolWindow(addInInstance, _
        "VSUserControlHost.VSUserControlHostCtl", "HTML Help", _
        strToolWindowGuid, objHostControl)

        ' The window is shown on connect; later visibility changes come only from the menu click
        ' toggle.
        windowToolWindow.Visible = True

        ' Set an object variable to the user control host instance
        objControl = CType(objHostControl, VSUserControlHostLib.IVSUserControlHostCtl)

        ' Get the instance of the Control to set its properties.
        applicationAssembly = System.Reflection.Assembly.GetExecutingAssembly
        ' Loads the HTMLHelp.Control type from this add-in's own assembly file into the host, and
        ' returns the created control.
        objUserControl = objControl.HostUserControl(applicationAssembly.Location, _
        "HTMLHelp.Control")

        ' Set application object property for instance of the control.
        objUserControl.ApplicationObject = applicationObject

        ' Set object property for instance of the control.
        objUserControl.AddInInstance = addInInstance

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Create Command Buttons
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim objCommands As EnvDTE.Commands

        objCommands = applicationObject.Commands

        Try
            ' AddNamedCommand raises an error when the command already exists, for example from an
            ' earlier load. The Catch then fetches the existing one by its full name, which is the
            ' ProgID "HTMLHelp.Connect" plus the short name.
            cmdShowHTMLHelpAddin = objCommands.AddNamedCommand(addInInstance, "ShowHTMLHelp", "HTML Help", "Shows the HTML Help Window", True, 59, Nothing, CType(EnvDTE.vsCommandStatus.vsCommandStatusEnabled, Integer) Or CType(EnvDTE.vsCommandStatus.vsCommandStatusSupported, Integer))
        Catch ex As Exception
            cmdShowHTMLHelpAddin = objCommands.Item("HTMLHelp.Connect.ShowHTMLHelp", -1)
        End Try

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Create MenuBar Commands
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        'Find View menu
        menuBarCmdBar = CType(applicationObject.CommandBars("MenuBar"), Microsoft.VisualStudio.CommandBars.CommandBar)
        ' Menus are found by their English captions, including the "&" accelerator markers, which
        ' must match exactly. A failed lookup reaches mdlMain.ErrorHandler.
        menuBarCmp = menuBarCmdBar.Controls("&View")
        'Find Other Windows
        menuBarCmdBar = menuBarCmp.CommandBar
        menuBarCmp = menuBarCmdBar.Controls("Oth&er Windows")

        Dim menuBarPopup As Microsoft.VisualStudio.CommandBars.CommandBar
        menuBarPopup = menuBarCmp.CommandBar

        Try
            ' Position 1 puts the entry at the top of Other Windows. Temporary is True, so the
            ' control goes with the session and the next load does not find it there twice. A
            ' failure to add is reported, and the entry and its click are left out.
            cbcShowHTMLHelpAddin = menuBarPopup.Controls.Add(Microsoft.VisualStudio.CommandBars.MsoControlType.msoControlButton, 1, Nothing, 1, True)
        Catch ex As Exception
            mdlMain.ErrorHandler(ex, True)
            Exit Sub
        End Try


        With cbcShowHTMLHelpAddin
            .Visible = True
            .Caption = "HTML Help"
        End With
        ' Assigning to the WithEvents field attaches commandBarEvents_Click. The field must stay
        ' set for clicks to keep arriving.
        cbcShowHTMLHelpAddinEvents = applicationObject.Events.CommandBarEvents(cbcShowHTMLHelpAddin)

        Exit Sub
        Catch ex As Exception
            mdlMain.ErrorHandler(ex, True)
        End Try
    End Sub


    Public Sub Exec(ByVal cmdName As String, ByVal executeOption As EnvDTE.vsCommandExecOption, _
    ByRef varIn As Object, ByRef varOut As Object, ByRef handled As Boolean) Implements EnvDTE.IDTCommandTarget.Exec
        On Error GoTo ErrorHandler
        handled = False
        ' handled stays False for any other option or command, so the IDE routes those elsewhere.
        If (executeOption = EnvDTE.vsCommandExecOption.vsCommandExecOptionDoDefault) Then
            If (cmdName = "HTMLHelp.Connect.ShowHTMLHelp") Then
                windowToolWindow.Visible = True
                handled = True
                Exit Sub
            End If
        End If
        Exit Sub
ErrorHandler:
        mdlMain.ErrorHandler(Err.GetException, True)
    End Sub


    Public Sub QueryStatus(ByVal cmdName As String, ByVal neededText As EnvDTE.vsCommandStatusTextWanted, ByRef statusOption As EnvDTE.vsCommandStatus, ByRef commandText As Object) Implements EnvDTE.IDTCommandTarget.QueryStatus
        On Error GoTo ErrorHandler
        If (neededText = EnvDTE.vsCommandStatusTextWanted.vsCommandStatusTextWantedNone) Then
            If (cmdName = "HTMLHelp.Connect.ShowHTMLHelp") Then
                ' The two flags are distinct bits, so adding them gives the same value as Or.
                statusOption = CType(EnvDTE.vsCommandStatus.vsCommandStatusEnabled + EnvDTE.vsCommandStatus.vsCommandStatusSupported, EnvDTE.vsCommandStatus)
            Else
                statusOption = EnvDTE.vsCommandStatus.vsCommandStatusUnsupported
            End If
        End If
        Exit Sub
ErrorHandler:
        mdlMain.ErrorHandler(Err.GetException, True)
    End Sub

    Private Sub commandBarEvents_Click(ByVal CommandBarControl As Object, ByRef handled As Boolean, ByRef CancelDefault As Boolean) Handles cbcShowHTMLHelpAddinEvents.Click
        On Error GoTo ErrorHandler
        ' Each click flips the current state, so the menu entry both shows and hides the window.
        windowToolWindow.Visible = Not windowToolWindow.Visible
        Exit Sub
ErrorHandler:
        mdlMain.ErrorHandler(Err.GetException, True)

    End Sub
End Class
