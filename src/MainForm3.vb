' Declares the controls of a Windows Forms dialog as WithEvents fields, along with a few private
' fields for per-instance text, counter and path state. The constructor calls InitializeComponent,
' the designer's setup routine, before anything else. Dispose first releases the optional
' components container and then always hands off to the base Form disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets handlers elsewhere in the partial class bind through
    ''' Handles clauses, and assigning a new control to one of these fields moves those handlers to
    ''' the new instance automatically.
    ''' </summary>
    Friend WithEvents FrCorpus As System.Windows.Forms.GroupBox
    Friend WithEvents valLabCorpusPath As System.Windows.Forms.TextBox
    Friend WithEvents LabIdNum As System.Windows.Forms.Label
    Friend WithEvents valLabIdNum As System.Windows.Forms.Label
    Friend WithEvents valLabNVariabili As System.Windows.Forms.Label
    Friend WithEvents LabNVariabili As System.Windows.Forms.Label
    Friend WithEvents LabCorpusPath As System.Windows.Forms.Label
    Friend WithEvents valLabNTesti As System.Windows.Forms.Label
    Friend WithEvents valLabCorpusDim As System.Windows.Forms.Label
    Friend WithEvents val_labCorpus As System.Windows.Forms.Label
    Friend WithEvents LabNTesti As System.Windows.Forms.Label
    Friend WithEvents LabCorpusDim As System.Windows.Forms.Label
    Friend WithEvents labCorpus As System.Windows.Forms.Label
    Friend WithEvents LabLemmaMain As System.Windows.Forms.Label
    ''' <summary>
    ''' The numeric suffix separates the options of one choice. RadioButtons sharing a parent
    ''' container with AutoCheck on are mutually exclusive, so each choice needs its own GroupBox or
    ''' panel.
    ''' </summary>
    Friend WithEvents _OptLem1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptLem1_0 As System.Windows.Forms.RadioButton
    Friend WithEvents LabelNoLem1 As System.Windows.Forms.Label
    Friend WithEvents LabelYesLem1 As System.Windows.Forms.Label
    Friend WithEvents lemArrow As System.Windows.Forms.PictureBox
    Friend WithEvents TastoHelp As System.Windows.Forms.Button
    Friend WithEvents TastoAbilita As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents FrSegment As System.Windows.Forms.GroupBox
    Friend WithEvents _OptSeg_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptSeg_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptSeg_2 As System.Windows.Forms.RadioButton
    Friend WithEvents LabCoccSeg As System.Windows.Forms.Label
    Friend WithEvents LabChuncks As System.Windows.Forms.Label
    Friend WithEvents LabSentences As System.Windows.Forms.Label
    Friend WithEvents LabParagraphs As System.Windows.Forms.Label
    Friend WithEvents FrStopWord As System.Windows.Forms.GroupBox
    Friend WithEvents _OptStop_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptStop_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptStop_0 As System.Windows.Forms.RadioButton
    Friend WithEvents LabStopNo As System.Windows.Forms.Label
    Friend WithEvents LabStopWord As System.Windows.Forms.Label
    Friend WithEvents LabstpwAdvanc As System.Windows.Forms.Label
    Friend WithEvents LabStopwBase As System.Windows.Forms.Label
    Friend WithEvents FrMultiword As System.Windows.Forms.GroupBox
    Friend WithEvents _OptMulti_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptMulti_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptMulti_1 As System.Windows.Forms.RadioButton
    Friend WithEvents LabMultNo As System.Windows.Forms.Label
    Friend WithEvents LabMultiw As System.Windows.Forms.Label
    Friend WithEvents LabMultiBase As System.Windows.Forms.Label
    Friend WithEvents LabMultiAdvanced As System.Windows.Forms.Label
    Friend WithEvents FrLemma As System.Windows.Forms.GroupBox
    Friend WithEvents _OptLemma2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptLemma2_0 As System.Windows.Forms.RadioButton
    Friend WithEvents LabArrowLem As System.Windows.Forms.Label
    Friend WithEvents LabLanguage2 As System.Windows.Forms.Label
    Friend WithEvents labYesLem2 As System.Windows.Forms.Label
    Friend WithEvents labNoLem2 As System.Windows.Forms.Label
    Friend WithEvents LabUser As System.Windows.Forms.Label
    ''' <summary>
    ''' ToolTip is a component rather than a control, so it is not placed among a container's child
    ''' controls and holds tip text for other controls.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FrTwitter As System.Windows.Forms.GroupBox
    Friend WithEvents _OpTwit_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OpTwit_2 As System.Windows.Forms.RadioButton
    Friend WithEvents FrSelKeyWords As System.Windows.Forms.GroupBox
    Friend WithEvents Labchi As System.Windows.Forms.Label
    Friend WithEvents LabCriterio As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown exposes its Value as Decimal, so code that needs a whole count has to convert
    ''' it explicitly.
    ''' </summary>
    Friend WithEvents cmbMaxItems As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabMaxItems As System.Windows.Forms.Label
    Friend WithEvents LabOcc As System.Windows.Forms.Label
    Friend WithEvents _OptiKey_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptiKey_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Labtf As System.Windows.Forms.Label
    Friend WithEvents _OptiKey_0 As System.Windows.Forms.RadioButton
    Friend WithEvents labSogliaInf As System.Windows.Forms.Label
    Friend WithEvents showmore As System.Windows.Forms.Button
    Friend WithEvents TextHelp As System.Windows.Forms.Label
    Friend WithEvents labLang1 As System.Windows.Forms.Label
    Friend WithEvents vallbLang1 As System.Windows.Forms.Label
    Friend WithEvents btOneText As System.Windows.Forms.Button
    Friend WithEvents btHyperlink As System.Windows.Forms.Button

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so only this class reaches them. String
    ''' fields start as Nothing and the Integer starts at 0.
    ''' </summary>
    Dim _pendingText As String
    Dim _counter As Integer
    Dim _lastMessage As String
    Dim _pendingFilePath As String

    ''' <summary>
    ''' Field initializers run before the constructor body, so any handler that reads this flag
    ''' while InitializeComponent is still running sees False.
    ''' </summary>
    Dim _isInitialized As Boolean = False

    ''' <summary>
    ''' A handler that fires while InitializeComponent is running may reach a control that has not
    ''' been created yet, so code placed before or inside that call must not assume the form is
    ''' complete.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This attribute makes the debugger step over the method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base disposal runs even if disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' must not be touched. The null check covers a form whose container was never created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The base Form disposal tears down the window handle and its child controls, and it
            ' must run on both the managed and the finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
