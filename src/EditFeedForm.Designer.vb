<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditFeedForm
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
        Me.WordWrapCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExcludeStringBox = New System.Windows.Forms.TextBox()
        Me.CopyPasteMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator = New System.Windows.Forms.ToolStripSeparator()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BoldStringBox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MaxCountComboBox = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.UrlBox = New System.Windows.Forms.TextBox()
        Me.cmsUrl = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyUrlMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenUrlMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.IntervalComboBox = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TitleBox = New System.Windows.Forms.TextBox()
        Me.FixedTitleRadio = New System.Windows.Forms.RadioButton()
        Me.AutoTitleRadio = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.RandomParamCheck = New System.Windows.Forms.CheckBox()
        Me.UrlNoticeLabel = New System.Windows.Forms.Label()
        Me.AsteriskLabel = New System.Windows.Forms.Label()
        Me.OnlyBoldCheck = New System.Windows.Forms.CheckBox()
        Me.NormalFormatCheck = New System.Windows.Forms.CheckBox()
        Me.CopyPasteMenu.SuspendLayout()
        Me.cmsUrl.SuspendLayout()
        Me.SuspendLayout()
        '
        'WordWrapCheckBox
        '
        Me.WordWrapCheckBox.AutoSize = True
        Me.WordWrapCheckBox.Location = New System.Drawing.Point(11, 496)
        Me.WordWrapCheckBox.Name = "chkWardrap"
        Me.WordWrapCheckBox.Size = New System.Drawing.Size(207, 16)
        Me.WordWrapCheckBox.TabIndex = 48
        Me.WordWrapCheckBox.Text = "文字列が長い時は折り返して表示する"
        Me.WordWrapCheckBox.UseVisualStyleBackColor = True
        '
        'ExcludeStringBox
        '
        Me.ExcludeStringBox.ContextMenuStrip = Me.CopyPasteMenu
        Me.ExcludeStringBox.Location = New System.Drawing.Point(95, 365)
        Me.ExcludeStringBox.Multiline = True
        Me.ExcludeStringBox.Name = "txtHideString"
        Me.ExcludeStringBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ExcludeStringBox.Size = New System.Drawing.Size(284, 125)
        Me.ExcludeStringBox.TabIndex = 47
        '
        'CopyPasteMenu
        '
        Me.CopyPasteMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyMenuItem, Me.CutMenuItem, Me.Separator, Me.PasteMenuItem})
        Me.CopyPasteMenu.Name = "cmsCopyPaste"
        Me.CopyPasteMenu.Size = New System.Drawing.Size(143, 76)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "cmsCopyPaste_Copy"
        Me.CopyMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.CopyMenuItem.Text = "コピー(&C)"
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = "cmsCopyPaste_Cut"
        Me.CutMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.CutMenuItem.Text = "切り取り(&X)"
        '
        'Separator
        '
        Me.Separator.Name = "ToolStripSeparator1"
        Me.Separator.Size = New System.Drawing.Size(139, 6)
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = "cmsCopyPaste_Paste"
        Me.PasteMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.PasteMenuItem.Text = "貼り付け(&P)"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 368)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "除外文字列"
        '
        'BoldStringBox
        '
        Me.BoldStringBox.ContextMenuStrip = Me.CopyPasteMenu
        Me.BoldStringBox.Location = New System.Drawing.Point(97, 201)
        Me.BoldStringBox.Multiline = True
        Me.BoldStringBox.Name = "txtBoldString"
        Me.BoldStringBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.BoldStringBox.Size = New System.Drawing.Size(284, 115)
        Me.BoldStringBox.TabIndex = 45
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 204)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "強調文字列"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(163, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "件"
        '
        'MaxCountComboBox
        '
        Me.MaxCountComboBox.AutoCompleteCustomSource.AddRange(New String() {"1", "5", "10", "25", "50", "100"})
        Me.MaxCountComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MaxCountComboBox.FormattingEnabled = True
        Me.MaxCountComboBox.Items.AddRange(New Object() {"1", "5", "10", "25", "50", "100"})
        Me.MaxCountComboBox.Location = New System.Drawing.Point(97, 165)
        Me.MaxCountComboBox.Name = "cboMaxCount"
        Me.MaxCountComboBox.Size = New System.Drawing.Size(59, 20)
        Me.MaxCountComboBox.TabIndex = 42
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = "最大取得件数"
        '
        'UrlBox
        '
        Me.UrlBox.ContextMenuStrip = Me.cmsUrl
        Me.UrlBox.Location = New System.Drawing.Point(72, 12)
        Me.UrlBox.Name = "txtUrl"
        Me.UrlBox.ReadOnly = True
        Me.UrlBox.Size = New System.Drawing.Size(313, 19)
        Me.UrlBox.TabIndex = 37
        '
        'cmsUrl
        '
        Me.cmsUrl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyUrlMenuItem, Me.OpenUrlMenuItem})
        Me.cmsUrl.Name = "cntUrl"
        Me.cmsUrl.Size = New System.Drawing.Size(216, 48)
        '
        'CopyUrlMenuItem
        '
        Me.CopyUrlMenuItem.Name = "cmsUrl_Copy"
        Me.CopyUrlMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.CopyUrlMenuItem.Text = "URLをコピー(&C)"
        '
        'OpenUrlMenuItem
        '
        Me.OpenUrlMenuItem.Name = "cmsUrl_Open"
        Me.OpenUrlMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.OpenUrlMenuItem.Text = "URLをブラウザで開く(&O)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 12)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "URL"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(163, 142)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "分"
        '
        'IntervalComboBox
        '
        Me.IntervalComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IntervalComboBox.FormattingEnabled = True
        Me.IntervalComboBox.Items.AddRange(New Object() {"5", "10", "15", "20", "30", "60", "120", "180", "360", "720", "1440"})
        Me.IntervalComboBox.Location = New System.Drawing.Point(97, 139)
        Me.IntervalComboBox.Name = "cboTime"
        Me.IntervalComboBox.Size = New System.Drawing.Size(60, 20)
        Me.IntervalComboBox.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 142)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "更新間隔"
        '
        'TitleBox
        '
        Me.TitleBox.ContextMenuStrip = Me.CopyPasteMenu
        Me.TitleBox.Location = New System.Drawing.Point(165, 99)
        Me.TitleBox.Name = "txtTitle"
        Me.TitleBox.Size = New System.Drawing.Size(220, 19)
        Me.TitleBox.TabIndex = 32
        '
        'FixedTitleRadio
        '
        Me.FixedTitleRadio.AutoSize = True
        Me.FixedTitleRadio.Location = New System.Drawing.Point(97, 100)
        Me.FixedTitleRadio.Name = "rbnTitleFix"
        Me.FixedTitleRadio.Size = New System.Drawing.Size(47, 16)
        Me.FixedTitleRadio.TabIndex = 31
        Me.FixedTitleRadio.Text = "指定"
        Me.FixedTitleRadio.UseVisualStyleBackColor = True
        '
        'AutoTitleRadio
        '
        Me.AutoTitleRadio.AutoSize = True
        Me.AutoTitleRadio.Checked = True
        Me.AutoTitleRadio.Location = New System.Drawing.Point(97, 78)
        Me.AutoTitleRadio.Name = "rbnTitleAuto"
        Me.AutoTitleRadio.Size = New System.Drawing.Size(47, 16)
        Me.AutoTitleRadio.TabIndex = 30
        Me.AutoTitleRadio.TabStop = True
        Me.AutoTitleRadio.Text = "自動"
        Me.AutoTitleRadio.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 12)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "タイトル"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(306, 556)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 24)
        Me.btnCancel.TabIndex = 28
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(229, 556)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 27
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'RandomParamCheck
        '
        Me.RandomParamCheck.AutoSize = True
        Me.RandomParamCheck.Location = New System.Drawing.Point(11, 518)
        Me.RandomParamCheck.Name = "chkExParam"
        Me.RandomParamCheck.Size = New System.Drawing.Size(222, 16)
        Me.RandomParamCheck.TabIndex = 49
        Me.RandomParamCheck.Text = "URLに乱数を付与する（非キャッシュ目的）"
        Me.RandomParamCheck.UseVisualStyleBackColor = True
        '
        'UrlNoticeLabel
        '
        Me.UrlNoticeLabel.AutoSize = True
        Me.UrlNoticeLabel.ForeColor = System.Drawing.SystemColors.GrayText
        Me.UrlNoticeLabel.Location = New System.Drawing.Point(93, 34)
        Me.UrlNoticeLabel.Name = "Label5"
        Me.UrlNoticeLabel.Size = New System.Drawing.Size(283, 24)
        Me.UrlNoticeLabel.TabIndex = 50
        Me.UrlNoticeLabel.Text = "ここでURLの変更はできません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "違うURLを指定したい場合は、新たに追加し直してください。"
        '
        'AsteriskLabel
        '
        Me.AsteriskLabel.AutoSize = True
        Me.AsteriskLabel.ForeColor = System.Drawing.SystemColors.GrayText
        Me.AsteriskLabel.Location = New System.Drawing.Point(70, 34)
        Me.AsteriskLabel.Name = "Label10"
        Me.AsteriskLabel.Size = New System.Drawing.Size(17, 12)
        Me.AsteriskLabel.TabIndex = 50
        Me.AsteriskLabel.Text = "※"
        '
        'OnlyBoldCheck
        '
        Me.OnlyBoldCheck.AutoSize = True
        Me.OnlyBoldCheck.Location = New System.Drawing.Point(97, 322)
        Me.OnlyBoldCheck.Name = "chkOnlyBold"
        Me.OnlyBoldCheck.Size = New System.Drawing.Size(240, 16)
        Me.OnlyBoldCheck.TabIndex = 51
        Me.OnlyBoldCheck.Text = "強調文字列が含まれるフィードだけを表示する"
        Me.OnlyBoldCheck.UseVisualStyleBackColor = True
        '
        'NormalFormatCheck
        '
        Me.NormalFormatCheck.AutoSize = True
        Me.NormalFormatCheck.Location = New System.Drawing.Point(116, 343)
        Me.NormalFormatCheck.Name = "chkOnlyBoldFormatIsNormal"
        Me.NormalFormatCheck.Size = New System.Drawing.Size(247, 16)
        Me.NormalFormatCheck.TabIndex = 52
        Me.NormalFormatCheck.Text = "この場合の表示書式は、通常状態と同じにする"
        Me.NormalFormatCheck.UseVisualStyleBackColor = True
        '
        'EditFeedForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(402, 596)
        Me.Controls.Add(Me.AsteriskLabel)
        Me.Controls.Add(Me.UrlNoticeLabel)
        Me.Controls.Add(Me.NormalFormatCheck)
        Me.Controls.Add(Me.OnlyBoldCheck)
        Me.Controls.Add(Me.UrlBox)
        Me.Controls.Add(Me.BoldStringBox)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ExcludeStringBox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.MaxCountComboBox)
        Me.Controls.Add(Me.RandomParamCheck)
        Me.Controls.Add(Me.WordWrapCheckBox)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TitleBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.IntervalComboBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.FixedTitleRadio)
        Me.Controls.Add(Me.AutoTitleRadio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "d_EditFeed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "取得条件の設定"
        Me.CopyPasteMenu.ResumeLayout(False)
        Me.cmsUrl.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WordWrapCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExcludeStringBox As System.Windows.Forms.TextBox
    Friend WithEvents BoldStringBox As System.Windows.Forms.TextBox
    Friend WithEvents MaxCountComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UrlBox As System.Windows.Forms.TextBox
    Friend WithEvents IntervalComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TitleBox As System.Windows.Forms.TextBox
    Friend WithEvents FixedTitleRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AutoTitleRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RandomParamCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CopyUrlMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenUrlMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents cmsUrl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UrlNoticeLabel As System.Windows.Forms.Label
    Friend WithEvents AsteriskLabel As System.Windows.Forms.Label
    Friend WithEvents OnlyBoldCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NormalFormatCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CopyPasteMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
