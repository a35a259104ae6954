''' <summary>
''' The window is moved, resized, faded, docked, scrolled and zoomed with
''' real mouse and key input.
''' </summary>
Public Class WindowTests

    ''' <summary>
    ''' Presses the left button at a point of the window, moves by (dx, dy) in steps and releases.
    ''' </summary>
    Private Shared Sub Drag(ByVal form As Form, ByVal x As Integer, ByVal y As Integer, ByVal dx As Integer, ByVal dy As Integer, Optional ByVal keys As String = "")
        ' Callers give x and y in the form's client coordinates, but the input tool works in
        ' screen coordinates, so the start point is converted once and every later move is an
        ' offset from it.
        Dim start As Point = form.PointToScreen(New Point(x, y))
        ' The move over the window sets the cursor that tells which drag starts.
        XInput("mousemove " & (start.X - 1) & " " & start.Y)
        XInput("mousemove " & start.X & " " & start.Y)
        XInput("mousedown 1")
        ' A modifier named in keys is pressed after the button goes down and held through every
        ' move, so the form sees it during the whole drag.
        If keys <> "" Then XInput("keydown " & keys)
        For i As Integer = 1 To 5
            ' Integer division after multiplying makes the five steps land evenly and end exactly
            ' on the target: dx = 100 gives 20, 40, 60, 80, 100, and dx = -290 gives -58 through
            ' -290.
            XInput("mousemove " & (start.X + dx * i \ 5) & " " & (start.Y + dy * i \ 5))
        Next
        XInput("mouseup 1")
        If keys <> "" Then XInput("keyup " & keys)
        ' Pumping messages lets the form handle the queued input before the caller asserts on its
        ' bounds.
        PumpFor(0.5)
    End Sub

    ''' <summary>
    ''' Writes the saved position, size and fixed-height option before startup, so each test starts
    ''' from a window at (300, 100) that is 300 by 400.
    ''' </summary>
    Private Shared Function StartWindow() As Global.Dialogs.MainForm
        SaveSetting(AppName, "state\main", "Left", "300")
        SaveSetting(AppName, "state\main", "Top", "100")
        SaveSetting(AppName, "state\main", "Width", "300")
        SaveSetting(AppName, "state\main", "Height", "400")
        SaveSetting(AppName, "option", "FormHeightTypeIsAuto", "0")
        Return StartApp(1)
    End Function

    <Fact>
    Public Sub DraggingTheHeaderMovesTheWindowAndTheSidesAndBottomResizeIt()
        ResetState()
        Using server As New StandInServer()
            Dim form As Global.Dialogs.MainForm = StartWindow()
            ' The press at (150, 15) is on the header, so the window moves: 300 + 100 = 400 and
            ' 100 + 50 = 150.
            Drag(form, 150, 15, 100, 50)
            Assert.Equal(New Point(400, 150), form.Location)
            ' x = 290 is near the right edge of the 300-wide window, so the drag resizes it: 300 +
            ' 60 = 360.
            Drag(form, 290, 200, 60, 0)
            Assert.Equal(360, form.Width)
            ' The width is held at 150 px at the least.
            Drag(form, 350, 200, -300, 0)
            Assert.Equal(150, form.Width)
            ' y = 390 is near the bottom of the 400-high window: 400 + 40 = 440.
            Drag(form, 75, 390, 0, 40)
            Assert.Equal(440, form.Height)
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub AltNearTheLeftEdgeDocksTheWindowTheDockSurvivesARestartAndDraggingAwayUndocks()
        ResetState()
        Using server As New StandInServer()
            Dim form As Global.Dialogs.MainForm = StartWindow()
            ' With alt held, the header is dragged 290 left and 90 up, which puts the window near
            ' the left edge of the working area.
            Drag(form, 150, 15, -290, -90, "alt")
            Dim area As Rectangle = Screen.GetWorkingArea(form)
            Assert.Equal(Global.Dialogs.AppBarModule.DockSide.Left, Global.Dialogs.AppBarModule.Manager.GetDockSide())
            ' When docked, the window fills the full height of the working area and keeps its
            ' width of 300.
            Assert.Equal(New Rectangle(area.Left, area.Top, 300, area.Height), form.Bounds)
            CloseApp(form)
            Assert.Equal("0", GetSetting(AppName, "state\main", "AppMode", ""))

            ' StartWindow is not called again, so startup reads the settings the last close wrote
            ' and restores the dock.
            form = StartApp(1)
            Assert.Equal(Global.Dialogs.AppBarModule.DockSide.Left, Global.Dialogs.AppBarModule.Manager.GetDockSide())
            Assert.Equal(New Rectangle(area.Left, area.Top, 300, area.Height), form.Bounds)
            ' A plain header drag away from the edge undocks the window, and its left lands at
            ' 400.
            Drag(form, 150, 15, 400, 100)
            Assert.Equal(Global.Dialogs.AppBarModule.DockSide.Floating, Global.Dialogs.AppBarModule.Manager.GetDockSide())
            Assert.Equal(400, form.Left)
            ' A right bar that the working area's edge has moved from is realigned to that edge at
            ' its width (the shell's position notice).
            Dim manager As Global.Dialogs.AppBarManager = Global.Dialogs.AppBarModule.Manager
            ' The right dock is set 300 wide but 100 px inside the right edge of the working area.
            manager.Dock(Global.Dialogs.AppBarModule.DockSide.Right, New Global.Dialogs.AppBarModule.DockRect With {.Left = area.Right - 400, .Top = area.Top, .Right = area.Right - 100, .Bottom = area.Bottom})
            manager.RealignDock()
            ' Realigning keeps the 300 width and moves the dock to the edge: with a right edge at
            ' 1920, the span 1520 to 1820 becomes 1620 to 1920.
            Assert.Equal({area.Right - 300, area.Right}, {manager.GetDockRect().Left, manager.GetDockRect().Right})
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub TheWindowFadesToTheThemeOpacityWhenTheMouseLeavesAndIsSolidWhenItComesBack()
        ResetState()
        ' The opacity is written before startup so the theme reads 90 percent when it loads.
        SaveSetting(AppName, "option", "Opacity", "90")
        Using server As New StandInServer()
            Dim form As Global.Dialogs.MainForm = StartWindow()
            ' Fading is applied to this private background form, so the test reads it by
            ' reflection.
            Dim background As Form = DirectCast(GetField(form, "_backgroundForm"), Form)
            Dim inside As Point = form.PointToScreen(New Point(150, 15))
            XInput("mousemove " & inside.X & " " & inside.Y)
            ' While the cursor is inside, the transparency key is cleared and the background is
            ' almost opaque at 0.99.
            Assert.True(Pump(Function() form.TransparencyKey = Color.Empty, 5))
            Assert.Equal(0.99, background.Opacity, 2)
            XInput("mousemove 1000 900")
            ' Outside the window, the background fades to 0.9, the stored 90 percent, and the
            ' longer wait gives the fade time to finish.
            Assert.True(Pump(Function() Math.Abs(background.Opacity - 0.9) < 0.005, 10))
            Assert.Equal(form.BackColor, form.TransparencyKey)
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub TheListScrollsByWheelTrackThumbAndArrowsAndCtrlWheelZoomsTheFonts()
        ResetState()
        Using server As New StandInServer()
            Dim items As New List(Of String)
            For i As Integer = 1 To 40
                ' Zero-padded minutes 01 to 40 give each item its own time.
                items.Add(Rss2Item("story " & i, "http://s.example/" & i, "Mon, 14 Dec 2026 10:" & i.ToString("00") & ":00 +0900"))
            Next
            server.WriteFile("f/long.xml", Rss2("Long", "http://s.example/", items.ToArray()))
            ' maxCount 40 keeps all the items, so the list is much taller than the view.
            StoreFeed(1, "http://s.example/f/long.xml", maxCount:=40)
            SaveSetting(AppName, "state\main", "Left", "300")
            SaveSetting(AppName, "state\main", "Top", "100")
            SaveSetting(AppName, "state\main", "Height", "400")
            SaveSetting(AppName, "option", "FormHeightTypeIsAuto", "0")
            Dim form As Global.Dialogs.MainForm = StartApp(2)
            Dim bar As Global.Dialogs.ScrollBarControl = FindControl(Of Global.Dialogs.ScrollBarControl)(form, "useVScroll")
            Assert.True(bar.Maximum > 100)
            Dim list As Control = FindControl(Of Control)(form, "pneFeed1")
            Dim p As Point = list.PointToScreen(New Point(20, 100))
            ' Button 5 is one wheel notch down, and the test expects it to scroll by 30.
            XInput("mousemove " & p.X & " " & p.Y & " click 5")
            Assert.Equal(30, bar.Value)
            ' A click on the track below the thumb pages down by a tenth of the range.
            Click(bar, bar.Width \ 2, bar.Height - 3)
            ' A track click pages by a tenth of the range, rounded by CInt: with a Maximum of 450
            ' the value goes from 30 to 75.
            Assert.Equal(30 + CInt(bar.Maximum / 10), bar.Value)
            ' The thumb is dragged to the bottom of the track (the bar is narrower than the thumb).
            Dim thumb As Control = bar.Controls(0)
            Dim grab As Point = thumb.PointToScreen(New Point(2, 5))
            XInput("mousemove " & grab.X & " " & grab.Y)
            XInput("mousedown 1")
            ' Five moves of 80 px carry the pointer 400 px down, past the end of the track, so the
            ' value clamps to Maximum.
            For i As Integer = 1 To 5
                XInput("mousemove " & grab.X & " " & (grab.Y + 80 * i))
            Next
            XInput("mouseup 1")
            Assert.Equal(bar.Maximum, bar.Value)
            Click(form.ScrollUpPicture)
            Assert.Equal(0, bar.Value)
            ' Near the end a track click stops at the end, and so does the list.
            bar.Value = bar.Maximum - 30
            Click(bar, bar.Width \ 2, bar.Height - 3)
            ' The list panel's Top is the negative of the scroll value, so the list stops at the
            ' same end as the bar.
            Assert.Equal({bar.Maximum, -bar.Maximum}, {bar.Value, FindControl(Of Control)(form, "pneFeed2").Top})

            Dim size As Single = Global.Dialogs.AppGlobals.ActiveTheme.LinkTextFont.Size
            ' Ctrl with button 4, one wheel notch up, zooms in by one point.
            XInput("mousemove " & p.X & " " & p.Y & " keydown ctrl click 4 keyup ctrl")
            Assert.Equal(size + 1, Global.Dialogs.AppGlobals.ActiveTheme.LinkTextFont.Size)
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub AlwaysOnTopTogglesFromTheMenu()
        ResetState()
        Using server As New StandInServer()
            Dim form As Global.Dialogs.MainForm = StartApp(1)
            Assert.False(form.TopMost)
            form.TopmostMenuItem.PerformClick()
            Assert.True(form.TopMost AndAlso form.TopmostMenuItem.Checked)
            CloseApp(form)
            ' Close writes the topmost choice to the settings as "1".
            Assert.Equal("1", GetSetting(AppName, "state", "TopMost", ""))
        End Using
    End Sub

End Class
