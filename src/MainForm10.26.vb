' Holds three form routines that read their data through AppState and record results back into it.
' The refresh handler loads data, reads a value into ir and stores it, or a score derived from it,
' in elr(1). It then asks for a Yes/No answer and, on Yes, reruns startup and redraws the grid and
' chart. PopulateGrid copies selected columns of a read table into a new DataTable and binds it to
' RecordsGrid. ExportReport2 writes rows grouped by key to a chosen file. AppState.ProbePath is
' set as a scratch argument before each read or draw call, and ControlAction = 1 selects the
' three-column grid layout and turns export off.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on RefreshButton.Click: load, read a value, confirm with the user, then rebuild the
    ''' views. Each later step depends on the previous one finishing without setting an exit flag.
    ''' </summary>
    Private Sub ConfirmAndRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click

        ' ele is set before the load and checked after it, so the load can cancel the rest
        ' of this handler by clearing it.
        AppState.ele = True : DataImportModule.ValidateAndLoadData()

        Dim ir As Integer : Dim Ans As Integer

        If AppState.ele = False Then Exit Sub

        ' ValueCode is zeroed before ReadValue and copied into ir afterwards, so ir is 0 unless
        ' ReadValue changes it.
        AppState.ProbePath = StringTable2.GetText(858474986) : AppState.ValueCode = 0
        AppState.ReadValue(AppState.ProbePath, AppState.ValueCode) : ir = AppState.ValueCode

        ' Up to 100, ir is stored in elr(1) as it is. Above 100, GetTierScore(ir) is
        ' stored instead. elr(16) keeps the value 2 only if it already had it.
        If ir <= 100 Then

            ' The three prompts differ only in the text between Messages(1584) and Messages(1582):
            ' 1583 here, 1585 when elr(16) was 2, and another separator plus 1586 otherwise.
            ' Str(ir) keeps a sign position, so 42 shows as " 42".
            Ans = MsgBox(AppState.Messages(1558) & StringTable2.GetText(858405921) & AppState.ekz(3) & StringTable2.GetText(858447982) & AppState.Messages(1559) & StringTable2.GetText(858474969) & Str(ir) & StringTable2.GetText(858447982) & AppState.Messages(1584) & StringTable2.GetText(858474918) & AppState.Messages(1583) & StringTable2.GetText(858474918) & AppState.Messages(1582), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            ' elr(1) and elr(16) are written before the answer is checked, so they keep these
            ' values even when the user answers No.
            AppState.elr(1) = ir : AppState.elr(16) = 1

        Else

            If AppState.elr(16) = 2 Then

                Ans = MsgBox(AppState.Messages(1558) & StringTable2.GetText(858405921) & AppState.ekz(3) & StringTable2.GetText(858447982) & AppState.Messages(1559) & StringTable2.GetText(858474969) & Str(ir) & StringTable2.GetText(858447982) & AppState.Messages(1584) & StringTable2.GetText(858474918) & AppState.Messages(1585) & StringTable2.GetText(858474918) & AppState.Messages(1582), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                AppState.elr(16) = 2

            Else

                Ans = MsgBox(AppState.Messages(1558) & StringTable2.GetText(858405921) & AppState.ekz(3) & StringTable2.GetText(858447982) & AppState.Messages(1559) & StringTable2.GetText(858474969) & Str(ir) & StringTable2.GetText(858447982) & AppState.Messages(1584) & StringTable2.GetText(858474924) & AppState.Messages(1586) & StringTable2.GetText(858474918) & AppState.Messages(1582), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                AppState.elr(16) = 1

            End If

            ' Both inner branches end here. For example, ir = 150 with elr(16) = 2 shows the 1585
            ' prompt, leaves elr(16) at 2 and stores GetTierScore(150) in elr(1).
            AppState.elr(1) = ReportBuilder.GetTierScore(ir)

        End If

        ' Answering No leaves emu, MenuState and the chart untouched.
        If Ans = vbNo Then Exit Sub

        ' Both values are set before RunStartup is called.
        AppState.emu = 7 : AppState.MenuState = 4

        ' In this one-line If, both the reset and Exit Sub belong to Then. A ReadMode of 999 is
        ' cleared and the redraw is skipped; any other value falls through to the redraw.
        DataImportModule.RunStartup() : If AppState.ReadMode = 999 Then AppState.ReadMode = 0 : Exit Sub

        RebuildGrid() : LoadGraph()
        ' Strings.Left returns the whole title when it is shorter than four characters. When the
        ' uppercased prefix matches the table string, LoadGraph runs a second time.
        If UCase(Strings.Left(PrimaryChart.PeString.MainTitle, 4)) = StringTable2.GetText(858474936) Then LoadGraph()

    End Sub
    ''' <summary>
    ''' 'Results' LIST 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateGrid()

        Dim dt2 As New DataTable : Dim dt2_holder As New DataTable
        Dim Dim0 As Integer
        Dim title As String

        ' The wait cursor stays on through the read and bind and is set back to default at the
        ' end.
        AppState.ReadMode = 0 : Cursor.Current = Cursors.WaitCursor

        ' The column count of this table gates the header block. With 3 columns and ControlAction
        ' 0 the block is drawn; with 5 columns, or with ControlAction 1, it is skipped.
        AppState.ProbePath = StringTable2.GetText(858474887) : Dim dt0 As DataTable = AppState.ReadTable(AppState.ProbePath) : Dim0 = dt0.Columns.Count

        If Dim0 <= 4 And AppState.ControlAction <> 1 Then

            title = StringTable2.GetText(858474621)
            ' Draws a title, four items each passed through ProbePath, and then the same title
            ' again.
            AppState.DrawTitle(title) : AppState.ProbePath = StringTable2.GetText(858474577) : AppState.DrawItem(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858474646) : AppState.DrawItem(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858475332) : AppState.DrawItem(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858475433) : AppState.DrawItem(AppState.ProbePath)
            title = StringTable2.GetText(858474621) : AppState.DrawTitle(title)

        End If

        title = StringTable2.GetText(858475093) : AppState.DrawTitle(title)

        ' ControlAction picks which item is drawn under the second title.
        If AppState.ControlAction <> 1 Then AppState.ProbePath = StringTable2.GetText(858475048) Else AppState.ProbePath = StringTable2.GetText(858475204)

        AppState.DrawItem(AppState.ProbePath)

        If AppState.ControlAction <> 1 Then

            ' The five-column layout copies items 0 to 4 of each source row. Column 1 gets a type
            ' resolved by name from the string table, and columns added with a name only hold
            ' strings.
            AppState.ProbePath = StringTable2.GetText(858475164) : dt2 = AppState.ReadTable(AppState.ProbePath)

            dt2_holder.Columns.Add(StringTable2.GetText(858405189))
            dt2_holder.Columns.Add(StringTable2.GetText(858475982), Type.GetType(StringTable2.GetText(858415280)))
            dt2_holder.Columns.Add(StringTable2.GetText(858475988)) : dt2_holder.Columns.Add(StringTable2.GetText(858475941))
            dt2_holder.Columns.Add(StringTable2.GetText(858475959))

            ' An empty source table skips the loop, and an empty table with the same columns is
            ' still bound.
            For _rowIndex = 0 To dt2.Rows.Count - 1

                Dim NewDR As DataRow = dt2_holder.NewRow

                NewDR(StringTable2.GetText(858405189)) = dt2.Rows(_rowIndex).Item(0)
                NewDR(StringTable2.GetText(858475982)) = dt2.Rows(_rowIndex).Item(1)

                ' The value is formatted with the shared pattern and then one substring is
                ' replaced, so the cell holds finished text rather than a number.
                NewDR(StringTable2.GetText(858475988)) = Replace(Format(dt2.Rows(_rowIndex).Item(2), StringTable2.GetText(858392567)), StringTable2.GetText(858393101), StringTable2.GetText(858393109))

                NewDR(StringTable2.GetText(858475941)) = Replace(Format(dt2.Rows(_rowIndex).Item(3), StringTable2.GetText(858392567)), StringTable2.GetText(858393101), StringTable2.GetText(858393109))
                NewDR(StringTable2.GetText(858475959)) = dt2.Rows(_rowIndex).Item(4)
                dt2_holder.Rows.Add(NewDR)

            Next

        Else

            If AppState.ekz(1) <> StringTable2.GetText(858431215) Then AppState.ProbePath = StringTable2.GetText(858475905) _
                             Else AppState.ProbePath = StringTable2.GetText(858475905)

            ' The three-column layout copies items 0 to 2 of each row, with the same typed second
            ' column and formatted third column.
            dt2 = AppState.ReadTable(AppState.ProbePath)

            dt2_holder.Columns.Add(StringTable2.GetText(858475724))
            dt2_holder.Columns.Add(StringTable2.GetText(858475739), Type.GetType(StringTable2.GetText(858415280)))
            dt2_holder.Columns.Add(StringTable2.GetText(858475988))

            For _rowIndex = 0 To dt2.Rows.Count - 1

                Dim NewDR As DataRow = dt2_holder.NewRow

                NewDR(StringTable2.GetText(858475724)) = dt2.Rows(_rowIndex).Item(0)
                NewDR(StringTable2.GetText(858475739)) = dt2.Rows(_rowIndex).Item(1)
                NewDR(StringTable2.GetText(858475988)) = Replace(Format(dt2.Rows(_rowIndex).Item(2), StringTable2.GetText(858392567)), StringTable2.GetText(858393101), StringTable2.GetText(858393109))
                dt2_holder.Rows.Add(NewDR)

            Next

        End If

        ' The DataSource is detached first because Rows.Clear raises an exception on a bound
        ' DataGridView. The grid is hidden while columns are configured.
        RecordsGrid.DataSource = Nothing
        RecordsGrid.Rows.Clear()
        RecordsGrid.Visible = False

        RecordsGrid.DataSource = dt2_holder

        ' Column indexes follow the bound layout. Columns 3 and 4 exist only when ControlAction <>
        ' 1, which is why they are set inside that branch.
        RecordsGrid.Columns(0).Width = 250

        If AppState.ControlAction <> 1 Then

            RecordsGrid.Columns(2).DefaultCellStyle.Format = StringTable2.GetText(858392567)
            RecordsGrid.Columns(3).DefaultCellStyle.Format = StringTable2.GetText(858392567)
            RecordsGrid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            RecordsGrid.Columns(4).Width = 800

        Else : RecordsGrid.Columns(2).DefaultCellStyle.Format = StringTable2.GetText(858392567) : End If

        RecordsGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Freezing column 0 keeps it in view during horizontal scrolling.
        RecordsGrid.Columns(0).Frozen = True
        RecordsGrid.Visible = True : RecordsGrid.Refresh()

        ' The grid replaces both charts in the view.
        SpacerPanel.Visible = True : PrimaryChart.Visible = False : GetSecondaryChart.Visible = False

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' 'Export' RESULTS_list 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ExportReport2()

        ' Export is available only for the five-column layout.
        If AppState.ControlAction = 1 Then Exit Sub

        AppState.ReadMode = 0 : Cursor.Current = Cursors.WaitCursor

        Dim NAME_do As String : Dim FN As String

        NAME_do = StringTable2.GetText(858475684)

        ' In a one-line If, the statements after Else all belong to Else, so the suffix and third
        ' project name are appended only when ekz(1) equals the table string.
        Dim NAME_da As String : If AppState.ekz(1) <> StringTable2.GetText(858431215) Then NAME_da = AppState.ProfileName _
                       Else NAME_da = AppState.ProfileName : NAME_da &= StringTable2.GetText(858392686) & AppState.ekz(3)

        ' The suggested file name is NAME_da plus a fixed suffix, and the dialog starts in the
        ' default export folder.
        FN = NAME_da & StringTable2.GetText(858475709) : Dim myDialog1 As New System.Windows.Forms.SaveFileDialog
        myDialog1.FileName = FN : myDialog1.Filter = StringTable2.GetText(858468505) : myDialog1.Title = StringTable2.GetText(858469232)
        myDialog1.InitialDirectory = AppState.DefaultExportFolder

        ' Or evaluates both sides, so the file name is read even after a cancel. Either a cancel
        ' or an empty name ends the export with nothing written.
        If myDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Or
          myDialog1.FileName = String.Empty Then Exit Sub

        Dim FN_set As String = myDialog1.FileName() : AppState.DropLock(FN_set)
        ' The writer opens in append mode after DropLock has removed an existing file.
        Using Sw As New System.IO.StreamWriter(myDialog1.FileName, True)

            ' Fixed header lines, with NAME_da embedded in the second and third.
            Sw.WriteLine(StringTable2.GetText(858472292))
            Sw.WriteLine(StringTable2.GetText(858475676) & NAME_da & StringTable2.GetText(858469192))
            Sw.WriteLine(StringTable2.GetText(858476362) & NAME_da & StringTable2.GetText(858476334))
            Sw.WriteLine(StringTable2.GetText(858472173))
            Sw.WriteLine(StringTable2.GetText(858472173))
            Sw.WriteLine(StringTable2.GetText(858476516))
            Sw.WriteLine(StringTable2.GetText(858472173))
            Sw.WriteLine(StringTable2.GetText(858476467))
            Sw.WriteLine(StringTable2.GetText(858472173))

            ' Rows are grouped by the key in item 0, as returned by CallStringsFunction. A group
            ' header is written whenever a row's key differs from vr, the previous key, and vr
            ' starts as Nothing.
            AppState.ProbePath = StringTable2.GetText(858476445) : Dim dt1 As DataTable : dt1 = AppState.ReadTable(AppState.ProbePath)
            ' With zero rows, last is -1, the loop is skipped, and only the closing footer is
            ' written.
            Dim last As Integer = dt1.Rows.Count - 1 : Dim vr As String = Nothing : Dim nx As String
            For _rowIndex = 0 To last

                If CallStringsFunction(dt1.Rows(_rowIndex).Item(0)) <> vr Then
                    Sw.WriteLine(StringTable2.GetText(858472173)) : Sw.WriteLine(StringTable2.GetText(858476251) & CallStringsFunction(dt1.Rows(_rowIndex).Item(0)) & StringTable2.GetText(858476219))
                    Sw.WriteLine(StringTable2.GetText(858472173)) : Sw.WriteLine(StringTable2.GetText(858476168))
                    Sw.WriteLine(StringTable2.GetText(858472803)) : Sw.WriteLine(StringTable2.GetText(858472173))
                End If

                vr = CallStringsFunction(dt1.Rows(_rowIndex).Item(0))
                ' For the last row, nx is its own key and vr becomes the previous row's key (a lone
                ' row keeps its own), so vr = nx means the last row continues the group above.
                Select Case _rowIndex
                    Case Is < last
                        nx = CallStringsFunction(dt1.Rows(_rowIndex + 1).Item(0))
                    Case last
                        nx = CallStringsFunction(dt1.Rows(_rowIndex).Item(0)) : If _rowIndex > 0 Then vr = CallStringsFunction(dt1.Rows(_rowIndex - 1).Item(0))
                End Select

                ' A row whose next row has the same key gets the 858472898 form, and the last row
                ' of a group gets the 858472515 form. For keys A, A, B this gives 898 for row 0,
                ' then 515 for rows 1 and 2.
                If vr = nx Then
                    If _rowIndex <> last Then
                        Sw.WriteLine(StringTable2.GetText(858472898) & Format(dt1.Rows(_rowIndex).Item(1), StringTable2.GetText(858392567)) & StringTable2.GetText(858472867) & Str(dt1.Rows(_rowIndex).Item(2)) _
                        & StringTable2.GetText(858472843) & dt1.Rows(_rowIndex).Item(3) & StringTable2.GetText(858472557))
                    Else
                        Sw.WriteLine(StringTable2.GetText(858472515) & Format(dt1.Rows(_rowIndex).Item(1), StringTable2.GetText(858392567)) & StringTable2.GetText(858472500) & Str(dt1.Rows(_rowIndex).Item(2)) _
                        & StringTable2.GetText(858472699) & dt1.Rows(_rowIndex).Item(3) & StringTable2.GetText(858472632))
                    End If
                Else
                    Sw.WriteLine(StringTable2.GetText(858472515) & Format(dt1.Rows(_rowIndex).Item(1), StringTable2.GetText(858392567)) & StringTable2.GetText(858472500) & Str(dt1.Rows(_rowIndex).Item(2)) _
                    & StringTable2.GetText(858472699) & dt1.Rows(_rowIndex).Item(3) & StringTable2.GetText(858472632))
                End If

                ' A group closer follows each group's final row. For keys A, A, B it comes after
                ' rows 1 and 2, and the last row also leaves the loop here.
                If _rowIndex = last Then Sw.WriteLine(StringTable2.GetText(858472593)) : Exit For

                If CallStringsFunction(dt1.Rows(_rowIndex + 1).Item(0)) <> vr Then Sw.WriteLine(StringTable2.GetText(858472593))

            Next

            ' The footer closes the document after every group has been closed.
            Sw.WriteLine(StringTable2.GetText(858473312))
        End Using

        ' The finished file is passed to Process.Start once the writer has been disposed, and then
        ' the cursor is reset.
        Process.Start(myDialog1.FileName) : Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Calls a shared method of Microsoft.VisualBasic.Strings by late binding. The method name
    ''' comes from the string table and value is its only argument, and the result is returned
    ''' untyped so that callers compare it as an Object.
    ''' </summary>
    Private Shared Function CallStringsFunction(ByVal value As Object) As Object
        Return NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetText(858401983), New Object() {value}, Nothing, Nothing, Nothing)
    End Function
End Class
