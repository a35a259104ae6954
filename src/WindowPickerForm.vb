' Lets the user pick a top-level window by clicking a live snapshot of it. On load the form shows
' a half-transparent black backdrop, runs EnumWindows so that EnumWindowProc fills capturedWindows
' with qualifying handles, and then renders each handle with PrintWindow into a 150x100 thumbnail
' laid out in a seven-column grid. Each thumbnail's Name is its 1-based index into
' capturedWindows, which is how the mouse handlers map a box back to a handle. Hovering outlines a
' box and shows its window title, clicking a thumbnail stores its handle in _selectedHandle and
' closes, and closing releases the backdrop and the bitmaps.
Imports System.Text
Imports System.Runtime.InteropServices

Public Class WindowPickerForm
    <DllImport("user32", EntryPoint:="SetParent")>
    Private Shared Function SetParent(ByVal hWndChild As System.IntPtr, ByVal hWndNewParent As System.IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="GetParent", ExactSpelling:=True, CharSet:=CharSet.Auto)>
    Public Shared Function GetParent(ByVal hWnd As IntPtr) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="GetWindowRect", CharSet:=CharSet.Auto)>
    Friend Shared Function GetWindowRect(ByVal hWnd As System.IntPtr, ByRef rect As WindowRect) As Boolean
    End Function
    <DllImport("User32.dll", EntryPoint:="PrintWindow")>
    Friend Shared Function PrintWindow(hWnd As IntPtr, hdc As IntPtr, flags As Integer) As Boolean
    End Function

    ''' <summary>
    ''' EnumWindows calls this once per top-level window, and returning False stops the enumeration
    ''' early.
    ''' </summary>
    Private Delegate Function EnumWindowsProc(hWnd As IntPtr, lParam As Integer) As Boolean
    <DllImport("USER32.DLL", EntryPoint:="EnumWindows", CharSet:=CharSet.Auto)>
    Private Shared Function EnumWindows(callback As EnumWindowsProc, lParam As Integer) As Integer
    End Function
    Private Declare Auto Function GetWindowText Lib "user32.dll" Alias "GetWindowText" (ByVal hWnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    Private Declare Auto Function GetWindowTextLength Lib "user32.dll" Alias "GetWindowTextLength" (ByVal hWnd As IntPtr) As Integer
    Private Declare Auto Function GetClassName Lib "user32.dll" Alias "GetClassName" (ByVal hWnd As IntPtr, ByVal lpClassName As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer


    Private Const GWL_STYLE As Integer = -16
    Private Const WS_MINIMIZEBOX As Integer = &H20000
    Private Const WS_VISIBLE As Integer = &H10000000
    <DllImport("user32", EntryPoint:="GetWindowLong")>
    Private Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal index As Integer) As Integer
    End Function

    ''' <summary>
    ''' Fields follow the Win32 RECT order (left, top, right, bottom), so width is Right - Left and
    ''' height is Bottom - Top.
    ''' </summary>
    Friend Structure WindowRect
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' Read by the caller after the form closes; it stays IntPtr.Zero when the form is closed
    ''' without clicking a thumbnail.
    ''' </summary>
    Friend _selectedHandle As IntPtr = IntPtr.Zero
    Private darkBackdrop As Windows.Forms.Form = Nothing
    ''' <summary>
    ''' A 1-based VB Collection keyed by "KEY_" plus the handle value, so adding the same handle
    ''' twice throws instead of storing a duplicate.
    ''' </summary>
    Private capturedWindows As Collection
    ''' <summary>
    ''' Name of the thumbnail under the mouse, or "" when none is hovered.
    ''' </summary>
    Private hoveredName As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub WindowPickerForm_Click(sender As Object, e As EventArgs) Handles Me.Click
        Me.Close()
    End Sub

    Private Sub WindowPickerForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        darkBackdrop.Close()
        darkBackdrop.Dispose()
        darkBackdrop = Nothing
        capturedWindows = Nothing
        ' A PictureBox does not dispose its Image, so the full-size thumbnails are released here.
        For Each thumbnail As PictureBox In Me.Controls.OfType(Of PictureBox)()
            ' The image is detached before it is disposed so the PictureBox is never left holding
            ' a disposed bitmap that it might try to paint.
            Dim thumbnailImage As Image = thumbnail.Image
            thumbnail.Image = Nothing
            thumbnailImage.Dispose()
        Next
    End Sub

    Private Sub WindowPickerForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub WindowPickerForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The backdrop matches the picker's size, is centered and TopMost, and clicking it
            ' closes the picker the same way clicking the picker does.
            darkBackdrop = New Windows.Forms.Form
            With darkBackdrop
                .BackColor = Color.Black
                .Opacity = 0.5
                .ShowInTaskbar = False
                .FormBorderStyle = Windows.Forms.FormBorderStyle.None
                .Size = Me.Size
                .StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                .TopMost = True
                .Show()
                AddHandler .Click, AddressOf DarkBackdrop_Click
            End With
        Catch ex As Exception
        End Try

        capturedWindows = New Collection

        ' EnumWindows is synchronous, so the local delegate stays alive for as long as callbacks
        ' can arrive.
        Dim callBackPtr As New EnumWindowsProc(AddressOf EnumWindowProc)
        EnumWindows(callBackPtr, 0)

        For k As Integer = 1 To capturedWindows.Count
            Dim hWnd = CType(capturedWindows(k), System.IntPtr)
            Dim r As WindowRect
            GetWindowRect(hWnd, r)
            ' The bitmap is sized to the full window rectangle, so an 800x600 window gives an
            ' 800x600 image that Zoom later scales down to fit the thumbnail.
            Dim tBitmap As New Bitmap(r.Right - r.Left, r.Bottom - r.Top)

            Dim g As Graphics = Graphics.FromImage(tBitmap)
            Dim dc As IntPtr = g.GetHdc
            ' Flags 0 asks the window to draw itself into the bitmap's device context, and the DC
            ' must be released before the Graphics object is disposed.
            PrintWindow(hWnd, dc, 0)
            g.ReleaseHdc(dc)
            g.Dispose()

            Dim tPictureBox As New PictureBox
            ' This index string is parsed back with CInt in the mouse handlers to look up the
            ' handle in capturedWindows.
            tPictureBox.Name = k.ToString
            ' Each grid cell is 160x110, leaving 10-pixel gaps. For example, k = 9 gives (k-1) =
            ' 8, so the column is 8 Mod 7 = 1 (x = 170) and the row is Floor(8/7) = 1 (y =
            ' LabelTitle.Bottom + 120).
            tPictureBox.Location = New Point(10 + ((k - 1) Mod 7) * 160, LabelTitle.Bottom + 10 + CInt(Math.Floor((k - 1) / 7)) * 110)
            tPictureBox.Size = New Size(150, 100)
            tPictureBox.SizeMode = PictureBoxSizeMode.Zoom
            tPictureBox.Image = tBitmap
            tPictureBox.Visible = True
            Me.Controls.Add(tPictureBox)
            AddHandler tPictureBox.MouseDown, AddressOf Thumbnail_MouseDown
            AddHandler tPictureBox.MouseEnter, AddressOf Thumbnail_MouseEnter
            AddHandler tPictureBox.MouseLeave, AddressOf Thumbnail_MouseLeave
            AddHandler tPictureBox.Paint, AddressOf Thumbnail_Paint
        Next
    End Sub

    Private Sub DarkBackdrop_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub Thumbnail_MouseDown(ByVal sender As Object, ByVal e As EventArgs)
        ' The clicked box's Name is turned back into a collection index, so the stored handle is
        ' the one that box was captured from.
        _selectedHandle = CType(capturedWindows(CInt(CType(sender, PictureBox).Name)), System.IntPtr)
        Me.Close()
    End Sub

    Private Sub Thumbnail_MouseEnter(sender As Object, e As EventArgs)
        Dim p As PictureBox = CType(sender, PictureBox)
        hoveredName = p.Name
        ' Repainting lets Thumbnail_Paint draw the outline for the hovered thumbnail.
        p.Refresh()
        Dim hWnd = CType(capturedWindows(CInt(p.Name)), System.IntPtr)
        Dim length As Integer = GetWindowTextLength(hWnd)
        ' The buffer gets one extra character for the terminating null. A window with no title
        ' skips GetWindowText, which leaves the label empty.
        Dim text As New StringBuilder(length + 1)
        If length > 0 Then
            GetWindowText(hWnd, text, text.Capacity)
        End If
        LabelTitle.Text = text.ToString
    End Sub

    Private Sub Thumbnail_MouseLeave(sender As Object, e As EventArgs)
        Dim p As PictureBox = CType(sender, PictureBox)
        ' hoveredName is cleared before the refresh so that Thumbnail_Paint skips the outline for
        ' this box.
        hoveredName = ""
        p.Refresh()
        LabelTitle.Text = ""
    End Sub

    Private Sub Thumbnail_Paint(sender As Object, e As PaintEventArgs)
        Dim p As PictureBox = CType(sender, PictureBox)
        ' hoveredName holds the Name of the hovered thumbnail, or "" when none is hovered, so
        ' only one box is outlined.
        Dim isSelected As Boolean = p.Name = hoveredName
        If isSelected = False Then Exit Sub
        ' Taking one pixel off the width and height keeps the right and bottom edges of the
        ' outline inside the box.
        Dim gRectangle As New RectangleF(0, 0, p.Width - 1, p.Height - 1)
        Dim StartColor As Color = Color.FromArgb(79, 92, 108)
        Dim EndColor As Color = Color.FromArgb(39, 52, 68)
        Dim outlineColor As Color = Color.FromArgb(159, 168, 173)
        Dim gBrush As New System.Drawing.Drawing2D.LinearGradientBrush(gRectangle, StartColor, EndColor, Drawing2D.LinearGradientMode.Vertical)
        Dim outlinePen As New Pen(outlineColor)
        e.Graphics.DrawRectangle(outlinePen, Rectangle.Ceiling(gRectangle))
        gBrush.Dispose()
        outlinePen.Dispose()
    End Sub


    Private Function EnumWindowProc(hWnd As System.IntPtr, ByVal lParam As Integer) As Boolean
        ' A zero handle ends the whole enumeration rather than just skipping that entry.
        If hWnd = IntPtr.Zero Then Return False
        Dim isExcluded As Boolean = False
        Dim style As Integer
        '///////////////////////////////////////////////////////////////////
        Dim parent As IntPtr = IntPtr.Zero    'if window has parent, find the top parent window of it.
        ' Climbs GetParent until it returns zero, so the handle tested and stored is the outermost
        ' ancestor. Several enumerated windows can resolve to the same ancestor, and the keyed Add
        ' below keeps only the first.
        While True
            parent = GetParent(hWnd)
            If parent = IntPtr.Zero Then Exit While
            hWnd = parent
        End While
        '////////////////////////////////////////////////////////////////////


        style = GetWindowLong(hWnd, GWL_STYLE)
        ' Both style bits must be set, so a hidden window or a window without a minimize box is
        ' never listed.
        If (style And WS_MINIMIZEBOX) <> WS_MINIMIZEBOX OrElse (style And WS_VISIBLE) <> WS_VISIBLE Then
            isExcluded = True
        End If
        If isExcluded = False Then
            Dim r As New WindowRect
            GetWindowRect(hWnd, r)
            ' Windows 32 pixels or smaller on either side are dropped, so a 32x500 window is
            ' excluded while a 33x33 one is kept.
            If (r.Right - r.Left) <= 32 OrElse (r.Bottom - r.Top) <= 32 Then
                isExcluded = True
            End If
        End If
        If isExcluded = False Then
            Try
                ' A duplicate key throws here, and the exception is caught, so each ancestor
                ' window appears only once.
                capturedWindows.Add(hWnd, "KEY_" + hWnd.ToInt32.ToString)
            Catch ex As Exception
            End Try
        End If
        ' Returning True keeps the enumeration going after both accepted and excluded windows.
        Return True
    End Function

    Private Function p_WinProc() As Boolean
        Return False
    End Function

End Class
