<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CaptureWindow
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.picView = New System.Windows.Forms.PictureBox()
        Me.UpdateTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.picView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picView
        '
        Me.picView.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.picView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picView.Location = New System.Drawing.Point(0, 0)
        Me.picView.Name = "picView"
        Me.picView.Size = New System.Drawing.Size(17, 16)
        Me.picView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picView.TabIndex = 0
        Me.picView.TabStop = False
        '
        'CaptureWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picView)
        Me.Name = "CaptureWindow"
        Me.Size = New System.Drawing.Size(17, 16)
        CType(Me.picView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents picView As System.Windows.Forms.PictureBox
    Friend WithEvents UpdateTimer As System.Windows.Forms.Timer

End Class
