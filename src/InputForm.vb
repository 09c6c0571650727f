' Asks for the value the callers read back from AppState.ekz(2); an empty value (back) means none given.
Partial Class InputForm

    Private Sub InputForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ValueBox.Text = AppState.ekz(2)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.ekz(2) = Trim(ValueBox.Text)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ekz(2) = String.Empty
        Me.Close()
    End Sub

End Class
