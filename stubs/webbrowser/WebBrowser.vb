' Stand-in for the browser engine that Mono's WebBrowser control loads when MONO_BROWSER_ENGINE is
' webkit (none is installed here). It renders nothing: Navigate fetches the address over HTTP and,
' once the reply is in, raises LoadFinished on the control's UI thread with the reply's text (or the error's)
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
    Private owner As Control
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
            Case "Load"
                owner = Control.FromHandle(CType(callMsg.Args(0), IntPtr))
                result = True
            Case "get_Initialized"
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

    ' The reply is fetched on a pool thread and handed to the UI thread of the control that loaded
    ' this engine.
    Private Sub Fetch(url As String)
        Threading.ThreadPool.QueueUserWorkItem(
            Sub()
                Dim text As String
                Try
                    Using client As New WebClient()
                        text = client.DownloadString(url)
                    End Using
                Catch e As WebException
                    text = e.Message
                End Try
                owner.BeginInvoke(New Action(
                    Sub()
                        bodyText = text
                        ' An error in the page's handlers goes where one from the message loop goes;
                        ' Mono would keep it in the unread result of BeginInvoke.
                        Try
                            If loadFinished IsNot Nothing Then loadFinished(GetTransparentProxy(), New LoadFinishedEventArgs(url))
                        Catch e As System.Exception
                            Application.OnThreadException(e)
                        End Try
                    End Sub))
            End Sub)
    End Sub
End Class
