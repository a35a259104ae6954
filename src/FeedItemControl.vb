' Draws one feed item as a row: a bullet image and the item text, in the theme's link or non-link
' font and colours, with a tooltip showing the text, date and link. SetItem loads a whole item and
' SetState changes only wrap, bold and hover. Both rebuild the tooltip and then resize the row
' through f_Set_Height, which measures the text with the same format flags Paint uses. Paint
' records the hotspot, the bullet plus the measured text, and the mouse handlers use it for hover
' colours, the cursor and opening the link. Empty text collapses the row to height 0.
Option Strict On
Option Explicit On

Imports System.Math

Public Class FeedItemControl

#Region "定数定義"

    ''' <summary>
    ''' Width reserved left of the text for the bullet; the text rectangle, the measured width and
    ''' the hotspot all depend on it.
    ''' </summary>
    Private Const m_dotWidth As Integer = 15
    Private Const m_rightMargin As Integer = 0

#End Region

#Region "変数定義"

    Private m_text As String
    Private m_url As String
    Private m_datetime As DateTime
    Private m_wordWrap As Boolean
    Private m_isBold As Boolean
    Private m_isHover As Boolean
    ''' <summary>
    ''' Dummy rows use the non-link font and colour, draw no bullet, get no bottom margin and show
    ''' only their text in the tooltip.
    ''' </summary>
    Private m_isDummy As Boolean
    ''' <summary>
    ''' Rewritten on each Paint in client coordinates; before the first paint it is the empty
    ''' rectangle at the origin.
    ''' </summary>
    Private m_hotspot As Rectangle

#End Region

#Region "関数定義/プロパティ"

    'ゲッター
    Friend Function GetItemText() As String
        Return m_text
    End Function

#End Region

