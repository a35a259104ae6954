<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScrollBarControl
  Inherits System.Windows.Forms.UserControl

  'UserControl は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

  'メモ: 以下のプロシージャは、Windows フォーム デザイナで必要です。
  'Windows フォーム デザイナを使用して変更できます。  
  'コード エディタを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.pneScroll = New System.Windows.Forms.Panel()
    Me.SuspendLayout()
    '
    'pneScroll
    '
    Me.pneScroll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pneScroll.BackColor = System.Drawing.Color.Black
    Me.pneScroll.Cursor = System.Windows.Forms.Cursors.NoMoveVert
    Me.pneScroll.Location = New System.Drawing.Point(1, 1)
    Me.pneScroll.Name = "pneScroll"
    Me.pneScroll.Size = New System.Drawing.Size(14, 75)
    Me.pneScroll.TabIndex = 0
    '
    'u_f_Main_Vscroll
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.Controls.Add(Me.pneScroll)
    Me.Cursor = System.Windows.Forms.Cursors.Arrow
    Me.Name = "u_f_Main_Vscroll"
    Me.Size = New System.Drawing.Size(16, 150)
    Me.ResumeLayout(False)

  End Sub
  Private WithEvents pneScroll As System.Windows.Forms.Panel

End Class
