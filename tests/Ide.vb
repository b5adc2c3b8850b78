' Test helpers: the Visual Studio stand-in driven as a user drives it, and the modal boxes that a
' step opens, answered in order.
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
                                   box.DialogResult = If(seen.Count <= answers.Length, answers(seen.Count - 1)(box), DialogResult.Cancel)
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
