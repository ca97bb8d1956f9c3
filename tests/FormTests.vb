' Runs Form1 as the program joins it, with the stand-ins of stubs/ beside the test assembly and pages served on this machine.
Public Class FormTests
    ''' <summary>
    ''' Serve listens on loopback port 8089, and the page function receives only the path, so each
    ''' test builds its addresses from this prefix.
    ''' </summary>
    Private Const Pages As String = "http://127.0.0.1:8089"
    ''' <summary>
    ''' Titles of the message boxes that Answering has closed, in order. xUnit makes a new instance
    ''' for each test, so every test starts with an empty list.
    ''' </summary>
    Private ReadOnly answered As New List(Of String)

    Shared Sub New()
        ' Set once, before any test makes a form, so Mono's WebBrowser control loads the engine
        ' class in stubs/webkit. That engine fetches pages and shows their HTML as text.
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
    End Sub

    <Fact>
    Public Sub StartMakesForm1TheMainFormAndLaysItOutOnLoadAndResize()
        Dim main As Form = Nothing
        Dim layouts As New List(Of Integer())
        ' The timer ticks only once Run's message loop is going. It stops itself, sizes the main
        ' form at its first size and then at 640x480, and closes the form, which ends Run.
        Dim timer As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   main = Application.OpenForms(0)
                                   Dim form = DirectCast(main, Form1)
                                   For Each size In {main.Size, New Drawing.Size(640, 480)}
                                       main.Size = size
                                       ' Records three margins for each size: form width minus
                                       ' GroupBox1's width, form width minus WebBrowser1's width,
                                       ' and form height minus WebBrowser1's height.
                                       layouts.Add({main.Width - form.GroupBox1.Width, main.Width - form.WebBrowser1.Width, main.Height - form.WebBrowser1.Height})
                                   Next
                                   main.Close()
                               End Sub
        Call New My.MyApplication().Run({})
        Assert.IsType(Of Form1)(main)
        ' Both sizes must give margins of 20, 20 and 100. At 640x480 that means GroupBox1 and
        ' WebBrowser1 are 620 wide and WebBrowser1 is 380 high.
        Assert.Equal({New Integer() {20, 20, 100}, New Integer() {20, 20, 100}}, layouts)
    End Sub

    <Fact>
    Public Sub AddressBoxSelectsAllOnFirstClickAndTogglesOnClicksAtTheSamePoint()
        Using form As New Form1
            Dim box = form.url
            ' Puts the caret at a position with nothing selected, then raises OnClick as a mouse
            ' click would.
            Dim clickAt = Sub(position As Integer)
                              box.Select(position, 0)
                              Raise(box, "OnClick", EventArgs.Empty)
                          End Sub
            ' Clicks at the same point: the first selects everything, the second clears the
            ' selection and the third selects everything again.
            clickAt(3)
            Assert.Equal(box.TextLength, box.SelectionLength)
            clickAt(3)
            Assert.Equal(0, box.SelectionLength)
            clickAt(3)
            Assert.Equal(box.TextLength, box.SelectionLength)
            ' After a double click, the next click clears the selection. After the box loses
            ' focus, a click at a new point counts as a first click again.
            Raise(box, "OnDoubleClick", EventArgs.Empty)
            clickAt(3)
            Assert.Equal(0, box.SelectionLength)
            Raise(box, "OnLostFocus", EventArgs.Empty)
            clickAt(5)
            Assert.Equal(box.TextLength, box.SelectionLength)
        End Using
    End Sub

    <Fact>
    Public Sub OpenPageShowsTheFirstCompletionWithAbsoluteLinksAndTheScript()
        ' The page has root-relative image and link addresses, a protocol-relative script and an
        ' oncontextmenu handler. The handler prefixes the path, so each result shows which page
        ' was served.
        Dim page = "<body oncontextmenu=""return false""><img src=""/a.png""><a href=""/b.html"">b</a><script src=""//cdn.example/c.js""></script></body>"
        Using server = Serve(Pages & "/", Function(path) Text.Encoding.UTF8.GetBytes(path & page)), form As New Form1
            form.Show()
            ' A blank address and about:blank must leave the status label showing only its
            ' caption.
            For Each address In {" ", "about:blank"}
                form.url.Text = address
                form.Button1.PerformClick()
            Next
            Assert.Equal("状态:", form.状态.Text)
            form.url.Text = Pages & "/one.html"
            form.Button1.PerformClick()
            Assert.Equal("打开:" & Pages & "/one.html", form.状态.Text)
            ' Pages load later, from the message loop, so the test pumps it until text arrives.
            WaitFor(Function() form.WebBrowser1.DocumentText <> "")
            Dim shown = form.WebBrowser1.DocumentText
            Assert.StartsWith("/one.html<body oncontextmenu=""return false""><img src=""" & Pages & "/a.png""><a href=""" & Pages & "/b.html"">b</a><script src=""http://cdn.example/c.js"">", shown)
            Assert.EndsWith("doDocument(document);" & vbCrLf & "</script>", shown)
            form.WebBrowser2.Navigate(Pages & "/two.html")
            WaitFor(Function() form.WebBrowser2.DocumentText.StartsWith("/two.html"))
            ' Loading a page into WebBrowser2 must leave WebBrowser1's processed text unchanged.
            Assert.Equal(shown, form.WebBrowser1.DocumentText)
            form.url.Text = Pages & "/three.html"
            ' Pressing Enter in the address box must open the page, as Button1 does.
            Raise(form.url, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            WaitFor(Function() form.WebBrowser1.DocumentText.StartsWith("/three.html"))
            Assert.StartsWith("/three.html", form.WebBrowser1.DocumentText)
        End Using
    End Sub

    <Fact>
    Public Sub RefreshBackAndForwardMoveWebBrowser1ButNotAtAboutBlank()
        Dim version = 1
        ' The handler captures version, so setting it to 2 makes the next fetch of /b return
        ' "/b2".
        Using server = Serve(Pages & "/", Function(path) Text.Encoding.UTF8.GetBytes(path & version)), form As New Form1
            form.Show()
            Dim browser = form.WebBrowser1
            Dim showing = Sub(text As String)
                              WaitFor(Function() browser.DocumentText = text)
                              Assert.Equal(text, browser.DocumentText)
                          End Sub
            browser.Navigate(Pages & "/a")
            showing("/a1")
            browser.Navigate(Pages & "/b")
            showing("/b1")
            browser.Navigate("about:blank")
            showing("")
            ' At about:blank, none of the three buttons may move WebBrowser1 away, though GoBack
            ' called directly still can.
            For Each button In {form.上一页, form.下一页, form.刷新}
                button.PerformClick()
            Next
            Assert.Equal("about:blank", browser.Url.ToString())
            browser.GoBack()
            showing("/b1")
            form.上一页.PerformClick()
            showing("/a1")
            form.下一页.PerformClick()
            showing("/b1")
            version = 2
            ' Refresh must fetch the page again, which "/b2" proves.
            form.刷新.PerformClick()
            showing("/b2")
        End Using
    End Sub

    <Fact>
    Public Sub NewVersionOnTheSiteAsksYesSendsWebBrowser1ToTheDownloadAndNoCloses()
        ' The update page reports version 2.0. Once Show returns, the Using disposes the Answering
        ' timer, so only that first box gets a Yes.
        Using server = Serve("https://*:443/", Function(path) UpdatePage("2.0", "")), form As New Form1
            Using Answering("升级啦", DialogResult.Yes)
                form.Show()
            End Using
            Assert.Equal({"升级啦"}, answered)
            Assert.Equal("升级啦!", form.Text)
            Assert.Equal("http://www.site.example/download", form.WebBrowser1.Url.ToString())
            Using Answering("升级啦", DialogResult.No)
                ' Runs the check again; answering No must dispose the form.
                form.版本检测()
            End Using
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub MissingRegistryKeyAsksAndYesSendsWebBrowser1ToItsDownloadUntilTheKeyExists()
        ' A unique key under HKCU keeps runs apart; the whole test subtree is deleted afterwards.
        Dim key = "Software\PartTests\" & Guid.NewGuid().ToString("N")
        Using server = Serve("https://*:443/", Function(path) UpdatePage("1.0", key)), form As New Form1
            Using Answering("信息", DialogResult.Yes)
                form.Show()
                Assert.Equal({"信息"}, answered)
                Assert.Equal("http://www.site.example/component", form.WebBrowser1.Url.ToString())
                ' Once the key exists, the second check must ask nothing, so answered keeps a
                ' single entry.
                My.Computer.Registry.CurrentUser.CreateSubKey(key).Close()
                form.版本检测()
            End Using
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\PartTests")
            Assert.Single(answered)
        End Using
    End Sub

    <Fact>
    Public Sub GetpageDecodesGb2312()
        ' The body is encoded as gb2312 bytes; getpage must decode them back to the same text.
        Using server = Serve(Pages & "/", Function(path) Text.Encoding.GetEncoding("gb2312").GetBytes("剑儿网页禁止右键破解器")), form As New Form1
            Assert.Equal("剑儿网页禁止右键破解器", form.getpage(Pages & "/"))
        End Using
    End Sub

    <Fact>
    Public Sub StrCutType1KeepsTheMarkersAndType2DropsThem()
        Using form As New Form1
            ' Type 1 returns from the start marker through the next end marker; type 2 returns
            ' only what lies between them, which is "" when they touch.
            Assert.Equal("Version:2.0_", form.strCut("a Version:2.0_b_", "Version:", "_", 1))
            Assert.Equal("2.0", form.strCut("a Version:2.0_b_", "Version:", "_", 2))
            Assert.Equal("", form.strCut("myregUsers:_reggg:b_", "myregUsers:", "_", 2))
        End Using
    End Sub

    ' The update page with every field the program cuts, in gb2312 as the site has it.
    Private Shared Function UpdatePage(ByVal version As String, ByVal currentUserKey As String) As Byte()
        ' Each field is a label, a colon, a value and an underscore, which are the markers strCut
        ' looks for. Every registry field except CurrentUser is left empty.
        Return Text.Encoding.GetEncoding("gb2312").GetBytes("<p>Version:" & version & "_Imprint:有新版本_Version Download:http://www.site.example/download_" &
            "myregLocalMachine:_myregCurrentConfig:_myregCurrentUser:" & currentUserKey & "_myregClassesRoot:_myregUsers:_" &
            "reggg:请安装组件_regDownload:http://www.site.example/component_")
    End Function

    ' Answers each message box titled title from inside its modal loop, and notes it in answered.
    Private Function Answering(ByVal title As String, ByVal result As DialogResult) As Timer
        Dim timer As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler timer.Tick, Sub()
                                   ' WinForms timers tick inside the modal loop, so open boxes can
                                   ' be answered. Requiring DialogResult None means each box is
                                   ' answered only once.
                                   For Each box In Application.OpenForms.OfType(Of Form).Where(Function(f) f.Text = title AndAlso f.DialogResult = DialogResult.None).ToList()
                                       answered.Add(title)
                                       ' Setting DialogResult on a modal form ends its loop with
                                       ' that result.
                                       box.DialogResult = result
                                   Next
                               End Sub
        ' The caller disposes the timer to stop answering.
        Return timer
    End Function

    ' Serves page(path) at prefix on this machine until disposed.
    Private Shared Function Serve(ByVal prefix As String, ByVal page As Func(Of String, Byte())) As IDisposable
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add(prefix)
        listener.Start()
        ' Declared before it is assigned, so the callback can hand itself to the next
        ' BeginGetContext.
        Dim answer As AsyncCallback = Nothing
        answer = Sub(pending)
                     Try
                         Dim context = listener.EndGetContext(pending)
                         ' The listener accepts the next request before this one is written, so
                         ' requests keep being served.
                         listener.BeginGetContext(answer, Nothing)
                         Dim body = page(context.Request.Url.AbsolutePath)
                         context.Response.OutputStream.Write(body, 0, body.Length)
                         context.Response.Close()
                     Catch ex As Exception When Not listener.IsListening
                     End Try
                 End Sub
        listener.BeginGetContext(answer, Nothing)
        ' Disposing the returned listener stops it, which ends serving.
        Return listener
    End Function

    ' Runs the message loop until done says so, ten seconds at the most.
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        ' After ten seconds the loop gives up; the following assertion then fails instead of the
        ' test hanging.
        Dim limit = Now.AddSeconds(10)
        Do Until done() OrElse Now > limit
            ' DoEvents runs the engine's queued fetches and the control's load events.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Sub Raise(ByVal control As Control, ByVal handler As String, ByVal e As EventArgs)
        ' The On methods are protected members of Control, so reflection raises the event without
        ' real input.
        GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {e})
    End Sub
End Class
