<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorking
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents WorkingBar As System.Windows.Forms.ProgressBar
    Friend WithEvents StopButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.WorkingBar = New System.Windows.Forms.ProgressBar()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'WorkingBar
        '
        Me.WorkingBar.Location = New System.Drawing.Point(12, 14)
        Me.WorkingBar.Name = "WorkingBar"
        Me.WorkingBar.Size = New System.Drawing.Size(240, 20)
        Me.WorkingBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.WorkingBar.TabIndex = 0
        '
        'StopButton
        '
        Me.StopButton.Location = New System.Drawing.Point(262, 11)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(80, 26)
        Me.StopButton.TabIndex = 1
        Me.StopButton.Text = "X"
        '
        'frmWorking
        '
        Me.ClientSize = New System.Drawing.Size(354, 48)
        Me.ControlBox = False
        Me.Controls.Add(Me.WorkingBar)
        Me.Controls.Add(Me.StopButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmWorking"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
