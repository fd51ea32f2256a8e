' A form for uploading one zip file. Picking a file checks that it opens as a zip and measures it,
' then writes a size warning or a kind label ("WEB" or "ファイル") into TextBox5. The upload button
' checks the title and detail text, sends a "/"-separated header through Online and reads a reply.
' If the reply is accepted, it sends the file bytes, reads a second reply, and adds a line to a
' local log.
Imports System.IO.Compression

Public Class Upload

    Private Sub Upload_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColorInit(Me)
        Dim s() As String
        ' The time comes from splitting the current-culture Now text on "/", ":" and space. s(3)
        ' and s(4) become hour and minute, and seconds are dropped.
        s = Now.ToString().Split({"/"c, ":"c, " "c})
        TextBox4.Text = s(0) & "年" & s(1) & "月" & s(2) & "日" & s(3) & ":" & s(4)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        OpenFileDialog1.Filter = "ZIPファイル(*.zip)|*.zip|すべてのファイル(*.*)|*.*"

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = OpenFileDialog1.FileNames(0)
            ' The title defaults to the file name without its extension, and the user can still
            ' edit it.
            TextBox2.Text = IO.Path.GetFileNameWithoutExtension(TextBox1.Text)
            FileCheck()
        End If
    End Sub

    Private Sub FileCheck()


        ' A file that is not a valid zip is refused before the size check runs, and its path is cleared.
        Dim zip As ZipArchive
        Try
            zip = ZipFile.OpenRead(TextBox1.Text)
        Catch ex As IO.InvalidDataException
            MsgBox("ZIPファイルを選択してください。", MsgBoxStyle.Critical)
            TextBox1.Text = ""
            Exit Sub
        End Try
        Dim fi As New IO.FileInfo(TextBox1.Text)

        ' The limit is 100 * 1024 = 102400 bytes, and a file of exactly 102400 bytes is already
        ' refused.
        If fi.Length >= 100 * 1024 Then
            ' Button2_Click compares against this exact text to block the upload, so the two
            ' strings must stay the same.
            TextBox5.Text = "100KBを超えています。"
            TextBox5.ForeColor = Color.Red
        Else

            TextBox5.ForeColor = Color.Black

            ' GetEntry matches the full entry name, so only an index.html at the archive root
            ' makes the upload "WEB".
            If zip.GetEntry("index.html") IsNot Nothing Then
                TextBox5.Text = "WEB"
            Else

                TextBox5.Text = "ファイル"
            End If

        End If
        zip.Dispose()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        '時間
        Dim s() As String
        s = Now.ToString().Split({"/"c, ":"c, " "c})
        TextBox4.Text = s(0) & "年" & s(1) & "月" & s(2) & "日" & s(3) & ":" & s(4)

        If TextBox1.Text.Length = 0 Then
            MsgBox("ZIPファイルを選択してください。")
            Exit Sub
        End If

        If TextBox5.Text = "100KBを超えています。" Then
            MsgBox("ファイルサイズが規定サイズを超えています。")
            Exit Sub
        End If

        ' Title and detail are joined into a "/"-separated message and log line. These characters
        ' are refused before anything is sent.
        If TextBox2.Text.IndexOf(",") <> -1 Then
            MsgBox("タイトルに「,」を含めないでください。")
            Exit Sub
        End If

        If TextBox2.Text.IndexOf("]") <> -1 Then
            MsgBox("タイトルに「]」を含めないでください。")
            Exit Sub
        End If

        If TextBox2.Text.IndexOf("[") <> -1 Then
            MsgBox("タイトルに「[」を含めないでください。")
            Exit Sub
        End If

        If TextBox2.Text.IndexOf(ControlChars.Quote) <> -1 Then
            MsgBox("タイトルに「""」を含めないでください。")
            Exit Sub
        End If

        If TextBox2.Text.Length = 0 Then
            MsgBox("タイトルを空にしないでください。")
            Exit Sub
        End If

        If TextBox3.Text.IndexOf(",") <> -1 Then
            MsgBox("詳細に「,」を含めないでください。")
            Exit Sub
        End If

        If TextBox3.Text.IndexOf("]") <> -1 Then
            MsgBox("詳細に「]」を含めないでください。")
            Exit Sub
        End If

        If TextBox3.Text.IndexOf("[") <> -1 Then
            MsgBox("詳細に「[」を含めないでください。")
            Exit Sub
        End If

        If TextBox3.Text.IndexOf(ControlChars.Quote) <> -1 Then
            MsgBox("詳細に「""」を含めないでください。")
            Exit Sub
        End If

        If TextBox3.Text.IndexOf("/") <> -1 Then
            MsgBox("詳細に「/」を含めないでください。")
            Exit Sub
        End If

        If TextBox3.Text.Length = 0 Then
            MsgBox("詳細を空にしないでください。")
            Exit Sub
        End If

        Dim sl As New Online(Data.ONLINE_DATA_IP, Data.SLport)
        ' Fields go in this order: command, user, title, detail, time, title again, and the
        ' TextBox5 kind.
        sl.Send("UPLOAD/" & Data.USER_NAME & "/" & TextBox2.Text & "/" & TextBox3.Text & "/" & TextBox4.Text & "/" & TextBox2.Text & "/" & TextBox5.Text)

        Dim back As String = sl.Take(-1)
        ' A reply whose first "/" field is "FALSE" aborts, and its second field is shown to the
        ' user.
        If back.Split({"/"}, StringSplitOptions.None)(0) = "FALSE" Then
            MsgBox(back.Split({"/"}, StringSplitOptions.None)(1), MsgBoxStyle.Critical)
            Exit Sub
        End If

        'バイナリデータ
        Dim binary() As Byte
        Using fs As New IO.FileStream(TextBox1.Text, IO.FileMode.Open, IO.FileAccess.Read)

            ' The buffer is sized to the whole file, which the size check keeps under 102400
            ' bytes.
            binary = New Byte(fs.Length - 1) {}

            fs.Read(binary, 0, binary.Length)

        End Using

        sl.Upload(binary)

        ' The server's answer after the bytes is checked the same way before anything is logged.
        back = sl.Take(-1)
        If back.Split({"/"}, StringSplitOptions.None)(0) = "FALSE" Then
            MsgBox(back.Split({"/"}, StringSplitOptions.None)(1), MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' A "title/detail" line is added to upload.log only after both replies pass.
        Using writer As New IO.StreamWriter(Data.AppPath() & "\datas\upload.log", True)
            writer.WriteLine(TextBox2.Text & "/" & TextBox3.Text)
        End Using

        MsgBox("アップロード完了!", MsgBoxStyle.Information)

        Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Cancelling closes the form without contacting the server.
        Close()
    End Sub
End Class
