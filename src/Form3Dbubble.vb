' Declares a Windows Forms form that holds Nevron chart, preview and editor controls, together
' with numeric, radio and button inputs for projection angles, zoom, axis sizes, overlap display
' and an XZ plane. Alongside the controls it keeps a chart reference, a bubble series and text
' styles as private state. The constructor builds the controls, and Dispose tears down the
' component container before the base form.
Imports Nevron.GraphicsCore
Imports Nevron.Chart.Editors
Imports Nevron.Chart
Imports Nevron.Chart.WinForm
Imports Nevron.UI.WinForm.Controls

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form3Dbubble
    Inherits Form

    ''' <summary>
    ''' Component container released in Dispose; it may be Nothing, so it is checked before use.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    Friend WithEvents NChartPreviewControl1 As NChartPreviewControl
    Friend WithEvents NChartPreviewControl2 As NChartPreviewControl
    Friend WithEvents NChartControlEditorUC1 As NChartControlEditorUC
    Friend WithEvents NChartPreviewControl3 As NChartPreviewControl
    Friend WithEvents NChartControl2 As Nevron.Chart.WinForm.NChartControl
    Friend WithEvents label4 As Label
    Friend WithEvents label1 As Label
    Friend WithEvents label2 As Label
    Friend WithEvents ProjectionParametersGroupBox As NGroupBox
    Friend WithEvents ZoomUpDown As NNumericUpDown
    Friend WithEvents ElevationUpDown As NNumericUpDown
    Friend WithEvents RotationUpDown As NNumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents NGroupBox1 As NGroupBox
    Friend WithEvents Radio3d As RadioButton
    Friend WithEvents Radio2d As RadioButton
    Friend WithEvents NNumericUpDown1 As NNumericUpDown
    Friend WithEvents Label14 As Label
    Friend WithEvents dataLabelStyleButton As NButton
    Friend WithEvents Xwidht As NNumericUpDown
    Friend WithEvents Zdepth As NNumericUpDown
    Friend WithEvents Yheight As NNumericUpDown
    Friend WithEvents ExportImg As NButton
    Friend WithEvents ExportData As NButton
    Friend WithEvents Button1 As Button
    Friend WithEvents mOverlap As NGroupBox
    Friend WithEvents OverHide As RadioButton
    Friend WithEvents OverShow As RadioButton
    Friend WithEvents NNumericUpDown2 As NNumericUpDown
    Friend WithEvents Label9 As Label
    Friend WithEvents NGroupXZ As NGroupBox
    Friend WithEvents XZPlaneValueNumericUpDown As NNumericUpDown
    Friend WithEvents XZon As RadioButton
    Friend WithEvents XZoff As RadioButton
    Friend WithEvents NNumericUpDown5 As NNumericUpDown
    Friend WithEvents Label11 As Label
    Friend WithEvents NGroupXY As NGroupBox
    ''' <summary>
    ''' Starts as Nothing; code that reads it must run only after it is assigned.
    ''' </summary>
    Private _chart As NChart
    ''' <summary>
    ''' Field initializers run before the constructor body, so this series and the title style
    ''' already exist when InitializeComponent runs.
    ''' </summary>
    Private _bubbleSeries As NBubbleSeries = New NBubbleSeries()
    Private _dataLabelStyle As NDataLabelStyle
    Private _titleTextStyle As NTextStyle = New NTextStyle()
    ''' <summary>
    ''' Explicitly Nothing at start, unlike the title style, so users must check it or assign it
    ''' first.
    ''' </summary>
    Private _labelTextStyle As NTextStyle = Nothing

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, as from a finalizer, managed components are skipped.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' In Finally so the base form is always disposed, even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
