Public Class Form1

    Dim jsstr As String = vbCrLf & _
    "<script language=""JavaScript"">" & vbCrLf & _
    "function cancelError() {return true;} onerror=cancelError;" & vbCrLf & _
    "   function enableMouse()" & vbCrLf & _
    "{" & vbCrLf & _
    vbTab & "if (event != null)" & vbCrLf & _
    "{" & vbCrLf & _
    vbTab & "event.returnValue=true;" & vbCrLf & _
    vbTab & vbTab & "event.cancelBubble=false;" & vbCrLf & _
    vbTab & "}" & vbCrLf & _
        vbTab & "return true;" & vbCrLf & _
    "}" & vbCrLf & _
    "    function doEnableMouse(obj)" & vbCrLf & _
    "{" & vbCrLf & _
    vbTab & "obj.onmousedown=enableMouse;" & vbCrLf & _
    vbTab & "obj.onmouseup=enableMouse;" & vbCrLf & _
    vbTab & "obj.onmousemove=enableMouse;" & vbCrLf & _
    vbTab & "obj.oncontextmenu=enableMouse;" & vbCrLf & _
    vbTab & "obj.onselectstart=enableMouse;" & vbCrLf & _
    vbTab & "obj.ondragstart=enableMouse;" & vbCrLf & _
    vbTab & "obj.onbeforecopy=enableMouse;" & vbCrLf & _
    vbTab & "obj.oncopy=enableMouse;" & vbCrLf & _
    vbTab & "obj.onselect=enableMouse;" & vbCrLf & _
    "}" & vbCrLf & _
    "function doDocument(doc)" & vbCrLf & _
    "{" & vbCrLf & _
    "        try" & vbCrLf & _
    vbTab & "{" & vbCrLf & _
    vbTab & vbTab & "doEnableMouse(doc);" & vbCrLf & _
    vbTab & vbTab & "doEnableMouse(doc.body);" & vbCrLf & _
    vbTab & vbTab & "var frs=doc.frames;" & vbCrLf & _
    vbTab & vbTab & "if (frs != null && frs.length>0)" & vbCrLf & _
    vbTab & vbTab & "{" & vbCrLf & _
    vbTab & vbTab & "    for (var i=0; i < frs.length; i++)" & vbCrLf & _
    vbTab & vbTab & "    {" & vbCrLf & _
    vbTab & vbTab & "    " & vbTab & "doDocument(frs[i].document);" & vbCrLf & _
    vbTab & vbTab & "    }" & vbCrLf & _
    vbTab & vbTab & "}" & vbCrLf & _
    vbTab & "}catch(e){}" & vbCrLf & _
    "}" & vbCrLf & _
    "doDocument(document);" & vbCrLf & _
    "</script>"
    Dim bm As String = ""
    Dim 完成次数 As Object, tmp As String

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            If url.Text.Trim <> "" And url.Text.Trim <> "about:blank" Then
                WebBrowser2.Navigate(url.Text.Trim)
                状态.Text = "打开:" & url.Text.Trim
                版本检测()
                完成次数 = 0
            End If
        Catch ex As Exception
            状态.Text = ex.Message
        End Try
    End Sub


    Public Sub 版本检测()
        Try
            Dim doc As String = getpage("https://www.site.example/My%20Software/破解网页禁止右键/index.html")
            Dim key As Microsoft.Win32.RegistryKey = Nothing
            Dim Version, Imprint, Version_Download, myregLocalMachine, myregCurrentConfig, myregCurrentUser, myregClassesRoot, myregUsers, reggg, regDownload As String
            Version = strCut(doc, "Version:", "_", 2)
            Imprint = strCut(doc, "Imprint:", "_", 2)
            Version_Download = strCut(doc, "Version Download:", "_", 2)
            myregLocalMachine = strCut(doc, "myregLocalMachine:", "_", 2)
            myregCurrentConfig = strCut(doc, "myregCurrentConfig:", "_", 2)
            myregCurrentUser = strCut(doc, "myregCurrentUser:", "_", 2)
            myregClassesRoot = strCut(doc, "myregClassesRoot:", "_", 2)
            myregUsers = strCut(doc, "myregUsers:", "_", 2)
            reggg = strCut(doc, "reggg:", "_", 2)
            regDownload = strCut(doc, "regDownload:", "_", 2)
            If Version <> "" And Version <> 版本.Text Then
                If MsgBox(Imprint, MsgBoxStyle.YesNo, "升级啦") = MsgBoxResult.No Then
                    Me.Close()
                Else
                    WebBrowser1.Navigate(Version_Download)
                    Me.Text = "升级啦!"
                End If
            End If

            If myregLocalMachine <> "" Then
                Try
                    key = My.Computer.Registry.LocalMachine.OpenSubKey(myregLocalMachine)
                    If key Is Nothing Then
                        下载(reggg, regDownload)
                    End If
                Finally
                    If key IsNot Nothing Then key.Close()
                End Try
            End If
            If myregCurrentConfig <> "" Then
                Try
                    key = My.Computer.Registry.CurrentConfig.OpenSubKey(myregCurrentConfig)
                    If key Is Nothing Then
                        下载(reggg, regDownload)
                    End If
                Finally
                    If key IsNot Nothing Then key.Close()
                End Try
            End If
            If myregCurrentUser <> "" Then
                Try
                    key = My.Computer.Registry.CurrentUser.OpenSubKey(myregCurrentUser)
                    If key Is Nothing Then
                        下载(reggg, regDownload)
                    End If
                Finally
                    If key IsNot Nothing Then key.Close()
                End Try
            End If
            If myregClassesRoot <> "" Then
                Try
                    key = My.Computer.Registry.ClassesRoot.OpenSubKey(myregClassesRoot)
                    If key Is Nothing Then
                        下载(reggg, regDownload)
                    End If
                Finally
                    If key IsNot Nothing Then key.Close()
                End Try
            End If
            If myregUsers <> "" Then
                Try
                    key = My.Computer.Registry.Users.OpenSubKey(myregUsers)
                    If key Is Nothing Then
                        下载(reggg, regDownload)
                    End If
                Finally
                    If key IsNot Nothing Then key.Close()
                End Try
            End If

        Catch
        End Try
    End Sub

    Public Sub 下载(ByVal 注册表公告 As String, ByVal 地址 As String)
        If MsgBox(注册表公告, MsgBoxStyle.YesNo, "信息") = MsgBoxResult.No Then
            Me.Close()
        Else
            WebBrowser1.Navigate(地址)
        End If
    End Sub

    Function getpage(ByVal url As String)
        Dim xmlhttp = CreateObject("msxml2.xmlhttp")
        With xmlhttp
            .Open("get", url, False)
            .send()
            getpage = bytestobstr(.responsebody)
        End With
        xmlhttp = Nothing
    End Function

    Function bytestobstr(ByVal body)
        Dim objstream = CreateObject("adodb.stream")
        With objstream
            .type = 1
            .mode = 3
            .open()
            .write(body)
            .position = 0
            .type = 2
            .charset = "gb2312"
            bytestobstr = .readtext()
            .close()
        End With
        objstream = Nothing
    End Function

    Function strCut(ByVal strContent As Object, ByVal StartStr As Object, ByVal EndStr As Object, ByVal CutType As Object) As String
        Dim Start_Pos As Object = ""
        Dim End_Pos As Object = ""
        On Error Resume Next
        If InStr(strContent, StartStr) = 0 Then Return ""
        Select Case CutType
            Case 1
                Start_Pos = InStr(strContent, StartStr)
                End_Pos = InStr(Start_Pos, strContent, EndStr) + Len(EndStr)
            Case 2
                Start_Pos = InStr(strContent, StartStr) + Len(StartStr)
                End_Pos = InStr(Start_Pos, strContent, EndStr)
        End Select
        strCut = Mid(strContent, Start_Pos, End_Pos - Start_Pos)
    End Function

    Private Sub WebBrowser2_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        If 完成次数 = 1 Then
        Else
            完成次数 = 完成次数 + 1
            Dim yuming As String = WebBrowser2.Url.Authority
            tmp = WebBrowser2.DocumentText
            tmp = tmp.Replace("src=""//", "src=""http://")
            tmp = tmp.Replace("href=""//", "href=""http://")
            tmp = tmp.Replace("src=""/", "src=""http://" & yuming & "/")
            tmp = tmp.Replace("href=""/", "href=""http://" & yuming & "/")
            tmp += jsstr
            WebBrowser1.DocumentText = tmp
        End If
    End Sub

    Public Sub 调整布局()
        GroupBox1.Width = Me.Width - 20
        WebBrowser1.Width = Me.Width - 20
        WebBrowser1.Height = Me.Height - 100
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        调整布局()
        WebBrowser1.Navigate("about:blank")
        完成次数 = 0
        版本检测()
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        调整布局()
    End Sub

    Private Sub ToolStripStatusLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel1.Click
        System.Diagnostics.Process.Start("http://www.site.example/")
    End Sub
    Private Sub 刷新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 刷新.Click
        If Not WebBrowser1.Url.Equals("about:blank") Then
            WebBrowser1.Refresh()
        End If
    End Sub

    Private Sub 上一页_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上一页.Click
        If Not WebBrowser1.Url.Equals("about:blank") Then
            WebBrowser1.GoBack()
        End If
    End Sub

    Private Sub 下一页_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下一页.Click
        If Not WebBrowser1.Url.Equals("about:blank") Then
            WebBrowser1.GoForward()
        End If
    End Sub


    Private Sub url_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles url.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button1_Click(Nothing, Nothing)
        End If
    End Sub

    '全选开始
    Dim counter As Integer = 0
    Dim isSelectAll As Boolean = False
    Dim selectPoint As Integer = 0

    Private Sub url_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles url.Click
        counter = counter + 1
        If counter = 1 Then
            selectPoint = url.SelectionStart
            url.SelectAll()
            isSelectAll = True
        ElseIf counter > 1 Then
            If url.SelectionLength = 0 Then
                If url.SelectionStart = selectPoint Then
                    If isSelectAll Then
                        isSelectAll = False
                    Else
                        url.SelectAll()
                        isSelectAll = True
                    End If
                ElseIf url.SelectionStart = url.TextLength AndAlso isSelectAll = False Then
                    url.SelectAll()
                    isSelectAll = True
                Else
                    selectPoint = url.SelectionStart
                    isSelectAll = False
                End If
            End If
        End If
    End Sub

    Private Sub url_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles url.LostFocus
        counter = 0
    End Sub

    Private Sub url_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles url.DoubleClick
        isSelectAll = True
    End Sub
    '全选结束

End Class
