''' <summary>
''' The chi-square distribution function the result tables turn into a probability column
''' (p = 1 - F(x) with df degrees of freedom).
''' </summary>
Friend Module Formulas

    Public Function ChiSquareProbability(ByVal df As Double, ByVal x As Double) As Double
        Return 1 - Calculator2.ChiSquareTail(df, x)
    End Function

End Module

''' <summary>Fits a window to the screen it opens on.</summary>
Friend Class WindowLayout

    ''' <summary>
    ''' A window larger than the screen is scaled down, with its controls, until it fits; a window
    ''' that fits keeps its size.
    ''' </summary>
    Public Sub FitToScreen(ByVal form As Form, ByVal screenHeight As Integer, ByVal screenWidth As Integer)
        Dim factor As Single = Math.Min(1.0F, Math.Min(CSng(screenWidth / form.Width), CSng(screenHeight / form.Height)))
        If factor < 1.0F Then form.Scale(New SizeF(factor, factor))
    End Sub

End Class
