Partial Friend NotInheritable Class ChartForm

    ' The slideshow panel (LegendGroup) opens in place of its button; ShowResults closes it and
    ' shows the button again (ChartForm.20.vb, ChartForm.21.vb). Its keyword list (PopulateList)
    ' is chosen from there: UpdateView draws the chosen keyword.
    Private Sub OpenSlideshowPanel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        LegendGroup.Visible = True
        LegendGroup.Enabled = True
        LegendCombo.Enabled = True
        ExitButton.Visible = False
    End Sub

    ' Slideshow stop and continue: RefreshGraph runs on each tick of RefreshTimer.
    Private Sub StopSlideshow(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        RefreshTimer.Enabled = False
    End Sub

    Private Sub ContinueSlideshow(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetColorButton.Click
        RefreshTimer.Enabled = True
    End Sub

    ' Faster and slower: each tick sets the timer interval from BaseValue (milliseconds).
    Private Sub FasterSlideshow(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultsButton.Click
        If BaseValue > 50 Then BaseValue -= 50
    End Sub

    Private Sub SlowerSlideshow(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoButton.Click
        BaseValue += 50
    End Sub

End Class