#Region "関数定義/サブルーチン"

    'リセッター
    Friend Sub SetItem(ByVal iText As String, ByVal iURL As String, ByVal iDateTime As DateTime, ByVal iWordWrap As Boolean, ByVal iIsBold As Boolean, ByVal iIsDummy As Boolean)
        m_text = iText
        m_url = iURL
        m_datetime = iDateTime
        m_wordWrap = iWordWrap
        m_isBold = iIsBold
        m_isDummy = iIsDummy
        f_UpdateToolTip()
        f_Set_Height()
    End Sub

    'リセッターサブメソッド
    Private Sub f_UpdateToolTip()

        'ツールチップの設定
        ToolTipControl.RemoveAll()

        ' All previous tooltips were removed just above, so with ShowTipString off the row ends up
        ' with no tooltip rather than a stale one.
        If AppGlobals.ActiveTheme.ShowTipString Then
            If m_isDummy Then
                ' Dummy rows show only their text, with no date or link.
                ToolTipControl.SetToolTip(Me, m_text)
            Else
                Dim i_URL As String

                '表示形式の変更
                i_URL = m_url
                ' Example: a link holding the prefix and ending "?x=1" shows as the tag followed
                ' by "x=1"; with no "?", IndexOf gives -1 and the whole URL follows the tag.
                If i_URL.IndexOf(AppGlobals.AmazonRedirectUrl) <> -1 Then
                    i_URL = "<amazoncgi>" & i_URL.Substring(i_URL.IndexOf("?") + 1)
                End If
                ' With the limit 100, a 130-character URL becomes its first 97 characters plus
                ' "...", exactly 100.
                If i_URL.Length > AppGlobals.ToolTipUrlMaxLength Then
                    i_URL = i_URL.Substring(0, AppGlobals.ToolTipUrlMaxLength - 3) & "..."
                End If

                'ツールチップの設定
                If m_datetime = Nothing Then
                    ' Comparing a DateTime with Nothing tests for DateTime.MinValue, so an item
                    ' with no date shows the no-date text instead of the minimum date.
                    If AppGlobals.ActiveTheme.ShowTipString Then
                        ToolTipControl.SetToolTip(Me, m_text & vbNewLine & "記事の日時：" & "日付データなし" & vbNewLine & "リンクURL：" & i_URL)
                    End If
                Else
                    ' The "ddd" day name follows the current culture's abbreviation.
                    ToolTipControl.SetToolTip(Me, m_text & vbNewLine & "記事の日時：" & m_datetime.ToString("yyyy/MM/dd(ddd) HH:mm:ss") & vbNewLine & "リンクURL：" & i_URL)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text, link and date keep their values; hover defaults to False, so a caller that omits it
    ''' clears the hover highlight.
    ''' </summary>
    Friend Sub SetState(ByVal iWordWrap As Boolean, ByVal iIsBold As Boolean, Optional ByVal iIsHover As Boolean = False)
        m_wordWrap = iWordWrap
        m_isBold = iIsBold
        m_isHover = iIsHover
        f_UpdateToolTip()
        f_Set_Height()
    End Sub

    'リセッターサブメソッド
    Private Sub f_Set_Height()

        '該当データがない場合は非表示
        If m_text = "" Then
            ' When the height is already 0, Refresh still forces a redraw so a cleared row
            ' repaints.
            If Me.Height <> 0 Then
                Me.Height = 0
            Else
                Me.Refresh()
            End If
        Else

            'フォント取得
            Dim i_fnt As Font = Nothing
            If m_isDummy Then
                i_fnt = AppGlobals.ActiveTheme.NoLinkTextFont
            Else
                i_fnt = AppGlobals.ActiveTheme.LinkTextFont
            End If

            'テキストをフィードデータ表示用形式に変換する場合
            Dim i_Sf As New StringFormat
            ' A row collapsed by empty text has height 0, which a bitmap can't take; only the
            ' Graphics is needed, for measuring.
            Dim i_Bmp As New Bitmap(Me.Width, Max(Me.Height, 1))
            Dim i_G As Graphics = Graphics.FromImage(i_Bmp)

            ' These flags must match the ones in Paint so that the measured height equals the
            ' drawn height. Word-wrapped rows wrap; the others stay on one line, trimmed at a
            ' word.
            If m_wordWrap And Not m_isDummy Then
                i_Sf.FormatFlags = StringFormatFlags.DisplayFormatControl Or StringFormatFlags.NoClip
            Else
                i_Sf.FormatFlags = StringFormatFlags.DisplayFormatControl Or StringFormatFlags.NoWrap
                i_Sf.Trimming = StringTrimming.EllipsisWord
            End If
            ' The width matches Paint's text rectangle, the control width minus the bullet column,
            ' so a wrapped row grows by one line height per extra line while a non-wrapped row
            ' measures one line.
            Dim i_Height As Integer = CInt(i_G.MeasureString(m_text, i_fnt, Me.Width - m_dotWidth - m_rightMargin, i_Sf).Height)

            ' Only the height number is kept, so the measuring objects are released at once.
            i_Sf.Dispose()
            i_G.Dispose()
            i_Bmp.Dispose()

            ' Dummy rows get no bottom margin; wrapped rows use their own margin.
            If Not m_isDummy Then
                If m_wordWrap Then

                    '行数に応じて変更
                    i_Height = i_Height + AppGlobals.ActiveTheme.FeedBottomMarginByWardrap
                Else
                    i_Height = i_Height + AppGlobals.ActiveTheme.FeedBottomMargin
                End If
            End If
            ' When the height is unchanged, Refresh forces a redraw so new text, colours or bold
            ' state still appear.
            If Me.Height <> i_Height Then
                Me.Height = i_Height
            Else
                Me.Refresh()
            End If
        End If
    End Sub

#End Region

