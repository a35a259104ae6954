''' <summary>
''' Dialog for adding a feed: the user picks an address from a fixed, grouped list or types one,
''' chooses an automatic or fixed title, fills the time and maximum-count boxes and an optional
''' highlight string. The list holds FeedEntry values whose Url is a real address, the marker
''' CUSTOM, or empty for blank and heading rows. Choosing an empty-Url row puts the selection back
''' on the row remembered in _lastIndex. The list and the URL box update each other, and the
''' _updating flag stops their change events from re-entering one another. The input change handlers
''' return early while _updating is set and otherwise end in UpdateStatus, which decides what is
''' enabled, including OK.
''' </summary>
Public Class FeedAddForm

    ''' <summary>
    ''' Re-entrancy guard: while True, the change handlers return at once, so changes made in code
    ''' do not set off the reactions meant for user edits.
    ''' </summary>
    Dim _updating As Boolean = False
    ''' <summary>
    ''' Index of the last list row accepted as a choice, either a feed or the custom row; -1 means
    ''' nothing has been chosen yet.
    ''' </summary>
    Dim _lastIndex As Integer = -1

    Private Sub FeedAddForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetComboBoxItems()
        ' Needed here because the defaults written during SetComboBoxItems were made while
        ' _updating was True, so their handlers never refreshed the enabled state.
        Call UpdateStatus()
    End Sub

    ''' <summary>
    ''' Rebuilds the feed list, tries to keep the current selection, and writes the default time and
    ''' count texts, all under _updating so no handler reacts.
    ''' </summary>
    Private Sub SetComboBoxItems()
        _updating = True
        With CboList
            ' Read before Clear, which resets the selection; on the first load this is -1.
            Dim oldIndex As Integer = .SelectedIndex
            .Items.Clear()
            ' Blank rows and group headings have an empty Url, which the selection handler treats
            ' as "not selectable" and undoes.
            .Items.Add(New FeedEntry("", ""))
            ' Index 1 must stay the custom row: txtUrl_TextChanged selects index 1 directly, and
            ' the selection handler matches the CUSTOM marker in Url.
            .Items.Add(New FeedEntry("カスタム入力", "CUSTOM"))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("Yahoo!ニュース", ""))
            .Items.Add(New FeedEntry("", ""))
            ' Entries under a heading are indented with full-width spaces in the caption only; the
            ' Url is used as is.
            .Items.Add(New FeedEntry("　　Yahoo!トップ", "https://news.yahoo.co.jp/pickup/rss.xml"))
            .Items.Add(New FeedEntry("　　国内", "https://news.yahoo.co.jp/pickup/domestic/rss.xml"))
            .Items.Add(New FeedEntry("　　国際", "https://news.yahoo.co.jp/pickup/world/rss.xml"))
            .Items.Add(New FeedEntry("　　経済", "https://news.yahoo.co.jp/pickup/economy/rss.xml"))
            .Items.Add(New FeedEntry("　　エンターテインメント", "https://news.yahoo.co.jp/pickup/entertainment/rss.xml"))
            .Items.Add(New FeedEntry("　　スポーツ", "https://news.yahoo.co.jp/pickup/sports/rss.xml"))
            .Items.Add(New FeedEntry("　　コンピュータ", "https://news.yahoo.co.jp/pickup/computer/rss.xml"))
            .Items.Add(New FeedEntry("　　サイエンス", "https://news.yahoo.co.jp/pickup/science/rss.xml"))
            .Items.Add(New FeedEntry("　　地域", "https://news.yahoo.co.jp/pickup/local/rss.xml"))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("読売新聞", ""))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　トップ＆主要ニュース ", "http://rss.yomiuri.co.jp/rss/yol/topstories"))
            .Items.Add(New FeedEntry("　　新着", "http://rss.yomiuri.co.jp/rss/yol/latestnews30"))
            .Items.Add(New FeedEntry("　　ニュースランキング", "http://rss.yomiuri.co.jp/rss/yol/ranking30"))

            'Sankei（ビジネスオンライン参照）
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("MSN産経", ""))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　注目", "http://sankei.jp.msn.com/rss/news/points.xml"))
            .Items.Add(New FeedEntry("　　速報", "http://sankei.jp.msn.com/rss/news/flash.xml"))
            .Items.Add(New FeedEntry("　　事件", "http://sankei.jp.msn.com/rss/news/affairs.xml"))
            .Items.Add(New FeedEntry("　　政治", "http://sankei.jp.msn.com/rss/news/politics.xml"))
            .Items.Add(New FeedEntry("　　経済", "http://sankei.jp.msn.com/rss/news/economy.xml"))
            .Items.Add(New FeedEntry("　　国際", "http://sankei.jp.msn.com/rss/news/world.xml"))
            .Items.Add(New FeedEntry("　　スポーツ", "http://sankei.jp.msn.com/rss/news/sports.xml"))
            .Items.Add(New FeedEntry("　　エンタメ", "http://sankei.jp.msn.com/rss/news/entertainments.xml"))
            .Items.Add(New FeedEntry("　　ライフ", "http://sankei.jp.msn.com/rss/news/life.xml"))
            .Items.Add(New FeedEntry("　　科学", "http://sankei.jp.msn.com/rss/news/science.xml"))
            .Items.Add(New FeedEntry("　　地方", "http://sankei.jp.msn.com/rss/news/region.xml"))
            .Items.Add(New FeedEntry("　　選挙", "http://sankei.jp.msn.com/rss/news/election.xml"))
            .Items.Add(New FeedEntry("　　サッカー'", "http://sankei.jp.msn.com/rss/news/soccer.xml"))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("MSN産経west", ""))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　最新", "http://sankei.jp.msn.com/rss/news/west_flash.xml"))
            .Items.Add(New FeedEntry("　　注目", "http://sankei.jp.msn.com/rss/news/west_points.xml"))
            .Items.Add(New FeedEntry("　　できごと", "http://sankei.jp.msn.com/rss/news/west_affairs.xml"))
            .Items.Add(New FeedEntry("　　スポーツ", "http://sankei.jp.msn.com/rss/news/west_sports.xml"))
            .Items.Add(New FeedEntry("　　ライフ", "http://sankei.jp.msn.com/rss/news/west_life.xml"))
            .Items.Add(New FeedEntry("　　経済", "http://sankei.jp.msn.com/rss/news/west_economy.xml"))
            '他には
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("その他のニュース", ""))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　GIGAZINE", "http://gigazine.net/news/rss_atom/"))
            .Items.Add(New FeedEntry("　　らばＱ", "http://feeds.feedburner.com/labaq/Mmqd"))
            .Items.Add(New FeedEntry("　　100SHIKI", "http://www.100shiki.com/feed"))
            .Items.Add(New FeedEntry("　　All About", "http://feeds.feedburner.jp/allabout/all"))
            .Items.Add(New FeedEntry("　　japan.internet.com ニュース", "http://japan.internet.com/rss/rdf/index.rdf"))
            .Items.Add(New FeedEntry("　　ライフハッカー", "http://feeds.lifehacker.jp/rss/lifehacker/index.xml"))
            .Items.Add(New FeedEntry("　　スラッシュドット・ジャパン", "http://slashdot.jp/slashdotjp.rss"))
            .Items.Add(New FeedEntry("　　ギズモード・ジャパン", "http://feeds.gizmodo.jp/rss/gizmodo/index.xml"))
            .Items.Add(New FeedEntry("　　ニュースの社会科学的な裏側", "http://www.anlyznews.com/feeds/posts/default"))
            .Items.Add(New FeedEntry("　　痛いニュース(ﾉ∀`)", "http://blog.livedoor.jp/dqnplus/index.rdf"))
            .Items.Add(New FeedEntry("　　2ちゃんねるニュースヘッドライン", "http://headline.2ch.net/bbynews/news.rss"))

            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("Amazon", ""))
            .Items.Add(New FeedEntry("", ""))
            ' The Amazon entries build their address from a shared base in AppGlobals plus
            ' category and id query values; some have an empty id.
            .Items.Add(New FeedEntry("　　TVゲーム(すべて)新着情報", AppGlobals.AmazonRedirectUrl & "?category=videogames&id="))
            .Items.Add(New FeedEntry("　　TVゲーム(3DS)新着情報", AppGlobals.AmazonRedirectUrl & "?category=videogames&id=2228407051"))
            .Items.Add(New FeedEntry("　　TVゲーム(DS)新着情報", AppGlobals.AmazonRedirectUrl & "?category=videogames&id=2228408051"))
            .Items.Add(New FeedEntry("　　TVゲーム(WiiU)新着情報", AppGlobals.AmazonRedirectUrl & "?category=videogames&id=2279944051"))
            .Items.Add(New FeedEntry("　　TVゲーム(Wii)新着情報", AppGlobals.AmazonRedirectUrl & "?category=videogames&id=2228405051"))
            .Items.Add(New FeedEntry("　　TVゲーム(PSVITA)新着情報", AppGlobals.AmazonRedirectUrl & "?category=videogames&id=2280007051"))
            .Items.Add(New FeedEntry("　　TVゲーム(PS3)新着情報", AppGlobals.AmazonRedirectUrl & "?category=videogames&id=2228410051"))
            .Items.Add(New FeedEntry("　　TVゲーム(PSP)新着情報", AppGlobals.AmazonRedirectUrl & "?category=videogames&id=13305031"))
            .Items.Add(New FeedEntry("　　TVゲーム(XBOX360)新着情報", AppGlobals.AmazonRedirectUrl & "?category=videogames&id=2228406051"))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　PCゲーム新着情報", AppGlobals.AmazonRedirectUrl & "?category=software&id=689132"))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　DVD(すべて)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id="))
            .Items.Add(New FeedEntry("　　DVD(外国映画)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id=562016"))
            .Items.Add(New FeedEntry("　　DVD(日本映画)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id=562014"))
            .Items.Add(New FeedEntry("　　DVD(アニメ)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id=562020"))
            .Items.Add(New FeedEntry("　　DVD(ミュージック)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id=562018"))
            .Items.Add(New FeedEntry("　　DVD(テレビドラマ)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id=16286781"))
            .Items.Add(New FeedEntry("　　DVD(ドキュメンタリー)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id=16286931"))
            .Items.Add(New FeedEntry("　　DVD(お笑い・バラエティ)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id=12842371"))
            .Items.Add(New FeedEntry("　　DVD(ステージ)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id=12842321"))
            .Items.Add(New FeedEntry("　　DVD(アイドル)新着情報", AppGlobals.AmazonRedirectUrl & "?category=dvd&id=562030"))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　音楽(J-POP)新着情報", AppGlobals.AmazonRedirectUrl & "?category=music&id=569170"))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　本(新書)新着情報", AppGlobals.AmazonRedirectUrl & "?category=books&id=2189049051"))
            .Items.Add(New FeedEntry("　　本(文庫)新着情報", AppGlobals.AmazonRedirectUrl & "?category=books&id=2189048051"))

            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("ニコニコ新着動画", ""))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　投稿動画（すべて）", "http://www.nicovideo.jp/newarrival?rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（エンターテイメント）", "http://www.nicovideo.jp/tag/エンターテイメント?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（アニメ）", "http://www.nicovideo.jp/tag/アニメ?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（ゲーム）", "http://www.nicovideo.jp/tag/ゲーム?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（ラジオ）", "http://www.nicovideo.jp/tag/ラジオ?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（スポーツ）", "http://www.nicovideo.jp/tag/スポーツ?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（科学）", "http://www.nicovideo.jp/tag/科学?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（料理）", "http://www.nicovideo.jp/tag/料理?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（政治）", "http://www.nicovideo.jp/tag/政治?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（動物）", "http://www.nicovideo.jp/tag/動物?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（歴史）", "http://www.nicovideo.jp/tag/歴史?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（自然）", "http://www.nicovideo.jp/tag/自然?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（ニコニコ動画講座）", "http://www.nicovideo.jp/tag/ニコニコ動画講座?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（演奏してみた）", "http://www.nicovideo.jp/tag/演奏してみた?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（歌ってみた）", "http://www.nicovideo.jp/tag/歌ってみた?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（踊ってみた）", "http://www.nicovideo.jp/tag/踊ってみた?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（投稿者コメント）", "http://www.nicovideo.jp/tag/投稿者コメント?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（日記）", "http://www.nicovideo.jp/tag/日記?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（アンケート）", "http://www.nicovideo.jp/tag/アンケート?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（チャット）", "http://www.nicovideo.jp/tag/チャット?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（テスト）", "http://www.nicovideo.jp/tag/テスト?sort=f&rss=2.0"))
            .Items.Add(New FeedEntry("　　投稿動画（その他）", "http://www.nicovideo.jp/tag/その他?sort=f&rss=2.0"))

            .Items.Add(New FeedEntry("　　コメント動画", "http://www.nicovideo.jp/recent?rss=2.0"))

            .Items.Add(New FeedEntry("　　開発者ブログ", "http://blog.nicovideo.jp/index.xml"))
            .Items.Add(New FeedEntry("　　ニコニコニュース（トピックス）", "http://news.nicovideo.jp/topiclist?rss=2.0"))
            .Items.Add(New FeedEntry("　　ニコニコインフォ", "http://blog.nicovideo.jp/niconews/index.xml"))

            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("FC2新着動画", ""))
            .Items.Add(New FeedEntry("", ""))
            .Items.Add(New FeedEntry("　　トップ", "http://video.fc2.com/feed.php?m=index"))
            .Items.Add(New FeedEntry("　　家族・ほのぼの・くらし", "http://video.fc2.com/feed.php?m=7"))
            .Items.Add(New FeedEntry("　　動物・ペット", "http://video.fc2.com/feed.php?m=5"))
            .Items.Add(New FeedEntry("　　イベント・祭・パーティ", "http://video.fc2.com/feed.php?m=35"))
            .Items.Add(New FeedEntry("　　ドラマ・映画・ＴＶ", "http://video.fc2.com/feed.php?m=10"))
            .Items.Add(New FeedEntry("　　料理・グルメ・スイーツ", "http://video.fc2.com/feed.php?m=33"))
            .Items.Add(New FeedEntry("　　音楽・ライブステージ", "http://video.fc2.com/feed.php?m=3"))
            .Items.Add(New FeedEntry("　　アイドル・タレント・芸人", "http://video.fc2.com/feed.php?m=34"))
            .Items.Add(New FeedEntry("　　ゲーム・CG", "http://video.fc2.com/feed.php?m=11"))
            .Items.Add(New FeedEntry("　　アニメ", "http://video.fc2.com/feed.php?m=2"))
            .Items.Add(New FeedEntry("　　学習・教育・レッスン", "http://video.fc2.com/feed.php?m=1"))
            .Items.Add(New FeedEntry("　　スポーツ・アウトドア", "http://video.fc2.com/feed.php?m=8"))
            .Items.Add(New FeedEntry("　　車・バイク・電車・乗り物", "http://video.fc2.com/feed.php?m=12"))
            .Items.Add(New FeedEntry("　　ニュース・時事・ブログ", "http://video.fc2.com/feed.php?m=4"))
            .Items.Add(New FeedEntry("　　生活・郷土・風物・地域", "http://video.fc2.com/feed.php?m=13"))
            .Items.Add(New FeedEntry("　　趣味・サークル活動", "http://video.fc2.com/feed.php?m=14"))
            .Items.Add(New FeedEntry("　　旅行・名所・観光", "http://video.fc2.com/feed.php?m=6"))
            .Items.Add(New FeedEntry("　　健康・美容・ヘルス・医療", "http://video.fc2.com/feed.php?m=9"))
            .Items.Add(New FeedEntry("　　DTM・ボーカロイド", "http://video.fc2.com/feed.php?m=39"))
            .Items.Add(New FeedEntry("　　やってみた・試してみた", "http://video.fc2.com/feed.php?m=38"))
            .Items.Add(New FeedEntry("　　コスプレ・コミケ・同人", "http://video.fc2.com/feed.php?m=37"))
            .Items.Add(New FeedEntry("　　その他", "http://video.fc2.com/feed.php?m=15"))
            .Items.Add(New FeedEntry("　　ライブチャット", "http://video.fc2.com/feed.php?m=46"))

            ' Restoring -1 clears the selection; any exception from an index the rebuilt list
            ' cannot take is ignored and the selection is left as Clear left it.
            Try
                .SelectedIndex = oldIndex
            Catch ex As Exception
            End Try
            ' Keeps _lastIndex matched to the restored row, so a heading picked next snaps back to
            ' it (to -1 after the first load).
            _lastIndex = .SelectedIndex
        End With
        ' Written as text, not by index, so these values appear even if they are not items of the
        ' combo boxes.
        CboTime.Text = "30"
        CboMaxCount.Text = "10"
        _updating = False
    End Sub

    ''' <summary>
    ''' Maps the picked row to the URL box: the custom row empties it for typing, a feed row copies
    ''' its address, and any empty-Url row is undone.
    ''' </summary>
    Private Sub cboList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboList.SelectedIndexChanged
        If (_updating = True) Then
            Exit Sub
        End If
        ' Set before TxtUrl is written, so txtUrl_TextChanged skips its jump to the custom row;
        ' without it, picking a feed would move the selection to index 1.
        _updating = True

        ' Converts the boxed item into a FeedEntry copy; only Url is read from it.
        Dim entry As FeedEntry = CType(CboList.SelectedItem, FeedEntry)
        ' Clearing the box is the only action for the custom row; the user then types an address,
        ' and OK stays disabled until they do.
        If (entry.Url = "CUSTOM") Then
            TxtUrl.Text = ""
        ElseIf (entry.Url <> "") Then
            TxtUrl.Text = entry.Url
        Else
            ' Example: with 国内 at index 7 remembered, picking the Yahoo heading at index 4 sets
            ' the selection back to 7; the nested SelectedIndexChanged returns at once because
            ' _updating is True, and _lastIndex stays 7.
            Try
                'XP の場合、キータッチしてないので初期設定アイテムが決まらないため、例外発生する
                CboList.SelectedIndex = _lastIndex
            Catch ex As Exception
            End Try
        End If
        ' Read after the branch, so it holds the newly picked row for feeds and custom, and the
        ' restored row after an undo.
        _lastIndex = CboList.SelectedIndex
        _updating = False
        ' Called after the flag is cleared; the text change made above was skipped by
        ' txtUrl_TextChanged, so this is what refreshes the OK button.
        Call UpdateStatus()
    End Sub

    Private Sub rbnTitleAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbnTitleAuto.CheckedChanged
        If (_updating = True) Then
            Exit Sub
        End If
        Call UpdateStatus()
    End Sub

    Private Sub rbnTitleFix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbnTitleFix.CheckedChanged
        If (_updating = True) Then
            Exit Sub
        End If
        Call UpdateStatus()
    End Sub

    Private Sub cboTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTime.SelectedIndexChanged
        If (_updating = True) Then
            Exit Sub
        End If
        Call UpdateStatus()
    End Sub

    ''' <summary>
    ''' Typing or pasting an address switches the list to the custom row so the list never shows a
    ''' preset whose address has been edited.
    ''' </summary>
    Private Sub txtUrl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUrl.TextChanged
        If (_updating = True) Then
            Exit Sub
        End If
        ' Setting the flag first makes the SelectedIndexChanged raised below return early;
        ' otherwise the CUSTOM branch would empty the text the user just typed.
        _updating = True
        ' 1 is the position of the custom row added in SetComboBoxItems; the two must change
        ' together.
        If (CboList.SelectedIndex <> 1) Then
            CboList.SelectedIndex = 1
        End If
        ' A header click then goes back to the custom entry that the typed address belongs to.
        _lastIndex = CboList.SelectedIndex
        _updating = False
        Call UpdateStatus()
    End Sub

    Private Sub txtTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTitle.TextChanged
        If (_updating = True) Then
            Exit Sub
        End If
        Call UpdateStatus()
    End Sub

    ''' <summary>
    ''' Recomputes enabled states from the current control values; it reads _updating nowhere, so
    ''' callers decide when it runs.
    ''' </summary>
    Private Sub UpdateStatus()
        ' The title box is only editable when a fixed title is chosen; its text is kept when
        ' disabled.
        TxtTitle.Enabled = RbnTitleFix.Checked()
        ' The bold-only option has no meaning without a highlight string, so it is disabled while
        ' TxtBoldString is empty.
        ChkOnlyBold.Enabled = (TxtBoldString.Text <> "")
        ' The format option needs its parent both enabled and checked; for example, a checked
        ' ChkOnlyBold with an emptied highlight string leaves both disabled.
        ChkOnlyBoldFormatIsNormal.Enabled = (ChkOnlyBold.Enabled = True) And (ChkOnlyBold.Checked = True)
        ' Only emptiness is checked; text such as "abc" in the time or count box still counts as
        ' filled.
        Dim hasEmptyField As Boolean = False
        If (TxtUrl.Text = "") Then
            hasEmptyField = True
        End If
        ' An empty title only blocks OK when the fixed-title option is chosen; with automatic
        ' titles it is ignored.
        If (RbnTitleFix.Checked = True) Then
            If (TxtTitle.Text = "") Then
                hasEmptyField = True
            End If
        End If
        If (CboTime.Text = "") Then
            hasEmptyField = True
        End If
        If (CboMaxCount.Text = "") Then
            hasEmptyField = True
        End If
        ' Example: URL filled, automatic title, time "30", count "10" enables OK; switching to a
        ' fixed title with an empty title box disables it.
        btnOK.Enabled = hasEmptyField = False
    End Sub

    ''' <summary>
    ''' Only selection changes are handled here; typing into this box does not call UpdateStatus
    ''' until another handler does.
    ''' </summary>
    Private Sub cboMaxCount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMaxCount.SelectedIndexChanged
        If (_updating = True) Then
            Exit Sub
        End If
        Call UpdateStatus()
    End Sub

    ''' <summary>
    ''' Refreshes the two checkboxes that depend on the highlight text being non-empty.
    ''' </summary>
    Private Sub txtBoldString_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBoldString.TextChanged
        If (_updating = True) Then
            Exit Sub
        End If
        Call UpdateStatus()
    End Sub

    ''' <summary>
    ''' Checking or clearing this box changes whether ChkOnlyBoldFormatIsNormal may be used.
    ''' </summary>
    Private Sub chkOnlyBold_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOnlyBold.CheckedChanged
        If (_updating = True) Then
            Exit Sub
        End If
        Call UpdateStatus()
    End Sub

    ''' <summary>
    ''' Sets the menu items for the focused control just before the menu shows.
    ''' </summary>
    Private Sub cmsCopyPaste_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmsCopyPaste.Opening
        Try
            ' Throws when the focused control is not a TextBox or there is none; the exception is
            ' swallowed, so the following lines are skipped and all three items keep their
            ' previous enabled state.
            CmsCopyPasteCopy.Enabled = CType(Me.ActiveControl, TextBox).SelectionLength > 0
            ' Cut needs a selection just like Copy, so it follows Copy's state.
            CmsCopyPasteCut.Enabled = CmsCopyPasteCopy.Enabled
            ' Paste is offered only when the clipboard holds text.
            CmsCopyPastePaste.Enabled = My.Computer.Clipboard.ContainsText()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selection of the focused TextBox; if the focus is elsewhere the cast fails and
    ''' nothing happens.
    ''' </summary>
    Private Sub cmsCopyPaste_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmsCopyPasteCopy.Click
        Try
            CType(Me.ActiveControl, TextBox).Copy()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pastes into the focused TextBox; a paste into TxtUrl raises its TextChanged and so switches
    ''' the list to the custom row.
    ''' </summary>
    Private Sub cmsCopyPaste_Paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmsCopyPastePaste.Click
        Try
            CType(Me.ActiveControl, TextBox).Paste()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cuts from the focused TextBox; failures, such as focus on a non-TextBox, are ignored.
    ''' </summary>
    Private Sub cmsCopyPaste_Cut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmsCopyPasteCut.Click
        Try
            CType(Me.ActiveControl, TextBox).Cut()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One list row: the caption shown in the list and the Url, which is an address, the CUSTOM
    ''' marker or empty for heading and blank rows.
    ''' </summary>
    Friend Structure FeedEntry
        Friend Caption As String
        Friend Url As String
        ''' <summary>
        ''' The combo box shows items through ToString, so the caption is the visible text and the
        ''' Url stays hidden.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Caption
        End Function
        ''' <summary>
        ''' Parameters share names with the fields apart from case, so Me is needed to assign the
        ''' fields rather than the parameters.
        ''' </summary>
        Friend Sub New(ByVal caption As String, ByVal url As String)
            Me.Caption = caption
            Me.Url = url
        End Sub
    End Structure

End Class
