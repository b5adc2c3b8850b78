' Part of the Visual Studio stand-in: the automation objects that the add-in calls, as plain
' classes with only those members. InteropProxy hands each out as the interfaces it stands for.
Imports System.Text.RegularExpressions

''' <summary>DTE, with its Events, Windows and ItemOperations.</summary>
Public Class Dte
    Inherits MarshalByRefObject

    Private ReadOnly host As MainWindow
    Friend ReadOnly Proxy As Object
    Friend ReadOnly OpenSolution As New Solution
    Private ReadOnly solutionProxy As Object = InteropProxy.Wrap(OpenSolution)
    Private ReadOnly commandsProxy As Object
    Private ReadOnly commandBarsProxy As Object

    Public Sub New(host As MainWindow, menuBar As Menu)
        Me.host = host
        Proxy = InteropProxy.Wrap(Me)
        commandsProxy = InteropProxy.Wrap(New Commands(host))
        commandBarsProxy = InteropProxy.Wrap(New CommandBars(New MenuBar(menuBar)))
    End Sub

    Public ReadOnly Property Solution As Object
        Get
            Return solutionProxy
        End Get
    End Property

    Public ReadOnly Property Commands As Object
        Get
            Return commandsProxy
        End Get
    End Property

    Public ReadOnly Property CommandBars As Object
        Get
            Return commandBarsProxy
        End Get
    End Property

    ''' <summary>
    ''' Events, Windows and ItemOperations all return the DTE's own proxy, so their members live on
    ''' Dte, unlike Visual Studio, where each is a separate object.
    ''' </summary>
    Public ReadOnly Property Events As Object
        Get
            Return Proxy
        End Get
    End Property

    Public ReadOnly Property Windows As Object
        Get
            Return Proxy
        End Get
    End Property

    Public ReadOnly Property ItemOperations As Object
        Get
            Return Proxy
        End Get
    End Property

    Public ReadOnly Property SolutionEvents As Object
        Get
            Return solutionProxy
        End Get
    End Property

    Public ReadOnly Property BuildEvents As Object
        Get
            Return solutionProxy
        End Get
    End Property

    ''' <summary>A command bar control raises its own Click.</summary>
    Public ReadOnly Property CommandBarEvents(CommandBarControl As Object) As Object
        Get
            Return CommandBarControl
        End Get
    End Property

    ''' <summary>Hosts the control made from ProgID in a tool window, hidden until made visible.</summary>
    Public Function CreateToolWindow(AddInInst As Object, ProgID As String, Caption As String, GuidPosition As String, ByRef DocObj As Object) As Object
        DocObj = CreateObject(ProgID)
        Dim window As Form = host.NewWindow(Caption, CType(DocObj, Control))
        ' Closing a tool window hides it, as in Visual Studio.
        AddHandler window.FormClosing, Sub(sender, e)
                                           If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : window.Hide()
                                       End Sub
        Return InteropProxy.Wrap(New ToolWindow(window))
    End Function

    ''' <summary>Opens the file in a plain editor window that shows its text.</summary>
    Public Function OpenFile(FileName As String, ViewKind As String) As Object
        ' ViewKind is ignored and the text always shows in a plain text box, unlike Visual Studio,
        ' which opens the view that ViewKind names.
        Dim editor As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .Text = File.ReadAllText(FileName)}
        Dim window As Form = host.NewWindow(FileName, editor)
        window.Show()
        Return InteropProxy.Wrap(New ToolWindow(window))
    End Function
End Class

