' Holds the form's gallery items, gallery panel and four option groups, each followed by a pair of
' radio buttons (plus an apply button), all bound WithEvents. It also resets shared AppState when
' the form closes. WinForms raises FormClosing before FormClosed, so the import and help flags and
' the nineteen CheckTrialRegistry calls run first. FormClosed then blanks the quality-map fields,
' disposes the form and, unless StartMode is 5, shows the standalone quality map maximized.
Imports Nevron.UI.WinForm.Controls

Partial Friend NotInheritable Class GalleryForm
    Inherits Form

    Friend WithEvents galleryItem22 As NGalleryItem
    Friend WithEvents galleryItem23 As NGalleryItem
    Friend WithEvents galleryItem24 As NGalleryItem
    Friend WithEvents galleryItem25 As NGalleryItem
    Friend WithEvents galleryItem26 As NGalleryItem
    Friend WithEvents galleryItem27 As NGalleryItem
    Friend WithEvents galleryItem28 As NGalleryItem
    Friend WithEvents galleryItem29 As NGalleryItem
    Friend WithEvents galleryItem30 As NGalleryItem
    Friend WithEvents galleryItem31 As NGalleryItem
    Friend WithEvents galleryItem32 As NGalleryItem
    Friend WithEvents galleryItem33 As NGalleryItem
    Friend WithEvents galleryItem34 As NGalleryItem
    Friend WithEvents galleryItem35 As NGalleryItem
    Friend WithEvents galleryItem36 As NGalleryItem
    Friend WithEvents galleryItem37 As NGalleryItem
    Friend WithEvents galleryItem38 As NGalleryItem
    Friend WithEvents galleryItem39 As NGalleryItem
    Friend WithEvents galleryItem40 As NGalleryItem
    Friend WithEvents galleryItem41 As NGalleryItem
    Friend WithEvents galleryItem42 As NGalleryItem
    Friend WithEvents galleryItem43 As NGalleryItem
    Friend WithEvents galleryItem44 As NGalleryItem
    Friend WithEvents galleryItem45 As NGalleryItem
    Public WithEvents galleryPanel1 As NGalleryPanel
    Friend WithEvents galleryItem46 As NGalleryItem
    Friend WithEvents galleryItem47 As NGalleryItem
    Public WithEvents frMeasure As GroupBox
    Public WithEvents optVTest As RadioButton
    Public WithEvents optChiSquare As RadioButton
    Public WithEvents frSubsets As GroupBox
    Public WithEvents optSubsets As RadioButton
    Public WithEvents optCorpus As RadioButton
    Public WithEvents frItems As GroupBox
    Public WithEvents rdWords As RadioButton
    Public WithEvents rdLemmas As RadioButton
    Public WithEvents appChange As Button
    Public WithEvents frOutput As GroupBox
    Public WithEvents rdwMeasures As RadioButton
    Public WithEvents rdwOccurrences As RadioButton

#Region " Designer generated code "

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            'Necessario per prevenire il flickering:
            Dim cpParams As CreateParams = MyBase.CreateParams
            ' The existing ExStyle is OR-ed with this bit rather than replaced, so extended styles
            ' set by the base Form stay in place.
            cpParams.ExStyle = cpParams.ExStyle Or &H2000000
            Return cpParams
        End Get
    End Property
#End Region

#Region " GESTIONE EVENTI MAPPA MDS "

    Private Sub HandleFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'pulizia variabili pubbliche
        For CurrentIndex = 1 To 11
            ' Indices 1 to 11 are cleared; any element at index 0 or above 11 keeps its value.
            AppState.QuaOutput(CurrentIndex) = String.Empty
        Next
        AppState.ReadMode = 0
        AppState.QuaNumVarSupp(1) = 0
        ' QuaTyMapAssoc is derived from QuaMapStand: False gives 0 and True gives 1, so the next
        ' session starts with the association type matching the standardization flag.
        If Not AppState.QuaMapStand Then
            AppState.QuaTyMapAssoc = 0
        Else
            AppState.QuaTyMapAssoc = 1
        End If
        ' Only Tokens(1) and Tokens(2) are cleared, just as only element 1 of QuaNumVarSupp and
        ' SelectionFlags and element 2 of QuaOnlyImportNglob are reset.
        AppState.Tokens(1) = String.Empty
        AppState.Tokens(2) = String.Empty
        AppState.SelectionLevel = 0
        AppState.SelectionFlags(1) = 0
        AppState.QuaOnlyImportNglob(2) = String.Empty
        AppState.QuaMapLoadedW = False
        AppState.QuaMapLoaded = False

        ' The form is disposed before the map window is touched; the lines after it use only
        ' AppState and FormHost, not this form's controls.
        Me.Dispose()

        ' When StartMode is 5 the standalone map stays as it is; any other value makes it visible,
        ' listed in the taskbar and maximized.
        If AppState.StartMode <> 5 Then
            'visualizzazione mappa
            FormHost.Instance.StandaloneQualityMap().Visible = True
            FormHost.Instance.StandaloneQualityMap().ShowInTaskbar = True
            FormHost.Instance.StandaloneQualityMap().WindowState = Global.System.Windows.Forms.FormWindowState.Maximized
        End If
    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' PareggiaAdesso is cleared only when AbilImport returns True for the looked-up key;
        ' otherwise it keeps its current value.
        If AppState.AbilImport(StringTable2.GetString(858435292)) Then
            AppState.PareggiaAdesso = False
        End If

        ' These resets run on every close attempt, before FormClosed, whatever the result of the
        ' AbilImport check above.
        AppState.MappaHelp = False
        AppState.ImpPointsFromMenu = 0
        AppState.QuaImportMode = False

        ' There is one CheckTrialRegistry call per key fetched from StringTable2 by numeric id,
        ' nineteen in all, made in the listed order.
        AppState.CheckTrialRegistry(StringTable2.GetString(858406102))
        AppState.CheckTrialRegistry(StringTable2.GetString(858406051))
        AppState.CheckTrialRegistry(StringTable2.GetString(858406064))
        AppState.CheckTrialRegistry(StringTable2.GetString(858405609))
        AppState.CheckTrialRegistry(StringTable2.GetString(858429369))
        AppState.CheckTrialRegistry(StringTable2.GetString(858405888))
        AppState.CheckTrialRegistry(StringTable2.GetString(858405910))
        AppState.CheckTrialRegistry(StringTable2.GetString(858406122))
        AppState.CheckTrialRegistry(StringTable2.GetString(858306762))
        AppState.CheckTrialRegistry(StringTable2.GetString(858434302))
        AppState.CheckTrialRegistry(StringTable2.GetString(858435051))
        AppState.CheckTrialRegistry(StringTable2.GetString(858429027))
        AppState.CheckTrialRegistry(StringTable2.GetString(858306779))
        AppState.CheckTrialRegistry(StringTable2.GetString(858306729))
        AppState.CheckTrialRegistry(StringTable2.GetString(858306750))
        AppState.CheckTrialRegistry(StringTable2.GetString(858306706))
        AppState.CheckTrialRegistry(StringTable2.GetString(858435256))
        AppState.CheckTrialRegistry(StringTable2.GetString(858307435))
        AppState.CheckTrialRegistry(StringTable2.GetString(858307394))
    End Sub

    ''' <summary>
    ''' The KeyUp handler has an empty body, so key releases on the form trigger nothing here.
    ''' </summary>
    Private Sub HandleKeyEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub

#End Region

End Class
