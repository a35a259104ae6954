Friend Module AppGlobals

    ''' <summary>
    ''' Read by FeedItemControl for fonts, colors, margins and the tooltip switch, so it must be
    ''' set before any feed item is set or painted.
    ''' </summary>
    Friend FeedInfo As FeedInfo2
    Friend ActiveTheme As DisplaySettings
    Friend IsInitialized As Boolean
    ''' <summary>
    ''' Longer tooltip URLs are cut to 97 characters plus "...", so at most 100 characters are
    ''' shown.
    ''' </summary>
    Friend Const ToolTipUrlMaxLength As Integer = 100
    ''' <summary>
    ''' A link containing this prefix is shown in the tooltip as "&lt;amazoncgi&gt;" plus the
    ''' text after its first "?".
    ''' </summary>
    Friend Const AmazonRedirectUrl As String = "http://www.feedsoft.example/soft_message/superfeedreader/am/"
    Friend Const DefaultWidthLimit As Integer = 120
    Friend Const ProductDomain As String = "feedsoft.example"
    Friend Const MaxLinkLength As Integer = 150

    Friend Structure FeedInfo2
        Friend Name As String
        Friend Scale As Single
        Friend Path As String
        Friend Tag As String
        Friend Note As String
        Friend Limit As Integer
        Friend Label As String
        Friend IsEnabled As Boolean

        ''' <summary>
        ''' Only Scale and Path come from the caller; strings start empty rather than Nothing,
        ''' Limit is 50 and IsEnabled is False.
        ''' </summary>
        Public Sub New(ByVal iScale As Single, ByVal iPath As String)
            Name = ""
            Scale = iScale
            Path = iPath
            Tag = ""
            Note = ""
            Limit = 50
            Label = ""
            IsEnabled = False
        End Sub
    End Structure

    Friend Structure ReaderOptions
        Friend ShowImages As Boolean
        Friend Host As String
        Friend Route As String
        Friend MaxItems As Integer
        Friend RefreshMinutes As Integer
        Friend Proxy As String
        Friend UseProxy As Boolean
        Friend ShowDescription As Boolean
        Friend FontName As String
        Friend CompactMode As Boolean
        Friend SortDescending As Boolean
    End Structure

    Friend Structure LastUpdate
        Friend Checked As DateTime
    End Structure

    Friend Structure ItemFilter
        Friend Start As DateTime
        Friend [End] As DateTime
        Friend Query As String
        Friend Count As Integer
        Friend IsRead As Boolean
        Friend Flagged As Boolean
    End Structure

    Friend Structure LoginInfo
        Friend UserName As String
        Friend Password As String
    End Structure

    Friend Structure ArticleRecord
        Friend Title As String
        Friend Link As String
        Friend Published As DateTime
        Friend Updated As DateTime
    End Structure

    ''' <summary>
    ''' Assigning this structure copies its fields, but the array fields still refer to the same
    ''' arrays.
    ''' </summary>
    Friend Structure FeedDocument
        Friend Options As ReaderOptions
        Friend LastChecked As LastUpdate
        Friend Range As ItemFilter
        Friend Credentials As LoginInfo
        Friend Items As ArticleRecord()
        Friend OldItems As ArticleRecord()
        Friend ProxyCredentials As LoginInfo
        Friend Deleted As ArticleRecord()
        Friend Language As String
        Friend IsDirty As Boolean
        Friend Unread As ArticleRecord()
        Friend Archive As ArticleRecord()
    End Structure

End Module
