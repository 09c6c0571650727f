' Declares the form's statistics group box with its labelled total fields, an export button and a
' toolbar search box, and adds one extended window style when the window is created.
Partial Friend NotInheritable Class MainForm5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods in this class bind to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents SecondGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents SegmentsLabel As System.Windows.Forms.Label
    Public WithEvents TotalUsBox As System.Windows.Forms.TextBox
    Public WithEvents TextsLabel As System.Windows.Forms.Label
    Public WithEvents TotalUcBox As System.Windows.Forms.TextBox
    Public WithEvents LemmataLabel As System.Windows.Forms.Label
    Public WithEvents OccurrencesLabel As System.Windows.Forms.Label
    Public WithEvents TotalLemmataCountBox As System.Windows.Forms.TextBox
    Public WithEvents TotalOccurrencesCountBox As System.Windows.Forms.TextBox
    Public WithEvents ExportCorpusButton As System.Windows.Forms.Button
    Protected WithEvents ToolStripSearchBox As System.Windows.Forms.ToolStripTextBox

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            ' Starting from the base parameters keeps every style the Form already sets, so the Or
            ' below only adds one extended-style bit and clears none.
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or 33554432
            Return cp
        End Get
    End Property

    Private Sub HandleKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub
End Class
