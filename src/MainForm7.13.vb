Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>The three word modes are one choice, as HandleModeChange reads them and ReloadSelection checks the last one again: checking one clears the other two, and clicking the checked one keeps it checked (the run reads the three, MainForm7.6).</summary>
    Private Sub KeepOneWordMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles SingleWordsMenuItem.CheckedChanged, CoOccurrenceMenuItem.CheckedChanged, ContextWordsMenuItem.CheckedChanged
        If Not CType(sender, ToolStripMenuItem).Checked Then
            If Not (SingleWordsMenuItem.Checked Or CoOccurrenceMenuItem.Checked Or ContextWordsMenuItem.Checked) Then CType(sender, ToolStripMenuItem).Checked = True
            Return
        End If
        For Each item As ToolStripMenuItem In {SingleWordsMenuItem, CoOccurrenceMenuItem, ContextWordsMenuItem}
            If item IsNot sender Then item.Checked = False
        Next
    End Sub

    ''' <summary>The word grid's look: the word column in bold, rows in alternating colours.</summary>
    Private Sub FormatWordsGrid(ByVal grid As DataGridView)
        grid.Columns(0).DefaultCellStyle.Font = New Font(grid.Font, FontStyle.Bold)
        grid.RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.Lavender
    End Sub

    ''' <summary>
    ''' Reads the vector of the word in Parameters(9): the first column of the rows of the query
    ''' just counted (AppState.ProbePath), as many as the array holds.
    ''' </summary>
    Private Sub LoadWordVector(ByVal values() As Double)
        Dim table As DataTable = AppState.GetTable(AppState.ProbePath)
        For i As Integer = 0 To Math.Min(UBound(values), table.Rows.Count - 1)
            values(i) = CDbl(table.Rows(i)(0))
        Next
    End Sub

    ''' <summary>
    ''' The pairs GenerateReport has just counted are what the report reads, so nothing more is
    ''' prepared here and the report goes on (a ReadMode of 14 would stop it).
    ''' </summary>
    Private Sub PrepareStatistics()
    End Sub

    ''' <summary>
    ''' A new choice in ComboBox5 starts the word cluster over: the result panel stays hidden until
    ''' a word is checked in the list again, and ComboBox4 is usable only while it lists words.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        Panel8.Visible = False
        ComboBox4.Enabled = ComboBox4.Items.Count > 0
    End Sub

End Class
