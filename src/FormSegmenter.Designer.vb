<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSegmenter
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents FileBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FileBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'FileBox
        '
        Me.FileBox.Location = New System.Drawing.Point(12, 12)
        Me.FileBox.Name = "FileBox"
        Me.FileBox.Size = New System.Drawing.Size(456, 22)
        Me.FileBox.TabIndex = 0
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(12, 46)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(90, 26)
        Me.BrowseButton.TabIndex = 1
        Me.BrowseButton.Text = "..."
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(108, 46)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 26)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(204, 46)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(90, 26)
        Me.BackButton.TabIndex = 3
        Me.BackButton.Text = "<<"
        '
        'FormSegmenter
        '
        Me.AcceptButton = Me.BrowseButton
        Me.CancelButton = Me.BackButton
        Me.ClientSize = New System.Drawing.Size(480, 84)
        Me.ControlBox = False
        Me.Controls.Add(Me.FileBox)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FormSegmenter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