#Region "イベントハンドラ"

    ''' <summary>
    ''' Bold rows have their own hover fore and back colours; plain rows change only the fore colour
    ''' on hover and keep the theme background.
    ''' </summary>
    Private Sub FeedItemControl_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim i_BrushBackground As Brush = Nothing
        Dim i_Fnt As Font = Nothing
        Dim i_BrushFore As Brush = Nothing
        Dim i_Sf As StringFormat = Nothing

        Try
            Dim i_Rct As New RectangleF(0, 0, Me.Width - 1, Me.Height - 1)

            'フォント取得
            If m_isDummy Then
                i_Fnt = AppGlobals.ActiveTheme.NoLinkTextFont
                i_BrushFore = New SolidBrush(AppGlobals.ActiveTheme.NoLinkTextColor)
                i_BrushBackground = New SolidBrush(AppGlobals.ActiveTheme.BackGroundColor)
            Else
                i_Fnt = AppGlobals.ActiveTheme.LinkTextFont
                If m_isBold Then
                    If m_isHover Then
                        i_BrushFore = New SolidBrush(AppGlobals.ActiveTheme.LinkTextBoldColorHover)
                        i_BrushBackground = New SolidBrush(AppGlobals.ActiveTheme.LinkTextBoldBackColorHover)
                    Else
                        i_BrushFore = New SolidBrush(AppGlobals.ActiveTheme.LinkTextBoldColor)
                        i_BrushBackground = New SolidBrush(AppGlobals.ActiveTheme.LinkTextBoldBackColor)
                    End If
                Else
                    If m_isHover Then
                        i_BrushFore = New SolidBrush(AppGlobals.ActiveTheme.LinkTextColorHover)
                    Else
                        i_BrushFore = New SolidBrush(AppGlobals.ActiveTheme.LinkTextColor)
                    End If
                    i_BrushBackground = New SolidBrush(AppGlobals.ActiveTheme.BackGroundColor)
                End If
            End If

            e.Graphics.FillRectangle(i_BrushBackground, i_Rct)

            ' Text starts after the bullet column and uses the full height, matching the width
            ' f_Set_Height measured with, so the drawn text fits the row.
            Dim i_Rct2 As New RectangleF(m_dotWidth, 0, Me.Width - m_dotWidth - m_rightMargin, Me.Height)

            'テキストの描画
            i_Sf = New StringFormat
            If m_wordWrap And Not m_isDummy Then
                i_Sf.FormatFlags = StringFormatFlags.DisplayFormatControl Or StringFormatFlags.NoClip
            Else
                i_Sf.FormatFlags = StringFormatFlags.DisplayFormatControl Or StringFormatFlags.NoWrap
                i_Sf.Trimming = StringTrimming.EllipsisWord
            End If
            e.Graphics.DrawString(m_text, i_Fnt, i_BrushFore, i_Rct2, i_Sf)

            'ホットスポットの範囲取得
            Dim i_StringSize As SizeF = e.Graphics.MeasureString(m_text, i_Fnt, Me.Width - m_dotWidth - m_rightMargin, i_Sf)
            ' The hotspot spans the bullet column plus the measured text, not the whole row, so
            ' pointing past the end of a short title neither highlights nor opens it; text
            ' measured 200 wide gives a hotspot 215 wide.
            m_hotspot.X = 0
            m_hotspot.Y = 0
            m_hotspot.Width = CInt(i_StringSize.Width) + m_dotWidth
            m_hotspot.Height = CInt(i_StringSize.Height)

            'ドットの描画
            If Not m_isDummy Then
                ' The bullet is centred on the first line using the font height: with font height
                ' 16 and image height 8 it is drawn at y = 4, and wrapped text leaves it beside
                ' the first line.
                e.Graphics.DrawImage(DotImages.Images.Item(0), 0, CInt((i_Fnt.Height - DotImages.Images.Item(0).Height) / 2))
            End If

        Catch ex As Exception

        Finally
            ' Fonts belong to the theme and are not disposed here; only the format and brushes
            ' created in this handler are.
            If i_Sf IsNot Nothing Then
                i_Sf.Dispose()
            End If
            If i_BrushFore IsNot Nothing Then
                i_BrushFore.Dispose()
            End If
            If i_BrushBackground IsNot Nothing Then
                i_BrushBackground.Dispose()
            End If
        End Try
    End Sub

    Private Sub FeedItemControl_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' The hotspot is the one from the last paint; the link is opened through the shell only if
        ' it parses as an absolute http or https URI.
        If e.Button = MouseButtons.Left AndAlso m_url <> "" AndAlso (e.X >= m_hotspot.Left And e.X <= m_hotspot.Right And e.Y >= m_hotspot.Top And e.Y <= m_hotspot.Bottom) Then
            Dim i_Uri As Uri = Nothing
            If Uri.TryCreate(m_url, UriKind.Absolute, i_Uri) AndAlso (i_Uri.Scheme = Uri.UriSchemeHttp OrElse i_Uri.Scheme = Uri.UriSchemeHttps) Then
                Process.Start(m_url)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover flips only when the pointer crosses the hotspot edge, so Refresh runs once per enter
    ''' or exit rather than on every move; rows with no link never hover.
    ''' </summary>
    Private Sub FeedItemControl_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If m_url <> "" Then
            If m_isHover Then
                If e.X < m_hotspot.Left Or e.X > m_hotspot.Right Or e.Y < m_hotspot.Top Or e.Y > m_hotspot.Bottom Then
                    m_isHover = False
                    Me.Cursor = Cursors.IBeam
                    Me.Refresh()
                End If
            ElseIf e.X >= m_hotspot.Left And e.X <= m_hotspot.Right And e.Y >= m_hotspot.Top And e.Y <= m_hotspot.Bottom Then
                m_isHover = True
                Me.Cursor = Cursors.Arrow
                Me.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears hover when the pointer leaves the control without first crossing the hotspot edge, as
    ''' on a fast move.
    ''' </summary>
    Private Sub FeedItemControl_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        If m_isHover Then
            m_isHover = False
            Me.Cursor = Cursors.IBeam
            Me.Refresh()
        End If
    End Sub

#End Region

End Class
