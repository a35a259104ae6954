Option Explicit On
Option Infer Off
Imports System.IO
Imports System.Net
Imports System.Threading

''' <summary>
''' Shows one feed as a title bar with icons plus one FeedItemControl row per article, and keeps all
''' state for that feed in _session. timGet decides when a fetch is due, StartFetch hands the URL to
''' bgwGet, DoWork downloads and parses on a worker thread, and RunWorkerCompleted merges, filters
''' and redraws on the UI thread before re-arming the timer. Requests the panel can't handle itself
''' (move, edit, delete, upgrade, notice page, errors) go to the host as events.
''' </summary>
Public Class FeedPanel

    '*****************************************************
    'イベント
    '*****************************************************
    Friend Event MoveUp(ByVal sender As Object, ByVal e As EventArgs)
    Friend Event MoveDown(ByVal sender As Object, ByVal e As EventArgs)
    Friend Event Edit(ByVal sender As Object, ByVal e As EventArgs)
    Friend Event Delete(ByVal sender As Object, ByVal e As EventArgs)           '取得条件(フィード)を削除するよう呼び出し元に伝達する
    Friend Event [Error](ByVal sender As Object, ByVal msg As String)
    ''' <summary>
    ''' Raised only from RunWorkerCompleted, and only when the user agrees to upgrade; the panel
    ''' then stops handling that fetch without redrawing.
    ''' </summary>
    Friend Event UpgradeAvailable(ByVal strUpgradePath As String, ByVal blnZip As Boolean)
    ''' <summary>
    ''' Carries the notice page URL and the height read from the infoWebHeight element of the
    ''' fetched XML.
    ''' </summary>
    Friend Event InfoWeb(ByVal strUrl As String, ByVal intHeight As Integer)          'お知らせページを開く
    ''' <summary>
    ''' blnCancel is ByRef, so a handler that sets it to True makes StartFetch skip this fetch and
    ''' poll again three seconds later.
    ''' </summary>
    Friend Event BeforeFetch(ByVal sender As Object, ByVal url As String, ByRef blnCancel As Boolean)
    ''' <summary>
    ''' Raised at the end of every completed fetch, including failed ones, after the rows and icons
    ''' have been redrawn.
    ''' </summary>
    Friend Event FetchCompleted(ByVal sender As Object)

    '*****************************************************
    'フォームイニシャライザ
    '*****************************************************
    Public Sub New()
        MyBase.New()
        ' Creates the designer controls (timer, background worker, menus, image lists) that every
        ' other member uses, so it must run before SetSession.
        Call InitializeComponent()
    End Sub

    '*****************************************************
    '取得した情報
    '*****************************************************
    Private arrEntries() As FeedItemControl = New FeedItemControl() {}
    '*****************************************************
    '初回取得中かどうか
    '*****************************************************
    Private blnIsFirstGet As Boolean = False

    ''' <summary>
    ''' Holds options, status, channel data and article lists for this feed. SetSession must assign
    ''' it before any fetch, paint or menu handler runs, because nearly every member reads it
    ''' without a null check.
    ''' </summary>
    Friend _session As AppGlobals.FeedDocument

