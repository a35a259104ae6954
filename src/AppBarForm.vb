''' <summary>
''' Handles window messages for the appbar window. A message is acted on only when a manager exists,
''' the bar is docked, the callback ID is nonzero and the message matches it. A wParam of 1 then
''' makes the manager realign the bar to its monitor, and the main form is moved and sized to the
''' resulting dock rectangle before its background form is synced. Other notification codes do
''' nothing, and every message then goes to the base handler.
''' </summary>
Public Class AppBarForm

    ''' <summary>
    ''' Appbarウインドウのメッセージ処理
    ''' </summary>
    ''' <param name="m">処理メッセージ</param>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If Not AppBarModule.Manager Is Nothing Then
            If AppBarModule.Manager.GetDockSide() <> AppBarModule.DockSide.Floating AndAlso AppBarModule.Manager.CallbackMessage <> 0 Then
                If m.Msg = AppBarModule.Manager.CallbackMessage Then
                    Select Case m.WParam.ToInt32()
                        Case 0 'ABN_STATECHANGE
                        Case 1 ' ABN_POSCHANGED
                            AppBarModule.Manager.RealignDock()
                            My.Forms.MainForm.Location = New Point(AppBarModule.Manager.GetDockRect.Left, AppBarModule.Manager.GetDockRect.Top)
                            My.Forms.MainForm.Size = New Size(AppBarModule.Manager.GetDockRect.Right - AppBarModule.Manager.GetDockRect.Left, AppBarModule.Manager.GetDockRect.Bottom - AppBarModule.Manager.GetDockRect.Top)
                            My.Forms.MainForm.SyncBackgroundForm()
                        Case 2 'ABN_FULLSCREENAPP
                        Case 3 'ABN_WINDOWARRANGE
                    End Select
                End If
            End If
        End If
        MyBase.WndProc(m)
    End Sub

End Class
