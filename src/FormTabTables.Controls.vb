Partial Public Class FormTabTables

    ' The code reaches the controls InitializeComponent creates under these names; the three
    ' Pulsante* names are the tool strip buttons TastoHelp, TastoSalva and ToolStripButton3.

    ' TastoHelp is the Close button (its tooltip is Messages(185), the cancel text MainForm10 gives
    ' its CancelButton).
    Private Sub TastoHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TastoHelp.Click
        Me.Close()
    End Sub

    Friend Function GetDataGridView1() As DataGridView
        Return DataGridView1
    End Function

    Friend Function GetDataGridView2() As DataGridView
        Return DataGridView2
    End Function

    Friend Function GetDataGridView3() As DataGridView
        Return DataGridView3
    End Function

    Friend Function GetDataGridView4() As DataGridView
        Return DataGridView4
    End Function

    Friend Function GetDataGridView5() As DataGridView
        Return DataGridView5
    End Function

    Friend Function GetTabControl1() As TabControl
        Return TabControl1
    End Function

    Friend Function GetTabPage2() As TabPage
        Return TabPage2
    End Function

    Friend Function GetTabPage3() As TabPage
        Return TabPage3
    End Function

    Friend Function GetToolStrip1() As ToolStrip
        Return ToolStrip1
    End Function

    Friend Function GetToolStrip2() As ToolStrip
        Return ToolStrip2
    End Function

    Friend Function GetCmdHtml() As ToolStripButton
        Return cmdHTML
    End Function

    Friend Function GetLabStrip() As ToolStripLabel
        Return labStrip
    End Function

    Friend Function GetPulsanteMenu1() As ToolStripButton
        Return TastoHelp
    End Function

    Friend Function GetPulsanteMenu01() As ToolStripButton
        Return TastoSalva
    End Function

    Friend Function GetPulsanteTabOptions() As ToolStripButton
        Return ToolStripButton3
    End Function

End Class
