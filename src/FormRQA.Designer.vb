<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRQA
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Chart As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents ThresholdBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents MeasuresLabel As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Chart = New Gigasoft.ProEssentials.Pesgo()
        Me.ThresholdBox = New System.Windows.Forms.NumericUpDown()
        Me.MeasuresLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ThresholdBox
        '
        Me.ThresholdBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThresholdBox.Name = "ThresholdBox"
        Me.ThresholdBox.Size = New System.Drawing.Size(640, 22)
        Me.ThresholdBox.TabIndex = 1
        '
        'MeasuresLabel
        '
        Me.MeasuresLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MeasuresLabel.Name = "MeasuresLabel"
        Me.MeasuresLabel.Size = New System.Drawing.Size(640, 22)
        Me.MeasuresLabel.TabIndex = 2
        '
        'Chart
        '
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart.Name = "Chart"
        Me.Chart.TabIndex = 0
        '
        'FormRQA
        '
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.Chart)
        Me.Controls.Add(Me.ThresholdBox)
        Me.Controls.Add(Me.MeasuresLabel)
        Me.Name = "FormRQA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
