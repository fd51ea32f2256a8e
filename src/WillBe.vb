''' <summary>
''' A form whose only code runs ColorInit on itself when it loads.
''' </summary>
Public Class WillBe

    Private Sub WillBe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColorInit(Me)
    End Sub
End Class
