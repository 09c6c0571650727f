' Builds and shows a modal 3D bubble chart from a summary table whenever the scale selection
' changes, taking the x, y and z columns from the numbers typed in the layout and mode boxes. The
' numbers are checked first. A table path is then chosen from the shared AppState flags, and the
' table's rows are copied into the AppState bubble arrays that the bubble window reads. Once that
' window closes, those arrays and the chart state are cleared again.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports System.Math
Imports System.Windows.Forms
Imports System.Data.OleDb

Partial Friend NotInheritable Class MainForm9
	Inherits System.Windows.Forms.Form

    Public Sub ValidateAndShowBubbleChart() Handles ScaleComboBox.SelectedIndexChanged
        Dim k As Short
        Dim summaryTable As DataTable
        Dim testo As String

        Dim TotCases As Integer
        Dim subs As String
        Dim ilast As Integer
        Dim s0, s1, s2 As Short

        ' Modes 10 and 3 mark the bubble chart as active before any checks, so an early return
        ' still leaves the flag set.
        If AppState.emu = 10 Or AppState.emu = 3 Then AppState.BubbleActive = True


        ' --- control for errors in the case boxes

        If Val(Trim(LayoutComboBox.Text)) >= Val(Trim(ModeComboBox.Text)) Then
        ElseIf ModeComboBox.Text = 10 Then
        Else

            _counterA = _baseLimit
            ' The layout must lie in 1 to _counterA and the mode in 1 to _counterA minus one.
            ' FileClose(2) runs before every early return.
            If Val(Trim(LayoutComboBox.Text)) < 1 Or Val(Trim(LayoutComboBox.Text)) > _counterA Then
                MsgBox(AppState.Messages(835))
                LayoutComboBox.Focus() : FileClose(2) : Return
            ElseIf Val(Trim(ModeComboBox.Text)) < 1 Or Val(Trim(ModeComboBox.Text)) > _counterA Then
                MsgBox(AppState.Messages(919))
                ModeComboBox.Focus() : FileClose(2) : Return
            ElseIf Val(Trim(ModeComboBox.Text)) >= _counterA Then
                MsgBox(AppState.Messages(919))
                ModeComboBox.Focus() : FileClose(2) : Return
            End If

            ' When the table has a sums row, ilast becomes 1 and a different table path is used.
            ilast = 0               ': check if there is the "sums" row in categories
            testo = StringTable2.GetString(858405888)
            If AppState.HasSumsRow(testo) Then ilast = 1
            If AppState.SummarySource Then
                If AppState.LetterLabels Then     '  letters
                    If ilast <> 1 Then
                        AppState.ProbePath = StringTable2.GetString(858413852)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858413976)
                    End If
                Else         ' numbers
                    If ilast <> 1 Then
                        AppState.ProbePath = StringTable2.GetString(858413808)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858414463)
                    End If
                End If
            Else
                ' Without SummarySource, the secondary box also selects the path when no sums row
                ' exists.
                If AppState.LetterLabels Then   ' letters
                    If ilast <> 1 Then
                        If SecondaryComboBox.Text = AppState.Messages(1149) Then
                            AppState.ProbePath = StringTable2.GetString(858413852)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858414502)
                        End If
                    Else
                        AppState.ProbePath = StringTable2.GetString(858413976)
                    End If
                Else        ' numbers
                    If ilast <> 1 Then
                        If SecondaryComboBox.Text = AppState.Messages(1149) Then
                            AppState.ProbePath = StringTable2.GetString(858413808)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858414113)
                        End If
                    Else
                        AppState.ProbePath = StringTable2.GetString(858414463)
                    End If
                End If
            End If
            summaryTable = AppState.LoadTable(AppState.ProbePath)
            ReDim AppState.BubbleLabels(0 To summaryTable.Rows.Count - 1)
            For _rowIndex = 0 To summaryTable.Rows.Count - 1
                subs = CStr(summaryTable.Rows(_rowIndex).Item(0))
                ' Each label keeps only the text before the first underscore, so "A_12" becomes
                ' "A".
                AppState.BubbleLabels(_rowIndex) = subs.Split(New Char() {"_"c})(0)
            Next _rowIndex
            TotCases = summaryTable.Rows.Count

            ' X, Y, Z and Cases get TotCases+1 slots and are filled from index 1, while
            ' BubbleSizes is indexed from 0.
            ReDim AppState.BubbleX(TotCases), AppState.BubbleY(TotCases), AppState.BubbleCases(TotCases), AppState.BubbleZ(TotCases), AppState.BubbleSizes(0 To TotCases - 1)
            ' Layout 2 and mode 3 give x from column 3, y from column 4 and z from column 5,
            ' because z always follows y. Column 0 holds the case name.
            s0 = CShort(1 + Val(Trim(LayoutComboBox.Text)))
            s1 = CShort(1 + Val(Trim(ModeComboBox.Text)))
            s2 = CShort(2 + Val(Trim(ModeComboBox.Text)))

            For _rowIndex = 1 To summaryTable.Rows.Count
                AppState.BubbleX(_rowIndex) = summaryTable.Rows(_rowIndex - 1).Item(s0)    ' x
                AppState.BubbleY(_rowIndex) = summaryTable.Rows(_rowIndex - 1).Item(s1)    ' y
                AppState.BubbleZ(_rowIndex) = summaryTable.Rows(_rowIndex - 1).Item(s2)    ' z
                AppState.BubbleCases(_rowIndex) = summaryTable.Rows(_rowIndex - 1).Item(0)     ' case
                ' Zero values are raised to 0.001, so every point has a nonzero coordinate.
                If AppState.BubbleX(_rowIndex) = 0 Then AppState.BubbleX(_rowIndex) = 0.001   ' -----for x
                If AppState.BubbleY(_rowIndex) = 0 Then AppState.BubbleY(_rowIndex) = 0.001   ' -----for y
                If AppState.BubbleZ(_rowIndex) = 0 Then AppState.BubbleZ(_rowIndex) = 0.001   ' -----for z
            Next _rowIndex
            ' After the loop _rowIndex is the row count plus one, so _rowIndex - 1 equals the
            ' number of rows.
            If Not AppState.SummarySource Then PointCount = _rowIndex - 1
            ' A table of 100 or more rows shows a message with the row count and draws nothing.
            If _rowIndex > 100 Then
                MsgBox(AppState.Messages(1745) & StringTable2.GetString(858414259) & Str(_rowIndex - 1) & StringTable2.GetString(858414269))
                FileClose(2) : Return
            End If

            k = 1 : PointCount = _rowIndex - 1
            For _rowIndex = 0 To PointCount - 1
                ' Every bubble is given the same size, 5.
                AppState.BubbleSizes(_rowIndex) = 5
            Next _rowIndex
            ' The bubble window's title and subtitle, as MainForm9.10 sets them for the same window.
            AppState.ChartTitle = AppState.Messages(1163)
            If AppState.emu = 10 Then AppState.ChartTitle = AppState.Messages(1161)
            ' The subtitle shows the numbers typed in the layout and mode boxes, plus the mode
            ' plus one for z.
            AppState.ChartSubtitle = StringTable2.GetString(858403443) & Str(s0 - 1) & StringTable2.GetString(858403395) & Str(s1 - 1) & StringTable2.GetString(858414226) & Str(s2 - 1)
            AppState.BubbleActive = True
            AppState.BubbleStep = 1
            AnnotatedChart.Visible = True : AnnotatedChart.Refresh()
            Using new4bubble As New GalleFen.Form3Dbubble
                With new4bubble
                    ' ShowDialog blocks until the bubble window closes, so the reset below runs
                    ' only after the chart is dismissed.
                    .ShowDialog()
                End With
            End Using
            AnnotatedChart.Visible = True : AnnotatedChart.Refresh()
            ' Each bubble array is shrunk back to one element and the titles and flags are
            ' cleared, so the next chart starts from empty state.
            ReDim AppState.BubbleCases(0)
            ReDim AppState.BubbleX(0)
            ReDim AppState.BubbleY(0)
            ReDim AppState.BubbleZ(0)
            ReDim AppState.BubbleSizes(0)
            ReDim AppState.BubbleLabels(0)
            AppState.BubbleStep = 0
            AppState.ChartTitle = Nothing
            AppState.ChartSubtitle = Nothing
            AppState.ReadMode = 0
            AppState.BubbleActive = False
        End If

    End Sub


End Class
