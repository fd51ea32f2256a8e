' Holds the program's shared state and helpers: module-level lists of tabs, web posts, chat
' entries and server-given ports, theme colours, INI access through Kernel32, date and colour
' string conversion, and a Sunday byte search. Online carries a text protocol over one TcpClient:
' Send writes UTF-8, Take reads whatever has arrived and can turn a login reply into Data.Ports or
' a chat listing into a MsgBuilder, and Download and Upload move bytes in acknowledged chunks.
' OnlineFiles sends one file over a raw Socket as name<EOL>data<EOL> and rebuilds it on the
' receiving side with SearchBytesSunday and SplitByte. TabData, WebData and ChatData are plain
' records, and SizeControler rescales a form's child controls in proportion.
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports System.Net.Sockets
Imports System.Text

Public Module Data
    ''' <summary>
    ''' Client version number. When a login reply carries a different version, Online.Take opens the
    ''' update dialog.
    ''' </summary>
    Public Ver As Integer = 1000 'Version
    ''' <summary>
    ''' 開いているタブの情報
    ''' </summary>
    ''' <remarks>タブが閉じられるまでが通信の期間</remarks>
    Public Tab As New List(Of TabData)
    Public Web As New List(Of WebData)
    Public Chat As New List(Of ChatData)
    ''' <summary>
    ''' Online.Take fills this list from a login reply with the ports that follow the version field.
    ''' SLport draws from it, so it must not be empty when SLport is called.
    ''' </summary>
    Public Ports As New List(Of Integer) 'スタートアップポートリスト

    ''' <summary>
    ''' 16進数のRGBで表されたカラーを変換します。
    ''' </summary>
    ''' <param name="str">16進数のRGB</param>
    ''' <returns></returns>
    Public Function StrToColor(ByVal str As String) As Color
        ' The pattern allows no spaces. "RGB(10,20,30)" gives that colour, but "RGB(10, 20, 30)"
        ' or any other text falls through to pure green. A component above 255 makes
        ' Color.FromArgb throw.
        Dim m As Match = Regex.Match(str, "RGB\((\d+),(\d+),(\d+)\)")
        If m.Success Then
            Dim r As Integer = CType(m.Groups(1).Value, Integer)
            Dim g As Integer = CType(m.Groups(2).Value, Integer)
            Dim b As Integer = CType(m.Groups(3).Value, Integer)
            Return Color.FromArgb(r, g, b)
        End If
        Return Color.FromArgb(0, 255, 0)
    End Function


    ''' <summary>
    ''' ColorInit reads these theme colours. They stay the default empty Color until some caller
    ''' assigns them.
    ''' </summary>
    Public COLOR_BUTTON As Color
    Public COLOR_LIST As Color
    Public COLOR_BACK As Color
    Public COLOR_FORE As Color
    ''' <summary>
    ''' カラー初期化
    ''' </summary>
    ''' <param name="this">呼出元のコントロール</param>
    Public Sub ColorInit(ByVal this As Control)
        ' Only the direct children of the control are visited, so controls inside panels or group
        ' boxes keep their colours unless ColorInit is also called on that container. Buttons with
        ' empty text keep their style and back colour but still get the fore colour.
        this.BackColor = COLOR_BACK
        For i = 0 To this.Controls.Count - 1
            Dim ctrl As Control = this.Controls(i)
            If TypeOf ctrl Is Button AndAlso ctrl.Text <> "" Then
                CType(ctrl, Button).FlatStyle = FlatStyle.Flat
                ctrl.BackColor = COLOR_BUTTON
            End If
            If TypeOf ctrl Is ListView Then ctrl.BackColor = COLOR_LIST
            ctrl.ForeColor = COLOR_FORE
        Next
    End Sub

    ''' <summary>
    ''' サンデーアルゴリズムを使用したバイト列検索
    ''' </summary>
    ''' <param name="text">検索対象</param>
    ''' <param name="pattern">検索対象から検索するバイト列</param>
    ''' <param name="index">検索を開始するインデックス</param>
    ''' <returns>検索対象のバイト列のインデックス</returns>
    ''' <remarks>最適化されているので汎用的に使用できるバグの無いモジュール</remarks>
    Public Function SearchBytesSunday(ByVal text As Byte(), ByVal pattern As Byte(), ByVal index As Long) As Long
        Console.WriteLine(text.Length)
        Dim m As Integer = pattern.Length
        Dim n As Integer = text.Length
        ' A pattern longer than the text can never match. An empty pattern matches at once at the
        ' start index.
        If n < m Then
            Return -1
        End If
        ' n becomes the last start index at which a whole window still fits.
        n -= m
        ' Each window is compared right to left. On a mismatch the window moves by the table entry
        ' for the byte just past it, or by m + 1 when that byte is not in the pattern. Example:
        ' text "xx<EOL>" with pattern "<EOL>" gives n = 2. The window at 0 fails on 'O', the next
        ' byte is 'L' (shift 2), and the window at 2 matches, so 2 is returned.
        Dim sundayTable As Dictionary(Of Byte, Integer) = MakeSundayTable(pattern)
        Dim offset As Long = 0
        While index <= n
            offset = m
            While offset > 0
                If text(index + offset - 1) <> pattern(offset - 1) Then
                    Exit While
                End If
                offset -= 1
            End While
            ' offset reaching 0 means every byte of the window matched.
            If offset = 0 Then
                Return index
            End If
            ' The last possible window has no byte after it to look up, so the search stops here
            ' instead of reading past the end.
            If index = n Then
                Exit While
            End If
            If sundayTable.ContainsKey(text(CInt(index + m))) Then
                index += sundayTable(text(CInt(index + m)))
            Else
                index += m + 1
            End If
        End While
        Return -1
    End Function

    ''' <summary>
    ''' サンデーアルゴリズムのテーブル作成
    ''' </summary>
    ''' <param name="pattern">元となるバイト列</param>
    ''' <returns>一致しない文字までのオフセットの対応表</returns>
    Private Function MakeSundayTable(ByVal pattern As Byte()) As Dictionary(Of Byte, Integer)
        Dim result As New Dictionary(Of Byte, Integer)
        Dim count As Integer = pattern.Length
        Dim index As Integer = 0
        While count > 0
            ' Each byte maps to (pattern length - its position), and a later repeat overwrites an
            ' earlier one. For "<EOL>" this gives '<'=5, 'E'=4, 'O'=3, 'L'=2, '>'=1.
            result(pattern(index)) = count
            index += 1
            count -= 1
        End While
        Return result
    End Function

    ''' <summary>
    ''' These Kernel32 profile functions read and write Windows INI files. GetIniStr and WriteIniStr
    ''' wrap them and use INI_FILE_PATH as the default file.
    ''' </summary>
    <DllImport("Kernel32.dll")>
    Public Function WritePrivateProfileString(ByVal lpAppName As String,
    ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32
    End Function
    <DllImport("Kernel32.dll", CharSet:=CharSet.Auto)>
    Public Function GetPrivateProfileString(ByVal lpAppName As String,
    ByVal lpKeyName As String, ByVal lpDefault As String,
    ByVal lpReturnedString As StringBuilder,
    ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    End Function

    <DllImport("Kernel32.dll", CharSet:=CharSet.Auto)>
    Public Function GetPrivateProfileInt(ByVal lpAppName As String,
    ByVal lpKeyName As String, ByVal nDefault As Int32, ByVal lpFileName As String) As Int32
    End Function

    Public Function GetIniStr(ByVal lpAppName As String, ByVal lpKeyName As String, Optional ByVal filepath As String = "") As String
        ' An empty path falls back to INI_FILE_PATH, which must be assigned before either helper
        ' is called without a path.
        If filepath = "" Then filepath = INI_FILE_PATH
        Dim Size As Int32 = 256
        Dim Temp As New StringBuilder(Size)
        Try
            ' The default passed in is the buffer's still-empty text, so a missing section or key
            ' returns an empty string. The 256-character capacity caps how long a value can be
            ' read.
            Call GetPrivateProfileString(lpAppName, lpKeyName, Temp.ToString, Temp, Temp.Capacity, filepath)
            Return Temp.ToString
        Catch ex As Exception
            Return Temp.ToString
        End Try
    End Function

    Public Sub WriteIniStr(ByVal IpAppName As String, ByVal IpKeyName As String, ByVal IpString As String, Optional ByVal filepath As String = "")
        If filepath = "" Then filepath = INI_FILE_PATH
        Call WritePrivateProfileString(IpAppName, IpKeyName, IpString, filepath)
    End Sub
    Public INI_FILE_PATH As String
    Public Function AppPath() As String
        ' 実行ファイルのフルパス
        Dim exePath As String
        ' 実行ファイルのパス
        Dim fPath As String
        ' 実行ファイルの置いてあるディレクトリを求める
        exePath = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' Location is the full path of the running assembly. Only its directory is returned, with
        ' no trailing separator.
        fPath = System.IO.Path.GetDirectoryName(exePath)
        Return fPath
    End Function

    ''' <summary>
    ''' 一つ目の文字から二つ目の文字までの時間が長いかを返す
    ''' </summary>
    ''' <param name="str1"></param>
    ''' <param name="str2"></param>
    ''' <returns></returns>
    Public Function TimeThanBig(ByVal str1 As String, ByVal str2 As String) As Boolean
        ' Returns True only when the first time is strictly later than the second, so equal times
        ' give False. Both strings must be in StrToDate's format.
        Dim dat1 = StrToDate(str1)
        Dim dat2 = StrToDate(str2)
        Return dat1 > dat2
    End Function

    ''' <summary>
    ''' string to date
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    Public Function StrToDate(ByVal str As String) As Date
        ' Expects the form DateToStr writes, Y年M月D日h:m. Splitting on 年, 月, 日 and ':' yields year,
        ' month, day, hour and minute in that order, and seconds are set to 0. A string with fewer
        ' than five parts throws IndexOutOfRangeException, and a non-numeric part fails the
        ' implicit conversion.
        Dim d As String() = str.Split("年"c, "月"c, "日"c, ":"c)
        Dim result As New Date(d(0), d(1), d(2), d(3), d(4), 0)
        Return result
    End Function
    ''' <summary>
    ''' date to string
    ''' </summary>
    ''' <param name="dat"></param>
    ''' <returns></returns>
    Public Function DateToStr(ByVal dat As Date) As String
        ' Date.ToString follows the current culture. The result fits StrToDate only when that
        ' culture prints year/month/day, then hour:minute, with '/', ' ' and ':' as separators.
        ' Any seconds are dropped.
        Dim str As String = dat.ToString
        Dim s As String() = str.Split("/"c, " "c, ":"c)
        Dim result As String = s(0) & "年" & s(1) & "月" & s(2) & "日" & s(3) & ":" & s(4)
        Return result
    End Function
    ''' <summary>
    ''' 文字列をパースして返す
    ''' </summary>
    ''' <param name="input">パースする文字列</param>
    ''' <returns></returns>
    ''' <remarks>"で文字を囲い、改行文字で複数取得した文字列ならうまく機能します</remarks>
    Public Function StrToList(ByVal input As String) As List(Of String)
        Dim result As New List(Of String)
        ' The lazy group takes the text between each pair of quotes, and '.' does not cross a
        ' newline, so one quoted item per line is read: "a", a newline, then "b" gives a and b. A
        ' quote inside an item cannot be escaped and ends the item.
        Dim matches As MatchCollection = Regex.Matches(input, ControlChars.Quote & "(.*?)" & ControlChars.Quote)
        For Each m As Match In matches
            Console.WriteLine(m.Groups(1).Value)
            result.Add(m.Groups(1).Value)
        Next
        Return result
    End Function

    Public ONLINE_DATA_IP As String
    ''' <summary>
    ''' During a login reply this port becomes the first entry of Ports, and it is passed to the
    ''' update dialog.
    ''' </summary>
    Public ONLINE_DATA_PORT As Integer
    Public USER_ENABLED As Boolean
    Public USER_NAME As String
    Public USER_PASSWORD As String
    Public USER_IMAGE As Bitmap
    Public Function SLport() As Integer
        ' Each call seeds a fresh Random from Rnd scaled by one million, then picks an index from
        ' 0 to Count - 1. An empty Ports list makes Ports(0) throw ArgumentOutOfRangeException.
        Dim rnd As New Random(Microsoft.VisualBasic.Rnd() * 1000000)
        Dim num As Integer = rnd.Next(0, Ports.Count)
        Return Ports(num)
    End Function
End Module

''' <summary>
''' Parses a chat listing into parallel arrays, where Name(i) and Msg(i) come from the same line.
''' </summary>
Public Class MsgBuilder
    Public Name As String()
    Public Msg As String()
    Public Sub New(ByVal str As String)
        ' Lines are split on CR only. Each line must hold name/message, so "user1/hello" gives
        ' Name "user1" and Msg "hello". Text after a second '/' is dropped. A line without '/',
        ' including an empty one after a trailing CR, makes parts(1) throw.
        Dim lines As String() = str.Split(ControlChars.Cr)
        Dim names As List(Of String) = New List(Of String)
        Dim msgs As List(Of String) = New List(Of String)

        For a = 0 To lines.Count - 1
            Dim parts As String() = lines(a).Split("/"c)
            names.Add(parts(0))
            msgs.Add(parts(1))
        Next
        Name = names.ToArray
        Msg = msgs.ToArray
    End Sub
End Class

'<summary>
'通信用クラス
'</summary>
Public Class Online
    Public IP As String 'グルーバルIP
    Public Port As Integer
    ''' <summary>
    ''' Socket and ns stay Nothing when the constructor's connect fails. Each transfer method checks
    ''' ns first and then returns "", False or an empty array.
    ''' </summary>
    Public Socket As System.Net.Sockets.TcpClient
    Public ns As System.Net.Sockets.NetworkStream
    ''' <summary>
    ''' Values for Take's type argument. Any other value, including the default -1, returns the raw
    ''' text.
    ''' </summary>
    Public Const TAKE_TYPE_MSG As Integer = 0
    Public Const TAKE_TYPE_LOGIN As Integer = 1
    Public Sub New(ByVal IP As String, ByVal Port As Integer)
        Me.IP = IP
        Me.Port = Port
        ' Connection errors are not thrown. They are shown in a message box whose title is the
        ' exception message, so callers learn of a failed connect only through ns or the result of
        ' Send.
        Try
            Socket = New System.Net.Sockets.TcpClient(IP, Port)
            ns = Socket.GetStream
        Catch ex As System.Net.Sockets.SocketException 'ネットワーク関連エラー
            MsgBox("ネットワークエラー", MsgBoxStyle.Critical, ex.Message)
        Catch ex As ArgumentOutOfRangeException
            MsgBox("プログラムエラー", MsgBoxStyle.Critical, ex.Message)
        Catch ex As ArgumentNullException
            MsgBox("nullエラー", MsgBoxStyle.Critical, ex.Message)
        Catch ex As Exception
            MsgBox("不明なエラー", MsgBoxStyle.Critical, ex.Message)
        End Try
    End Sub


    Public Function Send(ByVal str As String) As Boolean
        If ns Is Nothing Then Return False
        Console.WriteLine(str)
        ' No length or terminator is added, and Take treats whatever has arrived before the stream
        ' goes quiet as one message. For that reason Upload and Download wait for a reply after
        ' every send, which keeps messages apart.
        Dim sendBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(str)
        Try
            ns.Write(sendBytes, 0, sendBytes.Length)
            Return True
        Catch ex As Exception
            MsgBox("不明なエラー", MsgBoxStyle.Critical, ex.Message)
            Return False
        End Try
    End Function

    Public Function Download() As Byte()
        If ns Is Nothing Then Return New Byte() {}
        ' UploadInfo is a progress form shown during the transfer. Application.DoEvents in the
        ' loop lets it repaint between blocking reads.
        UploadInfo.Show()
        Dim Result As New List(Of Byte)
        Do
            Application.DoEvents()
            Dim c As String = Take()
            ' An empty message or a closed socket means the server has gone: the transfer ends.
            If c = "" OrElse Not Socket.Connected Then Exit Do
            Dim m As String() = c.Split("/")
            ' The server announces a chunk with BYTE/SEND/n, the client answers OK, and then the n
            ' raw bytes follow. BYTE/FINISH ends the transfer. Messages that do not start with
            ' BYTE are skipped.
            If m(0) <> "BYTE" Then Continue Do
            Select Case m(1)
                Case "FINISH"
                    Exit Do
                Case "SEND"
                    Send("OK")
                    Dim i As Integer = CInt(m(2))
                    Do
                        Dim b As Byte() = GetByte()
                        ' A chunk is accepted only when exactly the announced count arrived.
                        ' Otherwise "MORE" asks the server to send it again, unless nothing came
                        ' because the server has gone.
                        If b.Length = i Then
                            Result.AddRange(b)
                            UploadInfo.Label1.Text = CStr(Result.Count) & "バイト取得しました。"
                            Send("OK")
                            Exit Do
                        Else
                            If b.Length = 0 Then Exit Do
                            UploadInfo.Label1.Text = "再取得中です。。。"
                            Send("MORE")
                        End If
                    Loop
            End Select
        Loop
        UploadInfo.Close()
        Return Result.ToArray
    End Function
    Private Function GetByte() As Byte()
        If ns Is Nothing Then Return New Byte() {}
        'クライアントから文字列を受信
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
        ' Reads in 256-byte pieces until the stream reports no waiting data. A chunk whose
        ' segments arrive with a gap between them can therefore come back short, and Download
        ' answers that with MORE.
        Dim resBytes As Byte() = New Byte(255) {}
        Dim resSize As Integer = 0
        Do
            'データの一部を受信する
            resSize = ns.Read(resBytes, 0, resBytes.Length)
            '0の時はクライアントが切断したと判断
            If resSize = 0 Then
                Console.WriteLine("サーバーが切断しました。")
                Exit Do
            End If
            ms.Write(resBytes, 0, resSize)
            'まだ読み取れるデータがあるか調べる
        Loop While ns.DataAvailable
        'MemoryStreamのデータを取得
        Dim resMsg As Byte() = ms.ToArray()
        Return resMsg
    End Function
    Public Function Upload(ByVal byt As Byte()) As Object 'byte形式のアップロード
        If ns Is Nothing Then Return False
        UploadInfo.Show()

        Try
            Dim chunkSizes As New List(Of Integer)
            ' Splits the data into 1000-byte chunks plus a final chunk of 1 to 1000 bytes.
            ' Example: 2500 bytes gives Int(2499 / 1000) = 2 full chunks and a last one of 2499
            ' Mod 1000 + 1 = 500. 1000 bytes gives no full chunk and one chunk of 1000. Empty
            ' input gives fullChunks = -1 and a single chunk of size 0.
            Dim fullChunks As Double = Int((byt.Count - 1) / 1000)
            For a = 1 To fullChunks Step 1
                chunkSizes.Add(1000)
            Next
            chunkSizes.Add((byt.Length - 1) Mod 1000 + 1)
            Dim count As Long = 0
            For i = 0 To chunkSizes.Count - 1
                ' Each chunk is announced, and Take waits for the peer's reply before the raw
                ' bytes are written. The content of that reply is not checked.
                Send("BYTE/SEND/" & chunkSizes(i))
                Take()
                Dim chunk As New List(Of Byte)
                For a = 0 To chunkSizes(i) - 1
                    chunk.Add(byt(count))
                    count += 1
                Next
                Task.Delay(100).Wait()
                UploadInfo.Label1.Text = "送信中" & vbCrLf & "バイト:" & count & "/" & byt.Count - 1 & vbCrLf & "回数:" & i + 1 & "/" & chunkSizes.Count
                UploadInfo.Label1.ForeColor = Color.Black
                ' The same chunk is written again until the reply is exactly OK, so MORE or any
                ' other reply repeats the write.
                Do
                    Application.DoEvents()
                    ns.Write(chunk.ToArray, 0, chunk.ToArray.Length)
                    If Take() = "OK" Then Exit Do
                    UploadInfo.Label1.Text = "再試行中!"
                    UploadInfo.Label1.ForeColor = Color.Red
                Loop
            Next
            ' BYTE/FINISH lets the receiving Download loop stop.
            Send("BYTE/FINISH")
            UploadInfo.Close()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            UploadInfo.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 入力する
    ''' </summary>
    ''' <param name="type">-1は文字列、0はMsgBuilder</param>
    Public Function Take(Optional ByVal type As Integer = -1)
        ' Returns "" when never connected and False once the socket is no longer connected, so the
        ' type of the result depends on both the state and the type argument.
        If ns Is Nothing Then Return ""
        If Not Socket.Connected Then Return False
        'クライアントから文字列を受信
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
        Dim resBytes As Byte() = New Byte(255) {}
        Dim resSize As Integer = 0
        Do
            'データの一部を受信する
            resSize = ns.Read(resBytes, 0, resBytes.Length)
            '0の時はクライアントが切断したと判断
            If resSize = 0 Then
                Console.WriteLine("サーバーが切断しました。")
                Exit Do
            End If
            ms.Write(resBytes, 0, resSize)
            'まだ読み取れるデータがあるか調べる
        Loop While ns.DataAvailable
        'MemoryStreamのデータを取得
        Dim resMsg As Byte() = ms.GetBuffer()
        'byte型配列を文字列に変換する
        Dim str As String = System.Text.Encoding.UTF8.GetString(resMsg, 0, ms.Length)
        ms.Close()
        Console.WriteLine(str)

        '応答の表示
        Select Case type
            Case TAKE_TYPE_LOGIN
                '"TRUE"の場合はログイン成功
                Dim m As String() = str.Split("/")
                Data.Ports.Clear()
                Data.Ports.Add(Data.ONLINE_DATA_PORT)
                For i = 2 To m.Count - 1
                    Data.Ports.Add(CInt(m(i)))
                Next
                ' A version that differs from Ver opens the update dialog modally. The login
                ' result is evaluated and returned only after the dialog closes.
                If m(1) <> Data.Ver Then '古いバージョンを使用している場合
                    EXE_Update.InfoPort = Data.ONLINE_DATA_PORT
                    EXE_Update.UpdateVer = CInt(m(1))
                    EXE_Update.ShowDialog()
                End If
                ' On failure ONLINE_DATA_PORT stays as the first entry of Ports.
                If m(0) = "TRUE" Then
                    Data.Ports.RemoveAt(0)
                    Return True
                Else
                    Return False
                End If
            ' The whole reply is parsed as a chat listing in MsgBuilder's name/message line
            ' format.
            Case TAKE_TYPE_MSG
                '"MsgBuilder"の場合はチャット一覧
                Return New MsgBuilder(str)
            Case Else
                Return str
        End Select
    End Function

    Public Sub Close()
        ' The socket is closed before the stream. Both checks allow Close after a failed connect.
        If Socket IsNot Nothing Then
            Socket.Close() 'サーバーとの接続を切断
        End If
        If ns IsNot Nothing Then ns.Close()
    End Sub
End Class

''' <summary>
''' タブのタイプ番号
''' </summary>
Public Enum TabType
    Have = 0
    Place = 1
    Take = 2
End Enum

'タブデータ
Public Class TabData
    Public Name As String
    Public Num As Integer '通信用ポート
    Public Color As Color 'タブのカラー
    ''' <summary>
    ''' Set only through SetType. Type and SetType map the values 0, 1 and 2 to the TabType colours.
    ''' </summary>
    Private type_num As Integer 'タイプ番号
    Public Function Type() As String 'タイプ
        ' Besides returning the label, Type overwrites Color with the colour of the current type,
        ' so a colour assigned directly to Color is replaced the next time Type is called. An
        ' unknown number returns "" and leaves Color unchanged.
        Select Case type_num
            Case TabType.Have
                Color = Color.FromArgb(255, 224, 192)
                Return "持っている"
            Case TabType.Place
                Color = Color.FromArgb(192, 255, 192)
                Return "置いている"
            Case TabType.Take
                Color = Color.FromArgb(192, 192, 255)
                Return "持ち帰る"
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' タイプ番号を設定する
    ''' </summary>
    ''' <param name="int">設定する番号</param>
    Public Sub SetType(ByVal int As Integer)
        ' Any integer is stored, but only the three TabType values change Color. Other numbers
        ' keep the previous colour and make Type return an empty string.
        type_num = int
        Select Case type_num
            Case TabType.Have
                Color = Color.FromArgb(255, 224, 192)
            Case TabType.Place
                Color = Color.FromArgb(192, 255, 192)
            Case TabType.Take
                Color = Color.FromArgb(192, 192, 255)
        End Select
    End Sub
End Class

''' <summary>
''' OTFT通信を行うクラス
''' </summary>
Public Class OnlineFiles
    Public Sub New()
        allDone = New Threading.ManualResetEvent(False)
    End Sub
    Public Sub ConnectSocket(ByVal ip As String, ByVal port As Integer)
        ' IPAddress.Parse accepts only a literal address, so a host name throws FormatException
        ' before any socket is created. The socket's address family follows the parsed address.
        Dim remoteEP As New Net.IPEndPoint(Net.IPAddress.Parse(ip), port)

        Socket = New Net.Sockets.Socket(Net.IPAddress.Parse(ip).AddressFamily, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
        Dim connectTask As Task = Socket.ConnectAsync(remoteEP)
        ' If the connection is not made within 5 seconds, this closes the socket and throws
        ' WSAETIMEDOUT (10060) as a SocketException; a refused connection throws its own.
        If Task.WhenAny(connectTask, Task.Delay(5000)).Result IsNot connectTask Then
            Socket.Close()
            Throw New Net.Sockets.SocketException(10060)
        End If
        ' Waiting through the awaiter rethrows a failed connect as its own exception, not wrapped
        ' in an AggregateException.
        connectTask.GetAwaiter().GetResult()

    End Sub
    Public Sub TcpClientToSocket(ByVal tcp As Net.Sockets.TcpClient)
        ' The Socket is shared with the TcpClient, so closing either one affects the other.
        Socket = tcp.Client
    End Sub
    Public Socket As Net.Sockets.Socket
    Public allDone As Threading.ManualResetEvent
    ''' <summary>
    ''' SendFileCallback signals this event when the send finishes or fails, and Upload waits on it.
    ''' </summary>
    Private sendDone As New System.Threading.ManualResetEvent(False)
    ''' <summary>
    ''' The folder that received files are written to. It must be set before Download, and
    ''' CreateFile keeps every target inside it.
    ''' </summary>
    Public path As String
    Public Sub Upload(ByVal filepath As String)

        'ファイル名を取得する
        Dim filename As String = IO.Path.GetFileName(filepath)
        ' The wire format is name<EOL>, then the file bytes, then <EOL>. BeginSendFile sends
        ' fnsend before the file's contents and postfix after them, and Download splits on those
        ' two delimiters.
        Dim fnsend As Byte() = System.Text.Encoding.UTF8.GetBytes(filename & "<EOL>")
        '最後に区切り文字列を足す
        Dim postfix As Byte() = System.Text.Encoding.UTF8.GetBytes("<EOL>")
        '非同期的にファイルを送信する
        sendDone.Reset()
        ' The event is reset before the send so that a signal left from an earlier upload cannot
        ' release the wait early. After the wait, shutting down both directions makes the
        ' receiver's read return 0, which is how Download knows the file is complete.
        Socket.BeginSendFile(filepath, fnsend, postfix, Net.Sockets.TransmitFileOptions.UseDefaultWorkerThread, AddressOf SendFileCallback, Socket)
        'コールバックメソッドで通信が終了するまで待機
        sendDone.WaitOne()
        '通信を終了する
        Socket.Shutdown(Net.Sockets.SocketShutdown.Both)
    End Sub

    Private Sub SendFileCallback(ByVal ar As System.IAsyncResult)
        ' The Finally block signals sendDone even when EndSendFile throws, so Upload never stays
        ' blocked. The failure is only written to the debug output, and Upload cannot tell it
        ' apart from success.
        Try
            'ソケットを取得
            Dim s As Net.Sockets.Socket = DirectCast(ar.AsyncState, System.Net.Sockets.Socket)

            'すべてのデータが送信された
            '通信を終了する
            s.EndSendFile(ar)
            Diagnostics.Debug.WriteLine("送信完了")
        Catch ex As Exception
            Diagnostics.Debug.WriteLine(ex.ToString())
        Finally
            '送信が終わった(失敗も含む)
            sendDone.Set()
        End Try
    End Sub

    Public Function Download() As Boolean
        '送信されたファイルを受信する
        Try
            'NetworkStreamを取得する
            Using ns As New Net.Sockets.NetworkStream(Socket)
                ' Everything is read until the sender shuts down, so the whole file is held in
                ' memory before it is split.
                Using ms As New IO.MemoryStream
                    Dim bufByte As Byte() = New Byte(255) {}
                    Dim bufSize As Int32
                    Do
                        bufSize = ns.Read(bufByte, 0, bufByte.Length)
                        '送信側が閉じたら終了
                        If bufSize = 0 Then
                            Exit Do
                        End If
                        '受信したデータを蓄積する
                        ms.WriteAsync(bufByte, 0, bufSize)
                        'すべて受信し終えるまでループ
                    Loop
                    ' GetBuffer returns the stream's internal array, which can be longer than the
                    ' data written. Only the bytes located by the delimiter positions are used.
                    Dim resMsg As Byte() = ms.GetBuffer
                    Diagnostics.Debug.WriteLine("データの受信完了")
                    ''''''''''''''''''''''''''''''''''''''''''付け替え
                    Dim delimByte As Byte() = System.Text.Encoding.ASCII.GetBytes("<EOL>")

                    Dim nums As New List(Of Integer)
                    ' The second delimiter is searched from one byte past the first match.
                    ' Example: a.txt<EOL>hello<EOL> gives matches at 5 and 15, so SplitByte takes
                    ' bytes 0 to 4 as the name and bytes 10 to 14 as the data. File contents that
                    ' themselves contain <EOL> are cut at that first occurrence.
                    Dim result As Long = SearchBytesSunday(resMsg, delimByte, 0)
                    Console.WriteLine("ansafe:" & result)
                    Console.WriteLine("ansafe:" & SearchBytesSunday(resMsg, delimByte, result + 1))
                    nums.Add(CInt(result))
                    nums.Add(CInt(SearchBytesSunday(resMsg, delimByte, result + 1)))
                    If nums.Count <> 2 Then Return False

                    Dim fileNameByte As Byte()
                    Dim fileDataByte As Byte()
                    ' A missing delimiter gives -1, which makes SplitByte's sizes negative, so it
                    ' throws. The catch below then returns False, just as it does when CreateFile
                    ' rejects the name.
                    SplitByte(resMsg, nums(0), nums(1), fileNameByte, fileDataByte)
                    Diagnostics.Debug.WriteLine("受信データの分割完了")

                    '取得したバイトデータからファイルのデータを作成
                    CreateFile(fileNameByte, fileDataByte)
                    Diagnostics.Debug.WriteLine("ファイル作成完了")
                    Return True
                End Using
            End Using
        Catch ex As Exception
            Diagnostics.Debug.WriteLine(ex.ToString())
        End Try
        Return False
    End Function

    Private Function PatternAt(ByVal source As Byte(), ByVal pattern As Byte()) As List(Of Long)
        Dim result As New List(Of Long)
        ' Tests every start position by taking pattern.Length bytes there, so overlapping matches
        ' are all listed. Near the end Take yields fewer bytes, and the comparison fails instead
        ' of reading past the array.
        For i As Integer = 0 To source.Length - 1
            If Enumerable.SequenceEqual(Enumerable.Take(Enumerable.Skip(source, i), pattern.Length), pattern) Then
                result.Add(i)
            End If
        Next
        For i As Integer = 0 To result.Count - 1
            Console.WriteLine(result(i))
        Next
        Return result
    End Function

    ''' <summary>
    ''' byte型の配列のデータをファイル名とデータの2つに分割する
    ''' </summary>
    ''' <param name="source">分割する配列</param>
    ''' <param name="findex">分割するインデックス（ファイル名）</param>
    ''' <param name="dindex">分割するインデックス（ファイルデータ）</param>
    ''' <param name="fbytes"></param>
    ''' <param name="dbytes"></param>
    Private Sub SplitByte(ByVal source As Byte(), ByVal findex As Integer, ByVal dindex As Integer, ByRef fbytes As Byte(), ByRef dbytes As Byte())
        'ファイル名とそれ以外に分割する
        Dim nameSize As Integer = findex
        ' findex is the position of the first <EOL>, so the name is every byte before it.
        fbytes = New Byte(nameSize - 1) {}
        Array.Copy(source, 0, fbytes, 0, nameSize)
        ' The 5 is the byte length of <EOL>, so the data starts just after the first delimiter and
        ' ends just before the second. Both indexes must come from Download's search, with findex
        ' < dindex.
        Dim dataSize As Integer = dindex - findex - 5
        dbytes = New Byte(dataSize - 1) {}
        Array.Copy(source, findex + 5, dbytes, 0, dataSize)
    End Sub

    ''' <summary>
    ''' バイト配列を参照しファイルを作成する
    ''' </summary>
    ''' <param name="fbytes">ファイル名のバイト配列</param>
    ''' <param name="dbytes">ファイルデータのバイト配列</param>
    Private Sub CreateFile(ByVal fbytes As Byte(), ByVal dbytes As Byte())
        Try
            'ファイル名を文字列に変換
            Dim fns As String = System.Text.Encoding.UTF8.GetString(fbytes)

            '保存先が保存フォルダの中にあるか確認する
            Dim baseDir As String = IO.Path.GetFullPath(path & "\")
            ' GetFullPath resolves .. segments, so the check below compares the final location
            ' with the folder. FileMode.Create later overwrites any existing file with that name.
            Dim target As String = IO.Path.GetFullPath(path & "\" & fns)
            ' For a folder D:\recv, the name ..\x.txt resolves to D:\x.txt, which does not start
            ' with D:\recv\ and is refused. An empty name resolves to the folder itself and is
            ' refused by the length test.
            If Not target.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) OrElse target.Length = baseDir.Length Then
                Throw New UnauthorizedAccessException("保存フォルダの外にファイルを作成することはできません。")
            End If

            'ファイルデータを書き込む
            Using fs As New IO.FileStream(target, IO.FileMode.Create)
                'ファイルに書き込む
                fs.Write(dbytes, 0, dbytes.Length)
            End Using
        Catch ex As Exception
            ' The error is logged and rethrown so that Download's catch turns it into a False
            ' result.
            Diagnostics.Debug.WriteLine(ex.Message)
            Throw
        End Try
    End Sub

End Class


''' <summary>
''' ネット上で情報を共有するクラス
''' </summary>
Public Class WebData
    Public Title As String
    Public Info As String
    Public Name As String
    Public Time As String
    Public Page As String
    Public Watch As Integer
    Public Good As Integer

    ''' <summary>
    ''' Copies every field into a new instance. The strings are shared but immutable, so changing a
    ''' field of the copy does not affect the original.
    ''' </summary>
    Public Function Clone() As WebData
        Dim result As New WebData
        With result
            .Title = Title
            .Info = Info
            .Name = Name
            .Time = Time
            .Page = Page
            .Watch = Watch
            .Good = Good
        End With
        Return result
    End Function
End Class

''' <summary>
''' 連絡用チャットクラス
''' </summary>
Public Class ChatData
    Public Name As String
    Public Msg As String
    Public Time As String
    Public Type As Integer
    Public HashTag As String
End Class

''' <summary>
''' コントロールのサイズを変更するクラス
''' </summary>
Public Class SizeControler
    ''' <summary>
    ''' Parallel lists: index i of controls_size and controls_location holds the original size and
    ''' position of controls(i).
    ''' </summary>
    Public controls As List(Of Control)
    Public controls_size As List(Of Size)
    Public controls_location As List(Of Point)
    Public BeforeSize As Size

    ''' <summary>
    ''' 子コントロールのサイズと位置、親のサイズを記録する
    ''' </summary>
    ''' <param name="this">サイズを変更するコントロール</param>
    Public Sub New(ByVal this As Control)
        controls = New List(Of Control)
        controls_size = New List(Of Size)
        controls_location = New List(Of Point)
        ' Only direct children present at construction are recorded, so controls added later are
        ' not scaled.
        For Each ctrl As Control In this.Controls
            controls.Add(ctrl)
            controls_size.Add(ctrl.Size)
            controls_location.Add(ctrl.Location)
        Next
        BeforeSize = this.Size
    End Sub

    Public Sub SetSize(ByVal size As Size)
        ' Ratios are taken against the size recorded at construction, not the size from the
        ' previous call, so repeated resizing does not build up rounding. Example: built at
        ' 400x300 and set to 800x450, a child at (10, 20) of 100x50 becomes (20, 30) of 200x75.
        ' Double results are rounded to whole pixels on assignment.
        Dim w As Double = size.Width / BeforeSize.Width
        Dim h As Double = size.Height / BeforeSize.Height
        For a = 0 To controls.Count - 1
            controls(a).Width = (controls_size(a).Width * w)
            controls(a).Height = (controls_size(a).Height * h)
            controls(a).Left = controls_location(a).X * w
            controls(a).Top = controls_location(a).Y * h
        Next
    End Sub

End Class
