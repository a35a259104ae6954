''' <summary>
''' Acts as a themed backdrop. On load it takes the active theme's background colour and the
''' application title. Key down and key up both go to MainForm.OnFormKeyUp. Painting draws a
''' one-pixel solid FloralWhite rectangle from 0,0 to Width-1 by Height-1, then the same rectangle
''' dotted in the theme colour, so white shows through the gaps; a 200 by 100 form gives a 199 by 99
''' rectangle. Paint exceptions are swallowed, and Finally disposes whichever pens were created.
''' Resize calls Refresh so the border is redrawn at the new size.
''' </summary>
Public Class BackgroundForm
    Private Sub BackgroundForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = AppGlobals.ActiveTheme.BackgroundColor
        Me.Text = My.Application.Info.Title
    End Sub

    Private Sub BackgroundForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        My.Forms.MainForm.OnFormKeyUp(sender, e)
    End Sub

    Private Sub BackgroundForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        My.Forms.MainForm.OnFormKeyUp(sender, e)
    End Sub

    Private Sub BackgroundForm_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim pn1 As Pen = Nothing
        Dim pn2 As Pen = Nothing
        Dim b1 As Brush = Nothing
        Dim b2 As Brush = Nothing
        Dim sf As StringFormat = Nothing
        Try
            Dim bounds = New RectangleF(0, 0, _
                                Me.Width - 1, _
                                Me.Height - 1)

            pn1 = New Pen(Color.FloralWhite, 1)
            pn1.DashStyle = Drawing2D.DashStyle.Solid
            e.Graphics.DrawRectangle(pn1, Rectangle.Ceiling(bounds))
            pn2 = New Pen(AppGlobals.ActiveTheme.BackgroundColor, 1)
            pn2.DashStyle = Drawing2D.DashStyle.Dot
            e.Graphics.DrawRectangle(pn2, Rectangle.Ceiling(bounds))


        Catch ex As Exception

        Finally
            If sf IsNot Nothing Then sf.Dispose()
            If pn1 IsNot Nothing Then pn1.Dispose()
            If pn2 IsNot Nothing Then pn2.Dispose()
            If b1 IsNot Nothing Then b1.Dispose()
            If b2 IsNot Nothing Then b2.Dispose()
        End Try
    End Sub

    Private Sub BackgroundForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
End Class
