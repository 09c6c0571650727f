' The "working" notice FormBuilder shows while it writes the corpus, titled with the builder's
' s_WorkType. Its button asks the builder to stop: the export loop reads b_CancelWork.
Partial Class frmWorking

    Private ReadOnly _builder As FormBuilder

    Public Sub New(ByVal builder As FormBuilder)
        InitializeComponent()
        _builder = builder
        Me.Text = builder.s_WorkType
    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        _builder.b_CancelWork = True
    End Sub

End Class
