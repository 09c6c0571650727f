Imports System.IO

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Export vocabulary in TXT format
    ''' </summary>
    Public Sub ExportRowsToFile()

        'INPUT
        If AppState.FileNames(4) = String.Empty Then
            MsgBox(StringTable2.rs(858503392))
            Exit Sub
        End If

        'OUTPUT
        Dim fout As String = AppState.FileNames(4)

        'LIST all-words
        AppState.ProbePath = StringTable2.rs(858503417)
        Dim tblCntxtWrds As DataTable = AppState.QueryTable(AppState.ProbePath)
        ' Word count: the words are nodes 0 to NMaxRowCntxtWrds - 1 and the file node follows them.
        Dim NMaxRowCntxtWrds As Integer = tblCntxtWrds.Rows.Count

        'OUTPUT and CONTENTS
        Dim DirDefault As String = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
        DirDefault += StringTable2.rs(858498995)
        Dim tlabctop As String = Nothing
        tlabctop = StringTable2.rs(858498957)  'TAG-start beginning (TXT top)
        tlabctop += StringTable2.rs(858498663)
        tlabctop += StringTable2.rs(858498630) & DirDefault & StringTable2.rs(858498648)
        tlabctop += StringTable2.rs(858498606)
        tlabctop += StringTable2.rs(858498801)
        tlabctop += StringTable2.rs(858498770) & AppState.ReportTitle & StringTable2.rs(858498736)
        tlabctop += StringTable2.rs(858498694) 'Encoding
        tlabctop += StringTable2.rs(858503496)
        Dim ltdate As String = ImageResources.ReturnLocalDateDMY()
        tlabctop += StringTable2.rs(858391109) & ltdate & StringTable2.rs(858391109)
        tlabctop += StringTable2.rs(858503428)
        tlabctop += StringTable2.rs(858503454)

        'INTRO
        For _rowIndex = 0 To NMaxRowCntxtWrds - 1  ' list all words
            tlabctop = tlabctop & StringTable2.rs(858503666) & StringTable2.rs(858437401) & UCase(tblCntxtWrds.Rows(_rowIndex).Item(0)) & ControlChars.Quote & StringTable2.rs(858503617) & ControlChars.Quote & UCase(tblCntxtWrds.Rows(_rowIndex).Item(2)) & ControlChars.Quote & StringTable2.rs(858503646) & StringTable2.rs(858391109)
        Next

        ' Rows(0) is read without a check, so the table needs at least one row; an empty table
        ' throws here, outside the Try.
        tlabctop = tlabctop & StringTable2.rs(858503666) & StringTable2.rs(858437401) & UCase(fout) & StringTable2.rs(858437401) & StringTable2.rs(858504049) & StringTable2.rs(858437401) & UCase(tblCntxtWrds.Rows(0).Item(3)) & ControlChars.Quote & StringTable2.rs(858397945) & StringTable2.rs(858391109)

        'INTRO
        tlabctop += StringTable2.rs(858503591) 'white line
        tlabctop += StringTable2.rs(858503602)

        ' After the loop exits, _rowIndex holds NMaxRowCntxtWrds - 1, and the closing entry reuses
        ' it. With 5 rows, the loop covers rows 0 to 3 and the closing entry uses row 4. Str puts
        ' a leading space before non-negative numbers.
        For _rowIndex = 0 To NMaxRowCntxtWrds - 2
            tlabctop += StringTable2.rs(858503558) & Str(UCase(NMaxRowCntxtWrds)) & StringTable2.rs(858503579) & Str(_rowIndex) & StringTable2.rs(858503272) & Str(Format(tblCntxtWrds.Rows(_rowIndex).Item(4), StringTable2.rs(858393088))) & StringTable2.rs(858503288)

        Next

        'ADD last one (TOO)
        tlabctop += StringTable2.rs(858503558) & Str(UCase(NMaxRowCntxtWrds)) & StringTable2.rs(858503579) & Str(_rowIndex) & StringTable2.rs(858503272) & Str(Format(tblCntxtWrds.Rows(_rowIndex).Item(4), StringTable2.rs(858393088))) & StringTable2.rs(858472033)
        tlabctop += StringTable2.rs(858503239)
        Dim DirName As String = ImageResources.ReturnTimeStamp()
        tlabctop += StringTable2.rs(858391109) & DirName

        'SAVE
        Dim saveFileDialog1 As New SaveFileDialog()
        Dim fven As String = UCase(fout) & StringTable2.rs(858504014)
        saveFileDialog1.FileName = fven
        saveFileDialog1.Filter = StringTable2.rs(858503223)
        saveFileDialog1.Title = StringTable2.rs(858503179)
        saveFileDialog1.InitialDirectory = AppState.DefaultExportFolder 'definite output

        If saveFileDialog1.ShowDialog <> DialogResult.OK Or saveFileDialog1.FileName = String.Empty Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Try
            Dim textout As String = saveFileDialog1.FileName
            ' The writer below opens in append mode, so the old file is erased first to avoid
            ' appending to it.
            AppState.EraseFile(textout)

            Using fso As New StreamWriter(saveFileDialog1.FileName, True)
                fso.WriteLine(tlabctop)
                ' Closing before Process.Start flushes the text before the file opens.
                fso.Close()
                Cursor.Current = Cursors.Default
                Process.Start(saveFileDialog1.FileName)
            End Using
        Catch ex As Exception  'used to manage file write errors
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

    End Sub
End Class
