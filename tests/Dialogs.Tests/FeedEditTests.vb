''' <summary>
''' Adding, editing, deleting, moving, marking read and opening feeds.
''' </summary>
Public Class FeedEditTests

    ''' <summary>
    ''' Every feed URL in these tests starts with this prefix, and Dated writes the matching file
    ''' under "f/" on the server.
    ''' </summary>
    Private Const Base As String = "http://feeds.test.example/f/"

    Private Shared Function Dated(ByVal server As StandInServer, ByVal name As String, ByVal ParamArray titles As String()) As String
        Dim items As New List(Of String)
        For i As Integer = 0 To titles.Length - 1
            items.Add(Rss2Item(titles(i), "http://" & name & ".example/" & i, "Mon, 14 Dec 2026 1" & i & ":00:00 +0900"))
        Next
        server.WriteFile("f/" & name & ".xml", Rss2(name, "http://" & name & ".example/", items.ToArray()))
        Return Base & name & ".xml"
    End Function

    ''' <summary>
    ''' Clicks the add button and fills the dialog; OK is pressed when it is enabled.
    ''' </summary>
    Private Shared Sub AddFeed(ByVal form As Form, ByVal fill As Action(Of Global.Dialogs.FeedAddForm))
        ' The handler is set before the add button is clicked because the dialog opens modally
        ' from that click.
        WhenShown(Function(f) TypeOf f Is Global.Dialogs.FeedAddForm,
                  Sub(f)
                      Dim dialog As Global.Dialogs.FeedAddForm = DirectCast(f, Global.Dialogs.FeedAddForm)
                      fill(dialog)
                      Click(DirectCast(GetField(dialog, "btnOK"), Button))
                  End Sub)
        Click(FindControl(Of PictureBox)(form, "picAdd"))
        ' The half-second pump lets the application handle the dialog's result before the caller
        ' asserts.
        PumpFor(0.5)
    End Sub

    <Fact>
    Public Sub AddingAFeedFetchesItRefusesAUrlAlreadyPresentAndGivesTheMakersSite120Minutes()
        ResetState()
        Using server As New StandInServer()
            Dim url As String = Dated(server, "added", "one")
            Dim form As Form = StartApp(1)
            ' It starts True so that the assertion at 469 fails if the fill action never ran.
            Dim okWhileEmpty As Boolean = True
            AddFeed(form, Sub(d)
                              okWhileEmpty = DirectCast(GetField(d, "btnOK"), Button).Enabled
                              d.TxtUrl.Text = url
                              ' Words are entered one per line and are expected back
                              ' tab-terminated: "one", CR LF, "two" becomes "one", tab, "two",
                              ' tab.
                              d.TxtBoldString.Text = "one" & vbCrLf & "two"
                              d.TxtHideString.Text = "three"
                          End Sub)
            Assert.False(okWhileEmpty)
            ' Index 0 is the panel that exists with no feeds stored, so the first added feed
            ' becomes index 1.
            Assert.True(Pump(Function() Feeds(form).Length = 2 AndAlso Fetched(Feeds(form)(1))))
            Assert.Equal({"one"}, ItemTexts(Feeds(form)(1)))
            Assert.Equal("one" & vbTab & "two" & vbTab, Feeds(form)(1)._session.Options.BoldWords)
            Assert.Equal("three" & vbTab, Feeds(form)(1)._session.Options.HideWords)

            ' AnswerMsgBox is armed before the action and returns a function that yields the text
            ' the message box showed.
            Dim refusal As Func(Of String) = AnswerMsgBox(DialogResult.OK)
            AddFeed(form, Sub(d) d.TxtUrl.Text = url)
            ' Adding a URL that is already present brings up the refusal text and adds no panel.
            Assert.Contains("このURLはすでに追加されています", refusal())
            Assert.Equal(2, Feeds(form).Length)

            Dim floor As Func(Of String) = AnswerMsgBox(DialogResult.OK)
            ' Here a preset is chosen from CboList instead of typing a URL.
            AddFeed(form, Sub(d) d.CboList.SelectedIndex = d.CboList.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString().Contains("PCゲーム")))
            Assert.Contains("120分", floor())
            Assert.Equal(3, Feeds(form).Length)
            ' The preset feed's URL starts with the application's redirect URL constant, and its
            ' update interval is raised to 120 minutes.
            Assert.StartsWith(Global.Dialogs.AppGlobals.AmazonRedirectUrl, Feeds(form)(2).FeedUrl)
            Assert.Equal(120, Feeds(form)(2)._session.Options.UpdateInterval)
            CloseApp(form)
            ' Feeds are saved at close under 1-based "feed\n" setting keys, which match their
            ' panel index.
            Assert.Equal(url, GetSetting(AppName, "feed\1", "Url", ""))
        End Using
    End Sub

    <Fact>
    Public Sub EditingAFeedShowsItsValuesWritesThemBackAndSavesTheWordListsAtOnce()
        ResetState()
        Using server As New StandInServer()
            StoreFeed(1, Dated(server, "edited", "alpha", "beta"))
            StoreFeed(2, Global.Dialogs.AppGlobals.AmazonRedirectUrl & "?category=books&id=1")
            ' The argument matches the expected panel count: two stored feeds plus panel 0.
            Dim form As Form = StartApp(3)
            Dim shown As String = Nothing
            WhenShown(Function(f) TypeOf f Is Global.Dialogs.EditFeedForm,
                      Sub(f)
                          Dim d As Global.Dialogs.EditFeedForm = DirectCast(f, Global.Dialogs.EditFeedForm)
                          ' URL, interval and maximum count are captured as the dialog shows them;
                          ' the defaults expected are 10 and 10.
                          shown = d.UrlBox.Text & " " & d.IntervalComboBox.Text & " " & d.MaxCountComboBox.Text
                          d.BoldStringBox.Text = "beta"
                          d.MaxCountComboBox.Text = "5"
                          Click(DirectCast(GetField(d, "btnOK"), Button))
                      End Sub)
            Feeds(form)(1).EditMenuItem.PerformClick()
            Assert.Equal(Base & "edited.xml 10 10", shown)
            ' The bold words are already in the settings before the application closes.
            Assert.Equal("beta" & vbTab, GetSetting(AppName, "feed\1", "BoldString", ""))
            Assert.Equal(5, Feeds(form)(1)._session.Options.MaxCount)
            ' After an edit, the feed is fetched again.
            Assert.True(Pump(Function() Fetched(Feeds(form)(1))))

            Dim locked As Boolean = True
            WhenShown(Function(f) TypeOf f Is Global.Dialogs.EditFeedForm,
                      Sub(f)
                          Dim d As Global.Dialogs.EditFeedForm = DirectCast(f, Global.Dialogs.EditFeedForm)
                          shown = d.UrlBox.Text
                          ' For a feed on the redirect URL, the URL box is disabled, and it shows
                          ' the query after a placeholder tag instead of the prefix.
                          locked = Not d.UrlBox.Enabled
                          ' Closing without OK leaves the feed unchanged.
                          f.Close()
                      End Sub)
            Feeds(form)(2).EditMenuItem.PerformClick()
            Assert.Equal("<amazoncgi>category=books&id=1", shown)
            Assert.True(locked)
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub DeletingAFeedMovesTheLaterOnesUpAndItsSlotIsRemovedAtClose()
        ResetState()
        Using server As New StandInServer()
            StoreFeed(1, Dated(server, "first", "a"))
            StoreFeed(2, Dated(server, "second", "b"))
            StoreFeed(3, Dated(server, "third", "c"))
            Dim form As Form = StartApp(4)
            ' Answering OK confirms the deletion question.
            Dim question As Func(Of String) = AnswerMsgBox(DialogResult.OK)
            Feeds(form)(1).DeleteMenuItem.PerformClick()
            Assert.True(Pump(Function() Feeds(form).Length = 3))
            Assert.Contains("このフィードを削除します", question())
            ' The later feeds move up one panel each.
            Assert.Equal({Base & "second.xml", Base & "third.xml"}, Feeds(form).Skip(1).Select(Function(f) f.FeedUrl).ToArray())
            CloseApp(form)
            ' At close, the now unused third slot is emptied and slot 2 holds the third feed's
            ' URL.
            Assert.Equal("", GetSetting(AppName, "feed\3", "Url", ""))
            Assert.Equal(Base & "third.xml", GetSetting(AppName, "feed\2", "Url", ""))
        End Using
    End Sub

    <Fact>
    Public Sub MovingAFeedSwapsItWithItsNeighbourAndTheMenuFollowsThePosition()
        ResetState()
        Using server As New StandInServer()
            StoreFeed(1, Dated(server, "first", "a", "b"))
            StoreFeed(2, Dated(server, "second", "c", "d"))
            StoreFeed(3, Dated(server, "third", "e", "f", "g", "h"))
            Dim form As Form = StartApp(4)
            Dim f As Global.Dialogs.FeedPanel() = Feeds(form)
            ' Each panel must start where the one above it ends, also after a move.
            Dim stacked As Func(Of Boolean) = Function() Enumerable.Range(1, 3).All(Function(i) f(i).Top = f(i - 1).Bottom)
            ' Panel 0 has all four menu items disabled. The first feed cannot move up and the last
            ' feed cannot move down.
            Assert.Equal({False, False, False, False}, {f(0).MoveUpMenuItem.Enabled, f(0).MoveDownMenuItem.Enabled, f(0).DeleteMenuItem.Enabled, f(0).EditMenuItem.Enabled})
            Assert.Equal({False, True}, {f(1).MoveUpMenuItem.Enabled, f(1).MoveDownMenuItem.Enabled})
            Assert.Equal({True, True}, {f(2).MoveUpMenuItem.Enabled, f(2).MoveDownMenuItem.Enabled})
            Assert.Equal({True, False}, {f(3).MoveUpMenuItem.Enabled, f(3).MoveDownMenuItem.Enabled})
            ' Moving the third feed up swaps it with the second.
            f(3).MoveUpMenuItem.PerformClick()
            Assert.Equal({Base & "first.xml", Base & "third.xml", Base & "second.xml"}, f.Skip(1).Select(Function(p) p.FeedUrl).ToArray())
            ' The items travel with the feed: panel 2 now lists third's four items newest first,
            ' 13:00 down to 10:00.
            Assert.Equal({"h", "g", "f", "e"}, ItemTexts(f(2)))
            Assert.True(stacked())
            ' The first feed moves down past the third feed, which now sits at panel 2.
            f(1).MoveDownMenuItem.PerformClick()
            Assert.Equal({Base & "third.xml", Base & "first.xml", Base & "second.xml"}, f.Skip(1).Select(Function(p) p.FeedUrl).ToArray())
            Assert.True(stacked())
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub MarkingReadDropsItemsUpToTheNewestDateOrByTitleAndLinkAndResetBringsThemBack()
        ResetState()
        Using server As New StandInServer()
            StoreFeed(1, Dated(server, "dated", "old", "new"))
            ' A feed that dates its items at the time it is read: the dates tell nothing.
            Dim fetchTime As Func(Of String) = Function() Now.ToString("ddd, dd MMM yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & " +0000"
            server.WriteFile("f/undated.xml", Rss2("Undated", "http://u.example/", Rss2Item("plain", "http://u.example/1", fetchTime())))
            StoreFeed(2, Base & "undated.xml")
            Dim form As Form = StartApp(3)
            Dim datedFeed As Global.Dialogs.FeedPanel = Feeds(form)(1)
            ' The newest date is taken before marking read, because ReadUntil is expected to equal
            ' it afterwards.
            Dim newest As Date = datedFeed._session.Status.NewestPublished
            Click(FindControl(Of PictureBox)(datedFeed, "picKidoku"))
            Assert.True(Pump(Function() Fetched(datedFeed) AndAlso datedFeed._session.Items.Length = 0))
            Assert.Equal(newest, datedFeed._session.LastChecked.ReadUntil)
            ' The feed is rewritten with a third item a day later; old and new fall at or before
            ' ReadUntil and stay hidden.
            server.WriteFile("f/dated.xml", Rss2("dated", "http://dated.example/", Rss2Item("old", "http://dated.example/0", "Mon, 14 Dec 2026 10:00:00 +0900"), Rss2Item("new", "http://dated.example/1", "Mon, 14 Dec 2026 11:00:00 +0900"), Rss2Item("newer", "http://dated.example/9", "Tue, 15 Dec 2026 10:00:00 +0900")))
            ' Moving LastFetch ten minutes back makes the next tick due for a fetch.
            datedFeed._session.Status.LastFetch = Now.AddMinutes(-10)
            TickNow(datedFeed)
            Assert.Equal({"newer"}, ItemTexts(datedFeed))
            ' Clicking picReset brings back all three items, newest first.
            Click(FindControl(Of PictureBox)(datedFeed, "picReset"))
            Assert.True(Pump(Function() Fetched(datedFeed) AndAlso ItemTexts(datedFeed).Length = 3))
            Assert.Equal({"newer", "new", "old"}, ItemTexts(datedFeed))

            Dim undated As Global.Dialogs.FeedPanel = Feeds(form)(2)
            Dim notice As Func(Of String) = AnswerMsgBox(DialogResult.OK)
            Click(FindControl(Of PictureBox)(undated, "picKidoku"))
            Assert.True(Pump(Function() Fetched(undated) AndAlso undated._session.Items.Length = 0))
            ' The undated feed cannot be marked read by date, so a notice is shown and its items
            ' are remembered by title and link.
            Assert.Contains("記事の配信日時がないか", notice())
            ' Later the same item comes with a later date, and its title and link keep it read.
            Threading.Thread.Sleep(1100)
            server.WriteFile("f/undated.xml", Rss2("Undated", "http://u.example/", Rss2Item("plain", "http://u.example/1", fetchTime()), Rss2Item("fresh", "http://u.example/2", fetchTime())))
            undated._session.Status.LastFetch = Now.AddMinutes(-10)
            TickNow(undated)
            ' "plain" stays hidden despite its newer date because its title and link match; only
            ' "fresh" is shown.
            Assert.Equal({"fresh"}, ItemTexts(undated))
            CloseApp(form)
        End Using
    End Sub

    ''' <summary>
    ''' Mono here has no browser to hand a URL to: Process.Start of the link throws, and the
    ''' exception reaches the application's ThreadException from the item's click handler.
    ''' </summary>
    <Fact>
    Public Sub AClickOnAnItemsTextHandsItsLinkToTheBrowser()
        ResetState()
        Using server As New StandInServer()
            StoreFeed(1, Dated(server, "linked", "story"))
            Dim form As Form = StartApp(2)
            ' The feed has one item, so exactly one FeedItemControl is expected.
            Dim item As Global.Dialogs.FeedItemControl = Descendants(Of Global.Dialogs.FeedItemControl)(Feeds(form)(1)).Single()
            Dim thrown As Exception = Nothing
            Dim handler As New Threading.ThreadExceptionEventHandler(Sub(sender, e) thrown = e.Exception)
            AddHandler Application.ThreadException, handler
            Try
                ' The click lands at (20, 8), inside the item's text.
                Click(item, 20, 8)
                Assert.True(Pump(Function() thrown IsNot Nothing))
            Finally
                RemoveHandler Application.ThreadException, handler
            End Try
            Assert.IsType(Of ComponentModel.Win32Exception)(thrown)
            ' The stack trace shows that the exception came from the item's MouseClick handler.
            Assert.Contains("FeedItemControl_MouseClick", thrown.StackTrace)
            CloseApp(form)
        End Using
    End Sub

End Class
