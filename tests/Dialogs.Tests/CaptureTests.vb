''' <summary>
''' The capture button picks another window and shows its live image in the bottom band.
''' </summary>
Public Class CaptureTests

    <Fact>
    Public Sub ThePickedWindowsLiveImageFillsTheBandUntilAClickClosesIt()
        ResetState()
        ' The other window has fixed 300 by 200 bounds and a solid red background, which gives the
        ' picker a known title to find and the test a known colour to sample.
        Using server As New StandInServer(), other As New Form With {.Text = "Other window", .BackColor = Color.Red, .StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(700, 200, 300, 200)}
            other.Show()
            Dim form As Global.Dialogs.MainForm = StartApp(1)
            Dim view As Global.Dialogs.CaptureWindow = form.CaptureWindowView
            Dim titles As New List(Of String)
            ' The handler is registered before the click at 409 because that click opens the
            ' picker modally and does not return until the picker closes.
            WhenShown(Function(f) TypeOf f Is Global.Dialogs.WindowPickerForm,
                      Sub(f)
                          Dim picker As Global.Dialogs.WindowPickerForm = DirectCast(f, Global.Dialogs.WindowPickerForm)
                          PumpFor(0.5)
                          For Each thumbnail As PictureBox In picker.Controls.OfType(Of PictureBox)().ToList()
                              Dim p As Point = thumbnail.PointToScreen(New Point(thumbnail.Width \ 2, thumbnail.Height \ 2))
                              ' Hovering over each thumbnail's centre makes the picker show that
                              ' window's title in LabelTitle, and the loop records that title.
                              XInput("mousemove " & p.X & " " & p.Y)
                              titles.Add(picker.LabelTitle.Text)
                              If picker.LabelTitle.Text = "Other window" Then
                                  Click(thumbnail)
                                  Exit For
                              End If
                          Next
                          ' If no thumbnail matched, the picker is closed so that the modal call
                          ' returns without a picked handle.
                          If Not picker.IsDisposed Then picker.Close()
                      End Sub)
            Click(view)
            Assert.Contains("Other window", titles)
            Assert.True(view.IsWindowOpen)
            ' An open capture view is expected to be 150 pixels high; when closed it is 17 by 16.
            Assert.Equal(150, view.Height)
            Dim image As Func(Of Bitmap) = Function() DirectCast(DirectCast(GetField(view, "picView"), PictureBox).Image, Bitmap)
            ' A width over 150 rules out the 17 by 16 button face. Pixel (150, 100) is the centre
            ' of the 300 by 200 window image.
            Assert.True(Pump(Function() image().Width > 150 AndAlso image().GetPixel(150, 100).ToArgb() = Color.Red.ToArgb(), 5))
            other.BackColor = Color.Blue
            ' Changing the colour and waiting for blue checks that the update timer keeps retaking
            ' the image.
            Assert.True(Pump(Function() image().GetPixel(150, 100).ToArgb() = Color.Blue.ToArgb(), 5))
            Click(view)
            Assert.False(view.IsWindowOpen)
            ' Closing restores the button face, so the view returns to the 17 by 16 size of that
            ' bitmap.
            Assert.Equal(New Size(17, 16), view.Size)
            CloseApp(form)
        End Using
    End Sub

End Class
