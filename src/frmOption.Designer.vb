Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNewsName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtShowNews As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtHideNews As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSound As System.Windows.Forms.TextBox
    Friend WithEvents btnFileSelect As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dlgFont As System.Windows.Forms.FontDialog
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCallServer As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnChangeFont As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNewsName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtShowNews = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtHideNews = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSound = New System.Windows.Forms.TextBox
        Me.btnFileSelect = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.dlgFont = New System.Windows.Forms.FontDialog
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtCallServer = New System.Windows.Forms.NumericUpDown
        Me.btnChangeFont = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        CType(Me.txtShowNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHideNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCallServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ニュース速報の名前(&N):"
        '
        'txtNewsName
        '
        Me.txtNewsName.Location = New System.Drawing.Point(208, 8)
        Me.txtNewsName.Name = "txtNewsName"
        Me.txtNewsName.Size = New System.Drawing.Size(192, 19)
        Me.txtNewsName.TabIndex = 1
        Me.txtNewsName.Text = "ANN ニュース速報"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ニュースタイトル表示時間(&S):"
        '
        'txtShowNews
        '
        Me.txtShowNews.Location = New System.Drawing.Point(208, 40)
        Me.txtShowNews.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtShowNews.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtShowNews.Name = "txtShowNews"
        Me.txtShowNews.Size = New System.Drawing.Size(40, 19)
        Me.txtShowNews.TabIndex = 3
        Me.txtShowNews.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(182, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "ニュースタイトル非表示表示時間(&H):"
        '
        'txtHideNews
        '
        Me.txtHideNews.Location = New System.Drawing.Point(208, 64)
        Me.txtHideNews.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtHideNews.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtHideNews.Name = "txtHideNews"
        Me.txtHideNews.Size = New System.Drawing.Size(40, 19)
        Me.txtHideNews.TabIndex = 5
        Me.txtHideNews.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "タイトルテロップ時の効果音(&T):"
        '
        'txtSound
        '
        Me.txtSound.Location = New System.Drawing.Point(208, 96)
        Me.txtSound.Name = "txtSound"
        Me.txtSound.Size = New System.Drawing.Size(160, 19)
        Me.txtSound.TabIndex = 7
        Me.txtSound.Text = "sound.wav"
        '
        'btnFileSelect
        '
        Me.btnFileSelect.Location = New System.Drawing.Point(376, 96)
        Me.btnFileSelect.Name = "btnFileSelect"
        Me.btnFileSelect.Size = New System.Drawing.Size(19, 19)
        Me.btnFileSelect.TabIndex = 8
        Me.btnFileSelect.Text = "..."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(166, 15)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "読み込むRSS/RDFのアドレス(&R):"
        '
        'dlgFont
        '
        Me.dlgFont.AllowVerticalFonts = False
        Me.dlgFont.Color = System.Drawing.Color.White
        Me.dlgFont.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.dlgFont.MinSize = 12
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(208, 128)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(192, 19)
        Me.txtAddress.TabIndex = 10
        Me.txtAddress.Text = "http://www3.asahi.com/rss/index.rdf"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 15)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "サーバーに読みに行く間隔(&I):"
        '
        'txtCallServer
        '
        Me.txtCallServer.Location = New System.Drawing.Point(208, 152)
        Me.txtCallServer.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtCallServer.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtCallServer.Name = "txtCallServer"
        Me.txtCallServer.Size = New System.Drawing.Size(40, 19)
        Me.txtCallServer.TabIndex = 12
        Me.txtCallServer.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnChangeFont
        '
        Me.btnChangeFont.Location = New System.Drawing.Point(8, 184)
        Me.btnChangeFont.Name = "btnChangeFont"
        Me.btnChangeFont.Size = New System.Drawing.Size(104, 23)
        Me.btnChangeFont.TabIndex = 13
        Me.btnChangeFont.Text = "フォントの変更(&F)"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(168, 184)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 23)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "OK(&O)"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(264, 184)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(&C)"
        '
        'btnApply
        '
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(344, 184)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(56, 23)
        Me.btnApply.TabIndex = 16
        Me.btnApply.Text = "適用(&A)"
        '
        'dlgOpen
        '
        Me.dlgOpen.DefaultExt = "wav"
        Me.dlgOpen.Filter = "wavﾌｧｲﾙ(*.wav)|*.wav"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(248, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 15)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "秒"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(248, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 15)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "秒"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(248, 152)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 15)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "分"
        '
        'frmOption
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(416, 219)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnChangeFont)
        Me.Controls.Add(Me.txtCallServer)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnFileSelect)
        Me.Controls.Add(Me.txtSound)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtHideNews)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtShowNews)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNewsName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.Text = "LORVELIO ニュース速報の設定"
        CType(Me.txtShowNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHideNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCallServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
