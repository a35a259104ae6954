Namespace My

    ''' <summary>
    ''' The start: the compiler's Sub Main runs this application, whose main form is the one
    ''' instance that My.Forms.MainForm gives to AppBarForm, BackgroundForm and DockForm.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.MainForm
        End Sub

    End Class

End Namespace
