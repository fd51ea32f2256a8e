Public Class Login

    Private Sub Login_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColorInit(Me)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("ユーザー名を入力してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim ol As New Online(Data.ONLINE_DATA_IP, Data.ONLINE_DATA_PORT)
        ol.Send("LOGIN/" & TextBox1.Text & "/" & TextBox2.Text)
        ' The stream is tested only after Send; without one, the else branch shows the same
        ' message as a refused password.
        If ol.ns IsNot Nothing AndAlso ol.Take(Online.TAKE_TYPE_LOGIN) Then
            Data.USER_ENABLED = True
            Data.USER_NAME = TextBox1.Text
            Data.USER_PASSWORD = TextBox2.Text
            WriteIniStr("USER", "NAME", Data.USER_NAME)
            WriteIniStr("USER", "PASSWORD", Data.USER_PASSWORD)
            Data.USER_IMAGE = New Bitmap(IO.Path.Combine(Data.AppPath(), "datas", "user.png"))
            StartWindow.PictureBox1.BackgroundImage = Data.USER_IMAGE
            ol.Close()
            StartWindow.NewTab1.Reload()
            Close()
        Else
            ol.Close()
            MsgBox("ログインできませんでした。", MsgBoxStyle.Exclamation)
        End If
    End Sub
End Class
