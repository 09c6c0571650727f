' FormHost is the program's own My (My.Forms, My.Computer) under another name. Every access
' path hands back the one HostForms, whose properties hand on to the real form in My.Forms.
Friend Module FormHost

    Private ReadOnly _forms As New HostForms

    Friend ReadOnly Property Forms As HostForms
        Get
            Return _forms
        End Get
    End Property

    Friend ReadOnly Property Current As HostForms
        Get
            Return _forms
        End Get
    End Property

    Friend ReadOnly Property Instance As HostForms
        Get
            Return _forms
        End Get
    End Property

    Friend ReadOnly Property MainForm As HostForms
        Get
            Return _forms
        End Get
    End Property

    Friend ReadOnly Property MainWindow As HostForms
        Get
            Return _forms
        End Get
    End Property

    Friend ReadOnly Property Dialogs As HostForms
        Get
            Return _forms
        End Get
    End Property

    Friend ReadOnly Property form_1_T As HostForms
        Get
            Return _forms
        End Get
    End Property

    Friend Function glu() As HostForms
        Return _forms
    End Function

    Friend Function GetInstance() As HostForms
        Return _forms
    End Function

    Friend Function GetEditor() As HostForms
        Return _forms
    End Function

    Friend Function GetMain() As HostForms
        Return _forms
    End Function

    Friend Function GetHost() As HostForms
        Return _forms
    End Function

    Friend Function GetForms() As HostForms
        Return _forms
    End Function

    Friend Function GetComputer() As Microsoft.VisualBasic.Devices.Computer
        Return My.Computer
    End Function

End Module