''' <summary>Solution and its Projects, which also raises SolutionEvents and BuildEvents.</summary>
Public Class Solution
    Inherits MarshalByRefObject

    Private ReadOnly projectList As New List(Of Object)

    Public Event Opened As EnvDTE._dispSolutionEvents_OpenedEventHandler
    Public Event BeforeClosing As EnvDTE._dispSolutionEvents_BeforeClosingEventHandler
    Public Event AfterClosing As EnvDTE._dispSolutionEvents_AfterClosingEventHandler
    Public Event OnBuildProjConfigDone As EnvDTE._dispBuildEvents_OnBuildProjConfigDoneEventHandler

    Public ReadOnly Property FullName As String = ""
    Public ReadOnly Property IsOpen As Boolean

    Public ReadOnly Property Projects As Object
        Get
            Return InteropProxy.Wrap(Me)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator
        Return projectList.GetEnumerator()
    End Function

    ''' <summary>Reads the projects from the .sln's lines Project("{type}") = "Name", "path", "{guid}".</summary>
    Public Sub Open(FileName As String)
        Close()
        For Each line As String In File.ReadAllLines(FileName)
            Dim m As Match = Regex.Match(line, "^Project\(""[^""]*""\)\s*=\s*""([^""]*)""\s*,\s*""([^""]*)""")
            If m.Success Then projectList.Add(InteropProxy.Wrap(New Project(m.Groups(1).Value, m.Groups(2).Value)))
        Next
        _FullName = Path.GetFullPath(FileName)
        _IsOpen = True
        RaiseEvent Opened()
    End Sub

    Public Sub Close()
        If Not IsOpen Then Exit Sub
        RaiseEvent BeforeClosing()
        projectList.Clear()
        _FullName = ""
        _IsOpen = False
        RaiseEvent AfterClosing()
    End Sub

    ''' <summary>Builds each project in the configuration, with success.</summary>
    Public Sub Build(configuration As String)
        For Each p As Object In projectList
            ' Compiles nothing and reports success (True) for each listed project, with the
            ' platform fixed as "Any CPU", unlike Visual Studio, which builds each project and
            ' reports its real outcome.
            RaiseEvent OnBuildProjConfigDone(CType(InteropProxy.Unwrap(p), Project).UniqueName, configuration, "Any CPU", configuration, True)
        Next
    End Sub
End Class

Public Class Project
    Inherits MarshalByRefObject

    Public ReadOnly Property Name As String
    ''' <summary>The project's path as the .sln writes it.</summary>
    Public ReadOnly Property UniqueName As String

    Public Sub New(name As String, uniqueName As String)
        Me.Name = name
        Me.UniqueName = uniqueName
    End Sub
End Class

Public Class AddIn
    Inherits MarshalByRefObject

    Public ReadOnly Property ProgID As String
    Public ReadOnly Property [Object] As Object

    Public Sub New(progID As String, instance As Object)
        Me.ProgID = progID
        [Object] = instance
    End Sub
End Class

''' <summary>Named commands, each listed in the Tools menu.</summary>
Public Class Commands
    Inherits MarshalByRefObject

    Private ReadOnly host As MainWindow
    Private ReadOnly registered As New Dictionary(Of String, Object)

    Public Sub New(host As MainWindow)
        Me.host = host
    End Sub

    Public Function AddNamedCommand(AddInInstance As Object, Name As String, ButtonText As String, Tooltip As String, MSOButton As Boolean, Bitmap As Integer, ByRef ContextUIGUIDs As Object(), vsCommandDisabledFlagsValue As Integer) As Object
        Dim owner As AddIn = CType(InteropProxy.Unwrap(AddInInstance), AddIn)
        Dim fullName As String = owner.ProgID & "." & Name
        If registered.ContainsKey(fullName) Then Throw New ArgumentException("The command " & fullName & " already exists.")
        registered(fullName) = InteropProxy.Wrap(New Command(fullName))
        host.AddToolsCommand(fullName, ButtonText, CType(owner.Object, EnvDTE.IDTCommandTarget))
        Return registered(fullName)
    End Function

    Public Function Item(index As Object, ID As Integer) As Object
        ' ID is ignored and index is only ever taken as a command name, unlike Visual Studio,
        ' which also accepts a numeric index.
        Return registered(CStr(index))
    End Function
End Class

Public Class Command
    Inherits MarshalByRefObject

    Public ReadOnly Property Name As String

    Public Sub New(name As String)
        Me.Name = name
    End Sub
End Class

''' <summary>A Window: a form owned by the main window.</summary>
Public Class ToolWindow
    Inherits MarshalByRefObject

    Private ReadOnly form As Form

    Public Sub New(form As Form)
        Me.form = form
    End Sub

    Public Property Visible As Boolean
        Get
            Return form.Visible
        End Get
        Set(value As Boolean)
            form.Visible = value
        End Set
    End Property
