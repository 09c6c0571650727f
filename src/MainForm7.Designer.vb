<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RifCorpus As System.Windows.Forms.TextBox
    Friend WithEvents PanPuls As System.Windows.Forms.Panel
    Friend WithEvents TastoUscita As System.Windows.Forms.Button
    Friend WithEvents TastoHelp As System.Windows.Forms.Button
    Friend WithEvents TastoSalva As System.Windows.Forms.Button
    Friend WithEvents Convalida As System.Windows.Forms.Button
    Friend WithEvents SalvaLemmi As System.Windows.Forms.Button
    Friend WithEvents PanTopKey As System.Windows.Forms.Panel
    Friend WithEvents SaveContext As System.Windows.Forms.Button
    Friend WithEvents KComClear As System.Windows.Forms.Button
    Friend WithEvents KTastoAbilita As System.Windows.Forms.Button
    Friend WithEvents NewText As System.Windows.Forms.Button
    Friend WithEvents FrameIndex As System.Windows.Forms.GroupBox
    Friend WithEvents Subcorpus As System.Windows.Forms.ComboBox
    Friend WithEvents KFrameGrafici As System.Windows.Forms.GroupBox
    Friend WithEvents TipoInput As System.Windows.Forms.ComboBox
    Friend WithEvents PanCentrale As System.Windows.Forms.Panel
    Friend WithEvents ApplyModel As System.Windows.Forms.Button
    Friend WithEvents ExportDizio As System.Windows.Forms.Button
    Friend WithEvents SaveClass As System.Windows.Forms.Button
    Friend WithEvents ExpHTML As System.Windows.Forms.Button
    Friend WithEvents TastoAbilita As System.Windows.Forms.Button
    Friend WithEvents Rinomina As System.Windows.Forms.Button
    Friend WithEvents MyAnaco As System.Windows.Forms.Button
    Friend WithEvents BotAnalisi As System.Windows.Forms.Button
    Friend WithEvents ComClear As System.Windows.Forms.Button
    Friend WithEvents ApriAltri As System.Windows.Forms.Button
    Friend WithEvents FrameChart As System.Windows.Forms.GroupBox
    Friend WithEvents mds As System.Windows.Forms.Button
    Friend WithEvents MyIsto As System.Windows.Forms.Button
    Friend WithEvents NewView As System.Windows.Forms.ComboBox
    Friend WithEvents FrameTabelle As System.Windows.Forms.GroupBox
    Friend WithEvents vai As System.Windows.Forms.Button
    Friend WithEvents ContingVariable As System.Windows.Forms.Button
    Friend WithEvents Contingency2 As System.Windows.Forms.Button
    Friend WithEvents Contingency As System.Windows.Forms.Button
    Friend WithEvents _muse_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _muse_1 As System.Windows.Forms.RadioButton
    Friend WithEvents LabMS As System.Windows.Forms.Label
    Friend WithEvents LabNO As System.Windows.Forms.Label
    Friend WithEvents LabSI As System.Windows.Forms.Label
    Friend WithEvents PanelOutput As System.Windows.Forms.Panel
    Friend WithEvents PanelKey As System.Windows.Forms.Panel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents PanTopDizio As System.Windows.Forms.Panel
    Friend WithEvents Spiego2 As System.Windows.Forms.Label
    Friend WithEvents Spiego1 As System.Windows.Forms.Label
    Friend WithEvents LabelAll As System.Windows.Forms.Label
    Friend WithEvents Istruisci3 As System.Windows.Forms.Label
    Friend WithEvents FrameGrafici As System.Windows.Forms.GroupBox
    Friend WithEvents _OptOggetti_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptOggetti_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptOggetti_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Istruisci2 As System.Windows.Forms.Label
    Friend WithEvents Istruisci As System.Windows.Forms.Label
    Friend WithEvents Istruisci4 As System.Windows.Forms.Label
    Friend WithEvents SelIndici As System.Windows.Forms.ComboBox
    Friend WithEvents Svuota As System.Windows.Forms.Button
    Friend WithEvents KIstruisci As System.Windows.Forms.Label
    Friend WithEvents ITEMDISPONIBILI As System.Windows.Forms.Label
    Friend WithEvents LabTemW As System.Windows.Forms.Label
    Friend WithEvents LabAssociate As System.Windows.Forms.Label
    Friend WithEvents KIstruisci2 As System.Windows.Forms.Label
    Friend WithEvents Cancellate As System.Windows.Forms.ListBox
    Friend WithEvents InTesto As System.Windows.Forms.TextBox
    Friend WithEvents OverTree As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents NTabContr As Nevron.UI.WinForm.Controls.NTabControl
    Friend WithEvents NTabPage1 As Nevron.UI.WinForm.Controls.NTabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents NTabPage2 As Nevron.UI.WinForm.Controls.NTabPage
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend CustomRenderer As MainForm7.CorpusState
    Friend WithEvents gbTest As System.Windows.Forms.GroupBox
    Friend WithEvents gbModel As System.Windows.Forms.GroupBox
    Friend WithEvents gbMethod As System.Windows.Forms.GroupBox
    Friend WithEvents rbClass As System.Windows.Forms.RadioButton
    Friend WithEvents rbVariable As System.Windows.Forms.RadioButton
    Friend WithEvents rbNearest As System.Windows.Forms.RadioButton
    Friend WithEvents rbBayes As System.Windows.Forms.RadioButton
    Friend WithEvents NTabPage3 As Nevron.UI.WinForm.Controls.NTabPage
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents btRun As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExportTableInxlsFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportTableIncsvFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickRowsAndCellsForFurtherOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private _dialogResult As Integer
    Private _rowIndex As Integer
    Private _columnIndex As Integer
    Private _buffer As String()
    Private _groupCount As Short
    Private _isDirty As Boolean
    Private _groupIndex As Short
    Private _minSteps As Short
    Private _authorName As String
    Private _accountName As String
    Private _tabRenderer As Nevron.UI.WinForm.Controls.NTabControlRenderer

    Public Sub New()

        _buffer = New String(50) {}

        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
