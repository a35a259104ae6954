<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FeedPanel
    Inherits System.Windows.Forms.UserControl

    '*****************************************************
    'Dispose はコンポーネント一覧をクリーンアップするために
    'Windows フォーム デザイナで必要です。
    '*****************************************************
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '*****************************************************
    'Windows フォーム デザイナで必要です。
    '*****************************************************
    Private components As System.ComponentModel.IContainer

    '*****************************************************
    'ユーザーコントロールをデザイナで表示する為には
    'このサブルーチンをフォームデザイナから変更します。
    'コードエディタを使って変更しないでください。
    '*****************************************************
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FeedPanel))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.picTitle = New System.Windows.Forms.PictureBox()
        Me.timGet = New System.Windows.Forms.Timer(Me.components)
        Me.imlTitle = New System.Windows.Forms.ImageList(Me.components)
        Me.imlKidoku = New System.Windows.Forms.ImageList(Me.components)
        Me.imlReset = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsFeed = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MarkReadMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpperSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LowerSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tltTitle = New System.Windows.Forms.ToolTip(Me.components)
        Me.pneSousa = New System.Windows.Forms.Panel()
        Me.picReset = New System.Windows.Forms.PictureBox()
        Me.picKidoku = New System.Windows.Forms.PictureBox()
        Me.tltFix = New System.Windows.Forms.ToolTip(Me.components)
        Me.bgwGet = New System.ComponentModel.BackgroundWorker()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsFeed.SuspendLayout()
        Me.pneSousa.SuspendLayout()
        CType(Me.picReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picKidoku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(0, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.lblTitle.Size = New System.Drawing.Size(164, 16)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Unknown"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picTitle
        '
        Me.picTitle.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.picTitle.Image = CType(resources.GetObject("picTitle.Image"), System.Drawing.Image)
        Me.picTitle.Location = New System.Drawing.Point(3, 8)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(17, 16)
        Me.picTitle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTitle.TabIndex = 4
        Me.picTitle.TabStop = False
        Me.tltFix.SetToolTip(Me.picTitle, "この取得条件を設定します")
        '
        'timGet
        '
        Me.timGet.Interval = 60000
        '
        'imlTitle
        '
        Me.imlTitle.ImageStream = CType(resources.GetObject("imlTitle.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTitle.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTitle.Images.SetKeyName(0, "Disabled")
        Me.imlTitle.Images.SetKeyName(1, "Hover")
        Me.imlTitle.Images.SetKeyName(2, "Normal")
        '
        'imlKidoku
        '
        Me.imlKidoku.ImageStream = CType(resources.GetObject("imlKidoku.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlKidoku.TransparentColor = System.Drawing.Color.Transparent
        Me.imlKidoku.Images.SetKeyName(0, "Disabled")
        Me.imlKidoku.Images.SetKeyName(1, "Hover")
        Me.imlKidoku.Images.SetKeyName(2, "Normal")
        '
        'imlReset
        '
        Me.imlReset.ImageStream = CType(resources.GetObject("imlReset.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlReset.TransparentColor = System.Drawing.Color.Transparent
        Me.imlReset.Images.SetKeyName(0, "Disabled")
        Me.imlReset.Images.SetKeyName(1, "Hover")
        Me.imlReset.Images.SetKeyName(2, "Normal")
        '
        'cmsFeed
        '
        Me.cmsFeed.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MarkReadMenuItem, Me.ResetMenuItem, Me.UpperSeparator, Me.MoveUpMenuItem, Me.MoveDownMenuItem, Me.LowerSeparator, Me.EditMenuItem, Me.DeleteMenuItem})
        Me.cmsFeed.Name = "cmnFeed"
        Me.cmsFeed.Size = New System.Drawing.Size(240, 148)
        '
        'MarkReadMenuItem
        '
        Me.MarkReadMenuItem.Image = CType(resources.GetObject("cmnFeedKidoku.Image"), System.Drawing.Image)
        Me.MarkReadMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MarkReadMenuItem.Name = "cmnFeedKidoku"
        Me.MarkReadMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.MarkReadMenuItem.Text = "このフィードを既読にする(&O)"
        '
        'ResetMenuItem
        '
        Me.ResetMenuItem.Image = CType(resources.GetObject("cmnFeedReset.Image"), System.Drawing.Image)
        Me.ResetMenuItem.Name = "cmnFeedReset"
        Me.ResetMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.ResetMenuItem.Text = "既読をリセットする(&R)"
        '
        'UpperSeparator
        '
        Me.UpperSeparator.Name = "ToolStripSeparator1"
        Me.UpperSeparator.Size = New System.Drawing.Size(236, 6)
        '
        'MoveUpMenuItem
        '
        Me.MoveUpMenuItem.Image = CType(resources.GetObject("cmnFeedMoveUp.Image"), System.Drawing.Image)
        Me.MoveUpMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MoveUpMenuItem.Name = "cmnFeedMoveUp"
        Me.MoveUpMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.MoveUpMenuItem.Text = "上へ(&U)"
        '
        'MoveDownMenuItem
        '
        Me.MoveDownMenuItem.Image = CType(resources.GetObject("cmnFeedMoveDown.Image"), System.Drawing.Image)
        Me.MoveDownMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MoveDownMenuItem.Name = "cmnFeedMoveDown"
        Me.MoveDownMenuItem.ShortcutKeyDisplayString = ""
        Me.MoveDownMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.MoveDownMenuItem.Text = "下へ(&D)"
        '
        'LowerSeparator
        '
        Me.LowerSeparator.Name = "ToolStripSeparator2"
        Me.LowerSeparator.Size = New System.Drawing.Size(236, 6)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "cmnFeedEdit"
        Me.EditMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.EditMenuItem.Text = "取得条件の編集(&E)"
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Image = CType(resources.GetObject("cmnFeedDelete.Image"), System.Drawing.Image)
        Me.DeleteMenuItem.Name = "cmnFeedDelete"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.DeleteMenuItem.Text = "削除(&D)"
        '
        'pneSousa
        '
        Me.pneSousa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pneSousa.Controls.Add(Me.picReset)
        Me.pneSousa.Controls.Add(Me.picKidoku)
        Me.pneSousa.Location = New System.Drawing.Point(123, 8)
        Me.pneSousa.Name = "pneSousa"
        Me.pneSousa.Size = New System.Drawing.Size(41, 17)
        Me.pneSousa.TabIndex = 7
        '
        'picReset
        '
        Me.picReset.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.picReset.Image = CType(resources.GetObject("picReset.Image"), System.Drawing.Image)
        Me.picReset.Location = New System.Drawing.Point(24, 0)
        Me.picReset.Name = "picReset"
        Me.picReset.Size = New System.Drawing.Size(17, 16)
        Me.picReset.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picReset.TabIndex = 7
        Me.picReset.TabStop = False
        Me.tltFix.SetToolTip(Me.picReset, "既読情報をリセットして フィードを再読込します")
        '
        'picKidoku
        '
        Me.picKidoku.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.picKidoku.Image = CType(resources.GetObject("picKidoku.Image"), System.Drawing.Image)
        Me.picKidoku.Location = New System.Drawing.Point(0, 0)
        Me.picKidoku.Name = "picKidoku"
        Me.picKidoku.Size = New System.Drawing.Size(17, 16)
        Me.picKidoku.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picKidoku.TabIndex = 6
        Me.picKidoku.TabStop = False
        Me.tltFix.SetToolTip(Me.picKidoku, "表示中のフィードを既読にします")
        '
        'FeedPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.picTitle)
        Me.Controls.Add(Me.pneSousa)
        Me.Controls.Add(Me.lblTitle)
        Me.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "u_f_Main_Feed"
        Me.Size = New System.Drawing.Size(164, 75)
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsFeed.ResumeLayout(False)
        Me.pneSousa.ResumeLayout(False)
        Me.pneSousa.PerformLayout()
        CType(Me.picReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picKidoku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    '*****************************************************
    'コントロール
    '*****************************************************
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkReadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpperSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveUpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDownMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LowerSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents cmsFeed As System.Windows.Forms.ContextMenuStrip
    Private WithEvents tltTitle As System.Windows.Forms.ToolTip
    Private WithEvents timGet As System.Windows.Forms.Timer
    Private WithEvents imlTitle As System.Windows.Forms.ImageList
    Private WithEvents imlKidoku As System.Windows.Forms.ImageList
    Private WithEvents imlReset As System.Windows.Forms.ImageList
    Private WithEvents tltFix As System.Windows.Forms.ToolTip
    Private WithEvents lblTitle As System.Windows.Forms.Label
    Private WithEvents picTitle As System.Windows.Forms.PictureBox
    Private WithEvents pneSousa As System.Windows.Forms.Panel
    Private WithEvents picReset As System.Windows.Forms.PictureBox
    Private WithEvents picKidoku As System.Windows.Forms.PictureBox
    Private WithEvents bgwGet As System.ComponentModel.BackgroundWorker
End Class
