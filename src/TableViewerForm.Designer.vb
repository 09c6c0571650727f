<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TableViewerForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TableGrid As System.Windows.Forms.DataGridView
    Friend WithEvents OkButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableGrid = New System.Windows.Forms.DataGridView()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TableGrid
        '
        Me.TableGrid.Location = New System.Drawing.Point(12, 12)
        Me.TableGrid.Name = "TableGrid"
        Me.TableGrid.Size = New System.Drawing.Size(456, 220)
        Me.TableGrid.TabIndex = 0
        Me.TableGrid.ReadOnly = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(12, 246)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 26)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        '
        'TableViewerForm
        '
        Me.AcceptButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(480, 284)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableGrid)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "TableViewerForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
