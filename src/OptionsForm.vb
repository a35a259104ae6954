''' <summary>
''' Lets the user edit the settings held in AppGlobals.ActiveTheme through four overlaid panels that
''' the list on the left switches between. LoadSettings copies theme values into the controls, and
''' SetNewData copies them back. Chosen colours are kept only as the BackColor of each colour
''' button, and chosen fonts only as the Font of each sample label, so both methods read and write
''' those controls. Any edit enables the Apply button, which writes the form into the theme, saves
''' the theme and disables itself again. OK writes the form into the theme without calling
''' SaveSettings, and Reset reloads the theme and refills the controls.
''' </summary>
Public Class OptionsForm ''オプション設定フォーム
#Region "オプション稼働関連"
    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub OptionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load ''画面初期化時の処理
        ' The other three panels are given the General panel's position and size and hidden, so
        ' they stack in one spot and only the selected one shows.
        FeedPanel.Location = GeneralPanel.Location : FeedPanel.Size = GeneralPanel.Size : FeedPanel.Visible = False
        ThumbnailPanel.Location = GeneralPanel.Location : ThumbnailPanel.Size = GeneralPanel.Size : ThumbnailPanel.Visible = False
        NotificationPanel.Location = GeneralPanel.Location : NotificationPanel.Size = GeneralPanel.Size : NotificationPanel.Visible = False
        ' Selecting the first item raises OptionsList_SelectedIndexChanged, which shows the
        ' General panel. Control values come only from LoadSettings, which this handler does not
        ' call.
        OptionsList.Items(0).Selected = True
        Call Change()
        ' Runs after Change, so the form always opens with Apply disabled whatever events fired
        ' during set-up.
        ApplyButton.Enabled = False
    End Sub

    ''' <summary>
    ''' NumericUpDownが空欄の場合、最小値を入れる処理を行う
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub NumericGeneral_TextChanged(sender As Object, e As EventArgs) Handles OpacityUpDown.TextChanged, FeedBottomMarginUpDown.TextChanged, FeedBottomMarginByWrapUpDown.TextChanged,
                                                                                     TitleBottomMarginUpDown.TextChanged, SimultaneousCountUpDown.TextChanged, ThumbnailUpdateUpDown.TextChanged
        Dim snd As NumericUpDown = CType(sender, NumericUpDown)
        ' A cleared box would otherwise stay blank, so it is refilled with the control's Minimum;
        ' with a Minimum of 1 the text becomes "1".
        If snd.Text = "" Then
            snd.Text = snd.Minimum.ToString
        End If
    End Sub

    ''' <summary>
    ''' コントロール変更時の動作
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>値の変更イベントを持つコントロール用</remarks>
    Private Sub Change_ControlValueChanged(sender As Object, e As EventArgs) Handles OpacityUpDown.ValueChanged, FeedBottomMarginUpDown.ValueChanged,
                         FeedBottomMarginByWrapUpDown.ValueChanged, TitleBottomMarginUpDown.ValueChanged, SimultaneousCountUpDown.TextChanged, ThumbnailUpdateUpDown.ValueChanged
        ' Each numeric box enables Apply on ValueChanged, except SimultaneousCountUpDown, which is
        ' wired here through TextChanged and to NumericGeneral_ValueChanged through ValueChanged.
        Call Change()
    End Sub

    ''' <summary>
    ''' 変更時の処理(適用ボタンのイネーブル)
    ''' </summary>
    Private Sub Change()
        ApplyButton.Enabled = True
    End Sub

    ''' <summary>
    ''' 色選択コントロールでのボタンコントロール共通処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>色選択ボタンのClickイベント用</remarks>
    Private Sub CrlColoSelector_Click(sender As Object, e As EventArgs) Handles BorderColorButton.Click, ScrollBackColorButton.Click, BackColorButton.Click, TitleTextColorButton.Click, TitleTextColorHoverButton.Click, NoLinkTextColorButton.Click,
                            LinkTextColorButton.Click, LinkTextColorHoverButton.Click, LinkTextBoldBackColorButton.Click, LinkTextBoldBackHoverButton.Click, LinkTextBoldColorButton.Click, LinkTextBoldColorHoverButton.Click, ScrollBarColorButton.Click, ScrollBarHoverButton.Click, ScrollBackHoverButton.Click
        Dim cd As ColorDialog = ColorPicker
        ' The dialog starts on the button's own BackColor, because that BackColor is where the
        ' current colour for this setting is stored.
        cd.Color = CType(sender, Button).BackColor
        If cd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Cancelling the dialog skips this branch, so neither the colour, the samples nor the
            ' Apply button change.
            CType(sender, Button).BackColor = cd.Color
            ' The samples are refreshed from all the colour buttons, so a new background or text
            ' colour shows at once.
            Call ChangeBackColor()
            Call Change()
        End If
        cd = Nothing
    End Sub

    ''' <summary>
    ''' リセットボタン
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        AppGlobals.ActiveTheme.LoadSettings(True)
        Call LoadSettings()
        Call Change()
    End Sub

    ''' <summary>
    ''' フォント選択コントロールでのボタンコントロール共通処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>フォント選択ボタンのClickイベント用</remarks>
    Private Sub CrlFontSelector_Click(sender As Object, e As EventArgs) Handles TitleTextFontButton.Click, LinkTextFontButton.Click, NoLinkTextFontButton.Click
        Dim TargetLabel As Label = Nothing
        ' Buttons are matched by Name to the sample label that stores their font.
        Select Case CType(sender, Button).Name
            Case TitleTextFontButton.Name
                TargetLabel = TitleSampleLabel
            Case LinkTextFontButton.Name
                TargetLabel = LinkSampleLabel
            Case NoLinkTextFontButton.Name
                TargetLabel = NoLinkSampleLabel
            ' Any other sender shows an error and leaves before the dialog opens, so TargetLabel
            ' is never Nothing below.
            Case Else '通常あり得ません
                Call Messages.ShowMessage("err:不明なエラー", MsgBoxStyle.Critical, My.Application.Info.Title, 0)
                Exit Sub
        End Select
        With FontPicker
            ' The dialog opens on the label's current font, and the choice is limited to existing,
            ' non-vertical, non-vector fonts of 5 to 30 points.
            .Font = TargetLabel.Font
            .MinSize = 5
            .MaxSize = 30
            .FontMustExist = True
            .AllowVerticalFonts = False
            .FixedPitchOnly = False
            .AllowVectorFonts = False
            .ShowColor = False
            .ShowEffects = False
            .ShowApply = False
            .ShowHelp = False
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The caption reads as family and size, for example "Arial, 12pt" for a 12-point
                ' Arial. The tooltip repeats it in case the button is too narrow to show it.
                CType(sender, Button).Text = .Font.FontFamily.Name & ", " & .Font.SizeInPoints.ToString & "pt"
                TooltipHelper.SetToolTip(CType(sender, Button), CType(sender, Button).Text)
                TargetLabel.Font = .Font
                ' The link font also applies to the bold link sample, because SetNewData stores a
                ' single LinkTextFont for both.
                If TargetLabel.Name = LinkSampleLabel.Name Then 'LinkText
                    BoldLinkSampleLabel.Font = .Font
                End If
            End If
        End With
        ' Outside the If, so Apply is enabled whether the dialog was accepted or cancelled.
        Call Change()
    End Sub


    ''' <summary>
    ''' 選択色に応じて選択サンプルコントロールの色を変更する処理
    ''' </summary>
    Private Sub ChangeBackColor()
        ' Title, link and no-link samples share the general background colour. Each takes its text
        ' colour from its own button.
        TitleSampleLabel.BackColor = BackColorButton.BackColor : TitleSampleLabel.ForeColor = TitleTextColorButton.BackColor
        LinkSampleLabel.BackColor = BackColorButton.BackColor : LinkSampleLabel.ForeColor = LinkTextColorButton.BackColor
        ' The bold link sample is the only one with its own background button.
        BoldLinkSampleLabel.BackColor = LinkTextBoldBackColorButton.BackColor : BoldLinkSampleLabel.ForeColor = LinkTextBoldColorButton.BackColor
        NoLinkSampleLabel.BackColor = BackColorButton.BackColor : NoLinkSampleLabel.ForeColor = NoLinkTextColorButton.BackColor
    End Sub

    Private Sub NumericGeneral_ValueChanged(sender As Object, e As EventArgs) Handles SimultaneousCountUpDown.ValueChanged
        Call Change()
    End Sub

    ''' <summary>
    ''' 適用ボタン処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub ApplyButton_Click(sender As Object, e As EventArgs) Handles ApplyButton.Click
        ' The form must be copied into the theme first, or SaveSettings would write the old
        ' values.
        Call SetNewData()   '現在のデータを再設定
        AppGlobals.ActiveTheme.SaveSettings()    '現在のデータを設定ファイルに
        ' Apply stays disabled until the next edit calls Change.
        ApplyButton.Enabled = False
    End Sub

    ''' <summary>
    ''' 新しいデータの設定
    ''' </summary>
    Private Sub SetNewData()
        '	・フォームの概観
        AppGlobals.ActiveTheme.Opacity = Convert.ToInt32(OpacityUpDown.Value)
        ' The auto radio button is stored as FormHeightTypeIsAuto = True, and the manual one as
        ' False.
        AppGlobals.ActiveTheme.FormHeightTypeIsAuto = AutoSizeRadio.Checked
        AppGlobals.ActiveTheme.BorderColor = BorderColorButton.BackColor
        AppGlobals.ActiveTheme.BackGroundColor = BackColorButton.BackColor
        AppGlobals.ActiveTheme.ScrollBarColor = ScrollBarColorButton.BackColor
        AppGlobals.ActiveTheme.ScrollBarColorHover = ScrollBarHoverButton.BackColor
        AppGlobals.ActiveTheme.ScrollBackColor = ScrollBackColorButton.BackColor
        AppGlobals.ActiveTheme.ScrollBackColorHover = ScrollBackHoverButton.BackColor

        '	・上下の余白
        AppGlobals.ActiveTheme.TitleTopAndBottomMargin = Convert.ToInt32(TitleBottomMarginUpDown.Value)
        ' Convert.ToInt32 on a Decimal rounds to the nearest whole number, with halves going to
        ' the even one, so 2.5 becomes 2. This matters only if a box allows decimal places.
        AppGlobals.ActiveTheme.FeedBottomMargin = Convert.ToInt32(FeedBottomMarginUpDown.Value)
        AppGlobals.ActiveTheme.FeedBottomMarginByWardrap = Convert.ToInt32(FeedBottomMarginByWrapUpDown.Value)

        '	・タイトル文字列
        AppGlobals.ActiveTheme.TitleTextColor = TitleTextColorButton.BackColor
        AppGlobals.ActiveTheme.TitleTextColorHover = TitleTextColorHoverButton.BackColor
        ' Fonts are taken from the sample labels, because the font buttons hold only caption text.
        AppGlobals.ActiveTheme.TitleTextFont = TitleSampleLabel.Font

        '	・取得アイテム
        AppGlobals.ActiveTheme.LinkTextColor = LinkTextColorButton.BackColor
        AppGlobals.ActiveTheme.LinkTextColorHover = LinkTextColorHoverButton.BackColor
        AppGlobals.ActiveTheme.LinkTextBoldColor = LinkTextBoldColorButton.BackColor
        AppGlobals.ActiveTheme.LinkTextBoldColorHover = LinkTextBoldColorHoverButton.BackColor
        AppGlobals.ActiveTheme.LinkTextBoldBackColor = LinkTextBoldBackColorButton.BackColor
        AppGlobals.ActiveTheme.LinkTextBoldBackColorHover = LinkTextBoldBackHoverButton.BackColor
        AppGlobals.ActiveTheme.LinkTextFont = LinkSampleLabel.Font

        '	・取得なし・失敗時の表示
        AppGlobals.ActiveTheme.NoLinkTextColor = NoLinkTextColorButton.BackColor
        AppGlobals.ActiveTheme.NoLinkTextFont = NoLinkSampleLabel.Font

        AppGlobals.ActiveTheme.ShowTipString = ShowTipCheckBox.Checked
        AppGlobals.ActiveTheme.SimultaneousCount = Convert.ToInt32(SimultaneousCountUpDown.Value)

        AppGlobals.ActiveTheme.ThumbnailUpdateTime = Convert.ToInt32(ThumbnailUpdateUpDown.Value)
    End Sub

    ''' <summary>
    ''' Assigning a NumericUpDown Value outside its Minimum and Maximum throws
    ''' ArgumentOutOfRangeException, so the theme values must already lie within each box's range. A
    ''' Value that actually changes also raises ValueChanged, which enables Apply.
    ''' </summary>
    Friend Sub LoadSettings()
        '	・フォームの概観
        OpacityUpDown.Value = AppGlobals.ActiveTheme.Opacity
        ' Only one radio button is set here; the other is not unchecked by this code.
        If AppGlobals.ActiveTheme.FormHeightTypeIsAuto Then
            AutoSizeRadio.Checked = True
        Else
            ManualSizeRadio.Checked = True
        End If
        BorderColorButton.BackColor = AppGlobals.ActiveTheme.BorderColor
        BackColorButton.BackColor = AppGlobals.ActiveTheme.BackGroundColor
        ScrollBarColorButton.BackColor = AppGlobals.ActiveTheme.ScrollBarColor
        ScrollBarHoverButton.BackColor = AppGlobals.ActiveTheme.ScrollBarColorHover
        ScrollBackColorButton.BackColor = AppGlobals.ActiveTheme.ScrollBackColor
        ScrollBackHoverButton.BackColor = AppGlobals.ActiveTheme.ScrollBackColorHover

        '	・上下の余白
        TitleBottomMarginUpDown.Value = AppGlobals.ActiveTheme.TitleTopAndBottomMargin
        FeedBottomMarginUpDown.Value = AppGlobals.ActiveTheme.FeedBottomMargin
        FeedBottomMarginByWrapUpDown.Value = AppGlobals.ActiveTheme.FeedBottomMarginByWardrap

        '	・タイトル文字列
        TitleTextColorButton.BackColor = AppGlobals.ActiveTheme.TitleTextColor
        TitleTextColorHoverButton.BackColor = AppGlobals.ActiveTheme.TitleTextColorHover
        ' Builds the same "family, size pt" caption as CrlFontSelector_Click, and the tooltip
        ' mirrors it.
        TitleTextFontButton.Text = AppGlobals.ActiveTheme.TitleTextFont.FontFamily.Name & ", " & AppGlobals.ActiveTheme.TitleTextFont.SizeInPoints & "pt"
        TooltipHelper.SetToolTip(TitleTextFontButton, TitleTextFontButton.Text)
        TitleSampleLabel.Font = AppGlobals.ActiveTheme.TitleTextFont

        '	・取得アイテム
        LinkTextColorButton.BackColor = AppGlobals.ActiveTheme.LinkTextColor
        LinkTextColorHoverButton.BackColor = AppGlobals.ActiveTheme.LinkTextColorHover
        LinkTextBoldColorButton.BackColor = AppGlobals.ActiveTheme.LinkTextBoldColor
        LinkTextBoldColorHoverButton.BackColor = AppGlobals.ActiveTheme.LinkTextBoldColorHover
        LinkTextBoldBackColorButton.BackColor = AppGlobals.ActiveTheme.LinkTextBoldBackColor
        LinkTextBoldBackHoverButton.BackColor = AppGlobals.ActiveTheme.LinkTextBoldBackColorHover
        LinkTextFontButton.Text = AppGlobals.ActiveTheme.LinkTextFont.FontFamily.Name & ", " & AppGlobals.ActiveTheme.LinkTextFont.SizeInPoints & "pt"
        TooltipHelper.SetToolTip(LinkTextFontButton, LinkTextFontButton.Text)
        LinkSampleLabel.Font = AppGlobals.ActiveTheme.LinkTextFont
        ' The bold link sample takes the link font too, matching the font selector.
        BoldLinkSampleLabel.Font = AppGlobals.ActiveTheme.LinkTextFont


        '	・取得なし・失敗時の表示
        NoLinkTextColorButton.BackColor = AppGlobals.ActiveTheme.NoLinkTextColor
        NoLinkTextFontButton.Text = AppGlobals.ActiveTheme.NoLinkTextFont.FontFamily.Name & ", " & AppGlobals.ActiveTheme.NoLinkTextFont.SizeInPoints & "pt"
        TooltipHelper.SetToolTip(NoLinkTextFontButton, NoLinkTextFontButton.Text)
        NoLinkSampleLabel.Font = AppGlobals.ActiveTheme.NoLinkTextFont


        ShowTipCheckBox.Checked = AppGlobals.ActiveTheme.ShowTipString
        SimultaneousCountUpDown.Value = AppGlobals.ActiveTheme.SimultaneousCount

        ThumbnailUpdateUpDown.Value = AppGlobals.ActiveTheme.ThumbnailUpdateTime

        ' The colour buttons were only just filled in, so the samples are recoloured from them
        ' here, at the end.
        Call ChangeBackColor()
    End Sub

    ''' <summary>
    ''' OKボタン
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub NewSetting(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Only copies the form into ActiveTheme. Unlike Apply it does not call SaveSettings or
        ' change the Apply button.
        Call SetNewData()
    End Sub

    ''' <summary>
    ''' 項目一覧の選択に応じて表示するパネルを切り替える
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub OptionsList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles OptionsList.SelectedIndexChanged
        ' A ListView can raise this event while no item is selected, such as between deselecting
        ' the old item and selecting the new one. Returning here keeps the current panel visible
        ' instead of hiding all four.
        If OptionsList.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim index As Integer = OptionsList.SelectedItems(0).Index
        ' Items 0 to 3 each show one panel and hide the rest. An index above 3 would hide all four
        ' panels.
        GeneralPanel.Visible = (index = 0)
        FeedPanel.Visible = (index = 1)
        ThumbnailPanel.Visible = (index = 2)
        NotificationPanel.Visible = (index = 3)
    End Sub

#End Region
End Class
