' Shows the machine code (AppState.MachineCode) the trial start computes, so that it can be
' copied and sent for a key.
Partial Class DialogForm

    Private Sub DialogForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MachineCodeBox.ReadOnly = True
        MachineCodeBox.Text = AppState.MachineCode
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

End Class
