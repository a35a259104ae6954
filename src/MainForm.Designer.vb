<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.pneBottom = New System.Windows.Forms.Panel()
        Me.CaptureWindowView = New Dialogs.CaptureWindow()
        Me.BottomBrowser = New System.Windows.Forms.WebBrowser()
        Me.picAdd = New System.Windows.Forms.PictureBox()
        Me.picOption = New System.Windows.Forms.PictureBox()
        Me.picClose = New System.Windows.Forms.PictureBox()
        Me.OpacityTimer = New System.Windows.Forms.Timer(Me.components)
        Me.pneFeed1 = New System.Windows.Forms.Panel()
        Me.ScrollUpPicture = New System.Windows.Forms.PictureBox()
        Me.ScrollDownPicture = New System.Windows.Forms.PictureBox()
        Me.useVScroll = New Dialogs.ScrollBarControl()
        Me.pneFeed2 = New System.Windows.Forms.Panel()
        Me.picStartAdd = New System.Windows.Forms.PictureBox()
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TrayMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TopmostMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraySeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraySeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionImages = New System.Windows.Forms.ImageList(Me.components)
        Me.CloseImages = New System.Windows.Forms.ImageList(Me.components)
        Me.AddImages = New System.Windows.Forms.ImageList(Me.components)
        Me.DeleteFeedTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Tooltips = New System.Windows.Forms.ToolTip(Me.components)
        Me.ScrollUpTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ScrollDownTimer = New System.Windows.Forms.Timer(Me.components)
        Me.timCloseButtonEnabled = New System.Windows.Forms.Timer(Me.components)
        Me.pneBottom.SuspendLayout()
        CType(Me.picAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pneFeed1.SuspendLayout()
        CType(Me.ScrollUpPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScrollDownPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pneFeed2.SuspendLayout()
        CType(Me.picStartAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TrayMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pneBottom
        '
        Me.pneBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pneBottom.BackColor = System.Drawing.Color.Transparent
        Me.pneBottom.Controls.Add(Me.CaptureWindowView)
        Me.pneBottom.Controls.Add(Me.BottomBrowser)
        Me.pneBottom.Controls.Add(Me.picAdd)
        Me.pneBottom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.pneBottom.Location = New System.Drawing.Point(4, 297)
        Me.pneBottom.Name = "pneBottom"
        Me.pneBottom.Size = New System.Drawing.Size(220, 27)
        Me.pneBottom.TabIndex = 0
        '
        'CaptureWindowView
        '
        Me.CaptureWindowView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CaptureWindowView.Location = New System.Drawing.Point(194, 3)
        Me.CaptureWindowView.Name = "useCapWindow"
        Me.CaptureWindowView.Size = New System.Drawing.Size(17, 16)
        Me.CaptureWindowView.TabIndex = 3
        '
        'BottomBrowser
        '
        Me.BottomBrowser.AllowWebBrowserDrop = False
        Me.BottomBrowser.IsWebBrowserContextMenuEnabled = False
        Me.BottomBrowser.Location = New System.Drawing.Point(112, 7)
        Me.BottomBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.BottomBrowser.Name = "webBottom"
        Me.BottomBrowser.ScrollBarsEnabled = False
        Me.BottomBrowser.Size = New System.Drawing.Size(20, 20)
        Me.BottomBrowser.TabIndex = 2
        Me.BottomBrowser.Visible = False
        Me.BottomBrowser.WebBrowserShortcutsEnabled = False
        '
        'picAdd
        '
        Me.picAdd.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.picAdd.Image = CType(resources.GetObject("picAdd.Image"), System.Drawing.Image)
        Me.picAdd.Location = New System.Drawing.Point(3, 8)
        Me.picAdd.Name = "picAdd"
        Me.picAdd.Size = New System.Drawing.Size(17, 16)
        Me.picAdd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAdd.TabIndex = 1
        Me.picAdd.TabStop = False
        Me.Tooltips.SetToolTip(Me.picAdd, "新しい取得条件を追加します")
        '
        'picOption
        '
        Me.picOption.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picOption.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.picOption.Image = CType(resources.GetObject("picOption.Image"), System.Drawing.Image)
        Me.picOption.Location = New System.Drawing.Point(184, 2)
        Me.picOption.Name = "picOption"
        Me.picOption.Size = New System.Drawing.Size(17, 16)
        Me.picOption.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picOption.TabIndex = 2
        Me.picOption.TabStop = False
        Me.Tooltips.SetToolTip(Me.picOption, "環境設定を開きます")
        '
        'picClose
        '
        Me.picClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picClose.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.picClose.Image = CType(resources.GetObject("picClose.Image"), System.Drawing.Image)
        Me.picClose.Location = New System.Drawing.Point(207, 2)
        Me.picClose.Name = "picClose"
        Me.picClose.Size = New System.Drawing.Size(17, 16)
        Me.picClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picClose.TabIndex = 3
        Me.picClose.TabStop = False
        Me.Tooltips.SetToolTip(Me.picClose, "アプリケーションを終了します")
        '
        'pneFeed1
        '
        Me.pneFeed1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pneFeed1.BackColor = System.Drawing.Color.Transparent
        Me.pneFeed1.Controls.Add(Me.ScrollUpPicture)
        Me.pneFeed1.Controls.Add(Me.ScrollDownPicture)
        Me.pneFeed1.Controls.Add(Me.useVScroll)
        Me.pneFeed1.Controls.Add(Me.pneFeed2)
        Me.pneFeed1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.pneFeed1.Location = New System.Drawing.Point(10, 25)
        Me.pneFeed1.Name = "pneFeed1"
        Me.pneFeed1.Size = New System.Drawing.Size(207, 273)
        Me.pneFeed1.TabIndex = 4
        '
        'ScrollUpPicture
        '
        Me.ScrollUpPicture.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ScrollUpPicture.Cursor = System.Windows.Forms.Cursors.PanNorth
        Me.ScrollUpPicture.Location = New System.Drawing.Point(86, 0)
        Me.ScrollUpPicture.Name = "picScrollUp"
        Me.ScrollUpPicture.Size = New System.Drawing.Size(40, 20)
        Me.ScrollUpPicture.TabIndex = 3
        Me.ScrollUpPicture.TabStop = False
        '
        'ScrollDownPicture
        '
        Me.ScrollDownPicture.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ScrollDownPicture.Cursor = System.Windows.Forms.Cursors.PanSouth
        Me.ScrollDownPicture.Location = New System.Drawing.Point(86, 253)
        Me.ScrollDownPicture.Name = "picScrollDown"
        Me.ScrollDownPicture.Size = New System.Drawing.Size(40, 20)
        Me.ScrollDownPicture.TabIndex = 2
        Me.ScrollDownPicture.TabStop = False
        '
        'useVScroll
        '
        Me.useVScroll.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.useVScroll.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.useVScroll.Dock = System.Windows.Forms.DockStyle.Right
        Me.useVScroll.Location = New System.Drawing.Point(201, 0)
        Me.useVScroll.Name = "useVScroll"
        Me.useVScroll.Size = New System.Drawing.Size(6, 273)
        Me.useVScroll.TabIndex = 1
        '
        'pneFeed2
        '
        Me.pneFeed2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pneFeed2.Controls.Add(Me.picStartAdd)
        Me.pneFeed2.Location = New System.Drawing.Point(0, 0)
        Me.pneFeed2.Name = "pneFeed2"
        Me.pneFeed2.Size = New System.Drawing.Size(199, 109)
        Me.pneFeed2.TabIndex = 0
        '
        'picStartAdd
        '
        Me.picStartAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picStartAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picStartAdd.Image = CType(resources.GetObject("picStartAdd.Image"), System.Drawing.Image)
        Me.picStartAdd.Location = New System.Drawing.Point(0, 41)
        Me.picStartAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.picStartAdd.Name = "picStartAdd"
        Me.picStartAdd.Size = New System.Drawing.Size(199, 55)
        Me.picStartAdd.TabIndex = 0
        Me.picStartAdd.TabStop = False
        Me.picStartAdd.Visible = False
        '
        'TrayIcon
        '
        Me.TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.TrayIcon.BalloonTipText = "Ready."
        Me.TrayIcon.BalloonTipTitle = "Super Feed Reader"
        Me.TrayIcon.ContextMenuStrip = Me.TrayMenu
        Me.TrayIcon.Icon = CType(resources.GetObject("ntiMain.Icon"), System.Drawing.Icon)
        Me.TrayIcon.Text = "Super Feed Reader"
        Me.TrayIcon.Visible = True
        '
        'TrayMenu
        '
        Me.TrayMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TopmostMenuItem, Me.OptionMenuItem, Me.TraySeparator, Me.AboutMenuItem, Me.TraySeparator2, Me.CloseMenuItem})
        Me.TrayMenu.Name = "cmnMain"
        Me.TrayMenu.Size = New System.Drawing.Size(191, 104)
        '
        'TopmostMenuItem
        '
        Me.TopmostMenuItem.Name = "cmsMain_Topmost"
        Me.TopmostMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.TopmostMenuItem.Text = "常に最前面に表示(&T)"
        '
        'OptionMenuItem
        '
        Me.OptionMenuItem.Name = "cmsMain_Option"
        Me.OptionMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.OptionMenuItem.Text = "環境設定(&O)"
        '
        'TraySeparator
        '
        Me.TraySeparator.Name = "cmnMainSep1"
        Me.TraySeparator.Size = New System.Drawing.Size(187, 6)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "cmsMain_About"
        Me.AboutMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.AboutMenuItem.Text = "本ソフトについて(&A)"
        '
        'TraySeparator2
        '
        Me.TraySeparator2.Name = "ToolStripSeparator1"
        Me.TraySeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Name = "cmsMain_Close"
        Me.CloseMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.CloseMenuItem.Text = "閉じる(&X)"
        '
        'OptionImages
        '
        Me.OptionImages.ImageStream = CType(resources.GetObject("imlOption.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.OptionImages.TransparentColor = System.Drawing.Color.Transparent
        Me.OptionImages.Images.SetKeyName(0, "Disabled")
        Me.OptionImages.Images.SetKeyName(1, "Hover")
        Me.OptionImages.Images.SetKeyName(2, "Normal")
        '
        'CloseImages
        '
        Me.CloseImages.ImageStream = CType(resources.GetObject("imlClose.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CloseImages.TransparentColor = System.Drawing.Color.Transparent
        Me.CloseImages.Images.SetKeyName(0, "Disabled")
        Me.CloseImages.Images.SetKeyName(1, "Hover")
        Me.CloseImages.Images.SetKeyName(2, "Normal")
        '
        'AddImages
        '
        Me.AddImages.ImageStream = CType(resources.GetObject("imlAdd.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.AddImages.TransparentColor = System.Drawing.Color.Transparent
        Me.AddImages.Images.SetKeyName(0, "Disabled")
        Me.AddImages.Images.SetKeyName(1, "Hover")
        Me.AddImages.Images.SetKeyName(2, "Normal")
        '
        'timCloseButtonEnabled
        '
        Me.timCloseButtonEnabled.Interval = 60000
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(227, 332)
        Me.ControlBox = False
        Me.Controls.Add(Me.pneBottom)
        Me.Controls.Add(Me.pneFeed1)
        Me.Controls.Add(Me.picClose)
        Me.Controls.Add(Me.picOption)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "f_Main"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SuperFeedReader"
        Me.pneBottom.ResumeLayout(False)
        Me.pneBottom.PerformLayout()
        CType(Me.picAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pneFeed1.ResumeLayout(False)
        CType(Me.ScrollUpPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScrollDownPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pneFeed2.ResumeLayout(False)
        CType(Me.picStartAdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TrayMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpacityTimer As System.Windows.Forms.Timer
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents TrayMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopmostMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TraySeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionImages As System.Windows.Forms.ImageList
    Friend WithEvents CloseImages As System.Windows.Forms.ImageList
    Friend WithEvents AddImages As System.Windows.Forms.ImageList
    Friend WithEvents DeleteFeedTimer As System.Windows.Forms.Timer
    Friend WithEvents Tooltips As System.Windows.Forms.ToolTip
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TraySeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents pneBottom As System.Windows.Forms.Panel
    Private WithEvents picAdd As System.Windows.Forms.PictureBox
    Private WithEvents picOption As System.Windows.Forms.PictureBox
    Private WithEvents picClose As System.Windows.Forms.PictureBox
    Private WithEvents pneFeed1 As System.Windows.Forms.Panel
    Private WithEvents pneFeed2 As System.Windows.Forms.Panel
    Private WithEvents useVScroll As ScrollBarControl
    Private WithEvents picStartAdd As System.Windows.Forms.PictureBox
    Friend WithEvents BottomBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents ScrollDownPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ScrollUpPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ScrollUpTimer As System.Windows.Forms.Timer
    Friend WithEvents ScrollDownTimer As System.Windows.Forms.Timer
    Friend WithEvents CaptureWindowView As CaptureWindow
    Private WithEvents timCloseButtonEnabled As System.Windows.Forms.Timer

End Class
