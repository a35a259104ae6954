' Holds the window, colour, font, margin, tooltip and thumbnail settings and moves them between
' these fields and the per-user store that Visual Basic's GetSetting and SaveSetting use, keyed by
' the assembly name. The constructor calls LoadSettings, so every new instance is filled from
' storage, with a hard-coded default for any key that is absent. Colours are stored as the signed
' Int32 from Color.ToArgb and flags as "1" or "0". Each font is stored as four keys (family name,
' bold, italic, size in points): LoadSettings rebuilds them into a Font and SaveSettings splits it
' apart again. SaveSettings writes back exactly the set of keys that LoadSettings reads.
Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' オプション設定によって書き換わる変数を集めたクラス
''' </summary>
<Serializable()> _
Public Class DisplaySettings

  ''' <summary>
  ''' Read as True only when the stored value parses to 1; saved as "1" or "0".
  ''' </summary>
  Friend FormHeightTypeIsAuto As Boolean            ' フォームの高さ（フィード数固定）
  ''' <summary>
  ''' Stored and restored as a plain integer; defaults to 100 when nothing has been saved.
  ''' </summary>
  Friend Opacity As Integer            ' 透明度

  ''' <summary>
  ''' Colour fields travel as Color.ToArgb integers; the defaults are opaque, so their stored
  ''' numbers are negative, for example 16,21,34 becomes 0xFF101522, stored as -15723230.
  ''' </summary>
  Friend BorderColor As Color             ' 枠の色 
  Friend BackGroundColor As Color             ' 背景色
  Friend ScrollBarColor As Color             ' スクロールバーの色
  Friend ScrollBarColorHover As Color             ' スクロールバーの色（マウス結合時）
  Friend ScrollBackColor As Color             ' スクロールバーの背景色
  Friend ScrollBackColorHover As Color             ' スクロールバーの背景色（マウス結合時）

  Friend TitleTextColor As Color             ' タイトルテキストの色
  Friend TitleTextColorHover As Color             ' タイトルテキストの色（マウス結合時）
  ''' <summary>
  ''' Only the family, the Bold and Italic bits and the point size are persisted, so Underline or
  ''' Strikeout set at runtime do not survive a save and load.
  ''' </summary>
  Friend TitleTextFont As Font              ' タイトルフォント
  Friend LinkTextColor As Color             ' リンクテキストの色
  Friend LinkTextColorHover As Color             ' リンクテキストの色（マウス結合時）
  Friend LinkTextBoldColor As Color             ' リンクテキストの太字の色 ※太字検索オプションを「してください」にしている時に有効
  Friend LinkTextBoldColorHover As Color             ' リンクテキストの太字の色（マウス結合時）
  Friend LinkTextBoldBackColor As Color             ' リンクテキストの太字の背景色  　※太字検索オプションを「してください」にしている時に有効
  Friend LinkTextBoldBackColorHover As Color             ' リンクテキストの太字の背景色（マウス結合時）
  Friend LinkTextFont As Font              ' リンクフォント

  Friend NoLinkTextColor As Color             ' 非リンクテキストの色
  Friend NoLinkTextFont As Font              ' 非リンクフォント

  Friend TitleTopAndBottomMargin As Integer           ' タイトル上下マージン
  Friend FeedBottomMargin As Integer           ' フィード下マージン
  Friend FeedBottomMarginByWardrap As Integer           ' フィード下マージン 折り返し時

  ' 内部設定　※オプションの変更には関知しない、直接ファイルを書き換える
  Friend ShowTipString As Boolean           ' ツールチップ表示するかどうか
  ''' <summary>
  ''' Defaults to 10 when no value is stored; SaveSettings still writes this and the two
  ''' neighbouring internal values to the same section as the display options.
  ''' </summary>
  Friend SimultaneousCount As Integer           ' サムネイルの同時ダウンロード数
  Friend ThumbnailUpdateTime As Integer           ' サムネイルの更新間隔(msec)

  '****************************************
  ' コンストラクタ
  '****************************************
  Public Sub New()
    ' Because loading runs in the constructor, a stored value that Integer.Parse or Single.Parse
    ' rejects makes New throw instead of falling back to a default.
    Me.LoadSettings()

  End Sub

  ''' <summary>
  ''' SaveSetting("CalmeVan", "option", 項目,値) からロードする
  ''' </summary>
  <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
  Friend Sub LoadSettings(Optional ByVal useDummy As Boolean = False)

    ' 初期色
    Dim appName As String = My.Application.Info.AssemblyName
    ' GetSetting returns the supplied default string for a missing key, and every result is then
    ' parsed, so a missing key takes its default but a present, malformed value throws.
    Dim sectionName As String = "option"             ' 各オプション毎の設定キー　タイトル文字色や背景色など
    ' With useDummy the reads come from a separate "option_dummy" section, which either holds its
    ' own values or yields the defaults below; SaveSettings always writes to "option", never to
    ' the dummy section.
    If (useDummy) Then
      sectionName = sectionName & "_dummy"
    End If

    ' Fallback family for all three fonts when no font name has been stored.
    Dim defaultFontName As String = "メイリオ"

    ' Flags compare the parsed integer with 1, so "0", "2" or "-1" all read as False, while a
    ' non-numeric string throws.
    Me.FormHeightTypeIsAuto = Integer.Parse(GetSetting(appName, sectionName, "FormHeightTypeIsAuto", "1")) = 1  ' フォームの高さ（フィード数固定）
    Me.Opacity = Integer.Parse(GetSetting(appName, sectionName, "Opacity", "100"))  ' 透明度


    ' Each default is an opaque RGB colour turned into its ARGB integer string, so it parses the
    ' same way a stored value does; Color.FromArgb(Int32) then restores the alpha as well.
    Me.BorderColor = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "BorderColor", Color.FromArgb(16, 21, 34).ToArgb.ToString)))  ' 枠の色
    Me.BackGroundColor = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "BackGroundColor", Color.FromArgb(26, 31, 44).ToArgb.ToString)))  ' 背景色
    Me.ScrollBarColor = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "ScrollBarColor", Color.FromArgb(46, 51, 64).ToArgb.ToString)))  ' スクロールバー
    Me.ScrollBarColorHover = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "ScrollBarColorHover", Color.FromArgb(66, 71, 84).ToArgb.ToString)))  ' スクロールバー（マウス結合時）
    Me.ScrollBackColor = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "ScrollBackColor", Color.FromArgb(86, 91, 104).ToArgb.ToString)))  ' スクロールバーの背景色
    Me.ScrollBackColorHover = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "ScrollBackColorHover", Color.FromArgb(106, 111, 124).ToArgb.ToString)))  ' スクロールバーの背景色（マウス結合時）

    Me.TitleTextColor = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "TitleTextColor", Color.FromArgb(176, 207, 254).ToArgb.ToString)))  ' タイトルテキスト
    Me.TitleTextColorHover = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "TitleTextColorHover", Color.FromArgb(136, 136, 255).ToArgb.ToString)))  ' タイトルテキスト（マウス結合時）

    ' タイトルテキスト
    Dim titleFontName As String = GetSetting(appName, sectionName, "TitleTextFontName", defaultFontName)
    Dim titleFontBold As Boolean = Integer.Parse(GetSetting(appName, sectionName, "TitleTextFontBold", "0")) = 1
    Dim titleFontItalic As Boolean = Integer.Parse(GetSetting(appName, sectionName, "TitleTextFontItalic", "0")) = 1
    ' Single.Parse uses the current culture, as does the Single.ToString that SaveSettings writes
    ' with.
    Dim titleFontSize As Single = Single.Parse(GetSetting(appName, sectionName, "TitleTextFontSize", "10"))
    ' IIf returns Object, so each branch is cast to FontStyle before the Or; both flags off gives
    ' 0 (Regular), both on gives Bold Or Italic = 3. GraphicsUnit.Point makes the size a point
    ' size, matching SizeInPoints on save.
    Me.TitleTextFont = New Font(titleFontName, titleFontSize, CType(IIf(titleFontBold, FontStyle.Bold, 0), FontStyle) Or CType(IIf(titleFontItalic, FontStyle.Italic, 0), FontStyle), GraphicsUnit.Point)

    Me.LinkTextColor = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "LinkTextColor", Color.FromArgb(240, 237, 229).ToArgb.ToString)))  ' リンクテキスト
    Me.LinkTextColorHover = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "LinkTextColorHover", Color.FromArgb(136, 136, 255).ToArgb.ToString)))  ' リンクテキスト（マウス結合時）
    ' Bold-text defaults are black text on a 255,255,100 background; the hover pair uses 0,0,100
    ' text on 255,255,120.
    Me.LinkTextBoldColor = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "LinkTextBoldColor", Color.FromArgb(0, 0, 0).ToArgb.ToString)))  ' リンクテキストの太字の色
    Me.LinkTextBoldColorHover = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "LinkTextBoldColorHover", Color.FromArgb(0, 0, 100).ToArgb.ToString)))  ' リンクテキストの太字の色（マウス結合時）
    Me.LinkTextBoldBackColor = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "LinkTextBoldBackColor", Color.FromArgb(255, 255, 100).ToArgb.ToString)))  ' リンクテキストの太字の背景色
    Me.LinkTextBoldBackColorHover = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "LinkTextBoldBackColorHover", Color.FromArgb(255, 255, 120).ToArgb.ToString)))  ' リンクテキストの太字の背景色（マウス結合時）
    Dim linkFontName As String = GetSetting(appName, sectionName, "LinkTextFontName", defaultFontName)
    Dim linkFontBold As Boolean = Integer.Parse(GetSetting(appName, sectionName, "LinkTextFontBold", "0")) = 1
    Dim linkFontItalic As Boolean = Integer.Parse(GetSetting(appName, sectionName, "LinkTextFontItalic", "0")) = 1
    Dim linkFontSize As Single = Single.Parse(GetSetting(appName, sectionName, "LinkTextFontSize", "10"))
    Me.LinkTextFont = New Font(linkFontName, linkFontSize, CType(IIf(linkFontBold, FontStyle.Bold, 0), FontStyle) Or CType(IIf(linkFontItalic, FontStyle.Italic, 0), FontStyle), GraphicsUnit.Point)

    Me.NoLinkTextColor = Color.FromArgb(Integer.Parse(GetSetting(appName, sectionName, "NoLinkTextColor", Color.FromArgb(250, 158, 37).ToArgb.ToString)))  ' 非リンクテキスト
    Dim noLinkFontName As String = GetSetting(appName, sectionName, "NoLinkTextFontName", defaultFontName)
    Dim noLinkFontBold As Boolean = Integer.Parse(GetSetting(appName, sectionName, "NoLinkTextFontBold", "0")) = 1
    Dim noLinkFontItalic As Boolean = Integer.Parse(GetSetting(appName, sectionName, "NoLinkTextFontItalic", "0")) = 1
    ' Non-link text defaults to 7 points, smaller than the 10-point title and link fonts.
    Dim noLinkFontSize As Single = Single.Parse(GetSetting(appName, sectionName, "NoLinkTextFontSize", "7"))
    Me.NoLinkTextFont = New Font(noLinkFontName, noLinkFontSize, CType(IIf(noLinkFontBold, FontStyle.Bold, 0), FontStyle) Or CType(IIf(noLinkFontItalic, FontStyle.Italic, 0), FontStyle), GraphicsUnit.Point)

    Me.TitleTopAndBottomMargin = Integer.Parse(GetSetting(appName, sectionName, "TitleTopAndBottomMargin", "5"))  ' タイトル上下マージン
    Me.FeedBottomMargin = Integer.Parse(GetSetting(appName, sectionName, "FeedBottomMargin", "2"))         ' フィード下マージン
    Me.FeedBottomMarginByWardrap = Integer.Parse(GetSetting(appName, sectionName, "FeedBottomMarginByWardrap", "5"))  ' フィード下マージン 折り返し時

    ' Tooltips are off by default, since only a stored "1" turns them on.
    Me.ShowTipString = Integer.Parse(GetSetting(appName, sectionName, "ShowTipString", "0")) = 1      ' ツールチップを表示するかどうか
    Me.SimultaneousCount = Integer.Parse(GetSetting(appName, sectionName, "SimultaneousCount", "10"))        ' サムネイルの同時ダウンロード数
    Me.ThumbnailUpdateTime = Integer.Parse(GetSetting(appName, sectionName, "ThumbnailUpdateTime", "100"))     ' サムネイルの更新間隔

  End Sub


  ''' <summary>
  ''' 書き込む
  ''' </summary>
  <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
  Friend Sub SaveSettings()
    Dim appName As String = My.Application.Info.AssemblyName
    Dim sectionName As String = "option"
    ' Flags are written as "1" or "0" to match the = 1 test in LoadSettings.
    SaveSetting(appName, sectionName, "FormHeightTypeIsAuto", CStr(IIf(Me.FormHeightTypeIsAuto, "1", "0")))
    SaveSetting(appName, sectionName, "Opacity", Me.Opacity.ToString)

    ' ToArgb includes alpha, so a colour read back through FromArgb(Int32) keeps its transparency.
    SaveSetting(appName, sectionName, "BorderColor", Me.BorderColor.ToArgb.ToString)
    SaveSetting(appName, sectionName, "BackGroundColor", Me.BackGroundColor.ToArgb.ToString)
    SaveSetting(appName, sectionName, "ScrollBarColor", Me.ScrollBarColor.ToArgb.ToString)
    SaveSetting(appName, sectionName, "ScrollBarColorHover", Me.ScrollBarColorHover.ToArgb.ToString)
    SaveSetting(appName, sectionName, "ScrollBackColor", Me.ScrollBackColor.ToArgb.ToString)
    SaveSetting(appName, sectionName, "ScrollBackColorHover", Me.ScrollBackColorHover.ToArgb.ToString)

    SaveSetting(appName, sectionName, "TitleTextColor", Me.TitleTextColor.ToArgb.ToString)
    SaveSetting(appName, sectionName, "TitleTextColorHover", Me.TitleTextColorHover.ToArgb.ToString)
    ' Style bits are tested with And, so other bits such as Underline do not affect the bold and
    ' italic flags written below.
    Dim titleFontName As String = Me.TitleTextFont.FontFamily.Name
    Dim titleFontBold As Boolean = (Me.TitleTextFont.Style And FontStyle.Bold) = FontStyle.Bold
    Dim titleFontItalic As Boolean = (Me.TitleTextFont.Style And FontStyle.Italic) = FontStyle.Italic
    ' SizeInPoints converts from whatever unit the font was created with, so the stored number is
    ' a point size even for a font assigned elsewhere in pixels, matching the GraphicsUnit.Point
    ' used on load.
    Dim titleFontSize As Single = Me.TitleTextFont.SizeInPoints
    SaveSetting(appName, sectionName, "TitleTextFontName", titleFontName)  ' フォントネーム
    SaveSetting(appName, sectionName, "TitleTextFontBold", CStr(IIf(titleFontBold, "1", "0")))  ' 太字TrueFalse
    SaveSetting(appName, sectionName, "TitleTextFontItalic", CStr(IIf(titleFontItalic, "1", "0")))  ' イタリックTrueFalse
    SaveSetting(appName, sectionName, "TitleTextFontSize", titleFontSize.ToString)  ' フォントサイズ

    SaveSetting(appName, sectionName, "LinkTextColor", Me.LinkTextColor.ToArgb.ToString)
    SaveSetting(appName, sectionName, "LinkTextColorHover", Me.LinkTextColorHover.ToArgb.ToString)
    SaveSetting(appName, sectionName, "LinkTextBoldColor", Me.LinkTextBoldColor.ToArgb.ToString)
    SaveSetting(appName, sectionName, "LinkTextBoldColorHover", Me.LinkTextBoldColorHover.ToArgb.ToString)
    SaveSetting(appName, sectionName, "LinkTextBoldBackColor", Me.LinkTextBoldBackColor.ToArgb.ToString)
    SaveSetting(appName, sectionName, "LinkTextBoldBackColorHover", Me.LinkTextBoldBackColorHover.ToArgb.ToString)
    Dim linkFontName As String = Me.LinkTextFont.FontFamily.Name
    Dim linkFontBold As Boolean = (Me.LinkTextFont.Style And FontStyle.Bold) = FontStyle.Bold
    Dim linkFontItalic As Boolean = (Me.LinkTextFont.Style And FontStyle.Italic) = FontStyle.Italic
    Dim linkFontSize As Single = Me.LinkTextFont.SizeInPoints
    SaveSetting(appName, sectionName, "LinkTextFontName", linkFontName)  ' フォントネーム
    SaveSetting(appName, sectionName, "LinkTextFontBold", CStr(IIf(linkFontBold, "1", "0")))  ' 太字TrueFalse
    SaveSetting(appName, sectionName, "LinkTextFontItalic", CStr(IIf(linkFontItalic, "1", "0")))  ' イタリックTrueFalse
    SaveSetting(appName, sectionName, "LinkTextFontSize", linkFontSize.ToString)  ' フォントサイズ


    SaveSetting(appName, sectionName, "NoLinkTextColor", Me.NoLinkTextColor.ToArgb.ToString)
    Dim noLinkFontName As String = Me.NoLinkTextFont.FontFamily.Name
    Dim noLinkFontBold As Boolean = (Me.NoLinkTextFont.Style And FontStyle.Bold) = FontStyle.Bold
    Dim noLinkFontItalic As Boolean = (Me.NoLinkTextFont.Style And FontStyle.Italic) = FontStyle.Italic
    Dim noLinkFontSize As Single = Me.NoLinkTextFont.SizeInPoints
    SaveSetting(appName, sectionName, "NoLinkTextFontName", noLinkFontName)  ' フォントネーム
    SaveSetting(appName, sectionName, "NoLinkTextFontBold", CStr(IIf(noLinkFontBold, "1", "0")))  ' 太字TrueFalse
    SaveSetting(appName, sectionName, "NoLinkTextFontItalic", CStr(IIf(noLinkFontItalic, "1", "0")))  ' イタリックTrueFalse
    SaveSetting(appName, sectionName, "NoLinkTextFontSize", noLinkFontSize.ToString)  ' フォントサイズ

    SaveSetting(appName, sectionName, "TitleTopAndBottomMargin", Me.TitleTopAndBottomMargin.ToString)
    SaveSetting(appName, sectionName, "FeedBottomMargin", Me.FeedBottomMargin.ToString)
    SaveSetting(appName, sectionName, "FeedBottomMarginByWardrap", Me.FeedBottomMarginByWardrap.ToString)


    SaveSetting(appName, sectionName, "ShowTipString", CStr(IIf(Me.ShowTipString, "1", "0")))
    SaveSetting(appName, sectionName, "SimultaneousCount", Me.SimultaneousCount.ToString)
    SaveSetting(appName, sectionName, "ThumbnailUpdateTime", Me.ThumbnailUpdateTime.ToString)

  End Sub

End Class
