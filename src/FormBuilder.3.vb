' Prepares the import screen for a chosen file and gates the export of the selected columns.
' OnOpenClick shows the open dialog, resets the shared AppState flags, _lastSelectedIndex and any
' loaded Excel data, then hands the path to LoadFile. LoadFile adapts the selector combo, its
' label and the panels to the file extension: plain text needs no choice, CSV gets delimiter
' choices, and every other type gets the names returned by GetSheetNames. ValidateColumns later
' reads the first row of gvSelCols and _lastSelectedIndex before calling ExportCorpus.
Partial Public Class FormBuilder
    Inherits Form

    '---------------------------------------------------------------------------------------
    ' Browse input file
    '---------------------------------------------------------------------------------------
    ' 
    Private Sub LoadFile(ByVal pFileName As String)
        ' These two buttons stay disabled if the lock check below returns early, and the path is
        ' stored first so the next open dialog starts from it.
        BtnTenth.Enabled = False
        BtnEleventh.Enabled = False
        _currentFilePath = pFileName

        Dim pChkFileName As String = System.IO.Path.GetFileName(pFileName)
        Dim sPath As String = System.IO.Path.GetDirectoryName(pFileName)
        Dim ext As String = System.IO.Path.GetExtension(pFileName)

        Dim fInfo As System.IO.FileInfo = New System.IO.FileInfo(pFileName)
        ' A locked file stops here, before the label and combo change, so the screen keeps the
        ' previous file's names.
        If (IsFileLocked(fInfo)) Then
            MessageBox.Show(DecodeText(StringLookup.awk(858273283), StringLookup.awk(858273505)))
            Return
        End If

        GetLabelSlot37().Text = pChkFileName

        'BROWSE READY, PREPARE FOR IMPORT
        GetComboBoxSlot42().Items.Clear()

        ' ToUpper makes the test case-insensitive, so "notes.Txt" takes this branch. Only this
        ' branch enables button slot 40 directly.
        If ext.ToUpper = ".TXT" Then
            GetComboBoxSlot42().Visible = False
            GetLabelSlot41().Visible = False
            GetPanelSlot30().Height = PanelBottom.Height
            PanelRight.Visible = True
            PanelLeft.Visible = False
            GetButtonSlot40().Enabled = True

        ElseIf ext.ToUpper = ".CSV" Then
            ' The six delimiter choices are added in this fixed order after the Clear above, so
            ' they are never duplicated by repeated loads.
            GetComboBoxSlot42().Items.Add("Comma (,)")
            GetComboBoxSlot42().Items.Add("Semicolon (;)")
            GetComboBoxSlot42().Items.Add("Tab ( )")
            GetComboBoxSlot42().Items.Add("Bar (|)")
            GetComboBoxSlot42().Items.Add("Colon (:)")
            GetComboBoxSlot42().Items.Add("Point (.)")
            GetLabelSlot41().Text = DecodeText(StringLookup.awk(858273497), StringLookup.awk(858273890))
            GetPanelSlot30().Height = PanelBottom.Height
            GetComboBoxSlot42().Visible = True
            GetLabelSlot41().Visible = True
            PanelRight.Visible = True
            PanelLeft.Visible = False

        Else
            ' nn only selects the label text: 1 for .doc or .docx, 0 for any other extension, for
            ' example .xlsx.
            Dim nn As Integer
            If ext.ToUpper = ".DOC" OrElse ext.ToUpper = ".DOCX" Then
                nn = 1
            Else
                nn = 0
            End If

            If nn <> 0 Then
                GetLabelSlot41().Text = DecodeText(StringLookup.awk(858273468), StringLookup.awk(858278243))
            Else
                GetLabelSlot41().Text = DecodeText(StringLookup.awk(858278253), StringLookup.awk(858278224))
            End If
            ' Word files and every other extension that is not TXT or CSV are listed through
            ' GetSheetNames.
            GetComboBoxSlot42().Items.AddRange(GetSheetNames(pFileName))
            GetComboBoxSlot42().Visible = True
            GetLabelSlot41().Visible = True
            GetPanelSlot30().Height = PanelBottom.Height
            PanelRight.Visible = True
            PanelLeft.Visible = False
        End If

        '---------------------------------------------------------------
        'END OF GROUP - - - - - - - - - - - - - - - - - - - - - - - - -
        '---------------------------------------------------------------
        If ext.ToUpper = ".DOC" OrElse ext.ToUpper = ".DOCX" OrElse ext.ToUpper = ".TXT" Then
            ' The checkbox is shown only for CSV and the sheet-based types.
            GetCheckBoxSlot36().Visible = False
        Else
            GetCheckBoxSlot36().Visible = True
        End If

    End Sub

    '---------------------------------------------------------------------------
    'Import FILE *.TXT or *.xls (one sheet)
    '---------------------------------------------------------------------------
    '
    Private Sub OnOpenClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPrimary.Click

        Try
            OpenDialogTemplate.Filter = DecodeText(StringLookup.awk(858278207), StringLookup.awk(858278378)) & StringLookup.awk(858278393)
            ' Preselects the last loaded path.
            OpenDialogTemplate.FileName = _currentFilePath
            If OpenDialogTemplate.ShowDialog() = DialogResult.OK Then
                ' The reset runs only after OK, so cancelling keeps the current state.
                _lastSelectedIndex = CShort(0)
                AppState.eqt.Clear()
                AppState.eqs = False
                AppState.equ = False
                ' Old data is removed before loading, so it is gone even if the new file turns out
                ' to be locked.
                RemoveExcelData()
                LoadFile(OpenDialogTemplate.FileName)
                ' Enabled even after a locked-file return, because LoadFile reports the lock with
                ' a message rather than an exception.
                BtnSixth.Enabled = True
            End If

        Catch fileException As Exception
            ' Both paths clear the data. Only the message differs, depending on whether
            ' AppState.eqs was set before the failure.
            If AppState.eqs Then
                MsgBox(StringLookup.awk(858278280), 0)
                RemoveExcelData()
                Return
            End If
            RemoveExcelData()
            MessageBox.Show(DecodeText(StringLookup.awk(858278113), StringLookup.awk(858278081)))
        End Try

    End Sub
    '---------------------------------------------------
    ' Check the selected Excel Columns (TEXTS OR CODES)
    '---------------------------------------------------
    Private Sub ValidateColumns(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportExcel.Click

        'Nothing Selected  :: Just Starting a fresh Selection
        gvSelCols.ClearSelection()
        gvExcel.ClearSelection()
        '---------------------------------------------------------
        'Check whether command is apt
        '---------------------------------------------------------
        Dim nn As Int32
        ' nn becomes 1 only when column 1 of the first row holds a value that differs from the
        ' lookup string.
        If gvSelCols.Rows(0).Cells(1).Value Is Nothing OrElse gvSelCols.Rows(0).Cells(1).Value.ToString = StringLookup.awk(858274828) Then
            'NOTHING IS SELECTED
            nn = 0
        Else
            nn = 1
        End If

        ' The Int32 is tested as a Boolean: any nonzero value counts as true.
        If nn Then
            _lastSelectedIndex = 3
            AppState.equ = False
        End If

        If _lastSelectedIndex > 0 Then
            gvSelCols.ClearSelection()
            gvExcel.ClearSelection()
            Dim MaxNumCols As Int16 = 5
            ' Caps the scan at columns 0 to 5. With 4 columns, MaxNumCols is 3 and the loop covers
            ' 0 to 3.
            If gvSelCols.ColumnCount < 6 Then
                MaxNumCols = CType(gvSelCols.ColumnCount - 1, Int16)
            End If
            Dim nCol As Int32
            For nCol = 0 To MaxNumCols
                Dim nFlag As Int32
                ' nFlag is 1 only when a cell holds exactly the lookup string. The first such
                ' column stops the export with a message.
                If gvSelCols.Rows(0).Cells(nCol).Value Is Nothing OrElse gvSelCols.Rows(0).Cells(nCol).Value.ToString <> StringLookup.awk(858274828) Then
                    nFlag = 0

                Else
                    nFlag = 1
                End If

                If nFlag Then
                    MsgBox(StringLookup.awk(858278054))
                    Exit Sub
                End If
            Next
            AppState.equ = False
        End If

        ' With no text strings a message is shown and ExportCorpus is not called.
        Dim bNoTexts As Boolean = (Not m_MyTextStrings.Any())
        If bNoTexts Then
            MsgBox(StringLookup.awk(858278752))
        Else
            ' Forces a full collection before the export starts.
            System.GC.Collect()
            ExportCorpus()
        End If
    End Sub

End Class
