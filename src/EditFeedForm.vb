''' <summary>
''' A feed-settings dialog whose control enabling is recomputed by RefreshControlStates on load and
''' whenever a value it depends on changes. The title box is tied to the fixed-title radio button,
''' the bold options depend on the bold string, and OK is gated on required fields being filled.
''' While the focus is in either multi-word filter box, Enter does not press OK. A shared context
''' menu and URL menu items act on the focused text box or the URL box.
''' </summary>
Public Class EditFeedForm
    ''' <summary>
    ''' When True, the radio, combo and title handlers skip recomputation, but the bold-string and
    ''' bold-check handlers do not check it.
    ''' </summary>
    Dim bInitFlg As Boolean = False

    ''' <summary>
    ''' Recomputes once on load so controls already filled before showing start in a consistent
    ''' state.
    ''' </summary>
    Private Sub EditFeedForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call RefreshControlStates()
    End Sub

    Private Sub FixedTitleRadio_CheckedChanged(sender As Object, e As EventArgs) Handles FixedTitleRadio.CheckedChanged
        If Me.bInitFlg = True Then Exit Sub
        Call RefreshControlStates()
    End Sub

    Private Sub AutoTitleRadio_CheckedChanged(sender As Object, e As EventArgs) Handles AutoTitleRadio.CheckedChanged
        If Me.bInitFlg = True Then Exit Sub
        Call RefreshControlStates()
    End Sub

    Private Sub IntervalComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles IntervalComboBox.SelectedIndexChanged
        If Me.bInitFlg = True Then Exit Sub
        Call RefreshControlStates()
    End Sub

    ''' <summary>
    ''' OK is enabled only when the interval and max-count texts are non-empty and, with fixed title
    ''' chosen, the title is non-empty. For example, with fixed title checked and an empty title, OK
    ''' stays disabled even with both combos set. Friend so other code can call it after filling the
    ''' fields.
    ''' </summary>
    Friend Sub RefreshControlStates()
        Me.TitleBox.Enabled = FixedTitleRadio.Checked
        Me.OnlyBoldCheck.Enabled = Not Me.BoldStringBox.Text = ""
        ' Reads the Enabled value set just above, so it must come after that line: the option is
        ' enabled only with a non-empty bold string and the bold check on.
        Me.NormalFormatCheck.Enabled = Me.OnlyBoldCheck.Enabled And Me.OnlyBoldCheck.Checked

        Dim hasEmptyField As Boolean = False
        If FixedTitleRadio.Checked = True AndAlso Me.TitleBox.Text = "" Then
            hasEmptyField = True
        End If

        If Me.IntervalComboBox.Text = "" Then
            hasEmptyField = True
        End If

        If Me.MaxCountComboBox.Text = "" Then
            hasEmptyField = True
        End If

        Me.btnOK.Enabled = Not hasEmptyField
    End Sub

    Private Sub MaxCountComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MaxCountComboBox.SelectedIndexChanged
        If Me.bInitFlg = True Then Exit Sub
        Call RefreshControlStates()
    End Sub

    Private Sub TitleBox_TextChanged(sender As Object, e As EventArgs) Handles TitleBox.TextChanged
        If Me.bInitFlg = True Then Exit Sub
        Call RefreshControlStates()
    End Sub

    Private Sub CopyUrlMenuItem_Click(sender As Object, e As EventArgs) Handles CopyUrlMenuItem.Click
        If Me.UrlBox.Text <> "" Then
            My.Computer.Clipboard.SetText(Me.UrlBox.Text)
        End If
    End Sub

    Private Sub OpenUrlMenuItem_Click(sender As Object, e As EventArgs) Handles OpenUrlMenuItem.Click
        If Me.UrlBox.Text <> "" Then
            ' Hands the URL text to the shell, which opens it with the associated program.
            Diagnostics.Process.Start(Me.UrlBox.Text)
        End If
    End Sub

    Private Sub BoldStringBox_GotFocus(sender As Object, e As EventArgs) Handles BoldStringBox.GotFocus
        ' Clearing AcceptButton lets Enter be typed in this box without pressing OK, and leaving
        ' the box restores it.
        Me.AcceptButton = Nothing
    End Sub

    Private Sub BoldStringBox_LostFocus(sender As Object, e As EventArgs) Handles BoldStringBox.LostFocus
        Me.AcceptButton = Me.btnOK
    End Sub

    Private Sub BoldStringBox_TextChanged(sender As Object, e As EventArgs) Handles BoldStringBox.TextChanged
        ' Cleared again here too, in case text changes while AcceptButton is set.
        Me.AcceptButton = Nothing
        Call RefreshControlStates()
    End Sub

    Private Sub OnlyBoldCheck_CheckedChanged(sender As Object, e As EventArgs) Handles OnlyBoldCheck.CheckedChanged
        Call RefreshControlStates()
    End Sub

    Private Sub CopyPasteMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CopyPasteMenu.Opening
        Try
            ' The cast throws when the focused control is not a TextBox, and the catch then leaves
            ' the items as they were.
            Me.CopyMenuItem.Enabled = CType(Me.ActiveControl, TextBox).SelectionLength > 0
            ' Cut needs a selection just as Copy does, so it mirrors it.
            Me.CutMenuItem.Enabled = Me.CopyMenuItem.Enabled
            Me.PasteMenuItem.Enabled = My.Computer.Clipboard.ContainsText
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CopyMenuItem_Click(sender As Object, e As EventArgs) Handles CopyMenuItem.Click
        Try
            CType(Me.ActiveControl, TextBox).Copy()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PasteMenuItem_Click(sender As Object, e As EventArgs) Handles PasteMenuItem.Click
        Try
            CType(Me.ActiveControl, TextBox).Paste()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CutMenuItem_Click(sender As Object, e As EventArgs) Handles CutMenuItem.Click
        Try
            CType(Me.ActiveControl, TextBox).Cut()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ExcludeStringBox_GotFocus(sender As Object, e As EventArgs) Handles ExcludeStringBox.GotFocus
        Me.AcceptButton = Nothing
    End Sub

    Private Sub ExcludeStringBox_LostFocus(sender As Object, e As EventArgs) Handles ExcludeStringBox.LostFocus
        Me.AcceptButton = Me.btnOK
    End Sub

    Private Sub ExcludeStringBox_TextChanged(sender As Object, e As EventArgs) Handles ExcludeStringBox.TextChanged
        ' Unlike the bold box, this text does not affect control states, so no refresh follows.
        Me.AcceptButton = Nothing
    End Sub
End Class
