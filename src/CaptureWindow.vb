''' <summary>
''' The capture button at the bottom right of the main window. A click picks a window with
''' WindowPickerForm and shows its live image in the band MainForm opens for it; a click on the
''' image closes it again.
''' </summary>
Public Class CaptureWindow
    Public Event WindowOpened()
    Public Event WindowClosed()

    ''' <summary>
    ''' The picked window, or IntPtr.Zero while no window is shown.
    ''' </summary>
    Private _windowHandle As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' The button face: a blank placeholder image of the closed size.
    ''' </summary>
    Private ReadOnly _buttonImage As New Bitmap(17, 16)

    Public Sub New()
        InitializeComponent()
        Using g As Graphics = Graphics.FromImage(_buttonImage)
            g.Clear(Color.Silver)
        End Using
        picView.Image = _buttonImage
    End Sub

    Friend ReadOnly Property IsWindowOpen As Boolean
        Get
            Return _windowHandle <> IntPtr.Zero
        End Get
    End Property

    Private Sub OnViewClick(ByVal sender As Object, ByVal e As EventArgs) Handles picView.Click
        If IsWindowOpen Then
            CloseWindow()
            Exit Sub
        End If
        Dim picked As IntPtr
        Using picker As New WindowPickerForm
            picker.ShowDialog(Me)
            picked = picker._selectedHandle
        End Using
        If picked = IntPtr.Zero Then
            Exit Sub
        End If
        _windowHandle = picked
        ApplySettings()
        RaiseEvent WindowOpened()
        TakeImage()
        UpdateTimer.Enabled = True
    End Sub

    Friend Sub CloseWindow()
        UpdateTimer.Enabled = False
        _windowHandle = IntPtr.Zero
        ShowImage(_buttonImage)
        RaiseEvent WindowClosed()
    End Sub

    Friend Sub ApplySettings()
        Me.BackColor = AppGlobals.ActiveTheme.BackGroundColor
        If AppGlobals.ActiveTheme.ThumbnailUpdateTime > 0 Then
            UpdateTimer.Interval = AppGlobals.ActiveTheme.ThumbnailUpdateTime
        End If
    End Sub

    Private Sub OnUpdateTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles UpdateTimer.Tick
        TakeImage()
    End Sub

    ''' <summary>
    ''' Takes the picked window's image with WindowPickerForm's PrintWindow, as the picker takes
    ''' its thumbnails.
    ''' </summary>
    Private Sub TakeImage()
        If Not IsWindowOpen Then
            Exit Sub
        End If
        Dim r As WindowPickerForm.WindowRect
        WindowPickerForm.GetWindowRect(_windowHandle, r)
        If r.Right - r.Left <= 0 OrElse r.Bottom - r.Top <= 0 Then
            Exit Sub
        End If
        Dim image As New Bitmap(r.Right - r.Left, r.Bottom - r.Top)
        Dim g As Graphics = Graphics.FromImage(image)
        Dim dc As IntPtr = g.GetHdc
        WindowPickerForm.PrintWindow(_windowHandle, dc, 0)
        g.ReleaseHdc(dc)
        g.Dispose()
        ShowImage(image)
    End Sub

    ''' <summary>
    ''' Shows the image and disposes the window image it replaces; the button face is kept.
    ''' </summary>
    Private Sub ShowImage(ByVal image As Image)
        Dim oldImage As Image = picView.Image
        picView.Image = image
        If oldImage IsNot _buttonImage AndAlso oldImage IsNot Nothing Then
            oldImage.Dispose()
        End If
    End Sub

End Class
