' Click handlers for eight picture boxes that start analyses, exports or table views, each after
' checking shared settings in AppState. Most handlers first reset AppState.ProbeLength, let
' LibAssegnaDimensioni fill it from a table named in StringTable2, and reject counts outside a
' handler-specific range. The limit is at most 100 everywhere; the minimum is 20, 10, 3 or none. A
' handler that passes then sets AppState.CFG_UCE to pick a mode and calls ExportReport or
' ExportData, or shows a new GalleFen.ExportForm modally. The last two handlers instead load a
' DataTable through AppState.DataColumn and display or export it. The dataset handler also has a
' confirmed path that fills large local buffers, hands them to
' ChartConfigurator.ExportMatrixReport and then shrinks them.
Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs ExportReport in mode 3 when the count is between 20 and 100, unless LangUsed is 3 with
    ''' a nonzero VGDSource.
    ''' </summary>
    Private Sub RunPrimaryAnalysis(ByVal e As Object, ByVal s As System.EventArgs) Handles firstPictureBox2.Click
        Dim Param As String
        If AppState.LangUsed = 3 And AppState.VGDSource <> 0 Then
            MsgBox(StringTable2.Frase(CType(858759737, Integer)))
            Exit Sub
        Else
            Param = StringTable2.Frase(CType(858405609, Integer))
            If AppState.StringaIsNumber(Param) = True Then
                ' ProbeLength is zeroed before LibAssegnaDimensioni so that a count left over from
                ' an earlier click cannot pass the range checks if the call does not set it.
                AppState.ProbePath = StringTable2.Frase(CType(858762268, Integer))
                AppState.ProbeLength = 0
                AppState.LibAssegnaDimensioni(AppState.ProbePath, AppState.ProbeLength)
            Else
                ' With no item table the count is zero, so the minimum check below always
                ' rejects it.
                AppState.ProbeLength = 0
            End If
            ' Range check: a count of 19 is refused, 20 and 100 are accepted, and 101 is refused
            ' by the next test.
            If AppState.ProbeLength < 20 Then
                MsgBox(StringTable2.Frase(CType(858759921, Integer)))
                Exit Sub
            End If
            If AppState.ProbeLength > 100 Then
                MsgBox(StringTable2.Frase(CType(858759877, Integer)))
                Exit Sub
            End If
            ' The mode for ExportReport travels through the shared CFG_UCE value, which is set
            ' before the call and not reset afterwards.
            AppState.CFG_UCE = 3
            ' The wait cursor is set just before the long export; WinForms restores the normal
            ' cursor once messages are processed again.
            Cursor.Current = Cursors.WaitCursor
            ExportReport()
        End If
    End Sub

    ''' <summary>
    ''' Has two paths. For ActiveModule 6 with LangUsed 3 it asks for confirmation and builds the
    ''' matrix report in local buffers. For any other case it applies the profile check and the
    ''' 20-to-100 range, then runs ExportReport in mode 2.
    ''' </summary>
    Private Sub RunDatasetAnalysis(ByVal e As Object, ByVal s As System.EventArgs) Handles secondPictureBox2.Click
        Dim Var_Calcolo() As Integer, WRK_Conta_Coppie As Integer
        Dim WRK_Conta_Forme As Integer, WRK_Num_Coppie As Integer
        Dim WRK_Contesti() As String
        Dim WRK_Freq_Contesti() As Single
        Dim WRK_Num_Dialoghi() As Single
        Dim WRK_TotalePassaggi() As String
        Dim WRK_Posizione() As Integer
        Dim AS_Coppie(,) As Double
        Dim AS_ValoreSignificativitaAssoluta(,) As Integer
        Dim AS_Coppie_Forma(,,) As Integer
        Dim AS_LDP_NumeroFrequenzaForma() As Integer
        Dim ForzaNumEstrazDaSol As Short
        Dim Prosegui As Boolean
        Dim Param As String
        If AppState.LangUsed = 3 And AppState.VGDSource <> 0 Then
            MsgBox(StringTable2.Frase(CType(858759737, Integer)))
            Exit Sub
        End If

        If AppState.ActiveModule = 6 And AppState.LangUsed = 3 Then
            ' The question defaults to No, so pressing Enter or answering No leaves before any
            ' buffer is allocated.
            ForzaNumEstrazDaSol = (MsgBox(AppState.Messages(1612) +
                                          StringTable2.Frase(CType(858391109, Integer)) +
                                          AppState.Messages(1613) +
                                          StringTable2.Frase(CType(858391109, Integer)) +
                                          AppState.Messages(1614) +
                                          StringTable2.Frase(CType(858402043, Integer)) +
                                          AppState.Messages(1615),
                                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2))
            If ForzaNumEstrazDaSol = MsgBoxResult.No Then
                Exit Sub
            End If
            'Inizializzazioni
            ReDim WRK_Contesti(100000)
            ' ReDim to 100000 gives slots 0 to 100000, so the 100000 items allowed by the check
            ' further down fit in slots 1 to 100000.
            ReDim WRK_Num_Dialoghi(100000)
            ReDim WRK_Freq_Contesti(100000)
            ReDim Var_Calcolo(50)
            ReDim WRK_TotalePassaggi(50)
            ReDim WRK_Posizione(50)
            ReDim AS_Coppie(50, 50)
            ReDim AS_ValoreSignificativitaAssoluta(50, 50)
            ReDim AS_Coppie_Forma(50, 50, 50)
            ReDim AS_LDP_NumeroFrequenzaForma(50)
            ' ReDim already sets numbers to zero and strings to Nothing. This loop turns string
            ' slots 1 to 100000 into empty strings, and slot 0 stays Nothing.
            For _currentIndex = 1 To 100000
                WRK_Num_Dialoghi(_currentIndex) = 0
                WRK_Freq_Contesti(_currentIndex) = 0
                WRK_Contesti(_currentIndex) = String.Empty
            Next _currentIndex
            ' The inner loop clears AS_Coppie only for indices 1 to 50 in both dimensions. The
            ' other two-dimensional and three-dimensional buffers keep the zeros from ReDim.
            For _currentIndex = 1 To 50
                WRK_TotalePassaggi(_currentIndex) = String.Empty
                Var_Calcolo(_currentIndex) = 0
                For WRK_Conta_Coppie = 1 To 50
                    AS_Coppie(_currentIndex, WRK_Conta_Coppie) = 0.0
                Next
            Next _currentIndex
            Prosegui = False
            AppState.ProbePath = StringTable2.Frase(CType(858496420, Integer))
            AppState.ProbeLength = 0
            ' The row count is checked against the buffer size before anything is written. A count
            ' of 100001 would overrun slots 1 to 100000, so it is refused.
            AppState.LibAssegnaDimensioni(AppState.ProbePath, AppState.ProbeLength)
            If AppState.ProbeLength > 100000 Then
                MsgBox(StringTable2.Frase(CType(858764695, Integer)))
                Exit Sub
            End If
            AppState.ProbePath = StringTable2.Frase(CType(858764368, Integer))
            ' GSM_NumAssociazioni is reset before LibAssociaTabelle for the same reason as
            ' ProbeLength. It is then passed on to the report as the association count.
            AppState.GSM_NumAssociazioni = 0
            AppState.LibAssociaTabelle(AppState.ProbePath, AppState.GSM_NumAssociazioni)
            ' The report receives the buffers together with Prosegui, which is False, and
            ' WRK_Conta_Forme and WRK_Num_Coppie, which have never been assigned and are still 0.
            ChartConfigurator.ExportMatrixReport(Prosegui, WRK_TotalePassaggi, WRK_Contesti, WRK_Num_Dialoghi, WRK_Freq_Contesti, AppState.GSM_NumAssociazioni, WRK_Conta_Forme, AS_Coppie, WRK_Num_Coppie, AS_ValoreSignificativitaAssoluta, AS_LDP_NumeroFrequenzaForma, AS_Coppie_Forma)
            ' Resizing each buffer to a single element lets the 100001-slot arrays be collected
            ' once the report has returned.
            ReDim WRK_Contesti(0)
            ReDim WRK_Num_Dialoghi(0)
            ReDim WRK_Freq_Contesti(0)
            ReDim Var_Calcolo(0)
            ReDim WRK_Posizione(0)
            ReDim AS_Coppie(0, 0)
            ReDim AS_ValoreSignificativitaAssoluta(0, 0)
            ReDim AS_Coppie_Forma(0, 0, 0)
            ReDim AS_LDP_NumeroFrequenzaForma(0)
        Else
            ' The nested tests let ProfileMode 8, 4, 0 or any negative value through. For example,
            ' ProfileMode 2 or 6 is refused with a message.
            If AppState.ProfileMode <> 8 Then
                If AppState.ProfileMode > 0 Then
                    If AppState.ProfileMode <> 4 Then
                        MsgBox(StringTable2.Frase(CType(858764311, Integer)))
                        Exit Sub
                    End If
                End If
            End If

            Param = StringTable2.Frase(CType(858405609, Integer))
            If AppState.StringaIsNumber(Param) = True Then
                AppState.ProbePath = StringTable2.Frase(CType(858762268, Integer))
                AppState.ProbeLength = 0
                AppState.LibAssegnaDimensioni(AppState.ProbePath, AppState.ProbeLength)
            Else
                AppState.ProbeLength = 0
            End If
            If AppState.ProbeLength < 20 Then
                MsgBox(StringTable2.Frase(CType(858759921, Integer)))
                Exit Sub
            End If
            If AppState.ProbeLength > 100 Then
                MsgBox(StringTable2.Frase(CType(858759877, Integer)))
                Exit Sub
            End If
            ' Mode 2 distinguishes this export from the primary handler (3) and the secondary
            ' handler (4).
            AppState.CFG_UCE = 2
            Cursor.Current = Cursors.WaitCursor
            ExportReport()
        End If
    End Sub

    ''' <summary>
    ''' Same checks and range as the primary handler, but ExportReport runs in mode 4.
    ''' </summary>
    Private Sub RunSecondaryAnalysis(ByVal e As Object, ByVal s As System.EventArgs) Handles thirdPictureBox2.Click
        Dim Param As String
        If AppState.LangUsed = 3 And AppState.VGDSource <> 0 Then
            MsgBox(StringTable2.Frase(CType(858759737, Integer)))
            Exit Sub
        Else
            Param = StringTable2.Frase(CType(858405609, Integer))
            If AppState.StringaIsNumber(Param) = True Then
                AppState.ProbePath = StringTable2.Frase(CType(858762268, Integer))
                AppState.ProbeLength = 0
                AppState.LibAssegnaDimensioni(AppState.ProbePath, AppState.ProbeLength)
            Else
                AppState.ProbeLength = 0
            End If
            If AppState.ProbeLength < 20 Then
                MsgBox(StringTable2.Frase(CType(858759921, Integer)))
                Exit Sub
            End If
            If AppState.ProbeLength > 100 Then
                MsgBox(StringTable2.Frase(CType(858759877, Integer)))
                Exit Sub
            End If
            AppState.CFG_UCE = 4
            Cursor.Current = Cursors.WaitCursor
            ExportReport()
        End If
    End Sub

    ''' <summary>
    ''' Needs between 10 and 100 items and has no language check. ProfileMode then selects the
    ''' route: 0 runs ExportData in mode 3, 1 opens the form in mode 1, and any other value opens it
    ''' in mode 4.
    ''' </summary>
    Private Sub OpenDendrogramTab(ByVal e As Object, ByVal s As System.EventArgs) Handles fourthPictureBox2.Click

        'Clusters' Analysis
        Dim Param As String
        Param = StringTable2.Frase(CType(858405609, Integer))
        If AppState.StringaIsNumber(Param) = True Then
            AppState.ProbePath = StringTable2.Frase(CType(858762268, Integer))
            AppState.ProbeLength = 0
            AppState.LibAssegnaDimensioni(AppState.ProbePath, AppState.ProbeLength)
        Else
            AppState.ProbeLength = 0
        End If
        ' The minimum here is 10, with its own message, instead of the 20 used by the three
        ' analysis handlers.
        If AppState.ProbeLength < 10 Then
            MsgBox(StringTable2.Frase(CType(858764494, Integer)))
            Exit Sub
        End If
        If AppState.ProbeLength > 100 Then
            MsgBox(StringTable2.Frase(CType(858759877, Integer)))
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        If AppState.ProfileMode = 0 Then
            AppState.CFG_UCE = 3
            ' CFG_UCE stays at 3 after ExportData returns; only the dialog branches reset it.
            ExportData(Me, New System.EventArgs)
        Else
            If AppState.ProfileMode = 1 Then
                Dim Infe As GalleFen.ExportForm
                AppState.CFG_UCE = 1
                Infe = New GalleFen.ExportForm
                ' ShowDialog blocks until the new form closes, so CFG_UCE holds 1 for the whole
                ' life of that form and is reset to 0 afterwards.
                Infe.ShowDialog()
                AppState.CFG_UCE = 0
            Else
                AppState.CFG_UCE = 4
                Dim Segmenti As GalleFen.ExportForm
                Segmenti = New GalleFen.ExportForm
                ' Same modal pattern as above, but the form runs with CFG_UCE at 4.
                Segmenti.ShowDialog()
                AppState.CFG_UCE = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs ExportReport in mode 1. The profile restriction is skipped entirely when LangUsed is 5.
    ''' </summary>
    Private Sub RunQuickAnalysis(ByVal e As Object, ByVal s As System.EventArgs) Handles fifthPictureBox2.Click
        Dim Param As String
        If AppState.LangUsed <> 5 Then
            ' Outside LangUsed 5, only ProfileMode 4, 0 or a negative value passes. For example,
            ' LangUsed 2 with ProfileMode 1 is refused, while LangUsed 5 with ProfileMode 1
            ' continues.
            If AppState.ProfileMode > 0 Then
                If AppState.ProfileMode <> 4 Then
                    MsgBox(StringTable2.Frase(CType(858764311, Integer)))
                    Exit Sub
                End If
            End If
        End If
        Param = StringTable2.Frase(CType(858405609, Integer))
        If AppState.StringaIsNumber(Param) = True Then
            AppState.ProbePath = StringTable2.Frase(CType(858762268, Integer))
            AppState.ProbeLength = 0
            AppState.LibAssegnaDimensioni(AppState.ProbePath, AppState.ProbeLength)
        Else
            AppState.ProbeLength = 0
        End If
        ' For LangUsed 3 there is no lower bound, so a count of 0 with no item table still
        ' reaches ExportReport. The upper bound of 100 applies to every language.
        If AppState.LangUsed <> 3 Then
            If AppState.ProbeLength < 10 Then
                MsgBox(StringTable2.Frase(CType(858764494, Integer)))
                Exit Sub
            End If
        End If

        If AppState.ProbeLength > 100 Then
            MsgBox(StringTable2.Frase(CType(858759877, Integer)))
            Exit Sub
        End If
        AppState.CFG_UCE = 1
        Cursor.Current = Cursors.WaitCursor
        ExportReport()
    End Sub

    ''' <summary>
    ''' Same routing by ProfileMode as OpenDendrogramTab. The difference is that the probe-word flag
    ''' and Word2tag(7) are set while the chosen export runs.
    ''' </summary>
    Private Sub OpenDendrogramWithFlag(ByVal e As Object, ByVal s As System.EventArgs) Handles sixthPictureBox.Click
        Dim Infe As GalleFen.ExportForm
        Dim Abilita As Boolean = True
        Dim Param As String
        ' LangUsed 4 is always refused here. LangUsed 3 is refused unless the table of the second
        ' string-table entry does not exist.
        If AppState.LangUsed = 3 Or AppState.LangUsed = 4 Then Abilita = False
        Param = StringTable2.Frase(CType(858428896, Integer))
        If AppState.StringaIsNumber(Param) = False And AppState.LangUsed = 3 Then Abilita = True
        ' A worked case: LangUsed 3 with a nonnumeric second entry passes, LangUsed 4 never
        ' passes, and every other language passes.
        If Abilita = False Then
            MsgBox(StringTable2.Frase(CType(858764450, Integer)))
            Exit Sub
        End If
        Param = StringTable2.Frase(CType(858405609, Integer))
        If AppState.StringaIsNumber(Param) = True Then
            AppState.ProbePath = StringTable2.Frase(CType(858762268, Integer))
            AppState.ProbeLength = 0
            AppState.LibAssegnaDimensioni(AppState.ProbePath, AppState.ProbeLength)
        Else
            AppState.ProbeLength = 0
        End If
        If AppState.ProbeLength < 10 Then
            MsgBox(StringTable2.Frase(CType(858764494, Integer)))
            Exit Sub
        End If
        If AppState.ProbeLength > 100 Then
            MsgBox(StringTable2.Frase(CType(858759877, Integer)))
            Exit Sub
        End If
        ' Both values are set before the export branch so that ExportData or the dialog can see
        ' them. They are undone once the branch returns.
        AppState.ProbeWordsActive = True
        AppState.Word2tag(7) = StringTable2.Frase(CType(858391784, Integer))
        If AppState.ProfileMode = 0 Then
            AppState.CFG_UCE = 3
            ExportData(Me, New System.EventArgs)
        Else
            If AppState.ProfileMode = 1 Then
                AppState.CFG_UCE = 1
                Infe = New GalleFen.ExportForm
                Infe.ShowDialog()
                AppState.CFG_UCE = 0
            Else
                AppState.CFG_UCE = 4
                Dim Segmenti As GalleFen.ExportForm
                Segmenti = New GalleFen.ExportForm
                Segmenti.ShowDialog()
                AppState.CFG_UCE = 0
            End If
        End If
        ' Clearing Word2tag(7) and the flag keeps later exports from other handlers from seeing
        ' this handler's entries.
        AppState.Word2tag(7) = String.Empty
        AppState.ProbeWordsActive = False
    End Sub

    ''' <summary>
    ''' Opens a DataTable screen when between 3 and 100 items exist, which is the lowest minimum in
    ''' this class. The source table is chosen from the column check and LangUsed.
    ''' </summary>
    Private Sub ShowReportTable(ByVal e As Object, ByVal s As System.EventArgs) Handles seventhPictureBox.Click
        Dim NomeArchivio As String = StringTable2.Frase(CType(858429882, Integer)), wrkColLeft As String, wrkColRight As String
        Dim Tabella As DataTable
        Dim Param As String
        ' An existing archive table blocks LangUsed 3 only. Other languages go on to the count
        ' check.
        If AppState.StringaIsNumber(NomeArchivio) = True Then
            If AppState.LangUsed = 3 Then
                MsgBox(StringTable2.Frase(CType(858759737, Integer)))
                Exit Sub
            End If
        End If
        Param = StringTable2.Frase(CType(858405609, Integer))
        If AppState.StringaIsNumber(Param) = True Then
            AppState.ProbePath = StringTable2.Frase(CType(858762268, Integer))
            AppState.ProbeLength = 0
            AppState.LibAssegnaDimensioni(AppState.ProbePath, AppState.ProbeLength)
        Else
            AppState.ProbeLength = 0
        End If
        ' The minimum of 3 is lower than the 10 or 20 used by the export handlers, because this
        ' handler only displays the table.
        If AppState.ProbeLength < 3 Then
            MsgBox(StringTable2.Frase(CType(858765121, Integer)))
            Exit Sub
        End If
        If AppState.ProbeLength > 100 Then
            MsgBox(StringTable2.Frase(CType(858759877, Integer)))
            Exit Sub
        End If
        wrkColLeft = StringTable2.Frase(CType(858456542, Integer))
        wrkColRight = StringTable2.Frase(CType(858405609, Integer))
        ' Three sources are possible. The single-column case applies to every language but 1.
        ' Otherwise LangUsed 4 gets its own table, and every other language falls back to the
        ' default one.
        If AppState.StringaInSolaColonna(wrkColRight, wrkColLeft) = True And AppState.LangUsed <> 1 Then
            AppState.ProbePath = StringTable2.Frase(CType(858765140, Integer))
        Else
            If AppState.LangUsed = 4 Then
                AppState.ProbePath = StringTable2.Frase(CType(858765286, Integer))
            Else
                AppState.ProbePath = StringTable2.Frase(CType(858764866, Integer))
            End If
        End If
        ' The chosen path is resolved to a DataTable, which is handed with a title entry to
        ' ASW_ApriSchermData.
        Tabella = AppState.DataColumn(AppState.ProbePath)
        Param = StringTable2.Frase(CType(858468190, Integer))
        AppState.ASW_ApriSchermData(Tabella, Param)
    End Sub

    ''' <summary>
    ''' Same checks as ShowReportTable, but with a minimum of 10 and no LangUsed 4 source. The table
    ''' is written out with ExportTableToPage under a wait cursor instead of being shown.
    ''' </summary>
    Private Sub ShowReportTableWaiting(ByVal e As Object, ByVal s As System.EventArgs) Handles eighthPictureBox.Click
        Dim NomeArchivio As String = StringTable2.Frase(CType(858429882, Integer)), wrkColLeft As String, wrkColRight As String
        Dim Tabella As DataTable
        Dim Param As String
        If AppState.StringaIsNumber(NomeArchivio) = True Then
            If AppState.LangUsed = 3 Then
                MsgBox(StringTable2.Frase(CType(858759737, Integer)))
                Exit Sub
            End If
        End If

        Param = StringTable2.Frase(CType(858405609, Integer))
        If AppState.StringaIsNumber(Param) = True Then
            AppState.ProbePath = StringTable2.Frase(CType(858762268, Integer))
            AppState.ProbeLength = 0
            AppState.LibAssegnaDimensioni(AppState.ProbePath, AppState.ProbeLength)
        Else
            AppState.ProbeLength = 0
        End If

        If AppState.ProbeLength < 10 Then
            MsgBox(StringTable2.Frase(CType(858764494, Integer)))
            Exit Sub
        End If

        If AppState.ProbeLength > 100 Then
            MsgBox(StringTable2.Frase(CType(858759877, Integer)))
            Exit Sub
        End If
        wrkColLeft = StringTable2.Frase(CType(858456542, Integer))
        wrkColRight = StringTable2.Frase(CType(858405609, Integer))
        ' With LangUsed 1 the single-column source is never used, even when the column check
        ' succeeds.
        If AppState.StringaInSolaColonna(wrkColRight, wrkColLeft) = True And AppState.LangUsed <> 1 Then
            AppState.ProbePath = StringTable2.Frase(CType(858765140, Integer))
        Else
            AppState.ProbePath = StringTable2.Frase(CType(858764866, Integer))
        End If
        Tabella = AppState.DataColumn(AppState.ProbePath)
        Param = StringTable2.Frase(CType(858468190, Integer))
        ' The wait cursor is set only after the table has loaded, just before the page export.
        Cursor.Current = Cursors.WaitCursor
        AppState.ExportTableToPage(Tabella, Param)
    End Sub

End Class