' The forms behind the names the callers use (My.Forms keeps one default instance of each).
Friend NotInheritable Class HostForms

    ' The main window.
    Friend ReadOnly Property MainWindow As MainForm8
        Get
            Return My.Forms.MainForm8
        End Get
    End Property

    Friend ReadOnly Property Form1 As MainForm8
        Get
            Return My.Forms.MainForm8
        End Get
    End Property

    Friend ReadOnly Property SplitModeForm As MainForm8
        Get
            Return My.Forms.MainForm8
        End Get
    End Property

    Friend ReadOnly Property LauncherForm As MainForm8
        Get
            Return My.Forms.MainForm8
        End Get
    End Property

    Friend ReadOnly Property LoadMainForm As MainForm8
        Get
            Return My.Forms.MainForm8
        End Get
    End Property

    Friend ReadOnly Property StartForm As MainForm8
        Get
            Return My.Forms.MainForm8
        End Get
    End Property

    Friend ReadOnly Property MainForm As MainForm8
        Get
            Return My.Forms.MainForm8
        End Get
    End Property

    Friend ReadOnly Property StandaloneQualityMap As MainForm8
        Get
            Return My.Forms.MainForm8
        End Get
    End Property

    Friend ReadOnly Property gny As MainForm8
        Get
            Return My.Forms.MainForm8
        End Get
    End Property

    Friend Function GetMainForm() As MainForm8
        Return My.Forms.MainForm8
    End Function

    Friend Function GetDeskControl() As MainForm8
        Return My.Forms.MainForm8
    End Function

    Friend ReadOnly Property barra As ProgressBar
        Get
            Return My.Forms.MainForm8.WaitProgressBar
        End Get
    End Property

    ' The progress / three-way choice window.
    Friend ReadOnly Property MainForm2 As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property gnt As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property ProgressForm As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property Progress As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property ProgressDialog As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property ProgressWindow As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property WaitForm As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property WaitWindow As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property ChoiceDialog As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property OptionsDialog As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property VariableSelection As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property InfoBox As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property DbManaCo As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend ReadOnly Property ResultsForm As MainForm2
        Get
            Return My.Forms.MainForm2
        End Get
    End Property

    Friend Function GetProgressForm() As MainForm2
        Return My.Forms.MainForm2
    End Function

    Friend Function GetProgress() As MainForm2
        Return My.Forms.MainForm2
    End Function

    Friend Function GetWaitForm() As MainForm2
        Return My.Forms.MainForm2
    End Function

    Friend Function GetToolWindow() As MainForm2
        Return My.Forms.MainForm2
    End Function

    Friend Function GetConnection() As MainForm2
        Return My.Forms.MainForm2
    End Function

    ' The word-network tables window.
    Friend ReadOnly Property TablesForm As FormTabTables
        Get
            Return My.Forms.FormTabTables
        End Get
    End Property

    Friend Function GetTableForm() As FormTabTables
        Return My.Forms.FormTabTables
    End Function

    ' The other windows, under the names their callers use.
    Friend ReadOnly Property DetailForm As InputDialog
        Get
            Return My.Forms.InputDialog
        End Get
    End Property

    Friend ReadOnly Property StatusForm As InputDialog
        Get
            Return My.Forms.InputDialog
        End Get
    End Property

    Friend ReadOnly Property CodeMenuForm As MainForm9
        Get
            Return My.Forms.MainForm9
        End Get
    End Property

    Friend ReadOnly Property goq As MainForm4
        Get
            Return My.Forms.MainForm4
        End Get
    End Property

    Friend ReadOnly Property gor As DB_Document_Filter_Form
        Get
            Return My.Forms.DB_Document_Filter_Form
        End Get
    End Property

    Friend ReadOnly Property DB_Document_Filter_Form As DB_Document_Filter_Form
        Get
            Return My.Forms.DB_Document_Filter_Form
        End Get
    End Property

    Friend ReadOnly Property got As TopicRunDialog
        Get
            Return My.Forms.TopicRunDialog
        End Get
    End Property

    Friend ReadOnly Property gpi As TopicSettingsDialog
        Get
            Return My.Forms.TopicSettingsDialog
        End Get
    End Property

    Friend ReadOnly Property gpb As ColumnCountDialog
        Get
            Return My.Forms.ColumnCountDialog
        End Get
    End Property

    Friend ReadOnly Property TemporalCoClustering As TemporalCoClustering
        Get
            Return My.Forms.TemporalCoClustering
        End Get
    End Property

    ' MainForm10's names for the shared list dialog that AppState.DialogMode (emu) 22, 51, 77
    ' and 78 drive: MainForm4 reads those modes.
    Friend ReadOnly Property SettingsDialog As MainForm4
        Get
            Return My.Forms.MainForm4
        End Get
    End Property

    Friend ReadOnly Property DialogForm As MainForm4
        Get
            Return My.Forms.MainForm4
        End Get
    End Property

    Friend ReadOnly Property LayoutSettingsForm As LayoutSettingsForm
        Get
            Return My.Forms.LayoutSettingsForm
        End Get
    End Property

    Friend ReadOnly Property p20_3 As ExportForm
        Get
            Return My.Forms.ExportForm
        End Get
    End Property

    Friend ReadOnly Property Tier_Selection_Form As Tier_Selection_Form
        Get
            Return My.Forms.Tier_Selection_Form
        End Get
    End Property

    ' MainForm8.5 reads the variable and value it picks (ekz(2), ekz(3)), as after the document filter.
    Friend ReadOnly Property TextBuilder As DB_Document_Filter_Form
        Get
            Return My.Forms.DB_Document_Filter_Form
        End Get
    End Property

    Friend ReadOnly Property TableViewerForm As TableViewerForm
        Get
            Return My.Forms.TableViewerForm
        End Get
    End Property

    ' MainForm8.6 reads the variable and value it picks (ekz(2), ekz(3)), as after the document filter.
    Friend ReadOnly Property SelectionDialog As DB_Document_Filter_Form
        Get
            Return My.Forms.DB_Document_Filter_Form
        End Get
    End Property

    Friend ReadOnly Property PrintForm As PrintForm
        Get
            Return My.Forms.PrintForm
        End Get
    End Property

    Friend ReadOnly Property PathInput As PathDialog
        Get
            Return My.Forms.PathDialog
        End Get
    End Property

    Friend ReadOnly Property PathDialog As PathDialog
        Get
            Return My.Forms.PathDialog
        End Get
    End Property

    Friend ReadOnly Property PairingDialog As FormTabTables
        Get
            Return My.Forms.FormTabTables
        End Get
    End Property

    Friend ReadOnly Property MatrixForm As FormTabTables
        Get
            Return My.Forms.FormTabTables
        End Get
    End Property

    Friend ReadOnly Property OptionsForm As OptionsDialog3
        Get
            Return My.Forms.OptionsDialog3
        End Get
    End Property

    ' MainForm.4's name for MainForm4 in its eng mode: RunUpdateCheck needs the table 858405888
    ' that MainForm4 rebuilds there from 858405910 or 858406122, as its own choice (LemmiNormalized) picks.
    Friend ReadOnly Property InfoBoxForm As MainForm4
        Get
            Return My.Forms.MainForm4
        End Get
    End Property

    Friend ReadOnly Property ChartOptionsForm As ChartOptionsForm
        Get
            Return My.Forms.ChartOptionsForm
        End Get
    End Property

    Friend Function GetGridForm() As TableViewerForm
        Return My.Forms.TableViewerForm
    End Function

End Class
