' Declares a Windows Forms form whose fields hold its buttons, labels, list box, file, font,
' colour and print dialogs, radio buttons, picture boxes, group boxes and a track bar, plus a few
' private state values. The constructor records each new instance in a shared list of weak
' references, then calls InitializeComponent. Dispose releases the components container before the
' base form's own cleanup.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispose releases this container only when it is not Nothing.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _importListButton As System.Windows.Forms.Button
    Friend WithEvents _helpButton As System.Windows.Forms.Button
    Friend WithEvents _cancelledItemsListBox As System.Windows.Forms.ListBox
    Friend WithEvents _exitButton As System.Windows.Forms.Button
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _fontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents _colorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _printDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents _selectedItemsLabel As System.Windows.Forms.Label
    Friend WithEvents _availableItemsLabel As System.Windows.Forms.Label
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _instructionsLabel As System.Windows.Forms.Label
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _waitLabel As System.Windows.Forms.Label
    Friend WithEvents _graphRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents _graphRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents _restartButton As System.Windows.Forms.Button
    Friend WithEvents _clearButton As System.Windows.Forms.Button
    Friend WithEvents _allButton As System.Windows.Forms.Button
    Friend WithEvents _graphRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents _graphGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _graphRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents _graphRadioButton0 As System.Windows.Forms.RadioButton
    Friend WithEvents _vnaLabel As System.Windows.Forms.Label
    Friend WithEvents _netLabel As System.Windows.Forms.Label
    Friend WithEvents _graphmlLabel As System.Windows.Forms.Label
    Friend WithEvents _gmlLabel As System.Windows.Forms.Label
    Friend WithEvents _dlLabel As System.Windows.Forms.Label
    Friend WithEvents _firstPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _secondPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _thirdPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _fourthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _fifthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _sunburstPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _chartsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _galleryLabel As System.Windows.Forms.Label
    Friend WithEvents _analysisButton As System.Windows.Forms.Button
    Friend WithEvents _trackBar As System.Windows.Forms.TrackBar
    Friend WithEvents _fewItemsLabel As System.Windows.Forms.Label
    Friend WithEvents _allItemsLabel As System.Windows.Forms.Label
    Friend WithEvents _wordCloudPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _mdsPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _barChartPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _csvLabel As System.Windows.Forms.Label
    Friend WithEvents _graphRadioButton5 As System.Windows.Forms.RadioButton
    Private _currentIndex As Integer
    Private _chartKind As Short
    Private _exportFolder As String
    Private _listFilePath As String
    Private _indices As Integer()
    ''' <summary>
    ''' The constructor sets this to False before any control is created.
    ''' </summary>
    Private _isLoading As Boolean
    ''' <summary>
    ''' Shared by every ExportForm and locked on itself. The weak references do not keep closed
    ''' forms alive.
    ''' </summary>
    Private Shared _trackedInstances As New List(Of WeakReference)

    Public Sub New()
        ' Tracking runs before InitializeComponent, so the instance is listed even if control
        ' setup throws.
        TrackInstance(Me)
        _isLoading = False
        InitializeComponent()
    End Sub

    ' Keeps a weak reference to each instance, compacting the list when it is full.
    <DebuggerNonUserCode()>
    Private Shared Sub TrackInstance(ByVal value As Object)
        ' Locking on the shared list keeps forms built on different threads from compacting or
        ' adding at the same time.
        SyncLock _trackedInstances
            ' Compaction runs only when the next Add would grow the backing array. For example,
            ' with Capacity 4, four entries and two dead, the list drops to 2 and Capacity becomes
            ' 2. Add then makes Count 3 and the list grows again. On first use Count and Capacity
            ' are both 0, so the loop is skipped and Add allocates.
            If _trackedInstances.Count = _trackedInstances.Capacity Then
                Dim index As Integer = 0
                ' This is an in-place two-pointer pass: i reads each slot, index is the next write
                ' slot, and live references move down in their original order.
                For i As Integer = 0 To _trackedInstances.Count - 1
                    Dim reference As WeakReference = _trackedInstances(i)
                    If reference.IsAlive Then
                        If i <> index Then
                            _trackedInstances(index) = _trackedInstances(i)
                        End If
                        index += 1
                    End If
                Next
                ' Removes the leftover tail after the last live entry, which holds dead or
                ' already-copied references.
                _trackedInstances.RemoveRange(index, _trackedInstances.Count - index)
                ' Setting Capacity to Count means the next Add must reallocate. Compaction then
                ' triggers again once this smaller array fills.
                _trackedInstances.Capacity = _trackedInstances.Count
            End If
            _trackedInstances.Add(New WeakReference(value))
        End SyncLock
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The Finally block makes the base form's cleanup run even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
