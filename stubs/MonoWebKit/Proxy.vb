' Part of the browser-engine stand-in (see Browser.vb). Mono creates Mono.WebKit.WebBrowser and casts
' it to IWebBrowser, an interface whose CreateNewWindow event returns a value, which Visual Basic
' cannot declare. So Mono.WebKit.WebBrowser is created as a remoting proxy that takes the cast and
' hands each call to the Engine member of the same name and signature.
Namespace Mono.WebKit
    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class EngineProxyAttribute
        Inherits Runtime.Remoting.Proxies.ProxyAttribute

        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Return CType(New EngineProxy(serverType).GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    Public Class EngineProxy
        Inherits Runtime.Remoting.Proxies.RealProxy
        Implements Runtime.Remoting.IRemotingTypeInfo

        Private ReadOnly Target As New Engine()

        Public Sub New(ByVal serverType As Type)
            MyBase.New(serverType)
        End Sub

        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            If TypeOf msg Is Runtime.Remoting.Activation.IConstructionCallMessage Then
                Return Runtime.Remoting.Services.EnterpriseServicesHelper.CreateConstructionReturnMessage(CType(msg, Runtime.Remoting.Activation.IConstructionCallMessage), CType(GetTransparentProxy(), MarshalByRefObject))
            End If
            Dim c As IMethodCallMessage = CType(msg, IMethodCallMessage)
            Try
                Dim method As Reflection.MethodInfo = GetType(Engine).GetMethod(c.MethodName, CType(c.MethodSignature, Type()))
                Return New ReturnMessage(method.Invoke(Target, c.Args), Nothing, 0, c.LogicalCallContext, c)
            Catch ex As Reflection.TargetInvocationException
                Return New ReturnMessage(ex.InnerException, c)
            End Try
        End Function

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements Runtime.Remoting.IRemotingTypeInfo.CanCastTo
            Return fromType Is GetType(IWebBrowser) OrElse fromType.IsAssignableFrom(GetType(WebBrowser))
        End Function

        Public Property TypeName As String Implements Runtime.Remoting.IRemotingTypeInfo.TypeName
    End Class
End Namespace
