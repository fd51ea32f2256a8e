' Stand-in for NewTabValnorel's server, which can't be had: it speaks the text protocol that the
' client's class Online (src/Data.vb) speaks, on the loopback address only, and keeps users from
' data/users.txt, posts seeded from data/posts.txt and data/posts/<title>/, and everything else in
' memory while it runs. Run: mono Server.exe [port] [version] (defaults 50000 and 1000).
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class Post
    Public Poster, Title, Detail, Time, Page As String
    Public Views, Goods As Integer
    Public Zip As Byte()
    Public GoodBy As New HashSet(Of String)
    Public Comments As New List(Of String)

    Public Function Line() As String
        Return String.Join("/", Poster, Title, Detail, Time, Page, Views, Goods)
    End Function
End Class

Public Class Server
    Public ReadOnly Port As Integer
    Public ReadOnly Version As Integer
    Public ReadOnly Users As New List(Of String())  ' name, password, tab type
    Public ReadOnly Posts As New List(Of Post)
    Public ReadOnly Chats As New List(Of String)
    Public ReadOnly Reports As New List(Of String)
    Private ReadOnly Folder As String
    Private Listener As TcpListener

    Public Shared Sub Main(args As String())
        Dim s As New Server(If(args.Length > 0, CInt(args(0)), 50000), If(args.Length > 1, CInt(args(1)), 1000))
        s.Start()
        Console.WriteLine("NewTabValnorel stand-in server: 127.0.0.1:" & s.Port & ", version " & s.Version)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub New(port As Integer, version As Integer)
        Me.Port = port
        Me.Version = version
        Folder = Path.Combine(Path.GetDirectoryName(GetType(Server).Assembly.Location), "data")
        For Each l In File.ReadAllLines(Path.Combine(Folder, "users.txt"))
            Dim f = l.Split("/"c)
            Users.Add({f(0), f(1), "0"})
        Next
        For Each l In File.ReadAllLines(Path.Combine(Folder, "posts.txt"))
            Dim f = l.Split("/"c)
            Dim p As New Post With {.Poster = f(0), .Title = f(1), .Detail = f(2), .Time = f(3), .Page = f(4), .Views = CInt(f(5)), .Goods = CInt(f(6))}
            Using ms As New MemoryStream
                Using zip As New ZipArchive(ms, ZipArchiveMode.Create)
                    For Each file In Directory.GetFiles(Path.Combine(Folder, "posts", p.Title))
                        Using w = zip.CreateEntry(Path.GetFileName(file)).Open()
                            Dim b = IO.File.ReadAllBytes(file)
                            w.Write(b, 0, b.Length)
                        End Using
                    Next
                End Using
                p.Zip = ms.ToArray()
            End Using
            Posts.Add(p)
        Next
    End Sub

    Public Sub Start()
        Listener = New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Dim t As New Threading.Thread(Sub()
                                          Do
                                              Dim c = Listener.AcceptTcpClient()
                                              Dim serve As New Threading.Thread(Sub() Me.Serve(c)) With {.IsBackground = True}
                                              serve.Start()
                                          Loop
                                      End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    ' What one read brings is one message; Nothing once the client has closed.
    Private Shared Function Receive(ns As NetworkStream) As Byte()
        Dim buf(65535) As Byte
        Dim n As Integer
        Try
            n = ns.Read(buf, 0, buf.Length)
        Catch ex As IOException
            Return Nothing
        End Try
        If n = 0 Then Return Nothing
        ReDim Preserve buf(n - 1)
        Return buf
    End Function

    Private Shared Sub Write(ns As NetworkStream, text As String)
        Dim b = Encoding.UTF8.GetBytes(text)
        ns.Write(b, 0, b.Length)
    End Sub

    ' Sends data in chunks of 1000 bytes as Online.Download reads them: BYTE/SEND/n, then the n
    ' bytes once the client answers, again while it answers MORE. False once the client has closed.
    Private Shared Function Send(ns As NetworkStream, data As Byte()) As Boolean
        For i = 0 To data.Length - 1 Step 1000
            Dim n = Math.Min(1000, data.Length - i)
            Write(ns, "BYTE/SEND/" & n)
            If Receive(ns) Is Nothing Then Return False
            Dim reply As Byte()
            Do
                ns.Write(data, i, n)
                reply = Receive(ns)
                If reply Is Nothing Then Return False
            Loop While Encoding.UTF8.GetString(reply) = "MORE"
        Next
        Return True
    End Function

    Private Function Find(title As String) As Post
        Return Posts.Find(Function(p) p.Title = title)
    End Function

    Private Sub Serve(client As TcpClient)
        Using client
            Dim ns = client.GetStream()
            Dim upload As Post = Nothing
            Dim data As MemoryStream = Nothing
            Do
                Dim msg = Receive(ns)
                If msg Is Nothing Then Exit Do
                Dim f = Encoding.UTF8.GetString(msg).Split("/"c)
                Dim answer As String
                Select Case f(0) & "/" & If(f.Length > 1, f(1), "")
                    Case "BYTE/SEND"
                        ' The chunk's n bytes follow the answer; they are gathered until all are there.
                        Write(ns, "OK")
                        Dim n = CInt(f(2)), chunk As New MemoryStream
                        Do While chunk.Length < n
                            Dim b = Receive(ns)
                            If b Is Nothing Then Exit Sub
                            chunk.Write(b, 0, b.Length)
                        Loop
                        If chunk.Length = n Then data.Write(chunk.ToArray(), 0, n)
                        answer = If(chunk.Length = n, "OK", "MORE")
                    Case Else
                        Dim zip As Byte() = Nothing
                        SyncLock Posts ' guards all the server's state
                            answer = Handle(f, ns, upload, data, zip)
                        End SyncLock
                        If zip IsNot Nothing AndAlso Not Send(ns, zip) Then Exit Do
                End Select
                If answer Is Nothing Then Exit Do
                If answer <> "" Then Write(ns, answer)
            Loop
        End Using
    End Sub

    ' A list, a line each; a bare line feed for an empty one, as "" would send no answer at all.
    Private Shared Function Lines(items As IEnumerable(Of String)) As String
        Return If(items.Any(), String.Join(vbLf, items), vbLf)
    End Function

    ' The answer to one message: "" for none, Nothing to close the connection.
    Private Function Handle(f As String(), ns As NetworkStream, ByRef upload As Post, ByRef data As MemoryStream, ByRef zip As Byte()) As String
        Dim post As Post = Find(If(f(0) = "DOWNLOAD", f(1), f.ElementAtOrDefault(2)))
        Select Case f(0)
            Case "LOGIN"
                Dim ok = Users.Exists(Function(u) u(0) = f(1) AndAlso u(1) = f(2))
                Return If(ok, "TRUE", "FALSE") & "/" & Version & "/" & Port
            Case "TAB"
                If f(1) = "SEND" Then
                    Dim u = Users.Find(Function(x) x(0) = f(2))
                    If u IsNot Nothing Then u(2) = f(3)
                    Return ""
                End If
                Return Lines(Users.Select(Function(u, i) u(0) & "/" & (i + 1) & "/" & u(2)))
            Case "CHAT"
                If f(1) = "SEND" Then
                    Chats.Add(String.Join("/", f(2), f(3), f(4), f(5)))
                    Return "TRUE"
                End If
                Return Lines(Chats)
            Case "COMMENT"
                Select Case f(1)
                    Case "LIST"
                        Return Lines(Posts.Select(Function(p) p.Line()))
                    Case "ALL"
                        If post Is Nothing Then Return "/その投稿はありません。/"
                        Return String.Join(vbLf, {post.Poster & "/" & post.Detail & "/" & post.Time}.Concat(post.Comments))
                    Case "SEND"
                        If post Is Nothing Then Return "FALSE/その投稿はありません。"
                        post.Comments.Add(f(3) & "/" & f(4) & "/" & Now.ToString("yyyy年MM月dd日H:mm"))
                        Return "TRUE"
                    Case "GOOD"
                        If post Is Nothing OrElse Not post.GoodBy.Add(f(3)) Then Return "FALSE"
                        post.Goods += 1
                        Return "TRUE"
                End Select
            Case "BYTE"
                If upload Is Nothing Then Return "FALSE/アップロードが始まっていません。"
                If Find(upload.Title) IsNot Nothing Then Return "FALSE/そのタイトルはすでに使われています。"
                upload.Zip = data.ToArray()
                Posts.Add(upload)
                upload = Nothing
                Return "TRUE"
            Case "DELETE"
                If post Is Nothing Then Return "FALSE/その投稿はありません。"
                If post.Poster <> f(1) Then Return "FALSE/投稿者ではありません。"
                Posts.Remove(post)
                Return "TRUE"
            Case "UPLOAD"
                If post IsNot Nothing Then Return "FALSE/そのタイトルはすでに使われています。"
                upload = New Post With {.Poster = f(1), .Title = f(2), .Detail = f(3), .Time = f(4), .Page = f(6)}
                data = New MemoryStream
                Return "TRUE"
            Case "DOWNLOAD"
                ' The zip goes out in chunks after this, outside the lock (Send); FINISH comes last.
                If post IsNot Nothing Then
                    post.Views += 1
                    zip = post.Zip
                End If
                Return "BYTE/FINISH"
            Case "REPORT"
                Reports.Add(String.Join("/", f(1), f(2), f(3)))
                Return "TRUE"
            Case "UPDATE"
                Dim file = Directory.GetFiles(Path.Combine(Folder, "update"))(0)
                Dim b = Encoding.UTF8.GetBytes(Path.GetFileName(file) & "<EOL>").Concat(IO.File.ReadAllBytes(file)).Concat(Encoding.UTF8.GetBytes("<EOL>")).ToArray()
                ns.Write(b, 0, b.Length)
                Return Nothing
        End Select
        Return "FALSE/不明な要求です。"
    End Function
End Class
