' Handles exporting for this form. OnExportClick writes every item of the item list box to a text
' file. Depending on the AppState mode, it then builds a square integer matrix from query results
' and writes it as a delimited table, with the names in the header row and in the first column.
' ReloadChecklist refills the list through ReportBuilder according to taskTM and checks all list
' view items. ValidateAndApply only calls ExportReport when a count lies between 20 and 100.
' CopyMatrix returns a transposed copy of a 2-D Double array. AppState carries the shared state:
' ProbePath holds each query or text just before it is passed to retDati, putText, CountRows or
' readDataReader, and ProbeLength is zeroed before a count and read back afterwards.
#Region " Imports "

Imports System.IO
Imports System.Text

#End Region

Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

#Region " Esporta "

    ''' <summary>
    ''' Runs in three stages: a plain text export of the list, then either the nTM = 5 matrix
    ''' branch, which always ends the method, or the table-count matrix branch. The text export's
    ''' dialog result does not stop the later stages, so cancelling it still leads on to the matrix
    ''' export.
    ''' </summary>
    Private Sub OnExportClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles secondaryButton.Click

        ' Both task modes 1 and 4 refuse export before anything is built or written.
        If AppState.taskTM = 1 Or AppState.taskTM = 4 Then
            MsgBox(StringTable2.GetString(858762073)) : Exit Sub
        End If

        '''''''''''''''''''''''
        ' FORMATO FILE ASCII 
        '''''''''''''''''''''''
        Dim stringa As String = String.Empty
        Try
            ' A separator is appended after every item, including the last, so the file ends with
            ' a separator. If an exception occurs, building stops and the items gathered so far
            ' are still written.
            For j = 0 To Me.GetItemListBox().Items.Count - 1
                stringa = stringa & CStr(Me.GetItemListBox().Items(j).ToString) & StringTable2.GetString(858391109)
            Next

        Catch ex As Exception

        End Try
        Dim dialog As New SaveFileDialog
        dialog.Filter = StringTable2.GetString(858761994)
        dialog.FileName = StringTable2.GetString(858340253)
        dialog.InitialDirectory = AppState.DefaultExportFolder
        If dialog.ShowDialog = DialogResult.OK Then
            Dim nomefile As String = dialog.FileName
            AppState.putSlash(nomefile)
            ' This writer overwrites the chosen file. The matrix writers below append, but only
            ' after putSlash has removed an existing file.
            Using outFile As New System.IO.StreamWriter(dialog.FileName)
                outFile.Write(stringa)
                outFile.Close()
            End Using
        End If

        ' In this branch the first table gives the names and the second gives the pair values, so
        ' their indices must agree.
        If AppState.nTM = 5 Then ' Matrice dissimilarità --------------------------------------
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim ConnectionNew As Boolean = False
            ReportBuilder.ExportSimilarities(ConnectionNew)
            AppState.ProbePath = StringTable2.GetString(858762012)
            Dim varid As DataTable = AppState.retDati(AppState.ProbePath) ' seleziono le varianti
            Dim NumVar As Integer = varid.Rows.Count
            ' VB array bounds are upper bounds, so both arrays hold NumVar + 1 slots per
            ' dimension. Only slots 1 to NumVar of the matrix reach the file below.
            Dim ContText(NumVar) As String
            Dim ArrayCont(NumVar, NumVar) As Integer
            For _currentIndex = 0 To NumVar - 1
                ContText(_currentIndex) = varid.Rows(_currentIndex).Item(0)
            Next

            AppState.ProbePath = StringTable2.GetString(858762194) 'tutte le tabelle
            Dim tabella As DataTable = AppState.retDati(AppState.ProbePath)
            For _currentIndex = 0 To tabella.Rows.Count - 1
                ' Columns 2 and 3 of each row give the cell position and column 4 gives its value.
                ' A repeated pair keeps the last value read, and cells that no row names stay 0.
                ArrayCont(tabella.Rows(_currentIndex).Item(2), tabella.Rows(_currentIndex).Item(3)) = tabella.Rows(_currentIndex).Item(4)
            Next

            Dim export As New System.Windows.Forms.SaveFileDialog()
            export.FileName = StringTable2.GetString(858497679)
            export.Filter = StringTable2.GetString(858451330)
            export.Title = StringTable2.GetString(858451351)
            export.InitialDirectory = AppState.DefaultExportFolder

            ' If the user cancels or the file name is empty, the method exits without writing the
            ' matrix and without the tracing calls below.
            If export.ShowDialog() <> Windows.Forms.DialogResult.OK Or export.FileName = String.Empty Then
                Exit Sub
            End If
            Dim contenuto As String = Nothing ' contiene la riga da scrivere nel file
            Try
                Dim nomeAttributo As String = export.FileName
                AppState.putSlash(nomeAttributo)
                ' The writer opens in append mode after putSlash has removed an existing file.
                Using sw As New StreamWriter(export.FileName, True, System.Text.Encoding.UTF8)
                    contenuto = String.Empty
                    ' The header row starts with a separator, so its first cell is empty and each
                    ' name sits above its value column. With names a, b, c the header reads
                    ' separator, A, separator, B, separator, C, with no trailing separator.
                    contenuto = StringTable2.GetString(858451712) 'scrive la prima riga
                    For _currentIndex = 0 To NumVar - 1
                        If _currentIndex = NumVar - 1 Then
                            contenuto += UCase(ContText(_currentIndex))
                        Else
                            contenuto = contenuto & UCase(ContText(_currentIndex)) & StringTable2.GetString(858451712)

                        End If
                    Next
                    sw.WriteLine(contenuto)
                    ' Matrix rows are 1-based while ContText is 0-based, so row i is labelled with
                    ' ContText(i - 1). Str puts a leading space before non-negative numbers, so a
                    ' value of 5 is written as " 5".
                    For _currentIndex = 1 To NumVar
                        contenuto = String.Empty
                        contenuto = UCase(ContText(_currentIndex - 1)) & StringTable2.GetString(858451712)
                        For J = 1 To NumVar
                            If J = NumVar Then
                                contenuto += Str(ArrayCont(_currentIndex, J))
                            Else
                                contenuto = contenuto & Str(ArrayCont(_currentIndex, J)) & StringTable2.GetString(858451712)

                            End If
                        Next
                        sw.WriteLine(contenuto)
                    Next

                    sw.Close()
                End Using
                MessageBox.Show(AppState.Messages(1709))
            Catch ex1 As Exception
                ' A write error is only shown to the user. The tracing calls after the Try block
                ' still run.
                MessageBox.Show(ex1.Message)
            End Try
            contenuto = StringTable2.GetString(858431883)
            AppState.putLine(contenuto) ' traccia la linea
            AppState.ProbePath = StringTable2.GetString(858761978)
            AppState.putText(AppState.ProbePath)
            contenuto = StringTable2.GetString(858761909)
            AppState.putLine(contenuto)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' Su takes the row count that CountRows leaves in ProbeLength. When that count is zero,
        ' the method stops before the tables are counted.
        Dim Su As Long = 0
        If AppState.nLingua >= 3 Then
            AppState.ProbePath = StringTable2.GetString(858761872)
        Else
            AppState.ProbePath = StringTable2.GetString(858762710)
        End If
        AppState.ProbeLength = 0
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength) : Su = AppState.ProbeLength
        If Su = 0 Then Exit Sub

        AppState.ProbePath = StringTable2.GetString(858762268) : AppState.ProbeLength = 0 : AppState.readDataReader(AppState.ProbePath, AppState.ProbeLength) : Dim TotTab As Long = AppState.ProbeLength
        Dim ContTabID(TotTab) As String

        ' The matrix is only built and exported when there are more than two tables. Otherwise
        ' nothing further happens after counting.
        If TotTab > 2 Then

            Dim Co(TotTab, TotTab) As Long

            ' The branch on nLingua selects both the name query and the way Co is filled. The
            ' first branch reads triples of row index, column index and value.
            If AppState.nLingua >= 3 Then
                Dim riga As String = StringTable2.GetString(858762433)
                AppState.putLine(riga) ' traccia la linea
                riga = StringTable2.GetString(858750934)
                AppState.putLine(riga)
                AppState.ProbePath = StringTable2.GetString(858755063)
                AppState.putText(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858750532)
                AppState.putText(AppState.ProbePath)
                riga = StringTable2.GetString(858429046)
                Dim ConPar As Boolean = AppState.write(riga) ' Legge se c'è la selezione delle forme/parole
                If ConPar = True Then
                    AppState.ProbePath = StringTable2.GetString(858762452)
                Else
                    AppState.ProbePath = StringTable2.GetString(858763188)
                End If
                AppState.putText(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858759523)
                Dim varid As DataTable = AppState.retDati(AppState.ProbePath) ' seleziono le varianti
                ' This needs at least TotTab rows in varid, because the rows are indexed directly
                ' up to TotTab - 1.
                For _currentIndex = 0 To TotTab - 1
                    ContTabID(_currentIndex) = varid.Rows(_currentIndex).Item(0)
                Next
                AppState.ProbePath = StringTable2.GetString(858759458)
                Dim cont As DataTable = AppState.retDati(AppState.ProbePath) ' legge le unità statistiche
                Dim RecZ As Long = cont.Rows.Count - 1
                For _currentIndex = 0 To RecZ
                    Co(cont.Rows(_currentIndex).Item(0), cont.Rows(_currentIndex).Item(1)) = cont.Rows(_currentIndex).Item(2)
                Next
            Else
                Dim riga As String = StringTable2.GetString(858750934)
                AppState.putLine(riga) ' traccia la linea
                AppState.ProbePath = StringTable2.GetString(858755063)
                AppState.putText(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858754658)
                AppState.putText(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858754649)
                Dim varidco As DataTable = AppState.retDati(AppState.ProbePath) ' seleziono i cognomi delle varianti
                For _currentIndex = 0 To TotTab - 1
                    ContTabID(_currentIndex) = varidco.Rows(_currentIndex).Item(0)
                Next
                ' When therm(17) is 12, the cells come as triples, as above. Otherwise they come
                ' from a wide table.
                If AppState.therm(17) = 12 Then
                    AppState.ProbePath = StringTable2.GetString(858754786) ' la tabella fa riferimento al nome dell'altro soggetto
                    Dim cont As DataTable = AppState.retDati(AppState.ProbePath) ' legge le unità statistiche
                    For _currentIndex = 0 To cont.Rows.Count - 1
                        Co(cont.Rows(_currentIndex).Item(0), cont.Rows(_currentIndex).Item(1)) = cont.Rows(_currentIndex).Item(2)
                    Next
                Else
                    AppState.ProbePath = StringTable2.GetString(858759656)
                    Dim dtb As DataTable = AppState.retDati(AppState.ProbePath) ' selezione variabili
                    ' The first column of dtb supplies column names. ToTable(False, Var) then
                    ' projects dtb onto those columns in that order, keeping duplicate rows.
                    Dim Var(dtb.Rows.Count - 1) As String
                    For I = 0 To dtb.Rows.Count - 1
                        Var(I) = dtb.Rows(I).Item(0).ToString
                    Next
                    Dim view As New DataView(dtb)
                    Dim dTableuno As DataTable = view.ToTable(False, Var)
                    For _currentIndex = 0 To dTableuno.Rows.Count - 1
                        For J = 0 To dTableuno.Columns.Count - 1
                            ' Cells are shifted to 1-based positions: the table cell at row 0,
                            ' column 0 lands in Co(1,1). CLng throws if a cell is not numeric.
                            Co(_currentIndex + 1, J + 1) = CLng(dTableuno.Rows(_currentIndex).Item(J))
                        Next
                    Next

                End If
            End If
            Dim export As New System.Windows.Forms.SaveFileDialog()
            export.FileName = StringTable2.GetString(858497679)
            export.Filter = StringTable2.GetString(858451330)
            export.Title = StringTable2.GetString(858451351)
            export.InitialDirectory = AppState.DefaultExportFolder
            If export.ShowDialog() <> Windows.Forms.DialogResult.OK Or export.FileName = String.Empty Then
                Exit Sub
            End If
            Dim contenuto As String = Nothing ' contiene la riga da scrivere nel file
            Try
                Dim nomeAttributo As String = export.FileName
                AppState.putSlash(nomeAttributo)
                ' This appends as well, after putSlash has removed an existing file.
                Using sw As New StreamWriter(export.FileName, True, System.Text.Encoding.UTF8)
                    contenuto = String.Empty
                    contenuto = StringTable2.GetString(858451712) 'scrive la prima riga
                    ' The layout matches the dissimilarity export above: an empty leading header
                    ' cell, upper-cased names, and rows 1 to TotTab labelled by ContTabID(row -
                    ' 1).
                    For _currentIndex = 0 To TotTab - 1
                        If _currentIndex = TotTab - 1 Then
                            contenuto += UCase(ContTabID(_currentIndex))
                        Else
                            contenuto = contenuto & UCase(ContTabID(_currentIndex)) & StringTable2.GetString(858451712)
                        End If
                    Next
                    sw.WriteLine(contenuto)
                    For _currentIndex = 1 To TotTab
                        contenuto = String.Empty
                        contenuto = UCase(ContTabID(_currentIndex - 1)) & StringTable2.GetString(858451712)
                        For J = 1 To TotTab
                            If J = TotTab Then
                                contenuto += Str(Co(_currentIndex, J))
                            Else
                                contenuto = contenuto & Str(Co(_currentIndex, J)) & StringTable2.GetString(858451712)
                            End If
                        Next
                        sw.WriteLine(contenuto)
                    Next

                    sw.Close()
                End Using
                MessageBox.Show(AppState.Messages(1709))
            Catch ex1 As Exception
                MessageBox.Show(ex1.Message)
            End Try
            contenuto = StringTable2.GetString(858762433)
            AppState.putLine(contenuto) ' traccia la linea
            contenuto = StringTable2.GetString(858750934)
            AppState.putLine(contenuto) ' traccia la linea
        End If

    End Sub

