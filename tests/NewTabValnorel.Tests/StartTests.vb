Public Class StartTests
    <Fact>
    Public Sub StartLogsInAndFillsBothLists()
        Ui.Start()
        Ui.Run(Sub()
                   Data.USER_ENABLED = False
                   Dim w As New StartWindow
                   w.Show()
                   Assert.True(Data.USER_ENABLED)
                   Assert.Equal({Ui.Server.Port}, Data.Ports)
                   Assert.Equal({"taro", "hanako", "jiro"}, w.NewTab1.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                   Assert.Contains("NewTabWeb.com", w.NewTab1.ListView2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                   Assert.Equal(Color.FromArgb(250, 240, 230), w.BackColor)
                   w.Close()
               End Sub)
    End Sub
End Class
