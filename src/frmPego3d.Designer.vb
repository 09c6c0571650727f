<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPego3d
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Chart As Gigasoft.ProEssentials.Pe3do

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Chart = New Gigasoft.ProEssentials.Pe3do()
        Me.SuspendLayout()
        '
        'Chart
        '
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart.Name = "Chart"
        Me.Chart.TabIndex = 0
        '
        'frmPego3d
        '
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.Chart)
        Me.Name = "frmPego3d"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
