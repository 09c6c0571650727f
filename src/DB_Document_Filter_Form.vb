' Picks the variable (AppState.ekz(2)) and its value (ekz(3)) that filter the documents.
' Back answers 3 in Choosing_Repetitions, DialogResultCode, elp, ExitCode and StopRecursion (each
' caller reads one) and clears the marker in ekz(1).
Partial Class DB_Document_Filter_Form

    Private Sub DB_Document_Filter_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VariableBox.Text = AppState.ekz(2)
        ValueBox.Text = AppState.ekz(3)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.ekz(2) = Trim(VariableBox.Text)
        AppState.ekz(3) = Trim(ValueBox.Text)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.Choosing_Repetitions = 3
        AppState.DialogResultCode = 3
        AppState.elp = 3
        AppState.ExitCode = 3
        AppState.StopRecursion = 3
        AppState.ekz(1) = String.Empty
        Me.Close()
    End Sub

End Class
