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
End Class
