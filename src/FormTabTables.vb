' Partial form declaring labels, a combo box and a toolbar text box; on closing it zeroes a shared
' state entry, then disposes itself once closed.
Partial Class FormTabTables
    Inherits System.Windows.Forms.Form

    Public WithEvents Istruisci2 As System.Windows.Forms.Label
    Public WithEvents Istruisci As System.Windows.Forms.Label
    Public WithEvents Information1 As System.Windows.Forms.Label
    Public WithEvents LabSpiega As System.Windows.Forms.Label
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Protected WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox

    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs after FormClosing has finished, so the form and its controls are released only once
        ' closing completes.
        Dispose()
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Resets entry 50 of AppState.elk on every close attempt, before FormClosed fires.
        AppState.elk(50) = 0
    End Sub
End Class
