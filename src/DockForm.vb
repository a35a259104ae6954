''' <summary>
''' Paints a dock-target outline with optional help text and passes key down and key up to
''' MainForm.OnFormKeyUp. The outline is inset 10 pixels and sized Width-21 by Height-21, so a 300
''' by 200 form gives a rectangle at 10,10 of 279 by 179. It is drawn as a 3-pixel solid FloralWhite
''' line with a dotted DimGray line over it. When ShowHelpText is set (it defaults to False), the
''' help string is drawn centred twice. The FloralWhite copy is offset one pixel right and down
''' beneath the DimGray copy to make a shadow, and NoClip lets text run past its layout box. Paint
''' exceptions are swallowed, and Finally disposes whatever drawing objects were created.
''' </summary>
Public Class DockForm
    Friend Property ShowHelpText As Boolean = False

    Private Sub DockForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        My.Forms.MainForm.OnFormKeyUp(sender, e)
    End Sub

    Private Sub DockForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        My.Forms.MainForm.OnFormKeyUp(sender, e)
    End Sub

    Private Sub DockForm_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim pn1 As Pen = Nothing
        Dim pn2 As Pen = Nothing
        Dim b1 As Brush = Nothing
        Dim b2 As Brush = Nothing
        Dim sf As StringFormat = Nothing
        Try
            Dim bounds = New RectangleF(10, 10, _
                                Me.Width - 21, _
                                Me.Height - 21)

            pn1 = New Pen(Color.FloralWhite, 3)
            pn1.DashStyle = Drawing2D.DashStyle.Solid
            e.Graphics.DrawRectangle(pn1, Rectangle.Ceiling(bounds))
            pn2 = New Pen(Color.DimGray, 3)
            pn2.DashStyle = Drawing2D.DashStyle.Dot
            e.Graphics.DrawRectangle(pn2, Rectangle.Ceiling(bounds))

            If ShowHelpText Then

                Dim bounds2 = New RectangleF(21, 11, _
                                   Me.Width - 40, _
                                   Me.Height - 20)
                Dim bounds1 = New RectangleF(20, 10, _
                                   Me.Width - 40, _
                                   Me.Height - 20)
                sf = New StringFormat()
                sf.FormatFlags = StringFormatFlags.NoClip Or StringFormatFlags.DisplayFormatControl
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                b1 = New SolidBrush(Color.FloralWhite)
                e.Graphics.DrawString("Altキーを押した状態でマウスを離すと、この位置に固定領域を確保して、まるでタスクバーのように画面端にドッキングさせることができます。", Font, b1, bounds2, sf)
                b2 = New SolidBrush(Color.DimGray)
                e.Graphics.DrawString("Altキーを押した状態でマウスを離すと、この位置に固定領域を確保して、まるでタスクバーのように画面端にドッキングさせることができます。", Font, b2, bounds1, sf)
            End If
        Catch ex As Exception

        Finally
            If sf IsNot Nothing Then sf.Dispose()
            If pn1 IsNot Nothing Then pn1.Dispose()
            If pn2 IsNot Nothing Then pn2.Dispose()
            If b1 IsNot Nothing Then b1.Dispose()
            If b2 IsNot Nothing Then b2.Dispose()
        End Try
    End Sub
End Class
