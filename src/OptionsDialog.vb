' The list options of MainForm7: ReadMode is 31 while it is open; back leaves 35, and the
' caller then keeps its list.
Partial Class OptionsDialog

    Private Sub OptionsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppState.ReadMode = 31
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 35
        Me.Close()
    End Sub

End Class
