''' <summary>
''' Sends a report on the post in FILE, with the user's name and a typed reason, and shows the
''' server's answer; FILE must be set before the form loads.
''' </summary>
Public Class Report
    Public FILE As String

    Private Sub Report_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColorInit(Me)
        Label1.Text = FILE & "を報告"
        TextBox1.Text = ""
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("理由を入力してください。")
            Exit Sub
        End If
        ' The request's fields are split on '/', so a slash in the reason would shift them.
        If TextBox1.Text.IndexOf("/") <> -1 Then
            MsgBox("理由に「/」を含めないでください。")
            Exit Sub
        End If
        Dim k As New Online(Data.ONLINE_DATA_IP, Data.SLport())
        k.Send("REPORT/" & FILE & "/" & Data.USER_NAME & "/" & TextBox1.Text)
        Dim back As String = k.Take(-1)
        k.Close()
        If back.Split("/")(0) = "TRUE" Then
            MsgBox("送信完了", MsgBoxStyle.Information)
            Close()
        Else
            MsgBox(back.Substring(back.IndexOf("/") + 1), MsgBoxStyle.Critical)
        End If
    End Sub
End Class
