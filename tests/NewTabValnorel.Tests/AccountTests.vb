''' <summary>FirstSetting, Login, UserInfo and the tray icon's menu.</summary>
Public Class AccountTests
    <Fact>
    Public Sub FirstSettingWritesTheServerAndLeadsToTheMainWindow()
        Ui.Start()
        Ui.WriteSetting(ip:="127.0.0.1")
        Dim w As StartWindow = Nothing
        Dim texts = Ui.Run(Sub()
                               w = New StartWindow
                               w.Show()
                           End Sub, Sub(f)
                                        Dim s = CType(f, FirstSetting)
                                        Assert.Equal("127.0.0.1", s.TextBox1.Text)
                                        s.TextBox1.Text = ""
                                        s.Button1.PerformClick()
                                        s.TextBox1.Text = "localhost"
                                        s.Button1.PerformClick()
                                    End Sub)
        Ui.Run(Sub()
                   Assert.Equal({"サーバーのアドレスを入力してください。"}, texts)
                   Assert.Equal("localhost", Data.GetIniStr("ONLINE", "IP"))
                   Assert.Equal(CStr(Ui.Server.Port), Data.GetIniStr("ONLINE", "PORT"))
                   Assert.Equal("localhost", Data.ONLINE_DATA_IP)
                   Assert.True(Data.USER_ENABLED)
                   Assert.Equal({"taro", "hanako", "jiro"}, Ui.Rows(w.NewTab1.ListView1))
                   w.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub LoginPassesWithTheRightPasswordOnly()
        Dim w = Ui.Start()
        Dim texts = Ui.Run(Sub()
                               Data.USER_ENABLED = False
                               w.ログインLToolStripMenuItem.PerformClick()
                           End Sub, Sub(f)
                                        Dim l = CType(f, Login)
                                        l.Button1.PerformClick()
                                        l.TextBox1.Text = "hanako"
                                        l.TextBox2.Text = "wrong"
                                        l.Button1.PerformClick()
                                        Assert.True(l.Visible)
                                        l.TextBox2.Text = "hanako123"
                                        l.Button1.PerformClick()
                                    End Sub)
        Assert.Equal({"ユーザー名を入力してください。", "ログインできませんでした。"}, texts)
        Assert.True(Data.USER_ENABLED)
        Assert.Equal("hanako", Data.USER_NAME)
        Assert.Equal("hanako", Data.GetIniStr("USER", "NAME"))
        Assert.Equal("hanako123", Data.GetIniStr("USER", "PASSWORD"))
        Ui.WriteSetting()
    End Sub

    ''' <summary>
    ''' Each log line becomes one row titled by the text before its slash; the name label shows
    ''' Data.USER_NAME, expected to be taro here.
    ''' </summary>
    <Fact>
    Public Sub UserInfoListsTheUploads()
        Dim w = Ui.Start()
        IO.File.WriteAllLines(Ui.AppFile("datas", "upload.log"), {"ページ/詳しく", "資料/まとめ"})
        Dim name As String = ""
        Dim rows As String() = Nothing
        Ui.Run(Sub() w.ユーザー情報ToolStripMenuItem.PerformClick(), Sub(f)
                                                                      name = CType(f, UserInfo).Label1.Text
                                                                      rows = Ui.Rows(CType(f, UserInfo).ListView1)
                                                                      f.Close()
                                                                  End Sub)
        Assert.Equal("taro", name)
        Assert.Equal({"ページ", "資料"}, rows)
        IO.File.Delete(Ui.AppFile("datas", "upload.log"))
    End Sub

    ''' <summary>
    ''' Hiding the window and then choosing the show item must make it visible again; the end item
    ''' must dispose it.
    ''' </summary>
    <Fact>
    Public Sub TrayItemsShowAndEndTheProgram()
        Ui.Start()
        Ui.Run(Sub()
                   Dim w As New StartWindow
                   w.Show()
                   w.Hide()
                   w.表示OToolStripMenuItem.PerformClick()
                   Assert.True(w.Visible)
                   w.終了FToolStripMenuItem.PerformClick()
                   Assert.True(w.IsDisposed)
               End Sub)
    End Sub
End Class
