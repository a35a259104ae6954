<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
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
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("概観")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("フィードの設定")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("サムネイル最小化の設定")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("バージョンアップ通知")
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ScrollGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ScrollBarColorButton = New System.Windows.Forms.Button()
        Me.ScrollBarHoverButton = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ScrollBackColorButton = New System.Windows.Forms.Button()
        Me.ScrollBackHoverButton = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BackColorButton = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ManualSizeRadio = New System.Windows.Forms.RadioButton()
        Me.AutoSizeRadio = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BorderColorButton = New System.Windows.Forms.Button()
        Me.OpacityUnitLabel = New System.Windows.Forms.Label()
        Me.OpacityUpDown = New System.Windows.Forms.NumericUpDown()
        Me.EmptyContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.NoLinkSampleLabel = New System.Windows.Forms.Label()
        Me.NoLinkTextFontButton = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.NoLinkTextColorButton = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LinkSampleLabel = New System.Windows.Forms.Label()
        Me.BoldLinkSampleLabel = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.FeedBottomMarginUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.FeedBottomMarginByWrapUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.LinkTextBoldColorHoverButton = New System.Windows.Forms.Button()
        Me.LinkTextBoldColorButton = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LinkTextBoldBackHoverButton = New System.Windows.Forms.Button()
        Me.LinkTextBoldBackColorButton = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LinkTextFontButton = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LinkTextColorHoverButton = New System.Windows.Forms.Button()
        Me.LinkTextColorButton = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TitleTextFontButton = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TitleTextColorHoverButton = New System.Windows.Forms.Button()
        Me.TitleSampleLabel = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TitleTextColorButton = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TitleBottomMarginUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.FontPicker = New System.Windows.Forms.FontDialog()
        Me.TooltipHelper = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShowTipCheckBox = New System.Windows.Forms.CheckBox()
        Me.SimultaneousCountLabel = New System.Windows.Forms.Label()
        Me.SimultaneousCountUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.GeneralPanel = New System.Windows.Forms.Panel()
        Me.FeedPanel = New System.Windows.Forms.Panel()
        Me.OptionsList = New System.Windows.Forms.ListView()
        Me.ThumbnailPanel = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ThumbnailPercentLabel = New System.Windows.Forms.Label()
        Me.ThumbnailUpdateUpDown = New System.Windows.Forms.NumericUpDown()
        Me.NotificationPanel = New System.Windows.Forms.Panel()
        Me.StartupCheckBox = New System.Windows.Forms.CheckBox()
        Me.StartupNoteLabel = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.ScrollGroupBox.SuspendLayout()
        CType(Me.OpacityUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.FeedBottomMarginUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FeedBottomMarginByWrapUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.TitleBottomMarginUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimultaneousCountUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GeneralPanel.SuspendLayout()
        Me.FeedPanel.SuspendLayout()
        Me.ThumbnailPanel.SuspendLayout()
        CType(Me.ThumbnailUpdateUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NotificationPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(769, 553)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(691, 553)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ScrollGroupBox)
        Me.GroupBox1.Controls.Add(Me.BackColorButton)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ManualSizeRadio)
        Me.GroupBox1.Controls.Add(Me.AutoSizeRadio)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.BorderColorButton)
        Me.GroupBox1.Controls.Add(Me.OpacityUnitLabel)
        Me.GroupBox1.Controls.Add(Me.OpacityUpDown)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(758, 93)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "フォームの概観"
        '
        'ScrollGroupBox
        '
        Me.ScrollGroupBox.Controls.Add(Me.Label15)
        Me.ScrollGroupBox.Controls.Add(Me.Label25)
        Me.ScrollGroupBox.Controls.Add(Me.ScrollBarColorButton)
        Me.ScrollGroupBox.Controls.Add(Me.ScrollBarHoverButton)
        Me.ScrollGroupBox.Controls.Add(Me.Label26)
        Me.ScrollGroupBox.Controls.Add(Me.ScrollBackColorButton)
        Me.ScrollGroupBox.Controls.Add(Me.ScrollBackHoverButton)
        Me.ScrollGroupBox.Controls.Add(Me.Label11)
        Me.ScrollGroupBox.Location = New System.Drawing.Point(252, 18)
        Me.ScrollGroupBox.Name = "GroupBox8"
        Me.ScrollGroupBox.Size = New System.Drawing.Size(239, 66)
        Me.ScrollGroupBox.TabIndex = 21
        Me.ScrollGroupBox.TabStop = False
        Me.ScrollGroupBox.Text = "スクロールバー"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(25, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 12)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "バー色：通常時"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(138, 22)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(57, 12)
        Me.Label25.TabIndex = 20
        Me.Label25.Text = "ホーバー時"
        '
        'ScrollBarColorButton
        '
        Me.ScrollBarColorButton.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ScrollBarColorButton.Location = New System.Drawing.Point(110, 20)
        Me.ScrollBarColorButton.Name = "btnScrollBarColor"
        Me.ScrollBarColorButton.Size = New System.Drawing.Size(20, 16)
        Me.ScrollBarColorButton.TabIndex = 8
        Me.ScrollBarColorButton.UseVisualStyleBackColor = False
        '
        'ScrollBarHoverButton
        '
        Me.ScrollBarHoverButton.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ScrollBarHoverButton.Location = New System.Drawing.Point(201, 20)
        Me.ScrollBarHoverButton.Name = "btnScrollBarColorHover"
        Me.ScrollBarHoverButton.Size = New System.Drawing.Size(20, 16)
        Me.ScrollBarHoverButton.TabIndex = 8
        Me.ScrollBarHoverButton.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(138, 44)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(57, 12)
        Me.Label26.TabIndex = 19
        Me.Label26.Text = "ホーバー時"
        '
        'ScrollBackColorButton
        '
        Me.ScrollBackColorButton.Location = New System.Drawing.Point(110, 42)
        Me.ScrollBackColorButton.Name = "btnScrollBackColor"
        Me.ScrollBackColorButton.Size = New System.Drawing.Size(20, 16)
        Me.ScrollBackColorButton.TabIndex = 18
        Me.ScrollBackColorButton.UseVisualStyleBackColor = True
        '
        'ScrollBackHoverButton
        '
        Me.ScrollBackHoverButton.Location = New System.Drawing.Point(201, 42)
        Me.ScrollBackHoverButton.Name = "btnScrollBackColorHover"
        Me.ScrollBackHoverButton.Size = New System.Drawing.Size(20, 16)
        Me.ScrollBackHoverButton.TabIndex = 18
        Me.ScrollBackHoverButton.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(25, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 12)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "背景色：通常時"
        '
        'BackColorButton
        '
        Me.BackColorButton.Location = New System.Drawing.Point(63, 68)
        Me.BackColorButton.Name = "btnBackGroundColor"
        Me.BackColorButton.Size = New System.Drawing.Size(20, 16)
        Me.BackColorButton.TabIndex = 18
        Me.BackColorButton.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "背景色"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(100, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 12)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "枠の色"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "不透明度"
        '
        'ManualSizeRadio
        '
        Me.ManualSizeRadio.AutoSize = True
        Me.ManualSizeRadio.Location = New System.Drawing.Point(194, 47)
        Me.ManualSizeRadio.Name = "rbnFormsizeManual"
        Me.ManualSizeRadio.Size = New System.Drawing.Size(47, 16)
        Me.ManualSizeRadio.TabIndex = 11
        Me.ManualSizeRadio.Text = "手動"
        Me.ManualSizeRadio.UseVisualStyleBackColor = True
        '
        'AutoSizeRadio
        '
        Me.AutoSizeRadio.AutoSize = True
        Me.AutoSizeRadio.Checked = True
        Me.AutoSizeRadio.Location = New System.Drawing.Point(140, 47)
        Me.AutoSizeRadio.Name = "rbnFormsizeAuto"
        Me.AutoSizeRadio.Size = New System.Drawing.Size(47, 16)
        Me.AutoSizeRadio.TabIndex = 10
        Me.AutoSizeRadio.TabStop = True
        Me.AutoSizeRadio.Text = "自動"
        Me.AutoSizeRadio.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "非ドッキング時の高さ"
        '
        'BorderColorButton
        '
        Me.BorderColorButton.BackColor = System.Drawing.SystemColors.ControlDark
        Me.BorderColorButton.Location = New System.Drawing.Point(145, 68)
        Me.BorderColorButton.Name = "btnBorderColor"
        Me.BorderColorButton.Size = New System.Drawing.Size(20, 16)
        Me.BorderColorButton.TabIndex = 8
        Me.BorderColorButton.UseVisualStyleBackColor = False
        '
        'OpacityUnitLabel
        '
        Me.OpacityUnitLabel.AutoSize = True
        Me.OpacityUnitLabel.Location = New System.Drawing.Point(197, 29)
        Me.OpacityUnitLabel.Name = "Label1"
        Me.OpacityUnitLabel.Size = New System.Drawing.Size(11, 12)
        Me.OpacityUnitLabel.TabIndex = 6
        Me.OpacityUnitLabel.Text = "%"
        '
        'OpacityUpDown
        '
        Me.OpacityUpDown.ContextMenuStrip = Me.EmptyContextMenu
        Me.OpacityUpDown.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.OpacityUpDown.Location = New System.Drawing.Point(140, 25)
        Me.OpacityUpDown.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.OpacityUpDown.Name = "nudOpacity"
        Me.OpacityUpDown.Size = New System.Drawing.Size(50, 19)
        Me.OpacityUpDown.TabIndex = 5
        Me.OpacityUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OpacityUpDown.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'EmptyContextMenu
        '
        Me.EmptyContextMenu.Name = "cmsNull"
        Me.EmptyContextMenu.Size = New System.Drawing.Size(61, 4)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(757, 399)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "取得フィードの概観"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.NoLinkSampleLabel)
        Me.GroupBox5.Controls.Add(Me.NoLinkTextFontButton)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.NoLinkTextColorButton)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Location = New System.Drawing.Point(512, 30)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(231, 355)
        Me.GroupBox5.TabIndex = 10
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "取得なし・失敗時の表示"
        '
        'NoLinkSampleLabel
        '
        Me.NoLinkSampleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NoLinkSampleLabel.Location = New System.Drawing.Point(15, 279)
        Me.NoLinkSampleLabel.Name = "lblViewNoLinkText"
        Me.NoLinkSampleLabel.Size = New System.Drawing.Size(205, 63)
        Me.NoLinkSampleLabel.TabIndex = 14
        Me.NoLinkSampleLabel.Text = "サンプル表示"
        Me.NoLinkSampleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NoLinkTextFontButton
        '
        Me.NoLinkTextFontButton.Location = New System.Drawing.Point(61, 145)
        Me.NoLinkTextFontButton.Name = "btnNoLinkTextFont"
        Me.NoLinkTextFontButton.Size = New System.Drawing.Size(162, 20)
        Me.NoLinkTextFontButton.TabIndex = 5
        Me.NoLinkTextFontButton.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(16, 149)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 12)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "フォント"
        '
        'NoLinkTextColorButton
        '
        Me.NoLinkTextColorButton.Location = New System.Drawing.Point(90, 28)
        Me.NoLinkTextColorButton.Name = "btnNoLinkTextColor"
        Me.NoLinkTextColorButton.Size = New System.Drawing.Size(20, 16)
        Me.NoLinkTextColorButton.TabIndex = 2
        Me.NoLinkTextColorButton.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 12)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "文字色：常時"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LinkSampleLabel)
        Me.GroupBox4.Controls.Add(Me.BoldLinkSampleLabel)
        Me.GroupBox4.Controls.Add(Me.GroupBox7)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Controls.Add(Me.LinkTextFontButton)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.LinkTextColorHoverButton)
        Me.GroupBox4.Controls.Add(Me.LinkTextColorButton)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Location = New System.Drawing.Point(264, 30)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(232, 355)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "取得アイテム"
        '
        'LinkSampleLabel
        '
        Me.LinkSampleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LinkSampleLabel.Location = New System.Drawing.Point(18, 279)
        Me.LinkSampleLabel.Name = "lblViewLinkText"
        Me.LinkSampleLabel.Size = New System.Drawing.Size(202, 27)
        Me.LinkSampleLabel.TabIndex = 14
        Me.LinkSampleLabel.Text = "サンプル表示"
        Me.LinkSampleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BoldLinkSampleLabel
        '
        Me.BoldLinkSampleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BoldLinkSampleLabel.Location = New System.Drawing.Point(18, 316)
        Me.BoldLinkSampleLabel.Name = "lblViewLinkTextBold"
        Me.BoldLinkSampleLabel.Size = New System.Drawing.Size(202, 26)
        Me.BoldLinkSampleLabel.TabIndex = 14
        Me.BoldLinkSampleLabel.Text = "サンプル表示"
        Me.BoldLinkSampleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.FeedBottomMarginUpDown)
        Me.GroupBox7.Controls.Add(Me.Label19)
        Me.GroupBox7.Controls.Add(Me.Label21)
        Me.GroupBox7.Controls.Add(Me.FeedBottomMarginByWrapUpDown)
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Location = New System.Drawing.Point(18, 182)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(208, 79)
        Me.GroupBox7.TabIndex = 16
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "上下の余白"
        '
        'FeedBottomMarginUpDown
        '
        Me.FeedBottomMarginUpDown.ContextMenuStrip = Me.EmptyContextMenu
        Me.FeedBottomMarginUpDown.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.FeedBottomMarginUpDown.Location = New System.Drawing.Point(101, 28)
        Me.FeedBottomMarginUpDown.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FeedBottomMarginUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.FeedBottomMarginUpDown.Name = "nudFeedBottomMargin"
        Me.FeedBottomMarginUpDown.Size = New System.Drawing.Size(50, 19)
        Me.FeedBottomMarginUpDown.TabIndex = 5
        Me.FeedBottomMarginUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FeedBottomMarginUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(157, 30)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 12)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "pixel"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(157, 55)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(29, 12)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "pixel"
        '
        'FeedBottomMarginByWrapUpDown
        '
        Me.FeedBottomMarginByWrapUpDown.ContextMenuStrip = Me.EmptyContextMenu
        Me.FeedBottomMarginByWrapUpDown.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.FeedBottomMarginByWrapUpDown.Location = New System.Drawing.Point(101, 53)
        Me.FeedBottomMarginByWrapUpDown.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FeedBottomMarginByWrapUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.FeedBottomMarginByWrapUpDown.Name = "nudFeedBottomMarginByWardrap"
        Me.FeedBottomMarginByWrapUpDown.Size = New System.Drawing.Size(50, 19)
        Me.FeedBottomMarginByWrapUpDown.TabIndex = 5
        Me.FeedBottomMarginByWrapUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FeedBottomMarginByWrapUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(9, 55)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(86, 12)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "折り返しありの時"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(9, 30)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(87, 12)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "折り返しなしの時"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.LinkTextBoldColorHoverButton)
        Me.GroupBox6.Controls.Add(Me.LinkTextBoldColorButton)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.LinkTextBoldBackHoverButton)
        Me.GroupBox6.Controls.Add(Me.LinkTextBoldBackColorButton)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Location = New System.Drawing.Point(15, 60)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(208, 70)
        Me.GroupBox6.TabIndex = 13
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "強調文字列が含まれる場合"
        '
        'LinkTextBoldColorHoverButton
        '
        Me.LinkTextBoldColorHoverButton.Location = New System.Drawing.Point(182, 24)
        Me.LinkTextBoldColorHoverButton.Name = "btnLinkTextBoldColorHover"
        Me.LinkTextBoldColorHoverButton.Size = New System.Drawing.Size(20, 16)
        Me.LinkTextBoldColorHoverButton.TabIndex = 14
        Me.LinkTextBoldColorHoverButton.UseVisualStyleBackColor = True
        '
        'LinkTextBoldColorButton
        '
        Me.LinkTextBoldColorButton.Location = New System.Drawing.Point(92, 24)
        Me.LinkTextBoldColorButton.Name = "btnLinkTextBoldColor"
        Me.LinkTextBoldColorButton.Size = New System.Drawing.Size(20, 16)
        Me.LinkTextBoldColorButton.TabIndex = 13
        Me.LinkTextBoldColorButton.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 12)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "文字色：通常時"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 12)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "背景色：通常時"
        '
        'LinkTextBoldBackHoverButton
        '
        Me.LinkTextBoldBackHoverButton.Location = New System.Drawing.Point(182, 48)
        Me.LinkTextBoldBackHoverButton.Name = "btnLinkTextBoldBackColorHover"
        Me.LinkTextBoldBackHoverButton.Size = New System.Drawing.Size(20, 16)
        Me.LinkTextBoldBackHoverButton.TabIndex = 6
        Me.LinkTextBoldBackHoverButton.UseVisualStyleBackColor = True
        '
        'LinkTextBoldBackColorButton
        '
        Me.LinkTextBoldBackColorButton.Location = New System.Drawing.Point(92, 48)
        Me.LinkTextBoldBackColorButton.Name = "btnLinkTextBoldBackColor"
        Me.LinkTextBoldBackColorButton.Size = New System.Drawing.Size(20, 16)
        Me.LinkTextBoldBackColorButton.TabIndex = 6
        Me.LinkTextBoldBackColorButton.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(125, 52)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(57, 12)
        Me.Label27.TabIndex = 11
        Me.Label27.Text = "ホーバー時"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(125, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 12)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "ホーバー時"
        '
        'LinkTextFontButton
        '
        Me.LinkTextFontButton.Location = New System.Drawing.Point(58, 145)
        Me.LinkTextFontButton.Name = "btnLinkTextFont"
        Me.LinkTextFontButton.Size = New System.Drawing.Size(165, 20)
        Me.LinkTextFontButton.TabIndex = 9
        Me.LinkTextFontButton.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 149)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(38, 12)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "フォント"
        '
        'LinkTextColorHoverButton
        '
        Me.LinkTextColorHoverButton.Location = New System.Drawing.Point(197, 28)
        Me.LinkTextColorHoverButton.Name = "btnLinkTextColorHover"
        Me.LinkTextColorHoverButton.Size = New System.Drawing.Size(20, 16)
        Me.LinkTextColorHoverButton.TabIndex = 5
        Me.LinkTextColorHoverButton.UseVisualStyleBackColor = True
        '
        'LinkTextColorButton
        '
        Me.LinkTextColorButton.Location = New System.Drawing.Point(105, 28)
        Me.LinkTextColorButton.Name = "btnLinkTextColor"
        Me.LinkTextColorButton.Size = New System.Drawing.Size(20, 16)
        Me.LinkTextColorButton.TabIndex = 4
        Me.LinkTextColorButton.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(136, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 12)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "ホーバー時"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "文字色：通常時"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TitleTextFontButton)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.TitleTextColorHoverButton)
        Me.GroupBox3.Controls.Add(Me.TitleSampleLabel)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.TitleTextColorButton)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.TitleBottomMarginUpDown)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Location = New System.Drawing.Point(17, 30)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(232, 355)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "タイトル文字列"
        '
        'TitleTextFontButton
        '
        Me.TitleTextFontButton.Location = New System.Drawing.Point(61, 145)
        Me.TitleTextFontButton.Name = "btnTitleTextFont"
        Me.TitleTextFontButton.Size = New System.Drawing.Size(162, 20)
        Me.TitleTextFontButton.TabIndex = 15
        Me.TitleTextFontButton.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(17, 149)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(38, 12)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "フォント"
        '
        'TitleTextColorHoverButton
        '
        Me.TitleTextColorHoverButton.Location = New System.Drawing.Point(196, 28)
        Me.TitleTextColorHoverButton.Name = "btnTitleTextColorHover"
        Me.TitleTextColorHoverButton.Size = New System.Drawing.Size(20, 16)
        Me.TitleTextColorHoverButton.TabIndex = 11
        Me.TitleTextColorHoverButton.UseVisualStyleBackColor = True
        '
        'TitleSampleLabel
        '
        Me.TitleSampleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TitleSampleLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TitleSampleLabel.Location = New System.Drawing.Point(19, 279)
        Me.TitleSampleLabel.Name = "lblViewTitle"
        Me.TitleSampleLabel.Size = New System.Drawing.Size(204, 63)
        Me.TitleSampleLabel.TabIndex = 14
        Me.TitleSampleLabel.Text = "サンプル表示"
        Me.TitleSampleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(136, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 12)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "ホーバー時"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 12)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "文字色：通常時"
        '
        'TitleTextColorButton
        '
        Me.TitleTextColorButton.Location = New System.Drawing.Point(101, 28)
        Me.TitleTextColorButton.Name = "btnTitleTextColor"
        Me.TitleTextColorButton.Size = New System.Drawing.Size(20, 16)
        Me.TitleTextColorButton.TabIndex = 8
        Me.TitleTextColorButton.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(17, 184)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(63, 12)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "上下の余白"
        '
        'TitleBottomMarginUpDown
        '
        Me.TitleBottomMarginUpDown.ContextMenuStrip = Me.EmptyContextMenu
        Me.TitleBottomMarginUpDown.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TitleBottomMarginUpDown.Location = New System.Drawing.Point(138, 182)
        Me.TitleBottomMarginUpDown.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.TitleBottomMarginUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.TitleBottomMarginUpDown.Name = "nudTitleBottomMargin"
        Me.TitleBottomMarginUpDown.Size = New System.Drawing.Size(50, 19)
        Me.TitleBottomMarginUpDown.TabIndex = 5
        Me.TitleBottomMarginUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TitleBottomMarginUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(194, 184)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(29, 12)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "pixel"
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(0, 553)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(75, 23)
        Me.btnReset.TabIndex = 11
        Me.btnReset.Text = "リセット"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'ShowTipCheckBox
        '
        Me.ShowTipCheckBox.AutoSize = True
        Me.ShowTipCheckBox.Location = New System.Drawing.Point(6, 3)
        Me.ShowTipCheckBox.Name = "chkShowTipString"
        Me.ShowTipCheckBox.Size = New System.Drawing.Size(308, 16)
        Me.ShowTipCheckBox.TabIndex = 12
        Me.ShowTipCheckBox.Text = "マウスホーバー時に取得日時やURLをツールチップで表示する"
        Me.ShowTipCheckBox.UseVisualStyleBackColor = True
        '
        'SimultaneousCountLabel
        '
        Me.SimultaneousCountLabel.AutoSize = True
        Me.SimultaneousCountLabel.Location = New System.Drawing.Point(7, 32)
        Me.SimultaneousCountLabel.Name = "Label28"
        Me.SimultaneousCountLabel.Size = New System.Drawing.Size(145, 12)
        Me.SimultaneousCountLabel.TabIndex = 13
        Me.SimultaneousCountLabel.Text = "サーバーに同時続する最大数"
        '
        'SimultaneousCountUpDown
        '
        Me.SimultaneousCountUpDown.ContextMenuStrip = Me.EmptyContextMenu
        Me.SimultaneousCountUpDown.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SimultaneousCountUpDown.Location = New System.Drawing.Point(167, 30)
        Me.SimultaneousCountUpDown.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.SimultaneousCountUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SimultaneousCountUpDown.Name = "nudSimultaneousCount"
        Me.SimultaneousCountUpDown.Size = New System.Drawing.Size(50, 19)
        Me.SimultaneousCountUpDown.TabIndex = 5
        Me.SimultaneousCountUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SimultaneousCountUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(223, 32)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(17, 12)
        Me.Label29.TabIndex = 6
        Me.Label29.Text = "件"
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(858, 553)
        Me.ApplyButton.Name = "btnApply"
        Me.ApplyButton.Size = New System.Drawing.Size(72, 23)
        Me.ApplyButton.TabIndex = 14
        Me.ApplyButton.Text = "適用"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'GeneralPanel
        '
        Me.GeneralPanel.Controls.Add(Me.GroupBox1)
        Me.GeneralPanel.Controls.Add(Me.GroupBox2)
        Me.GeneralPanel.Location = New System.Drawing.Point(159, 12)
        Me.GeneralPanel.Name = "pne0"
        Me.GeneralPanel.Size = New System.Drawing.Size(771, 527)
        Me.GeneralPanel.TabIndex = 16
        '
        'FeedPanel
        '
        Me.FeedPanel.Controls.Add(Me.ShowTipCheckBox)
        Me.FeedPanel.Controls.Add(Me.Label29)
        Me.FeedPanel.Controls.Add(Me.SimultaneousCountUpDown)
        Me.FeedPanel.Controls.Add(Me.SimultaneousCountLabel)
        Me.FeedPanel.Location = New System.Drawing.Point(241, 543)
        Me.FeedPanel.Name = "pne1"
        Me.FeedPanel.Size = New System.Drawing.Size(365, 57)
        Me.FeedPanel.TabIndex = 17
        '
        'OptionsList
        '
        Me.OptionsList.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.OptionsList.FullRowSelect = True
        Me.OptionsList.HideSelection = False
        Me.OptionsList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6})
        Me.OptionsList.LabelWrap = False
        Me.OptionsList.Location = New System.Drawing.Point(0, 12)
        Me.OptionsList.MultiSelect = False
        Me.OptionsList.Name = "lstList"
        Me.OptionsList.Size = New System.Drawing.Size(153, 515)
        Me.OptionsList.TabIndex = 22
        Me.OptionsList.UseCompatibleStateImageBehavior = False
        Me.OptionsList.View = System.Windows.Forms.View.List
        '
        'ThumbnailPanel
        '
        Me.ThumbnailPanel.Controls.Add(Me.Label30)
        Me.ThumbnailPanel.Controls.Add(Me.ThumbnailPercentLabel)
        Me.ThumbnailPanel.Controls.Add(Me.ThumbnailUpdateUpDown)
        Me.ThumbnailPanel.Location = New System.Drawing.Point(240, 610)
        Me.ThumbnailPanel.Name = "pne2"
        Me.ThumbnailPanel.Size = New System.Drawing.Size(163, 31)
        Me.ThumbnailPanel.TabIndex = 23
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(3, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(53, 12)
        Me.Label30.TabIndex = 18
        Me.Label30.Text = "更新間隔"
        '
        'ThumbnailPercentLabel
        '
        Me.ThumbnailPercentLabel.AutoSize = True
        Me.ThumbnailPercentLabel.Location = New System.Drawing.Point(136, 7)
        Me.ThumbnailPercentLabel.Name = "Label31"
        Me.ThumbnailPercentLabel.Size = New System.Drawing.Size(11, 12)
        Me.ThumbnailPercentLabel.TabIndex = 17
        Me.ThumbnailPercentLabel.Text = "%"
        '
        'ThumbnailUpdateUpDown
        '
        Me.ThumbnailUpdateUpDown.ContextMenuStrip = Me.EmptyContextMenu
        Me.ThumbnailUpdateUpDown.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ThumbnailUpdateUpDown.Location = New System.Drawing.Point(73, 5)
        Me.ThumbnailUpdateUpDown.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.ThumbnailUpdateUpDown.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ThumbnailUpdateUpDown.Name = "nudThumbnailUpdateTime"
        Me.ThumbnailUpdateUpDown.Size = New System.Drawing.Size(57, 19)
        Me.ThumbnailUpdateUpDown.TabIndex = 16
        Me.ThumbnailUpdateUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ThumbnailUpdateUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'NotificationPanel
        '
        Me.NotificationPanel.Controls.Add(Me.StartupCheckBox)
        Me.NotificationPanel.Controls.Add(Me.StartupNoteLabel)
        Me.NotificationPanel.Location = New System.Drawing.Point(241, 657)
        Me.NotificationPanel.Name = "pne3"
        Me.NotificationPanel.Size = New System.Drawing.Size(341, 48)
        Me.NotificationPanel.TabIndex = 24
        '
        'StartupCheckBox
        '
        Me.StartupCheckBox.AutoSize = True
        Me.StartupCheckBox.Checked = True
        Me.StartupCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StartupCheckBox.Enabled = False
        Me.StartupCheckBox.Location = New System.Drawing.Point(7, 4)
        Me.StartupCheckBox.Name = "CheckBox1"
        Me.StartupCheckBox.Size = New System.Drawing.Size(198, 16)
        Me.StartupCheckBox.TabIndex = 1
        Me.StartupCheckBox.Text = "起動時に最新版の有無をチェックする"
        Me.StartupCheckBox.UseVisualStyleBackColor = True
        '
        'StartupNoteLabel
        '
        Me.StartupNoteLabel.AutoSize = True
        Me.StartupNoteLabel.BackColor = System.Drawing.SystemColors.Control
        Me.StartupNoteLabel.ForeColor = System.Drawing.Color.Gray
        Me.StartupNoteLabel.Location = New System.Drawing.Point(24, 29)
        Me.StartupNoteLabel.Name = "Label32"
        Me.StartupNoteLabel.Size = New System.Drawing.Size(231, 12)
        Me.StartupNoteLabel.TabIndex = 0
        Me.StartupNoteLabel.Text = "お知らせを取得する関係上、常にチェックされます"
        '
        'OptionsForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(937, 585)
        Me.Controls.Add(Me.OptionsList)
        Me.Controls.Add(Me.GeneralPanel)
        Me.Controls.Add(Me.NotificationPanel)
        Me.Controls.Add(Me.FeedPanel)
        Me.Controls.Add(Me.ThumbnailPanel)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "d_Option"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "環境設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ScrollGroupBox.ResumeLayout(False)
        Me.ScrollGroupBox.PerformLayout()
        CType(Me.OpacityUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.FeedBottomMarginUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FeedBottomMarginByWrapUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.TitleBottomMarginUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimultaneousCountUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GeneralPanel.ResumeLayout(False)
        Me.FeedPanel.ResumeLayout(False)
        Me.FeedPanel.PerformLayout()
        Me.ThumbnailPanel.ResumeLayout(False)
        Me.ThumbnailPanel.PerformLayout()
        CType(Me.ThumbnailUpdateUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NotificationPanel.ResumeLayout(False)
        Me.NotificationPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ManualSizeRadio As RadioButton
    Friend WithEvents AutoSizeRadio As RadioButton
    Friend WithEvents BorderColorButton As Button
    Friend WithEvents OpacityUnitLabel As Label
    Friend WithEvents OpacityUpDown As NumericUpDown
    Friend WithEvents ColorPicker As ColorDialog
    Friend WithEvents BackColorButton As Button
    Friend WithEvents TitleTextColorHoverButton As Button
    Friend WithEvents TitleTextColorButton As Button
    Friend WithEvents NoLinkTextColorButton As Button
    Friend WithEvents LinkTextBoldBackColorButton As Button
    Friend WithEvents LinkTextColorHoverButton As Button
    Friend WithEvents LinkTextColorButton As Button
    Friend WithEvents FontPicker As FontDialog
    Friend WithEvents LinkTextFontButton As Button
    Friend WithEvents TitleTextFontButton As Button
    Friend WithEvents NoLinkTextFontButton As Button
    Friend WithEvents TooltipHelper As ToolTip
    Friend WithEvents LinkTextBoldColorHoverButton As Button
    Friend WithEvents LinkTextBoldColorButton As Button
    Friend WithEvents FeedBottomMarginByWrapUpDown As NumericUpDown
    Friend WithEvents FeedBottomMarginUpDown As NumericUpDown
    Friend WithEvents TitleBottomMarginUpDown As NumericUpDown
    Friend WithEvents ScrollBackColorButton As Button
    Friend WithEvents ScrollBarColorButton As Button
    Friend WithEvents ShowTipCheckBox As CheckBox
    Private WithEvents btnCancel As Button
    Private WithEvents btnOK As Button
    Private WithEvents GroupBox1 As GroupBox
    Private WithEvents Label2 As Label
    Private WithEvents Label4 As Label
    Private WithEvents Label3 As Label
    Private WithEvents GroupBox2 As GroupBox
    Private WithEvents Label6 As Label
    Private WithEvents GroupBox4 As GroupBox
    Private WithEvents GroupBox3 As GroupBox
    Private WithEvents Label8 As Label
    Private WithEvents Label7 As Label
    Private WithEvents GroupBox5 As GroupBox
    Private WithEvents Label13 As Label
    Private WithEvents Label10 As Label
    Private WithEvents Label5 As Label
    Private WithEvents btnReset As Button
    Private WithEvents Label17 As Label
    Private WithEvents Label18 As Label
    Private WithEvents Label16 As Label
    Private WithEvents Label14 As Label
    Private WithEvents Label12 As Label
    Private WithEvents Label9 As Label
    Private WithEvents GroupBox6 As GroupBox
    Private WithEvents Label22 As Label
    Private WithEvents Label20 As Label
    Private WithEvents Label21 As Label
    Private WithEvents Label19 As Label
    Private WithEvents GroupBox7 As GroupBox
    Private WithEvents Label23 As Label
    Private WithEvents Label24 As Label
    Private WithEvents Label15 As Label
    Private WithEvents Label11 As Label
    Friend WithEvents TitleSampleLabel As Label
    Friend WithEvents NoLinkSampleLabel As Label
    Friend WithEvents BoldLinkSampleLabel As Label
    Friend WithEvents LinkSampleLabel As Label
    Friend WithEvents ScrollGroupBox As GroupBox
    Private WithEvents Label25 As Label
    Friend WithEvents ScrollBarHoverButton As Button
    Private WithEvents Label26 As Label
    Friend WithEvents ScrollBackHoverButton As Button
    Friend WithEvents LinkTextBoldBackHoverButton As Button
    Private WithEvents Label27 As Label
    Friend WithEvents SimultaneousCountLabel As Label
    Friend WithEvents SimultaneousCountUpDown As NumericUpDown
    Private WithEvents Label29 As Label
    Friend WithEvents EmptyContextMenu As ContextMenuStrip
    Friend WithEvents ApplyButton As Button
    Friend WithEvents OptionsList As ListView
    Friend WithEvents GeneralPanel As Panel
    Friend WithEvents FeedPanel As Panel
    Friend WithEvents ThumbnailPanel As Panel
    Friend WithEvents NotificationPanel As Panel
    Private WithEvents Label30 As Label
    Friend WithEvents ThumbnailPercentLabel As Label
    Friend WithEvents ThumbnailUpdateUpDown As NumericUpDown
    Friend WithEvents StartupCheckBox As CheckBox
    Friend WithEvents StartupNoteLabel As Label
End Class
