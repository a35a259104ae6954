''' <summary>
''' Shows a message and returns the user's answer as a MsgBoxResult, with AppGlobals.IsDialogOpen
''' raised while the dialog is up. A timeout of 0 goes to the standard MsgBox. Any other value
''' builds a MessageBoxForm instead. Its icon comes from the style's icon bits. The buttons come
''' from the low three bits, and are laid out right to left and hidden as needed. Enter and Esc are
''' bound to buttons chosen by the DefaultButton bits. The progress bar and close timer are then
''' given the timeout, AdjustSizeToText sizes the dialog, and the form's DialogResult is mapped back
''' to a MsgBoxResult.
''' </summary>
Friend Module Messages
    ''' <summary>
    ''' 通常のメッセージ対応
    ''' </summary>
    ''' <param name="prompt">表示するメッセージ</param>
    ''' <param name="style">ボタンとアイコンの種類</param>
    ''' <param name="title">タイトル</param>
    ''' <param name="timeout">自動で閉じるまでのカウント(0なら標準のメッセージボックス)</param>
    ''' <returns>押されたボタン</returns>
    Friend Function ShowMessage(ByVal prompt As String, ByVal style As MsgBoxStyle, ByVal title As String, Optional ByVal timeout As Integer = 0) As MsgBoxResult
        ' IsDialogOpen is True while the dialog is open and is set back to False before
        ' returning.
        AppGlobals.IsDialogOpen = True
        ' Every branch below assigns this before the Return, either from MsgBox or from the Select
        ' Case over the form's result.
        Dim msgResult As MsgBoxResult
        ' Only exactly 0 takes the standard box; any other value, including a negative one, goes
        ' to the custom form.
        If timeout = 0 Then
            msgResult = MsgBox(prompt, style, title)
        Else
            ' The Using disposes the form once ShowDialog has returned and its result has been
            ' read.
            Using f As New MessageBoxForm
                With f
                    .Text = title
                    .MessageLabel.Text = prompt

                    ' Exclamation (48) contains the Critical bit (16) and the Question bit (32),
                    ' so it has to be tested first. Any style without an icon bit shows
                    ' Information.
                    If (style And MsgBoxStyle.Exclamation) = MsgBoxStyle.Exclamation Then
                        .IconPictureBox.Image = SystemIcons.Exclamation.ToBitmap()
                    ElseIf (style And MsgBoxStyle.Critical) = MsgBoxStyle.Critical Then
                        ' Critical alone (16) fails the Exclamation test because 16 And 48 = 16,
                        ' not 48, so it lands here.
                        .IconPictureBox.Image = SystemIcons.Error.ToBitmap()
                    ElseIf (style And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
                        .IconPictureBox.Image = SystemIcons.Question.ToBitmap()
                    Else
                        ' Information (64) shares no bit with 16, 32 or 48, so it ends here, as
                        ' does a style with no icon bit at all.
                        .IconPictureBox.Image = SystemIcons.Information.ToBitmap()
                    End If

                    ' The low three bits select the buttons. YesNo with Question is 4 + 32 = 36,
                    ' and 36 And 7 gives 4.
                    Dim buttons As MsgBoxStyle = style And CType(&H7, MsgBoxStyle)
                    ' OkCancel is 1; Cancel is placed at the right edge and OK to its left.
                    If buttons = MsgBoxStyle.OkCancel Then
                        ' .Width - (.Width - .MessageLabel.Right) equals MessageLabel.Right, so
                        ' the rightmost button lines up with the label's right edge. Each other
                        ' button sits 10 pixels to the left of the next.
                        .CancelCommandButton.Left = .Width - (.Width - .MessageLabel.Right) - .CancelCommandButton.Width
                        ' Example: with MessageLabel.Right at 300 and both buttons 75 wide,
                        ' Cancel.Left = 300 − 75 = 225 and OK.Left = 225 − 10 − 75 = 140.
                        .OkButton.Left = .CancelCommandButton.Left - 10 - .OkButton.Width

                        ' Every button this style does not use is hidden, so only OK and Cancel
                        ' remain.
                        .YesButton.Visible = False
                        .NoButton.Visible = False
                        .AbortButton.Visible = False
                        .RetryButton.Visible = False
                        .IgnoreButton.Visible = False

                        ' DefaultButton2 (256) and DefaultButton3 (512) share no bits, so the
                        ' order of these tests does not matter.
                        If (style And MsgBoxStyle.DefaultButton2) = MsgBoxStyle.DefaultButton2 Then
                            ' AcceptButton is the button Enter presses; DefaultButton2 moves it to
                            ' the second button from the left.
                            .AcceptButton = .CancelCommandButton
                        Else
                            .AcceptButton = .OkButton
                        End If
                        ' Esc answers Cancel.
                        .CancelButton = .CancelCommandButton
                    ElseIf buttons = MsgBoxStyle.YesNo Then
                        ' YesNo is 4: No sits at the right edge and Yes to its left.
                        .NoButton.Left = .Width - (.Width - .MessageLabel.Right) - .NoButton.Width
                        .YesButton.Left = .NoButton.Left - 10 - .YesButton.Width

                        .OkButton.Visible = False
                        .CancelCommandButton.Visible = False
                        .AbortButton.Visible = False
                        .RetryButton.Visible = False
                        .IgnoreButton.Visible = False

                        If (style And MsgBoxStyle.DefaultButton2) = MsgBoxStyle.DefaultButton2 Then
                            .AcceptButton = .NoButton
                        Else
                            .AcceptButton = .YesButton
                        End If
                        ' Esc or closing the form answers No.
                        .CancelButton = .NoButton
                    ElseIf buttons = MsgBoxStyle.YesNoCancel Then
                        ' YesNoCancel is 3: Cancel, No and Yes are placed right to left, each 10
                        ' pixels apart.
                        .CancelCommandButton.Left = .Width - (.Width - .MessageLabel.Right) - .CancelCommandButton.Width
                        .NoButton.Left = .CancelCommandButton.Left - 10 - .NoButton.Width
                        .YesButton.Left = .NoButton.Left - 10 - .YesButton.Width

                        .OkButton.Visible = False
                        .AbortButton.Visible = False
                        .RetryButton.Visible = False
                        .IgnoreButton.Visible = False

                        If (style And MsgBoxStyle.DefaultButton2) = MsgBoxStyle.DefaultButton2 Then
                            ' DefaultButton2 selects No, DefaultButton3 selects Cancel, and with
                            ' neither bit set Enter answers Yes.
                            .AcceptButton = .NoButton
                        ElseIf (style And MsgBoxStyle.DefaultButton3) = MsgBoxStyle.DefaultButton3 Then
                            .AcceptButton = .CancelCommandButton
                        Else
                            .AcceptButton = .YesButton
                        End If
                        .CancelButton = .CancelCommandButton
                    ElseIf buttons = MsgBoxStyle.RetryCancel Then
                        ' RetryCancel is 5: Cancel goes at the right edge and Retry to its left.
                        .CancelCommandButton.Left = .Width - (.Width - .MessageLabel.Right) - .CancelCommandButton.Width
                        .RetryButton.Left = .CancelCommandButton.Left - 10 - .RetryButton.Width

                        .OkButton.Visible = False
                        .YesButton.Visible = False
                        .AbortButton.Visible = False
                        .NoButton.Visible = False
                        .IgnoreButton.Visible = False

                        If (style And MsgBoxStyle.DefaultButton2) = MsgBoxStyle.DefaultButton2 Then
                            .AcceptButton = .CancelCommandButton
                        Else
                            ' Without DefaultButton2, Enter answers Retry.
                            .AcceptButton = .RetryButton
                        End If
                        .CancelButton = .CancelCommandButton
                    ElseIf buttons = MsgBoxStyle.AbortRetryIgnore Then
                        ' AbortRetryIgnore is 2: Ignore, Retry and Abort are placed right to left.
                        .IgnoreButton.Left = .Width - (.Width - .MessageLabel.Right) - .IgnoreButton.Width
                        .RetryButton.Left = .IgnoreButton.Left - 10 - .RetryButton.Width
                        .AbortButton.Left = .RetryButton.Left - 10 - .AbortButton.Width

                        .OkButton.Visible = False
                        .CancelCommandButton.Visible = False
                        .YesButton.Visible = False
                        .NoButton.Visible = False

                        If (style And MsgBoxStyle.DefaultButton2) = MsgBoxStyle.DefaultButton2 Then
                            .AcceptButton = .RetryButton
                        ElseIf (style And MsgBoxStyle.DefaultButton3) = MsgBoxStyle.DefaultButton3 Then
                            .AcceptButton = .IgnoreButton
                        Else
                            ' With neither DefaultButton bit set, Enter answers Abort, the
                            ' leftmost button.
                            .AcceptButton = .AbortButton
                        End If
                        ' Esc answers Ignore.
                        .CancelButton = .IgnoreButton
                    Else
                        ' OkOnly, plus the unused button values 6 and 7, show a single OK button.
                        .OkButton.Left = .Width - (.Width - .MessageLabel.Right) - .OkButton.Width
                        ' OK is the only button left visible.
                        .CancelCommandButton.Visible = False
                        .YesButton.Visible = False
                        .NoButton.Visible = False
                        .AbortButton.Visible = False
                        .RetryButton.Visible = False
                        .IgnoreButton.Visible = False

                        .AcceptButton = .OkButton
                        ' Both Enter and Esc press OK, so either key answers Ok.
                        .CancelButton = .OkButton
                    End If

                    ' The progress bar starts full. Maximum and Value both equal timeout.
                    .CloseProgressBar.Maximum = timeout
                    .CloseProgressBar.Value = timeout
                    ' Because the timer is enabled before ShowDialog, its ticks are handled by the
                    ' dialog's message loop once the dialog opens.
                    .CloseTimer.Enabled = True

                    ' Sizing runs after the text and button layout are set and before the dialog
                    ' is shown.
                    .AdjustSizeToText()

                    ' The form's DialogResult is translated case by case into the matching
                    ' MsgBoxResult.
                    Select Case .ShowDialog()
                        Case Windows.Forms.DialogResult.Cancel
                            msgResult = MsgBoxResult.Cancel
                        Case Windows.Forms.DialogResult.Yes
                            msgResult = MsgBoxResult.Yes
                        Case Windows.Forms.DialogResult.No
                            msgResult = MsgBoxResult.No
                        Case Windows.Forms.DialogResult.Abort
                            msgResult = MsgBoxResult.Abort
                        Case Windows.Forms.DialogResult.Ignore
                            msgResult = MsgBoxResult.Ignore
                        Case Windows.Forms.DialogResult.Retry
                            msgResult = MsgBoxResult.Retry
                        ' OK and any result not listed above, such as None, become Ok.
                        Case Else
                            msgResult = MsgBoxResult.Ok
                    End Select
                End With
            End Using
        End If
        AppGlobals.IsDialogOpen = False
        ' On the MsgBox path this is MsgBox's own answer; otherwise it is the value mapped from
        ' the form.
        Return msgResult
    End Function
End Module
