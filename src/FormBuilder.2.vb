' Declares the form's buttons, panels, dialogs and text controls with WithEvents so event handlers
' can bind to them, and supplies setup and input helpers for them. The window style is built in
' CreateParams when the native window is created. ApplyLocalizedText fills captions and tooltips
' through DecodeText, which returns the resource string for the current culture or, if the lookup
' throws, a built-in default. It then sets the window states of this form and another form.
' GetSheetNames opens an OLE DB source chosen by file extension and returns its table names in
' schema order.
Partial Public Class FormBuilder
    Inherits Form

    Private WithEvents btnOpenExcel As Button
    Public WithEvents btnExportExcel As Button
    Private WithEvents btnOpenInExcel As Button
    Private WithEvents openTxtFileDialog As OpenFileDialog
    Private WithEvents saveFileDialog1 As SaveFileDialog
    Private WithEvents openFileDialogCorpusChecker As OpenFileDialog
    Private WithEvents openFileDialog1 As OpenFileDialog
    Private WithEvents btnDownText As Button
    Private WithEvents btnUpText As Button
    Private WithEvents pnlMnuOpen As Panel
    Private WithEvents pnlMenu As Panel
    Private WithEvents pnlOptionGenerate As Panel
    Private WithEvents pnlOptionOpen As Panel
    Private WithEvents lblCorpusOptionMenu As Label
    Private WithEvents lblOpenCreateOptionsMenu As Label
    Private WithEvents firstButton As Button
    Private WithEvents btnClear As Button
    Private WithEvents btnVarManager As Button
    Private WithEvents btnAdd As Button
    Private WithEvents pnlMnuEdit As Panel
    Private WithEvents PictureBoxLogo As PictureBox
    Private WithEvents toolTipMain As ToolTip
    Private WithEvents pnlTxtOutput As Panel
    Public WithEvents txtOutput As RichTextBox
    Private WithEvents imageListHelp As ImageList
    Public WithEvents btnScreening As Button
    Public WithEvents TastoCorpusDis As Button
    Private WithEvents btnHelp As Button
    Private WithEvents btnSaveText As Button
    Private WithEvents btnExport As Button
    Private WithEvents btnExportEx As Button
    Public WithEvents pbTopLeft As PictureBox

    ''' <summary>
    ''' Disabilita il FLICKER
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' Start from the base parameters and OR the extra bit into ExStyle, so every style bit
            ' the base class already set is kept.
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or 33554432
            Return cp
        End Get
    End Property

    Private Sub ApplyLocalizedText()
        ' Every caption sits in one Try, so the first exception skips all assignments after it and
        ' leaves those controls with their designer text.
        Try
            btnScriptMatrix.Text = Me.DecodeText("SCRMATRIX_TXT", "Script matrix")
            toolTipMain.SetToolTip(btnScriptMatrix, Me.DecodeText("SCRMATRIX_TIP", "Script matrix"))
            btnOpenExcel.Text = Me.DecodeText("SCRDICTIONARY_TXT", "Script dictionary")
            toolTipMain.SetToolTip(btnOpenExcel, Me.DecodeText("SCRDICTIONARY_TIP", "Script dictionary"))
            btnCategories.Text = Me.DecodeText("TXT_TIP_CATEGORIES", "Categories")
            toolTipMain.SetToolTip(btnCategories, Me.DecodeText("TIP_CATEGORIES", "Categories"))
            btnVarManager.Text = Me.DecodeText("RELEVMATRIX_TXT", "Dictionary")
            toolTipMain.SetToolTip(btnVarManager, Me.DecodeText("RELEVMATRIX_TIP", "Dictionary"))
            ' Both the key and the default here come from StringLookup, used unchanged, like the
            ' other StringLookup keys below.
            btnClear.Text = Me.DecodeText(StringLookup.awk(858268877), StringLookup.awk(858268841))
            btnExportExcel.Text = Me.DecodeText("TIPEXPORT_TXT", "Export")
            btnSaveText.Text = Me.DecodeText("CORPUDIS_TXT", "Corpus")
            toolTipMain.SetToolTip(btnSaveText, Me.DecodeText("CORPUDIS_TIP", "Corpus"))
            btnExport.Text = Me.DecodeText("NGRAM_txt", "Expressions")
            toolTipMain.SetToolTip(btnExport, Me.DecodeText("NGRAM_tip", "Expressions"))
            btnScreening.Text = Me.DecodeText("SCREENING_txt", "Screening")
            toolTipMain.SetToolTip(btnScreening, Me.DecodeText("SCREENING_txt", "Screening"))
            btnHelp.Text = Me.DecodeText("NLP_TXTTIPBTN", "NLP")
            ' For these four AppState.eol values, the localized NLP caption is replaced by a
            ' space-padded one and ImageIndex is set from 0 to 3. Any other value keeps the
            ' decoded text and the ImageIndex the button already has.
            If AppState.eol = "ita" Then
                btnHelp.Text = "   NLP"
                btnHelp.ImageIndex = 0
            ElseIf AppState.eol = "esp" Then
                btnHelp.Text = "   NLP"
                btnHelp.ImageIndex = 1
            ElseIf AppState.eol = "eng-uk" Then
                btnHelp.Text = "    NLP"
                btnHelp.ImageIndex = 2
            ElseIf AppState.eol = "rus" Then
                btnHelp.Text = "     NLP"
                btnHelp.ImageIndex = 3
            End If
            lblCorpusOptionMenu.Text = Me.DecodeText("FSTARTPREFER_TXT", "Global settings")
            btnInfoHELP.Text = Me.DecodeText("HELPTIPFABBR_TXT", "Info")
            toolTipMain.SetToolTip(btnInfoHELP, Me.DecodeText(StringLookup.awk(858269373), "Info"))
            lblLanguage.Text = Me.DecodeText("INSELANG_txt", "Language")
            lblFile.Text = Me.DecodeText("fina_txt", "File name")
            lblFileNameField.Text = Me.DecodeText("fina_txt", "File name")
            lblOpenCreateOptionsMenu.Text = Me.DecodeText("GVFILTERS_GB02", "FILTER SETTINGS")

            gbCUTS.Text = Me.DecodeText("GVFILTERS_GB01", "CUTS")

            gbSCRIPTS.Text = Me.DecodeText("GVFILTERS_GB03", "SCRIPTS")
            gbFILTERSCRIPTS.Text = Me.DecodeText("GVFILTERS_GB04", "scripts")
            chkVarCases.Text = Me.DecodeText("YXVARCASES_TXT", "Variables = cases")
            chkFeatSeg.Text = Me.DecodeText("yxFEATsegm_TXT", "Divide in segments")
            lblRemovRare.Text = Me.DecodeText("FILTERRAREFORMS_txt1", "Keywords with freq. <")
            lblMinContextLen.Text = Me.DecodeText("NLP_LBLMINLENGTHTEXT", "Minimum length")
            lblDocsInGrid.Text = Me.DecodeText("XDOCSINGRID_TXT", "Documents")
            lblCWFt.Text = Me.DecodeText("VarTime_cwFT_txt", "Time intervals")
            lblTypeFinePatr.Text = Me.DecodeText("TYPESCRIPTCONT_TXT", "Contents")
            btnRareFilter.Text = Me.DecodeText(StringLookup.awk(858274735), "Keywords with freq. <")
            lblExtraOption.Text = Me.DecodeText(StringLookup.awk(858274703), StringLookup.awk(858274414))
        Catch ex As Exception
            ' The prefix appears in the message so this failure can be told apart from other error
            ' boxes. The window-state lines below still run after the error.
            MessageBox.Show("SetFONTS01:" & ex.Message)
        End Try
        ' This runs whether or not localization failed. This form is maximized, the form from
        ' FormHost.glu().gny() is minimized, and then this form is maximized again after that
        ' change.
        Me.WindowState = FormWindowState.Maximized
        FormHost.glu().gny().WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Function DecodeText(ByVal key As String, ByVal defaultstring As String) As String
        Try
            ' Only an exception falls through to the default. Any value GetString returns without
            ' throwing is passed back as it is.
            Return AppState.LanguageResources.GetString(key, AppState.Culture)
        Catch
            Return defaultstring
        End Try
    End Function

    ''' <summary>
    ''' Legge i dati da INPUT, nel formato di un qualunque database OLEDB (.MDB o .XLS) 
    ''' </summary>
    ''' <param name="fullPath"></param>
    ''' <returns></returns>
    Private Function GetSheetNames(ByVal fullPath As String) As String()
        Dim extension As String = System.IO.Path.GetExtension(fullPath)
        Dim connection As OleDb.OleDbConnection
        ' The extension is compared in upper case, so ".mdb" and ".Xls" match as well. Both the
        ' MDB and XLS branches set AppState.eqs to True; any other extension leaves it unchanged.
        If extension.ToUpper = ".MDB" Then
            connection = New OleDb.OleDbConnection("Provider=Microsoft.Ace.OLEDB.12.0;Data Source=" & fullPath & "")
            AppState.eqs = True
        ElseIf extension.ToUpper = ".XLS" Then
            connection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fullPath & "")
            AppState.eqs = True
        Else
            ' Every other extension is opened with the ACE provider as a dBase IV source, with
            ' Data Source pointing at the given path.
            connection = New OleDb.OleDbConnection("Provider=Microsoft.Ace.OLEDB.12.0;Data Source=" & fullPath & ";Extended Properties=dBase IV")
        End If
        Dim schemaTable As DataTable = Nothing
        Try
            connection.Open()
            ' The four-part restriction filters only the fourth schema column, table type, to
            ' "TABLE". This drops views and system tables from the result.
            schemaTable = connection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        Finally
            ' Finally closes the connection even when Open or the schema query throws. The
            ' exception still propagates, so the array code below never runs with a Nothing
            ' schemaTable.
            connection.Close()
        End Try
        ' The upper bound is the row count minus one. For example, 3 rows give indexes 0 to 2, and
        ' 0 rows give an empty array.
        Dim sheetNames(schemaTable.Rows.Count - 1) As String
        For i As Int32 = 0 To schemaTable.Rows.Count - 1
            ' Column 2 of the OLE DB tables schema is TABLE_NAME. For Excel sources this is the
            ' sheet name, usually ending in "$".
            sheetNames(i) = schemaTable.Rows(i)(2).ToString
        Next
        GetSheetNames = sheetNames
    End Function

End Class
