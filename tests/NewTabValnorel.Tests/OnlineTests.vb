''' <summary>Online in Data.vb against the stand-in server.</summary>
Public Class OnlineTests
    <Fact>
    Public Sub UploadThenDownloadGiveTheSameBytes()
        Ui.Start()
        ' A fixed seed of 1 gives the same 2500 bytes on every run, so a mismatch on download
        ' points at the transfer and not at the data.
        Dim bytes(2499) As Byte
        Call New Random(1).NextBytes(bytes)
        Ui.Run(Sub()
                   Dim up As New Online("localhost", Ui.Server.Port)
                   ' Take(-1) is compared here with the reply text "TRUE", once before the bytes
                   ' are sent and once after; the login test instead uses Take(TAKE_TYPE_LOGIN),
                   ' which yields a Boolean.
                   up.Send("UPLOAD/taro/Chunks/三つの塊/2026年12月16日1:00/Chunks/ファイル")
                   Assert.Equal("TRUE", up.Take(-1))
                   Assert.True(up.Upload(bytes))
                   Assert.Equal("TRUE", up.Take(-1))
                   up.Close()
                   ' The upload connection is closed before a second one asks for the same name,
                   ' so the download can only succeed if the server kept what was uploaded.
                   Dim down As New Online("localhost", Ui.Server.Port)
                   down.Send("DOWNLOAD/Chunks")
                   Assert.Equal(bytes, down.Download())
                   down.Close()
                   ' Neither the upload nor the download may leave an UploadInfo form open.
                   Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is UploadInfo)
               End Sub)
    End Sub

    <Fact>
    Public Sub DownloadEndsWhenTheServerGoes()
        Ui.Start()
        ' Port 0 lets the system pick a free loopback port for this listener, which plays a server
        ' that goes away.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        ' The server closes after the request, or after announcing a chunk that never comes.
        For Each reply In {"", "BYTE/SEND/10"}
            Dim peer = Task.Run(Sub()
                                    Using c = listener.AcceptTcpClient()
                                        Dim buf(255) As Byte
                                        c.GetStream().Read(buf, 0, buf.Length)
                                        ' For the empty reply, the connection closes as soon as
                                        ' the request has been read.
                                        If reply = "" Then Return
                                        Dim b = System.Text.Encoding.UTF8.GetBytes(reply)
                                        c.GetStream().Write(b, 0, b.Length)
                                        ' After announcing a 10-byte chunk, the peer waits for the
                                        ' client's next message and then closes without sending
                                        ' the chunk.
                                        c.GetStream().Read(buf, 0, buf.Length)
                                    End Using
                                End Sub)
            ' Run is wrapped in a task so that the 20-second Wait below fails the test if Download
            ' hangs, instead of blocking it.
            Dim run = Task.Run(Sub() Ui.Run(Sub()
                                                Dim down As New Online("localhost", CType(listener.LocalEndpoint, Net.IPEndPoint).Port)
                                                down.Send("DOWNLOAD/Gone")
                                                ' In both cases Download must give an empty array.
                                                Assert.Empty(down.Download())
                                                down.Close()
                                                Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is UploadInfo)
                                            End Sub))
            Assert.True(run.Wait(20000))
        Next
        listener.Stop()
    End Sub

    <Fact>
    Public Sub LoginTakesTheServersPortsOnlyWhenItPasses()
        Ui.Start()
        Ui.Run(Sub()
                   Dim ol As New Online("localhost", Ui.Server.Port)
                   ol.Send("LOGIN/hanako/hanako123")
                   Assert.True(ol.Take(Online.TAKE_TYPE_LOGIN))
                   ' After a passing login, Data.Ports holds only the server's port.
                   Assert.Equal({Ui.Server.Port}, Data.Ports)
                   ol.Send("LOGIN/hanako/wrong")
                   Assert.False(ol.Take(Online.TAKE_TYPE_LOGIN))
                   ' A failed login puts ONLINE_DATA_PORT in front, so the list then has two
                   ' entries.
                   Assert.Equal({Data.ONLINE_DATA_PORT, Ui.Server.Port}, Data.Ports)
                   ol.Close()
                   ' Removing the front entry leaves Data.Ports holding only the server's port
                   ' again, because later tests share this state.
                   Data.Ports.RemoveAt(0)
               End Sub)
    End Sub
End Class
