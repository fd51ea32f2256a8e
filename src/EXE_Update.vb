''' <summary>
''' Tells the user a newer version exists and, on request, asks the server at InfoPort for update
''' UpdateVer and saves the reply under the application's update folder. The caller sets both fields
''' before the form is shown.
''' </summary>
Public Class EXE_Update
    Public InfoPort As Integer
    Public UpdateVer As Integer

    Private Sub EXE_Update_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColorInit(Me)
        Label1.Text = "新しいバージョンがあります。" & vbCrLf & "現在のバージョン: " & Data.Ver & vbCrLf & "新しいバージョン: " & UpdateVer
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim ol As New Online(Data.ONLINE_DATA_IP, InfoPort)
        If ol.ns Is Nothing Then Exit Sub
        ol.Send("UPDATE/" & UpdateVer)
        Dim files As New OnlineFiles
        ' Download reads its reply from the connection the request was sent on.
        files.TcpClientToSocket(ol.Socket)
        files.path = Data.AppPath() & "\update"
        If files.Download() Then
            MsgBox("アップデートを保存しました。" & vbCrLf & files.path, MsgBoxStyle.Information)
        Else
            MsgBox("アップデートを取得できませんでした。", MsgBoxStyle.Critical)
        End If
        ol.Close()
        Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub
End Class