End Class

''' <summary>CommandBars: only the main window's "MenuBar".</summary>
Public Class CommandBars
    Inherits MarshalByRefObject

    Private ReadOnly menuBarProxy As Object

    Public Sub New(menuBar As MenuBar)
        menuBarProxy = InteropProxy.Wrap(menuBar)
    End Sub

    Default Public ReadOnly Property Item(index As Object) As Object
        Get
            ' Only "MenuBar" is known and any other name throws ArgumentException, unlike Visual
            ' Studio, which has many named command bars.
            If CStr(index) <> "MenuBar" Then Throw New ArgumentException("No command bar " & CStr(index))
            Return menuBarProxy
        End Get
    End Property
End Class

''' <summary>A CommandBar and its Controls: a menu and the items in it.</summary>
Public Class MenuBar
    Inherits MarshalByRefObject

    Private ReadOnly menu As Menu

    Public Sub New(menu As Menu)
        Me.menu = menu
    End Sub

    Public ReadOnly Property Controls As Object
        Get
            Return InteropProxy.Wrap(Me)
        End Get
    End Property

    ''' <summary>The control whose caption is index.</summary>
    Default Public ReadOnly Property Item(index As Object) As Object
        Get
            For Each entry As MenuItem In menu.MenuItems
                If entry.Text = CStr(index) Then Return MenuControl.For(entry)
            Next
            Throw New ArgumentException("No control " & CStr(index))
        End Get
    End Property

    ''' <summary>Inserts a menu item at the 1-based position Before, or at the end.</summary>
    Public Function Add(Type As Object, Id As Object, Parameter As Object, Before As Object, Temporary As Object) As Object
        ' Type, Id, Parameter and Temporary are ignored and a plain menu item is always added,
        ' unlike Visual Studio, which creates the kind of control that Type asks for.
        Dim entry As New MenuItem
        If Before Is Nothing OrElse TypeOf Before Is Reflection.Missing Then menu.MenuItems.Add(entry) Else menu.MenuItems.Add(CInt(Before) - 1, entry)
        Return MenuControl.For(entry)
    End Function
End Class

''' <summary>A CommandBarControl (a popup's CommandBar is its submenu), which raises its CommandBarEvents.</summary>
Public Class MenuControl
    Inherits MarshalByRefObject

    Private ReadOnly entry As MenuItem

    Public Event Click As EnvDTE._dispCommandBarControlEvents_ClickEventHandler

    Private Sub New(entry As MenuItem)
        Me.entry = entry
        AddHandler entry.Click, Sub()
                                    Dim handled, cancelDefault As Boolean
                                    RaiseEvent Click(InteropProxy.Wrap(Me), handled, cancelDefault)
                                End Sub
    End Sub

    ''' <summary>The one control of a menu item.</summary>
    Public Shared Function [For](entry As MenuItem) As Object
        If entry.Tag Is Nothing Then entry.Tag = InteropProxy.Wrap(New MenuControl(entry))
        Return entry.Tag
    End Function

    Public Property Caption As String
        Get
            Return entry.Text
        End Get
        Set(value As String)
            entry.Text = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return entry.Visible
        End Get
        Set(value As Boolean)
            entry.Visible = value
        End Set
    End Property

    Public ReadOnly Property CommandBar As Object
        Get
            Return InteropProxy.Wrap(New MenuBar(entry))
        End Get
    End Property
End Class
