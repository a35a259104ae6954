''' <summary>
''' The timed message box.
''' </summary>
Public Class MessageTests

    <Fact>
    Public Sub TimedMessageBoxShowsTheButtonsOfTheStyleAndAnswersWithTheClickedOne()
        ResetState()
        Dim buttons As String = Nothing
        ' The answer runs from a timer inside the box's modal loop. It records the captions of the
        ' visible buttons and clicks Yes while ShowMessage is still blocked.
        WhenShown(Function(f) TypeOf f Is Global.Dialogs.MessageBoxForm,
                  Sub(f)
                      Dim box As Global.Dialogs.MessageBoxForm = DirectCast(f, Global.Dialogs.MessageBoxForm)
                      buttons = String.Join(",", {box.OkButton, box.CancelCommandButton, box.YesButton, box.NoButton, box.AbortButton, box.RetryButton, box.IgnoreButton}.Where(Function(b) b.Visible).Select(Function(b) b.Text))
                      Click(box.YesButton)
                  End Sub)
        ' ShowMessage returns only once the box has closed, and a countdown of 30 leaves time for
        ' the click to be the thing that ends it.
        Assert.Equal(MsgBoxResult.Yes, Global.Dialogs.Messages.ShowMessage("question", MsgBoxStyle.YesNo, "title", 30))
        ' The YesNo style must leave exactly two buttons visible.
        Assert.Equal(2, buttons.Split(","c).Length)
    End Sub

    <Fact>
    Public Sub WhenTheCountdownRunsOutTheBoxClosesWithTheCancelButtonsAnswer()
        ResetState()
        Dim started As DateTime = DateTime.Now
        ' Nothing answers this box, so it closes itself when the countdown of 1 runs out, and
        ' YesNo's cancel answer is No.
        Assert.Equal(MsgBoxResult.No, Global.Dialogs.Messages.ShowMessage("question", MsgBoxStyle.YesNo, "title", 1))
        ' The lower bound of 1 shows the countdown was awaited.
        Assert.InRange((DateTime.Now - started).TotalSeconds, 1, 10)
        ' The shared flag has to be cleared again once the box is gone.
        Assert.False(Global.Dialogs.AppGlobals.IsDialogOpen)
    End Sub

End Class
