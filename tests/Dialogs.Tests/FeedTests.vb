''' <summary>
''' Fetching and showing feeds, and the rules the list rests on.
''' </summary>
Public Class FeedTests

    ''' <summary>
    ''' Every feed URL in these tests starts with this prefix, under the server's "f/" folder.
    ''' </summary>
    Private Const Base As String = "http://feeds.test.example/f/"

    <Fact>
    Public Sub FetchShowsRss2Rss1AndAtomNewestFirstWithFeedTitleAndHomeLink()
        ResetState()
        Using server As New StandInServer()
            ' The file lists the older item first; the assertion at 662 expects newest first.
            server.WriteFile("f/rss2.xml", Rss2("Two", "http://two.example/", Rss2Item("older", "http://two.example/1", "Mon, 14 Dec 2026 10:00:00 +0900"), Rss2Item("newer", "http://two.example/2", "Tue, 15 Dec 2026 10:00:00 +0900")))
            ' The RSS 1.0 (RDF) items are dated with dc:date in ISO 8601 form.
            server.WriteFile("f/rss1.rdf", "<?xml version=""1.0""?><rdf:RDF xmlns:rdf=""http://www.w3.org/1999/02/22-rdf-syntax-ns#"" xmlns=""http://purl.org/rss/1.0/"" xmlns:dc=""http://purl.org/dc/elements/1.1/""><channel rdf:about=""http://one.example/""><title>One</title><link>http://one.example/</link></channel>" &
                             "<item rdf:about=""http://one.example/1""><title>rdf old</title><link>http://one.example/1</link><dc:date>2026-12-13T10:00:00+09:00</dc:date></item>" &
                             "<item rdf:about=""http://one.example/2""><title>rdf new</title><link>http://one.example/2</link><dc:date>2026-12-14T10:00:00+09:00</dc:date></item></rdf:RDF>")
            ' The Atom entries take their dates from published and their links from the href
            ' attribute.
            server.WriteFile("f/atom.xml", "<?xml version=""1.0""?><feed xmlns=""http://www.w3.org/2005/Atom""><title>Atom</title><link href=""http://atom.example/""/>" &
                             "<entry><title>atom old</title><link href=""http://atom.example/1""/><published>2026-12-10T10:00:00Z</published></entry>" &
                             "<entry><title>atom new</title><link href=""http://atom.example/2""/><published>2026-12-12T10:00:00Z</published></entry></feed>")
            StoreFeed(1, Base & "rss2.xml")
            StoreFeed(2, Base & "rss1.rdf")
            StoreFeed(3, Base & "atom.xml")
            Dim form As Form = StartApp(4)
            Dim f As Global.Dialogs.FeedPanel() = Feeds(form)
            Assert.Equal({"newer", "older"}, ItemTexts(f(1)))
            Assert.Equal({"rdf new", "rdf old"}, ItemTexts(f(2)))
            Assert.Equal({"atom new", "atom old"}, ItemTexts(f(3)))
            ' Each format's channel title and home link are read from its own elements.
            Assert.Equal({"Two", "One", "Atom"}, f.Skip(1).Select(Function(p) p._session.Channel.Title).ToArray())
            Assert.Equal({"http://two.example/", "http://one.example/", "http://atom.example/"}, f.Skip(1).Select(Function(p) p._session.Channel.Link).ToArray())
            Assert.Equal("http://atom.example/2", f(3)._session.Items(0).Link)
            ' A row collapsed by empty text takes the height of the text it gets next.
            Dim row As Global.Dialogs.FeedItemControl = Descendants(Of Global.Dialogs.FeedItemControl)(f(1))(0)
            ' Empty text and link, Date.MinValue and three False flags collapse the row before it
            ' is refilled.
            row.SetItem("", "", Date.MinValue, False, False, False)
            row.SetItem("again", "http://two.example/3", Date.MinValue, False, False, False)
            Assert.True(row.Height > 0)
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub HiddenWordsDropItemsHighlightWordsMarkThemAndTheLimitsApply()
        ResetState()
        Using server As New StandInServer()
            server.WriteFile("f/words.xml", Rss2("Words", "http://w.example/",
                                                 Rss2Item("alpha news", "http://w.example/1", "Sat, 12 Dec 2026 10:00:00 +0900"),
                                                 Rss2Item("beta secret", "http://w.example/2", "Sun, 13 Dec 2026 10:00:00 +0900"),
                                                 Rss2Item("gamma news", "http://w.example/3", "Mon, 14 Dec 2026 10:00:00 +0900")))
            ' The word lists are tab-terminated. "secret" hides "beta secret", and "gamma"
            ' highlights "gamma news".
            StoreFeed(1, Base & "words.xml", bold:="gamma" & vbTab, hide:="secret" & vbTab)
            ' The query string gives a distinct stored URL for the same words.xml path.
            StoreFeed(2, Base & "words.xml?only", bold:="gamma" & vbTab, onlyBold:=True)
            ' A maximum count of 1 keeps only the newest item.
            StoreFeed(3, Base & "words.xml?limit", maxCount:=1)
            Dim form As Form = StartApp(4)
            Dim f As Global.Dialogs.FeedPanel() = Feeds(form)
            Assert.Equal({"gamma news", "alpha news"}, ItemTexts(f(1)))
            ' Highlighted reads each row's m_isBold from top to bottom, so the first row is the
            ' newest item.
            Assert.Equal({True, False}, Highlighted(f(1)))
            ' Only highlighted items, drawn in the normal format (OnlyBoldFormatIsNormal).
            Assert.Equal({"gamma news"}, ItemTexts(f(2)))
            Assert.Equal({False}, Highlighted(f(2)))
            Assert.Equal({"gamma news"}, ItemTexts(f(3)))
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub RefreshAfterTheIntervalKeepsItemsOfTheLastFetchAndSendsTheNoCacheParameter()
        ResetState()
        Using server As New StandInServer()
            server.WriteFile("f/news.xml", Rss2("News", "http://n.example/", Rss2Item("first", "http://n.example/1", "Mon, 14 Dec 2026 10:00:00 +0900")))
            StoreFeed(1, Base & "news.xml", noCache:=True)
            Dim form As Form = StartApp(2)
            Dim feed As Global.Dialogs.FeedPanel = Feeds(form)(1)
            ' With noCache set, the request URL carries a DummyForNocache query parameter.
            Assert.True(server.Saw("GET " & Base & "news.xml?DummyForNocache="))

            server.WriteFile("f/news.xml", Rss2("News", "http://n.example/", Rss2Item("second", "http://n.example/2", "Tue, 15 Dec 2026 10:00:00 +0900")))
            ' Within the interval (10 minutes) a tick fetches nothing.
            TickNow(feed)
            Assert.Equal({"first"}, ItemTexts(feed))
            ' Moving LastFetch ten minutes back makes the next tick fetch.
            feed._session.Status.LastFetch = Now.AddMinutes(-10)
            TickNow(feed)
            ' The item from the last fetch stays in the list beside the newly fetched one.
            Assert.Equal({"second", "first"}, ItemTexts(feed))
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub AFeedThatCannotBeReadShowsTheErrorIsRetriedThreeTimesThenTheUserMayDeleteIt()
        ResetState()
        Using server As New StandInServer()
            StoreFeed(1, Base & "missing.xml")
            Dim form As Form = StartApp(2)
            Dim feed As Global.Dialogs.FeedPanel = Feeds(form)(1)
            Assert.NotEqual("", feed._session.Status.ErrorMessage)
            ' While a feed cannot be read, its error message is its only item text.
            Assert.Equal({feed._session.Status.ErrorMessage}, ItemTexts(feed))
            For retry As Integer = 1 To 3
                TickNow(feed)
                ' The expected count grows by two per tick: 2 × (retry + 1) gives 4, 6 and 8 for
                ' retries 1 to 3.
                Assert.True(server.Saw("GET " & Base & "missing.xml", 2 * (retry + 1)))
            Next
            Dim question As String = Nothing
            ' The delete question comes up as a MessageBoxForm, and the handler answers Yes.
            WhenShown(Function(f) TypeOf f Is Global.Dialogs.MessageBoxForm, Sub(f)
                                                                                 question = DirectCast(f, Global.Dialogs.MessageBoxForm).MessageLabel.Text
                                                                                 f.DialogResult = DialogResult.Yes
                                                                             End Sub)
            ' Cutting the timer to 10 ms makes the next failed attempt come quickly.
            DirectCast(GetField(feed, "timGet"), Timer).Interval = 10
            ' One panel left means only panel 0 remains, so the feed was deleted.
            Assert.True(Pump(Function() Feeds(form).Length = 1))
            Assert.Contains("このフィードを削除しますか", question)
            Assert.False(server.Saw("GET " & Base & "missing.xml", 9, 1))
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub TheFirstFetchRunsAloneThenAtMostSimultaneousCountWithTheButtonsLocked()
        ResetState()
        ' Only one feed may fetch at a time.
        SaveSetting(AppName, "option", "SimultaneousCount", "1")
        Using server As New StandInServer()
            For i As Integer = 1 To 3
                server.WriteFile("f/" & i & ".xml", Rss2("F" & i, "http://f.example/", Rss2Item("item " & i, "http://f.example/" & i, "Mon, 14 Dec 2026 10:00:00 +0900")))
                StoreFeed(i, Base & i & ".xml")
            Next
            ' MainForm is shown directly, so the pump can watch the fetches from the very first
            ' one.
            Dim form As Global.Dialogs.MainForm = Global.Dialogs.My.MyProject.Forms.MainForm
            form.Show()
            Dim most As Integer = 0
            Dim lockedWhileBusy As Boolean = True
            Dim addButton As PictureBox = FindControl(Of PictureBox)(form, "picAdd")
            Assert.True(Pump(Function()
                                 ' Each pump pass counts the panels fetching at that moment and
                                 ' keeps the peak in most.
                                 Dim busy As Integer = Feeds(form).Where(AddressOf Fetching).Count()
                                 most = Math.Max(most, busy)
                                 ' A single pass with a fetch running and the add button enabled
                                 ' makes the lock check fail.
                                 If busy > 0 AndAlso addButton.Enabled Then lockedWhileBusy = False
                                 Return Feeds(form).Length = 4 AndAlso Feeds(form).All(AddressOf Fetched)
                             End Function, 40))
            Assert.Equal(1, most)
            Assert.True(lockedWhileBusy)
            ' Once all fetches are done, the add button is enabled again.
            Assert.True(addButton.Enabled)
            CloseApp(form)
        End Using
    End Sub

    Private Shared Function Highlighted(ByVal feed As Global.Dialogs.FeedPanel) As Boolean()
        ' Reads each item's m_isBold field, with the items ordered top to bottom.
        Return Descendants(Of Global.Dialogs.FeedItemControl)(feed).OrderBy(Function(i) i.Top).Select(Function(i) CBool(GetField(i, "m_isBold"))).ToArray()
    End Function

End Class
