' Main window of a feed reader. It loads feed settings from the Visual Basic per-user registry
' settings, stacks one FeedPanel per feed inside a scrolling panel, and writes the settings back
' when it closes. The form sits above a BackgroundForm that owns it and mirrors its bounds. Mouse
' drags resize or move that background form as a live preview, and the result is copied to this
' form only on mouse up; a drag can also dock to a screen edge through AppBarModule.Manager, with
' a DockForm as the drop preview. FeedPanel events flow back here: fetch start and completion keep
' a running count that locks the buttons and blocks dragging, while move, edit and delete events
' act on the panel's index, parsed from its Name. AppGlobals.ActiveTheme and AppBarModule.Manager
' are created in OnFormLoad and cleared in OnFormClosed, and UpdateLayout, which most
' layout-changing handlers end with, depends on both.
Partial Public Class MainForm

    ''' <summary>
    ''' Smallest width a width drag can produce; OnFormMouseMove clamps the moving edge so the
    ''' background form never goes below it.
    ''' </summary>
    Private Const MinWidth As Integer = 150
    ''' <summary>
    ''' Widest allowed width, set on each mouse down to the width of the dock area under the
    ''' window's centre, so a width drag cannot exceed that area.
    ''' </summary>
    Private _maxWidth As Integer
    Private Const CloseButtonInterval As Integer = 100
    ''' <summary>
    ''' Thickness in pixels of the edge bands where OnFormMouseMove offers resize cursors instead of
    ''' the move or text cursor.
    ''' </summary>
    Private Const BorderWidth As Integer = 30
    ''' <summary>
    ''' One panel per feed. A panel's Name holds its index here, and index 0 is the built-in notice
    ''' feed, so reordering and deleting move sessions between panels rather than moving the panels.
    ''' </summary>
    Private _feeds() As FeedPanel = {}
    Private _appSettings As AppSettings
    ''' <summary>
    ''' While True, UpdateLayout returns at once; OnFormMouseUp sets it around copying the
    ''' background form's bounds, so no layout runs on a half-applied size.
    ''' </summary>
    Private _suppressLayout As Boolean
    ''' <summary>
    ''' Client coordinates of the left-button press; every drag step computes its offset from this
    ''' point, not from the previous mouse position.
    ''' </summary>
    Private _origin As Point
    Private _isDragging As Boolean
    ''' <summary>
    ''' Set during a move drag while the background form is within reach of the left or right edge
    ''' of the dock area; the Alt key handlers toggle the preview only while it holds.
    ''' </summary>
    Private _nearDockEdge As Boolean
    ''' <summary>
    ''' Number of fetches that OnBeforeFetch allowed and OnFetchCompleted has not yet closed; while
    ''' above zero, drags, font scaling and the picture buttons are blocked.
    ''' </summary>
    Private _activeFetchCount As Integer
    ''' <summary>
    ''' False until the first fetch completes; until then OnBeforeFetch allows only one fetch at a
    ''' time, and UpdateLayout does not show picStartAdd.
    ''' </summary>
    Private _firstFetchDone As Boolean
    ''' <summary>
    ''' Becomes True once the bottom browser finishes loading a real page; after that
    ''' OnBrowserNavigating sends link clicks out of the embedded browser.
    ''' </summary>
    Private _browserLoaded As Boolean
    ''' <summary>
    ''' Hover flags read by the two scroll button paint handlers to choose the hover colours over
    ''' the normal ones.
    ''' </summary>
    Private _scrollUpHover As Boolean
    Private _scrollDownHover As Boolean
    ''' <summary>
    ''' Drop preview for docking; it exists only from mouse down to mouse up of a drag and is
    ''' disposed in OnFormMouseUp.
    ''' </summary>
    Private _dockForm As DockForm
    ''' <summary>
    ''' Window behind this form that owns it. Drags resize it first; otherwise SyncBackgroundForm
    ''' copies this form's bounds and visibility onto it. Its opacity carries the theme's
    ''' translucency, while this form uses a transparency key.
    ''' </summary>
    Private _backgroundForm As BackgroundForm
    Private Const ShowCaptureWindow As Boolean = True

    ''' <summary>
    ''' Releases the helper windows and clears the shared globals. The owner link is cut before the
    ''' background form is closed, since WinForms closes owned forms together with their owner; the
    ''' dock preview is detached the same way before it is disposed.
    ''' </summary>
    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If _backgroundForm IsNot Nothing Then
            Me.Owner = Nothing
            _backgroundForm.Close()
            _backgroundForm.Dispose()
            _backgroundForm = Nothing
        End If
        If _dockForm IsNot Nothing Then
            _dockForm.Owner = Nothing
            _dockForm.Close()
            _dockForm.Dispose()
            _dockForm = Nothing
        End If
        _appSettings = Nothing
        AppGlobals.ActiveTheme = Nothing
        AppBarModule.Manager = Nothing
    End Sub

    ''' <summary>
    ''' Does two jobs, depending on the left button. Without it, the handler picks a cursor from the
    ''' mouse position, and that cursor becomes the drag mode that OnFormMouseDown and OnFormMouseUp
    ''' read. With it, the handler applies a drag in that mode to the background form only, leaving
    ''' this form's bounds untouched until mouse up. Any exception is swallowed, so a failed step
    ''' only skips that one move.
    ''' </summary>
    Friend Sub OnFormMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Try
            If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
                ' IBeam and No mark positions where no drag is offered, so a press that began
                ' there is ignored.
                If Me.Cursor = Cursors.IBeam OrElse Me.Cursor = Cursors.No Then
                    Exit Sub
                End If
                ' No drag is applied while fetches run; OnFormMouseDown also refuses to start one
                ' then.
                If _activeFetchCount = 0 Then
                    If Me.Cursor = Cursors.SizeWE Then '幅スケーリング
                        Dim newX As Integer = e.X
                        ' A press in the left half drags the left edge: the left side follows the
                        ' mouse and the width changes the opposite way. With Width 300 and
                        ' _origin.X 5, moving to e.X -45 gives width 350 with the left edge 50
                        ' pixels further out; moving to e.X 200 would give 105, so newX becomes
                        ' 155 and the width stays at MinWidth 150.
                        If _origin.X < Me.Width / 2 Then
                            If Me.Width - (newX - _origin.X) < MinWidth Then
                                newX = Me.Width + _origin.X - MinWidth
                            End If
                            If Me.Width - (newX - _origin.X) > _maxWidth Then
                                newX = Me.Width + _origin.X - _maxWidth
                            End If
                            _backgroundForm.SetDesktopBounds(Me.Left - (_origin.X - newX), Me.Top, Me.Width + (_origin.X - newX), Me.Height)
                        Else
                            ' Right-edge drag: the width grows by the distance moved. With Width
                            ' 300 and _origin.X 295, e.X 100 would give 105, so newX becomes 145
                            ' and the width is 150.
                            If Me.Width + (newX - _origin.X) < MinWidth Then
                                newX = MinWidth - Me.Width + _origin.X
                            End If
                            If Me.Width + (newX - _origin.X) > _maxWidth Then
                                newX = _maxWidth - Me.Width + _origin.X
                            End If
                            _backgroundForm.Width = Me.Width + (newX - _origin.X)
                        End If
                        ' When docked, the dock preview follows the background form, so the new
                        ' docked width is visible while dragging.
                        If _dockForm IsNot Nothing Then
                            If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Floating Then
                                _dockForm.SetDesktopBounds(_backgroundForm.Left, _backgroundForm.Top, _backgroundForm.Width, _backgroundForm.Height)
                                _dockForm.Refresh()
                            End If
                        End If
                    ElseIf Me.Cursor = Cursors.SizeNS Then '高さスケーリング
                        Dim newY As Integer = e.Y
                        ' Height drags apply only when the theme uses a fixed height; with auto
                        ' height the window height comes from UpdateLayout.
                        If Not AppGlobals.ActiveTheme.FormHeightTypeIsAuto Then
                            ' The smallest height keeps the title area, the bottom pane and 20
                            ' pixels for feeds. The top or bottom edge is chosen by which half the
                            ' press was in, just as for width.
                            Dim minHeight As Integer = Me.pneFeed1.Top + Me.pneBottom.Height + 20
                            If _origin.Y < Me.Height / 2 Then
                                If Me.Height - (newY - _origin.Y) < minHeight Then
                                    newY = Me.Height + _origin.Y - minHeight
                                End If
                                _backgroundForm.SetDesktopBounds(Me.Left, Me.Top - (_origin.Y - newY), Me.Width, Me.Height + (_origin.Y - newY))
                            Else
                                If Me.Height + (newY - _origin.Y) < minHeight Then
                                    newY = minHeight - Me.Height + _origin.Y
                                End If
                                _backgroundForm.Height = Me.Height + (newY - _origin.Y)
                            End If
                        End If
                    ElseIf Me.Cursor = Cursors.SizeAll Then 'ウインドウ移動
                        ' Move: the background form is offset by how far the mouse has travelled
                        ' from the press point.
                        _backgroundForm.Left = Me.Left + (e.X - _origin.X)
                        _backgroundForm.Top = Me.Top + (e.Y - _origin.Y)
                        Dim altKey As Boolean = ((Control.ModifierKeys And Keys.Alt) = Keys.Alt)
                        ' The dock area is looked up under the background form's centre, so
                        ' dragging onto another area changes which edges count.
                        Dim area As AppBarModule.DockRect = AppBarModule.Manager.GetDockArea(CInt(_backgroundForm.Left + _backgroundForm.Width / 2), CInt(_backgroundForm.Top + _backgroundForm.Height / 2))
                        ' Near the left edge means the form lies within a band of one form width
                        ' plus 100 pixels on either side of area.Left, with its top within 100
                        ' pixels of the area top. With area.Left 0 and width 200, this holds while
                        ' Left is between -300 and 100.
                        Dim nearLeft As Boolean = _backgroundForm.Left >= area.Left - (_backgroundForm.Width + 100) And _
                                                  _backgroundForm.Right <= area.Left + (_backgroundForm.Width + 100) And _
                                                  Math.Abs(_backgroundForm.Top - area.Top) <= 100
                        Dim nearRight As Boolean = _backgroundForm.Left >= area.Right - (_backgroundForm.Width + 100) And _
                                                   _backgroundForm.Right <= area.Right + _backgroundForm.Width + 100 And _
                                                   Math.Abs(_backgroundForm.Top - area.Top) <= 100

                        _nearDockEdge = nearLeft Or nearRight
                        If _dockForm IsNot Nothing Then  '幅揃える
                            With _dockForm
                                ' The preview appears only while Alt is held; it spans the full
                                ' area height at the form's current width, against the matching
                                ' edge.
                                If altKey And nearLeft Then
                                    .Location = New System.Drawing.Point(area.Left, area.Top)
                                    .Size = New System.Drawing.Size(_backgroundForm.Width, area.Bottom - area.Top)
                                    .ShowHelpText = True
                                    .Visible = True
                                ElseIf altKey And nearRight Then
                                    .Location = New System.Drawing.Point(area.Right - _backgroundForm.Width, area.Top)
                                    .Size = New System.Drawing.Size(_backgroundForm.Width, area.Bottom - area.Top)
                                    .ShowHelpText = True
                                    .Visible = True
                                Else
                                    .Visible = False
                                End If
                            End With
                        End If
                    End If
                    ' The form drops to 20% opacity during any drag, so the background form
                    ' underneath shows the preview; OnFormMouseUp restores the opacity.
                    Me.Opacity = 0.2
                End If
            ElseIf _activeFetchCount > 0 Then
                ' During fetches the wait cursor also disables drags, because WaitCursor is not
                ' one of the drag cursors.
                Me.Cursor = Cursors.WaitCursor
            ElseIf Me.Height - e.Y < BorderWidth Or e.Y < BorderWidth And (e.X < 50 Or e.X > Me.Width - 50) Then
                ' Height can be dragged only when floating, and not with auto height, where No is
                ' shown instead.
                If AppBarModule.Manager.GetDockSide() = AppBarModule.DockSide.Floating Then
                    If AppGlobals.ActiveTheme.FormHeightTypeIsAuto Then
                        Me.Cursor = Cursors.No
                    Else
                        Me.Cursor = Cursors.SizeNS
                    End If
                Else
                    Me.Cursor = Cursors.IBeam
                End If
            ElseIf e.X < BorderWidth Then
                ' The edge that touches the docked side cannot be dragged; the opposite edge can,
                ' which changes the docked width.
                If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Left Then
                    Me.Cursor = Cursors.SizeWE
                Else
                    Me.Cursor = Cursors.IBeam
                End If
            ElseIf Me.Width - e.X < BorderWidth Then
                If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Right Then
                    Me.Cursor = Cursors.SizeWE
                Else
                    Me.Cursor = Cursors.IBeam
                End If
            ElseIf e.Y < pneFeed1.Top Then
                Me.Cursor = Cursors.SizeAll
            Else
                Me.Cursor = Cursors.IBeam
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ends a drag. A move either docks to the edge where the visible preview sits or undocks, and
    ''' a width drag while docked resizes the dock. Then, for every drag mode, the preview is
    ''' disposed, opacity is restored and this form takes the background form's final bounds.
    ''' </summary>
    Friend Sub OnFormMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' While fetches run, a release only clears the drag flag and applies nothing.
        If _activeFetchCount > 0 Then
            _isDragging = False
        Else
            Try
                If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
                    If Me.Cursor = Cursors.IBeam OrElse Me.Cursor = Cursors.No Then
                        Exit Sub
                    End If
                    If Me.Cursor = Cursors.SizeAll Then  '位置を揃える
                        If _dockForm IsNot Nothing Then
                            If _dockForm.Visible Then
                                Dim area As AppBarModule.DockRect = AppBarModule.Manager.GetDockArea(CInt(_dockForm.Left + _dockForm.Width / 2), CInt(_dockForm.Top + _dockForm.Height / 2))
                                ' A preview within 10 pixels of the area's left edge means a left
                                ' dock; any other visible preview was placed at the right edge by
                                ' OnFormMouseMove.
                                If Math.Abs(_dockForm.Left - area.Left) < 10 Then
                                    Dim rect As AppBarModule.DockRect
                                    rect.Left = area.Left
                                    rect.Right = area.Left + Me.Width
                                    rect.Top = area.Top
                                    rect.Bottom = area.Bottom
                                    ' Dock is called only when the side changes or the rectangle's
                                    ' left moves by more than 10 pixels, so dropping back onto the
                                    ' current dock does not dock again.
                                    If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Left Or Math.Abs(AppBarModule.Manager.GetDockRect().Left - rect.Left) > 10 Then
                                        AppBarModule.Manager.Dock(AppBarModule.DockSide.Left, rect)
                                    End If
                                Else
                                    Dim rect As AppBarModule.DockRect
                                    rect.Left = area.Right - Me.Width
                                    rect.Right = area.Right
                                    rect.Top = area.Top
                                    rect.Bottom = area.Bottom
                                    If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Right Or Math.Abs(AppBarModule.Manager.GetDockRect().Left - rect.Left) > 10 Then
                                        AppBarModule.Manager.Dock(AppBarModule.DockSide.Right, rect)
                                    End If
                                End If
                                ' The background form takes the rectangle that the manager reports
                                ' back rather than the one requested.
                                With _backgroundForm
                                    .Location = New System.Drawing.Point(AppBarModule.Manager.GetDockRect().Left, AppBarModule.Manager.GetDockRect().Top)
                                    .Size = New System.Drawing.Size(AppBarModule.Manager.GetDockRect().Right - AppBarModule.Manager.GetDockRect().Left, AppBarModule.Manager.GetDockRect().Bottom - AppBarModule.Manager.GetDockRect().Top)
                                End With
                            Else
                                ' Dropped away from an edge: any dock is released and an open
                                ' capture window closed, and the saved Top is put back after
                                ' Undock, so the window keeps the vertical position it was dropped
                                ' at.
                                Dim savedTop As Integer = _backgroundForm.Top
                                If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Floating Then
                                    AppBarModule.Manager.Undock()
                                    If CaptureWindowView.IsWindowOpen Then
                                        CaptureWindowView.CloseWindow()
                                        OnCaptureWindowClosed()
                                    End If
                                End If
                                _backgroundForm.Top = savedTop
                            End If
                        End If
                    ElseIf Me.Cursor = Cursors.SizeWE AndAlso _dockForm IsNot Nothing AndAlso _dockForm.Visible Then '幅を揃える
                        ' Width drag while docked: the dock is resized to the dragged width, and
                        ' the background form snaps to the rectangle that results.
                        AppBarModule.Manager.ResizeDock(_backgroundForm.Width)
                        With _backgroundForm
                            .Location = New System.Drawing.Point(AppBarModule.Manager.GetDockRect().Left, AppBarModule.Manager.GetDockRect().Top)
                            .Size = New System.Drawing.Size(AppBarModule.Manager.GetDockRect().Right - AppBarModule.Manager.GetDockRect().Left, AppBarModule.Manager.GetDockRect().Bottom - AppBarModule.Manager.GetDockRect().Top)
                        End With
                    End If
                    _dockForm.Owner = Nothing
                    _dockForm.Close()
                    _dockForm.Dispose()
                    _dockForm = Nothing
                    _isDragging = False
                    _nearDockEdge = False
                    ' Opacity returns to 1.0 only when the theme opacity is 100; otherwise it is
                    ' set to 0.99, while OpacityTimer handles the fade of the background form.
                    If AppGlobals.ActiveTheme.Opacity = 100 Then
                        Me.Opacity = 1.0
                    Else
                        Me.Opacity = 0.99
                    End If
                    ' The bounds are copied in with layout suppressed; then one full layout pass
                    ' runs on the final size, followed by CheckDockMode.
                    _suppressLayout = True
                    Me.Location = _backgroundForm.Location
                    Me.Size = _backgroundForm.Size
                    _suppressLayout = False
                    UpdateLayout(True)
                    Me.Refresh()
                    CheckDockMode()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Starts a drag with the left button when no fetch runs and the cursor offers one. The
    ''' widest the window may become is the work area under it, and the dock preview is shown
    ''' at the dock rectangle only while docked; OnFormMouseMove shows it near an edge.
    ''' </summary>
    Private Sub OnFormMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If (e.Button And MouseButtons.Left) <> MouseButtons.Left OrElse _activeFetchCount > 0 Then
            Exit Sub
        End If
        If Me.Cursor = Cursors.IBeam OrElse Me.Cursor = Cursors.No Then
            Exit Sub
        End If
        ' _origin is in client coordinates, the same space as e.X and e.Y in OnFormMouseMove, so
        ' drag offsets need no conversion.
        _origin = e.Location
        _isDragging = True
        Dim area As AppBarModule.DockRect = AppBarModule.Manager.GetDockArea(CInt(Me.Left + Me.Width / 2), CInt(Me.Top + Me.Height / 2))
        _maxWidth = area.Right - area.Left
        _dockForm = New DockForm()
        _dockForm.Owner = Me
        If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Floating Then
            Dim rect As AppBarModule.DockRect = AppBarModule.Manager.GetDockRect()
            _dockForm.SetDesktopBounds(rect.Left, rect.Top, rect.Right - rect.Left, rect.Bottom - rect.Top)
            _dockForm.Show()
        End If
    End Sub

    Private Sub CheckDockMode()
        If _appSettings.AppMode <> AppBarModule.DockSide.Floating Then
        End If
    End Sub

    ''' <summary>
    ''' Builds the theme and settings, waits for the network, lays out the fixed controls, restores
    ''' bounds, topmost, opacity and dock side, then creates one panel per stored feed. The order
    ''' matters: the theme supplies colours and the height mode, the size must be final before
    ''' docking reads Me.Width, and AppBarModule.Manager must exist before anything calls
    ''' UpdateLayout, which queries it.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AppGlobals.ActiveTheme = New DisplaySettings()
        _appSettings = New AppSettings()

        '◇1分間ネットワーク切断状態なら待機、1分以上なら強制ロード
        Dim startTime As DateTime = DateAndTime.Now
        ' Polls the network once a second for up to 60 seconds, pumping messages between polls so
        ' the window keeps responding; after any wait, a further 5 seconds pass before loading
        ' continues. If the network is up at once, there is no delay.
        Dim waited As Boolean = False
        Do Until System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
            waited = True
            If DateAndTime.Now - startTime > New TimeSpan(0, 0, 0, 60) Then
                Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(1000)
        Loop
        If waited Then
            System.Threading.Thread.Sleep(5000)
        End If
        _backgroundForm = New BackgroundForm()
        ' The background form owns this form, and owned forms stay in front of their owner, so the
        ' content is always drawn over the background.
        Me.Owner = _backgroundForm
        ' Fixed layout: close and option buttons in the top-right corner with 10-pixel gaps, feeds
        ' below them, and the bottom pane under the feeds. pneFeed2 is the scrolling content
        ' inside pneFeed1, narrowed to leave room for useVScroll.
        picClose.Location = New System.Drawing.Point(Me.Width - 10 - picClose.Width, 10)
        picOption.Location = New System.Drawing.Point(picClose.Left - 10 - picOption.Width, 10)
        pneBottom.Size = New System.Drawing.Size(Me.Width - 20, picAdd.Height + 10)
        pneFeed1.Location = New System.Drawing.Point(10, picClose.Bottom)
        pneFeed1.Size = New System.Drawing.Size(Me.Width - 20, Me.Height - pneFeed1.Top - 10 - pneBottom.Height)
        pneFeed2.Location = New System.Drawing.Point(0, 0)
        pneFeed2.Width = pneFeed1.Width - useVScroll.Width - 5
        picStartAdd.Location = New System.Drawing.Point(0, pneFeed2.Height - picStartAdd.Height)
        ScrollUpPicture.Location = New System.Drawing.Point(CInt((pneFeed2.Width - ScrollUpPicture.Width) / 2), 0)
        ScrollDownPicture.Location = New System.Drawing.Point(CInt((pneFeed2.Width - ScrollDownPicture.Width) / 2), pneFeed1.Height - ScrollDownPicture.Height)

        Me.pneBottom.Location = New System.Drawing.Point(10, Me.pneFeed1.Bottom)

        picAdd.Location = New System.Drawing.Point(0, 10)
        Me.CaptureWindowView.Location = New System.Drawing.Point(Me.pneBottom.Width - Me.CaptureWindowView.Width, 10)

        ScrollUpPicture.Visible = False
        ScrollDownPicture.Visible = False
        BottomBrowser.Visible = False
        TrayIcon.Text = My.Application.Info.Title
        Me.BackColor = AppGlobals.ActiveTheme.BackGroundColor
        ' Pixels in the background colour become see-through, so the translucent background form
        ' shows behind the content.
        Me.TransparencyKey = Me.BackColor
        Me.Owner = _backgroundForm

        Me.useVScroll.ApplyColors()
        Me.Location = New Point(_appSettings.Left, _appSettings.Top)

        If AppGlobals.ActiveTheme.FormHeightTypeIsAuto Then
            Dim bottomMargin As Integer = 10
            ' With auto height, the window starts with an empty feed area, and UpdateLayout grows
            ' it once panels have content.
            Me.Size = New Size(_appSettings.Width, Me.pneFeed1.Top + Me.pneBottom.Height + bottomMargin)
        Else
            Me.Size = New Size(_appSettings.Width, _appSettings.Height)
        End If

        Me.TopmostMenuItem.Checked = _appSettings.TopMost
        _backgroundForm.TopMost = _appSettings.TopMost
        Me.TopMost = _appSettings.TopMost

        ' Below full opacity, the timer drives the fade in OnOpacityTimerTick; at 100 the
        ' transparency key is cleared, so nothing is see-through.
        If AppGlobals.ActiveTheme.Opacity <> 100 Then
            OpacityTimer.Interval = 100
            OpacityTimer.Enabled = True
        Else
            Me.Opacity = 1.0
            Me.TransparencyKey = Color.Empty
        End If

        AppBarModule.Manager = New AppBarManager()
        ' A stored dock side is restored at the saved width against the matching edge of the area
        ' under the window, at full area height; the window then takes the rectangle the manager
        ' granted.
        If _appSettings.AppMode <> AppBarModule.DockSide.Floating Then
            Dim area As AppBarModule.DockRect = AppBarModule.Manager.GetDockArea(CInt(Me.Left + Me.Width / 2), CInt(Me.Top + Me.Height / 2))

            Dim rect As AppBarModule.DockRect
            rect.Top = area.Top
            rect.Bottom = area.Bottom
            If _appSettings.AppMode = AppBarModule.DockSide.Left Then
                rect.Left = area.Left
                rect.Right = area.Left + Me.Width
                AppBarModule.Manager.Dock(AppBarModule.DockSide.Left, rect)
            Else
                rect.Left = area.Right - Me.Width
                rect.Right = area.Right
                AppBarModule.Manager.Dock(AppBarModule.DockSide.Right, rect)
            End If
            Me.Location = New System.Drawing.Point(AppBarModule.Manager.GetDockRect().Left, AppBarModule.Manager.GetDockRect().Top)
            Me.Size = New System.Drawing.Size(AppBarModule.Manager.GetDockRect().Right - AppBarModule.Manager.GetDockRect().Left, AppBarModule.Manager.GetDockRect().Bottom - AppBarModule.Manager.GetDockRect().Top)
        End If
        CheckDockMode()

        Dim index As Integer = 0
        ' Slot 0 is always the notice feed with fixed options; slots 1 up to the stored count are
        ' read from the registry subkeys feed\1, feed\2 and so on. A missing count reads as 0,
        ' which yields only the notice feed.
        For index = 0 To CInt(GetSetting(My.Application.Info.AssemblyName, "feed", "count", "0"))
            Dim beforeTitle As String = ""
            Dim records() As AppGlobals.ArticleRecord = {}
            Dim options As AppGlobals.ReaderOptions
            Dim lastUpdate As AppGlobals.LastUpdate
            If index = 0 Then
                options.IsTitleFixed = True
                options.FixedTitle = "お知らせ"
                ' The notice URL carries the version as major.minor with a two-digit minor, so
                ' version 2.5 is sent as 2.05.
                options.Url = "http://www." & AppGlobals.ProductDomain & "/soft_message/superfeedreader/?ver=" _
                                    & My.Application.Info.Version.Major.ToString() & "." & My.Application.Info.Version.Minor.ToString("00")
                ' Intervals are in minutes; 60 * 24 is one day.
                options.UpdateInterval = 60 * 24
                options.MaxCount = 10
                options.BoldWords = ""
                options.OnlyBold = False
                options.OnlyBoldFormatIsNormal = True
                options.HideWords = ""
                options.WordWrap = True
                options.NoCache = True

                records = {}
            Else
                ' Registry value names do not all match the field names. For example, IsTitleFixed
                ' is stored as "TitleFix" and UpdateInterval as "Timer".
                ' OnFormClosing must write the same names.
                options.IsTitleFixed = CInt(GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "TitleFix", "0")) = 1
                options.FixedTitle = GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "TitleByFix", "")
                options.Url = GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "Url", "")
                options.UpdateInterval = CInt(GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "Timer", "10"))
                options.MaxCount = CInt(GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "MaxCount", "10"))
                options.BoldWords = GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "BoldString", "")

                ' Word lists are tab-separated. A stored list with no tab is taken as
                ' space-separated and converted, so "a b" becomes a and b joined by a tab.
                If options.BoldWords <> "" AndAlso options.BoldWords.IndexOf(vbTab) = -1 Then
                    options.BoldWords = options.BoldWords.Replace(" ", vbTab)
                End If

                options.OnlyBold = CInt(GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "OnlyBold", "0")) = 1
                options.OnlyBoldFormatIsNormal = CInt(GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "OnlyBoldFormatIsNormal", "1")) = 1
                options.HideWords = GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "HideString", "")
                If options.HideWords <> "" AndAlso options.HideWords.IndexOf(vbTab) = -1 Then
                    options.HideWords = options.HideWords.Replace(" ", vbTab)
                End If
                options.WordWrap = CInt(GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "Wardrap", "1")) = 1
                options.NoCache = CInt(GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "ExParam", "1")) = 1
                records = {}
            End If

            If records Is Nothing Then
                records = {}
            End If
            ' The read time defaults to Date.MinValue when the slot has none; CDate parses it in
            ' the current culture, the same form that ToString writes in OnFormClosing.
            lastUpdate.ReadUntil = CDate(GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "KidokuTime", Date.MinValue.ToString()))
            beforeTitle = GetSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "BeforeGetTitle", "")
            ' For the notice feed, a read time later than now is reset to Date.MinValue.
            If index = 0 And lastUpdate.ReadUntil > Now Then
                lastUpdate.ReadUntil = Date.MinValue
            End If
            ' Registry slots with an empty Url are skipped. The notice feed at index 0 is always
            ' added.
            If index = 0 Or options.Url <> "" Then
                AddFeed(options, lastUpdate, beforeTitle, records)
            End If
        Next
        ' Menu states depend on the final panel count, so they are set once, after all panels
        ' exist.
        UpdateMenuStates()
    End Sub

    ''' <summary>
    ''' Gives every panel four flags from its index i and the count n. The first two match the
    ''' limits in OnFeedMoveUp and OnFeedMoveDown: the first holds for i &gt; 1 and the second for 0
    ''' &lt; i &lt; n - 1, both only when n &gt; 2. The last two are False only for the notice feed.
    ''' With n = 4, panel 1 gets False, True, True, True, and panel 3 gets True, False, True, True.
    ''' </summary>
    Private Sub UpdateMenuStates()
        Dim index As Integer = 0
        For index = 0 To _feeds.Length - 1
            _feeds(index).SetMenuState(index > 1 And _feeds.Length > 2, index > 0 And index < _feeds.Length - 1 And _feeds.Length > 2, index <> 0, index <> 0)
        Next
    End Sub

    ''' <summary>
    ''' Drops the last panel; deleting any other panel first shifts sessions down in
    ''' OnDeleteFeedTimerTick. ReDim to -1 leaves an empty array rather than Nothing, so Length
    ''' stays usable.
    ''' </summary>
    Private Sub RemoveLastFeed()
        Dim last As Integer = _feeds.Length - 1
        Me.pneFeed2.Controls.Remove(_feeds(last))
        ' The removed panel is disposed so that its refresh timer stops with it.
        _feeds(last).Dispose()
        If last = 0 Then
            _feeds = Nothing
            ReDim _feeds(-1)
        Else
            ReDim Preserve _feeds(last - 1)
        End If
        UpdateLayout(False)
    End Sub

    ''' <summary>
    ''' Appends a panel at the end of _feeds, stacked under the previous one and starting at zero
    ''' height, wires its events to this form, and gives it a new session built from the options and
    ''' stored state, with all fetch status and item lists empty. The panel's Name is its array
    ''' index, which the edit, delete and move handlers parse back.
    ''' </summary>
    Private Sub AddFeed(ByVal options As AppGlobals.ReaderOptions, _
                        ByVal lastUpdate As AppGlobals.LastUpdate, _
                        ByVal beforeTitle As String, _
                        ByVal records() As AppGlobals.ArticleRecord)
        Dim index As Integer = Me._feeds.Length
        If index = 0 Then
            ' ReDim without Preserve is enough for the first slot; later slots must keep the
            ' existing panels.
            ReDim _feeds(index)
        Else
            ReDim Preserve _feeds(index)
        End If
        _feeds(index) = New FeedPanel
        Dim doc As AppGlobals.FeedDocument
        With _feeds(index)
            .Name = index.ToString()
            .Left = 0
            .Width = Me.pneFeed2.Width
            If index = 0 Then
                .Top = 0
            Else
                .Top = _feeds(index - 1).Bottom
            End If
            .Height = 0
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            .Visible = True
        End With
        Me.pneFeed2.Controls.Add(_feeds(index))

        AddHandler _feeds(index).MoveUp, New FeedPanel.MoveUpEventHandler(AddressOf OnFeedMoveUp)
        AddHandler _feeds(index).MoveDown, New FeedPanel.MoveDownEventHandler(AddressOf OnFeedMoveDown)
        AddHandler _feeds(index).Edit, New FeedPanel.EditEventHandler(AddressOf OnFeedEdit)
        AddHandler _feeds(index).Delete, New FeedPanel.DeleteEventHandler(AddressOf OnFeedDelete)
        AddHandler _feeds(index).[Error], New FeedPanel.ErrorEventHandler(AddressOf OnFeedError)
        AddHandler _feeds(index).UpgradeAvailable, New FeedPanel.UpgradeAvailableEventHandler(AddressOf OnUpgradeAvailable)
        AddHandler _feeds(index).GotFocus, New EventHandler(AddressOf OnFeedGotFocus)
        AddHandler _feeds(index).BeforeFetch, New FeedPanel.BeforeFetchEventHandler(AddressOf OnBeforeFetch)
        AddHandler _feeds(index).FetchCompleted, New FeedPanel.FetchCompletedEventHandler(AddressOf OnFetchCompleted)
        AddHandler _feeds(index).InfoWeb, New FeedPanel.InfoWebEventHandler(AddressOf OnInfoWeb)

        doc.Options = options
        doc.LastChecked = lastUpdate
        doc.Status.LastFetch = DateTime.MinValue
        doc.Status.NewestPublished = DateTime.MinValue
        doc.Status.ErrorMessage = ""
        doc.Status.ErrorCount = 0
        doc.Status.FetchNow = False
        doc.Status.KeepRetrying = False
        ' The channel title starts as the one saved from the last run; the link and all item
        ' arrays start empty.
        doc.Channel.Title = beforeTitle
        doc.Channel.Link = ""
        doc.Items = {}
        doc.OldItems = {}
        doc.FetchedChannel.Title = ""
        doc.FetchedChannel.Link = ""
        doc.Fetched = {}
        doc.FetchError = ""
        doc.ReadItems = records
        doc.LastFetched = {}
        doc.NoDateNoticeShown = False

        _feeds(index).SetSession(doc, True)
    End Sub

    ''' <summary>
    ''' Raised by a panel before it fetches; setting cancel stops that fetch. The checks run in
    ''' order: before the first fetch has completed only one may run; none start while dragging or
    ''' while a dialog is open; the theme's SimultaneousCount caps concurrent fetches unless it is
    ''' 0; and none start without a network. Only an allowed fetch increments _activeFetchCount and
    ''' locks the buttons, and OnFetchCompleted decrements it again.
    ''' </summary>
    Private Sub OnBeforeFetch(ByVal sender As Object, ByVal url As String, ByRef cancel As Boolean)
        cancel = False
        ' The count is 1 here because the first fetch is still open, so any second request is
        ' refused until that fetch completes.
        If Not _firstFetchDone And _activeFetchCount = 1 Then
            cancel = True
            Exit Sub
        End If
        If _isDragging Then
            cancel = True
            Exit Sub
        End If
        ' IsDialogOpen is set while a modal dialog is open, and no fetch starts during that time.
        If AppGlobals.IsDialogOpen Then
            cancel = True
            Exit Sub
        End If
        ' Example: with SimultaneousCount 3 and three fetches running, a fourth is refused.
        If AppGlobals.ActiveTheme.SimultaneousCount <> 0 AndAlso _activeFetchCount >= AppGlobals.ActiveTheme.SimultaneousCount Then
            cancel = True
            Exit Sub
        End If
        If Not System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
            cancel = True
            Exit Sub
        End If
        _activeFetchCount = _activeFetchCount + 1
        LockButtons()
    End Sub

    ''' <summary>
    ''' Closes one fetch counted by OnBeforeFetch. The first completion lifts the one-at-a-time
    ''' start-up limit, the buttons unlock when no fetch remains, and layout runs again because
    ''' panel heights may have changed.
    ''' </summary>
    Private Sub OnFetchCompleted(ByVal sender As Object)
        _activeFetchCount = _activeFetchCount - 1
        If Not _firstFetchDone Then
            _firstFetchDone = True
        End If
        If _activeFetchCount = 0 Then
            UnlockButtons()
        End If
        UpdateLayout(False)
    End Sub

    ''' <summary>
    ''' Restores the three picture buttons and the capture view; stopping timCloseButtonEnabled
    ''' cancels the pending unlock from its tick.
    ''' </summary>
    Private Sub UnlockButtons()
        timCloseButtonEnabled.Enabled = False
        picClose.Image = CloseImages.Images("Normal")
        picOption.Image = OptionImages.Images("Normal")
        picAdd.Image = AddImages.Images("Normal")
        picClose.Enabled = True
        picOption.Enabled = True
        picAdd.Enabled = True
        CaptureWindowView.Enabled = True
    End Sub

    ''' <summary>
    ''' Disables the buttons while fetches run. Turning the timer off and on restarts its interval,
    ''' so OnCloseButtonTimerTick unlocks them one interval after the latest fetch started, even if
    ''' _activeFetchCount has not reached zero.
    ''' </summary>
    Private Sub LockButtons()
        timCloseButtonEnabled.Enabled = False
        timCloseButtonEnabled.Enabled = True
        picClose.Image = CloseImages.Images("Disabled")
        picOption.Image = OptionImages.Images("Disabled")
        picAdd.Image = AddImages.Images("Disabled")
        picClose.Enabled = False
        picOption.Enabled = False
        picAdd.Enabled = False
        CaptureWindowView.Enabled = False
    End Sub

    ''' <summary>
    ''' A focus change inside any panel activates the whole window.
    ''' </summary>
    Private Sub OnFeedGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Shows the edit dialog filled from the panel's session and, on OK, writes the changed options
    ''' back with SetSession. The URL box is filled but never read back, so the feed keeps its URL.
    ''' </summary>
    Private Sub OnFeedEdit(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer = Integer.Parse(DirectCast(sender, FeedPanel).Name)
        AppGlobals.IsDialogOpen = True
        Using dialog As New EditFeedForm
            Dim doc As AppGlobals.FeedDocument
            Dim url As String
            With dialog
                doc = DirectCast(sender, FeedPanel)._session
                If doc.Options.IsTitleFixed Then
                    .FixedTitleRadio.Checked = True
                    .TitleBox.Text = doc.Options.FixedTitle
                Else
                    .AutoTitleRadio.Checked = True
                    .TitleBox.Text = ""
                End If
                url = doc.Options.Url
                ' URLs that contain the redirect address held in AppGlobals are shown as a
                ' placeholder tag plus the query string after the question mark, and the box is
                ' disabled.
                If url.IndexOf(AppGlobals.AmazonRedirectUrl) <> -1 Then
                    url = "<amazoncgi>" & url.Substring(url.IndexOf("?") + 1)
                    .UrlBox.Enabled = False
                Else
                    .UrlBox.Enabled = True
                End If
                .UrlBox.Text = url
                .IntervalComboBox.Text = doc.Options.UpdateInterval.ToString()
                .MaxCountComboBox.Text = doc.Options.MaxCount.ToString()
                .BoldStringBox.Text = doc.Options.BoldWords.Replace(vbTab, vbCrLf)
                ' The only-bold settings have no effect without bold words, so an empty list shows
                ' them as unchecked with normal format checked; the same defaults are forced on
                ' save.
                If doc.Options.BoldWords = "" Then
                    .OnlyBoldCheck.Checked = False
                    .NormalFormatCheck.Checked = True
                Else
                    .OnlyBoldCheck.Checked = doc.Options.OnlyBold
                    If .OnlyBoldCheck.Checked Then
                        .NormalFormatCheck.Checked = doc.Options.OnlyBoldFormatIsNormal
                    Else
                        .NormalFormatCheck.Checked = True
                    End If
                End If
                .ExcludeStringBox.Text = doc.Options.HideWords.Replace(vbTab, vbCrLf)
                .WordWrapCheckBox.Checked = doc.Options.WordWrap
                .RandomParamCheck.Checked = doc.Options.NoCache
                .RefreshControlStates()
                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    doc.Options.IsTitleFixed = .FixedTitleRadio.Checked
                    If .FixedTitleRadio.Checked Then
                        doc.Options.FixedTitle = .TitleBox.Text
                    Else
                        doc.Options.FixedTitle = ""
                    End If
                    ' Feeds whose URL contains AppGlobals.ProductDomain are held to at least 120
                    ' minutes; a lower entry is raised to 120 and the user is told. The check uses
                    ' the stored URL, which this dialog cannot change.
                    If doc.Options.Url.IndexOf(AppGlobals.ProductDomain) <> -1 Then
                        If Integer.Parse(.IntervalComboBox.Text) < 120 Then
                            Messages.ShowMessage("このサイトへの最低更新間隔は、" & 120 & "分となります。", MsgBoxStyle.Information, My.Application.Info.Title, 0)
                            doc.Options.UpdateInterval = 120
                        Else
                            doc.Options.UpdateInterval = Integer.Parse(.IntervalComboBox.Text)
                        End If
                    Else
                        doc.Options.UpdateInterval = Integer.Parse(.IntervalComboBox.Text)
                    End If
                    doc.Options.MaxCount = Integer.Parse(.MaxCountComboBox.Text)
                    ' Normalises the dialog text to the tab-separated form: CR is removed, each LF
                    ' becomes a tab, a final tab is added, runs of tabs collapse to one and a lone
                    ' tab becomes empty. Red, blank line, blue becomes red, two tabs, blue, then
                    ' red, tab, blue, tab.
                    doc.Options.BoldWords = .BoldStringBox.Text.Replace(vbCr, "").Replace(vbLf, vbTab)
                    If doc.Options.BoldWords <> "" AndAlso doc.Options.BoldWords.Substring(doc.Options.BoldWords.Length - 1, 1) <> vbTab Then
                        doc.Options.BoldWords = doc.Options.BoldWords & vbTab
                    End If
                    Do Until doc.Options.BoldWords.IndexOf(vbTab & vbTab) = -1
                        doc.Options.BoldWords = doc.Options.BoldWords.Replace(vbTab & vbTab, vbTab)
                    Loop
                    If doc.Options.BoldWords = vbTab Then
                        doc.Options.BoldWords = ""
                    End If
                    If .BoldStringBox.Text = "" Then
                        doc.Options.OnlyBold = False
                        doc.Options.OnlyBoldFormatIsNormal = True
                    Else
                        doc.Options.OnlyBold = .OnlyBoldCheck.Checked
                        If .OnlyBoldCheck.Checked Then
                            doc.Options.OnlyBoldFormatIsNormal = .NormalFormatCheck.Checked
                        Else
                            doc.Options.OnlyBoldFormatIsNormal = True
                        End If
                    End If
                    ' Hide words go through the same normalisation as bold words.
                    doc.Options.HideWords = .ExcludeStringBox.Text.Replace(vbCr, "").Replace(vbLf, vbTab)
                    If doc.Options.HideWords <> "" AndAlso doc.Options.HideWords.Substring(doc.Options.HideWords.Length - 1, 1) <> vbTab Then
                        doc.Options.HideWords = doc.Options.HideWords & vbTab
                    End If
                    Do Until doc.Options.HideWords.IndexOf(vbTab & vbTab) = -1
                        doc.Options.HideWords = doc.Options.HideWords.Replace(vbTab & vbTab, vbTab)
                    Loop
                    If doc.Options.HideWords = vbTab Then
                        doc.Options.HideWords = ""
                    End If
                    doc.Options.WordWrap = .WordWrapCheckBox.Checked
                    doc.Options.NoCache = .RandomParamCheck.Checked
                    ' SetSession is what makes the edits take effect. Only the two word lists are
                    ' written to the registry now; the other options are saved in OnFormClosing.
                    DirectCast(sender, FeedPanel).SetSession(doc, True)
                    SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "BoldString", _feeds(index)._session.Options.BoldWords)
                    SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "HideString", _feeds(index)._session.Options.HideWords)
                End If
            End With
        End Using
        AppGlobals.IsDialogOpen = False
    End Sub

    ''' <summary>
    ''' A panel error is treated as fatal: the message is shown with a note that the application
    ''' will end, and the form closes, which saves settings through OnFormClosing.
    ''' </summary>
    Private Sub OnFeedError(ByVal sender As Object, ByVal message As String)
        Messages.ShowMessage(message & vbCrLf & "アプリケーションを終了します。", MsgBoxStyle.Critical, My.Application.Info.Title, 0)
        Me.Close()
    End Sub

    'webbrowser系
    Private Sub OnInfoWeb(ByVal url As String, ByVal browserHeight As Integer)
        pneBottom.Height = picAdd.Bottom + 10 + browserHeight
        pneBottom.Top = Me.Height - 10 - pneBottom.Height
        If pneBottom.Top - pneFeed1.Top < 0 Then
            Me.Height = Me.Height - (pneBottom.Top - pneFeed1.Top)
        End If
        pneFeed1.Height = pneBottom.Top - pneFeed1.Top
        ScrollDownPicture.Top = pneFeed1.Height - ScrollDownPicture.Height
        ' Clearing the flag lets the first page load inside the browser;
        ' OnBrowserDocumentCompleted sets it again once that page is complete.
        _browserLoaded = False
        With BottomBrowser
            .Location = New Point(0, picAdd.Bottom + 10)
            .Size = New Size(pneBottom.Width, browserHeight)
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            .Url = New Uri(url)
            .Visible = True
        End With
        UpdateLayout(False)
    End Sub

    ''' <summary>
    ''' Writes the upgrade program embedded in the resources to the temp folder, replacing any older
    ''' copy, and starts it with one quoted argument: this program's path, the URL and a 1 or 0
    ''' flag, joined by semicolons. Any failure, including the refusal raised when running from a
    ''' bin folder, is shown as a message, and the form closes in every case.
    ''' </summary>
    Private Sub OnUpgradeAvailable(ByVal url As String, ByVal webReadPattern As Boolean)
        Try
            Dim upgradeData As Byte() = My.Resources.UpgradeData
            Dim tempPath As String = System.IO.Path.GetTempPath()
            ' The path gets a trailing backslash only when GetTempPath returned one without it.
            If tempPath.Substring(tempPath.Length - 1) <> "\" Then
                tempPath = tempPath & "\"
            End If
            Dim fileName As String = "CYMENEX_Upgrade.exe"
            Dim fullPath As String = tempPath & fileName
            If System.IO.File.Exists(fullPath) Then
                System.IO.File.Delete(fullPath)
            End If
            Using fs As IO.FileStream = New IO.FileStream( _
                        fullPath, IO.FileMode.Create, IO.FileAccess.Write)
                fs.Write(upgradeData, 0, upgradeData.Length)
            End Using
            Dim exePath As String = System.Reflection.Assembly.GetExecutingAssembly().Location
            If exePath.IndexOf("\bin\") <> -1 Then
                Err.Raise(&HFFFF&, , "開発環境では実行不可")
            End If
            'ダウンロードexe起動
            Dim startInfo As System.Diagnostics.ProcessStartInfo
            startInfo = New System.Diagnostics.ProcessStartInfo
            startInfo.FileName = fullPath
            ' IIf returns Object, hence the ToString on the flag.
            startInfo.Arguments = """" & exePath & ";" & url & ";" & IIf(webReadPattern, "1", "0").ToString() & """"
            System.Diagnostics.Process.Start(startInfo)
        Catch ex As Exception
            Messages.ShowMessage(ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title, 0)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Defers the deletion to DeleteFeedTimer, with the index in its Tag, so the sending panel's
    ''' event returns before sessions are shifted and the last panel is disposed.
    ''' </summary>
    Private Sub OnFeedDelete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer = Integer.Parse(DirectCast(sender, FeedPanel).Name)
        DeleteFeedTimer.Tag = index
        DeleteFeedTimer.Interval = 1
        DeleteFeedTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Swaps this panel's session with the one above and leaves the panels and their Names in
    ''' place; index 1 cannot move up, so the notice feed stays first.
    ''' </summary>
    Private Sub OnFeedMoveUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer = Integer.Parse(DirectCast(sender, FeedPanel).Name)
        If index <= 1 Then
            Exit Sub
        End If
        Dim current As AppGlobals.FeedDocument = _feeds(index)._session
        Dim previous As AppGlobals.FeedDocument = _feeds(index - 1)._session
        _feeds(index - 1).SetSession(current, False)
        _feeds(index).SetSession(previous, False)
        UpdateLayout(False)
    End Sub

    ''' <summary>
    ''' Swaps this panel's session with the one below; the last panel cannot move down.
    ''' </summary>
    Private Sub OnFeedMoveDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer = Integer.Parse(DirectCast(sender, FeedPanel).Name)
        If index >= _feeds.Length - 1 Then
            Exit Sub
        End If
        Dim current As AppGlobals.FeedDocument = _feeds(index)._session
        Dim following As AppGlobals.FeedDocument = _feeds(index + 1)._session
        _feeds(index + 1).SetSession(current, False)
        _feeds(index).SetSession(following, False)
        UpdateLayout(False)
    End Sub

    ''' <summary>
    ''' Restacks the panels after each one re-filters its content, then works out the visible feed
    ''' height, the scroll range and, when floating, the window height, and finally syncs the
    ''' background form.
    ''' </summary>
    Private Sub UpdateLayout(ByVal clear As Boolean)
        If _suppressLayout Then
            Exit Sub
        End If
        Dim index As Integer
        For index = 0 To _feeds.Length - 1
            ' RefreshFilter can change a panel's height, so each Top is taken from the previous
            ' panel's Bottom after that panel has been refreshed.
            _feeds(index).RefreshFilter()
            If index = 0 Then
                _feeds(index).Top = 0
            Else
                _feeds(index).Top = _feeds(index - 1).Bottom
            End If
        Next
        ' bottomY is the total content height inside pneFeed2.
        Dim bottomY As Integer = _feeds(_feeds.Length - 1).Bottom
        ' With only the notice feed left after the first fetch, the start-add picture is shown: a
        ' floating window grows by its height plus 32 pixels, and a docked one fills the feed
        ' area.
        If _feeds.Length = 1 And _firstFetchDone Then
            If AppBarModule.Manager.GetDockSide() = AppBarModule.DockSide.Floating Then
                bottomY = bottomY + (picStartAdd.Height + 32)
            Else
                bottomY = pneFeed1.Height
            End If
            picStartAdd.Visible = True
        Else
            picStartAdd.Visible = False
        End If

        Dim feedHeight, margin As Integer
        feedHeight = 0
        margin = 10
        ' Auto height: the feed area fits the content but stops at the bottom of the work area
        ' under the window. Example: with area.Bottom 1000, Top 200, pneFeed1.Top 40, bottom pane
        ' 40 and content 900, the sum 40 + 900 + 40 + 10 exceeds 800, so the feed area becomes 710
        ' and the rest scrolls.
        If AppGlobals.ActiveTheme.FormHeightTypeIsAuto Then
            feedHeight = bottomY
            If _feeds.Length > 0 Then
                Dim area As AppBarModule.DockRect = AppBarModule.Manager.GetDockArea(CInt(Me.Left + Me.Width / 2), CInt(Me.Top + Me.Height / 2))
                Dim available As Integer = area.Bottom - Me.Top
                If pneFeed1.Top + feedHeight + pneBottom.Height + margin > available Then
                    feedHeight = available - pneFeed1.Top - pneBottom.Height - margin
                End If
            End If
            ' The lower bound works out to 20 minus the 10-pixel margin, so the feed area is never
            ' under 10 pixels.
            Dim minHeight As Integer = Me.pneFeed1.Top + Me.pneBottom.Height + 20
            If feedHeight < minHeight - pneFeed1.Top - pneBottom.Height - margin Then
                feedHeight = minHeight - pneFeed1.Top - pneBottom.Height - margin
            End If
        Else
            ' Fixed height: the feed area is whatever the window leaves, so the height set in the
            ' floating branch below equals the current height.
            feedHeight = Me.Height - pneFeed1.Top - pneBottom.Height - margin
        End If
        Dim scrollValue As Integer = useVScroll.Value
        ' When the content shrank, the scroll position moves up by the same amount, but not below
        ' 0. Example: content going from 800 to 600 with Value 300 gives 100.
        If pneFeed2.Height - bottomY > 0 Then
            scrollValue = Math.Max(0, useVScroll.Value - (pneFeed2.Height - bottomY))
        End If
        pneFeed2.Height = bottomY

        ' The scroll range is the part of the content that does not fit; a range of 0 hides both
        ' arrow buttons.
        useVScroll.Maximum = Math.Max(0, bottomY - feedHeight)
        If useVScroll.Maximum = 0 Then
            ScrollUpPicture.Visible = False
            ScrollDownPicture.Visible = False
        Else
            ScrollUpPicture.Visible = (useVScroll.Value <> 0)
            ScrollDownPicture.Visible = (useVScroll.Value <> useVScroll.Maximum)
            ScrollUpPicture.BringToFront()
            ScrollDownPicture.BringToFront()
            ' Any exception from setting Value is swallowed, leaving whatever value the control
            ' then holds.
            Try
                useVScroll.Value = scrollValue
            Catch ex As Exception
            End Try
        End If
        ' A docked window keeps the dock rectangle's height and is only moved back to its corner;
        ' a floating window takes the computed height.
        If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Floating Then
            Me.Location = New System.Drawing.Point(AppBarModule.Manager.GetDockRect().Left, AppBarModule.Manager.GetDockRect().Top)
        Else
            Me.Height = pneFeed1.Top + feedHeight + pneBottom.Height + margin
        End If
        SyncBackgroundForm()
        Me.Refresh()
    End Sub

    Private Sub OnClosePictureMouseDown(ByVal sender As System.Object, _
                          ByVal e As System.Windows.Forms.MouseEventArgs) _
                          Handles picClose.MouseDown
        If e.Button = MouseButtons.Left Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fades the background form while the mouse is away and makes everything solid when it
    ''' returns; the mouse counts as inside up to 2 pixels beyond the window bounds. Outside,
    ''' opacity drops by 0.01 per tick toward the theme value. With theme opacity 70 and the 100 ms
    ''' interval set at load, going from 0.99 to 0.70 takes 29 ticks, about 3 seconds.
    ''' </summary>
    Private Sub OnOpacityTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpacityTimer.Tick

        Dim mousePosition As Point = System.Windows.Forms.Control.MousePosition
        Dim clientPosition As Point = Me.PointToClient(mousePosition)

        Dim offset As Integer = 2
        Dim mouseInForm As Boolean = (mousePosition.X >= Me.Left - offset _
                                      And mousePosition.X <= Me.Right + offset _
                                      And mousePosition.Y >= Me.Top - offset _
                                      And mousePosition.Y <= Me.Bottom + offset)

        If mouseInForm Then   '不透明
            ' Clearing the transparency key makes the whole form opaque, and the background form
            ' jumps straight back to 0.99 rather than fading in.
            If Me.TransparencyKey <> Color.Empty Then
                _backgroundForm.Opacity = 0.99
                Me.TransparencyKey = Color.Empty
            End If
        Else
            If Me.TransparencyKey = Color.Empty Then
                Me.TransparencyKey = Me.BackColor
            End If
            If _backgroundForm.Opacity > AppGlobals.ActiveTheme.Opacity / 100 Then
                _backgroundForm.Opacity = _backgroundForm.Opacity - 0.01
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws the theme's border colour as a 5-pixel bar near the top, inset 50 pixels from each
    ''' side, and a one-pixel frame around the form. The bar's span matches the part of the top band
    ''' that OnFormMouseMove gives the move cursor. Exceptions are swallowed, so a paint error never
    ''' propagates.
    ''' </summary>
    Private Sub OnFormPaint(ByVal sender As System.Object, _
                          ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            Dim borderColor As Color = AppGlobals.ActiveTheme.BorderColor
            Using borderBrush As New SolidBrush(borderColor), borderPen As New Pen(borderColor)
                e.Graphics.FillRectangle(borderBrush, 50, 4, Me.Width - 100, 5)
                e.Graphics.DrawRectangle(borderPen, 0, 0, Me.Width - 1, Me.Height - 1)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The tray menu is reused here without its close item and separator and opens to the left of
    ''' the button; OnTrayIconClick shows those items again.
    ''' </summary>
    Private Sub OnOptionPictureMouseDown(ByVal sender As System.Object, _
                                 ByVal e As System.Windows.Forms.MouseEventArgs) Handles picOption.MouseDown
        If e.Button = MouseButtons.Left Then
            CloseMenuItem.Visible = False
            TraySeparator.Visible = False
            Me.TrayMenu.Show(picOption, New Point(picOption.Width, picOption.Height), ToolStripDropDownDirection.Left)
        End If
    End Sub

    Private Sub OnCloseMenuClick(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles CloseMenuItem.Click
        Me.Close()
    End Sub

    Private Sub OnTrayIconClick(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles TrayIcon.Click
        TraySeparator.Visible = True
        CloseMenuItem.Visible = True
        Me.Activate()
    End Sub

    '変更を反映する
    Friend Sub ApplySettings()
        '背景色の反映
        Me.BackColor = AppGlobals.ActiveTheme.BackGroundColor
        ' Applies the active theme after the options dialog: colours, panels re-rendered with
        ' titles, layout and opacity. Panel 0 is not moved in the loop, because UpdateLayout sets
        ' its Top to 0.
        _backgroundForm.BackColor = AppGlobals.ActiveTheme.BackGroundColor
        useVScroll.ApplyColors()
        Dim index As Integer
        For index = 0 To _feeds.Length - 1
            _feeds(index).RefreshFilterWithTitle()
            If index <> 0 Then
                _feeds(index).Top = _feeds(index - 1).Bottom
            End If
        Next
        UpdateLayout(False)
        ' At full opacity the fade timer stops and all transparency is removed; otherwise the
        ' timer runs, and OnOpacityTimerTick moves toward the new value.
        If AppGlobals.ActiveTheme.Opacity = 100 Then
            OpacityTimer.Enabled = False
            _backgroundForm.Opacity = 1.0
            Me.Opacity = 1.0
            Me.TransparencyKey = Color.Empty
        Else
            OpacityTimer.Enabled = True
        End If

        If CaptureWindowView.Visible Then
            CaptureWindowView.ApplySettings()
        End If

    End Sub

    ''' <summary>
    ''' Snapshots the theme by deep copy before the dialog opens; on any result other than OK, a
    ''' copy of the snapshot is put back, so a cancelled dialog leaves the theme as it was.
    ''' ApplySettings runs either way.
    ''' </summary>
    Private Sub OnOptionMenuClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionMenuItem.Click
        AppGlobals.IsDialogOpen = True
        Dim backup As DisplaySettings = DirectCast(ObjectCloner.DeepCopy(AppGlobals.ActiveTheme), DisplaySettings)
        Using dialog As New OptionsForm
            With dialog
                .LoadSettings()
                If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                    AppGlobals.ActiveTheme = CType(ObjectCloner.DeepCopy(backup), DisplaySettings)
                End If
            End With
        End Using
        ApplySettings()
        AppGlobals.IsDialogOpen = False
    End Sub

    ''' <summary>
    ''' The background form is set from the old value before this form flips, so both end up equal
    ''' and the menu check mark follows.
    ''' </summary>
    Private Sub OnTopmostMenuClick(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles TopmostMenuItem.Click
        _backgroundForm.TopMost = Not Me.TopMost
        Me.TopMost = Not Me.TopMost
        Me.TopmostMenuItem.Checked = Me.TopMost
    End Sub

    Private Sub OnOptionPictureEnter(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles picOption.MouseEnter
        If picOption.Enabled Then
            picOption.Image = OptionImages.Images("Hover")
        Else
            picOption.Image = OptionImages.Images("Disabled")
        End If
    End Sub
    Private Sub OnOptionPictureLeave(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles picOption.MouseLeave
        If picOption.Enabled Then
            picOption.Image = OptionImages.Images("Normal")
        Else
            picOption.Image = OptionImages.Images("Disabled")
        End If
    End Sub

    Private Sub OnClosePictureEnter(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles picClose.MouseEnter
        If picClose.Enabled Then
            picClose.Image = CloseImages.Images("Hover")
        Else
            picClose.Image = CloseImages.Images("Disabled")
        End If
    End Sub
    Private Sub OnClosePictureLeave(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles picClose.MouseLeave
        If picClose.Enabled Then
            picClose.Image = CloseImages.Images("Normal")
        Else
            picClose.Image = CloseImages.Images("Disabled")
        End If
    End Sub

    ''' <summary>
    ''' Adds a feed from the add dialog. A trimmed URL equal to any panel's FeedUrl is refused;
    ''' otherwise the options are built with the same interval limit and word-list normalisation as
    ''' in OnFeedEdit, and the panel is appended with an empty read list.
    ''' </summary>
    Private Sub OnAddPictureMouseDown(ByVal sender As Object, _
                       ByVal e As System.Windows.Forms.MouseEventArgs) Handles picAdd.MouseDown
        Dim options As AppGlobals.ReaderOptions
        If e.Button = MouseButtons.Left Then
            AppGlobals.IsDialogOpen = True
            Using dialog As New FeedAddForm
                Dim lastUpdate As AppGlobals.LastUpdate
                With dialog
                    If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        Dim exists As Boolean = False
                        Dim index As Integer = 0
                        For index = 0 To _feeds.Length - 1
                            If _feeds(index).FeedUrl = .TxtUrl.Text.Trim() Then
                                exists = True
                                Exit For
                            End If
                        Next
                        If exists Then
                            Messages.ShowMessage("追加できません。" & vbCrLf & "このURLはすでに追加されています。", MsgBoxStyle.Exclamation, My.Application.Info.Title, 0)
                        Else
                            options.IsTitleFixed = .RbnTitleFix.Checked
                            If .RbnTitleFix.Checked Then
                                options.FixedTitle = .TxtTitle.Text
                            Else
                                options.FixedTitle = ""
                            End If
                            options.Url = .TxtUrl.Text.Trim()
                            If .TxtUrl.Text.IndexOf(AppGlobals.ProductDomain) <> -1 Then
                                If Integer.Parse(.CboTime.Text) < 120 Then
                                    Messages.ShowMessage("このサイトへの最低更新間隔は、" & 120 & "分となります。", MsgBoxStyle.Information, My.Application.Info.Title, 0)
                                    options.UpdateInterval = 120
                                Else
                                    options.UpdateInterval = Integer.Parse(.CboTime.Text)
                                End If
                            Else
                                options.UpdateInterval = Integer.Parse(.CboTime.Text)
                            End If
                            options.MaxCount = Integer.Parse(.CboMaxCount.Text)
                            options.BoldWords = .TxtBoldString.Text.Replace(vbCr, "").Replace(vbLf, vbTab)
                            If options.BoldWords <> "" AndAlso options.BoldWords.Substring(options.BoldWords.Length - 1, 1) <> vbTab Then
                                options.BoldWords = options.BoldWords & vbTab
                            End If
                            Do Until options.BoldWords.IndexOf(vbTab & vbTab) = -1
                                options.BoldWords = options.BoldWords.Replace(vbTab & vbTab, vbTab)
                            Loop
                            If options.BoldWords = vbTab Then
                                options.BoldWords = ""
                            End If
                            If .TxtBoldString.Text = "" Then
                                options.OnlyBold = False
                                options.OnlyBoldFormatIsNormal = True
                            Else
                                options.OnlyBold = .ChkOnlyBold.Checked
                                If .ChkOnlyBold.Checked Then
                                    options.OnlyBoldFormatIsNormal = .ChkOnlyBoldFormatIsNormal.Checked
                                Else
                                    options.OnlyBoldFormatIsNormal = True
                                End If
                            End If
                            options.HideWords = .TxtHideString.Text.Replace(vbCr, "").Replace(vbLf, vbTab)
                            If options.HideWords <> "" AndAlso options.HideWords.Substring(options.HideWords.Length - 1, 1) <> vbTab Then
                                options.HideWords = options.HideWords & vbTab
                            End If
                            Do Until options.HideWords.IndexOf(vbTab & vbTab) = -1
                                options.HideWords = options.HideWords.Replace(vbTab & vbTab, vbTab)
                            Loop
                            If options.HideWords = vbTab Then
                                options.HideWords = ""
                            End If
                            options.WordWrap = .ChkWardrap.Checked
                            options.NoCache = .ChkExParam.Checked

                            ' Date.MinValue as the read time is the same default a stored slot
                            ' gets when it has none.
                            lastUpdate.ReadUntil = Date.MinValue
                            ' Errors while creating the panel are reported, and the dialog input
                            ' is then discarded.
                            Try
                                Dim records As AppGlobals.ArticleRecord() = {}
                                AddFeed(options, lastUpdate, "", records)
                                UpdateMenuStates()
                            Catch ex As Exception
                                Messages.ShowMessage("追加できません。" & vbCrLf & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title, 0)
                            End Try
                        End If
                    End If
                End With
            End Using
            AppGlobals.IsDialogOpen = False
        End If
    End Sub

    Private Sub OnAddPictureEnter(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles picAdd.MouseEnter
        If picAdd.Enabled Then
            picAdd.Image = AddImages.Images("Hover")
        Else
            picAdd.Image = AddImages.Images("Disabled")
        End If
    End Sub
    Private Sub OnAddPictureLeave(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles picAdd.MouseLeave
        If picAdd.Enabled Then
            picAdd.Image = AddImages.Images("Normal")
        Else
            picAdd.Image = AddImages.Images("Disabled")
        End If
    End Sub

    ''' <summary>
    ''' Saves state for the next OnFormLoad: window bounds, topmost and dock side through
    ''' AppSettings, then the feed slots, then the theme; it finally releases any dock.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The capture window is closed through the same path as when the user closes it.
        If CaptureWindowView.IsWindowOpen Then
            CaptureWindowView.CloseWindow()
            OnCaptureWindowClosed()
        End If

        With _appSettings
            .TopMost = Me.TopMost
            .Left = Me.Left
            .Top = Me.Top
            .Width = Me.Width
            .Height = Me.Height
            .AppMode = AppBarModule.Manager.GetDockSide()
            .SaveSettings()
        End With

        Dim feedCount As Integer = _feeds.Length
        Dim index As Integer
        ' Subkeys from the new count up to the old count minus one are deleted, so removed feeds
        ' are not read back, and a missing subkey raises an error that is ignored. Example: with
        ' an old count of 5 and 3 panels now, slots 3 and 4 are deleted.
        For index = feedCount To CInt(GetSetting(My.Application.Info.AssemblyName, "feed", "count", "0")) - 1
            Try
                DeleteSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString())
            Catch ex As Exception
            End Try
        Next
        ' The stored count is the panel count including the notice feed.
        SaveSetting(My.Application.Info.AssemblyName, "feed", "count", _feeds.Length.ToString())

        For index = 0 To _feeds.Length - 1
            ' Slot 0 stores only its read time and last title, because its options are fixed in
            ' OnFormLoad.
            If index <> 0 Then
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "TitleFix", IIf(_feeds(index)._session.Options.IsTitleFixed, "1", "0").ToString())
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "TitleByFix", _feeds(index)._session.Options.FixedTitle)
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "Url", _feeds(index)._session.Options.Url)
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "Timer", _feeds(index)._session.Options.UpdateInterval.ToString())
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "MaxCount", _feeds(index)._session.Options.MaxCount.ToString())
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "BoldString", _feeds(index)._session.Options.BoldWords)
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "OnlyBold", IIf(_feeds(index)._session.Options.OnlyBold, "1", "0").ToString())
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "OnlyBoldFormatIsNormal", IIf(_feeds(index)._session.Options.OnlyBoldFormatIsNormal, "1", "0").ToString())
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "HideString", _feeds(index)._session.Options.HideWords)
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "Wardrap", IIf(_feeds(index)._session.Options.WordWrap, "1", "0").ToString())
                SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "ExParam", IIf(_feeds(index)._session.Options.NoCache, "1", "0").ToString())
            End If
            SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "KidokuTime", _feeds(index)._session.LastChecked.ReadUntil.ToString())
            SaveSetting(My.Application.Info.AssemblyName, "feed\" & index.ToString(), "BeforeGetTitle", _feeds(index)._session.Channel.Title)
        Next

        'レジストリ書き込み
        AppGlobals.ActiveTheme.SaveSettings()

        ' A docked window releases its dock before exit; the side itself was already saved as
        ' AppMode above.
        If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Floating Then
            AppBarModule.Manager.Undock()
        End If
    End Sub

    ''' <summary>
    ''' Runs once per delete. Sessions from the deleted index onward move up one panel, then the
    ''' last panel is removed. Example with panels 0 to 3 and index 1: panel 1 takes session 2,
    ''' panel 2 takes session 3, and panel 3 is disposed.
    ''' </summary>
    Private Sub OnDeleteFeedTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFeedTimer.Tick
        DeleteFeedTimer.Enabled = False
        Dim deleteIndex As Integer = Integer.Parse(DeleteFeedTimer.Tag.ToString())
        Dim index As Integer = deleteIndex
        For index = deleteIndex To _feeds.Length - 2
            _feeds(index).SetSession(_feeds(index + 1)._session, False)
        Next
        RemoveLastFeed()
        UpdateMenuStates()
    End Sub

    Private Sub OnFormResize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        SyncBackgroundForm()
    End Sub

    ''' <summary>
    ''' Keeps the background form exactly under this form, including its visibility; it runs on
    ''' every resize and at the end of UpdateLayout, and does nothing before OnFormLoad has created
    ''' the background form.
    ''' </summary>
    Friend Sub SyncBackgroundForm()
        If _backgroundForm IsNot Nothing Then
            With _backgroundForm
                .Location = Me.Location
                .Size = Me.Size
                .Visible = Me.Visible
            End With
        End If
    End Sub

    ''' <summary>
    ''' Keys.Menu is the Alt key: pressing or releasing it during a move drag near an edge shows or
    ''' hides the preview without waiting for the next mouse move.
    ''' </summary>
    Friend Sub OnFormKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Menu AndAlso _isDragging AndAlso _nearDockEdge AndAlso _dockForm IsNot Nothing Then
            _dockForm.Visible = True
        End If
    End Sub

    Friend Sub OnFormKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Menu AndAlso _isDragging AndAlso _nearDockEdge AndAlso _dockForm IsNot Nothing Then
            _dockForm.Visible = False
        End If
    End Sub

    Private Sub OnAboutMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        AppGlobals.IsDialogOpen = True
        My.Forms.AboutForm.ShowDialog()
        AppGlobals.IsDialogOpen = False
    End Sub

    ''' <summary>
    ''' Scrolling moves the content panel up by the scroll value and updates which arrow buttons are
    ''' shown.
    ''' </summary>
    Private Sub OnScrollChanged(ByVal value As Integer) Handles useVScroll.ScrollChanged
        pneFeed2.Top = -1 * value
        ScrollUpPicture.Visible = (value <> 0)
        ScrollDownPicture.Visible = (value <> useVScroll.Maximum)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The wheel over the window scrolls the feeds; with Ctrl alone held, it changes all three
    ''' theme fonts by one point instead. The Static busy flag rejects re-entry, which the
    ''' Application.DoEvents call below could otherwise cause, and every exit path clears it.
    ''' </summary>
    Private Sub OnMouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pneBottom.MouseWheel _
            , picAdd.MouseWheel, picOption.MouseWheel, picClose.MouseWheel, pneFeed1.MouseWheel, pneFeed2.MouseWheel
        Static busy As Boolean = False
        If busy Then
            Exit Sub
        End If
        busy = True
        ' ModifierKeys must equal Control exactly, so Ctrl with Shift falls through to scrolling.
        If Control.ModifierKeys = Keys.Control Then
            If _activeFetchCount = 0 Then
                'スケール変更（文字の大きさ）
                Dim titleSize As Single = 0
                Dim linkSize As Single = 0
                Dim noLinkSize As Single = 0
                If e.Delta > 0 Then
                    titleSize = AppGlobals.ActiveTheme.TitleTextFont.Size + 1
                    linkSize = AppGlobals.ActiveTheme.LinkTextFont.Size + 1
                    noLinkSize = AppGlobals.ActiveTheme.NoLinkTextFont.Size + 1
                Else
                    titleSize = AppGlobals.ActiveTheme.TitleTextFont.Size - 1
                    linkSize = AppGlobals.ActiveTheme.LinkTextFont.Size - 1
                    noLinkSize = AppGlobals.ActiveTheme.NoLinkTextFont.Size - 1
                End If
                ' All three sizes must stay within 5 to 30 points, or none of them change.
                ' Example: a title at 30 and links at 12 stepping up would give 31, so nothing
                ' changes.
                If titleSize < 5 Or linkSize < 5 Or noLinkSize < 5 Then
                    busy = False
                    Exit Sub
                End If
                If titleSize > 30 Or linkSize > 30 Or noLinkSize > 30 Then
                    busy = False
                    Exit Sub
                End If

                With AppGlobals.ActiveTheme
                    .TitleTextFont = New Font(.TitleTextFont.Name, titleSize, .TitleTextFont.Style)
                    .LinkTextFont = New Font(.LinkTextFont.Name, linkSize, .LinkTextFont.Style)
                    .NoLinkTextFont = New Font(.NoLinkTextFont.Name, noLinkSize, .NoLinkTextFont.Style)
                End With
                For index As Integer = 0 To _feeds.Length - 1
                    _feeds(index).RefreshFilterWithTitle()
                    If index <> 0 Then
                        _feeds(index).Top = _feeds(index - 1).Bottom
                    End If
                Next
                UpdateLayout(False)
                Application.DoEvents()
            End If
        Else
            ' Without Ctrl, the wheel delta goes straight to the scroll control.
            useVScroll.ScrollByDelta(e.Delta)
        End If

        busy = False
    End Sub

    ''' <summary>
    ''' Only a completed real page sets _browserLoaded; about:blank and empty URLs do not.
    ''' </summary>
    Private Sub OnBrowserDocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles BottomBrowser.DocumentCompleted
        If BottomBrowser.ReadyState = WebBrowserReadyState.Complete Then
            If e.Url.ToString.ToUpper <> "about:blank".ToUpper AndAlso _
               Not e.Url.ToString = "" _
               Then
                _browserLoaded = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Once a page has loaded, any further navigation to a real URL that does not target _blank is
    ''' cancelled. http and https addresses are then opened through the shell by Process.Start, and
    ''' other schemes are simply dropped.
    ''' </summary>
    Private Sub OnBrowserNavigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles BottomBrowser.Navigating
        If _browserLoaded AndAlso _
           (e.Url.ToString.ToUpper <> "about:blank".ToUpper AndAlso _
            Not e.Url.ToString = "" And _
            e.TargetFrameName <> "_blank") _
            Then
            e.Cancel = True
            If e.Url.Scheme = Uri.UriSchemeHttp OrElse e.Url.Scheme = Uri.UriSchemeHttps Then
                Dim browserProcess As New Process
                browserProcess.StartInfo.FileName = e.Url.ToString
                browserProcess.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hovering an arrow activates the window, switches to the hover colours and starts the repeat
    ''' timer, which scrolls one step per tick until the mouse leaves.
    ''' </summary>
    Private Sub OnScrollUpEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollUpPicture.MouseEnter
        Me.Activate()
        _scrollUpHover = True
        ScrollUpPicture.Refresh()
        ScrollUpTimer.Enabled = True
    End Sub

    Private Sub OnScrollUpLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollUpPicture.MouseLeave
        ScrollUpTimer.Enabled = False
        _scrollUpHover = False
        ScrollUpPicture.Refresh()
    End Sub
    Private Sub OnScrollDownEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollDownPicture.MouseEnter
        Me.Activate()
        _scrollDownHover = True
        ScrollDownPicture.Refresh()
        ScrollDownTimer.Enabled = True
    End Sub

    Private Sub OnScrollDownLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollDownPicture.MouseLeave
        ScrollDownTimer.Enabled = False
        _scrollDownHover = False
        ScrollDownPicture.Refresh()
    End Sub

    ''' <summary>
    ''' Paints the up button in two clipped layers: a half-ellipse in the scroll background colour,
    ''' then an arrow in the bar colour. Each is filled with a vertical gradient from 20 lighter to
    ''' 20 darker than the base and edged 80 darker, with channels clamped to 0 to 255. Example:
    ''' base 100, 150, 250 gives light 120, 170, 255, dark 80, 130, 230 and edge 20, 70, 170.
    ''' </summary>
    Private Sub OnScrollUpPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ScrollUpPicture.Paint
        Dim bounds As New RectangleF(0, 0, ScrollUpPicture.Width - 1, ScrollUpPicture.Height - 1)
        Dim red As Integer = 0
        Dim green As Integer = 0
        Dim blue As Integer = 0
        Dim lightColor As Color = Color.Empty
        Dim darkColor As Color = Color.Empty
        Dim edgeColor As Color = Color.Empty
        Dim brush As System.Drawing.Drawing2D.LinearGradientBrush = Nothing
        Dim pen As Pen = Nothing
        'ボタン色
        If _scrollUpHover Then
            red = AppGlobals.ActiveTheme.ScrollBackColorHover.R
            green = AppGlobals.ActiveTheme.ScrollBackColorHover.G
            blue = AppGlobals.ActiveTheme.ScrollBackColorHover.B
        Else
            red = AppGlobals.ActiveTheme.ScrollBackColor.R
            green = AppGlobals.ActiveTheme.ScrollBackColor.G
            blue = AppGlobals.ActiveTheme.ScrollBackColor.B
        End If
        lightColor = Color.FromArgb(Math.Min(255, red + 20), Math.Min(255, green + 20), Math.Min(255, blue + 20))
        darkColor = Color.FromArgb(Math.Max(0, red - 20), Math.Max(0, green - 20), Math.Max(0, blue - 20))
        edgeColor = Color.FromArgb(Math.Max(0, red - 80), Math.Max(0, green - 80), Math.Max(0, blue - 80))
        brush = New System.Drawing.Drawing2D.LinearGradientBrush(bounds, _
                                                                 lightColor, _
                                                                 darkColor, _
                                                                 System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        pen = New Pen(edgeColor)
        ' The ellipse is twice the button height across and centred on the top edge, so only its
        ' lower half falls inside the button, giving a tab that hangs from the top.
        Dim circle As New RectangleF(CInt(ScrollUpPicture.Width / 2 - ScrollUpPicture.Height), -1 * ScrollUpPicture.Height, ScrollUpPicture.Height * 2, 2 * ScrollUpPicture.Height - 1)
        Dim ellipsePath As New System.Drawing.Drawing2D.GraphicsPath()
        ellipsePath.AddEllipse(circle)
        e.Graphics.SetClip(ellipsePath)
        e.Graphics.FillRectangle(brush, bounds)
        ' The outline is the bounds rectangle drawn under the same clip, so only the parts of its
        ' edges inside the shape appear.
        e.Graphics.DrawRectangle(pen, Rectangle.Ceiling(bounds))
        e.Graphics.ResetClip()
        ellipsePath.Dispose()
        pen.Dispose()
        brush.Dispose()
        If _scrollUpHover Then
            red = AppGlobals.ActiveTheme.ScrollBarColorHover.R
            green = AppGlobals.ActiveTheme.ScrollBarColorHover.G
            blue = AppGlobals.ActiveTheme.ScrollBarColorHover.B
        Else
            red = AppGlobals.ActiveTheme.ScrollBarColor.R
            green = AppGlobals.ActiveTheme.ScrollBarColor.G
            blue = AppGlobals.ActiveTheme.ScrollBarColor.B
        End If
        lightColor = Color.FromArgb(Math.Min(255, red + 20), Math.Min(255, green + 20), Math.Min(255, blue + 20))
        darkColor = Color.FromArgb(Math.Max(0, red - 20), Math.Max(0, green - 20), Math.Max(0, blue - 20))
        edgeColor = Color.FromArgb(Math.Max(0, red - 80), Math.Max(0, green - 80), Math.Max(0, blue - 80))
        brush = New System.Drawing.Drawing2D.LinearGradientBrush(bounds, _
                                                                 lightColor, _
                                                                 darkColor, _
                                                                 System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        pen = New Pen(edgeColor)
        Dim polygonPath As New System.Drawing.Drawing2D.GraphicsPath()
        ' Eight points close the arrow back at its tip: a head one height wide and half a height
        ' tall above a shaft half a height wide. With width 60 and height 20, the tip is at 30,0,
        ' the head corners at 40,10 and 20,10, and the shaft spans x 25 to 35 down to y 20.
        Dim arrow(7) As Point
        arrow(0) = New Point(CType(ScrollUpPicture.Width / 2, Integer), 0)
        arrow(1) = New Point(CType(ScrollUpPicture.Width / 2 + ScrollUpPicture.Height / 2, Integer), CType(ScrollUpPicture.Height / 2, Integer))
        arrow(2) = New Point(CType(ScrollUpPicture.Width / 2 + ScrollUpPicture.Height / 4, Integer), CType(ScrollUpPicture.Height / 2, Integer))
        arrow(3) = New Point(CType(ScrollUpPicture.Width / 2 + ScrollUpPicture.Height / 4, Integer), ScrollUpPicture.Height)
        arrow(4) = New Point(CType(ScrollUpPicture.Width / 2 - ScrollUpPicture.Height / 4, Integer), ScrollUpPicture.Height)
        arrow(5) = New Point(CType(ScrollUpPicture.Width / 2 - ScrollUpPicture.Height / 4, Integer), CType(ScrollUpPicture.Height / 2, Integer))
        arrow(6) = New Point(CType(ScrollUpPicture.Width / 2 - ScrollUpPicture.Height / 2, Integer), CType(ScrollUpPicture.Height / 2, Integer))
        arrow(7) = New Point(CType(ScrollUpPicture.Width / 2, Integer), 0)
        polygonPath.AddPolygon(arrow)
        e.Graphics.SetClip(polygonPath)
        e.Graphics.FillRectangle(brush, bounds)
        e.Graphics.DrawRectangle(pen, Rectangle.Ceiling(bounds))
        e.Graphics.ResetClip()
        polygonPath.Dispose()
        pen.Dispose()
        brush.Dispose()
    End Sub

    ''' <summary>
    ''' Mirror of OnScrollUpPaint: the ellipse starts at y 0, so its upper half shows, and the
    ''' arrow's tip is at the bottom edge.
    ''' </summary>
    Private Sub OnScrollDownPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ScrollDownPicture.Paint
        Dim bounds As New RectangleF(0, 0, ScrollDownPicture.Width - 1, ScrollDownPicture.Height - 1)
        Dim red As Integer = 0
        Dim green As Integer = 0
        Dim blue As Integer = 0
        Dim lightColor As Color = Color.Empty
        Dim darkColor As Color = Color.Empty
        Dim edgeColor As Color = Color.Empty
        Dim brush As System.Drawing.Drawing2D.LinearGradientBrush = Nothing
        Dim pen As Pen = Nothing
        'ボタン色
        If _scrollDownHover Then
            red = AppGlobals.ActiveTheme.ScrollBackColorHover.R
            green = AppGlobals.ActiveTheme.ScrollBackColorHover.G
            blue = AppGlobals.ActiveTheme.ScrollBackColorHover.B
        Else
            red = AppGlobals.ActiveTheme.ScrollBackColor.R
            green = AppGlobals.ActiveTheme.ScrollBackColor.G
            blue = AppGlobals.ActiveTheme.ScrollBackColor.B
        End If
        lightColor = Color.FromArgb(Math.Min(255, red + 20), Math.Min(255, green + 20), Math.Min(255, blue + 20))
        darkColor = Color.FromArgb(Math.Max(0, red - 20), Math.Max(0, green - 20), Math.Max(0, blue - 20))
        edgeColor = Color.FromArgb(Math.Max(0, red - 80), Math.Max(0, green - 80), Math.Max(0, blue - 80))
        brush = New System.Drawing.Drawing2D.LinearGradientBrush(bounds, _
                                                                 lightColor, _
                                                                 darkColor, _
                                                                 System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        pen = New Pen(edgeColor)
        Dim circle As New RectangleF(CInt(ScrollDownPicture.Width / 2 - ScrollDownPicture.Height), 0, ScrollDownPicture.Height * 2, 2 * ScrollDownPicture.Height - 1)
        Dim ellipsePath As New System.Drawing.Drawing2D.GraphicsPath()
        ellipsePath.AddEllipse(circle)
        e.Graphics.SetClip(ellipsePath)
        e.Graphics.FillRectangle(brush, bounds)
        e.Graphics.DrawRectangle(pen, Rectangle.Ceiling(bounds))
        e.Graphics.ResetClip()
        ellipsePath.Dispose()
        pen.Dispose()
        brush.Dispose()
        If _scrollDownHover Then
            red = AppGlobals.ActiveTheme.ScrollBarColorHover.R
            green = AppGlobals.ActiveTheme.ScrollBarColorHover.G
            blue = AppGlobals.ActiveTheme.ScrollBarColorHover.B
        Else
            red = AppGlobals.ActiveTheme.ScrollBarColor.R
            green = AppGlobals.ActiveTheme.ScrollBarColor.G
            blue = AppGlobals.ActiveTheme.ScrollBarColor.B
        End If
        lightColor = Color.FromArgb(Math.Min(255, red + 20), Math.Min(255, green + 20), Math.Min(255, blue + 20))
        darkColor = Color.FromArgb(Math.Max(0, red - 20), Math.Max(0, green - 20), Math.Max(0, blue - 20))
        edgeColor = Color.FromArgb(Math.Max(0, red - 80), Math.Max(0, green - 80), Math.Max(0, blue - 80))
        brush = New System.Drawing.Drawing2D.LinearGradientBrush(bounds, _
                                                                 lightColor, _
                                                                 darkColor, _
                                                                 System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        pen = New Pen(edgeColor)
        Dim polygonPath As New System.Drawing.Drawing2D.GraphicsPath()
        Dim arrow(7) As Point
        arrow(0) = New Point(CType(ScrollDownPicture.Width / 2, Integer), ScrollDownPicture.Height)
        arrow(1) = New Point(CType(ScrollDownPicture.Width / 2 + ScrollDownPicture.Height / 2, Integer), CType(ScrollDownPicture.Height / 2, Integer))
        arrow(2) = New Point(CType(ScrollDownPicture.Width / 2 + ScrollDownPicture.Height / 4, Integer), CType(ScrollDownPicture.Height / 2, Integer))
        arrow(3) = New Point(CType(ScrollDownPicture.Width / 2 + ScrollDownPicture.Height / 4, Integer), 0)
        arrow(4) = New Point(CType(ScrollDownPicture.Width / 2 - ScrollDownPicture.Height / 4, Integer), 0)
        arrow(5) = New Point(CType(ScrollDownPicture.Width / 2 - ScrollDownPicture.Height / 4, Integer), CType(ScrollDownPicture.Height / 2, Integer))
        arrow(6) = New Point(CType(ScrollDownPicture.Width / 2 - ScrollDownPicture.Height / 2, Integer), CType(ScrollDownPicture.Height / 2, Integer))
        arrow(7) = New Point(CType(ScrollDownPicture.Width / 2, Integer), ScrollDownPicture.Height)
        polygonPath.AddPolygon(arrow)
        e.Graphics.SetClip(polygonPath)
        e.Graphics.FillRectangle(brush, bounds)
        e.Graphics.DrawRectangle(pen, Rectangle.Ceiling(bounds))
        e.Graphics.ResetClip()
        polygonPath.Dispose()
        pen.Dispose()
        brush.Dispose()
    End Sub

    Private Sub OnScrollUpTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollUpTimer.Tick
        ' 120 is one standard wheel notch, so hovering scrolls as if the wheel turned once per
        ' tick; a positive value scrolls up and a negative one scrolls down.
        useVScroll.ScrollByDelta(120)
    End Sub

    Private Sub OnScrollDownTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollDownTimer.Tick
        useVScroll.ScrollByDelta(-120)
    End Sub

    ''' <summary>
    ''' Clicking an arrow jumps straight to the top or the bottom.
    ''' </summary>
    Private Sub OnScrollUpClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollUpPicture.Click
        useVScroll.Value = 0
    End Sub

    Private Sub OnScrollDownClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollDownPicture.Click
        useVScroll.Value = useVScroll.Maximum
    End Sub

    ''' <summary>
    ''' Collapses the capture view back to its 17 by 16 button at the right of the bottom pane and
    ''' shrinks the bottom pane to the add button row, plus the browser when shown, which gives the
    ''' space back to the feeds. The window height is not changed here; any change is left to
    ''' UpdateLayout.
    ''' </summary>
    Private Sub OnCaptureWindowClosed() Handles CaptureWindowView.WindowClosed
        Me.CaptureWindowView.Size = New System.Drawing.Size(17, 16)
        Me.CaptureWindowView.Location = New System.Drawing.Point(Me.pneBottom.Width - Me.CaptureWindowView.Width, 10)
        If BottomBrowser.Visible Then
            pneBottom.Height = picAdd.Bottom + BottomBrowser.Height + 10
            BottomBrowser.Top = picAdd.Bottom + 10
        Else
            pneBottom.Height = picAdd.Bottom
        End If
        pneBottom.Top = Me.Height - 10 - pneBottom.Height
        Me.pneFeed1.Height = Me.pneBottom.Top - Me.pneFeed1.Top
        Me.ScrollDownPicture.Top = Me.pneFeed1.Height - Me.ScrollDownPicture.Height

        UpdateLayout(False)
    End Sub

    ''' <summary>
    ''' Opens the capture view as a 150-pixel strip under the add button across the bottom pane,
    ''' pushing the browser below it when shown. The feed area shrinks to make room; if it would go
    ''' negative, the window grows by the shortfall and the feed area becomes 0.
    ''' </summary>
    Private Sub OnCaptureWindowOpened() Handles CaptureWindowView.WindowOpened
        Me.CaptureWindowView.Location = New System.Drawing.Point(0, picAdd.Bottom + 10)
        Me.CaptureWindowView.Size = New System.Drawing.Size(pneBottom.Width, 150)
        If BottomBrowser.Visible Then
            pneBottom.Height = CaptureWindowView.Bottom + BottomBrowser.Height + 10
            BottomBrowser.Top = CaptureWindowView.Bottom + 10
        Else
            pneBottom.Height = CaptureWindowView.Bottom
        End If
        pneBottom.Top = Me.Height - 10 - pneBottom.Height
        Dim feedHeight As Integer = pneBottom.Top - pneFeed1.Top
        If feedHeight < 0 Then
            Me.Height = Me.Height - feedHeight
            feedHeight = 0
        End If
        pneFeed1.Height = feedHeight
        ScrollDownPicture.Top = pneFeed1.Height - ScrollDownPicture.Height

        UpdateLayout(False)
    End Sub

    ''' <summary>
    ''' One-shot: the timer stops itself, then unlocks the buttons that LockButtons disabled.
    ''' </summary>
    Private Sub OnCloseButtonTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timCloseButtonEnabled.Tick
        timCloseButtonEnabled.Enabled = False
        UnlockButtons()
    End Sub

End Class
