' Builds a text export for the level stored in AppState.ekz(4). It runs a fixed sequence of
' StringTable2 strings through AppState's erw, erv, glf and ern members, copies glf results into
' local DataTables that are handed back through ern, and finally joins rows from two more glf
' results with fixed fragments into one string. That string is written to a file the user picks
' and then opened. ApplyStringFunction transforms every cell value before it is stored or
' concatenated. AppState.ProbePath is shared state that is overwritten before each erv or glf call
' and keeps the last path after the method ends.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Late-binds to a shared member of Microsoft.VisualBasic.Strings whose name comes from the
    ''' string table, passing value as its only argument. The result is typed Object, so later
    ''' comparisons and concatenations with it are also resolved at run time.
    ''' </summary>
    Private Shared Function ApplyStringFunction(ByVal value As Object) As Object
        Return NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {value}, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Two guard checks return before any AppState command runs. Neither guard touches ProbePath or
    ''' the cursor.
    ''' </summary>
    Public Sub ExportToFile()
        If AppState.enp <> 0 Then
            MsgBox(StringTable2.awk(858503975), , Nothing)
            Exit Sub
        End If
        If AppState.ekz(4) = String.Empty Then
            MsgBox(StringTable2.awk(858503392), , Nothing)
            Exit Sub
        End If

        ' PLevel is the text spliced into several command strings and into the default file name.
        ' It is compared in upper case against the first column of Dt10.
        Dim PLevel As String = AppState.ekz(4)

        AppState.erw(StringTable2.awk(858434843))

        AppState.erw(StringTable2.awk(858503961))

        Dim N As Short = 0
        ' N becomes 15 when IsInitialized is true and 25 otherwise. CInt makes it concatenate as
        ' plain digits, for example "15", with no leading space.
        If IsInitialized Then N = 15 Else N = 25

        AppState.ProbePath = StringTable2.awk(858457804) & CInt(N) & StringTable2.awk(858504174) & PLevel & StringTable2.awk(858503703)
        AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858457804) & CInt(N) & StringTable2.awk(858503808) & PLevel & StringTable2.awk(858504623)
        AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858504284)
        AppState.erv(AppState.ProbePath)

        AppState.erw(StringTable2.awk(858503961))
        AppState.erw(StringTable2.awk(858504209))

        AppState.ProbePath = StringTable2.awk(858504417)
        AppState.erv(AppState.ProbePath)

        ' Mw0 has a single column and collects the transformed first column of two result sets.
        ' All Mw1 rows come first, then all Mw2 rows, so two rows in each give four rows in that
        ' order.
        Dim Mw0 As New DataTable
        Mw0.Columns.Add(StringTable2.awk(858444171))
        AppState.ProbePath = StringTable2.awk(858504405)
        Dim Mw1 = AppState.glf(AppState.ProbePath)

        Dim Mw0Row As System.Data.DataRow

        For _rowIndex = 0 To Mw1.Rows.Count - 1
            Mw0Row = Mw0.NewRow
            Mw0Row(StringTable2.awk(858444171)) = ApplyStringFunction(Mw1.Rows(_rowIndex).Item(0))
            Mw0.Rows.Add(Mw0Row)
        Next

        AppState.ProbePath = StringTable2.awk(858504342)
        Dim Mw2 = AppState.glf(AppState.ProbePath)

        For _rowIndex = 0 To Mw2.Rows.Count - 1
            Mw0Row = Mw0.NewRow
            Mw0Row(StringTable2.awk(858444171)) = ApplyStringFunction(Mw2.Rows(_rowIndex).Item(0))
            Mw0.Rows.Add(Mw0Row)
        Next

        AppState.ern(Mw0, StringTable2.awk(858504209))

        AppState.erw(StringTable2.awk(858435022))

        AppState.ProbePath = StringTable2.awk(858505043)
        AppState.erv(AppState.ProbePath)
        AppState.erw(StringTable2.awk(858504209))

        AppState.ProbePath = StringTable2.awk(858505187)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858505174)
        AppState.erv(AppState.ProbePath)
        AppState.erw(StringTable2.awk(858434219))

        AppState.ProbePath = StringTable2.awk(858504762) & PLevel & StringTable2.awk(858501616) & PLevel & StringTable2.awk(858426831)
        AppState.erv(AppState.ProbePath)
        AppState.erw(StringTable2.awk(858435068))

        AppState.ProbePath = StringTable2.awk(858501595)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858501328)
        AppState.erv(AppState.ProbePath)

        ' Mwz2 pairs each transformed value with a second column that records its position in
        ' Mw1000.
        Dim Mwz2 As New DataTable
        Mwz2.Columns.Add(StringTable2.awk(858444171))
        Mwz2.Columns.Add(StringTable2.awk(858397675))
        AppState.erw(StringTable2.awk(858504209))

        AppState.ProbePath = StringTable2.awk(858501259)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858498855)
        Dim Mw1000 = AppState.glf(AppState.ProbePath)

        Dim Mwz2Row As System.Data.DataRow

        For _rowIndex = 0 To Mw1000.Rows.Count - 1
            Mwz2Row = Mwz2.NewRow
            Mwz2Row(StringTable2.awk(858444171)) = ApplyStringFunction(Mw1000.Rows(_rowIndex).Item(0))
            ' This stores the zero-based position in Mw1000, so the third row gets 2.
            Mwz2Row(StringTable2.awk(858397675)) = _rowIndex
            Mwz2.Rows.Add(Mwz2Row)
        Next

        AppState.ern(Mwz2, StringTable2.awk(858504209))

        AppState.ProbePath = StringTable2.awk(858501963)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858502096)
        AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858501727)
        Dim Dt10 = AppState.glf(AppState.ProbePath)

        ' I12 and I32 drive the loops below, which treat the last row of each table separately.
        Dim I12 As Integer = Dt10.Rows.Count

        AppState.ProbePath = StringTable2.awk(858498837)
        Dim MWY2 = AppState.glf(AppState.ProbePath)

        Dim I32 As Integer = MWY2.Rows.Count

        ' This is the CommonApplicationData folder path with a fixed suffix appended. It is
        ' embedded in the text, but nothing is written there.
        Dim xlPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.awk(858498995)

        Dim aSavingString As String = StringTable2.awk(858498957)
        aSavingString += StringTable2.awk(858498663)
        aSavingString += StringTable2.awk(858498630) & xlPath & StringTable2.awk(858498648)
        aSavingString += StringTable2.awk(858498606)
        aSavingString += StringTable2.awk(858498801)
        aSavingString += StringTable2.awk(858498770) & AppState.ReportTitle & StringTable2.awk(858498736)
        aSavingString += StringTable2.awk(858498694)
        aSavingString += StringTable2.awk(858503496)
        ' ImageResources.gna supplies the document name. It is wrapped on both sides by the same
        ' fragment that ends every Dt10 row and that precedes the footer.
        Dim DocumentName As String = ImageResources.gna()
        aSavingString += StringTable2.awk(858391109) & DocumentName & StringTable2.awk(858391109)
        aSavingString += StringTable2.awk(858503428)
        aSavingString += StringTable2.awk(858503454)

        ' Stops one row short so the last row can be written with a different closing string. With
        ' 4 rows the loop covers 0 to 2 and leaves _rowIndex at 3. An empty Dt10 skips the last row
        ' below.
        For _rowIndex = 0 To I12 - 2
            ' A row whose transformed first column equals the upper-cased PLevel gets a different
            ' middle fragment than the other rows. Every other part of the line is identical in
            ' both branches.
            If ApplyStringFunction(Dt10.Rows(_rowIndex).Item(0)) = UCase(PLevel) Then
                aSavingString = aSavingString & StringTable2.awk(858503666) & StringTable2.awk(858437401) & ApplyStringFunction(Dt10.Rows(_rowIndex).Item(0)) & """" & StringTable2.awk(858504049) & """" & ApplyStringFunction(Dt10.Rows(_rowIndex).Item(2)) & """" & StringTable2.awk(858503646) & StringTable2.awk(858391109)
            Else
                aSavingString = aSavingString & StringTable2.awk(858503666) & StringTable2.awk(858437401) & ApplyStringFunction(Dt10.Rows(_rowIndex).Item(0)) & """" & StringTable2.awk(858503617) & """" & ApplyStringFunction(Dt10.Rows(_rowIndex).Item(2)) & """" & StringTable2.awk(858503646) & StringTable2.awk(858391109)
            End If
        Next

        ' With one row the loop above runs for 0 To -1, which sets _rowIndex to 0 without any
        ' iteration, so row 0 is written here as the last row.
        If I12 > 0 AndAlso ApplyStringFunction(Dt10.Rows(_rowIndex).Item(0)) = UCase(PLevel) Then
            aSavingString = aSavingString & StringTable2.awk(858503666) & StringTable2.awk(858437401) & ApplyStringFunction(Dt10.Rows(_rowIndex).Item(0)) & """" & StringTable2.awk(858504049) & """" & ApplyStringFunction(Dt10.Rows(_rowIndex).Item(2)) & """" & StringTable2.awk(858397945) & StringTable2.awk(858391109)
        ElseIf I12 > 0 Then
            aSavingString = aSavingString & StringTable2.awk(858503666) & StringTable2.awk(858437401) & ApplyStringFunction(Dt10.Rows(_rowIndex).Item(0)) & """" & StringTable2.awk(858503617) & """" & ApplyStringFunction(Dt10.Rows(_rowIndex).Item(2)) & """" & StringTable2.awk(858397945) & StringTable2.awk(858391109)
        End If

        aSavingString += StringTable2.awk(858503591)
        aSavingString += StringTable2.awk(858503602)

        ' Follows the same pattern as the Dt10 loop: its last row gets its own ending, and an empty
        ' MWY2 skips it. Str puts a leading space before non-negative numbers.
        For _rowIndex = 0 To I32 - 2
            ' Columns 1, 3 and 4 are used, and column 2 is skipped.
            aSavingString = aSavingString & StringTable2.awk(858503558) & Str(ApplyStringFunction(MWY2.Rows(_rowIndex).Item(1))) & StringTable2.awk(858503579) & Str(ApplyStringFunction(MWY2.Rows(_rowIndex).Item(3))) & StringTable2.awk(858503272) & Str(ApplyStringFunction(MWY2.Rows(_rowIndex).Item(4))) & StringTable2.awk(858503288)
        Next

        ' Last row of the code
        If I32 > 0 Then aSavingString = aSavingString & StringTable2.awk(858503558) & Str(ApplyStringFunction(MWY2.Rows(_rowIndex).Item(1))) & StringTable2.awk(858503579) & Str(ApplyStringFunction(MWY2.Rows(_rowIndex).Item(3))) & StringTable2.awk(858503272) & Str(ApplyStringFunction(MWY2.Rows(_rowIndex).Item(4))) & StringTable2.awk(858472033)

        aSavingString += StringTable2.awk(858503239)

        Dim FooterText As String
        ' ImageResources.gmm supplies closing text that is appended unchanged after one more
        ' separator.
        FooterText = ImageResources.gmm()

        aSavingString = aSavingString + StringTable2.awk(858391109) & FooterText

        Dim sdialog As New SaveFileDialog
        ' The suggested file name is the upper-cased PLevel plus a fixed suffix. The dialog opens
        ' in AppState.DefaultExportFolder.
        Dim TheFilterName As String = UCase(PLevel) + StringTable2.awk(858503263)
        sdialog.FileName = TheFilterName
        sdialog.Filter = StringTable2.awk(858503223)
        sdialog.Title = StringTable2.awk(858503179)
        sdialog.InitialDirectory = AppState.DefaultExportFolder

        ' Or evaluates both sides, but ShowDialog is still called only once here. Cancelling
        ' returns before the three erw calls at the end, so those run only after a save was
        ' attempted.
        If sdialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Or sdialog.FileName = String.Empty Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        Else

            Dim e As Exception

            Try
                Dim TargetFile As String = sdialog.FileName
                AppState.ers(TargetFile)
                ' True means append, after ers has removed an existing file.
                Using StrStream As New System.IO.StreamWriter(sdialog.FileName, True)
                    StrStream.WriteLine(aSavingString)
                    StrStream.Close()
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    ' Opens the saved file with whatever program the system associates with its
                    ' type.
                    System.Diagnostics.Process.Start(sdialog.FileName)
                End Using
            Catch e
                ' Any failure, whether in ers, writing or opening the file, ends up here.
                ' Execution then continues to the closing erw calls.
                MessageBox.Show(e.Message)
            End Try

            AppState.erw(StringTable2.awk(858504209))
            AppState.erw(StringTable2.awk(858434219))
            AppState.erw(StringTable2.awk(858406051))
        End If

    End Sub

End Class