#Region "独自メニュー-ステータス"
    ''' <summary>
    ''' The host decides which menu items apply. DeleteMenuItem.Enabled also changes behaviour
    ''' elsewhere: when it is False, timGet_Tick reports failures through the Error event instead of
    ''' offering deletion, and RunWorkerCompleted reads the notice fields from AppGlobals.FeedInfo.
    ''' </summary>
    Friend Sub SetMenuState(ByVal blnMoveUp As Boolean, ByVal blnMoveDown As Boolean, ByVal blnDelete As Boolean, ByVal blnEdit As Boolean)
        Me.MoveUpMenuItem.Enabled = blnMoveUp                'メニューの上へ
        Me.MoveDownMenuItem.Enabled = blnMoveDown            'メニューの下へ
        Me.DeleteMenuItem.Enabled = blnDelete                'メニューの削除
        Me.EditMenuItem.Enabled = blnEdit                    'メニューの編集
    End Sub
#End Region

    '*****************************************************
    'タイトル部の高さ
    '*****************************************************
    Private ReadOnly Property TitleHeight() As Integer
        Get
            ' Measures "Aq", which has both an ascender and a descender, in the title font on a
            ' throwaway 100x100 bitmap to get one text line's height. It then takes the largest of
            ' that, pneSousa's height and picTitle's height, and adds 2 plus the theme margin
            ' above and below. Example: text 15, pneSousa 18, icon 16, margin 3 gives 18 + 2 + 6 =
            ' 26.
            Dim bmp As System.Drawing.Bitmap
            Dim g As System.Drawing.Graphics
            Dim intHeight As Integer
            Dim szf As System.Drawing.SizeF
            Dim sf As System.Drawing.StringFormat = New System.Drawing.StringFormat()
            bmp = New System.Drawing.Bitmap(100, 100)
            g = System.Drawing.Graphics.FromImage(bmp)
            szf = g.MeasureString("Aq", Me.lblTitle.Font, 100, sf)
            sf.Dispose()
            g.Dispose()
            bmp.Dispose()
            intHeight = CInt(szf.Height)
            If intHeight < Me.pneSousa.Height Then
                intHeight = Me.pneSousa.Height
            End If
            If intHeight < Me.picTitle.Height Then
                intHeight = Me.picTitle.Height
            End If
            Return intHeight + 2 + 2 * AppGlobals.ActiveTheme.TitleTopAndBottomMargin
        End Get
    End Property

    '*****************************************************
    '現在のフィードURL
    '*****************************************************
    Friend ReadOnly Property FeedUrl() As String
        Get
            ' Read by bgwGet_DoWork on the worker thread as well as on the UI thread.
            Return _session.Options.Url
        End Get
    End Property

    '*****************************************************
    '表示用のフィード名
    '*****************************************************
    Private ReadOnly Property strFeedName() As String
        Get
            ' Used in messages. Order: the fixed title if enabled, else the channel title, else
            ' the feed URL, so the text is never empty as long as the URL is set. ShowTitle falls
            ' back to placeholder text instead.
            If _session.Options.IsTitleFixed Then
                Return _session.Options.FixedTitle
            End If
            If _session.Channel.Title = "" Then
                Return _session.Options.Url
            End If
            Return _session.Channel.Title
        End Get
    End Property

    '*****************************************************
    'このフィードをセット
    '*****************************************************
    Friend Sub SetSession(ByVal session As AppGlobals.FeedDocument, ByVal GetStart As Boolean)
        ' With GetStart, the panel fetches at once. Otherwise it only redraws the articles already
        ' stored in the session, with no network access.
        Me._session = session
        Call ShowTitle()                 'タイトルを表示

        If GetStart Then                '新規読み込み時
            Call CalcHeight()            'コントロールの高さを計算
            ' Date.MinValue makes Now - LastFetch larger than any UpdateInterval, so the first
            ' tick always passes the interval test. ShowTitle also reads it to print "not fetched"
            ' in the tooltip.
            Me._session.Status.LastFetch = Date.MinValue '最終取得日時-未取得である旨を表す
            ' A 1 ms interval runs timGet_Tick on the next message loop pass instead of waiting a
            ' full period.
            Me.timGet.Interval = 1      'すぐに開始
            Me.timGet.Enabled = True    'タイマースタート
        Else
            ' Icons are greyed out before ShowEntries rebuilds the rows, and EnablePicture turns
            ' them back on once the rows are in place.
            Call DisabledAllControl()            '全てのコントロールを使用不能

            Call ShowEntries()                 '項目を表示
            Call EnablePicture()               '各コントロールを有効にする
        End If
    End Sub

    '*****************************************************
    'フィード取得を実行する
    '*****************************************************
    Friend Sub StartFetch()
        'フィード情報の取得前処理
        Dim blnCancel As Boolean = False        'この取得をキャンセルする場合、Trueにできます
        Dim strWork As String
        ' The host sees the plain feed URL, without the cache-busting suffix added below.
        RaiseEvent BeforeFetch(Me, _session.Options.Url, blnCancel)

        If blnCancel Then
            ' The timer is re-armed because this path never reaches RunWorkerCompleted, which
            ' would otherwise do it. LastFetch is unchanged, so the next tick finds the fetch
            ' still due and calls StartFetch again.
            Me.timGet.Interval = 3000                 '3秒後に再チェック
            Me.timGet.Enabled = True                    'タイマースタート
            Exit Sub
        End If

        '処理続行
        Me._session.Status.FetchNow = False
        ' OldItems keeps the rows shown before this fetch, so RunWorkerCompleted can carry over
        ' articles that have dropped out of the feed.
        Me._session.OldItems = Me._session.Items          '取得前の表示中記事を保持
        strWork = _session.Options.Url
        '取得URL=キャッシュなし
        If _session.Options.NoCache Then
            ' A URL without "?" gets "?DummyForNocache=" plus the current time, and one that
            ' already has a query gets "&" instead, so each request differs. Only bgwGet sees this
            ' string, as e.Argument. The HEAD check in DoWork uses FeedUrl without the suffix.
            strWork = strWork & IIf(strWork.IndexOf("?") = -1, "?", "&").ToString & "DummyForNocache=" & Now.ToString("yyyyMMddhhmmss")
        End If

        'タイトルに読込中表示
        Call DisabledAllControl()           'タイトルの読み込み中表示を行う
        '取得中表示がない場合
        If arrEntries.Length = 0 Then
            ' An empty panel gets a placeholder row so the user sees loading progress.
            ' blnIsFirstGet tells RunWorkerCompleted to remove that row before the real ones are
            ' built.
            Call SetEntry(0, "読み取り中...", "", Date.MinValue, True)     'ダミーデータを追記
            blnIsFirstGet = True            '最初の取得処理中である状態を表す
            Call CalcHeight()               'コントロールの高さを計算
        Else
            blnIsFirstGet = False
        End If

        '取得開始
        Me.bgwGet.RunWorkerAsync(strWork)          '取得開始
    End Sub

    ''' <summary>
    ''' Puts the title bar into its busy look during a fetch. The hover handlers check Enabled, so
    ''' these "Disabled" images stay in place while the mouse moves over the icons.
    ''' </summary>
    Private Sub DisabledAllControl()
        Me.picTitle.Enabled = False         'タイトル左メニューアイコンを無効にする
        Me.lblTitle.Enabled = False         'タイトル名を表すラベルを無効にする
        Me.picKidoku.Enabled = False        '既読用タイトルメニューアイコンを無効にする
        Me.picReset.Enabled = False         '既読リセット用タイトルメニューアイコンを無効にする
        Me.picTitle.Image = Me.imlTitle.Images("Disabled")  'タイトル左メニューアイコンの画像を設定
        Me.picKidoku.Image = Me.imlKidoku.Images("Disabled")  '既読用タイトルメニューアイコンの画像を設定
        Me.picReset.Image = Me.imlReset.Images("Disabled")  '既読リセット用タイトルメニューアイコンの画像を設定
    End Sub

    '*****************************************************
    '取得した項目を任意の位置に表示
    '*****************************************************
    Private Sub SetEntry(ByVal intIndex As Integer, ByVal strTitle As String, ByVal strUrl As String, ByVal dtmPostDate As Date, ByVal blnDummy As Boolean)
        ' CheckDanger decides whether the row is drawn in the highlighted style, based on the
        ' feed's BoldWords.
        Dim blnIsDanger As Boolean = CheckDanger(strTitle)      '危険なWord
        ' ReDim Preserve grows or cuts the array to intIndex + 1 slots and keeps the earlier rows.
        ' Callers fill indexes in ascending order from 0, so row intIndex - 1 exists when its
        ' Bottom is read below.
        ReDim Preserve arrEntries(intIndex)             '配列の行数を拡張し、項目を追加
        arrEntries(intIndex) = New FeedItemControl()    '一つの項目
        With arrEntries(intIndex)
            .Name = intIndex.ToString                       '識別名(任意)
            .SetItem(strTitle, strUrl, dtmPostDate, _session.Options.WordWrap, blnIsDanger, blnDummy)   '取得した情報を格納
            .Left = 0                                       'コントロール位置:左
            .Width = Width                                  'コントロール幅:親の幅
            If (intIndex = 0) Then
                If blnDummy = True Then
                    ' A placeholder, error or no-data row sits one margin higher than real rows,
                    ' matching the offset ApplyFilter uses for a lone row with no items.
                    .Top = TitleHeight - AppGlobals.ActiveTheme.TitleTopAndBottomMargin  'コントロール位置:上(先頭)-ダミーの場合は、枠線1つ分位置を高める
                Else
                    .Top = TitleHeight       'コントロール位置:上(先頭)
                End If
            Else
                ' Rows are stacked without gaps. Each row's Top is the previous row's Bottom, so a
                ' row's height (for example with word wrap) moves every row below it.
                .Top = (arrEntries(intIndex - 1).Bottom)        'コントロール位置:上(前コントロールの下)
            End If
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right '常に上部にアンカー-左右にフィット
            .Cursor = Cursors.Arrow          'マウスカーソル-標準
            .Visible = True                 '見えるように
            .Enabled = True
        End With
        ' The row becomes a child of this panel. DelAllEntries removes and disposes it again.
        Call Controls.Add(arrEntries(intIndex))   'フォームに追加
    End Sub

    '*****************************************************
    'タイマー-取得間隔に達していない場合は無視する
    '*****************************************************
    Private Sub timGet_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timGet.Tick
        ' The timer is one-shot. Every path below either re-arms it or calls StartFetch, whose
        ' cancel path and RunWorkerCompleted re-arm it.
        Me.timGet.Enabled = False            '一回限り
        Dim blnGet As Boolean = False   '取得を行うか否かのフラグ

        '既定の時間より経過している場合
        If (Now - _session.Status.LastFetch).TotalMinutes >= _session.Options.UpdateInterval Then
            blnGet = True               '取得を行う
        End If

        '条件:すぐに取得が必要な場合
        If _session.Status.FetchNow Then
            blnGet = True                         '取得を行う
        End If

        'エラー状態の場合
        If _session.Status.ErrorMessage <> "" And Me._session.Status.KeepRetrying = False Then
            _session.Status.ErrorCount += 1         'リトライ数を加算
            If _session.Status.ErrorCount <= 3 Then '3回まではリトライ
                blnGet = True       '取得を行う
            Else
                '条件:削除できない項目の場合
                If Me.DeleteMenuItem.Enabled = False Then
                    Me._session.Status.KeepRetrying = False
                    RaiseEvent [Error](Me, Me.strFeedName & "を取得できません。")
                ElseIf Messages.ShowMessage("フィードの読み込みができません。" & Chr(13) & Chr(10) & "このフィードを削除しますか？" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Me.strFeedName, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, My.Application.Info.Title, 30) = MsgBoxResult.Yes Then
                    Me._session.Status.KeepRetrying = False
                    RaiseEvent Delete(Me, e)               'この項目を削除する(その旨を呼び出し元に伝える)
                Else
                    Me._session.Status.KeepRetrying = True
                End If

                '条件:リトライを続行する
                If _session.Status.KeepRetrying = True Then
                    ' Clearing the count means the next failure starts a fresh run of three
                    ' retries, if this branch runs again.
                    _session.Status.ErrorCount = 0       'エラーカウントを初期化
                    blnGet = True       '取得を行う
                End If
            End If
        Else
            ' Reached when there is no error or KeepRetrying is set, so stale counts never carry
            ' over into a later failure.
            _session.Status.ErrorCount = 0       'エラーカウントを初期化
        End If

        '取得を行う
        If blnGet = True Then
            Call StartFetch()          '取得開始
        Else
            Me.timGet.Enabled = True            'タイマースタート
        End If
    End Sub

    '*****************************************************
    '既読アイコンのクリック
    '*****************************************************
    Private Sub picKidoku_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picKidoku.MouseDown
        ' Only the left button acts. Other buttons fall through without doing anything.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then '左クリック時実行
            Call picKidoku_Click()
        End If
    End Sub

    '*****************************************************
    '最後に取得した記事の配信日時までを既読にして再取得する
    '*****************************************************
    Private Sub picKidoku_Click()
        ' NewestPublished is the latest Published among the articles kept by the last
        ' RunWorkerCompleted. ChkDisp later hides every article dated at or before it.
        Me._session.LastChecked.ReadUntil = _session.Status.NewestPublished

        'お知らせ
        If Me._session.NoDateNoticeShown = False Then   '一回だけチェック
            Dim blnAlertDisp As Boolean = False     '表示を行うか
            '記事の配信日時がないか-OR-記事の配信日時＝記事の取得日時
            If _session.Status.NewestPublished = Date.MinValue Then
                blnAlertDisp = True
            Else
                Dim blnNotAllOkCase As Boolean = False
                For i As Integer = 0 To _session.Items.Length - 1
                    '配信日時と取得日時の差が10秒を超える
                    If Math.Abs((_session.Items(i).Updated - _session.Items(i).Published).TotalSeconds) > 10 Then
                        blnNotAllOkCase = True
                        Exit For
                    End If
                Next
                If blnNotAllOkCase = False Then blnAlertDisp = True
            End If

            'お知らせ表示
            If blnAlertDisp = True Then
                Messages.ShowMessage("このフィードは、記事の配信日時がないか、または 記事の配信日時＝記事の取得日時 となっている可能性があります" & Chr(13) & Chr(10) & "この場合、日時情報を元に既読状態を判定できないため、取得済み記事のタイトルとURLとの比較から既読状態を判定します。" & Chr(13) & Chr(10) & _
                "日時情報による既読化と異なり、取得済み記事との比較による既読化は、アプリケーションの再起動ごとにリセットされます。" & Chr(13) & Chr(10) & _
                "OKを押すと、処理を継続します。", MsgBoxStyle.Information, My.Application.Info.Title, 0)
                _session.NoDateNoticeShown = True
            End If
        End If

        ' LastFetched is the raw, unfiltered list from the last successful fetch, so ChkDisp also
        ' hides those articles by exact title and link, which covers undated feeds.
        Me._session.ReadItems = _session.LastFetched       '比較用に前回の取得記事を設定
        Call StartFetch()              '取得実行
    End Sub

    '*****************************************************
    '既読情報をリセットする
    '*****************************************************
    Private Sub picReset_Click()
        '初期化
        Me._session.LastChecked.ReadUntil = Date.MinValue
        ' Clearing all three read markers makes ChkDisp judge the next fetch afresh, and the fetch
        ' redraws the list.
        Me._session.ReadItems = New AppGlobals.ArticleRecord() {}
        Me._session.LastFetched = New AppGlobals.ArticleRecord() {}

        Call StartFetch()      '取得実行
    End Sub

    ''' <summary>
    ''' Left button only, like picKidoku_MouseDown.
    ''' </summary>
    Private Sub picReset_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picReset.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then '左クリック時実行
            Call picReset_Click()
        End If
    End Sub

    '*****************************************************
    'マウスオーバー-タイトル名
    '*****************************************************
    Private Sub lblTitle_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.MouseEnter
        ' The colour goes back in lblTitle_MouseLeave, or in ShowTitle when the title is redrawn.
        Me.lblTitle.ForeColor = AppGlobals.ActiveTheme.TitleTextColorHover
    End Sub

    '*****************************************************
    'マウスアウト-タイトル名
    '*****************************************************
    Private Sub lblTitle_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.MouseLeave
        ' Any exception while restoring the colour is ignored, so leaving the label never raises
        ' an error.
        Try
            Me.lblTitle.ForeColor = AppGlobals.ActiveTheme.TitleTextColor
        Catch ex As Exception
            '何もしない
        End Try
    End Sub

