' A Windows form whose two calculation routines read rows through SQL data adapters, compute
' per-row values and write the results out through AppState, while two owner-draw handlers paint
' combo box items with a coloured swatch. The first routine copies the query's middle columns into
' a 1-based matrix, hands it to ReportBuilder.fstat02, then exports the absolute values left in
' the matrix's first column. The second gets counts through AppState.ProbePath and
' AppState.ProbeLength, keeps them in shared fields, then computes a 2x2 chi-square value for each
' queried row and exports the table. Each count call follows the same order: set ProbePath, zero
' ProbeLength, call, then read ProbeLength back.
Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    Public WithEvents NGalleryPanel1 As Nevron.UI.WinForm.Controls.NGalleryPanel

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            ' The extended style bit &H2000000 is WS_EX_COMPOSITED, which makes Windows paint the
            ' form and its child controls together with double buffering, cutting flicker from the
            ' owner-drawn combos.
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    Private Overloads Sub btSelect_Click38(ByRef TempLabels As Integer())
        Dim daf1 As SqlClient.SqlDataAdapter
        Dim MatrC(,) As Single = New Single(10000, 150) {}
        Dim Matr(,) As Single = New Single(10000, 150) {}
        Dim MatrX(,) As Single = New Single(150, 150) {}
        Dim ct(,,) As Single = New Single(10000, 150, 4) {}

        Dim Ndim As Integer
        Dim OK As Boolean
        Dim temp, query As String
        Dim ColSelect(,) As Single

        Dim SomS(10000) As Single
        Dim Som(150) As Single
        Dim dt(,,) As Single = New Single(10000, 150, 4) {}
        Dim trp As DataTable
        Dim Ncl As Integer ' numero casi (righe) 

        temp = StringTable2.GetString(858420984)
        daf1 = New SqlClient.SqlDataAdapter(temp, AppState.ConnectionString)
        Dim tb As New DataTable
        ' Fill opens and closes the connection itself, so no explicit connection handling is
        ' needed here.
        daf1.Fill(tb)

        Ncl = tb.Rows.Count
        ' The first column and the last three are left out; a 7-column result gives Ndim = 3 and
        ' copies columns 1 to 3 only.
        Ndim = tb.Columns.Count - 4
        ' Index 0 is unused in both dimensions, so table row r lands in matrix column r + 1; an
        ' empty result gives Ncl = 0 and both loops are skipped.
        ReDim ColSelect(Ndim, Ncl)    'ColSelect a 1 based
        OK = 1
        For _rowIndex = 0 To tb.Rows.Count - 1

            For _columnIndex = 1 To Ndim
                ' Each cell is converted implicitly from Object to Single, so a non-numeric or
                ' DBNull cell raises a conversion error here.
                ColSelect(_columnIndex, _rowIndex + 1) = tb.Rows(_rowIndex).Item(_columnIndex)
            Next _columnIndex
        Next

        AppState.ReadMode = 1911
        ' The loop below reads ColSelect(1, r) after this call, so the exported values are
        ' whatever fstat02 leaves in the matrix's first column.
        ReportBuilder.fstat02(TempLabels, ColSelect, Ncl, Ndim, OK)
        trp = New DataTable()
        trp.Columns.Add(StringTable2.GetString(858420900))
        trp.Columns.Add(StringTable2.GetString(858420919))
        Try
            ' Each case gives one output row holding its 1-based number and its absolute value, so
            ' ColSelect(1, 2) = -0.75 becomes the row 2 and 0.75; an exception stops the loop, but
            ' the rows already added are still exported below.
            For _rowIndex = 1 To Ncl
                For _columnIndex = 1 To 1
                    Dim rowToInsert = trp.NewRow()
                    rowToInsert(StringTable2.GetString(858420900)) = _rowIndex
                    rowToInsert(StringTable2.GetString(858420919)) = Math.Abs(ColSelect(1, _rowIndex))
                    'label e lambda
                    trp.Rows.Add(rowToInsert)
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

        ' The output is reset and the command run before the export, and the export writes to the
        ' same name that was just reset.
        AppState.ResetOutput(StringTable2.GetString(858420865))
        AppState.ProbePath = StringTable2.GetString(858420886)
        AppState.ExecuteCommand(AppState.ProbePath)

        Dim st = StringTable2.GetString(858420865)
        AppState.ExportTableToFile(trp, st)
        ReDim MatrC(1, 1)
        ReDim Matr(1, 1)
        ReDim MatrX(1, 1)
        ReDim ct(1, 1, 1)
        ReDim SomS(1)
        ReDim Som(1)
        ReDim dt(1, 1, 1)
    End Sub

    ''' <summary>
    ''' TempLabels needs at least as many elements as the query returns rows, and Som, sized by
    ''' _categoryMax, must hold that many too, or the loop fails on an index.
    ''' </summary>
    Private Overloads Sub btSelect_Click39(ByRef TempLabels As Double())
        Dim daf1 As SqlClient.SqlDataAdapter
        Dim TotC1, TotC2 As Single
        Dim Var2, Var3, Var4, Var5, Var6, Var7, Var8, Var9 As Single
        Dim Som() As Double
        Dim q1 As String
        ' This setting picks CountRecords or CountRows and the probe path; the chosen result
        ' becomes the grand total N used in every expected frequency below.
        If AppState.elr(35) = 15 Then
            AppState.ProbePath = StringTable2.GetString(858425682)
            AppState.ProbeLength = 0
            AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
            _categoryCount = AppState.ProbeLength  'serve sotto
        Else
            If AppState.ekz(1) = StringTable2.GetString(858425651) Then
                If AppState.ekz(2) <> StringTable2.GetString(858392959) Then
                    AppState.ProbePath = StringTable2.GetString(858425603)
                Else
                    AppState.ProbePath = StringTable2.GetString(858425746)
                End If
            Else
                AppState.ProbePath = StringTable2.GetString(858425573)
            End If
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            _categoryCount = AppState.ProbeLength    'serve sotto
        End If

        AppState.ProbePath = StringTable2.GetString(858425535)
        AppState.ProbeLength = 0
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        ' Som gets _categoryMax + 1 slots.
        _categoryMax = AppState.ProbeLength
        ReDim Som(_categoryMax)

        AppState.ProbePath = StringTable2.GetString(858426239)
        AppState.ProbeLength = 0
        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
        _rowCount = AppState.ProbeLength

        AppState.ProbePath = StringTable2.GetString(858426149)
        AppState.ExecuteCommand(AppState.ProbePath)
        q1 = StringTable2.GetString(858426343)

        daf1 = New SqlClient.SqlDataAdapter(q1, AppState.ConnectionString)
        Dim tb As New DataTable
        daf1.Fill(tb)

        For _rowIndex = 0 To tb.Rows.Count - 1
            ' When the two counts are equal, no statistic is computed and TempLabels keeps
            ' whatever value it already held for this row, which is still written to the table.
            If _rowCount <> _categoryCount Then

                ' The cells a, b, c, d of a 2x2 table are built from three columns and N: with N =
                ' 100 and columns 10, 30 and 25, they give a = 10, b = 20, c = 15, d = 55.
                Var3 = tb.Rows(_rowIndex).Item(2)
                Var4 = tb.Rows(_rowIndex).Item(3) - Var3
                Var2 = tb.Rows(_rowIndex).Item(4) - Var3
                Var5 = _categoryCount - (Var3 + Var4 + Var2)

                ' Rows where d or a is zero are skipped, and their TempLabels entry is left
                ' unchanged.
                If (Var5 <> 0) And (Var3 <> 0) Then
                    _offsetX = Var3 + Var4
                    _offsetY = Var2 + Var5
                    TotC1 = Var3 + Var2
                    TotC2 = Var4 + Var5

                    ' Each expected count is its row total times its column total over N; in the
                    ' example the row totals are 30 and 70 and the column totals 25 and 75, giving
                    ' 7.5, 22.5, 17.5 and 52.5.
                    Var6 = _offsetX * TotC1 / _categoryCount  'frequenze teoriche "ideali"    
                    Var7 = _offsetX * TotC2 / _categoryCount
                    Var8 = _offsetY * TotC1 / _categoryCount
                    Var9 = _offsetY * TotC2 / _categoryCount

                    Dim Factor1, Factor2, Factor3, Factor4 As Single
                    ' Summing (observed - expected)^2 / expected over the four cells gives 0.833 +
                    ' 0.278 + 0.357 + 0.119 = 1.587 in the example.
                    Factor1 = (Var3 - Var6) ^ 2 / Var6 ' Calcolo dell'indice Chi Quadro X2
                    Factor2 = (Var4 - Var7) ^ 2 / Var7
                    Factor3 = (Var2 - Var8) ^ 2 / Var8
                    Factor4 = (Var5 - Var9) ^ 2 / Var9
                    TempLabels(_rowIndex) = Factor1 + Factor2 + Factor3 + Factor4
                End If
            End If

            ' The statistic is stored in a named column of the queried table itself, so the
            ' exported table carries it for every row.
            tb.Rows(_rowIndex).Item(StringTable2.GetString(858426333)) = TempLabels(_rowIndex)
            Som(_rowIndex) = tb.Rows(_rowIndex).Item(StringTable2.GetString(858426333)) ' indice Chi Quadro 
        Next

        ' The same order as the first routine applies: reset, run the command, then export the
        ' updated table.
        AppState.ResetOutput(StringTable2.GetString(858418200))
        AppState.ProbePath = StringTable2.GetString(858426280)
        AppState.ExecuteCommand(AppState.ProbePath)
        Dim st = StringTable2.GetString(858418200)
        AppState.ExportTableToFile(tb, st)
    End Sub

    ''' <summary>
    ''' This handler draws items only while ViewMode is 3; e.Index is -1 when there is no item to
    ''' draw.
    ''' </summary>
    Private Sub CategoryCombo_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CategoryCombo.DrawItem
        Dim family As FontFamily
        Dim itemColor As Color
        Dim itemFont As Font
        Dim swatch As Rectangle
        Dim fontSize As Single
        Dim itemText, compareText As String
        If e.Index < 0 Then Exit Sub
        If AppState.ViewMode = 3 Then
            itemText = CStr(CategoryCombo.Items(e.Index))
            itemColor = Nothing
            compareText = CategoryCombo.Items(e.Index).ToString()
            ' The comparisons are case-sensitive against upper-cased message text, so an item
            ' matches only if its text is stored in capitals.
            If compareText = UCase(AppState.Messages(796)) Then
                fontSize = 8
                itemColor = Color.OrangeRed
                family = FontFamily.GenericSansSerif
            ElseIf compareText = UCase(AppState.Messages(890)) Then
                fontSize = 8
                itemColor = Color.OrangeRed
                family = FontFamily.GenericSansSerif
            ElseIf compareText = _labels(15) Then
                fontSize = 8
                itemColor = Color.OrangeRed
                family = FontFamily.GenericSansSerif
            ElseIf compareText = StringTable2.GetString(858425909) Then
                fontSize = 8
                itemColor = Color.OrangeRed
                family = FontFamily.GenericSansSerif
            ElseIf compareText = StringTable2.GetString(858425867) Then
                fontSize = 8
                itemColor = Color.OrangeRed
                family = FontFamily.GenericSansSerif
            Else
                fontSize = 8
                itemColor = Color.CornflowerBlue
                family = FontFamily.GenericSansSerif
            End If
            e.DrawBackground()
            ' The swatch is as wide as the item is high and 4 pixels shorter, so a 16-pixel item
            ' gets a 16 by 12 block at x = 2, and the text starts 21 pixels into the bounds.
            swatch = New Rectangle(2, e.Bounds.Top + 2, e.Bounds.Height, e.Bounds.Height - 4)
            Using swatchBrush As New SolidBrush(itemColor)
                e.Graphics.FillRectangle(swatchBrush, swatch)
            End Using
            ' A new font is made on every draw and disposed straight after DrawString.
            itemFont = New Font(family, fontSize, FontStyle.Bold)
            e.Graphics.DrawString(itemText, itemFont, Brushes.Black, New RectangleF(e.Bounds.X + swatch.Width + 5, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            itemFont.Dispose()
            e.DrawFocusRectangle()
        End If
    End Sub

    ''' <summary>
    ''' This handler uses the same layout as CategoryCombo_DrawItem, but draws only while ViewMode
    ''' is 5.
    ''' </summary>
    Private Sub SortComboBox_DrawItem(sender As Object, e As DrawItemEventArgs) Handles SortComboBox.DrawItem
        Dim family As FontFamily
        Dim itemColor As Color
        Dim itemFont As Font
        Dim swatch As Rectangle
        Dim fontSize As Single
        Dim itemText, compareText As String
        If e.Index < 0 Then Exit Sub
        If AppState.ViewMode = 5 Then
            itemText = CStr(SortComboBox.Items(e.Index))
            itemColor = Nothing
            compareText = SortComboBox.Items(e.Index).ToString()
            ' The message and the string-table suffix are joined before upper-casing, so the item
            ' must equal the whole capitalised text.
            If compareText = UCase(AppState.Messages(595) & StringTable2.GetString(858426080)) Then
                fontSize = 8
                itemColor = Color.OrangeRed
                family = FontFamily.GenericSansSerif
            ElseIf compareText = UCase(AppState.Messages(1309)) Then
                fontSize = 8
                itemColor = Color.Green
                family = FontFamily.GenericSansSerif
            ElseIf compareText = UCase(Trim(UCase(AppState.Messages(21)))) Then
                fontSize = 8
                itemColor = Color.CornflowerBlue
                family = FontFamily.GenericSansSerif
            Else
                fontSize = 8
                itemColor = Color.CornflowerBlue
                family = FontFamily.GenericSansSerif
            End If
            e.DrawBackground()
            swatch = New Rectangle(2, e.Bounds.Top + 2, e.Bounds.Height, e.Bounds.Height - 4)
            Using swatchBrush As New SolidBrush(itemColor)
                e.Graphics.FillRectangle(swatchBrush, swatch)
            End Using
            itemFont = New Font(family, fontSize, FontStyle.Bold)
            e.Graphics.DrawString(itemText, itemFont, Brushes.Black, New RectangleF(e.Bounds.X + swatch.Width + 5, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            itemFont.Dispose()
            e.DrawFocusRectangle()
        End If
    End Sub

End Class
