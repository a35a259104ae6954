<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageBoxForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelCommandButton = New System.Windows.Forms.Button()
        Me.CloseProgressBar = New System.Windows.Forms.ProgressBar()
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.CloseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.YesButton = New System.Windows.Forms.Button()
        Me.IgnoreButton = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.RetryButton = New System.Windows.Forms.Button()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(377, 129)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(75, 29)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.CancelCommandButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelCommandButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelCommandButton.Location = New System.Drawing.Point(458, 129)
        Me.CancelCommandButton.Name = "btnCancel"
        Me.CancelCommandButton.Size = New System.Drawing.Size(75, 29)
        Me.CancelCommandButton.TabIndex = 2
        Me.CancelCommandButton.Text = "キャンセル"
        Me.CancelCommandButton.UseVisualStyleBackColor = True
        '
        'prbClose
        '
        Me.CloseProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseProgressBar.Location = New System.Drawing.Point(12, 171)
        Me.CloseProgressBar.Maximum = 30
        Me.CloseProgressBar.Name = "prbClose"
        Me.CloseProgressBar.Size = New System.Drawing.Size(521, 15)
        Me.CloseProgressBar.TabIndex = 3
        '
        'picIcon
        '
        Me.IconPictureBox.Location = New System.Drawing.Point(12, 12)
        Me.IconPictureBox.Name = "picIcon"
        Me.IconPictureBox.Size = New System.Drawing.Size(32, 32)
        Me.IconPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IconPictureBox.TabIndex = 4
        Me.IconPictureBox.TabStop = False
        '
        'lblString
        '
        Me.MessageLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageLabel.Location = New System.Drawing.Point(69, 30)
        Me.MessageLabel.Name = "lblString"
        Me.MessageLabel.Size = New System.Drawing.Size(464, 83)
        Me.MessageLabel.TabIndex = 5
        Me.MessageLabel.Text = "Label1"
        '
        'timClose
        '
        Me.CloseTimer.Interval = 1000
        '
        'btnYes
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesButton.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.YesButton.Location = New System.Drawing.Point(221, 129)
        Me.YesButton.Name = "btnYes"
        Me.YesButton.Size = New System.Drawing.Size(73, 29)
        Me.YesButton.TabIndex = 6
        Me.YesButton.Text = "はい"
        Me.YesButton.UseVisualStyleBackColor = True
        '
        'btnIgnore
        '
        Me.IgnoreButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IgnoreButton.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.IgnoreButton.Location = New System.Drawing.Point(143, 129)
        Me.IgnoreButton.Name = "btnIgnore"
        Me.IgnoreButton.Size = New System.Drawing.Size(72, 29)
        Me.IgnoreButton.TabIndex = 7
        Me.IgnoreButton.Text = "無視"
        Me.IgnoreButton.UseVisualStyleBackColor = True
        '
        'btnAbort
        '
        Me.AbortButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AbortButton.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.AbortButton.Location = New System.Drawing.Point(66, 129)
        Me.AbortButton.Name = "btnAbort"
        Me.AbortButton.Size = New System.Drawing.Size(71, 29)
        Me.AbortButton.TabIndex = 8
        Me.AbortButton.Text = "中止"
        Me.AbortButton.UseVisualStyleBackColor = True
        '
        'btnNo
        '
        Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoButton.DialogResult = System.Windows.Forms.DialogResult.No
        Me.NoButton.Location = New System.Drawing.Point(300, 129)
        Me.NoButton.Name = "btnNo"
        Me.NoButton.Size = New System.Drawing.Size(71, 29)
        Me.NoButton.TabIndex = 9
        Me.NoButton.Text = "いいえ"
        Me.NoButton.UseVisualStyleBackColor = True
        '
        'btnRetry
        '
        Me.RetryButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RetryButton.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.RetryButton.Location = New System.Drawing.Point(12, 129)
        Me.RetryButton.Name = "btnRetry"
        Me.RetryButton.Size = New System.Drawing.Size(72, 29)
        Me.RetryButton.TabIndex = 10
        Me.RetryButton.Text = "再試行"
        Me.RetryButton.UseVisualStyleBackColor = True
        '
        'd_MsgBox
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelCommandButton
        Me.ClientSize = New System.Drawing.Size(548, 198)
        Me.Controls.Add(Me.RetryButton)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.IgnoreButton)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.IconPictureBox)
        Me.Controls.Add(Me.CloseProgressBar)
        Me.Controls.Add(Me.CancelCommandButton)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "d_MsgBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "d_MsgBox"
        Me.TopMost = True
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelCommandButton As System.Windows.Forms.Button
    Friend WithEvents CloseProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents CloseTimer As System.Windows.Forms.Timer
    Friend WithEvents YesButton As System.Windows.Forms.Button
    Friend WithEvents IgnoreButton As System.Windows.Forms.Button
    Friend WithEvents AbortButton As System.Windows.Forms.Button
    Friend WithEvents NoButton As System.Windows.Forms.Button
    Friend WithEvents RetryButton As System.Windows.Forms.Button
End Class
