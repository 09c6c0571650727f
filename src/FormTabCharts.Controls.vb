Partial Public Class FormTabCharts

    ' The code reaches the controls InitializeComponent creates (Pego1, Pepco1, Pesgo1, cmdHisto,
    ' CmdPie, cmdAggrega, ToolStrip1, TastoSalva, btnSave) under these names.

    Friend Function GetPegoControl() As Gigasoft.ProEssentials.Pego
        Return Pego1
    End Function

    Friend Sub SetPegoControl(ByVal chart As Gigasoft.ProEssentials.Pego)
        Pego1 = chart
    End Sub

    Friend Function GetPepcoControl() As Gigasoft.ProEssentials.Pepco
        Return Pepco1
    End Function

    Friend Function GetPesgoControl() As Gigasoft.ProEssentials.Pesgo
        Return Pesgo1
    End Function

    Friend Sub SetPesgoControl(ByVal chart As Gigasoft.ProEssentials.Pesgo)
        Pesgo1 = chart
    End Sub

    Friend Function GetHistoButton() As ToolStripButton
        Return cmdHisto
    End Function

    Friend Function GetPieButton() As ToolStripButton
        Return CmdPie
    End Function

    Friend Function GetAggregaButton() As ToolStripButton
        Return cmdAggrega
    End Function

    Friend Function GetToolStrip() As ToolStrip
        Return ToolStrip1
    End Function

    Friend Function GetSaveButton() As ToolStripButton
        Return TastoSalva
    End Function

    Friend Function GetExportButton() As ToolStripButton
        Return btnSave
    End Function

    ' FormTabCharts.2, .7, .8 and .12 name the same controls without Get.

    Friend Function PegoControl() As Gigasoft.ProEssentials.Pego
        Return Pego1
    End Function

    Friend Function PepcoControl() As Gigasoft.ProEssentials.Pepco
        Return Pepco1
    End Function

    Friend Function PesgoControl() As Gigasoft.ProEssentials.Pesgo
        Return Pesgo1
    End Function

    ' FormTabCharts.12's survey and extended charts are the same two controls.

    Friend Function PeChartSurvey() As Gigasoft.ProEssentials.Pego
        Return Pego1
    End Function

    Friend Function PeChartExtended() As Gigasoft.ProEssentials.Pepco
        Return Pepco1
    End Function

    Friend Function HistoButton() As ToolStripButton
        Return cmdHisto
    End Function

    Friend Function PieButton() As ToolStripButton
        Return CmdPie
    End Function

    Friend Function AggregaButton() As ToolStripButton
        Return cmdAggrega
    End Function

    ' The contents table FormTabCharts.4 reads the document annotations from.
    Private gTb_Contents As String

End Class
