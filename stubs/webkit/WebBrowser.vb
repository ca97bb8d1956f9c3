' Stand-in page engine for Mono's WebBrowser control, which has no engine here (MONO_BROWSER_ENGINE=webkit selects this one).
' It fetches pages over HTTP, keeps a history and shows the current document's HTML as plain text: it runs no script and lays out nothing.
' It serves as the control's IWebBrowser, INavigation, IDocument and IElement through the Engine proxy below.
<Engine>
Public Class WebBrowser
    Inherits ContextBoundObject

    Private host As Control
    Private ReadOnly view As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
    Private ReadOnly history As New List(Of String)
    Private index As Integer = -1
    Private html As String = ""

    Public Event LoadStarted As LoadStartedEventHandler
    Public Event LoadCommited As LoadCommitedEventHandler
    Public Event LoadFinished As LoadFinishedEventHandler

    Public Function Load(ByVal handle As IntPtr, ByVal width As Integer, ByVal height As Integer) As Boolean
        host = Control.FromHandle(handle)
        host.Controls.Add(view)
        Return True
    End Function

    Public Sub Go(ByVal url As String)
        history.RemoveRange(index + 1, history.Count - index - 1)
        history.Add(url)
        Show(1)
    End Sub

    Public Function Back() As Boolean
        Return CanGoBack AndAlso Show(-1)
    End Function

    Public Function Forward() As Boolean
        Return CanGoForward AndAlso Show(1)
    End Function

    Public Sub Reload(ByVal [option] As ReloadOption)
        If index >= 0 Then Show(0)
    End Sub

    ' Moves through the history by offset; the page loads after the caller has returned, on the UI thread, as in a browser.
    Private Function Show(ByVal offset As Integer) As Boolean
        index += offset
        Dim address = Url
        host.BeginInvoke(New Action(Sub() Fetch(address)))
        Return True
    End Function

    Private Sub Fetch(ByVal address As String)
        RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(address, ""))
        Try
            OuterHTML = If(address = "about:blank", "", New Net.WebClient With {.Encoding = Text.Encoding.UTF8}.DownloadString(address))
        Catch ex As System.Exception
            OuterHTML = ex.Message
        End Try
        RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(address))
        RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(address))
    End Sub

    Public ReadOnly Property CanGoBack As Boolean
        Get
            Return index > 0
        End Get
    End Property

    Public ReadOnly Property CanGoForward As Boolean
        Get
            Return index < history.Count - 1
        End Get
    End Property

    Public ReadOnly Property Url As String
        Get
            Return If(index < 0, Nothing, history(index))
        End Get
    End Property

    ' The shown document's HTML: WebBrowser.DocumentText reads and replaces it.
    Public Property OuterHTML As String
        Get
            Return html
        End Get
        Set(ByVal value As String)
            html = value
            view.Text = value
        End Set
    End Property

    Public ReadOnly Property Navigation As WebBrowser
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Document As WebBrowser
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property DocumentElement As WebBrowser
        Get
            Return Me
        End Get
    End Property
End Class

' Puts each new WebBrowser behind an Engine proxy.
<AttributeUsage(AttributeTargets.Class)>
Public Class EngineAttribute
    Inherits ProxyAttribute

    Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
        Return New Engine(serverType).GetTransparentProxy()
    End Function
End Class

' Visual Basic can't implement IWebBrowser as a class (its CreateNewWindow event's delegate returns a value), so this proxy
' takes the interfaces' calls: each goes to the WebBrowser member of the same name and signature; one it lacks does nothing.
Public Class Engine
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Private server As Object

    Public Sub New(ByVal serverType As Type)
        MyBase.New(serverType)
    End Sub

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(ByVal toType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return True
    End Function

    Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
        If TypeOf msg Is IConstructionCallMessage Then
            server = FormatterServices.GetUninitializedObject(GetProxiedType())
            GetProxiedType().GetConstructor(Type.EmptyTypes).Invoke(server, Nothing)
            Return EnterpriseServicesHelper.CreateConstructionReturnMessage(msg, GetTransparentProxy())
        End If
        Dim called = DirectCast(msg, IMethodCallMessage)
        Dim member = GetProxiedType().GetMethod(called.MethodName, called.MethodSignature)
        Dim result As Object = Nothing
        If member IsNot Nothing Then
            result = member.Invoke(server, called.Args)
        Else
            Dim returnType = DirectCast(called.MethodBase, Reflection.MethodInfo).ReturnType
            If returnType.IsValueType AndAlso returnType IsNot GetType(Void) Then result = Activator.CreateInstance(returnType)
        End If
        If result Is server Then result = GetTransparentProxy()
        Return New ReturnMessage(result, Nothing, 0, called.LogicalCallContext, called)
    End Function
End Class
