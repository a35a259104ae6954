''' <summary>
''' The options dialog and the About dialog, opened from the tray menu.
''' </summary>
Public Class OptionsTests

    ''' <summary>
    ''' The answer is set up before PerformClick because the options dialog is modal and
    ''' PerformClick returns only after it closes. Because of that, work runs inside the dialog's
    ''' modal loop.
    ''' </summary>
    Private Shared Sub WithOptions(ByVal form As Global.Dialogs.MainForm, ByVal work As Action(Of Global.Dialogs.OptionsForm))
        WhenShown(Function(f) TypeOf f Is Global.Dialogs.OptionsForm, Sub(f) work(DirectCast(f, Global.Dialogs.OptionsForm)))
        form.OptionMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub OkTakesTheValuesTheWindowRepaintsAndTheyOutliveARestart()
        ResetState()
        Using server As New StandInServer()
            Dim form As Global.Dialogs.MainForm = StartApp(1)
            ' This starts as True, so the False assertion later proves that the callback ran and
            ' reached the check.
            Dim applyAfterClick As Boolean = True
            Dim pagesShown As Boolean = False
            Dim applyAfterColour As Boolean = False
            WithOptions(form, Sub(d)
                                  ' A colour taken in its dialog alone enables Apply.
                                  WhenShown(Function(f) f.GetType().Name = "DialogForm", Sub(f) f.DialogResult = DialogResult.OK)
                                  d.BorderColorButton.PerformClick()
                                  applyAfterColour = d.ApplyButton.Enabled
                                  ' Selecting the second entry in the list should swap the general
                                  ' page for the feed page.
                                  d.OptionsList.Items(1).Selected = True
                                  pagesShown = d.FeedPanel.Visible AndAlso Not d.GeneralPanel.Visible
                                  d.OpacityUpDown.Value = 80
                                  d.BackColorButton.BackColor = Color.FromArgb(40, 60, 80)
                                  d.SimultaneousCountUpDown.Value = 3
                                  ' Apply commits the changed values and is expected to disable
                                  ' itself again.
                                  Click(d.ApplyButton)
                                  applyAfterClick = d.ApplyButton.Enabled
                                  ' The OK button is only reachable through its private name.
                                  Click(DirectCast(GetField(d, "btnOK"), Button))
                              End Sub)
            Assert.True(applyAfterColour)
            Assert.True(pagesShown)
            Assert.False(applyAfterClick)
            Assert.Equal(80, Global.Dialogs.AppGlobals.ActiveTheme.Opacity)
            ' The back colour is compared as ARGB integers, because Color equality also compares
            ' how the colour was made.
            Assert.Equal(Color.FromArgb(40, 60, 80).ToArgb(), form.BackColor.ToArgb())
            Assert.True(form.OpacityTimer.Enabled)
            ' The colour is stored as the text of its ARGB integer.
            Assert.Equal(Color.FromArgb(40, 60, 80).ToArgb().ToString(), GetSetting(AppName, "option", "BackGroundColor", ""))
            CloseApp(form)
            ' After a restart the theme is read back from the store. The simultaneous count of 3
            ' and the back colour have to come from there.
            form = StartApp(1)
            Assert.Equal(3, Global.Dialogs.AppGlobals.ActiveTheme.SimultaneousCount)
            Assert.Equal(Color.FromArgb(40, 60, 80).ToArgb(), form.BackColor.ToArgb())
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub CancelPutsTheOldThemeBackResetLoadsTheDefaultsAndAnEmptiedNumberTakesItsMinimum()
        ResetState()
        ' A stored margin of 9 is different from the default of 5 that Reset shows, so the test
        ' can tell the loaded theme apart from the defaults.
        SaveSetting(AppName, "option", "TitleTopAndBottomMargin", "9")
        Using server As New StandInServer()
            Dim form As Global.Dialogs.MainForm = StartApp(1)
            Dim before As Font = Global.Dialogs.AppGlobals.ActiveTheme.TitleTextFont
            Dim emptied As Decimal = -1
            Dim afterReset As Decimal = -1
            WithOptions(form, Sub(d)
                                  ' Moving the value 10 above the minimum first means a result of
                                  ' zero can only come from emptying the text.
                                  d.ThumbnailUpdateUpDown.Value = d.ThumbnailUpdateUpDown.Minimum + 10
                                  ' With its text cleared, the control is expected to fall back to
                                  ' its minimum, so emptied comes out as 0.
                                  d.ThumbnailUpdateUpDown.Text = ""
                                  emptied = d.ThumbnailUpdateUpDown.Value - d.ThumbnailUpdateUpDown.Minimum
                                  ' Reset loads the default theme into the controls, and the title
                                  ' bottom margin then shows 5.
                                  DirectCast(GetField(d, "btnReset"), Button).PerformClick()
                                  afterReset = d.TitleBottomMarginUpDown.Value
                                  d.OpacityUpDown.Value = 50
                                  ' Cancel has to throw away both the reset and the opacity of 50.
                                  Click(DirectCast(GetField(d, "btnCancel"), Button))
                              End Sub)
            Assert.Equal(5D, afterReset)
            Assert.Equal(0D, emptied)
            ' The deep copy taken before the dialog is back in place.
            Assert.Equal(9, Global.Dialogs.AppGlobals.ActiveTheme.TitleTopAndBottomMargin)
            ' 100 is the opacity the theme had before the dialog opened.
            Assert.Equal(100, Global.Dialogs.AppGlobals.ActiveTheme.Opacity)
            Assert.Equal(before, Global.Dialogs.AppGlobals.ActiveTheme.TitleTextFont)
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheTitleVersionAndCopyright()
        ResetState()
        Using server As New StandInServer()
            Dim form As Global.Dialogs.MainForm = StartApp(1)
            Dim shown As String = Nothing
            ' The About box opens modally from the menu click below, so the answer reads its
            ' labels and clicks OK from inside that loop.
            WhenShown(Function(f) TypeOf f Is Global.Dialogs.AboutForm,
                      Sub(f)
                          Dim about As Global.Dialogs.AboutForm = DirectCast(f, Global.Dialogs.AboutForm)
                          shown = about.TitleLabel.Text & "|" & about.VersionLabel.Text & "|" & about.CopyrightLabel.Text
                          Click(about.OkButton)
                      End Sub)
            form.AboutMenuItem.PerformClick()
            Dim info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = Global.Dialogs.My.MyProject.Application.Info
            Assert.Equal(info.Title & "|" & info.Version.ToString() & "|" & info.Copyright, shown)
            CloseApp(form)
        End Using
    End Sub

End Class
