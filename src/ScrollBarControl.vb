' Draws a vertical scroll bar in which the control itself is the track and the panel pneScroll is
' the draggable thumb, and keeps an integer Value up to Maximum that it reports through
' ScrollChanged. Value changes when the thumb is dragged, when the track is clicked above or below
' the thumb, through the wheel via ScrollByDelta, or when Maximum is lowered. Every path goes
' through the Value setter, which caps at Maximum, repositions the thumb and raises the event only
' on a real change. ApplyColors has to run first, because the enter and leave handlers only swap
' among the four colours it stores.
Partial Public Class ScrollBarControl
#Region "変数宣言"
  Private myMaxHeight As Integer        ' 範囲の最大の高さ
  Private myValue As Integer            ' 現在の値

  Private mousePoint As System.Drawing.Point     ' スクロールバーを掴んだ時のポイント
  Private myColor_scroll As Color       ' スクロールバーのカーソル外の色
  Private myColor_scroll_h As Color     ' スクロールバーのカーソル内の色
  Private myColor_back As Color         ' バックグラウンドのカーソル外の色
  Private myColor_back_h As Color       ' バックグラウンドのカーソル内の色

#End Region

#Region "初期化"

  ''' <summary>
  ''' Copies the four scroll colours from AppGlobals.ActiveTheme and paints the non-hover state; a
  ''' theme change has no effect here until this runs again.
  ''' </summary>
  Friend Sub ApplyColors()
    Me.myColor_scroll = AppGlobals.ActiveTheme.ScrollBarColor
    Me.myColor_scroll_h = AppGlobals.ActiveTheme.ScrollBarColorHover
    Me.myColor_back = AppGlobals.ActiveTheme.ScrollBackColor
    Me.myColor_back_h = AppGlobals.ActiveTheme.ScrollBackColorHover
    Me.pneScroll.BackColor = Me.myColor_scroll
    Me.BackColor = Me.myColor_back
  End Sub
#End Region

#Region "プロパティイベント"

  Friend Delegate Sub ScrollChangedHandler(ByVal value As Integer)

  Friend Event ScrollChanged As ScrollChangedHandler


  ''' <summary>
  ''' 最大の高さ
  ''' </summary>
  Friend Property Maximum() As Integer
    Get
      Return myMaxHeight
    End Get
    Set(ByVal value As Integer)
      myMaxHeight = value
      ' Lowering Maximum below the current Value goes through the Value setter, so the cap also
      ' raises ScrollChanged; otherwise the thumb is only repositioned and no event is raised.
      If Me.Value > Me.myMaxHeight Then
        Me.Value = Me.myMaxHeight
      Else
        Call Me.UpdateBarPosition()
      End If
    End Set
  End Property

  ''' <summary>
  ''' 現在の値
  ''' </summary>
  Friend Property Value() As Integer
    Get
      Return myValue
    End Get
    Set(ByVal newValue As Integer)
      Dim oldValue As Integer
      oldValue = Me.myValue

      ' The setter caps only at Maximum; a lower bound is applied by callers such as
      ' ScrollByDelta.
      myValue = newValue
      If Me.myValue > Me.Maximum Then
        Me.myValue = Me.Maximum
      End If
      Call Me.UpdateBarPosition()

      ' The check is made after the cap, so assigning a value above Maximum while already at
      ' Maximum raises nothing.
      If oldValue <> Me.myValue Then
        RaiseEvent ScrollChanged(Me.myValue)
      End If

    End Set
  End Property

#End Region

