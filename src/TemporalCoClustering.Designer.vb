<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TemporalCoClustering
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents HighBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents CurvesBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HighBox = New System.Windows.Forms.NumericUpDown()
        Me.LowBox = New System.Windows.Forms.NumericUpDown()
        Me.CurvesBox = New System.Windows.Forms.NumericUpDown()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'HighBox
        '
        Me.HighBox.Location = New System.Drawing.Point(12, 12)
        Me.HighBox.Name = "HighBox"
        Me.HighBox.Size = New System.Drawing.Size(456, 22)
        Me.HighBox.TabIndex = 0
        '
        'LowBox
        '
        Me.LowBox.Location = New System.Drawing.Point(12, 40)
        Me.LowBox.Name = "LowBox"
        Me.LowBox.Size = New System.Drawing.Size(456, 22)
        Me.LowBox.TabIndex = 1
        '
        'CurvesBox
        '
        Me.CurvesBox.Location = New System.Drawing.Point(12, 68)
        Me.CurvesBox.Name = "CurvesBox"
        Me.CurvesBox.Size = New System.Drawing.Size(456, 22)
        Me.CurvesBox.TabIndex = 2
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(12, 102)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 26)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(108, 102)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(90, 26)
        Me.BackButton.TabIndex = 4
        Me.BackButton.Text = "<<"
        '
        'TemporalCoClustering
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 140)
        Me.ControlBox = False
        Me.Controls.Add(Me.HighBox)
        Me.Controls.Add(Me.LowBox)
        Me.Controls.Add(Me.CurvesBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "TemporalCoClustering"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
