<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChoiceDialog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents AllVariablesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AllVariablesCheck = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'AllVariablesCheck
        '
        Me.AllVariablesCheck.Location = New System.Drawing.Point(12, 12)
        Me.AllVariablesCheck.Name = "AllVariablesCheck"
        Me.AllVariablesCheck.Size = New System.Drawing.Size(456, 22)
        Me.AllVariablesCheck.TabIndex = 0
        Me.AllVariablesCheck.Text = "All variables"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(12, 46)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 26)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(108, 46)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(90, 26)
        Me.BackButton.TabIndex = 2
        Me.BackButton.Text = "<<"
        '
        'ChoiceDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 84)
        Me.ControlBox = False
        Me.Controls.Add(Me.AllVariablesCheck)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ChoiceDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