#Region "フォームイベント"

  Private Sub UpdateBarPosition()
    ' 場所とサイズを設定
    Dim moveRange As Integer        ' スクロール移動できる範囲
    Dim barHeight As Integer              ' スクロールバーの高さ
    Dim barTop As Integer ' スクロールバーの上辺

    ' With nothing to scroll, the thumb is hidden but still sized to the track.
    If (Me.Maximum = 0) Then
      Me.pneScroll.Location = New Point(1, 1)
      Me.pneScroll.Height = Me.Height - 3
      Me.pneScroll.Visible = False
    Else
      ' The thumb shrinks as Maximum grows, down to 20 pixels. For example, Height 200 and Maximum
      ' 100 give barHeight 98 and moveRange 99, and Value 50 gives barTop CInt(50.5) = 50 under
      ' banker's rounding.
      barHeight = Math.Max(20, Me.Height - 2 - Me.Maximum)
      moveRange = Me.Height - barHeight - 3
      barTop = CInt(1 + (moveRange * Me.Value) / Me.Maximum)

      Me.pneScroll.Location = New Point(1, barTop)
      Me.pneScroll.Height = barHeight
      Me.pneScroll.Visible = True
    End If
  End Sub

  Private Sub pneScroll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pneScroll.MouseDown
    If e.Button = Windows.Forms.MouseButtons.Left Then
      Me.mousePoint = e.Location
    End If
  End Sub

  Private Sub pneScroll_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pneScroll.MouseEnter
    Me.pneScroll.BackColor = Me.myColor_scroll_h
    Me.BackColor = Me.myColor_back_h
  End Sub


  Private Sub pneScroll_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pneScroll.MouseLeave
    Me.pneScroll.BackColor = Me.myColor_scroll
    Me.BackColor = Me.myColor_back
  End Sub


  Private Sub pneScroll_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pneScroll.MouseMove
    If (e.Button <> MouseButtons.Left OrElse Me.Maximum = 0) Then
      Exit Sub
    End If

    Dim newTop As Integer
    Dim moveRange As Integer        ' スクロール移動できる範囲
    Dim barTop As Integer ' スクロールバーの上辺

    ' e.Location is relative to the thumb, which moves whenever Value changes, so subtracting the
    ' grab point from MouseDown gives the drag distance since the last reposition.
    newTop = Me.pneScroll.Top + (e.Location.Y - Me.mousePoint.Y)

    If newTop < 1 Then
      newTop = 1
    End If

    ' This clamp lets barTop reach two pixels past moveRange. With Height 200 and thumb 98, barTop
    ' 100 gives 100/99*100 = 101, which the Value setter caps to 100.
    If newTop + Me.pneScroll.Height > Me.Height - 1 Then
      newTop = Me.Height - Me.pneScroll.Height - 1
    End If

    moveRange = Me.Height - Me.pneScroll.Height - 3
    barTop = newTop - 1
    Me.Value = CInt(barTop / moveRange * Me.Maximum)
  End Sub

  ''' <summary>
  ''' マウスホイールに反応（フォームから受け取る）
  ''' </summary>
  ''' <param name="Delta"></param>
  Friend Sub ScrollByDelta(ByVal Delta As Integer)
    Dim newValue As Integer = 0
    If Delta < 0 Then
      ' Only the sign of Delta is used: each wheel event moves 30 units, and a negative delta
      ' (wheel rolled toward the user) scrolls down.
      newValue = Me.Value + 30
    Else
      newValue = Me.Value - 30
    End If

    If newValue < 0 Then newValue = 0
    If newValue > Me.Maximum Then newValue = Me.Maximum

    Me.Value = newValue
  End Sub


  Private Sub ScrollBarControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
    If e.Button = Windows.Forms.MouseButtons.Left Then
      If (Me.Maximum = 0) Then
        Exit Sub
      End If

      ' Clicking the track pages by a tenth of Maximum, for example 25 when Maximum is 250.
      If e.Y < Me.pneScroll.Top Then
        Me.Value = CInt(Me.Value - Me.Maximum / 10)

      ElseIf e.Y > Me.pneScroll.Bottom Then
        Me.Value = CInt(Me.Value + Me.Maximum / 10)
      End If
    End If
  End Sub

  Private Sub pneScroll_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pneScroll.MouseWheel
    Call Me.ScrollByDelta(e.Delta)

  End Sub

  Private Sub ScrollBarControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    ' Thumb size and position depend on Height, so they are recomputed on every resize.
    Call Me.UpdateBarPosition()
  End Sub

  Private Sub ScrollBarControl_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
    ' The track hover colour is skipped when there is nothing to scroll.
    If (Me.Maximum = 0) Then
      Exit Sub
    End If
    Me.BackColor = Me.myColor_back_h

  End Sub

  Private Sub ScrollBarControl_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
    If (Me.Maximum = 0) Then
      Exit Sub
    End If
    Me.BackColor = Me.myColor_back
  End Sub

#End Region

End Class
