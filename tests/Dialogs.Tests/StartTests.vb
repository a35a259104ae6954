''' <summary>
''' The start reads the window state, the theme and the stored feeds and fetches
''' them with the notice feed first; the close writes them back for the next start.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsNoticeAndStoredFeedAndCloseKeepsThemForTheNextStart()
        ResetState()
        Using server As New StandInServer()
            ' The feed file is written under the same path that the URL stored next asks for.
            server.WriteFile("feeds/a.xml", Rss2("Feed A", "http://a.example/", Rss2Item("A story", "http://a.example/1.html", "Tue, 15 Dec 2026 10:00:00 +0900")))
            ' The feed goes into slot 1 because slot 0 belongs to the notice feed, so the stored
            ' count becomes 2.
            StoreFeed(1, "http://a.example/feeds/a.xml")
            SaveSetting(AppName, "state\main", "Left", "40")
            SaveSetting(AppName, "state\main", "Top", "60")
            SaveSetting(AppName, "state\main", "Width", "260")
            ' With automatic height turned off, the stored Height of 420 is used as it stands.
            SaveSetting(AppName, "option", "FormHeightTypeIsAuto", "0")
            SaveSetting(AppName, "state\main", "Height", "420")

            Dim form As Form = Global.Dialogs.My.MyProject.Forms.MainForm
            form.Show()
            ' Feeds sorts the panels by their numeric Name, so index 0 is the notice feed and
            ' index 1 is the stored feed.
            Assert.True(Pump(Function() Feeds(form).Length = 2 AndAlso ItemTexts(Feeds(form)(1)).Contains("A story") AndAlso ItemTexts(Feeds(form)(0)).Contains("Notice item")))
            Assert.Equal("Feed A", Feeds(form)(1)._session.Channel.Title)
            Assert.Equal(New Rectangle(40, 60, 260, 420), form.Bounds)

            form.Left = 100
            ' Pumping lets the move be handled before the close writes the window state.
            PumpFor(1)
            ' A real click on the close picture ends the program the way a user would, and that
            ' close writes the settings.
            Click(FindControl(Of PictureBox)(form, "picClose"))
            Assert.True(Pump(Function() form.IsDisposed))
            Assert.Equal("100", GetSetting(AppName, "state\main", "Left", ""))
            ' On close, the channel's title is kept under BeforeGetTitle.
            Assert.Equal("Feed A", GetSetting(AppName, "feed\1", "BeforeGetTitle", ""))

            ' The default instance gives back a new form because the previous one was disposed.
            form = Global.Dialogs.My.MyProject.Forms.MainForm
            form.Show()
            Assert.True(Pump(Function() Feeds(form).Length = 2 AndAlso ItemTexts(Feeds(form)(1)).Contains("A story")))
            Assert.Equal("http://a.example/feeds/a.xml", Feeds(form)(1).FeedUrl)
            ' Only Left has changed, taking the 100 that the last close stored.
            Assert.Equal(New Rectangle(100, 60, 260, 420), form.Bounds)
            form.Close()
        End Using
    End Sub

End Class
