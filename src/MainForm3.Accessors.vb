' The names MainForm3's load code uses for controls that MainForm3.Designer.vb creates under
' other names, and the show-more handler that the load calls.
Partial Friend NotInheritable Class MainForm3

    Private ReadOnly Property ScaleHeaderLabel As System.Windows.Forms.GroupBox
        Get
            Return FilterGroup
        End Get
    End Property

    Private ReadOnly Property ShortTextOption As System.Windows.Forms.Button
        Get
            Return GetOneTextButton
        End Get
    End Property

    ''' <summary>Opens the form to its full height, showing the option groups below the summary.</summary>
    Private Sub ShowMoreButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetShowMoreButton.Click
        Me.Height = ExtraGroup.Bottom + Me.Height - Me.ClientSize.Height
    End Sub

End Class
