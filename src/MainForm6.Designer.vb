<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents _corpusRefBox As System.Windows.Forms.TextBox
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _helpButton As System.Windows.Forms.Button
    Friend WithEvents _imageList As System.Windows.Forms.ImageList
    Friend WithEvents _printSaveDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents _colorSaveDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _fontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents _resultsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _outputPanel As System.Windows.Forms.Panel
    Friend WithEvents _toolsPanel As System.Windows.Forms.Panel
    Friend WithEvents _pulsePanel As System.Windows.Forms.Panel
    Friend WithEvents _saveXlsButton As System.Windows.Forms.Button
    Friend WithEvents _gridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _gridMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _gridMenuItemThree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _cellContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _showValuesItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportXlsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportCsvItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _clickHelpItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rowsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _rowsOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _rowsOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents _rowsLabel As System.Windows.Forms.Label
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _valuesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _valuesOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _valuesOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents _valuesLabel As System.Windows.Forms.Label
    Friend WithEvents _contextLabel As System.Windows.Forms.Label
    Friend WithEvents _contextOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _contextOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents _subsetCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _modCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _varCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _contextGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _subsetHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents _hintLabel As System.Windows.Forms.Label
    Friend WithEvents _subsetLabel As System.Windows.Forms.Label
    Friend WithEvents _subsetOneLabel As System.Windows.Forms.Label
    Friend WithEvents _varLabel As System.Windows.Forms.Label
    Friend WithEvents _tableButton As System.Windows.Forms.Button
    Friend WithEvents _heatMapItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _analysisButton As System.Windows.Forms.Button
    Friend WithEvents _toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _toolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _toolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents _reduceItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _enlargeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _toolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _executeButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents _maxColLabel As System.Windows.Forms.Label
    Friend WithEvents _formCountBox As System.Windows.Forms.TextBox
    Friend WithEvents _lemmaCountBox As System.Windows.Forms.TextBox
    Friend WithEvents _minColLabel As System.Windows.Forms.Label
    Friend WithEvents _topicNumeric As System.Windows.Forms.NumericUpDown

    Private _rowIndex As Integer
    Private _stateTwo As Integer
    Private _colIndex As Integer

End Class
