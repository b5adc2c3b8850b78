' Part of the Visual Studio stand-in: hands each call made on an EnvDTE or CommandBars interface
' to the plain class behind the proxy, by the member's name (get_Solution, add_Opened, ...).
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

Public Class InteropProxy
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Private ReadOnly target As MarshalByRefObject

    Private Sub New(target As MarshalByRefObject)
        MyBase.New(target.GetType())
        Me.target = target
    End Sub

    ''' <summary>An object that casts to any interface of Visual Studio's interop assembly.</summary>
    Public Shared Function Wrap(target As MarshalByRefObject) As Object
        Return New InteropProxy(target).GetTransparentProxy()
    End Function

    ''' <summary>The plain object behind a proxy that Wrap made.</summary>
    Public Shared Function Unwrap(proxy As Object) As Object
        Return CType(RemotingServices.GetRealProxy(proxy), InteropProxy).target
    End Function

    Public Overrides Function Invoke(msg As IMessage) As IMessage
        Dim c As IMethodCallMessage = CType(msg, IMethodCallMessage)
        Dim args() As Object = c.Args
        Try
            Dim m As MethodInfo = target.GetType().GetMethod(c.MethodName, BindingFlags.Public Or BindingFlags.Instance)
            Dim result As Object = m.Invoke(target, args)
            Return New ReturnMessage(result, args, args.Length, c.LogicalCallContext, c)
        Catch ex As TargetInvocationException
            Return New ReturnMessage(ex.InnerException, c)
        End Try
    End Function

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(fromType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return fromType.Assembly Is GetType(EnvDTE.DTE).Assembly OrElse fromType.IsInstanceOfType(target)
    End Function
End Class
