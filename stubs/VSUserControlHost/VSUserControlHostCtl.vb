' Stand-in for the VSUserControlHost ActiveX control, which hosts a .NET UserControl inside a
' Visual Studio tool window. It loads the control's assembly, creates the control and fills itself
' with it.
Imports System.Windows.Forms

Public Interface IVSUserControlHostCtl
    Function HostUserControl(Assembly As String, [Class] As String) As Object
End Interface

<Runtime.InteropServices.ProgId("VSUserControlHost.VSUserControlHostCtl")>
Public Class VSUserControlHostCtl
    Inherits UserControl
    Implements IVSUserControlHostCtl

    Public Function HostUserControl(Assembly As String, [Class] As String) As Object Implements IVSUserControlHostCtl.HostUserControl
        Dim hosted As Control = CType(Reflection.Assembly.LoadFrom(Assembly).CreateInstance([Class]), Control)
        hosted.Dock = DockStyle.Fill
        Controls.Add(hosted)
        Return hosted
    End Function
End Class
