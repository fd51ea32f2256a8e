Imports System.IO.Compression

Public Class NewTab

    ''' <summary>
    ''' Key handler for the tab list. It needs a login and a selected row, and acts only when the
    ''' row's first space-separated word equals the first word of Data.USER_NAME, so a user changes
    ''' only their own row. Each change sends "TAB/SEND/&lt;name&gt;/&lt;code&gt;" over its own
    ''' connection, updates Data.Tab and redraws.
    ''' </summary>
    Private Sub ListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListView1.KeyDown
        If Data.USER_ENABLED = False Then
            MsgBox("この操作を行うにはログインをしてください。", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim LI As ListViewItem = ListView1.SelectedItems(0)

        Select Case e.KeyValue
            ' Enter sends code 1 and marks the entry Place. Backspace sends code 0 and marks it
            ' Have.
            Case Keys.Enter
                If LI.Text.Split(" ")(0) = Data.USER_NAME.Split(" ")(0) Then
                    Dim oc As New Online(Data.ONLINE_DATA_IP, Data.SLport)
                    oc.Send("TAB/SEND/" & Data.USER_NAME.Split(" ")(0) & "/1")
                    oc.Close()
                    ' LI.Index is used directly as an index into Data.Tab, which relies on
                    ' ReloadWeb adding list rows and Data.Tab entries in the same order.
                    Data.Tab(LI.Index).SetType(TabType.Place)
                    DrawTab()
                End If
            Case Keys.Back
                If LI.Text.Split(" ")(0) = Data.USER_NAME.Split(" ")(0) Then
                    Dim oc As New Online(Data.ONLINE_DATA_IP, Data.SLport)
                    oc.Send("TAB/SEND/" & Data.USER_NAME.Split(" ")(0) & "/0")
                    oc.Close()
                    Data.Tab(LI.Index).SetType(TabType.Have)
                    DrawTab()
                End If
        End Select

        ' This check sits outside the Select Case, so it runs for any key pressed with Shift held.
        ' It runs after the Select has acted, so Shift+Enter sends code 1 and then code 2, leaving
        ' the entry as Take.
        If e.Shift Then
            If LI.Text.Split(" ")(0) = Data.USER_NAME.Split(" ")(0) Then
                Dim oc As New Online(Data.ONLINE_DATA_IP, Data.SLport)
                oc.Send("TAB/SEND/" & Data.USER_NAME.Split(" ")(0) & "/2")
                oc.Close()
                Data.Tab(LI.Index).SetType(TabType.Take)
                DrawTab()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the existing rows in place instead of rebuilding them. It needs ListView1 to hold
    ''' at least Data.Tab.Count rows, each with two subitems, as ReloadWeb creates them.
    ''' </summary>
    Private Sub DrawTab()
        For i = 0 To Data.Tab.Count - 1
            Me.ListView1.Items(i).Text = Data.Tab(i).Name
            Me.ListView1.Items(i).SubItems(1).Text = Data.Tab(i).Num
            Me.ListView1.Items(i).SubItems(2).Text = Data.Tab(i).Type()
            Me.ListView1.Items(i).BackColor = Data.Tab(i).Color
        Next
    End Sub

    Private Sub ListView2_DoubleClick(sender As Object, e As EventArgs) Handles ListView2.DoubleClick
        OpenWeb(Me.ListView2.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' The row text is the item title and SubItems(4) is the Page column, in both ReloadWeb and
    ''' Button4_Click, since SubItems(0) is the row text itself.
    ''' </summary>
    Private Sub OpenWeb(l As ListViewItem)
        OpenWebText(l.Text, l.SubItems(4).Text)
    End Sub

    ''' <summary>
    ''' Both paths are made absolute, and root gets exactly one trailing separator, so
    ''' "C:\app\download2\x" does not match base "C:\app\download". The length check rejects the
    ''' folder itself. For example, a name of "..\x" gives "C:\app\download\..\x.zip", which
    ''' resolves to "C:\app\x.zip" and returns False. Case is ignored.
    ''' </summary>
    Private Shared Function IsInsideFolder(baseDir As String, target As String) As Boolean
        Dim root As String = IO.Path.GetFullPath(baseDir).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        Dim full As String = IO.Path.GetFullPath(target)
        Return full.Length > root.Length AndAlso full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub OpenWebText(File As String, Page As String)
        ' The same name builds both the zip path and the extraction folder, so it is checked
        ' against both before any file is written.
        If Not IsInsideFolder(Data.AppPath & "\download\", Data.AppPath & "\download\" & File & ".zip") OrElse
           Not IsInsideFolder(Data.AppPath & "\download-directory\", Data.AppPath & "\download-directory\" & File) Then
            MsgBox("ファイル名が正しくありません。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim oc As New Online(Data.ONLINE_DATA_IP, Data.SLport)
        oc.Send("DOWNLOAD/" & File)
        ' The DOWNLOAD request must be sent before Download reads the reply bytes. FileMode.Create
        ' overwrites any earlier zip of the same name.
        Dim downloadData As Byte() = oc.Download
        Using fs As New IO.FileStream(Data.AppPath & "\download\" & File & ".zip", IO.FileMode.Create,
                                            IO.FileAccess.Write)
            fs.Write(downloadData, 0, downloadData.Length)
        End Using
        ' ZipFile.ExtractToDirectory throws when a file it would write already exists, so an
        ' earlier extraction is removed first and a re-download replaces it.
        If IO.Directory.Exists(Data.AppPath & "\download-directory\" & File) Then
            My.Computer.FileSystem.DeleteDirectory(Data.AppPath & "\download-directory\" & File, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        ZipFile.ExtractToDirectory(Data.AppPath & "\download\" & File & ".zip", Data.AppPath & "\download-directory\" & File)
        ' "WEB" items must have index.html at the archive root, shown in StartWindow.WebView21.
        ' Any other Page value opens the folder instead: through xdg-open with the quoted full
        ' path on Unix, or Process.Start on the path elsewhere.
        If Page = "WEB" Then
            StartWindow.WebView21.Source = New Uri(Data.AppPath & "\download-directory\" & File & "\index.html")
            StartWindow.WebView21.BringToFront()
        Else
            MsgBox("ファイルの入っているフォルダを開きます。", MsgBoxStyle.Information)
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                System.Diagnostics.Process.Start("xdg-open", """" & IO.Path.GetFullPath(Data.AppPath & "\download-directory\" & File) & """")
            Else
                System.Diagnostics.Process.Start(Data.AppPath & "\download-directory\" & File)
            End If
        End If
        '要素を戻す
        StartWindow.TextBox1.Visible = False
        ' Hides the message controls that Button3_Click shows, so the web view is left in front.
        StartWindow.Button1.Visible = False
        oc.Close()
    End Sub

    ''' <summary>
    ''' Search: keeps Data.Web items whose Title, Info or Name contains the box text, using
    ''' String.IndexOf with the current culture; an empty box keeps all. Items are cloned, so
    ''' sorting here never reorders Data.Web.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SelectWebs As New List(Of WebData)
        If Not TextBox1.Text = "" Then
            Dim find As String = TextBox1.Text
            'あいまい検索
            For i = 0 To Data.Web.Count - 1
                If (Data.Web(i).Title.IndexOf(find) <> -1) Or (Data.Web(i).Info.IndexOf(find) <> -1) Or (Data.Web(i).Name.IndexOf(find) <> -1) Then
                    SelectWebs.Add(Data.Web(i).Clone)
                End If
            Next
        Else
            '何もなかった場合:なにもない
            For i = 0 To Data.Web.Count - 1
                SelectWebs.Add(Data.Web(i).Clone)
            Next
        End If

        '並び替え
        Select Case Me.ComboBox1.Text
            ' No reordering is done, so the list keeps Data.Web's order, which is the order of the
            ' server reply.
            Case "アイウエオ順"
                'もうなった
                'デフォルトだから何もしなくてよいカモ?
            Case "新着順"
                ' Bubble sort, descending. Each inner pass walks from the end to the front and
                ' swaps adjacent pairs whose later item ranks higher. The outer count is (n-1)^2,
                ' so 5 items get 16 passes where 4 would do. With 0 or 1 items the inner loop
                ' never runs.
                For setBig = 1 To (SelectWebs.Count - 1) ^ 2
                    For computing = SelectWebs.Count - 1 To 1 Step -1
                        If Data.TimeThanBig(SelectWebs(computing).Time, SelectWebs(computing - 1).Time) = True Then
                            'SWAP
                            Dim m As WebData = SelectWebs(computing).Clone
                            SelectWebs(computing) = SelectWebs(computing - 1)
                            SelectWebs(computing - 1) = m
                        End If
                    Next
                Next
            Case "人気順"
                For setBig = 1 To (SelectWebs.Count - 1) ^ 2
                    For computing = SelectWebs.Count - 1 To 1 Step -1
                        If SelectWebs(computing).Good > SelectWebs(computing - 1).Good Then
                            'SWAP
                            Dim m As WebData = SelectWebs(computing).Clone
                            SelectWebs(computing) = SelectWebs(computing - 1)
                            SelectWebs(computing - 1) = m
                        End If
                    Next
                Next
            Case "視聴数順"
                For setBig = 1 To (SelectWebs.Count - 1) ^ 2
                    For computing = SelectWebs.Count - 1 To 1 Step -1
                        If SelectWebs(computing).Watch > SelectWebs(computing - 1).Watch Then
                            'SWAP
                            Dim m As WebData = SelectWebs(computing).Clone
                            SelectWebs(computing) = SelectWebs(computing - 1)
                            SelectWebs(computing - 1) = m
                        End If
                    Next
                Next
        End Select

        'リストに描画
        ListView2.Items.Clear()
        ' Columns are added in the same order as ReloadWeb, so SubItems(2) stays the poster name
        ' and SubItems(4) the Page for the other handlers.
        For i = 0 To SelectWebs.Count - 1
            Dim l As New ListViewItem(SelectWebs(i).Title)
            With l.SubItems
                .Add(SelectWebs(i).Info)
                .Add(SelectWebs(i).Name)
                .Add(SelectWebs(i).Time)
                .Add(SelectWebs(i).Page)
                .Add(SelectWebs(i).Watch)
                .Add(SelectWebs(i).Good)
            End With
            ListView2.Items.Add(l)
        Next
    End Sub

    Private Sub コメントCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles コメントCToolStripMenuItem.Click
        'コメントをする
        If Data.USER_ENABLED = False Then
            MsgBox("この操作を行うにはログインをしてください。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Me.ListView2.SelectedItems.Count = 0 Then Exit Sub
        ' The title is set on the Comment form before it opens modally, so the dialog has the
        ' target item when shown.
        Comment.File = ListView2.SelectedItems(0).Text
        Comment.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'アップロード
        If Data.USER_ENABLED = False Then
            MsgBox("この操作を行うにはログインをしてください。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Upload opens modally only after the login check above.
        Upload.ShowDialog()
    End Sub

    Private Sub 表示OToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 表示OToolStripMenuItem.Click
        If Me.ListView2.SelectedItems.Count = 0 Then Exit Sub
        OpenWeb(Me.ListView2.SelectedItems(0))
    End Sub

    Private Sub 報告HToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 報告HToolStripMenuItem.Click
        If Data.USER_ENABLED = False Then
            MsgBox("この操作を行うにはログインをしてください。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Me.ListView2.SelectedItems.Count = 0 Then Exit Sub
        ' As with Comment, the selected title is handed over before the modal dialog opens.
        Report.FILE = Me.ListView2.SelectedItems(0).Text
        Report.ShowDialog()
    End Sub

    Private Sub お気に入り追加FToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles お気に入り追加FToolStripMenuItem.Click
        If Me.ListView2.SelectedItems.Count = 0 Then Exit Sub
        ' Favorites are stored under FAVORITE/PAGE as a bracketed list of quoted names. Adding
        ' strips the closing "]" and appends a new entry, so ["a"] becomes ["a","b"]. Duplicates
        ' are not checked, so a repeated add stores the name again.
        Dim selectAdress As String = Me.ListView2.SelectedItems(0).Text

        If Not (Me.ListView2.SelectedItems(0).SubItems(4).Text = "WEB") Then
            MsgBox("お気に入りはWEBのものだけにしてください。", MsgBoxStyle.Information)
            Exit Sub
        End If

        'ファイルから、お気に入りを取得
        Dim path As String = Data.AppPath & "\datas\favorite.ini"
        Dim iniData As String = Data.GetIniStr("FAVORITE", "PAGE", path)
        '最後の括弧を消す
        Dim writer As String = iniData.TrimEnd("]")
        writer = writer & ",""" & selectAdress & """]"
        '書き込み
        Data.WriteIniStr("FAVORITE", "PAGE", writer, path)
        ' Rebuilds StartWindow's favorites menu so the new entry shows at once.
        ReloadFavorite()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Reload()
    End Sub

    Public Sub Reload()
        ' Colors are applied first, then the favorites menu is rebuilt and both lists are fetched
        ' again from the server.
        Data.ColorInit(Me)

        '背景: お気に入り
        ReloadFavorite()

        '背景: WEB
        ReloadWeb()
    End Sub

    Private Sub FavoPageClick(sender As Object, e As EventArgs)
        Dim t As ToolStripButton = sender
        ' Favorite buttons carry the item name as their text and always open as WEB, since only
        ' WEB items can be added.
        OpenWebText(t.Text, "WEB")
    End Sub

    Private sc As SizeControler

    Private Sub NewTab_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' sc exists only after Load, so NewTab_Resize skips resizing while it is Nothing.
        sc = New SizeControler(Me)
    End Sub

    Public Sub ReloadFavorite()
        ' The menu is cleared and refilled with one button per stored name, each wired to
        ' FavoPageClick.
        StartWindow.アクセスAToolStripMenuItem.DropDownItems.Clear()

        Dim pages As New List(Of String)
        pages = Data.StrToList(Data.GetIniStr("FAVORITE", "PAGE", Data.AppPath & "\datas\favorite.ini"))
        For i = 0 To pages.Count - 1
            Dim p As New ToolStripButton
            p.Text = pages(i)
            p.Width = 200
            AddHandler p.Click, AddressOf FavoPageClick
            StartWindow.アクセスAToolStripMenuItem.DropDownItems.Add(p)
        Next
    End Sub

    Public Sub ReloadWeb()
        ' One connection carries two requests in order: TAB/ALL/MORE, then COMMENT/LIST. Each
        ' Take(-1) reads the reply to the request just sent.
        Dim oc As New Online(Data.ONLINE_DATA_IP, Data.SLport)
        oc.Send("TAB/ALL/MORE")
        Dim tabText As String = oc.Take(-1)
        oc.Send("COMMENT/LIST")
        Dim webText As String = oc.Take(-1)
        oc.Close()
        'this＼n消し
        tabText = tabText.TrimEnd(vbLf)
        webText = webText.TrimEnd(vbLf)

        ' The lists and Data.Web/Data.Tab are cleared together, so row indices keep matching Data
        ' entries.
        Me.ListView1.Items.Clear()
        Me.ListView2.Items.Clear()
        Data.Web.Clear()
        Data.Tab.Clear()

        ' Tab lines are parsed only when logged in; otherwise ListView1 stays empty although the
        ' data was fetched. Each line is "name/num/type", and a line with fewer than three fields
        ' throws.
        If Data.USER_ENABLED Then
            Dim ts As String() = tabText.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            For i = 0 To ts.Count - 1
                Dim t As String() = ts(i).Split("/")
                Dim td As New TabData
                td.Name = t(0)
                td.Num = t(1)
                td.SetType(t(2))
                Dim l As New ListViewItem(td.Name)
                l.SubItems.Add(td.Num)
                l.SubItems.Add(td.Type)
                l.BackColor = td.Color
                Me.ListView1.Items.Add(l)
                Data.Tab.Add(td)
            Next
        End If

        Dim s As String() = webText.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        For i = 0 To s.Count - 1
            ' Each web line is split on "/" as name/title/info/time/page/watch/good, with the
            ' title as the row text. A line with fewer than seven fields throws.
            Dim t As String() = s(i).Split("/")
            Dim l As New ListViewItem(t(1))
            l.SubItems.Add(t(2))
            l.SubItems.Add(t(0))
            l.SubItems.Add(t(3))
            l.SubItems.Add(t(4))
            l.SubItems.Add(t(5))
            l.SubItems.Add(t(6))
            Me.ListView2.Items.Add(l)

            Dim wd As New WebData
            wd.Title = t(1)
            wd.Info = t(2)
            wd.Name = t(0)
            wd.Time = t(3)
            wd.Page = t(4)
            wd.Watch = t(5)
            wd.Good = t(6)
            Data.Web.Add(wd)
        Next

        '幅を合わせる
        With Me.ListView2
            ' Widths are reset on every reload, so any resizing the user did is undone.
            .Columns(0).Width = 130
            .Columns(1).Width = 180
            .Columns(2).Width = 90
            .Columns(3).Width = 90
            .Columns(4).Width = 90
            .Columns(5).Width = 70
            .Columns(6).Width = 70
        End With

        With Me.ListView1
            .Columns(0).Width = 50
            .Columns(1).Width = 45
            .Columns(2).Width = 75
        End With
    End Sub

    Private Sub グッドToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles グッドToolStripMenuItem.Click
        ' No login check is made here. The request carries the title and the full user name; a
        ' reply of "TRUE" is a success, and any other reply is taken as a repeated good.
        If Me.ListView2.SelectedItems.Count = 0 Then Exit Sub
        Dim oc As New Online(Data.ONLINE_DATA_IP, Data.SLport)
        oc.Send("COMMENT/GOOD/" & Me.ListView2.SelectedItems(0).Text & "/" & Data.USER_NAME)
        If oc.Take(-1) = "TRUE" Then
            MsgBox("送信完了。", MsgBoxStyle.Information)
        Else
            MsgBox("グッドは何回もつけれません。", MsgBoxStyle.Exclamation)
        End If
        oc.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Brings the web view and StartWindow's message box and button to the front; OpenWebText
        ' hides the message controls again.
        StartWindow.WebView21.BringToFront()
        StartWindow.TextBox1.Visible = True
        StartWindow.Button1.Visible = True
        StartWindow.TextBox1.BringToFront()
        StartWindow.Button1.BringToFront()

        StartWindow.ReloadMsg()
    End Sub

    Private Sub NewTab_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize can fire before Load has created sc, hence the Nothing check.
        If sc Is Nothing Then
        Else
            sc.SetSize(Me.Size)
        End If
    End Sub

    Private Sub 削除DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 削除DToolStripMenuItem.Click
        If Data.USER_ENABLED = False Then
            MsgBox("この操作を行うにはログインをしてください。", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If Me.ListView2.SelectedItems.Count = 0 Then Exit Sub
        Dim l As ListViewItem = Me.ListView2.SelectedItems(0)

        ' Deletion is allowed only when the poster column equals the full Data.USER_NAME. The
        ' request is "DELETE/<user>/<title>"; a reply starting with "TRUE" means success,
        ' otherwise the part after the first "/" is shown as the error.
        If l.SubItems(2).Text = Data.USER_NAME Then
            Dim oc As New Online(Data.ONLINE_DATA_IP, Data.SLport)
            oc.Send("DELETE/" & Data.USER_NAME & "/" & l.SubItems(0).Text)
            Dim t As String = oc.Take(-1)
            If t.Split("/")(0) = "TRUE" Then
                MsgBox("削除完了!", MsgBoxStyle.Information)
            Else
                MsgBox(t.Split("/")(1), MsgBoxStyle.Critical)
            End If
            oc.Close()
        Else
            MsgBox("ユーザー名と、投稿者名が違っています。", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' WillBe opens modally with no login check.
        WillBe.ShowDialog()
    End Sub
End Class
