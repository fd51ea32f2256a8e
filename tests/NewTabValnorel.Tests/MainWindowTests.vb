''' <summary>The main window's own jobs, through StartWindow and NewTab against the stand-in server.</summary>
Public Class MainWindowTests
    Private Shared Function AddPost(title As String, poster As String, Optional time As String = "2026年12月05日8:00") As NewTabServer.Post
        Dim p As New NewTabServer.Post With {.Poster = poster, .Title = title, .Detail = "テスト", .Time = time, .Page = "WEB"}
        SyncLock Ui.Server.Posts
            Ui.Server.Posts.Add(p)
        End SyncLock
        Return p
    End Function

    <Fact>
    Public Sub ReloadFillsFavouritesTabsAndPosts()
        Dim w = Ui.Start()
        IO.File.WriteAllText(Ui.AppFile("datas", "favorite.ini"), "[FAVORITE]" & vbCrLf & "PAGE=[,""NewTabWeb.com""]" & vbCrLf)
        Ui.Run(Sub()
                   w.NewTab1.Button2.PerformClick()
                   Assert.Equal({"NewTabWeb.com"}, w.アクセスAToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                   Assert.Equal({"taro", "hanako", "jiro"}, Ui.Rows(w.NewTab1.ListView1))
                   Assert.Equal("持っている", w.NewTab1.ListView1.Items(0).SubItems(2).Text)
                   Dim row = w.NewTab1.ListView2.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "サンプルファイル")
                   Assert.Equal({"サンプルファイル", "メモを一つ入れたファイルです。", "hanako", "2026年12月10日9:30", "ファイル"},
                                row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(5).Select(Function(s) s.Text))
                   Data.USER_ENABLED = False
                   w.NewTab1.Button2.PerformClick()
                   Assert.Empty(w.NewTab1.ListView1.Items)
               End Sub)
    End Sub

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
                               w.NewTab1.ListView2.Items.Add(New ListViewItem({"../../outside", "", "", "", "WEB"}))
                               Ui.SelectRow(w.NewTab1.ListView2, "../../outside")
                               w.NewTab1.表示OToolStripMenuItem.PerformClick()
                           End Sub)
        Assert.Equal({"ファイル名が正しくありません。"}, texts)
    End Sub

    <Fact>
    Public Sub FavouritesTakeWebPostsOnlyAndOpenThem()
        Dim w = Ui.Start()
        IO.File.WriteAllText(Ui.AppFile("datas", "favorite.ini"), "[FAVORITE]" & vbCrLf & "PAGE=[]" & vbCrLf)
        Dim texts = Ui.Run(Sub()
                               Ui.SelectRow(w.NewTab1.ListView2, "サンプルファイル")
                               w.NewTab1.お気に入り追加FToolStripMenuItem.PerformClick()
                               Ui.SelectRow(w.NewTab1.ListView2, "NewTabWeb.com")
                               w.NewTab1.お気に入り追加FToolStripMenuItem.PerformClick()
                               Assert.Equal("[,""NewTabWeb.com""]", Data.GetIniStr("FAVORITE", "PAGE", Ui.AppFile("datas", "favorite.ini")))
                               Dim item = w.アクセスAToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Single()
                               Assert.Equal("NewTabWeb.com", item.Text)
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
End Class
