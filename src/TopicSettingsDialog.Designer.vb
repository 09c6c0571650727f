<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TopicSettingsDialog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents CountsLabel As System.Windows.Forms.Label
    Friend WithEvents BetaBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents AlphaBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents IterationsBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents TopicsBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CountsLabel = New System.Windows.Forms.Label()
        Me.BetaBox = New System.Windows.Forms.NumericUpDown()
        Me.AlphaBox = New System.Windows.Forms.NumericUpDown()
        Me.IterationsBox = New System.Windows.Forms.NumericUpDown()
        Me.TopicsBox = New System.Windows.Forms.NumericUpDown()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CountsLabel
        '
        Me.CountsLabel.Location = New System.Drawing.Point(12, 12)
        Me.CountsLabel.Name = "CountsLabel"
        Me.CountsLabel.Size = New System.Drawing.Size(456, 20)
        Me.CountsLabel.TabIndex = 0
        '
        'BetaBox
        '
        Me.BetaBox.Location = New System.Drawing.Point(12, 40)
        Me.BetaBox.Name = "BetaBox"
        Me.BetaBox.Size = New System.Drawing.Size(456, 22)
        Me.BetaBox.TabIndex = 1
        '
        'AlphaBox
        '
        Me.AlphaBox.Location = New System.Drawing.Point(12, 68)
        Me.AlphaBox.Name = "AlphaBox"
        Me.AlphaBox.Size = New System.Drawing.Size(456, 22)
        Me.AlphaBox.TabIndex = 2
        '
        'IterationsBox
        '
        Me.IterationsBox.Location = New System.Drawing.Point(12, 96)
        Me.IterationsBox.Name = "IterationsBox"
        Me.IterationsBox.Size = New System.Drawing.Size(456, 22)
        Me.IterationsBox.TabIndex = 3
        '
        'TopicsBox
        '
        Me.TopicsBox.Location = New System.Drawing.Point(12, 124)
        Me.TopicsBox.Name = "TopicsBox"
        Me.TopicsBox.Size = New System.Drawing.Size(456, 22)
        Me.TopicsBox.TabIndex = 4
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(12, 158)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 26)
        Me.OkButton.TabIndex = 5
        Me.OkButton.Text = "OK"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(108, 158)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(90, 26)
        Me.BackButton.TabIndex = 6
        Me.BackButton.Text = "<<"
        '
        'TopicSettingsDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 196)
        Me.ControlBox = False
        Me.Controls.Add(Me.CountsLabel)
        Me.Controls.Add(Me.BetaBox)
        Me.Controls.Add(Me.AlphaBox)
        Me.Controls.Add(Me.IterationsBox)
        Me.Controls.Add(Me.TopicsBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "TopicSettingsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
