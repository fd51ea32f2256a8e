''' <summary>
''' Shows and posts comments for the item named in File through a connection to the data server. On
''' load, and again after a post, it sends a COMMENT/ALL request and splits the reply into
''' newline-separated records of slash-separated fields. It then fills the list from the last record
''' to the first. A post sends COMMENT/SEND and refreshes the list on the same connection. File must
''' be set before the form loads.
''' </summary>
Public Class Comment
    Public File As String
    Dim sc As SizeControler

    Private Sub Comment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Data.ColorInit(Me)
        sc = New SizeControler(Me)
        Label1.Text = File + "のコメント"
        Dim k As New Online(Data.ONLINE_DATA_IP, Data.SLport())
        Dim resp As String
        k.Send("COMMENT/ALL/" + File)
        resp = k.Take(-1)
        Dim lines As String() = resp.Split(vbLf)
        ListView1.Items.Clear()


        ' Records are added in reverse of the reply order. Each record needs at least three
        ' fields, which are shown as field 0, then field 2, then field 1.
        For i As Integer = lines.Count() - 1 To 0 Step -1
            Dim params() As String = lines(i).Split("/")
            Dim item As New ListViewItem(params(0))
            item.SubItems.Add(params(2))
            item.SubItems.Add(params(1))

            ListView1.Items.Add(item)

        Next
        k.Close()
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text.Length = 0 Then
            Exit Sub
        End If
        ' A slash would split the message into extra fields of the slash-separated command.
        If TextBox1.Text.IndexOf("/") <> -1 Then
            MsgBox("メッセージ内に「/」を含めないでください。")
            Exit Sub
        End If
        If TextBox1.Text.IndexOf("""") <> -1 Then
            MsgBox("メッセージ内に「""」を含めないでください。")
            Exit Sub
        End If

        If TextBox1.Text.IndexOf(",") <> -1 Then
            MsgBox("メッセージ内に「,」を含めないでください。")
            Exit Sub
        End If
        Dim k As New Online(Data.ONLINE_DATA_IP, Data.SLport())
        k.Send("COMMENT/SEND/" + File + "/" + Data.USER_NAME + "/" + TextBox1.Text + "/MORE2")
        k.Take(-1)
        Dim resp As String
        k.Send("COMMENT/ALL/" + File)
        resp = k.Take(-1)
        Dim lines As String() = resp.Split(vbLf)
        ListView1.Items.Clear()

        For i As Integer = lines.Count() - 1 To 0 Step -1
            Dim params() As String = lines(i).Split("/")
            Dim item As New ListViewItem(params(0))
            item.SubItems.Add(params(2))
            item.SubItems.Add(params(1))
            ListView1.Items.Add(item)
        Next

        k.Close()

        TextBox1.Text = ""

    End Sub

    Private Sub Comment_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' sc stays Nothing until Load creates it, so a resize that comes before Load is skipped.
        If sc IsNot Nothing Then
            sc.SetSize(Me.Size)
        End If
    End Sub
End Class
