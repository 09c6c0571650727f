<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TopicRunDialog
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
    Friend WithEvents TopicsBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents FirstOption As System.Windows.Forms.RadioButton
    Friend WithEvents SecondOption As System.Windows.Forms.RadioButton
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CountsLabel = New System.Windows.Forms.Label()
        Me.TopicsBox = New System.Windows.Forms.NumericUpDown()
        Me.FirstOption = New System.Windows.Forms.RadioButton()
        Me.SecondOption = New System.Windows.Forms.RadioButton()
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
        'TopicsBox
        '
        Me.TopicsBox.Location = New System.Drawing.Point(12, 40)
        Me.TopicsBox.Name = "TopicsBox"
        Me.TopicsBox.Size = New System.Drawing.Size(456, 22)
        Me.TopicsBox.TabIndex = 1
        '
        'FirstOption
        '
        Me.FirstOption.Location = New System.Drawing.Point(12, 68)
        Me.FirstOption.Name = "FirstOption"
        Me.FirstOption.Size = New System.Drawing.Size(456, 22)
        Me.FirstOption.TabIndex = 2
        Me.FirstOption.Text = "Whole corpus"
        '
        'SecondOption
        '
        Me.SecondOption.Location = New System.Drawing.Point(12, 96)
        Me.SecondOption.Name = "SecondOption"
        Me.SecondOption.Size = New System.Drawing.Size(456, 22)
        Me.SecondOption.TabIndex = 3
        Me.SecondOption.Text = "By variable"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(12, 130)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 26)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = "OK"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(108, 130)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(90, 26)
        Me.BackButton.TabIndex = 5
        Me.BackButton.Text = "<<"
        '
        'TopicRunDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 168)
        Me.ControlBox = False
        Me.Controls.Add(Me.CountsLabel)
        Me.Controls.Add(Me.TopicsBox)
        Me.Controls.Add(Me.FirstOption)
        Me.Controls.Add(Me.SecondOption)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "TopicRunDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
