<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTabDemo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents DemoCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FileBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DemoCombo = New System.Windows.Forms.ComboBox()
        Me.FileBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'DemoCombo
        '
        Me.DemoCombo.Location = New System.Drawing.Point(12, 12)
        Me.DemoCombo.Name = "DemoCombo"
        Me.DemoCombo.Size = New System.Drawing.Size(456, 22)
        Me.DemoCombo.TabIndex = 0
        Me.DemoCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'FileBox
        '
        Me.FileBox.Location = New System.Drawing.Point(12, 46)
        Me.FileBox.Name = "FileBox"
        Me.FileBox.Size = New System.Drawing.Size(360, 22)
        Me.FileBox.TabIndex = 3
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(378, 44)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(90, 26)
        Me.BrowseButton.TabIndex = 4
        Me.BrowseButton.Text = "..."
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(12, 80)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 26)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(108, 80)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(90, 26)
        Me.BackButton.TabIndex = 2
        Me.BackButton.Text = "<<"
        '
        'FormTabDemo
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 118)
        Me.ControlBox = False
        Me.Controls.Add(Me.DemoCombo)
        Me.Controls.Add(Me.FileBox)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FormTabDemo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
