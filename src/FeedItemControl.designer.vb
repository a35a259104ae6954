<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FeedItemControl
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FeedItemControl))
        Me.ToolTipControl = New System.Windows.Forms.ToolTip(Me.components)
        Me.DotImages = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'DotImages
        '
        Me.DotImages.ImageStream = CType(resources.GetObject("imlDot.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.DotImages.TransparentColor = System.Drawing.Color.Transparent
        Me.DotImages.Images.SetKeyName(0, "dot.png")
        '
        'u_u_f_Main_Feed_Item
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Name = "u_u_f_Main_Feed_Item"
        Me.Size = New System.Drawing.Size(259, 50)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTipControl As System.Windows.Forms.ToolTip
    Friend WithEvents DotImages As System.Windows.Forms.ImageList

End Class
