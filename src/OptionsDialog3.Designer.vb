<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsDialog3
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ThresholdBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents CaseCheck As System.Windows.Forms.CheckBox
    Friend WithEvents HighThresholdCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FilterCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ThresholdBox = New System.Windows.Forms.NumericUpDown()
        Me.CaseCheck = New System.Windows.Forms.CheckBox()
        Me.HighThresholdCheckBox = New System.Windows.Forms.CheckBox()
        Me.FilterCheck = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ThresholdBox
        '
        Me.ThresholdBox.Location = New System.Drawing.Point(12, 12)
        Me.ThresholdBox.Name = "ThresholdBox"
        Me.ThresholdBox.Size = New System.Drawing.Size(456, 22)
        Me.ThresholdBox.TabIndex = 0
        '
        'CaseCheck
        '
        Me.CaseCheck.Location = New System.Drawing.Point(12, 40)
        Me.CaseCheck.Name = "CaseCheck"
        Me.CaseCheck.Size = New System.Drawing.Size(456, 22)
        Me.CaseCheck.TabIndex = 1
        Me.CaseCheck.Text = "Case"
        '
        'HighThresholdCheckBox
        '
        Me.HighThresholdCheckBox.Location = New System.Drawing.Point(12, 68)
        Me.HighThresholdCheckBox.Name = "HighThresholdCheckBox"
        Me.HighThresholdCheckBox.Size = New System.Drawing.Size(456, 22)
        Me.HighThresholdCheckBox.TabIndex = 2
        Me.HighThresholdCheckBox.Text = "3.84"
        '
        'FilterCheck
        '
        Me.FilterCheck.Location = New System.Drawing.Point(12, 96)
        Me.FilterCheck.Name = "FilterCheck"
        Me.FilterCheck.Size = New System.Drawing.Size(456, 22)
        Me.FilterCheck.Text = "Filter"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(12, 130)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 26)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(108, 130)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(90, 26)
        Me.BackButton.TabIndex = 4
        Me.BackButton.Text = "<<"
        '
        'OptionsDialog3
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 168)
        Me.ControlBox = False
        Me.Controls.Add(Me.ThresholdBox)
        Me.Controls.Add(Me.CaseCheck)
        Me.Controls.Add(Me.HighThresholdCheckBox)
        Me.Controls.Add(Me.FilterCheck)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "OptionsDialog3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
