' Stand-in for the browser engine that Mono's WebBrowser control loads when MONO_BROWSER_ENGINE is
' webkit (none is installed here). It renders nothing: Navigate fetches the address over HTTP and,
' once the reply is in, raises LoadFinished on the UI thread with the reply's text (or the error's)
' as the text of the document's body. It must lie beside the .exe of the running process.

''' <summary>
''' The class Mono creates; every call on it is answered by a BrowserProxy.
''' </summary>
<BrowserProxy()> _
Public Class WebBrowser
    Inherits ContextBoundObject
End Class

<AttributeUsage(AttributeTargets.Class)> _
Public Class BrowserProxyAttribute
    Inherits ProxyAttribute

    Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
        Return CType(New BrowserProxy(serverType).GetTransparentProxy(), MarshalByRefObject)
    End Function
End Class

''' <summary>
''' Answers, by method name, the calls made on the engine (IWebBrowser) and on its navigation,
''' document and body, which are all this one object. Other calls get default values.
''' </summary>
Public Class BrowserProxy
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Private loadFinished As LoadFinishedEventHandler
    Private bodyText As String = ""

    Public Sub New(serverType As Type)
        MyBase.New(serverType)
    End Sub

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(fromType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return fromType.IsInterface AndAlso fromType.Assembly Is GetType(IWebBrowser).Assembly
    End Function

    Public Overrides Function Invoke(msg As IMessage) As IMessage
        If TypeOf msg Is IConstructionCallMessage Then
            Return EnterpriseServicesHelper.CreateConstructionReturnMessage(CType(msg, IConstructionCallMessage), CType(GetTransparentProxy(), MarshalByRefObject))
        End If
        Dim callMsg As IMethodCallMessage = CType(msg, IMethodCallMessage)
        Dim method As Reflection.MethodInfo = CType(callMsg.MethodBase, Reflection.MethodInfo)
        Dim result As Object = Nothing
        Select Case callMsg.MethodName
            Case "Load", "get_Initialized"
                result = True
            Case "get_Navigation", "get_Document", "get_Body"
                result = GetTransparentProxy()
            Case "get_InnerText"
                result = bodyText
            Case "add_LoadFinished"
                loadFinished = CType([Delegate].Combine(loadFinished, callMsg.Args(0)), LoadFinishedEventHandler)
            Case "Go"
                If TypeOf callMsg.Args(0) Is String Then Fetch(CStr(callMsg.Args(0)))
            Case Else
                If method.ReturnType.IsValueType AndAlso method.ReturnType IsNot GetType(Void) Then result = Activator.CreateInstance(method.ReturnType)
        End Select
        Return New ReturnMessage(result, Nothing, 0, callMsg.LogicalCallContext, callMsg)
    End Function

    ' WebClient raises its completion on the UI thread that called Go.
    Private Sub Fetch(url As String)
        Dim client As New WebClient()
        AddHandler client.DownloadStringCompleted,
            Sub(sender As Object, e As DownloadStringCompletedEventArgs)
                bodyText = If(e.Error Is Nothing, e.Result, e.Error.Message)
                If loadFinished IsNot Nothing Then loadFinished(GetTransparentProxy(), New LoadFinishedEventArgs(url))
                client.Dispose()
            End Sub
        client.DownloadStringAsync(New Uri(url))
    End Sub
End Class
