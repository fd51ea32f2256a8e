''' <summary>
''' On load, colours the form, shows the current user's name and picture, and lists the upload log
''' one row per line.
''' </summary>
Public Class UserInfo

    Private Sub UserInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColorInit(Me)
        Label1.Text = Data.USER_NAME
        PictureBox1.BackgroundImage = Data.USER_IMAGE
        ListView1.Items.Clear()
        Dim log As String = Data.AppPath() & "\datas\upload.log"
        If Not IO.File.Exists(log) Then Exit Sub
        For Each line As String In IO.File.ReadAllLines(log)
            ' The first "/" field becomes the row's text and the second its subitem; any further
            ' fields are ignored.
            Dim params() As String = line.Split("/")
            Dim item As New ListViewItem(params(0))
            item.SubItems.Add(params(1))
            ListView1.Items.Add(item)
        Next
    End Sub
End Class
