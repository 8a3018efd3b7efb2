Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームが dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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

    Friend WithEvents timCheck As System.Timers.Timer
    Friend WithEvents timShowText As System.Timers.Timer
    Friend WithEvents TrayMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSetting As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNowGet As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Public WithEvents nIco As System.Windows.Forms.NotifyIcon
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.timCheck = New System.Timers.Timer
        Me.timShowText = New System.Timers.Timer
        Me.nIco = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TrayMenu = New System.Windows.Forms.ContextMenu
        Me.mnuNowGet = New System.Windows.Forms.MenuItem
        Me.mnuSetting = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        CType(Me.timCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timShowText, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'timCheck
        '
        Me.timCheck.Interval = 1000
        Me.timCheck.SynchronizingObject = Me
        '
        'timShowText
        '
        Me.timShowText.Interval = 1000
        Me.timShowText.SynchronizingObject = Me
        '
        'nIco
        '
        Me.nIco.ContextMenu = Me.TrayMenu
        Me.nIco.Icon = CType(resources.GetObject("nIco.Icon"), System.Drawing.Icon)
        Me.nIco.Text = "LORVELIO ニュース速報"
        Me.nIco.Visible = True
        '
        'TrayMenu
        '
        Me.TrayMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNowGet, Me.mnuSetting, Me.MenuItem1, Me.mnuExit})
        '
        'mnuNowGet
        '
        Me.mnuNowGet.Index = 0
        Me.mnuNowGet.Text = "今すぐ取得して表示(&N)"
        '
        'mnuSetting
        '
        Me.mnuSetting.Index = 1
        Me.mnuSetting.Text = "設定(&O)"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 3
        Me.mnuExit.Text = "終了(&E)"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(25, 48)
        Me.BackColor = System.Drawing.Color.Brown
        Me.ClientSize = New System.Drawing.Size(292, 271)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "LORVELIO ニュース速報"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Brown
        CType(Me.timCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timShowText, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
