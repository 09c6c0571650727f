' Recurrence quantification of the similarity pairs MainForm10 computes (the cosine table,
' StringTable2 id 858391798, or with AppState.UsePairMode the pair table, id 858520971; rows:
' item, item, similarity). Two different items recur when their similarity reaches the threshold; the plot
' shows the recurrent pairs and the label the recurrence rate and the determinism (the share of
' recurrent points on diagonal lines of two or more; the main diagonal is left out).
Partial Class FormRQA

    Private _pairs As DataTable

    Friend RecurrenceRate As Double
    Friend Determinism As Double

    Private Sub FormRQA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MainForm10.41's third option opens this window with CanRun set, once ReportBuilder.BuildReport
        ' has left the measures of the cluster table in ekz(21..32); the first option opens it with CanRun False.
        If AppState.CanRun Then
            MeasuresLabel.AutoSize = True
            MeasuresLabel.Text = String.Join(vbCrLf, AppState.ekz, 21, 12)
            Exit Sub
        End If
        Dim name As String = If(AppState.UsePairMode, StringTable2.GetText(858520971), StringTable2.GetText(858391798))
        FillFrom(AppState.LoadTable("SELECT * FROM [" & name.Replace("]", "]]") & "]"))
    End Sub

    Private Sub ThresholdBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThresholdBox.ValueChanged
        If _pairs IsNot Nothing Then FillFrom(_pairs)
    End Sub

    Friend Sub FillFrom(ByVal pairs As DataTable)
        ThresholdBox.DecimalPlaces = 2 : ThresholdBox.Increment = 0.05D : ThresholdBox.Maximum = 1
        If _pairs Is Nothing Then ThresholdBox.Value = 0.5D
        _pairs = pairs
        ' The items are numbered in the order the pair writers walk them (DataImportModule.3: rows by
        ' i, then by j, with i before j), recovered from the rows: each row's i comes before its j, and
        ' each row's i (or, under the same i, its j) before the next row's; rows out of that order give
        ' way to the first item not yet numbered.
        Dim following As New Dictionary(Of String, List(Of String)), preceding As New Dictionary(Of String, Integer)
        Dim previous As DataRow = Nothing
        For Each row As DataRow In pairs.Rows
            For k As Integer = 0 To 1
                If Not preceding.ContainsKey(CStr(row(k))) Then preceding.Add(CStr(row(k)), 0) : following.Add(CStr(row(k)), New List(Of String))
            Next
            Dim links As New List(Of String()) From {New String() {CStr(row(0)), CStr(row(1))}}
            If previous IsNot Nothing Then links.Add(If(CStr(previous(0)) = CStr(row(0)), New String() {CStr(previous(1)), CStr(row(1))}, New String() {CStr(previous(0)), CStr(row(0))}))
            For Each link As String() In links
                following(link(0)).Add(link(1)) : preceding(link(1)) += 1
            Next
            previous = row
        Next
        Dim index As New Dictionary(Of String, Integer)
        While index.Count < preceding.Count
            Dim item As String = preceding.Keys.FirstOrDefault(Function(name) Not index.ContainsKey(name) AndAlso preceding(name) <= 0)
            If item Is Nothing Then item = preceding.Keys.First(Function(name) Not index.ContainsKey(name))
            index.Add(item, index.Count)
            For Each name As String In following(item) : preceding(name) -= 1 : Next
        End While
        Dim n As Integer = index.Count
        Dim recur(n, n) As Boolean
        For Each row As DataRow In pairs.Rows
            If CDbl(row(2)) >= ThresholdBox.Value Then
                recur(index(CStr(row(0))), index(CStr(row(1)))) = True
                recur(index(CStr(row(1))), index(CStr(row(0)))) = True
            End If
        Next
        Dim points, onLines As Integer
        Chart.PeString.MainTitle = AppState.ekz(39)
        Chart.PeData.Subsets = 1
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                If recur(i, j) Then
                    Chart.PeData.X(0, points) = i + 1
                    Chart.PeData.Y(0, points) = j + 1
                    points += 1
                    If (i > 0 AndAlso j > 0 AndAlso recur(i - 1, j - 1)) OrElse recur(i + 1, j + 1) Then onLines += 1
                End If
            Next
        Next
        Chart.PeData.Points = points
        RecurrenceRate = If(n < 2, 0, points / (n * (n - 1)))
        Determinism = If(points = 0, 0, onLines / points)
        MeasuresLabel.Text = "RR " & Format(RecurrenceRate, "0.000") & "   DET " & Format(Determinism, "0.000")
        Chart.PeFunction.ReinitializeResetImage()
    End Sub

End Class
