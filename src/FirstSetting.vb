''' <summary>
''' Edits the server address and port. It saves them to the ONLINE settings section and to Data, and
''' also puts the port first in Data.Ports. An empty address is refused and keeps the form open; the
''' port is saved unchecked.
''' </summary>
Public Class FirstSetting

    Private Sub FirstSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColorInit(Me)
        TextBox1.Text = Data.ONLINE_DATA_IP
        TextBox2.Text = Data.ONLINE_DATA_PORT
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("サーバーのアドレスを入力してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        WriteIniStr("ONLINE", "IP", TextBox1.Text)
        WriteIniStr("ONLINE", "PORT", TextBox2.Text)
        Data.ONLINE_DATA_IP = TextBox1.Text
        Data.ONLINE_DATA_PORT = TextBox2.Text
        Data.Ports(0) = Data.ONLINE_DATA_PORT
        Close()
    End Sub
End Class
