''' <summary>The main window's own jobs, through StartWindow and NewTab against the stand-in server.</summary>
Public Class MainWindowTests
    Private Shared Function AddPost(title As String, poster As String, Optional time As String = "2026年12月05日8:00") As NewTabServer.Post
        Dim p As New NewTabServer.Post With {.Poster = poster, .Title = title, .Detail = "テスト", .Time = time, .Page = "WEB"}
        SyncLock Ui.Server.Posts
            Ui.Server.Posts.Add(p)
        End SyncLock
        Return p
    End Function

    ''' <summary>
    ''' Checks what a reload fills in: favourites from datas\favorite.ini, the user list and the
    ''' post list. It then checks that empty server lists and a logged-out user clear them.
    ''' </summary>
    <Fact>
    Public Sub ReloadFillsFavouritesTabsAndPosts()
        Dim w = Ui.Start()
        ' The PAGE value has an empty first element before its one title, and the menu must list
        ' only the title.
        IO.File.WriteAllText(Ui.AppFile("datas", "favorite.ini"), "[FAVORITE]" & vbCrLf & "PAGE=[,""NewTabWeb.com""]" & vbCrLf)
        Ui.Run(Sub()
                   w.NewTab1.Button2.PerformClick()
                   Assert.Equal({"NewTabWeb.com"}, w.アクセスAToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                   Assert.Equal({"taro", "hanako", "jiro"}, Ui.Rows(w.NewTab1.ListView1))
                   Assert.Equal("持っている", w.NewTab1.ListView1.Items(0).SubItems(2).Text)
                   ' A post row's first five columns are title, detail, poster, time and kind,
                   ' matched here against the seeded sample file post.
                   Dim row = w.NewTab1.ListView2.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "サンプルファイル")
                   Assert.Equal({"サンプルファイル", "メモを一つ入れたファイルです。", "hanako", "2026年12月10日9:30", "ファイル"},
                                row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(5).Select(Function(s) s.Text))
                   Dim posts = Ui.Server.Posts.ToList(), users = Ui.Server.Users.ToList()
                   Ui.Server.Posts.Clear()
                   Ui.Server.Users.Clear()
                   Try
                       w.NewTab1.Button2.PerformClick()
                   Finally
                       Ui.Server.Posts.AddRange(posts)
                       Ui.Server.Users.AddRange(users)
                   End Try
                   Assert.Empty(w.NewTab1.ListView1.Items)
                   Assert.Empty(w.NewTab1.ListView2.Items)
                   Data.USER_ENABLED = False
                   w.NewTab1.Button2.PerformClick()
                   Assert.Empty(w.NewTab1.ListView1.Items)
               End Sub)
    End Sub

    ''' <summary>
    ''' Searches match by poster and by other post text; then Data.Web is cut to two posts so each
    ''' sort order has one expected answer.
    ''' </summary>
    <Fact>
    Public Sub SearchFindsTextAndSortsByTimeGoodsAndViews()
        Dim w = Ui.Start()
        Ui.Run(Sub()
                   Dim tab = w.NewTab1
                   tab.Reload()
                   tab.TextBox1.Text = "hanako"
                   tab.Button4.PerformClick()
                   Assert.Equal({"サンプルファイル"}, Ui.Rows(tab.ListView2))
                   tab.TextBox1.Text = "公式"
                   tab.Button4.PerformClick()
                   Assert.Equal({"NewTabWeb.com"}, Ui.Rows(tab.ListView2))
                   Data.Web.RemoveAll(Function(p) p.Title <> "NewTabWeb.com" AndAlso p.Title <> "サンプルファイル")
                   tab.TextBox1.Text = ""
                   tab.ComboBox1.Text = "新着順"
                   tab.Button4.PerformClick()
                   Assert.Equal({"サンプルファイル", "NewTabWeb.com"}, Ui.Rows(tab.ListView2))
                   tab.ComboBox1.Text = "人気順"
                   tab.Button4.PerformClick()
                   Assert.Equal("NewTabWeb.com", tab.ListView2.Items(0).Text)
                   ' Raising the second remaining entry's view count to 100 must put the sample
                   ' file post first once the list is sorted by views.
                   Data.Web(1).Watch = 100
                   tab.ComboBox1.Text = "視聴数順"
                   tab.Button4.PerformClick()
                   Assert.Equal("サンプルファイル", tab.ListView2.Items(0).Text)
                   tab.ComboBox1.Text = "アイウエオ順"
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenUnpacksAWebPostIntoTheWebArea()
        Dim w = Ui.Start()
        Dim texts = Ui.Run(Sub()
                               Ui.SelectRow(w.NewTab1.ListView2, "NewTabWeb.com")
                               w.NewTab1.表示OToolStripMenuItem.PerformClick()
                               Assert.True(IO.File.Exists(Ui.AppFile("download", "NewTabWeb.com.zip")))
                               Assert.True(IO.File.Exists(Ui.AppFile("download-directory", "NewTabWeb.com", "index.html")))
                               Assert.EndsWith("index.html", w.WebView21.Source.LocalPath)
                               Assert.Equal(0, w.Controls.GetChildIndex(w.WebView21))
                               ' A row added only on the client, with a title that climbs two
                               ' folders up, must end in the file name message rather than an
                               ' unpacked folder.
                               w.NewTab1.ListView2.Items.Add(New ListViewItem({"../../outside", "", "", "", "WEB"}))
                               Ui.SelectRow(w.NewTab1.ListView2, "../../outside")
                               w.NewTab1.表示OToolStripMenuItem.PerformClick()
                           End Sub)
        Assert.Equal({"ファイル名が正しくありません。"}, texts)
    End Sub

    ''' <summary>
    ''' Opening a file post unpacks it, shows a message, and opens its folder through the desktop's
    ''' folder handler, which this test swaps for a script that records the path.
    ''' </summary>
    <Fact>
    Public Sub OpenUnpacksAFilePostAndOpensItsFolder()
        ' xdg-open hands a folder to the default application of inode/directory: here one that notes the path.
        Dim home = IO.Path.Combine(IO.Path.GetTempPath(), "xdg-" & Guid.NewGuid().ToString("N"))
        Dim opened = IO.Path.Combine(home, "opened")
        IO.Directory.CreateDirectory(IO.Path.Combine(home, "applications"))
        ' Both XDG variables point at one folder: mimeapps.list is looked up under the config home
        ' and applications/record.desktop under the data home. record.sh writes its first
        ' argument, the folder, into opened.
        IO.File.WriteAllText(IO.Path.Combine(home, "mimeapps.list"), "[Default Applications]" & vbLf & "inode/directory=record.desktop" & vbLf)
        IO.File.WriteAllText(IO.Path.Combine(home, "record.sh"), "echo ""$1"" > """ & opened & """" & vbLf)
        IO.File.WriteAllText(IO.Path.Combine(home, "applications", "record.desktop"),
                             "[Desktop Entry]" & vbLf & "Type=Application" & vbLf & "Name=record" & vbLf & "Exec=sh " & IO.Path.Combine(home, "record.sh") & " %f" & vbLf)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", home)
        Dim w = Ui.Start()
        Dim texts = Ui.Run(Sub()
                               Ui.SelectRow(w.NewTab1.ListView2, "サンプルファイル")
                               w.NewTab1.表示OToolStripMenuItem.PerformClick()
                           End Sub)
        Assert.Equal({"ファイルの入っているフォルダを開きます。"}, texts)
        Assert.True(IO.File.Exists(Ui.AppFile("download-directory", "サンプルファイル", "memo.txt")))
        ' The folder is opened by another process, so the test polls for up to 20 seconds; the
        ' trailing line feed from echo shows the write is complete.
        Dim waited = Stopwatch.StartNew()
        Do Until IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened).EndsWith(vbLf) OrElse waited.Elapsed.TotalSeconds > 20
            Threading.Thread.Sleep(100)
        Loop
        Assert.Equal(Ui.AppFile("download-directory", "サンプルファイル") & vbLf, IO.File.ReadAllText(opened))
    End Sub

    ''' <summary>
    ''' A file post must be refused as a favourite with a message, while the web post is added and
    ''' can be opened from the access menu.
    ''' </summary>
    <Fact>
    Public Sub FavouritesTakeWebPostsOnlyAndOpenThem()
        Dim w = Ui.Start()
        IO.File.WriteAllText(Ui.AppFile("datas", "favorite.ini"), "[FAVORITE]" & vbCrLf & "PAGE=[]" & vbCrLf)
        Dim texts = Ui.Run(Sub()
                               Ui.SelectRow(w.NewTab1.ListView2, "サンプルファイル")
                               w.NewTab1.お気に入り追加FToolStripMenuItem.PerformClick()
                               Ui.SelectRow(w.NewTab1.ListView2, "NewTabWeb.com")
                               w.NewTab1.お気に入り追加FToolStripMenuItem.PerformClick()
                               ' Starting from PAGE=[], one addition gives [,"title"]: each entry
                               ' is written with a comma before it, the same form the reload test
                               ' seeds.
                               Assert.Equal("[,""NewTabWeb.com""]", Data.GetIniStr("FAVORITE", "PAGE", Ui.AppFile("datas", "favorite.ini")))
                               Dim item = w.アクセスAToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Single()
                               Assert.Equal("NewTabWeb.com", item.Text)
                               ' NewTab is brought to the front first so that opening the
                               ' favourite is seen to move the web area back to index 0.
                               w.NewTab1.BringToFront()
                               item.PerformClick()
                               Assert.EndsWith("index.html", w.WebView21.Source.LocalPath)
                               Assert.Equal(0, w.Controls.GetChildIndex(w.WebView21))
                           End Sub)
        Assert.Equal({"お気に入りはWEBのものだけにしてください。"}, texts)
    End Sub

    <Fact>
    Public Sub CommentsListNewestFirstAndTakeOnlyPlainText()
        Dim w = Ui.Start()
        AddPost("CommentTest", "hanako").Comments.Add("jiro/最初/2026年12月05日9:00")
        Dim rows As New List(Of String())
        Dim texts = Ui.Run(Sub()
                               w.NewTab1.Reload()
                               Ui.SelectRow(w.NewTab1.ListView2, "CommentTest")
                               w.NewTab1.コメントCToolStripMenuItem.PerformClick()
                           End Sub, Sub(f)
                                        Dim c = CType(f, Comment)
                                        rows.Add(Ui.Rows(c.ListView1))
                                        ' The empty message gives no message box and adds no row.
                                        ' The next three are refused for a slash, a double quote
                                        ' and a comma, and only the last is sent.
                                        For Each message In {"", "a/b", "a""b", "a,b", "二番目"}
                                            c.TextBox1.Text = message
                                            c.Button1.PerformClick()
                                        Next
                                        rows.Add(Ui.Rows(c.ListView1))
                                        Assert.Equal("二番目", c.ListView1.Items(0).SubItems(2).Text)
                                        c.Close()
                                    End Sub)
        Assert.Equal({"jiro", "hanako"}, rows(0))
        Assert.Equal({"taro", "jiro", "hanako"}, rows(1))
        Assert.Equal({"メッセージ内に「/」を含めないでください。", "メッセージ内に「""」を含めないでください。", "メッセージ内に「,」を含めないでください。"}, texts)
    End Sub

    <Fact>
    Public Sub GoodCountsOncePerUser()
        Dim w = Ui.Start()
        Dim post = AddPost("GoodTest", "hanako")
        Dim texts = Ui.Run(Sub()
                               w.NewTab1.Reload()
                               Ui.SelectRow(w.NewTab1.ListView2, "GoodTest")
                               w.NewTab1.グッドToolStripMenuItem.PerformClick()
                               w.NewTab1.グッドToolStripMenuItem.PerformClick()
                           End Sub)
        Assert.Equal({"送信完了。", "グッドは何回もつけれません。"}, texts)
        Assert.Equal(1, post.Goods)
    End Sub

    ''' <summary>
    ''' The sample file post belongs to hanako, so deleting it as taro fails with a message;
    ''' DeleteTest, added with taro as poster, is removed from the server's list.
    ''' </summary>
    <Fact>
    Public Sub DeleteTakesOnlyOnesOwnPost()
        Dim w = Ui.Start()
        Dim post = AddPost("DeleteTest", "taro")
        Dim texts = Ui.Run(Sub()
                               w.NewTab1.Reload()
                               Ui.SelectRow(w.NewTab1.ListView2, "サンプルファイル")
                               w.NewTab1.削除DToolStripMenuItem.PerformClick()
                               Ui.SelectRow(w.NewTab1.ListView2, "DeleteTest")
                               w.NewTab1.削除DToolStripMenuItem.PerformClick()
                           End Sub)
        Assert.Equal({"ユーザー名と、投稿者名が違っています。", "削除完了!"}, texts)
        Assert.DoesNotContain(post, Ui.Server.Posts)
    End Sub

    ''' <summary>
    ''' Builds a zip in the download folder whose entries each hold size pseudo-random bytes from a
    ''' Random seeded with size, so the content repeats and barely compresses. size thus steers the
    ''' zip's size, and 102400 such bytes keep UploadBig above 100 KB.
    ''' </summary>
    Private Shared Function MakeZip(name As String, size As Integer, ParamArray entries() As String) As String
        Dim path = Ui.AppFile("download", name & ".zip")
        IO.File.Delete(path)
        Using zip = IO.Compression.ZipFile.Open(path, IO.Compression.ZipArchiveMode.Create)
            For Each entry In entries
                Dim bytes(size - 1) As Byte
                Call New Random(size).NextBytes(bytes)
                Using s = zip.CreateEntry(entry).Open()
                    s.Write(bytes, 0, size)
                End Using
            Next
        End Using
        Return path
    End Function

    <Fact>
    Public Sub UploadChecksTheZipAndPostsIt()
        Dim w = Ui.Start()
        IO.File.Delete(Ui.AppFile("datas", "upload.log"))
        Dim web = MakeZip("UploadWeb", 10, "index.html"), big = MakeZip("UploadBig", 102400, "a.bin"), file = MakeZip("UploadFile", 10, "sub/index.html"), text = Ui.AppFile("download", "UploadText.txt")
        IO.File.WriteAllText(text, "ZIPではありません")
        Dim types As New List(Of String)
        Dim up As Upload = Nothing
        ' Each press of the upload form's Button1 shows its file dialog, which reaches the else
        ' branch. types.Count picks the file, since one kind is recorded per press: text, big,
        ' file, then web.
        Dim texts = Ui.Run(Sub() w.NewTab1.Button1.PerformClick(), Sub(f)
                                                                       If TypeOf f Is Upload Then
                                                                           up = f
                                                                           up.OpenFileDialog1.InitialDirectory = Ui.AppFile("update")
                                                                           For Each zip In {text, big, file, web}
                                                                               up.Button1.PerformClick()
                                                                               types.Add(up.TextBox5.Text)
                                                                               ' Button2 is pressed only while the text file or the
                                                                               ' big zip is chosen, giving the first three refusals
                                                                               ' in texts; the web zip, chosen last, stays for the
                                                                               ' title and detail checks.
                                                                               If zip Is big OrElse zip Is text Then up.Button2.PerformClick()
                                                                           Next
                                                                           For Each title In {"a,b", "a]", "a[", "a""b", ""}
                                                                               up.TextBox2.Text = title
                                                                               up.Button2.PerformClick()
                                                                           Next
                                                                           up.TextBox2.Text = "UploadWeb"
                                                                           ' Details are checked once the title is UploadWeb;
                                                                           ' here a slash is refused as well, and the last,
                                                                           ' plain detail is accepted and uploaded.
                                                                           For Each detail In {"a,b", "a]", "a[", "a""b", "a/b", "", "ページです"}
                                                                               up.TextBox3.Text = detail
                                                                               up.Button2.PerformClick()
                                                                           Next
                                                                       Else
                                                                           Ui.ChooseFile(up.OpenFileDialog1, {text, big, file, web}(types.Count))
                                                                       End If
                                                                   End Sub)
        ' The kind shown follows the zip: none for the text file, a size warning for 100 KB of
        ' random data, ファイル when index.html sits in a subfolder and WEB when it sits at the top.
        Assert.Equal({"", "100KBを超えています。", "ファイル", "WEB"}, types)
        Assert.Equal({"ZIPファイルを選択してください。", "ZIPファイルを選択してください。", "ファイルサイズが規定サイズを超えています。", "タイトルに「,」を含めないでください。", "タイトルに「]」を含めないでください。",
                      "タイトルに「[」を含めないでください。", "タイトルに「""」を含めないでください。", "タイトルを空にしないでください。",
                      "詳細に「,」を含めないでください。", "詳細に「]」を含めないでください。", "詳細に「[」を含めないでください。",
                      "詳細に「""」を含めないでください。", "詳細に「/」を含めないでください。", "詳細を空にしないでください。", "アップロード完了!"}, texts)
        Assert.Equal({"UploadWeb/ページです"}, IO.File.ReadAllLines(Ui.AppFile("datas", "upload.log")))
        Assert.Equal(IO.File.ReadAllBytes(web), Ui.Server.Posts.Single(Function(p) p.Title = "UploadWeb").Zip)
        Ui.Run(Sub()
                   w.NewTab1.Reload()
                   Assert.Contains("UploadWeb", Ui.Rows(w.NewTab1.ListView2))
               End Sub)
    End Sub

    <Fact>
    Public Sub TabKeysSetOnlyOnesOwnTab()
        Dim w = Ui.Start()
        Ui.Run(Sub()
                   Dim list = w.NewTab1.ListView1
                   Ui.SelectRow(list, "taro")
                   For Each key In {Keys.Enter, Keys.ShiftKey Or Keys.Shift, Keys.Back}
                       Ui.Press(list, key)
                       Dim type = If(key = Keys.Enter, "1", If(key = Keys.Back, "0", "2"))
                       Assert.Equal(Data.Tab(0).Type(), list.Items(0).SubItems(2).Text)
                       Assert.Equal(Data.Tab(0).Color, list.Items(0).BackColor)
                       Dim until = Now.AddSeconds(5)
                       Do Until Ui.Server.Users(0)(2) = type OrElse Now > until
                           Threading.Thread.Sleep(20)
                       Loop
                       Assert.Equal(type, Ui.Server.Users(0)(2))
                   Next
                   ' On hanako's row, another user's, Enter changes nothing and the row keeps its
                   ' loaded text.
                   Ui.SelectRow(list, "hanako")
                   Ui.Press(list, Keys.Enter)
                   Assert.Equal("持っている", list.Items(1).SubItems(2).Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Checks chat sending and how chat.html is built for different readers. Of the seeded
    ''' messages, the one marked %TO%jiro is shown only to jiro, %THE%hide must show only a hidden
    ''' notice, and %THE%public gets the SpecialColor class.
    ''' </summary>
    <Fact>
    Public Sub ChatSendsWithTagsPrivatelyAndFilters()
        Dim w = Ui.Start()
        Dim chat = Ui.AppFile("datas", "chat.html")
        SyncLock Ui.Server.Posts
            Ui.Server.Chats.AddRange({"hanako%TO%jiro/秘密/2026年12月16日1:00/", "hanako%THE%hide/見せない/2026年12月16日1:01/", "jiro%THE%public/お知らせ/2026年12月16日1:02/"})
        End SyncLock
        Dim texts = Ui.Run(Sub()
                               w.NewTab1.Button3.PerformClick()
                               Assert.True(w.TextBox1.Visible)
                               Assert.EndsWith("chat.html", w.WebView21.Source.LocalPath)
                               w.TextBox1.Text = "a/b"
                               w.Button1.PerformClick()
                               w.TextBox1.Text = "<b>やあ #挨拶 #test"
                               w.ToolStripTextBox1.Text = "hanako"
                               w.Button1.PerformClick()
                               w.ToolStripTextBox1.Text = ""
                               ' Sending "<b>やあ #挨拶 #test" to hanako stores taro%TO%hanako/<b>やあ
                               ' /time/#挨拶$#test: the tags leave the text, their spaces stay, and
                               ' they travel in the fourth field joined by $.
                               Assert.StartsWith("taro%TO%hanako/<b>やあ  /", Ui.Server.Chats.Last())
                               Assert.EndsWith("/#挨拶$#test", Ui.Server.Chats.Last())
                               ' chat.html holds the message HTML-escaped, so the raw file has
                               ' &lt;b&gt; and the later checks compare decoded text.
                               Assert.Contains("<div class=""yourmsg PrivateColor"">&lt;b&gt;", IO.File.ReadAllText(chat))
                               Dim html = Net.WebUtility.HtmlDecode(IO.File.ReadAllText(chat))
                               Assert.Contains("#挨拶 #test", html)
                               Assert.Contains("This message is hideen.", html)
                               Assert.Contains("<div class=""yourmsg SpecialColor"">お知らせ</div>", html)
                               Assert.Contains("<div class=""yourmsg PrivateColor""><b>やあ  </div>", html)
                               Assert.DoesNotContain("秘密", html)
                               ' As jiro, the page shows the message meant for jiro and no longer
                               ' taro's private one to hanako.
                               Data.USER_NAME = "jiro"
                               w.最新の情報に更新ToolStripMenuItem.PerformClick()
                               html = Net.WebUtility.HtmlDecode(IO.File.ReadAllText(chat))
                               Assert.Contains("秘密", html)
                               Assert.DoesNotContain("やあ", html)
                               ' Filtering by #test drops the public notice, whose tag field is
                               ' empty.
                               w.ToolStripTextBox2.Text = "#test"
                               w.最新の情報に更新ToolStripMenuItem.PerformClick()
                               w.ToolStripTextBox2.Text = ""
                               Assert.DoesNotContain("お知らせ", Net.WebUtility.HtmlDecode(IO.File.ReadAllText(chat)))
                           End Sub)
        Assert.Equal({"メッセージに「/」を含めないでください。"}, texts)
    End Sub

    <Fact>
    Public Sub LogoutAndIconChange()
        Dim w = Ui.Start()
        Dim icon = Ui.AppFile("download", "icon.png")
        Using b As New Bitmap(64, 48)
            b.SetPixel(0, 0, Color.Red)
            b.Save(icon, Imaging.ImageFormat.Png)
        End Using
        Dim texts = Ui.Run(Sub()
                               w.OpenFileDialog1.InitialDirectory = Ui.AppFile("update")
                               w.アイコン変更ToolStripMenuItem.PerformClick()
                               Assert.Equal(New Size(32, 32), w.PictureBox1.BackgroundImage.Size)
                               Using saved As New Bitmap(Ui.AppFile("datas", "user.png"))
                                   Assert.Equal(New Size(32, 32), saved.Size)
                                   Assert.NotEqual(0, saved.GetPixel(0, 0).A)
                               End Using
                               w.ログアウトToolStripMenuItem.PerformClick()
                               Assert.False(Data.USER_ENABLED)
                               Assert.Equal(New Size(1, 1), w.PictureBox1.BackgroundImage.Size)
                               w.アイコン変更ToolStripMenuItem.PerformClick()
                           End Sub, Sub(f) Ui.ChooseFile(w.OpenFileDialog1, icon))
        Assert.Equal({"この操作を行うにはログインをしてください。"}, texts)
    End Sub

    ''' <summary>
    ''' Menu items bring the web area or NewTab to child index 0. Doubling the window width must
    ''' double the NewTab and ListView2 widths within one pixel, and undoing it must restore NewTab
    ''' exactly.
    ''' </summary>
    <Fact>
    Public Sub AreasComeToTheFrontAndFormsScale()
        Dim w = Ui.Start()
        Ui.Run(Sub()
                   w.WEBエリアへ移動ToolStripMenuItem.PerformClick()
                   Assert.Equal(0, w.Controls.GetChildIndex(w.WebView21))
                   w.ToolStripMenuItem1.PerformClick()
                   Assert.Equal(0, w.Controls.GetChildIndex(w.NewTab1))
                   Dim size = w.Size, tab = w.NewTab1.Size, list = w.NewTab1.ListView2.Size
                   w.Size = New Size(size.Width * 2, size.Height)
                   Assert.Equal(tab.Width * 2, w.NewTab1.Width, 1)
                   Assert.Equal(list.Width * 2, w.NewTab1.ListView2.Width, 1)
                   w.Size = size
                   Assert.Equal(tab, w.NewTab1.Size)
               End Sub)
        ' In the comment form, doubling the height must double ListView1's height: comment ends as
        ' expected minus actual size, so with a 200-pixel list the new height must be 399 to 401.
        Dim comment As Size
        Ui.Run(Sub()
                   Ui.SelectRow(w.NewTab1.ListView2, "NewTabWeb.com")
                   w.NewTab1.コメントCToolStripMenuItem.PerformClick()
               End Sub, Sub(f)
                            Dim c = CType(f, Comment)
                            comment = c.ListView1.Size
                            c.Size = New Size(c.Width, c.Height * 2)
                            comment = New Size(comment.Width, comment.Height * 2) - c.ListView1.Size
                            c.Close()
                        End Sub)
        Assert.InRange(Math.Abs(comment.Height), 0, 1)
    End Sub
End Class
