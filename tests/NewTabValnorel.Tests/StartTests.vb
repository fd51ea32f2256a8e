''' <summary>
''' Shows a new StartWindow after clearing USER_ENABLED, and checks that this logs in again, leaves
''' only the server's port in Data.Ports, fills both lists and applies the BACK colour from
''' setting.ini.
''' </summary>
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
                   Assert.Equal({"taro", "hanako", "jiro"}, Ui.Rows(w.NewTab1.ListView1))
                   Assert.Contains("NewTabWeb.com", Ui.Rows(w.NewTab1.ListView2))
                   Assert.Equal(Color.FromArgb(250, 240, 230), w.BackColor)
                   w.Close()
               End Sub)
    End Sub
End Class
