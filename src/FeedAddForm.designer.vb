<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FeedAddForm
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
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.RbnTitleAuto = New System.Windows.Forms.RadioButton
		Me.RbnTitleFix = New System.Windows.Forms.RadioButton
		Me.TxtTitle = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.CboTime = New System.Windows.Forms.ComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.TxtUrl = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.CboList = New System.Windows.Forms.ComboBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.CboMaxCount = New System.Windows.Forms.ComboBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.TxtBoldString = New System.Windows.Forms.TextBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.TxtHideString = New System.Windows.Forms.TextBox
		Me.ChkWardrap = New System.Windows.Forms.CheckBox
		Me.ChkExParam = New System.Windows.Forms.CheckBox
		Me.ChkOnlyBoldFormatIsNormal = New System.Windows.Forms.CheckBox
		Me.ChkOnlyBold = New System.Windows.Forms.CheckBox
		Me.CmsCopyPaste = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.CmsCopyPasteCopy = New System.Windows.Forms.ToolStripMenuItem
		Me.CmsCopyPastePaste = New System.Windows.Forms.ToolStripMenuItem
		Me.CmsCopyPasteCut = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.CmsCopyPaste.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnOK
		'
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Location = New System.Drawing.Point(230, 344)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(72, 24)
		Me.btnOK.TabIndex = 5
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(307, 344)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(79, 24)
		Me.btnCancel.TabIndex = 6
		Me.btnCancel.Text = "キャンセル"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(12, 66)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(40, 12)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "タイトル"
		'
		'RbnTitleAuto
		'
		Me.RbnTitleAuto.AutoSize = True
		Me.RbnTitleAuto.Checked = True
		Me.RbnTitleAuto.Location = New System.Drawing.Point(98, 63)
		Me.RbnTitleAuto.Name = "rbnTitleAuto"
		Me.RbnTitleAuto.Size = New System.Drawing.Size(47, 16)
		Me.RbnTitleAuto.TabIndex = 8
		Me.RbnTitleAuto.TabStop = True
		Me.RbnTitleAuto.Text = "自動"
		Me.RbnTitleAuto.UseVisualStyleBackColor = True
		'
		'RbnTitleFix
		'
		Me.RbnTitleFix.AutoSize = True
		Me.RbnTitleFix.Location = New System.Drawing.Point(98, 85)
		Me.RbnTitleFix.Name = "rbnTitleFix"
		Me.RbnTitleFix.Size = New System.Drawing.Size(47, 16)
		Me.RbnTitleFix.TabIndex = 9
		Me.RbnTitleFix.Text = "指定"
		Me.RbnTitleFix.UseVisualStyleBackColor = True
		'
		'TxtTitle
		'
		Me.TxtTitle.ContextMenuStrip = Me.CmsCopyPaste
		Me.TxtTitle.Location = New System.Drawing.Point(166, 84)
		Me.TxtTitle.Name = "txtTitle"
		Me.TxtTitle.Size = New System.Drawing.Size(220, 19)
		Me.TxtTitle.TabIndex = 10
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(12, 127)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(53, 12)
		Me.Label2.TabIndex = 11
		Me.Label2.Text = "更新間隔"
		'
		'CboTime
		'
		Me.CboTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CboTime.FormattingEnabled = True
		Me.CboTime.Items.AddRange(New Object() {"5", "10", "15", "20", "30", "60", "120", "180", "360", "720", "1440"})
		Me.CboTime.Location = New System.Drawing.Point(98, 124)
		Me.CboTime.Name = "cboTime"
		Me.CboTime.Size = New System.Drawing.Size(60, 20)
		Me.CboTime.TabIndex = 12
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(164, 127)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(17, 12)
		Me.Label3.TabIndex = 13
		Me.Label3.Text = "分"
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(12, 40)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(27, 12)
		Me.Label4.TabIndex = 14
		Me.Label4.Text = "URL"
		'
		'TxtUrl
		'
		Me.TxtUrl.ContextMenuStrip = Me.CmsCopyPaste
		Me.TxtUrl.Location = New System.Drawing.Point(74, 37)
		Me.TxtUrl.Name = "txtUrl"
		Me.TxtUrl.Size = New System.Drawing.Size(313, 19)
		Me.TxtUrl.TabIndex = 15
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(11, 15)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(39, 12)
		Me.Label5.TabIndex = 17
		Me.Label5.Text = "フィード"
		'
		'CboList
		'
		Me.CboList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CboList.FormattingEnabled = True
		Me.CboList.Location = New System.Drawing.Point(75, 13)
		Me.CboList.Name = "cboList"
		Me.CboList.Size = New System.Drawing.Size(311, 20)
		Me.CboList.TabIndex = 18
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(11, 153)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(77, 12)
		Me.Label6.TabIndex = 19
		Me.Label6.Text = "最大取得件数"
		'
		'CboMaxCount
		'
		Me.CboMaxCount.AutoCompleteCustomSource.AddRange(New String() {"1", "5", "10", "25", "50", "100"})
		Me.CboMaxCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CboMaxCount.FormattingEnabled = True
		Me.CboMaxCount.Items.AddRange(New Object() {"1", "5", "10", "25", "50", "100"})
		Me.CboMaxCount.Location = New System.Drawing.Point(98, 150)
		Me.CboMaxCount.Name = "cboMaxCount"
		Me.CboMaxCount.Size = New System.Drawing.Size(59, 20)
		Me.CboMaxCount.TabIndex = 20
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(164, 153)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(17, 12)
		Me.Label7.TabIndex = 21
		Me.Label7.Text = "件"
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(12, 189)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(65, 12)
		Me.Label8.TabIndex = 22
		Me.Label8.Text = "強調文字列"
		'
		'TxtBoldString
		'
		Me.TxtBoldString.ContextMenuStrip = Me.CmsCopyPaste
		Me.TxtBoldString.Location = New System.Drawing.Point(98, 186)
		Me.TxtBoldString.Name = "txtBoldString"
		Me.TxtBoldString.Size = New System.Drawing.Size(284, 19)
		Me.TxtBoldString.TabIndex = 23
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(12, 257)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(65, 12)
		Me.Label9.TabIndex = 24
		Me.Label9.Text = "除外文字列"
		'
		'TxtHideString
		'
		Me.TxtHideString.ContextMenuStrip = Me.CmsCopyPaste
		Me.TxtHideString.Location = New System.Drawing.Point(98, 254)
		Me.TxtHideString.Name = "txtHideString"
		Me.TxtHideString.Size = New System.Drawing.Size(284, 19)
		Me.TxtHideString.TabIndex = 25
		'
		'ChkWardrap
		'
		Me.ChkWardrap.AutoSize = True
		Me.ChkWardrap.Location = New System.Drawing.Point(12, 293)
		Me.ChkWardrap.Name = "chkWardrap"
		Me.ChkWardrap.Size = New System.Drawing.Size(207, 16)
		Me.ChkWardrap.TabIndex = 26
		Me.ChkWardrap.Text = "文字列が長い時は折り返して表示する"
		Me.ChkWardrap.UseVisualStyleBackColor = True
		'
		'ChkExParam
		'
		Me.ChkExParam.AutoSize = True
		Me.ChkExParam.Location = New System.Drawing.Point(12, 315)
		Me.ChkExParam.Name = "chkExParam"
		Me.ChkExParam.Size = New System.Drawing.Size(222, 16)
		Me.ChkExParam.TabIndex = 50
		Me.ChkExParam.Text = "URLに乱数を付与する（非キャッシュ目的）"
		Me.ChkExParam.UseVisualStyleBackColor = True
		'
		'ChkOnlyBoldFormatIsNormal
		'
		Me.ChkOnlyBoldFormatIsNormal.AutoSize = True
		Me.ChkOnlyBoldFormatIsNormal.Location = New System.Drawing.Point(117, 232)
		Me.ChkOnlyBoldFormatIsNormal.Name = "chkOnlyBoldFormatIsNormal"
		Me.ChkOnlyBoldFormatIsNormal.Size = New System.Drawing.Size(247, 16)
		Me.ChkOnlyBoldFormatIsNormal.TabIndex = 54
		Me.ChkOnlyBoldFormatIsNormal.Text = "この場合の表示書式は、通常状態と同じにする"
		Me.ChkOnlyBoldFormatIsNormal.UseVisualStyleBackColor = True
		'
		'ChkOnlyBold
		'
		Me.ChkOnlyBold.AutoSize = True
		Me.ChkOnlyBold.Location = New System.Drawing.Point(98, 211)
		Me.ChkOnlyBold.Name = "chkOnlyBold"
		Me.ChkOnlyBold.Size = New System.Drawing.Size(240, 16)
		Me.ChkOnlyBold.TabIndex = 53
		Me.ChkOnlyBold.Text = "強調文字列が含まれるフィードだけを表示する"
		Me.ChkOnlyBold.UseVisualStyleBackColor = True
		'
		'CmsCopyPaste
		'
		Me.CmsCopyPaste.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmsCopyPasteCopy, Me.CmsCopyPasteCut, Me.ToolStripSeparator1, Me.CmsCopyPastePaste})
		Me.CmsCopyPaste.Name = "cmsCopyPaste"
		Me.CmsCopyPaste.Size = New System.Drawing.Size(143, 76)
		'
		'CmsCopyPasteCopy
		'
		Me.CmsCopyPasteCopy.Name = "cmsCopyPaste_Copy"
		Me.CmsCopyPasteCopy.Size = New System.Drawing.Size(152, 22)
		Me.CmsCopyPasteCopy.Text = "コピー(&C)"
		'
		'CmsCopyPastePaste
		'
		Me.CmsCopyPastePaste.Name = "cmsCopyPaste_Paste"
		Me.CmsCopyPastePaste.Size = New System.Drawing.Size(152, 22)
		Me.CmsCopyPastePaste.Text = "貼り付け(&P)"
		'
		'CmsCopyPasteCut
		'
		Me.CmsCopyPasteCut.Name = "cmsCopyPaste_Cut"
		Me.CmsCopyPasteCut.Size = New System.Drawing.Size(152, 22)
		Me.CmsCopyPasteCut.Text = "切り取り(&X)"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
		'
		'd_AddFeed
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(402, 423)
		Me.Controls.Add(Me.ChkOnlyBoldFormatIsNormal)
		Me.Controls.Add(Me.ChkOnlyBold)
		Me.Controls.Add(Me.ChkExParam)
		Me.Controls.Add(Me.ChkWardrap)
		Me.Controls.Add(Me.TxtHideString)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.TxtBoldString)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.CboMaxCount)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.CboList)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.TxtUrl)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.CboTime)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.TxtTitle)
		Me.Controls.Add(Me.RbnTitleFix)
		Me.Controls.Add(Me.RbnTitleAuto)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "d_AddFeed"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "取得条件の追加"
		Me.CmsCopyPaste.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents RbnTitleAuto As System.Windows.Forms.RadioButton
	Friend WithEvents RbnTitleFix As System.Windows.Forms.RadioButton
	Friend WithEvents TxtTitle As System.Windows.Forms.TextBox
	Friend WithEvents CboTime As System.Windows.Forms.ComboBox
	Friend WithEvents TxtUrl As System.Windows.Forms.TextBox
	Friend WithEvents CboList As System.Windows.Forms.ComboBox
	Friend WithEvents CboMaxCount As System.Windows.Forms.ComboBox
	Friend WithEvents TxtBoldString As System.Windows.Forms.TextBox
	Friend WithEvents TxtHideString As System.Windows.Forms.TextBox
	Friend WithEvents ChkWardrap As System.Windows.Forms.CheckBox
	Friend WithEvents ChkExParam As System.Windows.Forms.CheckBox
	Private WithEvents btnOK As System.Windows.Forms.Button
	Private WithEvents btnCancel As System.Windows.Forms.Button
	Private WithEvents Label1 As System.Windows.Forms.Label
	Private WithEvents Label2 As System.Windows.Forms.Label
	Private WithEvents Label3 As System.Windows.Forms.Label
	Private WithEvents Label4 As System.Windows.Forms.Label
	Private WithEvents Label5 As System.Windows.Forms.Label
	Private WithEvents Label6 As System.Windows.Forms.Label
	Private WithEvents Label7 As System.Windows.Forms.Label
	Private WithEvents Label8 As System.Windows.Forms.Label
	Private WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents ChkOnlyBoldFormatIsNormal As System.Windows.Forms.CheckBox
	Friend WithEvents ChkOnlyBold As System.Windows.Forms.CheckBox
	Friend WithEvents CmsCopyPaste As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents CmsCopyPasteCopy As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents CmsCopyPastePaste As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents CmsCopyPasteCut As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
