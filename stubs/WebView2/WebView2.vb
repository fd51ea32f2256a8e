' Stand-in for Microsoft.Web.WebView2.WinForms.WebView2, the browser control of StartWindow's web
' area, which needs Windows and Edge. It renders nothing: it keeps the address it was sent to and
' shows that address and the text of the local file there, so a person can see what was opened.
' Only the members that the project calls are here.
Namespace Global.Microsoft.Web.WebView2.WinForms
    Public Class WebView2
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly View As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
        Private SourceUri As Uri

        Public Sub New()
            Controls.Add(View)
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            View.Size = ClientSize
        End Sub

        Public Property AllowExternalDrop As Boolean
        Public Property CreationProperties As Object
        Public Property ZoomFactor As Double
        Public Property CoreWebView2 As Core.CoreWebView2

        Public Property DefaultBackgroundColor As Color
            Get
                Return View.BackColor
            End Get
            Set(value As Color)
                View.BackColor = value
            End Set
        End Property

        Public Property Source As Uri
            Get
                Return SourceUri
            End Get
            Set(value As Uri)
                SourceUri = value
                Dim text As String = ""
                If value.IsFile AndAlso IO.File.Exists(value.LocalPath) Then text = IO.File.ReadAllText(value.LocalPath)
                View.Lines = (value.ToString & vbLf & vbLf & text).Replace(vbCr, "").Split(vbLf)
            End Set
        End Property

        Public Function EnsureCoreWebView2Async(environment As Object) As Task
            If CoreWebView2 Is Nothing Then CoreWebView2 = New Core.CoreWebView2(Me)
            Return Task.CompletedTask
        End Function

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace Global.Microsoft.Web.WebView2.Core
    Public Class CoreWebView2
        Private ReadOnly Owner As WinForms.WebView2

        Public Sub New(owner As WinForms.WebView2)
            Me.Owner = owner
        End Sub

        Public Sub Navigate(uri As String)
            Owner.Source = New Uri(uri)
        End Sub
    End Class
End Namespace
