' Fills the legend combo box and works out row ranges for the chart from two tables fetched
' through AppState glf, using the selection held in AppState.ekz(11). The count returned through
' AppState.ProbeLength decides how many legend entries and row groups are allowed, at most 20.
' Rows of the second table are split into runs of equal column-2 values. Run k covers 1-based rows
' LeftIndices(k) to ColumnMap(k). On any limit breach, one of four messages chosen by
' AppState.UnitIndex is shown and the selection in ekz(11) is cleared.
#Region " Imports "
Imports System, System.IO, System.String
Imports System.Diagnostics, System.Collections
Imports System.Net.Mail
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Data
Imports System.Math
Imports Syncfusion.XlsIO
#End Region

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

#Region " Dichiarazione delle variabili "


#End Region

#Region " Inizializzazioni "

    Private Sub PopulateList()
        Dim vs As Short
        Dim a_s, con As String
        Dim errore, c As Integer
        Dim dt_a, dt_b As DataTable

        ' AppState.err reports its result back through ProbeLength, so ProbeLength is zeroed first
        ' and read after the call.
        AppState.ProbePath = StringTable2.awk(858684034) & AppState.ekz(11) & StringTable2.awk(858672167) & AppState.ekz(11) & String.Empty
        AppState.ProbeLength = 0
        AppState.err(AppState.ProbePath, AppState.ProbeLength)
        errore = CInt(AppState.ProbeLength)

        ' LeftIndices and ColumnMap are reset only for indices 1 to 20, so larger counts are
        ' rejected here.
        If errore > 20 Then
            Select Case AppState.UnitIndex
                Case 1
                    MsgBox(StringTable2.awk(858684058) & Str(errore) & StringTable2.awk(858684740) & AppState.ekz(11) & StringTable2.awk(858684712), vbOKOnly)
                Case 2
                    MsgBox(StringTable2.awk(858684678) & Str(errore) & StringTable2.awk(858684912) & AppState.ekz(11) & StringTable2.awk(858684844), vbOKOnly)
                Case 3
                    MsgBox(StringTable2.awk(858684805) & Str(errore) & StringTable2.awk(858684534) & AppState.ekz(11) & StringTable2.awk(858684461), vbOKOnly)
                Case 4
                    MsgBox(StringTable2.awk(858684423) & Str(errore) & StringTable2.awk(858684667) & AppState.ekz(11) & StringTable2.awk(858463844), vbOKOnly)
            End Select
            ' Clearing the selection before leaving means a later call cannot reuse the rejected
            ' value.
            AppState.ekz(11) = String.Empty
            Exit Sub
        End If

        AppState.ProbePath = StringTable2.awk(858672231) & AppState.ekz(11) & StringTable2.awk(858672167) & AppState.ekz(11) & StringTable2.awk(858672141)
        dt_a = AppState.glf(AppState.ProbePath)

        LegendCombo.Items.Clear()
        LegendCombo.Items.Add(StringTable2.awk(858402430))
        ' The first entry is a fixed item, so list position n holds column 1 of table row n.
        For _rowIndex = 1 To errore
            LegendCombo.Items.Add(dt_a.Rows(_rowIndex - 1).Item(1))
        Next _rowIndex

        LegendCombo.Text = StringTable2.awk(858402430)

        AppState.ProbePath = StringTable2.awk(858684545) & AppState.ekz(11) & StringTable2.awk(858685303) & AppState.ekz(11) & StringTable2.awk(858685421)
        dt_b = AppState.glf(AppState.ProbePath)

        c = dt_b.Rows.Count

        ' Both arrays are zeroed so that slots from an earlier, larger selection do not survive.
        For _rowIndex = 1 To 20
            LeftIndices(_rowIndex) = 0
            ColumnMap(_rowIndex) = 0
        Next _rowIndex

        LeftIndices(1) = 1

        con = dt_b.Rows(0).Item(2)
        a_s = dt_b.Rows(0).Item(2)
        vs = 1

        ' Example: column-2 values A,A,B,B,B,C with a count of 3. Row 3 sets ColumnMap(1)=2 and
        ' LeftIndices(2)=3. Row 6 sets ColumnMap(2)=5 and LeftIndices(3)=6. The final step sets
        ' ColumnMap(3)=6.
        For _rowIndex = 1 To c
            If dt_b.Rows(_rowIndex - 1).Item(2) <> a_s Then
                ColumnMap(vs) = _rowIndex - 1
                a_s = dt_b.Rows(_rowIndex - 1).Item(2)
                vs += 1
                If vs <= errore Then LeftIndices(vs) = _rowIndex
                ' A surplus run starting on the last row is not reported. Its LeftIndices slot is
                ' skipped, and the Min below folds that row into run errore.
                If vs > errore And _rowIndex < c Then
                    Select Case AppState.UnitIndex
                        Case 1
                            MsgBox(StringTable2.awk(858685402) & AppState.ekz(11) & StringTable2.awk(858684712), vbOKOnly)
                        Case 2
                            MsgBox(StringTable2.awk(858685024) & AppState.ekz(11) & StringTable2.awk(858684844), vbOKOnly)
                        Case 3
                            MsgBox(StringTable2.awk(858684938) & AppState.ekz(11) & StringTable2.awk(858684461), vbOKOnly)
                        Case 4
                            MsgBox(StringTable2.awk(858685107) & AppState.ekz(11) & StringTable2.awk(858463844), vbOKOnly)
                    End Select

                    LegendCombo.Items.Clear()
                    ' DialogsEnabled is held False while the combo is reset, and set back to True
                    ' afterwards.
                    AppState.DialogsEnabled = False
                    LegendCombo.Items.Add(StringTable2.awk(858402430))
                    LegendCombo.Text = StringTable2.awk(858402430)
                    AppState.ekz(11) = String.Empty
                    AppState.DialogsEnabled = True

                    Exit Sub
                End If
            End If
        Next _rowIndex

        ' Closes the last open run at the table's final row, with the index capped at the allowed
        ' count.
        ColumnMap(Min(vs, errore)) = c
    End Sub
#End Region

End Class
