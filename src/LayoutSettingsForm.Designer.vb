<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayoutSettingsForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ExpFieldBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadiusBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents IterationsBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ExpFieldBox = New System.Windows.Forms.NumericUpDown()
        Me.RadiusBox = New System.Windows.Forms.NumericUpDown()
        Me.IterationsBox = New System.Windows.Forms.NumericUpDown()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ExpFieldBox
        '
        Me.ExpFieldBox.Location = New System.Drawing.Point(12, 12)
        Me.ExpFieldBox.Name = "ExpFieldBox"
        Me.ExpFieldBox.Size = New System.Drawing.Size(456, 22)
        Me.ExpFieldBox.TabIndex = 0
        '
        'RadiusBox
        '
        Me.RadiusBox.Location = New System.Drawing.Point(12, 40)
        Me.RadiusBox.Name = "RadiusBox"
        Me.RadiusBox.Size = New System.Drawing.Size(456, 22)
        Me.RadiusBox.TabIndex = 1
        '
        'IterationsBox
        '
        Me.IterationsBox.Location = New System.Drawing.Point(12, 68)
        Me.IterationsBox.Name = "IterationsBox"
        Me.IterationsBox.Size = New System.Drawing.Size(456, 22)
        Me.IterationsBox.TabIndex = 2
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
        'LayoutSettingsForm
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 140)
        Me.ControlBox = False
        Me.Controls.Add(Me.ExpFieldBox)
        Me.Controls.Add(Me.RadiusBox)
        Me.Controls.Add(Me.IterationsBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "LayoutSettingsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
