<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColumnCountDialog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ColumnsBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ColumnsBox = New System.Windows.Forms.NumericUpDown()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ColumnsBox
        '
        Me.ColumnsBox.Location = New System.Drawing.Point(12, 12)
        Me.ColumnsBox.Name = "ColumnsBox"
        Me.ColumnsBox.Size = New System.Drawing.Size(456, 22)
        Me.ColumnsBox.TabIndex = 0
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
        'ColumnCountDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 84)
        Me.ControlBox = False
        Me.Controls.Add(Me.ColumnsBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ColumnCountDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
