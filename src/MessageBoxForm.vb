''' <summary>
''' A message dialog that closes itself when its countdown progress bar reaches zero, and reports
''' the Cancel button's result when closed without a button result. AdjustSizeToText reads
''' MessageLabel's current text, so it must run after that text is set; it resizes the form around
''' the text, capped at 500 pixels each way.
''' </summary>
Public Class MessageBoxForm

    '自動クローズ用のカウントダウンイベントハンドラー。
    Private Sub CloseTimer_Tick(sender As Object, e As EventArgs) Handles CloseTimer.Tick
        ' Value is the number of ticks left, so a bar at 3 closes the form on the fourth tick.
        If CloseProgressBar.Value <= 0 Then
            Me.Close()
        Else
            CloseProgressBar.Value -= 1
        End If
    End Sub

    'フォームの終了直前処理
    Private Sub MessageBoxForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseTimer.Enabled = False

        '閉じるボタン押下時、エスケープボタンを押したことにする。
        If (e.CloseReason = CloseReason.UserClosing) AndAlso (Me.DialogResult = DialogResult.None OrElse Me.DialogResult = DialogResult.Cancel) Then
            ' Title-bar close, Alt+F4 or the countdown returns the Cancel button's result rather
            ' than none. A clicked button keeps its own result: Mono reports its close as
            ' UserClosing too.
            Me.DialogResult = Me.CancelButton.DialogResult
        End If
    End Sub

    'フォームの大きさを自動調節
    Friend Sub AdjustSizeToText()
        '文字列を描画するのに必要な領域の幅を取得する
        Dim bmp As New Bitmap(500, 500)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim sf As New StringFormat()
        ' Wrapping at 500 pixels keeps the measured width at most 500, so long messages grow
        ' taller instead.
        Dim textSize As SizeF = g.MeasureString(
            Me.MessageLabel.Text, Me.MessageLabel.Font, 500, sf)

        'リソースを解放する
        sf.Dispose()
        g.Dispose()
        bmp.Dispose()

        Dim minWidth As Integer = 100
        Dim minHeight As Integer = Me.IconPictureBox.Height

        If CInt(textSize.Width) < 500 Then
            ' Text 80 pixels wide is raised to the 100 minimum, and the label's left offset and
            ' right margin are kept.
            Me.Width = Me.MessageLabel.Left + Math.Max(minWidth, CInt(textSize.Width)) + (Me.Width - Me.MessageLabel.Right)
        Else
            Me.Width = Me.MessageLabel.Left + 500 + (Me.Width - Me.MessageLabel.Right)
        End If

        If CInt(textSize.Height) < 500 Then
            ' Adds 50 pixels below the text and keeps the distance from the OK button to the
            ' bottom edge.
            Me.Height = Me.MessageLabel.Top + Math.Max(minHeight, CInt(textSize.Height)) + 50 + (Me.Height - Me.OkButton.Top)
        Else
            Me.Height = 550 + (Me.Height - Me.OkButton.Top)
        End If
    End Sub

    Private Sub MessageBoxForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
