' Asks the user to pick a language: the caption and prompt come from resource strings chosen by
' the OS install culture, checking a radio button stores that language's number in
' AppState.UnitIndex and closes the form, and closing with no choice ends the application.
Imports System.Globalization
Imports GalleFen.My.Resources

Friend NotInheritable Class LanguageForm

    Private Sub LanguageForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Icon = FormHost.Forms.LoadMainForm.Icon
        Text = WORDS.eng108

        ' InstalledUICulture is the culture the OS was installed with, not the user's current one;
        ' "fr-FR" gives "FR", and any culture not listed falls to English.
        Dim ML As String = UCase(Strings.Left(String.Format(CultureInfo.InstalledUICulture.Name), 2))
        Select Case ML
            Case "ES"
                PromptLabel.Text = WORDS.eng108
            Case "FR"
                PromptLabel.Text = WORDS.fra108
            Case "IT"
                PromptLabel.Text = WORDS.ita108
            Case "PT"
                PromptLabel.Text = WORDS.por108
            Case Else
                PromptLabel.Text = WORDS.eng108
        End Select

        Dim X As Control
        ' Controls holds only the form's direct children, so radio buttons inside panels or group
        ' boxes are not reset here.
        For Each X In Controls
            If TypeOf X Is RadioButton Then
                Dim R As RadioButton = TryCast(X, RadioButton)
                R.Checked = False
            End If
        Next
    End Sub

    Private Sub LanguageForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' End stops the whole process; UnitIndex is still below 1 only when no radio button
        ' handler ran.
        If AppState.UnitIndex < 1 Then End
    End Sub

    ''' <summary>
    ''' The language numbers are English 1, Italian 2, French 3, Spanish 4.
    ''' </summary>
    Private Sub LabENGClick(sender As Object, e As EventArgs) Handles rbENG.CheckedChanged
        AppState.UnitIndex = 1
        Me.Close()
    End Sub

    Private Sub LabFRAClick(sender As Object, e As EventArgs) Handles rbFRA.CheckedChanged
        AppState.UnitIndex = 3
        Me.Close()
    End Sub

    Private Sub LabITACLICK(sender As Object, e As EventArgs) Handles rbITA.CheckedChanged
        AppState.UnitIndex = 2
        Me.Close()
    End Sub

    Private Sub LabESPClick(sender As Object, e As EventArgs) Handles rbESP.CheckedChanged
        AppState.UnitIndex = 4
        Me.Close()
    End Sub
End Class
