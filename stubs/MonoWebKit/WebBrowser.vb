' Stand-in for a browser engine: Mono's WebBrowser loads it under MONO_BROWSER_ENGINE=webkit,
' as assembly mono-webkit, class Mono.WebKit.WebBrowser. It renders nothing; a navigation is
' only reported (LoadCommited, which the WebBrowser control turns into Navigated), so that the
' login dialog's own code runs.
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    ''' <summary>
    ''' Visual Basic can't declare the engine's CreateNewWindow event, whose handler returns a value,
    ''' so the engine answers as a proxy: creating this class gives an Engine's proxy instead.
    ''' </summary>
    <Engine.Attribute()>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    ''' <summary>
    ''' Answers the calls of IWebBrowser and of its INavigation. Load answers True, Go(url)
    ''' raises LoadCommited with the url; every other member does nothing or answers empty.
    ''' </summary>
    Public Class Engine
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private _loadCommited As LoadCommitedEventHandler

        Public Sub New()
            ' A proxy of the interface, not of the context-bound class: Mono calls the class's
            ' own, empty members directly where the contexts match, as on the finalizer thread.
            MyBase.New(GetType(IWebBrowser))
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType.IsAssignableFrom(GetType(IWebBrowser)) OrElse fromType Is GetType(INavigation)
        End Function

        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            Dim call_ As IMethodCallMessage = DirectCast(msg, IMethodCallMessage)
            If TypeOf msg Is IConstructionCallMessage Then Return New ConstructionReturn()
            Dim returnType As Type = DirectCast(call_.MethodBase, MethodInfo).ReturnType
            Dim result As Object = If(returnType.IsValueType AndAlso returnType IsNot GetType(Void), Activator.CreateInstance(returnType), Nothing)
            Select Case call_.MethodName
                Case "add_LoadCommited"
                    _loadCommited = DirectCast([Delegate].Combine(_loadCommited, call_.Args(0)), LoadCommitedEventHandler)
                Case "remove_LoadCommited"
                    _loadCommited = DirectCast([Delegate].Remove(_loadCommited, call_.Args(0)), LoadCommitedEventHandler)
                Case "Load"
                    result = True
                Case "get_Navigation"
                    result = GetTransparentProxy()
                Case "Go"
                    If TypeOf call_.Args(0) Is String AndAlso _loadCommited IsNot Nothing Then
                        _loadCommited(GetTransparentProxy(), New LoadCommitedEventArgs(CStr(call_.Args(0))))
                    End If
            End Select
            Return New ReturnMessage(result, Nothing, 0, call_.LogicalCallContext, call_)
        End Function

        Private Class ConstructionReturn
            Inherits ReturnMessage
            Implements IConstructionReturnMessage

            Public Sub New()
                MyBase.New(Nothing, Nothing, 0, Nothing, Nothing)
            End Sub

            Public Overloads ReadOnly Property OutArgs As Object() Implements IMethodReturnMessage.OutArgs
                Get
                    Return New Object() {}
                End Get
            End Property
        End Class

        <AttributeUsage(AttributeTargets.Class)>
        Public Class Attribute
            Inherits ProxyAttribute

            Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
                Return DirectCast(New Engine().GetTransparentProxy(), MarshalByRefObject)
            End Function
        End Class

    End Class

End Namespace
