' Overrides a Nevron tab renderer so the tab border is drawn as a plain black rectangle.
Imports Nevron.Chart
Imports Nevron.Chart.WinForm

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Partial Public NotInheritable Class CorpusState
        Inherits Nevron.UI.WinForm.Controls.NTabControlRenderer

        Protected Overrides Sub DrawTabBorder(ByVal e As System.Drawing.Graphics)
            Me.Pen.Color = Color.Black
            ' Draws over m_TabBounds in place of the base border, since MyBase.DrawTabBorder is
            ' never called.
            e.DrawRectangle(Me.Pen, m_TabBounds)
        End Sub

    End Class

End Class
