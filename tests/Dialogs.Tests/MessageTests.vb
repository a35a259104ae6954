''' <summary>
''' Job 20: the timed message box.
''' </summary>
Public Class MessageTests

    <Fact>
    Public Sub TimedMessageBoxAnswersWithTheClickedButton()
        ResetState()
        WhenShown(Function(f) TypeOf f Is Global.Dialogs.MessageBoxForm, Sub(f) Click(DirectCast(f, Global.Dialogs.MessageBoxForm).YesButton))
        Assert.Equal(MsgBoxResult.Yes, Global.Dialogs.Messages.ShowMessage("question", MsgBoxStyle.YesNo, "title", 30))
    End Sub

End Class
