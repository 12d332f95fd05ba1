' Stand-in browser engine (a renderer can't be had here). Mono's WebBrowser control loads it as
' Mono.WebKit.WebBrowser from the assembly mono-webkit when MONO_BROWSER_ENGINE=webkit, and casts it to
' IWebBrowser. Visual Basic can't declare that interface's CreateNewWindow event (its handler returns a
' value), so the class is context-bound and its proxy, Engine, answers the calls by name.
<Engine>
Public Class WebBrowser
    Inherits ContextBoundObject
End Class

<AttributeUsage(AttributeTargets.Class)>
Public Class EngineAttribute
    Inherits ProxyAttribute

    Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
        Return New Engine().GetTransparentProxy()
    End Function
End Class

' Loads each page over HTTP (through http_proxy), takes its <title>, keeps the history and raises the load
' events on the control's thread. It draws nothing; members that nothing calls stay empty.
Public Class Engine
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Private control As System.Windows.Forms.Control
    Private ReadOnly handlers As New Dictionary(Of String, [Delegate])
    Private ReadOnly history As New List(Of String)
    Private index As Integer = -1
    Private loaded As Object
    Private lastTitle As String = ""

    ' Not proxied as the context-bound class: Mono would then call a finalizer's Shutdown on no object.
    Public Sub New()
        MyBase.New(GetType(MarshalByRefObject))
    End Sub

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(type As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return type Is GetType(IWebBrowser) OrElse type Is GetType(INavigation)
    End Function

    Public Overrides Function Invoke(msg As IMessage) As IMessage
        If TypeOf msg Is IConstructionCallMessage Then Return EnterpriseServicesHelper.CreateConstructionReturnMessage(msg, GetTransparentProxy())
        Dim methodCall As IMethodCallMessage = msg
        Dim name As String = methodCall.MethodName
        Dim result As Object = Nothing
        Select Case name
            Case "Load"
                control = System.Windows.Forms.Control.FromHandle(methodCall.Args(0))
                result = True
            Case "get_Navigation"
                result = GetTransparentProxy()
            Case "get_Document"
                result = loaded
            Case "get_CanGoBack"
                result = index > 0
            Case "get_CanGoForward"
                result = index < history.Count - 1
            Case "Go"
                If methodCall.ArgCount = 1 AndAlso TypeOf methodCall.Args(0) Is String Then
                    history.RemoveRange(index + 1, history.Count - index - 1)
                    history.Add(methodCall.Args(0))
                    Open(history.Count - 1)
                End If
            Case "Back", "Forward"
                Dim target As Integer = index + If(name = "Back", -1, 1)
                result = target >= 0 AndAlso target < history.Count
                If result Then Open(target)
            Case Else
                If name.StartsWith("add_") OrElse name.StartsWith("remove_") Then
                    Dim key As String = name.Substring(name.IndexOf("_") + 1)
                    Dim current As [Delegate] = Nothing
                    handlers.TryGetValue(key, current)
                    handlers(key) = If(name.StartsWith("add_"), [Delegate].Combine(current, methodCall.Args(0)), [Delegate].Remove(current, methodCall.Args(0)))
                End If
        End Select
        Return New ReturnMessage(result, Nothing, 0, Nothing, methodCall)
    End Function

    Private Sub Raise(name As String, e As EventArgs)
        Dim handler As [Delegate] = Nothing
        If handlers.TryGetValue(name, handler) AndAlso handler IsNot Nothing Then handler.DynamicInvoke(GetTransparentProxy(), e)
    End Sub

    ' Fetches the page away from the control's thread, then finishes the load on it.
    Private Sub Open(i As Integer)
        index = i
        Dim url As String = history(i)
        Raise("LoadStarted", New LoadStartedEventArgs(url, ""))
        Threading.ThreadPool.QueueUserWorkItem(
            Sub()
                Dim html As String
                Try
                    html = New WebClient With {.Encoding = Text.Encoding.UTF8}.DownloadString(url)
                Catch ex As WebException When ex.Response IsNot Nothing
                    html = New IO.StreamReader(ex.Response.GetResponseStream()).ReadToEnd()
                End Try
                Dim title As String = Text.RegularExpressions.Regex.Match(html, "<title>(.*?)</title>").Groups(1).Value
                control.BeginInvoke(Sub() Finish(url, WebUtility.HtmlDecode(title)))
            End Sub)
    End Sub

    ' Mono's control never raises DocumentTitleChanged itself, so it is raised here when the title changes.
    Private Sub Finish(url As String, title As String)
        loaded = New Page(url, title).GetTransparentProxy()
        Raise("LoadCommited", New LoadCommitedEventArgs(url))
        Raise("LoadFinished", New LoadFinishedEventArgs(url))
        If title <> lastTitle Then
            lastTitle = title
            GetType(System.Windows.Forms.WebBrowser).GetMethod("OnDocumentTitleChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
        End If
    End Sub

    ' The loaded page: of IDocument's members only its Url and Title are asked for.
    Private Class Page
        Inherits RealProxy
        Private ReadOnly url, title As String

        Public Sub New(url As String, title As String)
            MyBase.New(GetType(IDocument))
            Me.url = url
            Me.title = title
        End Sub

        Public Overrides Function Invoke(msg As IMessage) As IMessage
            Dim methodCall As IMethodCallMessage = msg
            Return New ReturnMessage(If(methodCall.MethodName = "get_Url", url, title), Nothing, 0, Nothing, methodCall)
        End Function
    End Class
End Class
