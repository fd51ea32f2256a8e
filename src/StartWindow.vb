Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions

Public Class StartWindow
    ''' <summary>
    ''' Created in the Load handler and used by the Resize handler, which checks it for Nothing
    ''' because Resize can fire before Load has assigned it.
    ''' </summary>
    Dim sc As SizeControler
    Private Sub StartWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        sc = New SizeControler(Me)
        TextBox1.Visible = False
        Button1.Visible = False
        ' Every setting below is read from datas\setting.ini under the application path, and each
        ' GetIniStr call passes an empty string as its default.
        INI_FILE_PATH = AppPath() & "\datas\setting.ini"
        COLOR_BACK = StrToColor(GetIniStr("COLOR", "BACK", ""))
        COLOR_BUTTON = StrToColor(GetIniStr("COLOR", "BUTTON", ""))
        COLOR_LIST = StrToColor(GetIniStr("COLOR", "LIST", ""))
        COLOR_FORE = StrToColor(GetIniStr("COLOR", "FORE", ""))
        ONLINE_DATA_IP = GetIniStr("ONLINE", "IP", "")
        ONLINE_DATA_PORT = GetIniStr("ONLINE", "PORT", "")
        USER_NAME = GetIniStr("USER", "NAME", "")
        USER_PASSWORD = GetIniStr("USER", "PASSWORD", "")
        ' The login connection below uses Ports(0), so this configured port is the one used only
        ' when Ports had no earlier entry.
        Ports.Add(ONLINE_DATA_PORT)
        ' A loopback address opens the first-time settings dialog; ShowDialog is modal, so it
        ' closes before the login connection is opened.
        If ONLINE_DATA_IP = "127.0.0.1" Then
            FirstSetting.ShowDialog()
        End If

        Dim ol As Online = New Online(ONLINE_DATA_IP, Ports(0))
        ' A Nothing ns is treated as no connection. Both failure branches leave the same guest
        ' state: "Default" credentials, who.png as the picture, and the same warning.
        If ol.ns IsNot Nothing Then
            ' The request fields are joined with "/", the same delimiter the chat requests use.
            ol.Send("LOGIN/" & USER_NAME & "/" & USER_PASSWORD)
            If ol.Take(Online.TAKE_TYPE_LOGIN) Then
                USER_ENABLED = True
                USER_IMAGE = New Bitmap(IO.Path.Combine(AppPath(), "datas", "user.png"))
                PictureBox1.BackgroundImage = USER_IMAGE
            Else
                USER_ENABLED = False
                USER_NAME = "Default"
                USER_PASSWORD = "Default"
                USER_IMAGE = New Bitmap(IO.Path.Combine(AppPath(), "datas", "who.png"))
                PictureBox1.BackgroundImage = USER_IMAGE
                MsgBox("ログインできませんでした。", MsgBoxStyle.Exclamation)
            End If
        Else
            USER_ENABLED = False
            USER_NAME = "Default"
            USER_PASSWORD = "Default"
            USER_IMAGE = New Bitmap(IO.Path.Combine(AppPath(), "datas", "who.png"))
            PictureBox1.BackgroundImage = USER_IMAGE
            MsgBox("ログインできませんでした。", MsgBoxStyle.Exclamation)
        End If
        ' This connection serves only the login exchange; every later request opens its own Online
        ' instance.
        ol.Close()
        ColorInit(Me)

        ' This call is not awaited, so Load carries on at once. StrToHTML navigates through
        ' CoreWebView2, which exists only after EnsureCoreWebView2Async completes.
        InitializeAsync()
        NewTab1.Reload()
    End Sub

    Private Sub ログインLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ログインLToolStripMenuItem.Click
        Login.ShowDialog()
    End Sub

    Private Sub 公式webOToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim o As New Online(ONLINE_DATA_IP, SLport)
        o.Send("DOWNLOAD/NewTabWeb.com")
        Dim buf As Byte() = o.Download
        Using fs As New System.IO.FileStream(AppPath() & "\download\NewTabWeb.com.zip", IO.FileMode.Create, IO.FileAccess.Write)
            fs.Write(buf, 0, buf.Length)
        End Using
        If IO.Directory.Exists(AppPath() & "\download-directory\NewTabWeb.com") Then
            My.Computer.FileSystem.DeleteDirectory(AppPath() & "\download-directory\NewTabWeb.com",
        Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        IO.Compression.ZipFile.ExtractToDirectory(AppPath() & "\download\NewTabWeb.com.zip", AppPath() & "\download-directory\NewTabWeb.com")
        WebView21.Source = New Uri(AppPath() & "\download-directory\NewTabWeb.com\index.html")
        WebView21.BringToFront()
    End Sub

    Private Sub ログアウトToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ログアウトToolStripMenuItem.Click
        ' This gives the same guest state as a failed login, but only PictureBox1 changes;
        ' USER_IMAGE still holds the previous bitmap.
        USER_ENABLED = False
        USER_NAME = "Default"
        USER_PASSWORD = "Default"
        PictureBox1.BackgroundImage = Image.FromFile(IO.Path.Combine(AppPath(), "datas", "who.png"))
    End Sub

    Private Sub アイコン変更ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles アイコン変更ToolStripMenuItem.Click
        If USER_ENABLED = False Then
            MsgBox("この操作を行うにはログインをしてください。", MsgBoxStyle.Critical)
            Return
        End If
        OpenFileDialog1.Filter = "画像ファイル(*.png;*.jpg;*.gif;*.bmp;*.tiff)|*.png;*.jpg;*.gif;*.bmp;*.tiff|すべてのファイル(*.*)|*.*"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Try
                ' FileNames(0) is the first selected file.
                Dim ogbmp As Bitmap = New Bitmap(OpenFileDialog1.FileNames(0))
                ' The image is stretched to exactly 32x32 whatever its aspect ratio, so a 640x480
                ' picture loses its 4:3 shape.
                Dim nwbmp As Bitmap = New Bitmap(32, 32)
                Dim g = Graphics.FromImage(nwbmp)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.DrawImage(ogbmp, 0, 0, 32, 32)
                ogbmp.Dispose()
                g.Dispose()
                ' The old bitmap is disposed before it is replaced, and PictureBox1 is pointed at
                ' the new one straight after.
                USER_IMAGE.Dispose()
                ' The clone is what stays on screen, so nwbmp can be saved and disposed below.
                USER_IMAGE = nwbmp.Clone
                PictureBox1.BackgroundImage = USER_IMAGE
                nwbmp.Save(IO.Path.Combine(AppPath(), "datas", "user.png"), Imaging.ImageFormat.Png)
                nwbmp.Dispose()
            Catch ex As Exception
                MsgBox("エラー" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    Private Sub NewTab1_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        NewTab1.BringToFront()
    End Sub

    Private Sub WEBエリアへ移動ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WEBエリアへ移動ToolStripMenuItem.Click
        WebView21.BringToFront()
    End Sub

    Private Sub お気に入り追加FToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub アクセスAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles アクセスAToolStripMenuItem.Click

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If USER_ENABLED = False Then
            MsgBox("この操作を行うにはログインをしてください。", MsgBoxStyle.Critical)
            Return
        End If
        ' An empty message is ignored without a prompt.
        If TextBox1.Text.Count = 0 Then Return
        ' "/" is refused in both the message and the recipient because the request and the records
        ' that StrToHTML reads are split on "/".
        If TextBox1.Text.IndexOf("/") <> -1 Then
            MsgBox("メッセージに「/」を含めないでください。", MsgBoxStyle.Critical)
            Return
        End If
        If ToolStripTextBox1.Text.IndexOf("/") <> -1 Then
            MsgBox("宛先に「/」を含めないでください。", MsgBoxStyle.Critical)
            Return
        End If
        Dim ol As Online = New Online(ONLINE_DATA_IP, SLport)
        Dim toName As String
        ' An empty recipient sends a public message. Otherwise the sender name gets "%TO%" plus
        ' the recipient, so "alice" writing to "bob" sends "alice%TO%bob", which StrToHTML splits
        ' on "%".
        Select Case ToolStripTextBox1.Text
            Case ""
                toName = ""
            Case Else
                toName = "%TO%" & ToolStripTextBox1.Text
        End Select
        Dim hashTag As String = ""
        Dim inText As String = TextBox1.Text
        ' Hashtags are cut out of the text and sent as their own field. For "hi #a #b" the matches
        ' are "#a" and "#b", hashTag becomes "#a$#b$" and then "#a$#b" after TrimEnd, and the
        ' message left is "hi" followed by two spaces.
        Dim pattern As String = "#\w+"
        Dim matches As MatchCollection = Regex.Matches(inText, pattern)
        For Each m As Match In matches
            Console.WriteLine(m.Value)
            hashTag &= m.Value & "$"
        Next
        hashTag = hashTag.TrimEnd("$")
        Dim message As String = Regex.Replace(inText, pattern, "")
        ' The request layout is CHAT/SEND/name[%TO%recipient]/message/time/hashtags/MORE2.
        ol.Send("CHAT/SEND/" & USER_NAME & toName & "/" & message & "/" & DateToStr(Now) & "/" & hashTag & "/MORE2")
        ' The reply to the send is read and discarded. The same connection then fetches the whole
        ' log so the view can be redrawn.
        ol.Take(-1)
        ol.Send("CHAT/ALL")
        Dim ms As String = ol.Take(-1)
        ol.Close()
        StrToHTML(ms)
        TextBox1.Text = ""
    End Sub

    Sub ReloadMsg()
        ' This fetches and renders the log the same way as the end of the send handler, but on a
        ' fresh connection.
        Dim o As Online = New Online(ONLINE_DATA_IP, SLport)
        o.Send("CHAT/ALL")
        Dim ms As String = o.Take(-1)
        o.Close()
        StrToHTML(ms)
    End Sub

    Private Sub StrToHTML(MSG As String)
        ' Chat is rebuilt from nothing on every call, so the page always reflects only the latest
        ' log passed in.
        Chat.Clear()
        ' The log holds one record per LF-separated line. Each non-empty line needs at least four
        ' "/" fields: name, message, time and hashtags.
        Dim msgL As String() = MSG.Split(vbLf)
        For i = 0 To msgL.Count - 1
            If msgL(i) <> "" Then
                Dim temp As String() = msgL(i).Split("/")
                Dim c As ChatData = New ChatData
                c.Name = temp(0)
                c.Msg = temp(1)
                c.Time = temp(2)
                c.Type = 0
                c.HashTag = temp(3)
                ' A name with exactly two "%" is a tagged name. "alice%TO%bob" is kept as Type 1
                ' only when the current user is alice or bob. "%THE%public" gives Type 2, and
                ' "%THE%hide" replaces the message. Any other tag with three parts is dropped, and
                ' names with any other count of "%" are kept unchanged as Type 0.
                Dim NameS As String() = c.Name.Split("%")
                If NameS.Count = 3 Then
                    Select Case NameS(1)
                        Case "TO"
                            If USER_NAME = NameS(2) Or NameS(0) = USER_NAME Then
                                c.Name = NameS(0)
                                c.Type = 1
                                Chat.Add(c)
                            End If
                        Case "THE"
                            Select Case NameS(2)
                                Case "public"
                                    c.Name = NameS(0)
                                    c.Type = 2
                                    Chat.Add(c)
                                Case "hide"
                                    c.Name = NameS(0)
                                    c.Type = 0
                                    c.Msg = "This message is hideen."
                                    Chat.Add(c)
                            End Select
                    End Select
                Else
                    Chat.Add(c)
                End If
            End If
        Next
        Using sw As New IO.StreamWriter(AppPath() & "\datas\chat.html")
            sw.WriteLine("<!DOCTYPE html>")
            sw.WriteLine("<html>")
            sw.WriteLine("<body>")
            sw.WriteLine("<link href=""./better.css"" rel=""stylesheet"" type=""text/css"">")
            For i = 0 To Chat.Count - 1
                ' The filter is a substring test on the hashtag field, so "#a" also matches "#ab".
                ' An empty filter shows every entry.
                If Chat(i).HashTag.IndexOf(ToolStripTextBox2.Text) <> -1 Or ToolStripTextBox2.Text = "" Then
                    Dim ColorStr As String = ""
                    ' The entry Type picks the CSS class defined in better.css: 0 public, 1
                    ' private, 2 special.
                    Select Case Chat(i).Type
                        Case 0
                            ColorStr = " PublicColor"
                        Case 1
                            ColorStr = " PrivateColor"
                        Case 2
                            ColorStr = " SpecialColor"
                    End Select
                    ' Every field is HTML-encoded before it is written. Hashtags are shown with
                    ' "$" turned into spaces.
                    sw.WriteLine("<div class=""yourfont"">" & System.Net.WebUtility.HtmlEncode(Chat(i).Name) & "</div>")
                    sw.WriteLine("<div class=""yourmsg" & ColorStr & """>" & System.Net.WebUtility.HtmlEncode(Chat(i).Msg) & "</div>")
                    sw.WriteLine("<div class=""hashtag"">" & System.Net.WebUtility.HtmlEncode(Chat(i).HashTag.Replace("$", " ")) & "</div>")
                    sw.WriteLine("<div class=""timefontyou"">" & System.Net.WebUtility.HtmlEncode(Chat(i).Time) & "</div><br>")
                End If
            Next
            ' The script scrolls to the bottom so the last record in the log is in view when the
            ' page loads.
            sw.WriteLine("<script>")
            sw.WriteLine("let elm = document.documentElement;")
            sw.WriteLine("let bottom = elm.scrollHeight - elm.clientHeight;")
            sw.WriteLine("window.scroll(0, bottom);")
            sw.WriteLine("</script>")
            sw.WriteLine("</body>")
            sw.WriteLine("</html>")
        End Using
        ' The page is written to disk first and then loaded, which requires CoreWebView2 to be
        ' initialized already.
        WebView21.CoreWebView2.Navigate(AppPath() & "\datas\chat.html")
    End Sub

    Private Sub ToolStripTextBox1_Click(sender As Object, e As EventArgs) Handles ToolStripTextBox1.Click

    End Sub

    Private Sub 最新の情報に更新ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 最新の情報に更新ToolStripMenuItem.Click
        ReloadMsg()
    End Sub

    Private Sub プライベートメッセージToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles プライベートメッセージToolStripMenuItem.Click

    End Sub

    Private Sub StartWindow_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The current form size is passed on so the controller can rearrange the controls
        ' registered in Load.
        If sc IsNot Nothing Then sc.SetSize(Me.Size)
    End Sub

    Private Sub ユーザー情報ToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles ユーザー情報ToolStripMenuItem.Click
        If USER_ENABLED = False Then
            MsgBox("この操作を行うにはログインをしてください。", MsgBoxStyle.Critical)
            Return
        End If
        UserInfo.ShowDialog()
    End Sub

    Private Sub バージョン情報ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles バージョン情報ToolStripMenuItem.Click
        Version.ShowDialog()
    End Sub

    Private Sub ToolStripTextBox2_Click(sender As Object, e As EventArgs) Handles ToolStripTextBox2.Click

    End Sub

    Private Sub 終了FToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 終了FToolStripMenuItem.Click
        Close()
    End Sub

    Private Sub 表示OToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 表示OToolStripMenuItem.Click
        ' Activate follows Show so the window also takes focus, not just becomes visible.
        Show()
        Activate()
    End Sub

    Private Async Sub InitializeAsync()
        ' Passing Nothing creates the WebView2 environment with default settings.
        Await WebView21.EnsureCoreWebView2Async(Nothing)
    End Sub
End Class
