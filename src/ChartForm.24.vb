' Advances a document-by-document slideshow on each timer tick and redraws one of two charts from
' running tallies. Each tick takes the document at SelectionState and adds one to the count of the
' category whose label matches its code. It also adds one to the DataGrid cell for the pair made
' by this document's category and the next document's category. IsBusy marks a run in progress and
' IsComplete a finished one, so the first tick starts at document 1 and later ticks resume from
' SelectionState. LogRadio picks the view: GraphMenu shows the pair grid, and GraphControl shows
' each category's share of the counted documents, with markers on the category that last changed.
Option Strict Off
Imports Microsoft.VisualBasic.ControlChars
Imports Syncfusion.XlsIO
Imports System.Drawing.Printing

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form


    Private Sub RefreshGraph(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        Dim i As Short
        Dim j As Integer
        Dim counter, docIndex As Single
        ' The view is chosen before the completion check, so toggling LogRadio still swaps the
        ' visible chart after the slideshow has ended.
        If LogRadio.Checked = True Then GraphMenu.Visible = True : GraphControl.Visible = False Else GraphMenu.Visible = False : GraphControl.Visible = True

        If IsComplete = True Then Exit Sub
        ' When IsBusy is False the run starts at document 1 and SelectionState is reset with it.
        ' While IsBusy is True, each tick reads the index left by the previous tick.
        If IsBusy = False Then docIndex = 1 : SelectionState = 1 Else docIndex = SelectionState

        ' Interval is read from BaseValue on every tick, so a changed BaseValue takes effect from
        ' the next tick.
        RefreshTimer.Interval = BaseValue

        If IsComplete = True Then Exit Sub
        ' Once docIndex passes Limit, IsComplete makes all later ticks stop at the early exits,
        ' and the editing buttons are disabled. With Limit = 10 the eleventh tick ends the run, so
        ' documents 1 through 10 are each shown once.
        If docIndex > Limit Then
            IsComplete = True
            MsgBox("Reached end of series. Slideshow ending")
            UndoButton.Enabled = False
            DefaultsButton.Enabled = False
            ResetColorButton.Enabled = False
            ApplyButton.Enabled = False
            Exit Sub
        Else
            Dim offsetValue As Single = Offsets(docIndex)
            Dim heightValue As Single = Heights(docIndex)
            IsBusy = True

            If docIndex > Limit Then
                IsComplete = True
                Exit Sub
            End If

            For counter = docIndex - 1 To docIndex
                If Heights(docIndex) <> 0 And Offsets(docIndex) <> 0 Then
                    MatchCount = MatchCount + 1
                End If
            Next

            counter = 0
            ' Adds one to every category whose label equals this document's code. A code that
            ' matches no label adds nothing, so total can fall below the number of documents
            ' shown.
            For i = 1 To AppState.ClusterCount
                If Labels(i) = Codes(docIndex) Then
                    Counts(i) += 1
                    counter += Counts(i)
                End If
            Next i

            ' SelectionState moves on here, before any drawing, so the next tick handles the
            ' following document.
            SelectionState = SelectionState + 1
            IsBusy = True
            ' DataGrid(i, j) counts documents in category i whose next document is in category j.
            ' For example, codes A then B add one to the cell at row A, column B. On the last
            ' document this reads Codes(Limit + 1), so Codes needs an entry at that index.
            For i = 1 To AppState.ClusterCount
                If Labels(i) = Codes(docIndex) Then
                    For j = 1 To AppState.ClusterCount
                        If Labels(j) = Codes(docIndex + 1) Then
                            DataGrid(i, j) = DataGrid(i, j) + 1
                        End If
                    Next
                End If
            Next
        End If


        ' total is the number of documents matched to a category so far. It feeds the summary cell
        ' of both tables and, in the share view, the divisor.
        Dim total As Integer = 0
        For i = 1 To AppState.ClusterCount
            total = total + Counts(i)
        Next

        ' GraphControl is hidden exactly when LogRadio is checked, so this branch draws the pair
        ' grid on GraphMenu.
        If GraphControl.Visible = False Then

            counter = 0
            For i = 1 To AppState.ClusterCount
                For j = 1 To AppState.ClusterCount
                    ' The chart's data is zero-based while DataGrid and Labels start at 1, hence
                    ' the shift by one on both axes.
                    GraphMenu.PeData.Y(i - 1, j - 1) = DataGrid(i, j)
                Next
            Next

            ' Working picks which annotation table the following settings apply to. Table 0 is the
            ' header with the document number, code, description and column title. Table 1 is the
            ' per-category count row.
            GraphMenu.PeAnnotation.Table.Working = 0
            GraphMenu.PeAnnotation.Table.Rows = 3
            GraphMenu.PeAnnotation.Table.Columns = 1

            GraphMenu.PeAnnotation.Table.Text(0, 0) = "Frequencies of Adjacent Categories"
            GraphMenu.PeAnnotation.Table.Show = True
            GraphMenu.PeAnnotation.Table.BackColor = Color.FromArgb(255, 255, 255, 255)
            GraphMenu.PeAnnotation.Table.ForeColor = Color.FromArgb(255, 0, 0, 0)
            GraphMenu.PeAnnotation.Table.Color(0, 0) = Color.FromArgb(255, 0, 0, 0)
            GraphMenu.PeAnnotation.Table.Color(1, 0) = Color.FromArgb(255, 0, 127, 255)
            GraphMenu.PeAnnotation.Table.Color(2, 0) = Color.FromArgb(255, 229, 43, 80)
            GraphMenu.PeAnnotation.Table.HeaderRows = 1
            GraphMenu.PeAnnotation.Table.Location = CType(0, Gigasoft.ProEssentials.Enums.TALocation)
            GraphMenu.PeAnnotation.Table.Text(0, 0) = "Document: " & Str(docIndex) & " / " & Str(Limit) & " - " & Codes(docIndex)
            GraphMenu.PeAnnotation.Table.Text(1, 0) = Descriptions(docIndex)
            GraphMenu.PeAnnotation.Table.Text(1, 1) = ColumnTitles(docIndex)
            ' The per-category table needs AppState.ClusterCount + 1 columns, with column 0 holding the row
            ' captions. It is only built when there are 20 categories or fewer.
            If AppState.ClusterCount <= 20 Then
                GraphMenu.PeAnnotation.Table.Working = 1
                GraphMenu.PeAnnotation.Table.Rows = 3
                GraphMenu.PeAnnotation.Table.Columns = AppState.ClusterCount + 1
                GraphMenu.PeAnnotation.Table.Show = True
                GraphMenu.PeAnnotation.Table.BackColor = Color.FromArgb(255, 255, 255, 255)
                GraphMenu.PeAnnotation.Table.ForeColor = Color.FromArgb(255, 0, 0, 0)

                GraphMenu.PeAnnotation.Table.Color(0, 0) = Color.FromArgb(255, 0, 0, 0)
                GraphMenu.PeAnnotation.Table.Color(1, 0) = Color.FromArgb(255, 0, 127, 255)
                GraphMenu.PeAnnotation.Table.Color(0, 1) = Color.FromArgb(255, 0, 0, 0)
                GraphMenu.PeAnnotation.Table.HeaderRows = 1
                GraphMenu.PeAnnotation.Table.Location = CType(4, Gigasoft.ProEssentials.Enums.TALocation)
                GraphMenu.PeAnnotation.Table.Text(0, 1) = "Sum Change to all other categories: " & Str(total)
                GraphMenu.PeAnnotation.Table.Justification(0, 1) = CType(0, Gigasoft.ProEssentials.Enums.TAJustification)
                ' Row 1 holds the category labels and row 2 their counts, with column i for
                ' category i. Only the first label carries the "Change To" prefix, and column 0 is
                ' left blank in both rows.
                For i = 1 To AppState.ClusterCount
                    If i = 1 Then
                        GraphMenu.PeAnnotation.Table.Text(1, i) = "Change To " & Labels(i) & ":"
                    Else
                        GraphMenu.PeAnnotation.Table.Text(1, i) = Labels(i) & " :"
                    End If
                    GraphMenu.PeAnnotation.Table.Justification(1, i) = CType(1, Gigasoft.ProEssentials.Enums.TAJustification)
                    GraphMenu.PeAnnotation.Table.Text(1, 0) = String.Empty
                Next
                For i = 1 To AppState.ClusterCount
                    GraphMenu.PeAnnotation.Table.Justification(2, i) = CType(1, Gigasoft.ProEssentials.Enums.TAJustification)
                    GraphMenu.PeAnnotation.Table.Text(2, i) = Str(Counts(i))
                    GraphMenu.PeAnnotation.Table.Text(2, 0) = String.Empty
                Next
            End If


            ' After the data and tables change, the 3D polygons are rebuilt and the image reset so
            ' the new values appear. The Y scale is then fixed from 0 to twice MaxValue.
            Gigasoft.ProEssentials.Api.PEreconstruct3dpolygons(GraphMenu.PeSpecial.HObject)
            GraphMenu.PeFunction.ResetImage(0, 0)
            GraphMenu.Refresh()
            GraphMenu.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
            GraphMenu.PeGrid.Configure.ManualMinY = 0
            GraphMenu.PeGrid.Configure.ManualMaxY = MaxValue * 2
        Else

            counter = Limit - total
            ' With nothing counted yet, total becomes Limit so the division below is never by
            ' zero, and every share is then 0. Otherwise each share is Counts / total, so 3 of 12
            ' counted documents shows as 25.00%.
            If total = 0 Then total = Limit
            For i = 0 To AppState.ClusterCount - 1
                GraphControl.PeData.Z(0, i) = Counts(i + 1) / total
            Next

            ' Markers(1) keeps the point highlighted on the previous tick before Markers(2) is
            ' moved to the category whose count changed on this tick.
            Markers(1) = Markers(2)
            For i = 1 To AppState.ClusterCount
                GraphControl.PeAnnotation.Graph.Type(i - 1) = 37
                GraphControl.PeAnnotation.Graph.Text(i - 1) = Labels(i) & ": " & Format(GraphControl.PeData.Z(0, i - 1) * 100, "0.00") & "%"
                GraphControl.PeAnnotation.Graph.InFront(i - 1) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront)

                GraphControl.PeFont.GraphAnnotationTextSize = 100
                GraphControl.PeAnnotation.Graph.Bold(i - 1) = True
                GraphControl.PeAnnotation.Graph.Color(i - 1) = Color.FromArgb(255, 0, 0, 0)

                ' A count that differs from the value stored on the last tick marks a category
                ' that received this document. Its label gets larger underlined text and its
                ' zero-based index goes into Markers(2). If several differ, the highest index is
                ' kept.
                If PreviousCounts(i) = Counts(i) Then

                    GraphControl.PeFont.GraphAnnotationTextSize = 100
                    GraphControl.PeAnnotation.Graph.Underline(i - 1) = False
                    GraphControl.PeAnnotation.Graph.Color(i - 1) = Color.FromArgb(255, 0, 0, 0)
                Else

                    GraphControl.PeFont.GraphAnnotationTextSize = 150
                    GraphControl.PeAnnotation.Graph.Underline(i - 1) = True
                    GraphControl.PeAnnotation.Graph.Color(i - 1) = Color.FromArgb(255, 0, 0, 0)
                    Markers(2) = i - 1

                End If

                ' Stored after the comparison, so the next tick compares against this tick's
                ' counts.
                PreviousCounts(i) = Counts(i)
            Next

            ' After the loop, i equals AppState.ClusterCount + 1, so the extra annotations go into slots
            ' after the category labels. With ClusterCount = 5 they use slots 7 and 8. When the highlighted
            ' category moved, two markers are drawn, one on the old point and one on the new;
            ' otherwise a single red marker is drawn.
            If Markers(1) <> Markers(2) Then
                counter = i + 1
                GraphControl.PeAnnotation.Graph.X(counter) = GraphControl.PeData.X(0, Markers(1))
                GraphControl.PeAnnotation.Graph.Y(counter) = GraphControl.PeData.Y(0, Markers(1))
                GraphControl.PeAnnotation.Graph.Type(counter) = 41
                GraphControl.PeAnnotation.Graph.Color(counter) = Color.FromArgb(255, 0, 0, 255)
                GraphControl.PeAnnotation.Graph.Text(counter) = String.Empty
                GraphControl.PeAnnotation.Graph.InFront(counter) = CType(0, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                counter = counter + 1
                GraphControl.PeAnnotation.Graph.X(counter) = GraphControl.PeData.X(0, Markers(2))
                GraphControl.PeAnnotation.Graph.Y(counter) = GraphControl.PeData.Y(0, Markers(2))
                GraphControl.PeAnnotation.Graph.Type(counter) = 185
                GraphControl.PeAnnotation.Graph.Color(counter) = Color.FromArgb(255, 0, 0, 255)
                GraphControl.PeAnnotation.Graph.Text(counter) = String.Empty
                GraphControl.PeAnnotation.Graph.InFront(counter) = CType(0, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                GraphControl.PeAnnotation.Show = True
            Else
                ' Markers(1) equals Markers(2) here, so the single marker sits on the point that
                ' stayed highlighted.
                counter = i + 1
                GraphControl.PeAnnotation.Graph.X(counter) = GraphControl.PeData.X(0, Markers(1))
                GraphControl.PeAnnotation.Graph.Y(counter) = GraphControl.PeData.Y(0, Markers(1))
                GraphControl.PeAnnotation.Graph.Type(counter) = 8
                GraphControl.PeAnnotation.Graph.Color(counter) = Color.FromArgb(255, 255, 0, 0)
                GraphControl.PeAnnotation.Graph.Text(counter) = String.Empty
                GraphControl.PeAnnotation.Graph.InFront(counter) = CType(1, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                GraphControl.PeAnnotation.Show = True
            End If

            ' These are the same two tables as in the grid view, using this chart's location enum.
            ' Settings go to table 0 and then to table 1, as selected by Working.
            GraphControl.PeAnnotation.Table.Working = 0
            GraphControl.PeAnnotation.Table.Rows = 3
            GraphControl.PeAnnotation.Table.Columns = 1
            GraphControl.PeAnnotation.Table.Text(0, 0) = "Frequencies of Adjacent Categories"
            GraphControl.PeAnnotation.Table.Show = True
            GraphControl.PeAnnotation.Table.BackColor = Color.FromArgb(255, 255, 255, 255)
            GraphControl.PeAnnotation.Table.ForeColor = Color.FromArgb(255, 0, 0, 0)
            GraphControl.PeAnnotation.Table.Color(0, 0) = Color.FromArgb(255, 0, 0, 0)
            GraphControl.PeAnnotation.Table.Color(1, 0) = Color.FromArgb(255, 0, 127, 255)
            GraphControl.PeAnnotation.Table.Color(2, 0) = Color.FromArgb(255, 229, 43, 80)
            GraphControl.PeAnnotation.Table.HeaderRows = 1
            GraphControl.PeAnnotation.Table.Location = CType(0, Gigasoft.ProEssentials.Enums.SGraphTALocation)
            GraphControl.PeAnnotation.Table.Text(0, 0) = "Document: " & Str(docIndex) & " / " & Str(Limit) & " - " & Codes(docIndex)
            GraphControl.PeAnnotation.Table.Text(1, 0) = Descriptions(docIndex)
            GraphControl.PeAnnotation.Table.Text(1, 1) = ColumnTitles(docIndex)
            If AppState.ClusterCount <= 20 Then
                GraphControl.PeAnnotation.Table.Working = 1
                GraphControl.PeAnnotation.Table.Rows = 3
                GraphControl.PeAnnotation.Table.Columns = AppState.ClusterCount + 1
                GraphControl.PeAnnotation.Table.Show = True
                GraphControl.PeAnnotation.Table.BackColor = Color.FromArgb(255, 255, 255, 255)
                GraphControl.PeAnnotation.Table.ForeColor = Color.FromArgb(255, 0, 0, 0)
                GraphControl.PeAnnotation.Table.Color(0, 0) = Color.FromArgb(255, 0, 0, 0)
                GraphControl.PeAnnotation.Table.Color(1, 0) = Color.FromArgb(255, 0, 127, 255)
                GraphControl.PeAnnotation.Table.Color(0, 1) = Color.FromArgb(255, 255, 255, 255)
                GraphControl.PeAnnotation.Table.HeaderRows = 1
                GraphControl.PeAnnotation.Table.Location = CType(4, Gigasoft.ProEssentials.Enums.SGraphTALocation)
                GraphControl.PeAnnotation.Table.Text(0, 1) = "Sum Change to all other categories: " & Str(total)
                GraphControl.PeAnnotation.Table.Color(0, 1) = Color.FromArgb(255, 0, 0, 0)
                GraphControl.PeAnnotation.Table.Justification(0, 1) = CType(0, Gigasoft.ProEssentials.Enums.TAJustification)
                For i = 1 To AppState.ClusterCount
                    If i = 1 Then
                        GraphControl.PeAnnotation.Table.Text(1, i) = "Change To " & Labels(i) & ":"
                    Else
                        GraphControl.PeAnnotation.Table.Text(1, i) = Labels(i) & " :"
                    End If
                    GraphControl.PeAnnotation.Table.Justification(1, i) = CType(1, Gigasoft.ProEssentials.Enums.TAJustification)
                    GraphControl.PeAnnotation.Table.Text(1, 0) = String.Empty
                Next
                For i = 1 To AppState.ClusterCount
                    GraphControl.PeAnnotation.Table.Justification(2, i) = CType(1, Gigasoft.ProEssentials.Enums.TAJustification)
                    GraphControl.PeAnnotation.Table.Text(2, i) = Str(Counts(i))
                    GraphControl.PeAnnotation.Table.Text(2, 0) = String.Empty
                Next
            End If

            ' The image is rebuilt and plotting method 7 is set before Refresh, so the redraw
            ' shows the new shares, labels and markers.
            GraphControl.PeFunction.ReinitializeResetImage()
            GraphControl.PePlot.Method = CType(7, Gigasoft.ProEssentials.Enums.SGraphPlottingMethod)
            GraphControl.Refresh()
        End If

    End Sub

End Class
