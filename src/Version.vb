''' <summary>
''' Shows the program name and the version number held in Data.Ver.
''' </summary>
Public Class Version

    Private Sub Version_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColorInit(Me)
        Label1.Text = "NewTabValnorel"
        Label2.Text = "バージョン " & Data.Ver
    End Sub
End Class
