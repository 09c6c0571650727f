' The names MainForm's code uses for the controls and state that MainForm.Designer.vb,
' MainForm.2.Designer.vb and MainForm.vb declare under other names.
Partial Friend NotInheritable Class MainForm

    Private ReadOnly Property ButtonToolTip As System.Windows.Forms.ToolTip
        Get
            Return HintToolTip
        End Get
    End Property

    Private ReadOnly Property LevelComboBox As System.Windows.Forms.ComboBox
        Get
            Return SelectionComboBox
        End Get
    End Property

    Private ReadOnly Property SecondAxisComboBox As System.Windows.Forms.ComboBox
        Get
            Return LegendComboBox
        End Get
    End Property

    Private ReadOnly Property ModeListBox As System.Windows.Forms.ComboBox
        Get
            Return SeriesComboBox
        End Get
    End Property

    Private ReadOnly Property RowsButton As System.Windows.Forms.Button
        Get
            Return QuinaryButton
        End Get
    End Property

    Private ReadOnly Property MainPanel As System.Windows.Forms.Panel
        Get
            Return ChartPanel
        End Get
    End Property

    ' The cluster table's size and the run state that BuildChart and ComputeClusters share.
    Private Righe, Modo, NumMatrici, SM, CurrentChartType As Integer

    ' RunClusterAnalysis (DataImportModule.12), which every caller runs just before opening this
    ' window, leaves the clusters-by-variables size of its matrix under these names.
    Private ReadOnly Property numeroRighe As Integer
        Get
            Return AppState.total_active_selected_variables
        End Get
    End Property

    Private ReadOnly Property NumModo As Integer
        Get
            Return AppState.total_categories
        End Get
    End Property
    Private ProcessingActive As Boolean

End Class
