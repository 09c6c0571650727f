' Pairs two text entries on this form in two steps. The first call stores an uppercased value in
' NewButton. The second stores a different value in DeleteButton2, and AppState.SelectionStep
' records which step comes next (below 1 for the first pick, 1 while waiting for the second). Once
' both are set, ProcessEntry runs a long fixed sequence of AppState.RunCommand and
' AppState.ExecuteSql calls built from StringTable2 fragments with the two values spliced in,
' reads two numeric codes into AppState and checks row counts at three points. A failed check
' shows a message, clears both values, resets the step to 0 and re-enables the controls disabled
' at entry; success passes the codes to btSelect_Click38, lays out the form again and calls
' LoadGraphData. AppState.ProbePath and ProbeLength act as shared scratch values for each
' statement and count, so each assignment must come before the call that reads it.
Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' e is passed ByRef but never reassigned here. Every comparison uses UCase(e), so two entries
    ''' that differ only in letter case count as the same value.
    ''' </summary>
    Private Sub ProcessEntry(ByRef e As String)

        ' The controls disabled here are re-enabled on each reset path and on the success path.
        ' The Exit Sub statements that come before the row checks return without re-enabling them.
        ClearButton.Enabled = False
        CategoryCombo.Enabled = False
        CloseButton.Enabled = False
        CloseButton.Enabled = False
        BrowseButton.Enabled = False

        ' Both labels get their prompt messages on every call, even when the call then returns
        ' early.
        TitleLabel.Text = AppState.Messages(656)
        StatusLabel.Text = AppState.Messages(658)

        ' Entering the first value again while no second value is set returns here, after the
        ' labels are updated, so the first selection stays as it was.
        If NewButton.Text = UCase(e) And UCase(DeleteButton2.Text) = String.Empty Then Exit Sub

        ' Chart panels are hidden and the pair display (both labels and both buttons) is shown for
        ' the rest of the method.
        GetSecondaryChart.Visible = False
        MultiChartPanel.Visible = False

        TitleLabel.Visible = True
        StatusLabel.Visible = True
        NewButton.Visible = True
        DeleteButton2.Visible = True

        '----------------------------------------------
        If AppState.SelectionStep < 1 Then
            '----------------------------------------------
            AppState.SelectionStep = 1
            ' First pick: e is stored uppercased in NewButton, and DeleteButton2 is cleared and
            ' given a highlight colour to mark it as the slot for the second value.
            ' DragHandleButton stays disabled until a pair completes.
            NewButton.Text = UCase(e)
            DeleteButton2.Text = String.Empty
            DeleteButton2.BackColor = ColorTranslator.FromOle(&H80FFFF)
            DragHandleButton.Enabled = False
        Else
            '----------------------------------------------
            AppState.SelectionStep = 2
            ' Picking the first value again drops SelectionStep back to 1, so the next call is
            ' still handled as the second pick.
            If UCase(e) = NewButton.Text Then
                AppState.SelectionStep = 1
            Else
                ' The second value goes into DeleteButton2. Refresh repaints it at once, before
                ' the long synchronous work below holds the UI thread.
                DeleteButton2.Text = UCase(e)
                DeleteButton2.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                DeleteButton2.Refresh()
                '----------------------------------------------
                If NewButton.Text = String.Empty And DeleteButton2.Text <> String.Empty Then
                    ' With no first value but a second one entered, both are cleared and the step
                    ' returns to 0, so the next call starts a new pair.
                    NewButton.Text = String.Empty
                    DeleteButton2.Text = String.Empty
                    AppState.SelectionStep = 0
                    Exit Sub
                End If
                '----------------------------------------------
                If NewButton.Text = DeleteButton2.Text Then
                    DeleteButton2.Text = String.Empty
                Else
                    DeleteButton2.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ' This batch of commands runs before any value is spliced in. Its first four
                    ' commands and its last one run again just before the final row count.
                    AppState.RunCommand(StringTable2.GetString(858434366))
                    AppState.RunCommand(StringTable2.GetString(858433243))
                    AppState.RunCommand(StringTable2.GetString(858433769))
                    AppState.RunCommand(StringTable2.GetString(858433188))
                    AppState.RunCommand(StringTable2.GetString(858433209))
                    AppState.RunCommand(StringTable2.GetString(858433171))
                    AppState.RunCommand(StringTable2.GetString(858433556))
                    AppState.RunCommand(StringTable2.GetString(858437989))

                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ' Both values must be non-empty before they are spliced into statements. If
                    ' either is empty, the method returns with the controls still disabled.
                    If NewButton.Text = String.Empty Or DeleteButton2.Text = String.Empty Then Exit Sub
                    '----------------------------------------------
                    Dim p_1 As String = Replace(NewButton.Text, "'", "''")
                    ' Each apostrophe is doubled in both values, so a'b becomes a''b, and the
                    ' values can sit inside single-quoted literals in the text passed to
                    ' ExecuteSql.
                    Dim p_2 As String = Replace(DeleteButton2.Text, "'", "''")
                    Dim pPhrase As String = AppState.ekz(3)
                    '----------------------------------------------
                    AppState.ProbePath = StringTable2.GetString(858438014) + p_1 + StringTable2.GetString(858392976)
                    ' Each value is wrapped between its own leading fragment and a shared trailing
                    ' fragment, and the two are executed separately, first value then second.
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858438143) + p_2 + StringTable2.GetString(858392976)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858437756)
                    Dim y As Integer = 0
                    ' QueryNumber fills y and z by reference. Both start at 0, which is what they
                    ' keep if the call does not assign them.
                    AppState.QueryNumber(AppState.ProbePath, y)
                    AppState.ProbePath = StringTable2.GetString(858437671)
                    Dim z As Integer = 0
                    AppState.QueryNumber(AppState.ProbePath, z)
                    ' Slot 1 of both AppState arrays gets the first value's code and slot 2 gets
                    ' the second's.
                    AppState.SelectedCodes(1) = y
                    AppState.SelectedCodes(2) = z
                    AppState.GroupCodes(1) = y
                    AppState.GroupCodes(2) = z
                    ' Str puts a leading space before a non-negative number, so y = 42 shows as
                    ' Messages(655) followed by " 42".
                    TitleLabel.Text = AppState.Messages(655) & Str(y)
                    StatusLabel.Text = AppState.Messages(657) & Str(z)
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    '------------------------
                    Dim bzz As String = p_1
                    ' bzz and bzy hold the escaped first and second values, and they are the names
                    ' used in every statement from here on.
                    Dim bzy As String = p_2
                    AppState.RunCommand(StringTable2.GetString(858434159))
                    AppState.RunCommand(StringTable2.GetString(858434451))
                    AppState.RunCommand(StringTable2.GetString(858434169))
                    AppState.RunCommand(StringTable2.GetString(858434461))
                    AppState.RunCommand(StringTable2.GetString(858433703))
                    AppState.RunCommand(StringTable2.GetString(858433724))
                    AppState.RunCommand(StringTable2.GetString(858433690))
                    '------------------------------------------------------
                    AppState.ProbePath = StringTable2.GetString(858437646) + bzz + StringTable2.GetString(858392976)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858437774) + bzy + StringTable2.GetString(858392976)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858438414)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858438187)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858439036)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858439167)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.RunCommand(StringTable2.GetString(858433724))
                    AppState.RunCommand(StringTable2.GetString(858439095))
                    AppState.RunCommand(StringTable2.GetString(858439053))
                    ' Exactly one pair of statements runs, chosen from AppState.ekz. The first
                    ' pair runs when ekz(1) differs from its fragment; otherwise ekz(2) chooses
                    ' between the other two pairs.
                    If AppState.ekz(1) <> StringTable2.GetString(858424813) Then
                        AppState.ProbePath = StringTable2.GetString(858439071)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858438795)
                        AppState.ExecuteSql(AppState.ProbePath)
                    Else
                        If AppState.ekz(2) = StringTable2.GetString(858392959) Then
                            AppState.ProbePath = StringTable2.GetString(858439487)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858439396)
                            AppState.ExecuteSql(AppState.ProbePath)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858435921)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858435597)
                            AppState.ExecuteSql(AppState.ProbePath)
                        End If
                    End If
                    '---------------------------------------------------------
                    AppState.ProbePath = StringTable2.GetString(858436447)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.RunCommand(StringTable2.GetString(858439053))
                    AppState.RunCommand(StringTable2.GetString(858433703))
                    AppState.RunCommand(StringTable2.GetString(858439095))
                    '------------------------------
                    AppState.ProbePath = StringTable2.GetString(858436573) + bzz + StringTable2.GetString(858392976)
                    ' an is a Short filled by QueryCount for the first value. It is then turned
                    ' into text with CStr and spliced into a second statement between fragments,
                    ' so a count of 3 is inserted as the text 3.
                    Dim an As Short = 0
                    AppState.QueryCount(AppState.ProbePath, an)
                    AppState.ProbePath = StringTable2.GetString(858436154) + bzz + StringTable2.GetString(858436106) + CStr(an) + StringTable2.GetString(858437099)
                    AppState.ExecuteSql(AppState.ProbePath)
                    '
                    AppState.ProbePath = StringTable2.GetString(858436573) + bzy + StringTable2.GetString(858392976)
                    ' an is set back to 0 before the second value is counted, so the first count
                    ' cannot carry over if the call leaves it unset. The second statement uses
                    ' different middle and closing fragments from the first.
                    an = 0
                    AppState.QueryCount(AppState.ProbePath, an)
                    AppState.ProbePath = StringTable2.GetString(858436154) + bzy + StringTable2.GetString(858437054) + CStr(an) + StringTable2.GetString(858436767)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858437426)
                    ' ProbeLength is zeroed before CountRows fills it. Fewer than two rows (0 or
                    ' 1) for the first value ends the pairing with a message that quotes
                    ' NewButton's text.
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    If AppState.ProbeLength < 2 Then
                        MsgBox(AppState.Messages(732) & StringTable2.GetString(858391109) & AppState.Messages(288) & StringTable2.GetString(858391109) & AppState.Messages(884) & StringTable2.GetString(858437401) & UCase(NewButton.Text) & StringTable2.GetString(858437401), MsgBoxStyle.Information, StringTable2.GetString(858396743))
                        ' Se non c'è
                        NewButton.Text = String.Empty
                        DeleteButton2.Text = String.Empty
                        ' Reset path: clearing both texts and setting SelectionStep to 0 makes the
                        ' next call a first pick. The controls disabled at entry are re-enabled
                        ' and the cursor restored before the method returns.
                        AppState.SelectionStep = 0
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        ClearButton.Enabled = True
                        CategoryCombo.Enabled = True
                        CloseButton.Enabled = True
                        BrowseButton.Enabled = True
                        Exit Sub
                    Else
                        ' The second value's check runs only if the first one passed. It uses the
                        ' same threshold of two rows, and its message quotes DeleteButton2's text
                        ' instead.
                        AppState.ProbePath = StringTable2.GetString(858437601)
                        AppState.ProbeLength = 0
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                        If AppState.ProbeLength < 2 Then
                            MsgBox(AppState.Messages(732) & StringTable2.GetString(858391109) & AppState.Messages(288) & StringTable2.GetString(858391109) & AppState.Messages(884) & StringTable2.GetString(858437401) & UCase(DeleteButton2.Text) & StringTable2.GetString(858437401), MsgBoxStyle.Information, StringTable2.GetString(858396743))
                            NewButton.Text = String.Empty
                            DeleteButton2.Text = String.Empty
                            AppState.SelectionStep = 0
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                            ClearButton.Enabled = True
                            CategoryCombo.Enabled = True
                            CloseButton.Enabled = True
                            BrowseButton.Enabled = True
                            Exit Sub
                        End If
                    End If
                    '-------------------------------------------------------
                    ' SE CE LA FA
                    '-------------------------------------------------------
                    AppState.ProbePath = StringTable2.GetString(858437580)
                    ' Reached only when both values returned at least two rows.
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858437187)
                    ' Two tables are loaded and both are passed to FillTable under the same target
                    ' name. That name is the same fragment used as a RunCommand argument in the
                    ' opening batch.
                    Dim Fonte_Tables_Label As DataTable = AppState.LoadTable(AppState.ProbePath)
                    Dim Num_Tables_Label As String = StringTable2.GetString(858433556)
                    AppState.FillTable(Fonte_Tables_Label, Num_Tables_Label)
                    AppState.ProbePath = StringTable2.GetString(858437175)
                    Dim Fonte_Tables_Features As DataTable = AppState.LoadTable(AppState.ProbePath)
                    AppState.FillTable(Fonte_Tables_Features, Num_Tables_Label)
                    '-------------------------------------------------------------------------
                    AppState.RunCommand(StringTable2.GetString(858433171))
                    AppState.RunCommand(StringTable2.GetString(858433209))
                    AppState.RunCommand(StringTable2.GetString(858434302))
                    AppState.RunCommand(StringTable2.GetString(858435051))
                    AppState.ProbePath = StringTable2.GetString(858437355)
                    AppState.ExecuteSql(AppState.ProbePath)
                    Dim Filtro_WHERE As String = Nothing
                    ' BuildTable gets a Nothing filter, and its result is read back through
                    ' AppState.TableName, so BuildTable must run before LoadTable.
                    AppState.BuildTable(AppState.TableName, Filtro_WHERE)
                    Dim Tabella As DataTable = AppState.LoadTable(AppState.TableName)
                    AppState.RunCommand(StringTable2.GetString(858435051))
                    Dim x As Integer = 0, c As Integer = 0
                    ' The column list starts with an opening fragment, and column 0 is never added
                    ' to it.
                    Dim Selezione_Colonna As String = StringTable2.GetString(858442021)
                    ' The loop appends columns 1 through Count - 2, each followed by a separator.
                    ' When it ends, x equals Count - 1, so the line after it adds the last column
                    ' with a closing fragment. With five columns (0 to 4) the loop adds 1, 2 and 3
                    ' and that line adds 4. With two columns the loop does not run and only column
                    ' 1 is added. At least two columns are needed for Columns(x) to exist.
                    For x = 1 To Tabella.Columns.Count - 2
                        Selezione_Colonna = Selezione_Colonna + StringTable2.GetString(858416124) + Tabella.Columns(x).ColumnName.ToString + StringTable2.GetString(858441995)
                    Next x
                    Selezione_Colonna = Selezione_Colonna + StringTable2.GetString(858416124) + Tabella.Columns(x).ColumnName.ToString + StringTable2.GetString(858392449)
                    Dim pQueries As String = StringTable2.GetString(858434302)
                    ' The finished list follows a prefix fragment and the pQueries name. FillTable
                    ' then writes Tabella under that same name, which also appears as a RunCommand
                    ' argument just before BuildTable.
                    AppState.ProbePath = StringTable2.GetString(858392466) + pQueries + Selezione_Colonna
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.FillTable(Tabella, pQueries)
                    AppState.RunCommand(StringTable2.GetString(858434417))
                    ' Each of these statements places the two values in alternating fixed
                    ' positions. This one and the next share their first four fragments but differ
                    ' in the third joining fragment and the closing one.
                    AppState.ProbePath = StringTable2.GetString(858442005) + bzz + StringTable2.GetString(858442237) + bzy _
                        + StringTable2.GetString(858442192) + bzz + StringTable2.GetString(858442207) + bzy _
                        + StringTable2.GetString(858442149) + bzz + StringTable2.GetString(858441965) + bzy _
                        + StringTable2.GetString(858441939) + bzz + StringTable2.GetString(858442207) + bzy _
                        + StringTable2.GetString(858441888) + bzz + StringTable2.GetString(858441859) + bzy _
                        + StringTable2.GetString(858442603)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.RunCommand(StringTable2.GetString(858434375))
                    AppState.ProbePath = StringTable2.GetString(858442005) + bzz + StringTable2.GetString(858442237) + bzy _
                        + StringTable2.GetString(858442192) + bzz + StringTable2.GetString(858442207) + bzy _
                        + StringTable2.GetString(858442562) + bzz + StringTable2.GetString(858441965) + bzy _
                        + StringTable2.GetString(858441939) + bzz + StringTable2.GetString(858442207) + bzy _
                        + StringTable2.GetString(858442709)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858442663)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.RunCommand(StringTable2.GetString(858434390))
                    AppState.RunCommand(StringTable2.GetString(858434341))
                    ' The last two pair statements differ in their third joining fragment and in
                    ' which value comes last: bzy here, bzz in the next one.
                    AppState.ProbePath = StringTable2.GetString(858442005) + bzz + StringTable2.GetString(858442237) + bzy _
                        + StringTable2.GetString(858442192) + bzz + StringTable2.GetString(858442207) + bzy _
                        + StringTable2.GetString(858442366) + bzz + StringTable2.GetString(858441965) + bzy _
                        + StringTable2.GetString(858442248) + bzy + StringTable2.GetString(858442464)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858442005) + bzz + StringTable2.GetString(858442237) + bzy _
                        + StringTable2.GetString(858442192) + bzz + StringTable2.GetString(858442207) + bzy _
                        + StringTable2.GetString(858442487) + bzz + StringTable2.GetString(858441965) + bzy _
                        + StringTable2.GetString(858442248) + bzz + StringTable2.GetString(858442464)
                    AppState.ExecuteSql(AppState.ProbePath)
                    '-------------------------------------------------------------------------
                    Dim Codici(150) As Integer
                    ' Codici has indices 0 to 150. Only 1 and 2 are set, to the same codes stored
                    ' in SelectedCodes, and every other element is still 0 when the array goes to
                    ' btSelect_Click38.
                    Codici(1) = y
                    Codici(2) = z
                    AppState.RunCommand(StringTable2.GetString(858434366))
                    AppState.RunCommand(StringTable2.GetString(858433243))
                    AppState.RunCommand(StringTable2.GetString(858433769))
                    AppState.RunCommand(StringTable2.GetString(858433188))
                    AppState.RunCommand(StringTable2.GetString(858437989))
                    AppState.ProbePath = StringTable2.GetString(858442375)
                    AppState.ProbeLength = 0
                    ' The final CountRows needs at least one row. With none, a message is shown
                    ' and the pairing is reset as in the earlier checks; here the If/Else ends the
                    ' method, so no Exit Sub is needed.
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    If AppState.ProbeLength < 1 Then
                        MsgBox(AppState.Messages(512) & StringTable2.GetString(858391109) & AppState.Messages(732) & StringTable2.GetString(858391109) & AppState.Messages(287), MsgBoxStyle.Information, StringTable2.GetString(858396743))
                        DeleteButton2.Text = String.Empty
                        AppState.RunCommand(StringTable2.GetString(858434417))
                        NewButton.Text = String.Empty
                        DeleteButton2.Text = String.Empty
                        AppState.SelectionStep = 0
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        ClearButton.Enabled = True
                        CategoryCombo.Enabled = True
                        CloseButton.Enabled = True
                        BrowseButton.Enabled = True
                    Else
                        AppState.ProbePath = StringTable2.GetString(858443118)
                        AppState.ExecuteSql(AppState.ProbePath)
                        ' btSelect_Click38 gets the codes between statement batches, so it runs
                        ' after the statement just before it and before the rest of the batch.
                        btSelect_Click38(Codici)
                        AppState.ProbePath = StringTable2.GetString(858443052)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858443033)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.RunCommand(StringTable2.GetString(858420865))
                        AppState.ProbePath = StringTable2.GetString(858442853)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858442839)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858442777)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.RunCommand(StringTable2.GetString(858442957))
                        AppState.ProbePath = StringTable2.GetString(858442972)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858443639)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.RunCommand(StringTable2.GetString(858442957))
                        AppState.ProbePath = StringTable2.GetString(858443762)
                        AppState.ExecuteSql(AppState.ProbePath)

                        ' The resize handler is called directly with Me and a new EventArgs, just
                        ' as if the form had been resized.
                        HandleFormResize(Me, New EventArgs)

                        DragHandleButton.Enabled = True
                        ' SelectionStep goes back to 0 so the next entry starts a new pair.
                        ' DragHandleButton, disabled at the first pick, is enabled again.
                        AppState.SelectionStep = 0
                        System.Windows.Forms.Cursor.Current = Cursors.Default

                        DragHandleButton.Enabled = True
                        ClearButton.Enabled = True
                        CategoryCombo.Enabled = True
                        CloseButton.Enabled = True
                        BrowseButton.Enabled = True
                        NewButton.Visible = True
                        DeleteButton2.Visible = True
                        GetSecondaryChart.Visible = False
                        LogoPicture.Visible = False
                        MoveUpButton.Enabled = True
                        CloseButton.Enabled = True
                        ' LoadGraphData runs last, once the codes, selections and control states
                        ' are all in place.
                        LoadGraphData()
                    End If
                End If
            End If
        End If
    End Sub

End Class