#Region "ボタン"
    '*****************************************************
    'マウスオーバー-タイトル
    '*****************************************************
    Private Sub picTitle_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picTitle.MouseEnter
        ' Each icon takes its images by the keys "Normal", "Hover" and "Disabled" from its own
        ' image list. A disabled icon keeps the "Disabled" image, so hovering doesn't make it look
        ' clickable.
        If Me.picTitle.Enabled Then
            Me.picTitle.Image = Me.imlTitle.Images("Hover")
        Else
            Me.picTitle.Image = Me.imlTitle.Images("Disabled")
        End If
    End Sub

    '*****************************************************
    'マウスアウト-タイトル
    '*****************************************************
    Private Sub picTitle_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picTitle.MouseLeave
        ' Restores the resting image. Same rule as the enter handler.
        If Me.picTitle.Enabled Then
            Me.picTitle.Image = Me.imlTitle.Images("Normal")
        Else
            Me.picTitle.Image = Me.imlTitle.Images("Disabled")
        End If
    End Sub

    '*****************************************************
    'マウスオーバー-既読
    '*****************************************************
    Private Sub picKidoku_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picKidoku.MouseEnter
        ' Same hover rule as picTitle, using imlKidoku.
        If Me.picKidoku.Enabled Then
            Me.picKidoku.Image = Me.imlKidoku.Images("Hover")
        Else
            Me.picKidoku.Image = Me.imlKidoku.Images("Disabled")
        End If
    End Sub

    '*****************************************************
    'マウスアウト-既読
    '*****************************************************
    Private Sub picKidoku_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picKidoku.MouseLeave
        ' Same leave rule as picTitle.
        If Me.picKidoku.Enabled Then
            Me.picKidoku.Image = Me.imlKidoku.Images("Normal")
        Else
            Me.picKidoku.Image = Me.imlKidoku.Images("Disabled")
        End If
    End Sub

    '*****************************************************
    'マウスオーバー-既読リセット
    '*****************************************************
    Private Sub picReset_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picReset.MouseEnter
        ' Same hover rule as picTitle, using imlReset.
        If Me.picReset.Enabled Then
            Me.picReset.Image = Me.imlReset.Images("Hover")
        Else
            Me.picReset.Image = Me.imlReset.Images("Disabled")
        End If
    End Sub

    '*****************************************************
    'マウスアウト-既読リセット
    '*****************************************************
    Private Sub picReset_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picReset.MouseLeave
        ' Same leave rule as picTitle.
        If Me.picReset.Enabled Then
            Me.picReset.Image = Me.imlReset.Images("Normal")
        Else
            Me.picReset.Image = Me.imlReset.Images("Disabled")
        End If
    End Sub

    '*****************************************************
    'クリック-Home用
    '*****************************************************
    Private Sub lblTitle_MouseDown_Home(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        ' Opens the site in the default browser. The channel link is used only if it parses as an
        ' absolute http or https URI; otherwise the feed URL itself is opened. Any failure to
        ' start the process is ignored.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then '左クリック時実行
            Try
                Dim strUrl As String = _session.Options.Url            'フィードページ
                Dim uriLink As Uri = Nothing
                If _session.Channel.Link <> "" AndAlso _
                   Uri.TryCreate(_session.Channel.Link, UriKind.Absolute, uriLink) AndAlso _
                   (uriLink.Scheme = Uri.UriSchemeHttp OrElse uriLink.Scheme = Uri.UriSchemeHttps) Then
                    strUrl = _session.Channel.Link
                End If
                Process.Start(strUrl)
            Catch ex As Exception
                '何もしない
            End Try
        End If
    End Sub

    '*****************************************************
    'メニューを開く
    '*****************************************************
    Private Sub picTitle_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitle.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then         '左クリック時実行
            ' The menu opens at the icon's right edge, level with its top.
            cmsFeed.Show(picTitle, New System.Drawing.Point(Me.picTitle.Width, 0))
        End If
    End Sub
#End Region

#Region "独自メニュー-編集"
    '*****************************************************
    'メニュー-編集クリック時
    '*****************************************************
    Private Sub cmnFeedEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditMenuItem.Click
        ' The panel doesn't edit anything itself. The host handles the request and is expected to
        ' call SetSession or RefreshFilter afterwards.
        RaiseEvent Edit(Me, e)
    End Sub

    '*****************************************************
    'メニュー-削除クリック時
    '*****************************************************
    Private Sub cmnFeedDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        ' Cancel returns without raising Delete. Only OK passes the request to the host.
        If Messages.ShowMessage("このフィードを削除します。" & Chr(13) & Chr(10) & "続けてよろしいですか？", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, My.Application.Info.Title, 0) = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        RaiseEvent Delete(Me, e)
    End Sub
#End Region

#Region "ソート"
    '*****************************************************
    'メニュー-上へクリック時
    '*****************************************************
    Private Sub cmnFeedMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveUpMenuItem.Click
        ' Reordering is left to the host, which owns the list of panels.
        RaiseEvent MoveUp(Me, e)
    End Sub

    '*****************************************************
    'メニュー-下へクリック時
    '*****************************************************
    Private Sub cmnFeedMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveDownMenuItem.Click
        RaiseEvent MoveDown(Me, e)
    End Sub
#End Region

#Region "汎用コンポーネント群"
    '*****************************************************
    'タイトルも含めてフィルタを再適用
    '*****************************************************
    Friend Sub RefreshFilterWithTitle()
        ' Also redraws the title and tooltip, for when the title settings changed.
        Call ApplyFilter(True)
    End Sub

    '*****************************************************
    'フィルタを再適用
    '*****************************************************
    Friend Sub RefreshFilter()
        ' Re-applies highlighting and layout to the rows shown now, without fetching.
        Call ApplyFilter(False)
    End Sub

    '*****************************************************
    '危険なWordが含まれているか
    '*****************************************************
    Private Function CheckDanger(ByVal title As String) As Boolean
        ' BoldWords is a tab-separated list, and a title matches if it contains any non-empty
        ' entry as a case-sensitive substring. Example: "sale<TAB>new" against "new sale" matches
        ' on "sale". The result is always False when both OnlyBold and OnlyBoldFormatIsNormal are
        ' set, because the words then only pick which articles RunWorkerCompleted keeps and those
        ' rows are drawn normally.
        Dim blnDanger As Boolean = False
        '要素がある場合
        If _session.Options.BoldWords <> "" Then
            If _session.Options.OnlyBold = False OrElse _session.Options.OnlyBoldFormatIsNormal = False Then
                ' An empty entry, as from two tabs in a row, is skipped by the check below, so it
                ' never matches every title.
                Dim strSplit() As String = _session.Options.BoldWords.Split(vbTab.ToCharArray)
                For Each strWord As String In strSplit
                    If strWord <> "" AndAlso title.IndexOf(strWord) <> -1 Then
                        blnDanger = True         '危険なものであることを表す
                        Exit For
                    End If
                Next
            End If
        End If
        Return blnDanger
    End Function

    '*****************************************************
    '危険なWordが含まれているか調べて表示を変更
    '*****************************************************
    Friend Sub ApplyFilter(ByVal blnNotify As Boolean)
        ' Only with blnNotify is the title redrawn first, which also changes TitleHeight if the
        ' theme font changed.
        If (blnNotify = True) Then
            Call ShowTitle()        'タイトル内容を変えてから
        End If

        Try
            For i As Integer = 0 To arrEntries.Length - 1
                With arrEntries(i)
                    Dim blnIsDanger As Boolean = False
                    blnIsDanger = CheckDanger(.GetItemText())
                    ' The row keeps its text. Only word wrap and highlighting change, which is why
                    ' the tops are set again afterwards.
                    .SetState(_session.Options.WordWrap, blnIsDanger, False)
                    If i = 0 Then
                        ' One row and no items means the row is the placeholder, error or no-data
                        ' line, which SetEntry placed one margin higher. The same offset is kept
                        ' here.
                        If arrEntries.Length = 1 And _session.Items.Length = 0 Then
                            .Top = TitleHeight - AppGlobals.ActiveTheme.TitleTopAndBottomMargin '枠を一つ分込みのより小さい値にする
                        Else
                            .Top = TitleHeight
                        End If
                    Else
                        ' Each row starts at the previous row's Bottom, as in SetEntry.
                        .Top = arrEntries(i - 1).Bottom
                    End If
                End With
            Next
            ' Any exception, such as a null session, is ignored, so a refresh never interrupts the
            ' caller.
            Call CalcHeight()                            'コントロールの高さを計算-全体
        Catch ex As Exception
            '何もしない
        End Try
    End Sub

#End Region

#Region "汎用"
    '*****************************************************
    'タイトルバーを表示
    '*****************************************************
    Private Sub ShowTitle()
        ' If neither a fixed title nor a channel title exists, placeholder text is shown so the
        ' bar is never blank.
        Dim strTitle As String = ""
        If _session.Options.IsTitleFixed = True Then
            strTitle = _session.Options.FixedTitle
        Else
            strTitle = _session.Channel.Title
        End If
        If strTitle = "" Then
            strTitle = "無名のフィード"
        End If
        lblTitle.Text = strTitle
        lblTitle.Font = AppGlobals.ActiveTheme.TitleTextFont    'タイトル用に設定されたフォント
        lblTitle.ForeColor = AppGlobals.ActiveTheme.TitleTextColor    'タイトル用に設定されたフォント色
        lblTitle.Top = AppGlobals.ActiveTheme.TitleTopAndBottomMargin                       'コントロール位置:上(先頭)
        ' The label fills the title area between the top and bottom margins.
        lblTitle.Height = TitleHeight - 2 * AppGlobals.ActiveTheme.TitleTopAndBottomMargin       'フレームを除いた高さにする
        ' Centres the icon vertically between the margins. Example: TitleHeight 26, margin 3, icon
        ' 16 gives 3 + 20 / 2 - 8 = 5.
        Me.picTitle.Top = CInt(AppGlobals.ActiveTheme.TitleTopAndBottomMargin + (TitleHeight - AppGlobals.ActiveTheme.TitleTopAndBottomMargin - AppGlobals.ActiveTheme.TitleTopAndBottomMargin) / 2 - Me.picTitle.Height / 2)
        ' The tooltip is rebuilt on every call, so it always shows the last fetch time and current
        ' URLs.
        tltTitle.RemoveAll()   'このツールチップでセットされている解説を全て削除
        If AppGlobals.ActiveTheme.ShowTipString = True Then
            Dim strFeedUrl As String
            Dim strLinkUrl As String
            Dim strSubTitle As String = ""
            ' The time shows the last attempt, because RunWorkerCompleted sets LastFetch whether
            ' or not the fetch succeeded.
            If _session.Status.LastFetch = Date.MinValue Then
                strSubTitle = "なし（未取得）"
            Else
                strSubTitle = _session.Status.LastFetch.ToString("yyyy/MM/dd(ddd) HH:mm:ss")
            End If
            strFeedUrl = _session.Options.Url         'フィードのURL
            strLinkUrl = _session.Channel.Link   'リンクのURL
            ' A URL containing the configured redirect prefix is shortened to the marker text plus
            ' everything after its first "?".
            If strFeedUrl.IndexOf(AppGlobals.AmazonRedirectUrl) <> -1 Then
                strFeedUrl = "<amazoncgi>" & strFeedUrl.Substring(strFeedUrl.IndexOf("?") + 1)
            End If
            If strLinkUrl.IndexOf(AppGlobals.AmazonRedirectUrl) <> -1 Then
                strLinkUrl = "<amazoncgi>" & strLinkUrl.Substring(strLinkUrl.IndexOf("?") + 1)
            End If
            ' A URL longer than the limit is cut to limit - 3 characters plus "...", so the result
            ' is exactly the limit. Example: limit 60 keeps 57 characters.
            If strFeedUrl.Length > AppGlobals.ToolTipUrlMaxLength Then
                strFeedUrl = strFeedUrl.Substring(0, AppGlobals.ToolTipUrlMaxLength - 3) & "..."
            End If
            If strLinkUrl.Length > AppGlobals.ToolTipUrlMaxLength Then
                strLinkUrl = strLinkUrl.Substring(0, AppGlobals.ToolTipUrlMaxLength - 3) & "..."
            End If
            tltTitle.SetToolTip(Me.lblTitle, strTitle & Chr(13) & Chr(10) & _
                                             "前回取得日時：" & strSubTitle & Chr(13) & Chr(10) & _
                                             "フィードURL：" & strFeedUrl & Chr(13) & Chr(10) & _
                                             "リンクURL：" & strLinkUrl)
        End If
    End Sub

    '*****************************************************
    'すべての項目を削除
    '*****************************************************
    Private Sub DelAllEntries()
        ' Each row is removed from Controls and disposed, so no window handles remain. Setting the
        ' loop variable to Nothing has no effect on the array.
        If arrEntries.Length > 0 Then
            For Each entry As FeedItemControl In arrEntries
                Me.Controls.Remove(entry)
                entry.Dispose()
                entry = Nothing
            Next
        End If
        arrEntries = Nothing
        ' An empty array, never Nothing, is what StartFetch and CalcHeight check with Length.
        arrEntries = New FeedItemControl() {}
    End Sub

    '*****************************************************
    '画面に取得情報を反映
    '*****************************************************
    Private Sub ShowEntries()
        ' The rows are always rebuilt from _session, not patched, so removed articles disappear
        ' and order follows Items.
        Call DelAllEntries()          '全ての項目を削除
        Call ShowTitle()              'タイトルを表示

        Try
            '条件:取得時にエラーが発生した場合
            If _session.Status.ErrorMessage <> "" Then
                ' On error, the message is shown as a single placeholder row dated at the last
                ' attempt, and no articles are listed.
                Call SetEntry(0, _session.Status.ErrorMessage, "", _session.Status.LastFetch, True)     'エラーメッセージ
                Exit Try
            End If

            If _session.Items.Length = 0 Then                                    '表示する記事なし
                ' The no-data row shows the current time, not LastFetch.
                Call SetEntry(0, Now.ToString("yyyy/MM/dd(ddd) HH:mm:ss") & "以降のデータなし", "", _session.Status.LastFetch, True)
            Else                                                            '表示する記事あり
                For i As Integer = 0 To _session.Items.Length - 1
                    Call SetEntry(i, _session.Items(i).Title, _session.Items(i).Link, _session.Items(i).Published, False)
                Next
            End If
        Catch ex As Exception
            ' Beeps if a row can't be built. The rows built so far stay, and the height is still
            ' recalculated.
            Beep()
        End Try

        Call CalcHeight()                    'コントロールの高さのセット
    End Sub

    '*****************************************************
    '一通りの画面表示が終わり、読み込みを終了
    '*****************************************************
    Private Sub EnablePicture()
        Me.picTitle.Enabled = True          'タイトル左メニューアイコンを有効にする
        Me.lblTitle.Enabled = True          'タイトル名を表すラベルを有効にする
        ' Mark-read needs at least one shown article and no error, because it reads
        ' NewestPublished, which is only set from shown articles.
        Me.picKidoku.Enabled = (_session.Status.ErrorMessage = "" And _session.Items.Length <> 0)        '既読用タイトルメニューアイコンを有効にする
        Me.picReset.Enabled = True          '既読リセット用タイトルメニューアイコンを有効にする
        Me.picTitle.Image = Me.imlTitle.Images("Normal")    'タイトル左メニューアイコンの画像を設定
        ' IIf returns Object, hence the ToString to get the image key.
        Me.picKidoku.Image = Me.imlKidoku.Images(IIf(Me.picKidoku.Enabled, "Normal", "Disabled").ToString)    '既読用タイトルメニューアイコンの画像を設定
        Me.picReset.Image = Me.imlReset.Images("Normal")    '既読リセット用タイトルメニューアイコンの画像を設定
    End Sub

    '*****************************************************
    'コントロールの高さと幅を計算
    '*****************************************************
    Private Sub CalcHeight()
        ' The three cases give the panel's height. Empty: just the title bar. Only a placeholder
        ' row: down to that row's bottom. Real rows: the last row's bottom plus room for pneSousa
        ' under it.
        Dim intCalcHeight As Integer = 0        '計算された高さ
        Try
            '項目がない場合
            If arrEntries.Length = 0 Then
                intCalcHeight = TitleHeight
                Exit Try
            End If
            '項目がダミーのみの場合
            If arrEntries.Length = 1 And _session.Items.Length = 0 Then
                intCalcHeight = arrEntries(0).Bottom
                Exit Try
            End If
            intCalcHeight = pneSousa.Height + arrEntries.Last.Bottom '表示領域の高さの合計にセット
        Catch ex As Exception
            ' Any failure falls back to a title-only height, so the panel never keeps an outdated
            ' size.
            intCalcHeight = TitleHeight
        End Try
        Me.Height = intCalcHeight

        '+++++++++++++++++
        '操作パネルの位置とタイトル幅を調節
        '+++++++++++++++++
        Dim intTop As Integer = 0
        Dim intLeft As Integer = 0
        ' With no items, pneSousa sits vertically centred in the title bar, and the label stops 2
        ' px before it. Example: TitleHeight 26, pneSousa 18 gives Top 4. With items, pneSousa
        ' sits at the bottom and the label reaches its right edge.
        If _session.Items.Length = 0 Then
            intTop = CInt((TitleHeight - pneSousa.Height) / 2)
            intLeft = pneSousa.Left - 2             'タイトル幅を計算
        Else
            intTop = Me.Height - pneSousa.Height
            intLeft = pneSousa.Right
        End If
        pneSousa.Top = intTop
        lblTitle.Width = intLeft - lblTitle.Left
    End Sub

    '*****************************************************
    'メニュー-既読クリック時
    '*****************************************************
    Private Sub cmnFeedKidoku_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarkReadMenuItem.Click
        ' The menu entry and the icon share one routine, so both mark as read the same way.
        Call Me.picKidoku_Click()
    End Sub

    '*****************************************************
    'メニュー-既読リセットクリック時
    '*****************************************************
    Private Sub cmnFeedReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetMenuItem.Click
        ' Same as clicking the reset icon.
        Call Me.picReset_Click()
    End Sub

    '*****************************************************
    'メニューのステータスを同期
    '*****************************************************
    Private Sub picTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picTitle.Click
        ' The menu mirrors the icons, so mark-read is offered only when the icon allows it, for
        ' example not while fetching or on error.
        Me.MarkReadMenuItem.Enabled = Me.picKidoku.Enabled  'ステータスの同期
        Me.ResetMenuItem.Enabled = Me.picReset.Enabled   'ステータスの同期
    End Sub

    '*****************************************************
    'タイトルの描画
    '*****************************************************
    Private Sub lblTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblTitle.Paint
        ' Paints the title bar: a vertical gradient from BorderColor + 20 to BorderColor - 20 per
        ' channel, clamped to 0 to 255, framed with BorderColor - 80. Example: (100, 150, 240)
        ' gives light (120, 170, 255), dark (80, 130, 220), frame (20, 70, 160).
        Dim intB As Integer
        Dim colLight As System.Drawing.Color
        Dim colDark As System.Drawing.Color
        Dim brsBack As System.Drawing.Drawing2D.LinearGradientBrush
        Dim colFrame As System.Drawing.Color
        Dim brsText As System.Drawing.SolidBrush
        Dim intG As Integer
        Dim penFrame As System.Drawing.Pen
        Dim intR As Integer = AppGlobals.ActiveTheme.BorderColor.R
        intG = AppGlobals.ActiveTheme.BorderColor.G
        intB = AppGlobals.ActiveTheme.BorderColor.B
        colLight = System.Drawing.Color.FromArgb(Math.Min(255, intR + 20), Math.Min(255, intG + 20), Math.Min(255, intB + 20))
        colDark = System.Drawing.Color.FromArgb(Math.Max(0, intR - 20), Math.Max(0, intG - 20), Math.Max(0, intB - 20))
        colFrame = System.Drawing.Color.FromArgb(Math.Max(0, intR - 80), Math.Max(0, intG - 80), Math.Max(0, intB - 80))
        Dim sf As System.Drawing.StringFormat
        ' The rectangle is one pixel smaller than the label so the frame's right and bottom edges
        ' fall inside it.
        Dim rctBack As New System.Drawing.RectangleF(0, 0, Me.lblTitle.Width - 1, Me.lblTitle.Height - 1)
        brsBack = New System.Drawing.Drawing2D.LinearGradientBrush(rctBack, colLight, colDark, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        brsText = New System.Drawing.SolidBrush(Me.lblTitle.ForeColor)
        penFrame = New System.Drawing.Pen(colFrame)
        e.Graphics.FillRectangle(brsBack, rctBack)
        e.Graphics.DrawRectangle(penFrame, System.Drawing.Rectangle.Ceiling(rctBack))
        brsBack.Dispose()      'リソースを解放する
        penFrame.Dispose()
        ' One line, no "&" hotkey handling, cut at a word boundary with an ellipsis when too long.
        sf = New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.DisplayFormatControl Or System.Drawing.StringFormatFlags.NoWrap)
        sf.Alignment = System.Drawing.StringAlignment.Near
        sf.LineAlignment = System.Drawing.StringAlignment.Center
        sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        sf.FormatFlags = System.Drawing.StringFormatFlags.DisplayFormatControl Or System.Drawing.StringFormatFlags.NoWrap
        sf.Trimming = System.Drawing.StringTrimming.EllipsisWord
        ' Text starts at x = 25, leaving room for picTitle on the left.
        Dim rctText As New System.Drawing.RectangleF(25, 0, Me.lblTitle.Width - 26, Me.lblTitle.Height)
        e.Graphics.DrawString(Me.lblTitle.Text, Me.lblTitle.Font, brsText, rctText, sf)
        sf.Dispose()
        brsText.Dispose()
    End Sub
#End Region

#Region "サブクラス-取得スレッド"
    '*****************************************************
    '取得中
    '*****************************************************
    Private Sub bgwGet_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwGet.DoWork
        '初期化
        _session.FetchedChannel.Title = ""
        ' The Fetched fields are reset at the start of every run, so a failed run can't leave data
        ' from an earlier one. DoWork runs on a worker thread and writes only these fields,
        ' FetchError and AppGlobals.FeedInfo; RunWorkerCompleted reads them on the UI thread.
        _session.FetchedChannel.Link = ""
        _session.Fetched = New AppGlobals.ArticleRecord() {}
        _session.FetchError = ""

        Dim strUrl As String = ""

        'アクセス可否をチェック-最大3回まで行う
        Dim intLoop As Integer = 0
        ' Up to three HEAD requests with a 10 s timeout each. The loop stops at the first answer,
        ' and after a failure the thread sleeps 5 s, so this step can take about 45 s.
        Do While intLoop <= 2
            strUrl = FeedUrl                 'フィードのURL

            Dim req As System.Net.HttpWebRequest = Nothing
            Dim res As System.Net.HttpWebResponse = Nothing

            Try
                req = CType(WebRequest.Create(strUrl), HttpWebRequest)
                req.Timeout = 10000
                req.Method = "HEAD"
                res = CType(req.GetResponse(), HttpWebResponse)

                Exit Do         '正常時終了
            Catch ex As Exception
                '5秒待機
                Thread.Sleep(5000)
            Finally
                ' Closing the response frees its connection.
                If Not res Is Nothing Then res.Close()
            End Try
            intLoop += 1
        Loop

        Try
            Dim dtmParseDate As Date             '配信日時
            Dim strParseUrl As String
            Dim strParseTitle As String
            Dim strTagName As String
            strParseTitle = ""
            strParseUrl = ""
            dtmParseDate = System.DateTime.MinValue
            Dim oSettings As System.Xml.XmlReaderSettings = New System.Xml.XmlReaderSettings
            ' DTDs are skipped rather than rejected, and entity expansion is capped at 65536
            ' characters, so a feed with a DOCTYPE still loads.
            oSettings.DtdProcessing = System.Xml.DtdProcessing.Ignore
            oSettings.MaxCharactersFromEntities = 65536   'エンティティから展開する最大文字数
            Dim oReader As System.Xml.XmlReader = Nothing
            Dim strTempFile As String = ""
            Try
                ' First the reader fetches the (possibly cache-busted) URL itself. Any failure,
                ' including invalid characters found while opening, goes to the download path
                ' below.
                oReader = System.Xml.XmlReader.Create(CStr(e.Argument), oSettings)
            Catch ex As Exception        '直接読み込めない場合
                ' SecurityProtocol is a process-wide setting, so this changes every later .NET
                ' HTTP request in the application, not just this one.
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12
                Dim strXml As String
                Using Client As System.Net.WebClient = New System.Net.WebClient()
                    Client.Headers("Accept") = "application/x-ms-application, image/jpeg, application/xaml+xml, image/gif, image/pjpeg, application/x-ms-xbap, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, */*"
                    Client.Headers("User-Agent") = "Mozilla/4.0 (compatible; MSIE 8.0; Windows NT 6.1; WOW64; Trident/4.0; SLCC2; .NET CLR 2.0.50727; .NET CLR 3.5.30729; .NET CLR 3.0.30729; Media Center PC 6.0; MDDC)"
                    '開く
                    Using Data As System.IO.Stream = Client.OpenRead(CStr(e.Argument))
                        ' The body is always decoded as UTF-8, whatever encoding the server or XML
                        ' declaration states.
                        Dim Reader As System.IO.StreamReader = New System.IO.StreamReader(Data, System.Text.Encoding.GetEncoding("UTF-8"))    'UTF-8
                        strXml = Reader.ReadToEnd()
                        '閉じる
                        Reader.Close()
                    End Using
                End Using

                ' These two control characters aren't allowed in XML 1.0 and would make the reader
                ' fail, so they become spaces.
                strXml = strXml.Replace(Chr(&H8), " "c)  '制御文字を空白に置換
                strXml = strXml.Replace(Chr(&H1C), " "c)  '制御文字を空白に置換

                '一旦テンポラリに書き出しを行う
                strTempFile = System.IO.Path.GetTempFileName()
                Dim sw As New StreamWriter(strTempFile, False, System.Text.Encoding.GetEncoding("UTF-8"))
                sw.Write(strXml)
                '閉じる
                sw.Close()

                'テンポラリを読み込み
                oReader = System.Xml.XmlReader.Create(strTempFile, oSettings)           '再度試す
            End Try
            With oReader
                Dim blnIsAlreadyNewsSearch As Boolean = False
                Dim blnIsFeedLink As Boolean     'フィードリンクかどうか
                Dim strHtmlLink As String        'リンク
                Try
                    blnIsAlreadyNewsSearch = False

                    ' Element names are matched case-insensitively, by comparing upper-case forms.
                    ' Text collected before the first item or entry belongs to the channel, and
                    ' text after it to the current article.
                    Do While .Read()    'EOFになった場合抜ける
                        Select Case .NodeType
                            Case System.Xml.XmlNodeType.Element         '開始タグ
                                Select Case .LocalName.ToUpper
                                    Case "infoSuccess".ToUpper
                                        ' These elements fill shared AppGlobals.FeedInfo, which
                                        ' RunWorkerCompleted reads only for a panel whose delete
                                        ' item is disabled.
                                        AppGlobals.FeedInfo.InfoSuccess = .ReadString()
                                    Case "stopVer".ToUpper
                                        ' A value that won't convert throws, and the outer Catch
                                        ' turns that into FetchError for the whole fetch.
                                        AppGlobals.FeedInfo.StopVer = CSng(.ReadString())                     '廃止予定バージョン
                                    Case "stopMsg".ToUpper
                                        AppGlobals.FeedInfo.StopMsg = .ReadString()                     'メッセージ
                                    Case "infoMsg".ToUpper
                                        AppGlobals.FeedInfo.InfoMsg = .ReadString()                     'メッセージ
                                    Case "infoWebUrl".ToUpper
                                        AppGlobals.FeedInfo.InfoWebUrl = .ReadString()                    'お知らせページのURL
                                    Case "infoWebHeight".ToUpper
                                        AppGlobals.FeedInfo.InfoWebHeight = CInt(.ReadString())                    'お知らせページの閲覧画面の高さ
                                    Case "upgradePath".ToUpper
                                        AppGlobals.FeedInfo.UpgradePath = .ReadString()                   'アップグレードのパス
                                    Case "upgradeIsZip".ToUpper
                                        AppGlobals.FeedInfo.UpgradeIsZip = CInt(.ReadString()) = 1
                                    ' The first item or entry ends the channel header. Example:
                                    ' RSS whose channel title and link come before the first item
                                    ' puts those two values into FetchedChannel, then clears them
                                    ' for the article.
                                    Case "item".ToUpper, "entry".ToUpper    'rss2.0,atom1.0
                                        If blnIsAlreadyNewsSearch = False Then
                                            'フィード自体の情報の取得を終了
                                            blnIsAlreadyNewsSearch = True
                                            _session.FetchedChannel.Title = strParseTitle
                                            _session.FetchedChannel.Link = strParseUrl
                                            strParseTitle = ""
                                            strParseUrl = ""
                                            dtmParseDate = Date.MinValue
                                        End If
                                    Case "title".ToUpper
                                        strParseTitle = .ReadString
                                    Case "link".ToUpper
                                        ' RSS keeps the URL as element text, while Atom uses an
                                        ' empty element with an href attribute, read next.
                                        strHtmlLink = .ReadString()

                                        '条件:属性でhrefが渡されている場合
                                        If strHtmlLink = "" AndAlso .HasAttributes Then
                                            Try
                                                strHtmlLink = .GetAttribute("href").ToString
                                            Catch ex As Exception
                                                '何もしない
                                            End Try
                                        End If

                                        ' Every later link element overwrites the earlier one, so
                                        ' an entry's last link wins. A link containing
                                        ' "gdata.youtube" is skipped and the previous one kept.
                                        blnIsFeedLink = strHtmlLink.IndexOf("gdata.youtube") = -1
                                        If blnIsFeedLink = True Then
                                            strParseUrl = strHtmlLink
                                        End If
                                    ' Any of these tags sets the date, and a later one in the same
                                    ' item replaces an earlier one. An unparseable date becomes
                                    ' Date.MinValue, not an error.
                                    Case "pubDate".ToUpper, "date".ToUpper, "published".ToUpper, "lastBuildDate".ToUpper
                                        Try
                                            dtmParseDate = ParseDate(.ReadString)
                                        Catch ex As Exception
                                            dtmParseDate = Date.MinValue
                                        End Try
                                End Select
                            Case System.Xml.XmlNodeType.EndElement      '閉じタグ
                                strTagName = .LocalName.ToUpper
                                Select Case strTagName
                                    Case "item".ToUpper, "entry".ToUpper
                                        ' Each closing item or entry adds one record, grown one
                                        ' slot at a time, in document order. The sort happens
                                        ' later, in RunWorkerCompleted.
                                        If _session.Fetched.Length = 0 Then
                                            ReDim _session.Fetched(0)
                                        Else
                                            ReDim Preserve _session.Fetched(_session.Fetched.Length)
                                        End If

                                        With _session.Fetched(_session.Fetched.Length - 1)
                                            .Title = strParseTitle
                                            '絶対パスである場合調節する
                                            If strParseUrl.IndexOf("/"c) = 0 Then
                                                .Link = _session.Options.Url.Substring(0, _session.Options.Url.IndexOf("/"c, 8)) & strParseUrl
                                            Else
                                                .Link = strParseUrl
                                            End If
                                            .Published = dtmParseDate
                                            ' Updated is the parse time, which picKidoku_Click
                                            ' compares with Published to detect feeds without real
                                            ' dates.
                                            .Updated = Now              '記事の取得時刻
                                        End With

                                        strParseTitle = ""
                                        strParseUrl = ""
                                        dtmParseDate = Date.MinValue
                                    Case "channel".ToUpper      'rss1.0/rss2.0
                                    Case "feed".ToUpper         'atom1.0
                                End Select
                        End Select
                    Loop

                    '記事がない場合
                    If blnIsAlreadyNewsSearch = False And _session.Fetched.Length = 0 Then
                        _session.FetchedChannel.Title = strParseTitle
                        _session.FetchedChannel.Link = strParseUrl
                    End If
                Catch ex As Exception
                    Throw ex
                Finally
                    ' The reader, and with it the response or the temporary file, is closed also
                    ' when the feed can't be read; the temporary file goes only once it is closed.
                    .Close()
                    If strTempFile <> "" Then
                        Try
                            'テンポラリファイルを削除
                            System.IO.File.Delete(strTempFile)
                        Catch ex1 As Exception

                        End Try
                    End If
                End Try
            End With
            oReader = Nothing
        Catch ex As Exception
            ' Any failure (download, parse, conversion) becomes a single message.
            ' RunWorkerCompleted shows it as the error row and timGet_Tick counts retries from it.
            _session.FetchError = ex.Message
        End Try
    End Sub

    '*****************************************************
    '日付文字列を解析する
    '*****************************************************
    Private Function ParseDate(ByVal dtmStr As String) As Date
        Try
            ' "0" and empty text stand for no date and give Date.MinValue, which sorts last and is
            ' treated as read.
            If dtmStr = "0" Or dtmStr = "" Then Return System.DateTime.MinValue         '無し
            ' A string with a comma is taken as the weekday form: the zone is cut at the first
            ' "+", "-" or "GMT". Example: "ddd, dd MMM yyyy HH:mm:ss +0900" keeps everything
            ' before " +0900". The clock time is then parsed as local time, without offset
            ' conversion.
            If dtmStr.IndexOf(",") <> -1 Then               '曜日が含まれている
                'タイムゾーンを除く
                If dtmStr.IndexOf("+") <> -1 Then dtmStr = dtmStr.Remove(dtmStr.IndexOf("+")).Trim
                If dtmStr.IndexOf("-") <> -1 Then dtmStr = dtmStr.Remove(dtmStr.IndexOf("-")).Trim
                If dtmStr.IndexOf("GMT") <> -1 Then dtmStr = dtmStr.Remove(dtmStr.IndexOf("GMT")).Trim
            Else
                'タイムゾーンを除く
                If dtmStr.IndexOf("+") <> -1 Then dtmStr = dtmStr.Remove(dtmStr.IndexOf("+")).Trim
                ' The ISO form "yyyy-MM-ddTHH:mm:ss+09:00" is cut at "+", T becomes a space, a "-"
                ' offset in the time part is dropped, and a trailing Z removed. The date dashes
                ' then become slashes for Date.Parse.
                If dtmStr.IndexOf("T") <> -1 Then dtmStr = dtmStr.Replace("T", " ")
                If dtmStr.IndexOf(" ") <> -1 Then
                    Dim strYmdDate As String = dtmStr.Split(" "c)(0)
                    Dim strHisDate As String = dtmStr.Split(" "c)(1)
                    If strHisDate.IndexOf("-") <> -1 Then strHisDate = strHisDate.Remove(strHisDate.IndexOf("-")).Trim
                    dtmStr = strYmdDate & " " & strHisDate
                End If
                ' Any exception here, such as a string that is empty after the cuts, ends in the
                ' Catch below and gives Date.MinValue.
                If dtmStr.Substring(dtmStr.Length - 1) = "Z" Then
                    dtmStr = dtmStr.Substring(0, dtmStr.Length - 1)
                End If
                dtmStr = dtmStr.Replace("-", "/")
            End If
            ' Date.Parse uses the current culture, so the result can depend on the machine's
            ' regional settings.
            Return Date.Parse(dtmStr)
        Catch ex As Exception
            Return System.DateTime.MinValue             '日付の解析時にエラーになった場合
        End Try
    End Function

    '*****************************************************
    '既読の記事であるかどうか
    '*****************************************************
    Private Function ChkDisp(ByVal strTitle As String, ByVal strUrl As String, ByVal dtmPostDate As Date) As Boolean
        ' True means the article counts as read and is hidden. This happens if it is dated at or
        ' before ReadUntil (inclusive, so Date.MinValue on both sides matches), or if ReadItems
        ' holds an entry with the same title and link.
        Dim blnFilteredCase As Boolean = False
        If dtmPostDate <= _session.LastChecked.ReadUntil Then        '日付が新しくない
            blnFilteredCase = True
        End If

        '条件:既読化した記事の一覧に含まれている
        If blnFilteredCase = False Then
            For i As Integer = 0 To _session.ReadItems.Length - 1
                If _session.ReadItems(i).Title = strTitle And _session.ReadItems(i).Link = strUrl Then
                    blnFilteredCase = True
                    Exit For
                End If
            Next
        End If

        Return blnFilteredCase
    End Function

    '*****************************************************
    '一覧取得終了
    '*****************************************************
    Private Sub bgwGet_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGet.RunWorkerCompleted
        ' Runs on the UI thread once DoWork has finished, so it can touch controls. Every normal
        ' path ends by redrawing, raising FetchCompleted and re-arming the timer.
        Dim dtmSet As Date
        Try
            'お知らせ
            If DeleteMenuItem.Enabled = False Then
                If AppGlobals.FeedInfo.InfoSuccess = "" Then
                    RaiseEvent [Error](Me, "お知らせサーバーにアクセスできません。")
                    Exit Sub
                End If
                ' The running version is written as Major.MM. Example: 1.5 gives "1.05", and a
                ' StopVer of 1.05 or higher stops the panel with StopMsg.
                If AppGlobals.FeedInfo.StopVer >= CSng(My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")) Then
                    RaiseEvent [Error](Me, AppGlobals.FeedInfo.StopMsg)
                    Exit Sub
                End If

                '条件:アップグレードのパスがある場合は、処理を呼び出し元に渡す
                If AppGlobals.FeedInfo.UpgradePath <> "" Then
                    If Messages.ShowMessage("最新版がリリースされています。" & Chr(13) & Chr(10) & "今すぐアップグレードしますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title, 0) = MsgBoxResult.Yes Then
                        RaiseEvent UpgradeAvailable(AppGlobals.FeedInfo.UpgradePath, AppGlobals.FeedInfo.UpgradeIsZip)  'アップグレードを開始する指示
                        Exit Sub
                    End If
                End If

                '条件:お知らせが存在する
                If AppGlobals.FeedInfo.InfoMsg <> "" Then
                    Messages.ShowMessage(AppGlobals.FeedInfo.InfoMsg, MsgBoxStyle.Information, My.Application.Info.Title, 0)
                End If

                '条件:お知らせページが存在する
                If AppGlobals.FeedInfo.InfoWebUrl <> "" Then
                    RaiseEvent InfoWeb(AppGlobals.FeedInfo.InfoWebUrl, AppGlobals.FeedInfo.InfoWebHeight)      'お知らせページを開く指示
                End If
            End If

            ' The loading placeholder is removed here, before any results are processed.
            ' ShowEntries below would also clear all rows.
            If blnIsFirstGet = True Then
                Call DelAllEntries()                                     '初回取得中の項目を削除
                blnIsFirstGet = False               '終了
            End If

            ' Items is rebuilt from scratch each time. On error it stays empty, which is what
            ' ShowEntries, CalcHeight and EnablePicture read as "no articles".
            _session.Status.NewestPublished = Date.MinValue
            _session.Items = Nothing
            _session.Items = New AppGlobals.ArticleRecord() {}
            dtmSet = Now()
            ' Set on success and failure alike, so timGet_Tick waits a full interval even after a
            ' failed attempt.
            _session.Status.LastFetch = dtmSet                   '最後に取得を試みた時間
            _session.Status.ErrorMessage = _session.FetchError         'エラーメッセージ
            '条件:エラーがない場合
            If _session.FetchError = "" Then
                ' LastFetched refers to the same array as Fetched, so the in-place sort below also
                ' orders it. ReDim Preserve makes a new array, though, so carried-over old items
                ' never reach LastFetched.
                _session.LastFetched = _session.Fetched
                _session.Channel.Title = _session.FetchedChannel.Title
                _session.Channel.Link = _session.FetchedChannel.Link
                ' Newest first, with ties ordered by title through EntryComparer.
                Array.Sort(_session.Fetched, New EntryComparer())

                '取得前に表示していた記事で、今回取得できなかったものを追加
                For i As Integer = 0 To _session.OldItems.Length - 1
                    Dim strOldTitle As String = ""
                    Dim strOldLink As String = ""
                    Dim blnFound As Boolean = False
                    strOldTitle = _session.OldItems(i).Title
                    strOldLink = _session.OldItems(i).Link
                    blnFound = False
                    For j As Integer = 0 To _session.Fetched.Length - 1
                        Dim strNewTitle As String = ""
                        Dim strNewLink As String = ""
                        strNewTitle = _session.Fetched(j).Title
                        strNewLink = _session.Fetched(j).Link
                        If strNewTitle = strOldTitle And strNewLink = strOldLink Then
                            blnFound = True
                            Exit For
                        End If
                    Next
                    If blnFound = False Then
                        ReDim Preserve _session.Fetched(_session.Fetched.Length)
                        _session.Fetched(_session.Fetched.Length - 1) = _session.OldItems(i)
                    End If
                Next
                _session.OldItems = Nothing
                _session.OldItems = New AppGlobals.ArticleRecord() {}

                '表示する記事を抽出
                For k As Integer = 0 To _session.Fetched.Length - 1
                    If ChkDisp(_session.Fetched(k).Title, _session.Fetched(k).Link, _session.Fetched(k).Published) = False Then
                        'NGワードを含むか
                        Dim blnNg As Boolean = False
                        If _session.Options.HideWords <> "" Then
                            Dim strNgSplit() As String = _session.Options.HideWords.Split(vbTab.ToCharArray)
                            For Each strWord As String In strNgSplit
                                If strWord <> "" AndAlso _session.Fetched(k).Title.IndexOf(strWord) <> -1 Then
                                    blnNg = True
                                    Exit For
                                End If
                            Next
                        End If
                        '抽出条件に一致するか
                        Dim blnMatch As Boolean = True
                        If _session.Options.BoldWords <> "" AndAlso _session.Options.OnlyBold Then
                            blnMatch = False
                            Dim strDangerSplit() As String = _session.Options.BoldWords.Split(vbTab.ToCharArray)
                            For Each strWord As String In strDangerSplit
                                If strWord <> "" AndAlso _session.Fetched(k).Title.IndexOf(strWord) <> -1 Then
                                    blnMatch = True
                                    Exit For
                                End If
                            Next
                        End If
                        If blnNg = False And blnMatch Then
                            If _session.Fetched(k).Published > _session.Status.NewestPublished Then
                                _session.Status.NewestPublished = _session.Fetched(k).Published
                            End If
                            If _session.Items.Length = 0 Then
                                ReDim _session.Items(0)
                            Else
                                ReDim Preserve _session.Items(_session.Items.Length)
                            End If
                            With _session.Items(_session.Items.Length - 1)
                                .Title = _session.Fetched(k).Title
                                .Link = _session.Fetched(k).Link
                                .Published = _session.Fetched(k).Published
                                ' Every kept article gets this fetch's time as Updated, not the
                                ' parse time from DoWork.
                                .Updated = dtmSet
                            End With
                        End If
                    End If
                Next
                _session.Fetched = Nothing
                _session.Fetched = New AppGlobals.ArticleRecord() {}
                _session.FetchedChannel.Title = ""
                _session.FetchedChannel.Link = ""

                ' Only the first MaxCount kept articles stay. NewestPublished was computed before
                ' this cut.
                If _session.Items.Length > _session.Options.MaxCount Then
                    Array.Resize(_session.Items, _session.Options.MaxCount)     '最大表示数を超える項目を削除
                End If
            End If
        Catch ex As Exception
            ' Any failure while processing is reported with the feed's name. The code still
            ' redraws and re-arms below, so the panel keeps running.
            Messages.ShowMessage(strFeedName & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title, 30)
        End Try
        Call ShowEntries()          '表示を行う

        Call EnablePicture()        '各コントロールを有効にする
        RaiseEvent FetchCompleted(Me)
        ' A panel deleted while its fetch ran is not started again.
        If Me._session.Options.UpdateInterval <> 0 AndAlso Not Me.IsDisposed Then    '自動取得しない場合は発動させない
            ' After a completed fetch the timer checks every minute, and timGet_Tick decides
            ' whether the full interval has passed.
            Me.timGet.Interval = 60000         '一分後に再度有効化する
            Me.timGet.Enabled = True           'タイマースタート
        End If
    End Sub

    '*****************************************************
    '記事の比較方法を実装する
    '*****************************************************
    Private Class EntryComparer
        Implements IComparer

        ''' <summary>
        ''' Sorts descending by Published, with p1 compared against p0. Equal dates fall back to an
        ''' ascending, case-insensitive title comparison after ZeroHosei.
        ''' </summary>
        Friend Function Compare(ByVal p0 As Object, ByVal p1 As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim cmp As AppGlobals.ArticleRecord = CType(p0, AppGlobals.ArticleRecord)
            Dim cur As AppGlobals.ArticleRecord = CType(p1, AppGlobals.ArticleRecord)    '時間は最新から並ぶ
            '日付が完全に一致している場合は、タイトルで比較
            If cur.Published = cmp.Published Then
                Dim strCmpTitle As String = ZeroHosei(cmp.Title)
                Dim strCurTitle As String = ZeroHosei(cur.Title)
                Return New System.Collections.CaseInsensitiveComparer().Compare(strCmpTitle, strCurTitle)
            End If
            ' CaseInsensitiveComparer compares the two Date values through IComparable, so the
            ' case rule plays no part here.
            Return New System.Collections.CaseInsensitiveComparer().Compare(cur.Published, cmp.Published)
        End Function

        ''' <summary>
        ''' Rewrites each run of digits through CInt, so leading zeros go. Example: "Part 007 of 12"
        ''' becomes "Part 7 of 12". Scanning resumes just after the rewritten number, so every run
        ''' is handled once and the loop ends when no digits remain.
        ''' </summary>
        Private Function ZeroHosei(ByVal strTitle As String) As String
            Dim blnSuuji As Boolean = False
            Dim intDigitTop As Integer = -1            '数字の先頭
            Dim intDigitEnd As Integer = -1             '数字の末尾
            Dim intPos As Integer = 0
            Do While True
                blnSuuji = False
                intDigitTop = -1
                intDigitEnd = -1
                For i As Integer = intPos To strTitle.Length - 1
                    '条件:数字である場合
                    If Char.IsDigit(strTitle(i)) = True Then
                        If blnSuuji = False Then    '条件:前が数字ではない場合
                            intDigitTop = i         '数字の先頭
                            blnSuuji = True
                        End If
                    ElseIf blnSuuji = True Then     '前が数字な場合
                        intDigitEnd = i - 1         '前までを数字とする
                        blnSuuji = False
                        Exit For
                    End If
                Next
                If blnSuuji = True Then             '末尾まで数字の場合
                    intDigitEnd = strTitle.Length - 1
                End If
                If intDigitTop = -1 OrElse intDigitEnd = -1 Then Exit Do '数字が無い場合

                Dim strToku As String = ""                                  '数字の前の文字列
                Dim strSuji As String = ""                                  '数字の部分
                Dim strZero As String = ""                                  '数字の部分を整形したもの
                Dim strKouro As String = ""                                 '数字の後ろの文字列
                If intDigitTop = 0 Then     '先頭が数字の場合
                    strToku = ""
                Else
                    strToku = strTitle.Substring(0, intDigitTop)
                End If
                If strTitle.Length > intDigitEnd Then
                    strSuji = strTitle.Substring(intDigitTop, intDigitEnd - intDigitTop + 1)
                    If strSuji.Length < 10 Then   '32ビットで表せる
                        ' Fewer than 10 digits always fit in an Int32 (at most 999,999,999), so
                        ' CInt can't overflow here.
                        strZero = CInt(strSuji).ToString(New String("0"c, 0))
                    End If
                End If
                If intDigitEnd = strTitle.Length - 1 Then   '条件:末尾が数字の場合
                    strKouro = ""
                Else
                    strKouro = strTitle.Substring(intDigitEnd + 1)    '数字の後ろの文字列
                End If

                strTitle = strToku & strZero & strKouro
                ' intPos points just past the rewritten number, so the next pass starts with the
                ' text after it.
                intPos = strToku.Length + strZero.Length
            Loop
            Return strTitle
        End Function
    End Class
#End Region
End Class
