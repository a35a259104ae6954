''' <summary>
''' Module-level state and constants shared across the reader: the feed info record, the active
''' display settings, a dialog-open flag, and limits used for tooltips and links. The structures
''' describe one feed document. Its reader options, last-read time, fetch status and channel
''' title/link are grouped in FeedDocument with arrays of current, old, fetched, read and
''' last-fetched articles. Because these are module fields, every caller sees the same ActiveTheme;
''' FeedItemControl reads it for fonts, colours and margins on each measure and paint.
''' </summary>
Friend Module AppGlobals

    Friend FeedInfo As FeedInfo2
    Friend ActiveTheme As DisplaySettings
    Friend IsDialogOpen As Boolean
    ''' <summary>
    ''' FeedItemControl cuts a tooltip URL longer than this to its first 97 characters plus "...",
    ''' so the shown URL is at most 100 characters.
    ''' </summary>
    Friend Const ToolTipUrlMaxLength As Integer = 100
    ''' <summary>
    ''' A link containing this prefix is shown in tooltips as a short tag followed by its query
    ''' string instead of the full URL.
    ''' </summary>
    Friend Const AmazonRedirectUrl As String = "http://www.feedsoft.example/soft_message/superfeedreader/am/"
    Friend Const DefaultWidthLimit As Integer = 120
    Friend Const ProductDomain As String = "feedsoft.example"
    Friend Const MaxLinkLength As Integer = 150

    ''' <summary>
    ''' A variable of this structure declared without calling New has Nothing strings, InfoWebHeight
    ''' 0 and StopVer 0; only the constructor gives the empty-string defaults.
    ''' </summary>
    Friend Structure FeedInfo2
        Friend InfoSuccess As String
        Friend StopVer As Single
        Friend StopMsg As String
        Friend InfoMsg As String
        Friend InfoWebUrl As String
        Friend InfoWebHeight As Integer
        Friend UpgradePath As String
        Friend UpgradeIsZip As Boolean

        ''' <summary>
        ''' Only StopVer and StopMsg come from the caller; strings start empty rather than
        ''' Nothing, InfoWebHeight is 50 and UpgradeIsZip is False.
        ''' </summary>
        Public Sub New(ByVal iStopVer As Single, ByVal iStopMsg As String)
            InfoSuccess = ""
            StopVer = iStopVer
            StopMsg = iStopMsg
            InfoMsg = ""
            InfoWebUrl = ""
            InfoWebHeight = 50
            UpgradePath = ""
            UpgradeIsZip = False
        End Sub
    End Structure

    Friend Structure ReaderOptions
        Friend IsTitleFixed As Boolean
        Friend FixedTitle As String
        Friend Url As String
        Friend UpdateInterval As Integer
        Friend MaxCount As Integer
        Friend BoldWords As String
        Friend OnlyBold As Boolean
        Friend OnlyBoldFormatIsNormal As Boolean
        Friend HideWords As String
        Friend WordWrap As Boolean
        Friend NoCache As Boolean
    End Structure

    Friend Structure LastUpdate
        Friend ReadUntil As DateTime
    End Structure

    Friend Structure ItemFilter
        Friend LastFetch As DateTime
        Friend NewestPublished As DateTime
        Friend ErrorMessage As String
        Friend ErrorCount As Integer
        Friend FetchNow As Boolean
        Friend KeepRetrying As Boolean
    End Structure

    Friend Structure LoginInfo
        Friend Title As String
        Friend Link As String
    End Structure

    Friend Structure ArticleRecord
        Friend Title As String
        Friend Link As String
        Friend Published As DateTime
        Friend Updated As DateTime
    End Structure

    ''' <summary>
    ''' Assigning a FeedDocument copies the array references, not the arrays, so two copies share
    ''' the same item arrays until one is reassigned; unassigned arrays are Nothing.
    ''' </summary>
    Friend Structure FeedDocument
        Friend Options As ReaderOptions
        Friend LastChecked As LastUpdate
        Friend Status As ItemFilter
        Friend Channel As LoginInfo
        Friend Items As ArticleRecord()
        Friend OldItems As ArticleRecord()
        Friend FetchedChannel As LoginInfo
        Friend Fetched As ArticleRecord()
        Friend FetchError As String
        Friend NoDateNoticeShown As Boolean
        Friend ReadItems As ArticleRecord()
        Friend LastFetched As ArticleRecord()
    End Structure

End Module
