' Styles a ProEssentials chart and rebuilds frequency and pivot tables through AppState.
' ConfigureSeriesColors takes a late-bound chart object, fills a 16-slot custom palette, sets the
' legend, axes and layout, then reinitializes the chart so the graph area can place a label.
' ExportQueryResults shows OptionsDialog2 modally, optionally fills Codes from a query, and, when
' ReadMode is 27 and KeyValue is 1, copies DE_FREQUENCY rows and pivots query rows into columns
' named by theme rows, saving both through SaveTable. AppState.ProbePath is the shared text handed
' to ExecuteSql, ExecQuery and QueryCount, so each assignment must come before its call.
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameter is typed Object, so every member access is resolved at run time and a wrong
    ''' object fails only when that line runs.
    ''' </summary>
    Private Sub ConfigureSeriesColors(ByRef e As Object)

        e.PeLayout.SetCustomColor(0) = Color.FromArgb(255, 255, 0, 0) 'Rosso
        e.PeLayout.SetCustomColor(1) = Color.FromArgb(255, 0, 255, 0) 'Verde
        e.PeLayout.SetCustomColor(2) = Color.FromArgb(255, 255, 255, 0) 'Giallo
        e.PeLayout.SetCustomColor(3) = Color.FromArgb(255, 0, 0, 255) 'Blue
        e.PeLayout.SetCustomColor(4) = Color.FromArgb(255, 255, 0, 255) 'Fucsia
        e.PeLayout.SetCustomColor(5) = Color.FromArgb(255, 0, 255, 255) ' Ciano
        e.PeLayout.SetCustomColor(6) = Color.FromArgb(255, 192, 192, 192)

        ' Slots 7 to 15 hold darker or muted tones; for example, slot 7 is red at 148 instead of
        ' the 255 used in slot 0.
        e.PeLayout.SetCustomColor(7) = Color.FromArgb(255, 148, 0, 0)
        e.PeLayout.SetCustomColor(8) = Color.FromArgb(255, 0, 148, 0)
        e.PeLayout.SetCustomColor(9) = Color.FromArgb(255, 148, 148, 0)
        e.PeLayout.SetCustomColor(10) = Color.FromArgb(255, 0, 148, 148)
        e.PeLayout.SetCustomColor(11) = Color.FromArgb(255, 0, 122, 122)
        e.PeLayout.SetCustomColor(12) = Color.FromArgb(255, 0, 100, 0)
        e.PeLayout.SetCustomColor(13) = Color.FromArgb(255, 139, 0, 139)
        e.PeLayout.SetCustomColor(14) = Color.FromArgb(255, 75, 0, 130)
        e.PeLayout.SetCustomColor(15) = Color.FromArgb(255, 255, 215, 0)


        e.Legend.Style = Gigasoft.ProEssentials.Enums.LegendStyle.OneLine
        e.Legend.Location = Gigasoft.ProEssentials.Enums.LegendLocation.Top

        e.Appearance.DefaultX = 50
        e.Labels.YAxis = "0"
        e.Labels.XAxis = "0"
        e.PeLayout.LayoutType = Gigasoft.ProEssentials.Enums.QuickStyle.MediumInset
        e.Grid.LineControl = Gigasoft.ProEssentials.Enums.GridLineControl.None

        ' Prompt tracking is switched off on the form's GraphControl field, not on e.
        GraphControl.PeUserInterface.Cursor.PromptTracking = False
        e.Grid.XAxisVisible = False
        ' Reinitialize runs before GetGraphArea so the area is measured after the settings above
        ' are applied.
        e.Graph.Reinitialize()
        Dim xym_rect As Rectangle = e.Graph.GetGraphArea
        ' The rectangle edges are narrowed to Short, so a coordinate above 32767 would overflow on
        ' conversion.
        Dim L, T, R, B As Short
        T = xym_rect.Top
        L = xym_rect.Left
        R = xym_rect.Right
        B = xym_rect.Bottom
        ' The label sits 150 pixels left of the graph area's right edge and 25 below its top; a
        ' right edge of 800 and a top of 40 give (650, 65).
        e.Label.ScreenLocation.X = R - 150
        e.Label.ScreenLocation.Y = T + 25
    End Sub


    Private Sub ExportQueryResults(ByRef e As Object, ByRef A_map As Object)
        AppState.OpenDatabase(_filePaths(1))
        AppState.ProbePath = ""
        AppState.ExecuteSql(AppState.ProbePath)
        Dim codePrev As Short
        Dim optDlg As New OptionsDialog2()
        ' ShowDialog is modal, so the rest of the method runs only after the dialog closes.
        optDlg.ShowDialog()
        optDlg.Dispose()
        Dim idValue As String
        Dim code, index As Short
        Dim dtCodes As System.Data.DataTable
        Dim con_spaz, As2, As1 As String
        Dim gl, dThemes, dData, dPivot, dT As System.Data.DataTable
        Dim lastCol As Integer
        Dim dR, dR2 As System.Data.DataRow
        Dim c, j As Integer

        ' This block runs only while LegendGroup is visible, and it hides e and disables A_map
        ' before querying.
        If (LegendGroup.Visible = True) Then
            e.Visible = False
            A_map.Enabled = False

            index = 0
            ' index is 1 when the database at _filePaths(1) exists; codes then come from
            ' QueryCount, otherwise from the raw column text.
            If AppState.DatabaseExists(_filePaths(1)) Then
                index = 1
            End If

            AppState.ProbePath = "" & Trim(Str(AppState.CurrentIndex)) & "" & Trim(Str(AppState.CurrentIndex)) & ""
            dtCodes = AppState.ExecQuery(AppState.ProbePath)
            ' Codes is filled 1-based: dtCodes row r goes to Codes(r+1), so three rows fill
            ' Codes(1) to Codes(3) and Codes must have room for Limit+1 entries.
            Limit = dtCodes.Rows.Count
            For _rowIndex = 1 To Limit
                ' A blank third column gives an empty entry; otherwise Val takes the leading
                ' number, " 12 " giving 12, and CShort throws outside Short range.
                If Not (Len(Trim(Convert.ToString(dtCodes.Rows(_rowIndex - 1)(2)))) = 0) Then
                    code = CShort(Val(dtCodes.Rows(_rowIndex - 1)(2)))
                    codePrev = code
                    If index = 1 Then
                        AppState.ProbePath = "" & code & ""
                        AppState.ProbeLength = 0
                        ' ProbeLength is reset to 0 before the call and read back after it, so a
                        ' stale count does not carry over.
                        AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)
                        idValue = CStr(AppState.ProbeLength)
                        Codes(_rowIndex) = idValue
                    Else
                        ' The trimmed text gets a leading "0", so "7" becomes "07".
                        Codes(_rowIndex) = "0" & Trim(Convert.ToString(dtCodes.Rows(_rowIndex - 1)(2)))
                    End If
                Else
                    Codes(_rowIndex) = ""
                End If
            Next
        End If

        If (AppState.ReadMode = 27) And (AppState.KeyValue = 1) Then

            AppState.OpenDatabase("")
            If AppState.CurrentIndex < 10 Then
                con_spaz = "" & Format(Trim(Str(AppState.CurrentIndex)))
            Else
                con_spaz = Format(Trim(Str(AppState.CurrentIndex)))
            End If

            AppState.ProbePath = ""
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = "SELECT * FROM DE_FREQUENCY"

            gl = AppState.ExecQuery(AppState.ProbePath)

            dT = New System.Data.DataTable


            dT.Columns.Add("IdTheme")
            dT.Columns.Add("Theme")
            dT.Columns.Add("Frequency")
            dT.Columns.Add("Percentage")
            dT.Columns.Add("Value")
            ' Columns 0, 1 and 2 of each DE_FREQUENCY row go to IdTheme, Theme and Percentage,
            ' while Frequency and Value get the same con_spaz-based text in every row.
            For _rowIndex = 0 To gl.Rows.Count - 1
                dR = dT.NewRow()
                dR("IdTheme") = gl.Rows(_rowIndex).Item(0)
                dR("Theme") = gl.Rows(_rowIndex).Item(1)
                dR("Frequency") = "0" & con_spaz
                dR("Percentage") = gl.Rows(_rowIndex).Item(2)
                dR("Value") = "0" & con_spaz
                dT.Rows.Add(dR)

            Next

            As1 = ""
            AppState.SaveTable(dT, As1)

            AppState.ProbePath = ""
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.OpenDatabase("")
            AppState.ProbePath = ""
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.OpenDatabase("")

            AppState.ProbePath = ""
            dThemes = AppState.ExecQuery(AppState.ProbePath)
            dPivot = New System.Data.DataTable
            dPivot.Columns.Add("Id")
            ' Each theme row adds one column named from its column 1; a repeated name makes
            ' Columns.Add throw a DuplicateNameException.
            For _rowIndex = 0 To dThemes.Rows.Count - 1
                dPivot.Columns.Add(dThemes.Rows(_rowIndex)(1))
            Next

            AppState.ProbePath = ""
            dData = AppState.ExecQuery(AppState.ProbePath)
            ' Data column c maps to theme row c-1; data row (5, a, b) with themes T1 and T2 gives
            ' Id=5, T1=a, T2=b, and a data column with no matching theme row throws.
            For _rowIndex = 0 To dData.Rows.Count - 1
                dR2 = dPivot.NewRow()
                dR2("Id") = dData.Rows(_rowIndex)(0)
                For c = 1 To dData.Columns.Count - 1
                    dR2(dThemes.Rows(c - 1)(1)) = dData.Rows(_rowIndex)(c)
                Next
                dPivot.Rows.Add(dR2)
            Next

            AppState.OpenDatabase("")
            AppState.ProbePath = ""
            ' Names are taken from dPivot by dData's column count: with 3 data columns the loop
            ' covers column 1 and lastCol adds column 2.
            For j = 1 To dData.Columns.Count - 2
                AppState.ProbePath = AppState.ProbePath & "" & dPivot.Columns(j).ColumnName & ""
            Next
            lastCol = dData.Columns.Count - 1
            AppState.ProbePath = AppState.ProbePath & "" & dPivot.Columns(lastCol).ColumnName & ""
            AppState.ExecuteSql(AppState.ProbePath)

            As2 = ""
            AppState.SaveTable(dPivot, As2)

            ' When elr(13) is 3, only two statements run; otherwise a statement built from
            ' CurrentIndex runs between reopened databases.
            If AppState.elr(13) = 3 Then
                AppState.ProbePath = ""
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = ""
                AppState.ExecuteSql(AppState.ProbePath)
            Else
                AppState.ProbePath = "" & Trim(Str(AppState.CurrentIndex)) & ""
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.OpenDatabase("")
                AppState.ProbePath = ""
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.OpenDatabase("")
                AppState.ProbePath = ""
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = ""
                AppState.ExecuteSql(AppState.ProbePath)
            End If
        End If

    End Sub

End Class