#End Region

#Region " Load "

    ''' <summary>
    ''' Runs both on form load and on clicking thirdButton, so a reload clears the list box before
    ''' refilling it.
    ''' </summary>
    Private Sub ReloadChecklist(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load, thirdButton.Click

        If AppState.nTM = 5 Then ReportBuilder.fill_lbstats() ' Calc. Reference
        If AppState.nTM = 4 Then _isLoading = True
        Dim ElencoVar As String = StringTable2.GetString(858405609)
        AppState.putLine(ElencoVar)
        GetItemListBox().Items.Clear() : GetItemListBox().Refresh()

        ' taskTM 0 only emits text. Task 8 fills attribute stats and any other task fills entity
        ' stats. The text passed to putText then varies with the language level and with vPer(20).
        If AppState.taskTM = 0 Then
            If AppState.nLingua >= 3 Then
                If AppState.vPer(20) <> String.Empty Then
                    AppState.ProbePath = StringTable2.GetString(858759266) & AppState.vPer(20) & StringTable2.GetString(858752802)
                Else : AppState.ProbePath = StringTable2.GetString(858759366)
                End If
            Else
                AppState.ProbePath = StringTable2.GetString(858760036)
            End If
            AppState.putText(AppState.ProbePath)
        Else
            If AppState.taskTM = 8 Then ' attributi
                ReportBuilder.fill_lbstatsAtt()
                AppState.ProbePath = StringTable2.GetString(858759983)
                AppState.putText(AppState.ProbePath)
            Else ' entità
                ReportBuilder.fill_lbstatsEnt()
                If AppState.taskTM = 1 Then ' solo entità principali
                    AppState.ProbePath = StringTable2.GetString(858759983)
                    AppState.putText(AppState.ProbePath)
                Else
                    AppState.ProbePath = StringTable2.GetString(858760119)
                    AppState.putText(AppState.ProbePath)

                End If
            End If
        End If
        AzzeraList()
        ' ReadMode stays at 11 only while the items are being checked, and goes back to 0
        ' afterwards.
        AppState.ReadMode = 11
        For _currentIndex = 0 To Me.GetItemListView().Items.Count - 1
            Me.GetItemListView().Items(_currentIndex).Checked = True
        Next
        GetVolumeTrackBar().Value = 10
        ' After the For loop, _currentIndex equals Items.Count, or 0 when the list is empty. With
        ' 5 items the label therefore shows " 5", with the leading space that Str adds.
        Me.GetFirstLabel().Text = StringTable2.GetString(858405921) & Str(_currentIndex) & StringTable2.GetString(858405935)
        AppState.ReadMode = 0
    End Sub

#End Region

#Region " Task Click "

    ''' <summary>
    ''' Sets ReadMode back to 0 once the form is first shown.
    ''' </summary>
    Private Sub ResetState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        AppState.ReadMode = 0
    End Sub
    Private Sub ValidateAndApply(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sixthButton.Click
        ' Mode nTM 3 with a non-zero bModAbb blocks this action before anything is read.
        If AppState.nTM = 3 And AppState.bModAbb <> 0 Then
            MsgBox(StringTable2.GetString(858759737)) : Exit Sub
        End If
        Dim ElencoVar As String = StringTable2.GetString(858405609)
        If AppState.write(ElencoVar) = True Then
            AppState.ProbePath = StringTable2.GetString(858762268) : AppState.ProbeLength = 0 : AppState.readDataReader(AppState.ProbePath, AppState.ProbeLength)
        Else
            AppState.ProbeLength = 0
        End If
        ' The count must lie within 20 to 100 inclusive: 20 and 100 pass, while 19 and 101 each
        ' show their own message. When write returns False the count is 0, so the first message is
        ' shown.
        If AppState.ProbeLength < 20 Then
            MsgBox(StringTable2.GetString(858759921))
            Exit Sub
        Else
            If AppState.ProbeLength > 100 Then
                MsgBox(StringTable2.GetString(858759877))
                Exit Sub
            Else
                AppState.ChartType = 5
                ExportReport()
            End If
        End If
    End Sub

#End Region

#Region " Matrici "

    ''' <summary>
    ''' Returns upper bounds, not lengths. A 2-by-3 array gives righe = 1 and colonne = 2.
    ''' </summary>
    Private Shared Sub GetArrayBounds(ByVal matrice As Double(,), ByRef righe As Integer, ByRef colonne As Integer)
        righe = matrice.GetUpperBound(0)
        colonne = matrice.GetUpperBound(1)
    End Sub

    ''' <summary>
    ''' Transposes rather than copying as is: element (I, J) moves to (J, I). A 2-by-3 input becomes
    ''' 3-by-2.
    ''' </summary>
    Public Shared Function CopyMatrix(ByVal matrice As Double(,)) As Double(,)
        Dim colonne As Integer, righe As Integer
        ' If reading the bounds throws, a message is shown and both bounds keep their initial
        ' value of 0.
        Try
            GetArrayBounds(matrice, righe, colonne)
        Catch ex As Exception
            MsgBox(StringTable2.GetString(858759902))
        End Try
        Dim I As Integer, J As Integer
        Dim risultato(colonne, righe) As Double
        For I = 0 To righe
            For J = 0 To colonne
                risultato(J, I) = matrice(I, J)
            Next
        Next
        Return risultato
    End Function

#End Region

End Class
