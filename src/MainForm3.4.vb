' Prepares this form when it loads, using shared settings in AppState, the numbered message table
' and StringTable2. The load handler first settles the report category and its display name and
' sets the compare or intersect flag. It then fills the captions and chooses radio buttons for the
' selection type and unit index. Later checks on the elr values can override those choices, so the
' order of the blocks decides the final state of the options. It may run the show-more handler and
' ends by applying the theme.
Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on Form.Load. It reads and writes AppState, so the settings it leaves (ReportCategory,
    ''' CategoryName, the mode flags, elr(5), elr(11), ReportPath) are seen by any code that runs
    ''' after it.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim keywordsText, twitterText1, twitterText2, twitterText3 As String

        ' With ReadMode 64 the handler returns at once. No caption, option or AppState value is
        ' set, and the controls keep their designer state.
        If AppState.ReadMode = 64 Then Exit Sub

        ' A category of 0 is replaced by DefaultReportCategory, so the lookups below start from a
        ' real category.
        If AppState.ReportCategory = 0 Then
            AppState.ReportCategory = AppState.DefaultReportCategory
        End If

        AppState.CategoryName = AppState.CategoryName : AppState.SelectionType = AppState.SelectionType

        ' InitializeTables runs after the category is first settled and before the mode flags are
        ' derived from SelectionType.
        Call InitializeTables()

        AppState.SelectionType = AppState.SelectionType

        ' These lines only ever set the flags to True. A flag already True from earlier state
        ' stays True for other selection types.
        If AppState.SelectionType = 2 Then AppState.CompareMode = True
        If AppState.SelectionType = 3 Then AppState.IntersectMode = True

        ' Category 7 is resolved by comparing CategoryName with six table strings, and the first
        ' match picks a category from 1 to 6. If none match, the category stays 7.
        If AppState.ReportCategory = 7 Then
            If AppState.CategoryName = StringTable2.GetString(858396567) Then
                AppState.ReportCategory = 1
            ElseIf AppState.CategoryName = StringTable2.GetString(858767508) Then
                AppState.ReportCategory = 3
            ElseIf AppState.CategoryName = StringTable2.GetString(858768225) Then
                AppState.ReportCategory = 6
            ElseIf AppState.CategoryName = StringTable2.GetString(858768242) Then
                AppState.ReportCategory = 2
            ElseIf AppState.CategoryName = StringTable2.GetString(858768252) Then
                AppState.ReportCategory = 5
            ElseIf AppState.CategoryName = StringTable2.GetString(858768205) Then
                AppState.ReportCategory = 4
            End If
        End If

        ' Categories 1 to 6 overwrite CategoryName with their own table entry, so a name matched
        ' above is replaced by a different entry. Category 7 or any other value leaves the name as
        ' it was.
        Select Case AppState.ReportCategory
            Case 1 : AppState.CategoryName = StringTable2.GetString(858351330)
            Case 2 : AppState.CategoryName = StringTable2.GetString(858351305)
            Case 3 : AppState.CategoryName = StringTable2.GetString(858351358)
            Case 4 : AppState.CategoryName = StringTable2.GetString(858351340)
            Case 5 : AppState.CategoryName = StringTable2.GetString(858361886)
            Case 6 : AppState.CategoryName = StringTable2.GetString(858362094)
        End Select

        ' Resets the step counter and starts the form at a fixed height of 280.
        AppState.ReportStep = 0
        Me.Height = 280

        ' Captions come from fixed Messages indexes, and several controls share an entry (744,
        ' 661, 226, 229, 953). Some of these are overwritten later in this handler.
        LimitLabel.Text = AppState.Messages(1018)
        Me.Text = AppState.Messages(1047) + StringTable2.GetString(858405921) + UCase(AppState.DictionaryName) + StringTable2.GetString(858447982)
        TitleLabel.Text = AppState.Messages(1160)
        OptionsGroup.Text = AppState.Messages(1167)
        DetailsGroup.Text = AppState.Messages(1168)
        DetailsInfoLabel.Text = AppState.Messages(226)
        RowLabel.Text = AppState.Messages(226)
        BadgeLabel.Text = AppState.Messages(229)
        DateLabel.Text = AppState.Messages(229)
        HintLabel.Text = AppState.Messages(248)
        ModeGroup.Text = AppState.Messages(1388)
        UnitLabel.Text = AppState.Messages(369)
        HintToolTip.SetToolTip(CancelButton, AppState.Messages(443))
        WarningLabel.Text = AppState.Messages(479)
        ErrorLabel.Text = AppState.Messages(481)
        HintToolTip.SetToolTip(ApplyButton, AppState.Messages(185))
        SettingsGroup.Text = AppState.Messages(553)
        ScaleHeaderLabel.Text = UCase(AppState.Messages(662))
        SubtotalLabel.Text = AppState.Messages(744)
        RangeLabel.Text = AppState.Messages(745)
        InfoLabel.Text = AppState.Messages(797)
        HintToolTip.SetToolTip(ResetButton, AppState.Messages(439))
        HelpLabel.Text = StringTable2.GetString(858416116) + AppState.Messages(313) + StringTable2.GetString(858397353)
        TimeLabel.Text = AppState.Messages(93)
        DetailsCaptionLabel.Text = AppState.Messages(95)
        TotalLabel.Text = AppState.Messages(953)
        ExtraCaptionLabel.Text = AppState.Messages(1285)
        ScaleLabel.Text = AppState.Messages(661)
        NoticeLabel.Text = AppState.Messages(744)
        PreviewLabel.Text = AppState.Messages(744)
        GetCriterionLabel.Text = UCase(AppState.Messages(1378)) + StringTable2.GetString(858261363)
        GetOccurrenceLabel.Text = UCase(AppState.Messages(785))
        GetChiLabel.Text = UCase(AppState.Messages(1389))
        GrandTotalLabel.Text = UCase(AppState.Messages(1383))
        SubtextLabel.Text = AppState.Messages(953)
        HeadingLabel.Text = AppState.Messages(744)

        ' UnitIndex 1 or 3 hides the time caption and its label.
        If AppState.UnitIndex = 1 Or AppState.UnitIndex = 3 Then
            DetailsCaptionLabel.Visible = False
            TimeLabel.Visible = False
        End If

        ' Cases 2 and 3 choose the same radios and differ only in the scale captions. Case 4
        ' checks First and Twelfth and then disables them with Second and Thirteenth, so the user
        ' cannot change that pair. Other values leave the radios as designed.
        Select Case AppState.SelectionType
            Case 1
                ScaleLabel.Text = AppState.Messages(661)
                ScaleHeaderLabel.Text = AppState.Messages(661)
                SummaryLabel.Text = UCase(AppState.CategoryName)
                SecondOptionRadio.Checked = True
                ThirteenthOptionRadio.Checked = True
                EighthOptionRadio.Checked = True
                TenthOptionRadio.Checked = True
            Case 2
                ScaleLabel.Text = AppState.Messages(661)
                ScaleHeaderLabel.Text = AppState.Messages(661)
                SummaryLabel.Text = UCase(AppState.CategoryName)
                SecondOptionRadio.Checked = True
                ThirteenthOptionRadio.Checked = True
                SeventhOptionRadio.Checked = True
                EleventhOptionRadio.Checked = True
            Case 3
                ScaleLabel.Text = StringTable2.GetString(858768223)
                ScaleHeaderLabel.Text = StringTable2.GetString(858768223)
                SummaryLabel.Text = UCase(AppState.CategoryName)
                SecondOptionRadio.Checked = True
                ThirteenthOptionRadio.Checked = True
                SeventhOptionRadio.Checked = True
                EleventhOptionRadio.Checked = True
            Case 4
                ScaleLabel.Text = StringTable2.GetString(858768174)
                ScaleHeaderLabel.Text = StringTable2.GetString(858768174)
                SummaryLabel.Text = StringTable2.GetString(858768139)
                SecondOptionRadio.Checked = False
                SecondOptionRadio.Enabled = False
                FirstOptionRadio.Enabled = False
                FirstOptionRadio.Checked = True
                ThirteenthOptionRadio.Checked = False
                ThirteenthOptionRadio.Enabled = False
                TwelfthOptionRadio.Enabled = False
                TwelfthOptionRadio.Checked = True
                SeventhOptionRadio.Checked = True
                EleventhOptionRadio.Checked = True
        End Select

        ' Built after the category block, so it shows the final, upper-cased CategoryName.
        GetLanguage1ValueLabel.Text = StringTable2.GetString(858464935) + UCase(AppState.CategoryName) + StringTable2.GetString(858405935)

        twitterText1 = String.Empty
        twitterText2 = String.Empty
        twitterText3 = String.Empty
        keywordsText = String.Empty

        ' Case Else repeats the case 1 strings, so UnitIndex 0 or any value outside 1 to 4 gets
        ' the same texts as 1.
        Select Case AppState.UnitIndex
            Case 1
                twitterText1 = StringTable2.GetString(858768159)
                twitterText2 = StringTable2.GetString(858768342)
                twitterText3 = StringTable2.GetString(858768268)
                keywordsText = StringTable2.GetString(858767984)
                GetShowMoreButton.Text = UCase(StringTable2.GetString(858767964))
                GetLanguage1Label.Text = StringTable2.GetString(858767924)
                GetHyperlinkButton.Text = UCase(StringTable2.GetString(858767876))
                ShortTextOption.Text = UCase(StringTable2.GetString(858768105))
            Case 2
                twitterText1 = StringTable2.GetString(858768083)
                twitterText2 = StringTable2.GetString(858768011)
                twitterText3 = StringTable2.GetString(858768708)
                keywordsText = StringTable2.GetString(858768699)
                GetShowMoreButton.Text = UCase(StringTable2.GetString(858768886))
                GetLanguage1Label.Text = StringTable2.GetString(858768847)
                GetHyperlinkButton.Text = UCase(StringTable2.GetString(858768857))
                ShortTextOption.Text = UCase(StringTable2.GetString(858768768))
            Case 3
                twitterText1 = StringTable2.GetString(858768494)
                twitterText2 = StringTable2.GetString(858768417)
                twitterText3 = StringTable2.GetString(858768616)
                keywordsText = StringTable2.GetString(858768606)
                GetShowMoreButton.Text = UCase(StringTable2.GetString(858768525))
                GetLanguage1Label.Text = StringTable2.GetString(858769263)
                GetHyperlinkButton.Text = UCase(StringTable2.GetString(858769273))
                ShortTextOption.Text = UCase(StringTable2.GetString(858769189))
            Case 4
                twitterText1 = StringTable2.GetString(858769175)
                twitterText2 = StringTable2.GetString(858769360)
                twitterText3 = StringTable2.GetString(858769293)
                keywordsText = StringTable2.GetString(858769022)
                GetShowMoreButton.Text = UCase(StringTable2.GetString(858768951))
                GetLanguage1Label.Text = StringTable2.GetString(858768914)
                GetHyperlinkButton.Text = UCase(StringTable2.GetString(858768924))
                ShortTextOption.Text = UCase(StringTable2.GetString(858767834))
            Case Else
                twitterText1 = StringTable2.GetString(858768159)
                twitterText2 = StringTable2.GetString(858768342)
                twitterText3 = StringTable2.GetString(858768268)
                keywordsText = StringTable2.GetString(858767984)
                GetShowMoreButton.Text = UCase(StringTable2.GetString(858767964))
                GetLanguage1Label.Text = StringTable2.GetString(858767924)
                GetHyperlinkButton.Text = UCase(StringTable2.GetString(858767876))
                ShortTextOption.Text = UCase(StringTable2.GetString(858768105))
        End Select

        GetMaxItemsLabel.Text = AppState.Messages(1377) + StringTable2.GetString(858769097)
        GetKeywordsGroup.Text = keywordsText
        GetLowerThresholdLabel.Text = AppState.Messages(288)
        GetTwitterLabel1.Text = twitterText1
        GetTwitterLabel2.Text = twitterText2
        GetTwitterGroup.Text = twitterText3
        ' The range is set before Value, so 3000 falls inside 500 to 5000. The spinner then moves
        ' in steps of 500.
        GetMaxItemsUpDown.Maximum = 5000
        GetMaxItemsUpDown.Minimum = 500
        GetMaxItemsUpDown.Increment = 500
        GetMaxItemsUpDown.Value = 3000
        ' Replaces the Messages(553) caption set for this group earlier.
        SettingsGroup.Text = StringTable2.GetString(858769116)

        ' ReadMode 999 rebuilds the path from StartupValues(20) plus a fixed suffix before it is
        ' displayed.
        If AppState.ReadMode = 999 Then
            AppState.ReferencePath = AppState.StartupValues(20) + StringTable2.GetString(858364798)
        End If
        ' Paths over 45 characters are shortened to the first 3 characters, a separator and the
        ' last Len minus 25 characters. For example, a 60-character path shows 3 characters, the
        ' separator and the last 35. The form fields _pendingText, _counter and _lastMessage are
        ' overwritten here.
        If Len(AppState.ReferencePath) > 45 Then
            _pendingText = Strings.Left(AppState.ReferencePath, 3)
            _counter = Len(AppState.ReferencePath) : _counter = _counter - 25
            _lastMessage = Strings.Right(AppState.ReferencePath, _counter)
            PathTextBox.Text = _pendingText + StringTable2.GetString(858275692) + _lastMessage
        Else
            PathTextBox.Text = AppState.ReferencePath
        End If

        Cursor.Current = Cursors.Default
        SourceValueLabel.Text = AppState.DictionaryName

        ' Str puts a leading space before non-negative numbers, so these captions begin with a
        ' space.
        NoteLabel.Text = Str(AppState.elr(1)) + StringTable2.GetString(858769070)
        ' elr(2) = 2 picks Messages(68) as the suffix, otherwise Messages(55). Below, elr(3) = 1
        ' replaces the whole caption with Messages(101).
        If AppState.elr(2) = 2 Then
            DetailLabel.Text = Str(AppState.elr(3)) + AppState.Messages(68)
        Else
            DetailLabel.Text = Str(AppState.elr(3)) + AppState.Messages(55)
        End If
        StatusLabel.Text = Str(AppState.elr(4))
        If AppState.elr(3) = 1 Then
            DetailLabel.Text = AppState.Messages(101)
        End If

        ' The short-text option can be chosen only when elr(3) is 1.
        If AppState.elr(3) = 1 Then ShortTextOption.Enabled = True Else ShortTextOption.Enabled = False

        ' elr(9) = 2 picks Messages(1284) for the count caption, and any other value picks
        ' Messages(1283).
        If AppState.elr(9) = 2 Then
            CountLabel.Text = AppState.Messages(1284)
        Else
            CountLabel.Text = AppState.Messages(1283)
        End If

        ' When elr(2) is not 2 and elr(3) is not 1, the Fifth option is forced and
        ' the info caption is replaced.
        If AppState.elr(2) <> 2 And AppState.elr(3) <> 1 Then
            ThirdOptionRadio.Checked = False
            FourthOptionRadio.Checked = False
            FifthOptionRadio.Checked = True
            InfoLabel.Text = AppState.Messages(1292)
        End If

        ' Twelfth checked rules out Thirteenth and Tenth. elr(5) = 2 records that choice in
        ' shared state.
        If TwelfthOptionRadio.Checked Then
            ThirteenthOptionRadio.Checked = False
            TenthOptionRadio.Enabled = False
            EleventhOptionRadio.Checked = True
            SeventhOptionRadio.Checked = True
            AppState.elr(5) = 2
        End If

        If AppState.CorpusKind = 10 Then
            EighthOptionRadio.Checked = True
        End If

        CancelButton.Focus()

        ' For 1, only key 2 is usable and elr(11) is set to 2. For 2 to 500, keys 0 and 1
        ' are enabled. Values of 0 or less, or over 500, match no case.
        Select Case AppState.elr(3)
            Case 1
                AppState.elr(11) = 2
                GetOptionKey0.Enabled = False
                GetOptionKey1.Enabled = False
                GetOptionKey2.Checked = True
            Case 2 To 500
                GetOptionKey0.Enabled = True
                GetOptionKey1.Enabled = True
                GetOptionKey1.Checked = True
        End Select

        ' This runs after the Select, so it also disables key 0 for values 2 to 49 that the Select
        ' had just enabled.
        If AppState.elr(3) < 50 Then
            GetOptionKey0.Enabled = False
        End If

        If AppState.elr(3) > 500 Then
            GetOptionKey1.Enabled = False
        End If

        ' Key 2 is enabled for every elr(3), including 1, where it is already checked.
        GetOptionKey2.Enabled = True
        If AppState.elr(3) > 500 Then
            GetOptionKey1.Enabled = False
        End If

        ' Limits by elr(1): above 5000 Fifth is checked, above 15000 Extra and Eleventh are
        ' disabled, and above 30000 Ninth is checked and then disabled.
        If AppState.elr(1) > 15000 Then
            ThirdOptionRadio.Enabled = False
            EleventhOptionRadio.Enabled = False
        End If

        ' Checking Fifth here clears any Third or Fourth choice made earlier. For example, elr(1)
        ' = 20000 disables Third and Eleventh and selects Fifth.
        If AppState.elr(1) > 5000 Then
            FifthOptionRadio.Checked = True
        End If

        If AppState.elr(1) > 30000 Then
            ' FromOle(192) gives red 192 with green and blue 0. The notice gets an extra table
            ' string appended to its caption.
            ExtraCaptionLabel.Visible = True : NinthOptionRadio.Checked = True
            NoticeLabel.ForeColor = ColorTranslator.FromOle(192)
            NoticeLabel.Text = NoticeLabel.Text + StringTable2.GetString(858495649)
        End If

        ' Ninth is checked before it is disabled, so it stays selected but cannot be changed.
        ' Eleventh is already disabled by the 15000 check, since any value over 30000 passes both.
        If AppState.elr(1) > 30000 Then
            EleventhOptionRadio.Enabled = False
            NinthOptionRadio.Enabled = False
        End If

        ' Not binds tighter than And, so the show-more handler runs only when categories are
        ' unedited and SelectionType is 1. It is called directly with Me as the sender, during
        ' load and before the theme is applied.
        If Not AppState.CategoriesEdited And AppState.SelectionType = 1 Then
            GetShowMoreButton.Visible = True : GetShowMoreButton.Enabled = True : Call ShowMoreButtonClick(Me, New System.EventArgs)
        End If

        ' The theme is applied last, so it sees the final control states. The transparent back
        ' color is set afterwards so the theme cannot override it.
        Call AppState.ApplyTheme(Me)
        ExtraCaptionLabel.BackColor = Color.Transparent

    End Sub
End Class
