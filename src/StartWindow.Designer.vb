<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartWindow
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartWindow))
        Me.WebView21 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UserInformation = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ログインLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ログアウトToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.アイコン変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ユーザー情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.アクセスAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WEBエリアへ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.プライベートメッセージToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.最新の情報に更新ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ハッシュタグ検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NewTab1 = New NewTabValnorel.NewTab()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.終了FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.表示OToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UserInformation.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebView21
        '
        Me.WebView21.AllowExternalDrop = True
        Me.WebView21.CreationProperties = Nothing
        Me.WebView21.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView21.Location = New System.Drawing.Point(12, 38)
        Me.WebView21.Name = "WebView21"
        Me.WebView21.Size = New System.Drawing.Size(939, 503)
        Me.WebView21.TabIndex = 0
        Me.WebView21.ZoomFactor = 1.0R
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.ContextMenuStrip = Me.UserInformation
        Me.PictureBox1.Location = New System.Drawing.Point(919, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'UserInformation
        '
        Me.UserInformation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ログインLToolStripMenuItem, Me.ログアウトToolStripMenuItem, Me.アイコン変更ToolStripMenuItem, Me.ユーザー情報ToolStripMenuItem})
        Me.UserInformation.Name = "UserInformation"
        Me.UserInformation.Size = New System.Drawing.Size(135, 92)
        '
        'ログインLToolStripMenuItem
        '
        Me.ログインLToolStripMenuItem.Name = "ログインLToolStripMenuItem"
        Me.ログインLToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.ログインLToolStripMenuItem.Text = "ログイン"
        '
        'ログアウトToolStripMenuItem
        '
        Me.ログアウトToolStripMenuItem.Name = "ログアウトToolStripMenuItem"
        Me.ログアウトToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.ログアウトToolStripMenuItem.Text = "ログアウト"
        '
        'アイコン変更ToolStripMenuItem
        '
        Me.アイコン変更ToolStripMenuItem.Name = "アイコン変更ToolStripMenuItem"
        Me.アイコン変更ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.アイコン変更ToolStripMenuItem.Text = "アイコン変更"
        '
        'ユーザー情報ToolStripMenuItem
        '
        Me.ユーザー情報ToolStripMenuItem.Name = "ユーザー情報ToolStripMenuItem"
        Me.ユーザー情報ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.ユーザー情報ToolStripMenuItem.Text = "ユーザー情報"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.BackColor = System.Drawing.Color.White
        Me.MenuStrip1.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.アクセスAToolStripMenuItem, Me.ToolStripMenuItem1, Me.WEBエリアへ移動ToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(963, 32)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'アクセスAToolStripMenuItem
        '
        Me.アクセスAToolStripMenuItem.Name = "アクセスAToolStripMenuItem"
        Me.アクセスAToolStripMenuItem.Size = New System.Drawing.Size(72, 28)
        Me.アクセスAToolStripMenuItem.Text = "アクセス(&A)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(117, 28)
        Me.ToolStripMenuItem1.Text = "検索エリアへ移動(&S)"
        '
        'WEBエリアへ移動ToolStripMenuItem
        '
        Me.WEBエリアへ移動ToolStripMenuItem.Name = "WEBエリアへ移動ToolStripMenuItem"
        Me.WEBエリアへ移動ToolStripMenuItem.Size = New System.Drawing.Size(122, 28)
        Me.WEBエリアへ移動ToolStripMenuItem.Text = "WEBエリアへ移動(&W)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.バージョン情報ToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(65, 28)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'バージョン情報ToolStripMenuItem
        '
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        Me.バージョン情報ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.バージョン情報ToolStripMenuItem.Text = "バージョン情報"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TextBox1
        '
        Me.TextBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TextBox1.Font = New System.Drawing.Font("Yu Gothic UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 512)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(844, 29)
        Me.TextBox1.TabIndex = 6
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.プライベートメッセージToolStripMenuItem, Me.最新の情報に更新ToolStripMenuItem, Me.ハッシュタグ検索ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(171, 70)
        '
        'プライベートメッセージToolStripMenuItem
        '
        Me.プライベートメッセージToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1})
        Me.プライベートメッセージToolStripMenuItem.Name = "プライベートメッセージToolStripMenuItem"
        Me.プライベートメッセージToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.プライベートメッセージToolStripMenuItem.Text = "プライベートメッセージ"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!)
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 23)
        '
        '最新の情報に更新ToolStripMenuItem
        '
        Me.最新の情報に更新ToolStripMenuItem.Name = "最新の情報に更新ToolStripMenuItem"
        Me.最新の情報に更新ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.最新の情報に更新ToolStripMenuItem.Text = "最新の情報に更新"
        '
        'ハッシュタグ検索ToolStripMenuItem
        '
        Me.ハッシュタグ検索ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox2})
        Me.ハッシュタグ検索ToolStripMenuItem.Name = "ハッシュタグ検索ToolStripMenuItem"
        Me.ハッシュタグ検索ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ハッシュタグ検索ToolStripMenuItem.Text = "ハッシュタグ検索"
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!)
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(100, 23)
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Yu Gothic UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(862, 512)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(89, 29)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "送信"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NewTabValnorel"
        Me.NotifyIcon1.Visible = True
        '
        'NewTab1
        '
        Me.NewTab1.BackColor = System.Drawing.Color.White
        Me.NewTab1.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewTab1.Location = New System.Drawing.Point(12, 38)
        Me.NewTab1.Margin = New System.Windows.Forms.Padding(4)
        Me.NewTab1.Name = "NewTab1"
        Me.NewTab1.Size = New System.Drawing.Size(939, 503)
        Me.NewTab1.TabIndex = 5
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.終了FToolStripMenuItem, Me.表示OToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(116, 48)
        '
        '終了FToolStripMenuItem
        '
        Me.終了FToolStripMenuItem.Name = "終了FToolStripMenuItem"
        Me.終了FToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.終了FToolStripMenuItem.Text = "終了(&F)"
        '
        '表示OToolStripMenuItem
        '
        Me.表示OToolStripMenuItem.Name = "表示OToolStripMenuItem"
        Me.表示OToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.表示OToolStripMenuItem.Text = "表示(&O)"
        '
        'StartWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(963, 553)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.NewTab1)
        Me.Controls.Add(Me.WebView21)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "StartWindow"
        Me.Text = "メインウィンドウ"
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UserInformation.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebView21 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents UserInformation As ContextMenuStrip
    Friend WithEvents ログインLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ログアウトToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents アイコン変更ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents アクセスAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents NewTab1 As NewTab
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents WEBエリアへ移動ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents プライベートメッセージToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents 最新の情報に更新ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ユーザー情報ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents バージョン情報ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ハッシュタグ検索ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripTextBox2 As ToolStripTextBox
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents 終了FToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 表示OToolStripMenuItem As ToolStripMenuItem
End Class
