<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfirmDialog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents FirstOption As System.Windows.Forms.RadioButton
    Friend WithEvents SecondOption As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdOption As System.Windows.Forms.RadioButton
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FirstOption = New System.Windows.Forms.RadioButton()
        Me.SecondOption = New System.Windows.Forms.RadioButton()
        Me.ThirdOption = New System.Windows.Forms.RadioButton()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'FirstOption
        '
        Me.FirstOption.Location = New System.Drawing.Point(12, 12)
        Me.FirstOption.Name = "FirstOption"
        Me.FirstOption.Size = New System.Drawing.Size(456, 22)
        Me.FirstOption.TabIndex = 0
        Me.FirstOption.Text = "1"
        '
        'SecondOption
        '
        Me.SecondOption.Location = New System.Drawing.Point(12, 40)
        Me.SecondOption.Name = "SecondOption"
        Me.SecondOption.Size = New System.Drawing.Size(456, 22)
        Me.SecondOption.TabIndex = 1
        Me.SecondOption.Text = "2"
        '
        'ThirdOption
        '
        Me.ThirdOption.Location = New System.Drawing.Point(12, 68)
        Me.ThirdOption.Name = "ThirdOption"
        Me.ThirdOption.Size = New System.Drawing.Size(456, 22)
        Me.ThirdOption.TabIndex = 2
        Me.ThirdOption.Text = "3"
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
        'ConfirmDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 140)
        Me.ControlBox = False
        Me.Controls.Add(Me.FirstOption)
        Me.Controls.Add(Me.SecondOption)
        Me.Controls.Add(Me.ThirdOption)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ConfirmDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
