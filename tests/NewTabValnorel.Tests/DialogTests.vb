''' <summary>UploadInfo, EXE_Update with OnlineFiles, Report, Version and WillBe.</summary>
Public Class DialogTests
    <Fact>
    Public Sub AnotherVersionOpensExeUpdateWhichSavesTheUpdate()
        Ui.Start()
        Dim saved = Ui.AppFile("update", "NewTabValnorel_update.txt")
        IO.File.Delete(saved)
        Dim newer As New NewTabServer.Server(Ui.Server.Port + 1, Data.Ver + 1)
        newer.Start()
        Dim port = Data.ONLINE_DATA_PORT
        Dim label As String = ""
        Dim texts = Ui.Run(Sub()
                               Data.ONLINE_DATA_PORT = newer.Port
                               Dim ol As New Online("localhost", newer.Port)
                               ol.Send("LOGIN/taro/taro123")
                               Assert.True(ol.Take(Online.TAKE_TYPE_LOGIN))
                               ol.Close()
                               ' The shared port points at the newer server only for the login and
                               ' is then put back, with Data.Ports reduced to the main server's
                               ' port.
                               Data.ONLINE_DATA_PORT = port
                               Data.Ports.Clear()
                               Data.Ports.Add(Ui.Server.Port)
                           End Sub, Sub(f)
                                        label = CType(f, EXE_Update).Label1.Text
                                        CType(f, EXE_Update).Button1.PerformClick()
                                    End Sub)
        Assert.Contains(CStr(Data.Ver + 1), label)
        Assert.StartsWith("アップデートを保存しました。", texts.Single())
        Assert.Equal("NewTabValnorel update (stand-in server seed)" & vbLf, IO.File.ReadAllText(saved))
    End Sub

    ''' <summary>
    ''' A raw listener plays the server and sends a name that climbs one folder above update;
    ''' Download's result is ignored and only the absence of that file is checked.
    ''' </summary>
    <Fact>
    Public Sub OnlineFilesRefusesANameOutOfItsFolder()
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim client As New Net.Sockets.TcpClient("localhost", CType(listener.LocalEndpoint, Net.IPEndPoint).Port)
        ' The peer closes before Download starts; the bytes already written wait in the client's
        ' receive buffer.
        Using peer = listener.AcceptTcpClient()
            Dim b = System.Text.Encoding.UTF8.GetBytes("../outside.txt<EOL>x<EOL>")
            peer.GetStream().Write(b, 0, b.Length)
        End Using
        Dim files As New OnlineFiles With {.path = Ui.AppFile("update")}
        files.TcpClientToSocket(client)
        files.Download()
        listener.Stop()
        Assert.False(IO.File.Exists(Ui.AppFile("outside.txt")))
    End Sub

    ''' <summary>
    ''' Download runs on another task while this thread sends the reply in two writes 300 ms apart,
    ''' with the content cut in the middle, and the file must still come out whole.
    ''' </summary>
    <Fact>
    Public Sub OnlineFilesTakeAFileInBurstsAndThrowWhenRefused()
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        ' A file that comes in two bursts is taken whole.
        Dim files As New OnlineFiles With {.path = Ui.AppFile("update")}
        files.TcpClientToSocket(New Net.Sockets.TcpClient("localhost", port))
        Dim taken = Task.Run(Function() files.Download())
        Using peer = listener.AcceptTcpClient()
            For Each part In {"bursts.txt<EOL>first ", "second<EOL>"}
                Dim b = System.Text.Encoding.UTF8.GetBytes(part)
                peer.GetStream().Write(b, 0, b.Length)
                Threading.Thread.Sleep(300)
            Next
        End Using
        Assert.True(taken.Result)
        Assert.Equal("first second", IO.File.ReadAllText(Ui.AppFile("update", "bursts.txt")))
        ' With the listener stopped, nothing accepts on that port, so the connection is refused
        ' and ConnectSocket is expected to throw SocketException.
        listener.Stop()
        Assert.Throws(Of Net.Sockets.SocketException)(Sub() Call New OnlineFiles().ConnectSocket("127.0.0.1", port))
    End Sub

    <Fact>
    Public Sub ReportSendsAReasonAndRefusesAnEmptyOne()
        Dim w = Ui.Start()
        Dim texts = Ui.Run(Sub()
                               w.NewTab1.Reload()
                               Ui.SelectRow(w.NewTab1.ListView2, "NewTabWeb.com")
                               w.NewTab1.報告HToolStripMenuItem.PerformClick()
                           End Sub, Sub(f)
                                        Dim r = CType(f, Report)
                                        r.Button1.PerformClick()
                                        r.TextBox1.Text = "広告です"
                                        r.Button1.PerformClick()
                                    End Sub)
        Assert.Equal({"理由を入力してください。", "送信完了"}, texts)
        Assert.Contains("NewTabWeb.com/taro/広告です", Ui.Server.Reports)
    End Sub

    ''' <summary>
    ''' Both labels are joined with a space so one assertion checks the name and the version text.
    ''' </summary>
    <Fact>
    Public Sub VersionShowsTheProgramAndItsVersion()
        Dim w = Ui.Start()
        Dim shown As String = ""
        Ui.Run(Sub() w.バージョン情報ToolStripMenuItem.PerformClick(), Sub(f)
                                                                         shown = CType(f, Version).Label1.Text & " " & CType(f, Version).Label2.Text
                                                                         CType(f, Version).Button1.PerformClick()
                                                                     End Sub)
        Assert.Equal("NewTabValnorel バージョン " & Data.Ver, shown)
    End Sub

    ''' <summary>
    ''' Only the form's type and that it is hidden after its Button1 are checked.
    ''' </summary>
    <Fact>
    Public Sub Button5OpensWillBe()
        Dim w = Ui.Start()
        Dim shown As Form = Nothing
        Ui.Run(Sub() w.NewTab1.Button5.PerformClick(), Sub(f)
                                                           shown = f
                                                           CType(f, WillBe).Button1.PerformClick()
                                                       End Sub)
        Assert.IsType(Of WillBe)(shown)
        Assert.False(shown.Visible)
    End Sub
End Class
