' Declares the designer-managed half of the application's main window: a sealed Friend form that
' holds its controls and components as WithEvents fields and releases its component container when
' disposed. Fields without an initializer start as Nothing, zero or False, so the constructor runs
' InitializeComponent before any other code in the form can use the controls. Handlers that name
' these fields in a Handles clause are attached automatically whenever a field is assigned. The
' private fields at the end hold per-form state, and only the compact-mode flag has a starting
' value other than the default.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the container throws, so
        ' the form's own resources are still released.
        Try
            ' The container is disposed only on an explicit Dispose call, where disposing is True,
            ' and only when it is not Nothing. On the finalizer path the managed objects it holds
            ' may already be finalized, so they are left alone.
            If disposing AndAlso _components IsNot Nothing Then
                ' Disposing the container also disposes every component that was added to it.
                _components.Dispose()
            End If
        Finally
            ' The same flag is passed on so the base Form releases its child controls and window
            ' handle under the same rule.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field acts as a property: assigning a new instance detaches Handles-bound
    ''' handlers from the old object and attaches them to the new one, and assigning Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents FrameTabelle As System.Windows.Forms.GroupBox
    Friend WithEvents Partition_Renamed As System.Windows.Forms.Button
    Friend WithEvents KQuality As System.Windows.Forms.Button
    Friend WithEvents Export As System.Windows.Forms.Button
    Friend WithEvents FrameCluster As System.Windows.Forms.Button
    Friend WithEvents RifCorpus As System.Windows.Forms.TextBox
    Friend WithEvents Optimize As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component can supply tip text for any number of controls on the form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ComboCluster As System.Windows.Forms.ComboBox
    Friend WithEvents TastoUscita As System.Windows.Forms.Button
    Friend WithEvents TastoHelp As System.Windows.Forms.Button
    Friend WithEvents TastoEsporta As System.Windows.Forms.Button
    Friend WithEvents Pego1 As Gigasoft.ProEssentials.Pego
    Friend WithEvents Pe3do1 As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents Pesgo1 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Because the dialogs are fields, each one is a single instance that lives as long as the
    ''' form.
    ''' </summary>
    Friend WithEvents SalvaConNomePrint As System.Windows.Forms.PrintDialog
    Friend WithEvents SalvaConNomeColor As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly without Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TastoDisegna As System.Windows.Forms.ComboBox
    Friend WithEvents SalvaConNomeOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SalvaConNomeSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SalvaConNomeFont As System.Windows.Forms.FontDialog
    Friend WithEvents SelGraf As System.Windows.Forms.ComboBox
    Friend WithEvents FrameGrafici As System.Windows.Forms.GroupBox
    Friend WithEvents ComboPrimo As System.Windows.Forms.ComboBox
    Friend WithEvents FrameX As System.Windows.Forms.GroupBox
    Friend WithEvents ComboSecondo As System.Windows.Forms.ComboBox
    Friend WithEvents FrameY As System.Windows.Forms.GroupBox
    Friend WithEvents Pepco1 As Gigasoft.ProEssentials.Pepco
    Friend WithEvents PanelOutput As System.Windows.Forms.Panel
    Friend WithEvents PanelTools As System.Windows.Forms.Panel
    Friend WithEvents PanelPuls As System.Windows.Forms.Panel
    Friend WithEvents cmdWeight As System.Windows.Forms.Button
    Friend WithEvents CmdDendro As System.Windows.Forms.Button
    Friend WithEvents FramVar As System.Windows.Forms.GroupBox
    Friend WithEvents NewView As System.Windows.Forms.ComboBox
    Friend WithEvents LabMtCl As System.Windows.Forms.Label
    Friend WithEvents TastoSalva As System.Windows.Forms.Button
    Friend WithEvents OverTree As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This field is typed as a ToolStripSplitButton, so clicking its main part raises ButtonClick,
    ''' and its arrow opens a drop-down.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents NButton3d As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents ImageListGallery As System.Windows.Forms.ImageList
    ''' <summary>
    ''' There are 45 numbered gallery items: NGalleryItem1 to NGalleryItem44 here and NGalleryItem45
    ''' after the panel. They are separate fields rather than an array, so each one must be
    ''' referenced by its own name.
    ''' </summary>
    Friend WithEvents NGalleryItem1 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem2 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem3 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem4 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem5 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem6 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem7 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem8 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem9 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem10 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem11 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem12 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem13 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem14 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem15 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem16 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem17 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem18 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem19 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem20 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem21 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem22 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem23 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem24 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem25 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem26 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem27 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem28 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem29 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem30 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem31 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem32 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem33 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem34 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem35 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem36 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem37 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem38 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem39 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem40 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem41 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem42 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem43 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem44 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents PanelGallery As System.Windows.Forms.Panel
    Friend WithEvents NGalleryPanel1 As Nevron.UI.WinForm.Controls.NGalleryPanel
    Friend WithEvents NGalleryItem45 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents LabelGallery As System.Windows.Forms.Label
    Friend WithEvents PictGallery As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' None of these state fields has an initializer, so each starts at its type's default: Nothing
    ''' for String, 0 for the numeric types.
    ''' </summary>
    Private _lastText As String
    Private MaxInputValue As Integer
    ''' <summary>
    ''' _threshold is a Single, so it holds about seven significant digits. Comparing it with exact
    ''' decimal values can miss by a rounding step.
    ''' </summary>
    Private _threshold As Single
    Private _rowIndex As Integer
    Private DataPointCount As Integer
    Private PlotLabel As String
    Private FirstMenuText As String
    Private SecondMenuText As String
    Private ItemValue As Integer
    ''' <summary>
    ''' _itemCount is a Short, limited to -32768 through 32767. VB checks integer overflow by
    ''' default, so assigning an Integer such as 40000 to it throws an OverflowException rather than
    ''' wrapping.
    ''' </summary>
    Private _itemCount As Short
    Private TotalValue As Single
    Private AnnotationIndex As Integer
    ''' <summary>
    ''' This is the only field with an initializer. It is already True when the constructor body
    ''' runs, before InitializeComponent, so code reached from there sees compact mode on.
    ''' </summary>
    Private _compactMode As Boolean = True

    ''' <summary>
    ''' Code that reads or configures the controls has to come after the InitializeComponent call,
    ''' because the fields have no instances before it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
