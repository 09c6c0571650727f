' Opens the ProEssentials popup menu on whichever chart control is showing, computes per-cluster
' percentages and labels for a graph, and writes two appendable text log reports from database
' queries. MyComputeRepert fills caller-supplied 1-based arrays from the text units table, using
' AppState flags to pick the table, the cluster column and the label source. Both report writers
' ask for a .log file, append a header, one block per query row and a footer, then open the file
' through the shell and set AppState.ReadMode to 0. All data access goes through
' AppState.QueryTable, and each method overwrites the SQL held in AppState.ProbePath.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg
Imports System.Security.Permissions
Imports System.Data
Imports System.Data.Odbc
Imports System.IO


Partial Public Class FormTabCharts
    Inherits Form

#Region "  Popup handler"
    ''' <summary>
    ''' Only the first visible control, checked in the order Pego, Pepco, Pesgo, gets the menu, and
    ''' if none is visible nothing happens. Popup and customization are switched on just before the
    ''' call and stay on afterwards.
    ''' </summary>
    Private Sub ShowChartPopupMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim s As Integer

        If GetPegoControl().Visible = True Then

            GetPegoControl().Focus()

            GetPegoControl().PeUserInterface.Allow.Popup = True
            GetPegoControl().PeUserInterface.Allow.Customization = True

            s = GetPegoControl().PeFunction.Dialog.PopupMenu(1, 1)

        ElseIf GetPepcoControl().Visible = True Then

            GetPepcoControl().Focus()

            GetPepcoControl().PeUserInterface.Allow.Popup = True
            GetPepcoControl().PeUserInterface.Allow.Customization = True

            s = GetPepcoControl().PeFunction.Dialog.PopupMenu(1, 1)


        ElseIf GetPesgoControl().Visible = True Then

            GetPesgoControl().Focus()

            GetPesgoControl().PeUserInterface.Allow.Popup = True
            GetPesgoControl().PeUserInterface.Allow.Customization = True

            s = GetPesgoControl().PeFunction.Dialog.PopupMenu(1, 1)


        End If

    End Sub


#End Region


#Region " ANOVA graph"

    ''' <summary>
    ''' Fills ValY(1..ClusterCount) with each cluster's share of text unit rows as a percentage,
    ''' fills Etic(1..ClusterCount) with labels, and sets Tota to the cluster count. Index 0 of both
    ''' arrays is not touched, so the caller must size them to at least ClusterCount+1.
    ''' </summary>
    Public Sub MyComputeRepert(ByRef ValY() As Single, ByRef Etic() As String, ByRef Tota As Integer)

        Dim z3() As Double = New Double(AppState.ClusterCount) {}

        Dim i As Integer

        Dim EsseEtic() As String

        ' The same ekz(5) test picks both the table and, below, the column that holds the cluster
        ' number: column 1 for the evoc table, column 2 otherwise.
        If AppState.ekz(5) = "Word form tokens" Then
            AppState.ProbePath = "Select * From  [TEXT UNITS TABLE (from evoc)]"
        Else
            AppState.ProbePath = "Select * From  [TEXT UNITS TABLE]"
        End If

        Dim tabz As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)
        Dim dimz As Int32 = tabz.Rows.Count

        Dim eta As Int16
        ' eta is filled by reference; a value of 1 switches the cluster labels to the vocab table
        ' read below.
        AppState.ResolveSelectedMode(eta)

        Dim C1 As Int16 = 0
        If AppState.ekz(5) = "Word form tokens" Then
            C1 = 1
        Else
            C1 = 2
        End If

        ' ----------
        ' sub cluster
        ' ----------
        For s = 1 To AppState.ClusterCount

            Dim ccz As Int32 = 0

            For k = 1 To dimz

                ' Str(s) puts a leading space before a non-negative number, so it is trimmed and
                ' turned back into a number with Val, and the comparison is against s itself.
                If tabz.Rows(k - 1).Item(C1) = Val(Str(s).Trim()) Then

                    ccz = ccz + 1

                End If

            Next

            ' The / operator gives a Double, so 50 matching rows out of 200 gives 25. With an
            ' empty table every entry becomes 0/0, which is NaN.
            z3(s) = ccz / dimz * 100


        Next

        '   C A S O   SOTTO INSIEMI
        If eta = 1 Then

            Dim tabEtic As System.Data.DataTable

            If AppState.ekz(5) = "Word form tokens" Then
                AppState.ProbePath = "Select * From  [Pierre vocab table (sub sets)]"
            Else
                AppState.ProbePath = "Select * From  [Pierre vocab table]"
            End If

            tabEtic = AppState.QueryTable(AppState.ProbePath)

            ' ReDim to Rows.Count leaves one slot more than there are rows. The label for cluster
            ' i is taken from the second column of row i-1.
            ReDim EsseEtic(tabEtic.Rows.Count)

            For k = 0 To tabEtic.Rows.Count - 1
                EsseEtic(k) = tabEtic.Rows(k).Item(1)
            Next


        End If

        '   -----------------------
        '     riempimento set lab
        '   -----------------------
        For i = 1 To AppState.ClusterCount

            ' Both of these chart controls are hidden on every pass, so ShowChartPopupMenu goes on
            ' to the Pesgo control.
            GetPegoControl().Visible = False
            GetPepcoControl().Visible = False


            ' Str adds a leading space, so cluster 3 becomes "Clust.  3" with two spaces.
            Etic(i) = "Clust. " + Str(i)

            ' prepara i sottoinsiemi per i label delle coordinate
            If eta = 1 And Strings.Left(Etic(i), 5) = "Clust" Then
                Etic(i) = EsseEtic(i - 1)
            End If

            Dim yy As Single = z3(i)

            ValY(i) = yy

        Next

        ' When the For loop ends, i is ClusterCount+1, so Tota equals ClusterCount, or 0 when
        ' there are no clusters.
        Tota = i - 1

    End Sub

    ''' <summary>
    ''' Runs on a title hotspot click on Pego1, but writes only when ReadMode is 888 and the "Select
    ''' Genre" option is on. ReadMode is then set to 0, so further clicks do nothing until it is 888
    ''' again.
    ''' </summary>
    Private Sub WriteStatisticsReport(ByVal sender As Object, ByVal e As TitleHotSpotEventArgs) Handles Pego1.PeTitleHotSpot

        Dim myiest As Int16 = 0

        If AppState.IsOptionSelected("Select Genre") Then myiest = 1

        If AppState.ReadMode = 888 And myiest = 1 Then

            Dim diac As String = UCase(AppState.Messages(1474)) ' Log   

            ' SARA CE UN FILE CON NOME DIAC ??  SE NO LO CREA
            Dim sFil As String = diac

            Dim dlg As New SaveFileDialog
            dlg.FileName = sFil
            dlg.Filter = "GALLEFEN LOG (*.log)|*.log"
            dlg.Title = "Select or create a log file"

            ' Cancelling, or giving an empty name, leaves without writing and without resetting
            ' ReadMode.
            If dlg.ShowDialog() <> DialogResult.OK Or dlg.FileName = String.Empty Then Return

            ' True opens the file for appending, so each run adds a new block after any earlier
            ' reports in the same file.
            Using sw As New StreamWriter(dlg.FileName, True)

                ' Local file 
                sw.WriteLine("        ")
                sw.WriteLine("       --------------------------------" + UCase(AppState.Messages(1474)) + "----------------------------------")
                sw.WriteLine("        ")

                AppState.ProbePath = "Select * From  [SUMMARY OF SOME COMPARATIVE TESTS]"
                Dim Tab1 As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)
                Dim dim0 As Int32 = Tab1.Rows.Count

                sw.WriteLine("      z value    Row label                           Column label    Lift     z-related          ")
                sw.WriteLine("        ")
                sw.WriteLine("")
                sw.WriteLine("      ------     ---------                           ------------    -----    -----------        ")
                sw.WriteLine("        ")

                For i = 0 To dim0 - 1

                    ' Column 2 passes through Val and then Str, so text such as "12" is printed as
                    ' " 12". Columns 3 and 4 are printed with three decimals.
                    sw.WriteLine("      " + Trim(Tab1.Rows(i).Item(0)) + "    " + _
                                             Trim(Tab1.Rows(i).Item(1)) + "    " + _
                                             Str(Val(Trim(Tab1.Rows(i).Item(2)))) + "        " + _
                                             Format(Tab1.Rows(i).Item(3), "0.000") + "      " + _
                                             Format(Tab1.Rows(i).Item(4), "0.000") + "        ")
                    ' The fourth column (index 3) is tested against ±1.96. A value of 2.3 or -2.1
                    ' adds the "p<0.025 bilateral test" line, and 1.5 adds a blank padded line, so
                    ' every row is followed by the same number of lines.
                    Select Case Tab1.Rows(i).Item(3)

                        Case Is > 1.96
                            sw.WriteLine("                                                                                                 p<0.025 bilateral test")

                        Case Is < -1.96
                            sw.WriteLine("                                                                                                 p<0.025 bilateral test")

                        Case Else
                            sw.WriteLine("                                                                                                 ")

                    End Select

                    sw.WriteLine("        ")
                Next

                sw.WriteLine("        ")
                sw.WriteLine("       --------------------------------------------------------------------------")
                sw.WriteLine("")
                sw.WriteLine("       --------------------------------------------------------------------------")
                sw.WriteLine("        ")

                ' The wait cursor is set before the writer is flushed and closed, and it stays on
                ' until after the file has been opened.
                Cursor.Current = Cursors.WaitCursor

            End Using

            ' Process.Start with a file path opens the file in the program the shell associates
            ' with .log.
            System.Diagnostics.Process.Start(dlg.FileName)

            Cursor.Current = Cursors.Default

            AppState.ReadMode = 0

        End If

    End Sub

    ''' <summary>
    ''' Same save, append and open flow as WriteStatisticsReport, but with no ReadMode or option
    ''' check. The default file name comes from message 785, while the header line uses message
    ''' 1474.
    ''' </summary>
    Private Sub WriteSummaryReport(ByVal sender As Object, ByVal e As TitleHotSpotEventArgs)

        Dim diac As String = UCase(AppState.Messages(785)) ' Log   

        ' SARA CE UN FILE CON NOME DIAC ??  SE NO LO CREA
        Dim sFil As String = diac

        Dim dlg As New SaveFileDialog
        dlg.FileName = sFil
        dlg.Filter = "GALLEFEN LOG (*.log)|*.log"
        dlg.Title = "Select or create a log file"

        If dlg.ShowDialog() <> DialogResult.OK Or dlg.FileName = String.Empty Then Return

        Using sw As New StreamWriter(dlg.FileName, True)

            ' Local file 
            sw.WriteLine("        ")
            sw.WriteLine("       --------------------------------" + UCase(AppState.Messages(1474)) + "----------------------------------")
            sw.WriteLine("        ")

            Dim Tab1 As System.Data.DataTable
            Dim dim0 As Int32

            ' The branch sets the shape of the result. GraphType 5 with CountMode other than 10
            ' groups only by row label number and returns three columns; the other three queries
            ' return four. With CountMode 10, ni_tot repeats the count instead of summing
            ' occurrences.
            If AppState.GraphType = 5 Then

                If AppState.CountMode <> 10 Then
                    ' The names from AppState.FieldNames are placed in the SQL text inside square
                    ' brackets.
                    AppState.ProbePath = "select distinct [row label number], count ([" + AppState.FieldNames(2) + "]) as ni, sum ([" + AppState.FieldNames(3) + "]) as ni_tot from [TB of REDUCED analysis] group by [row label number]"
                Else
                    AppState.ProbePath = "select distinct [row label number],[" + AppState.FieldNames(2) + "], count ([" + AppState.FieldNames(2) + "]) as ni, count ([" + AppState.FieldNames(2) + "]) as ni_tot from [TB of REDUCED analysis] group by [row label number],[" + AppState.FieldNames(2) + "]"
                End If

            Else
                If AppState.CountMode <> 10 Then
                    AppState.ProbePath = "select distinct [row label number],[row label], count ([row label]) as ni, sum ([occurrences]) as ni_tot from [TB of REDUCED analysis] group by [row label number],[row label]"
                Else
                    AppState.ProbePath = "select distinct [row label number],[row label], count ([row label]) as ni, count ([row label]) as ni_tot from [TB of REDUCED analysis] group by [row label number],[row label]"
                End If
            End If


            Tab1 = AppState.QueryTable(AppState.ProbePath)

            dim0 = Tab1.Rows.Count


            sw.WriteLine("    Row label number  Row label    N. words     N. occur.      ")
            sw.WriteLine("        ")
            sw.WriteLine("")
            sw.WriteLine("    ----------------  ---------    --------     ---------  ")
            sw.WriteLine("        ")

            For i = 0 To dim0 - 1

                ' Item(1) is printed only when the result has four columns. In the three-column
                ' case column 1 is ni itself, so this cell is left blank instead of printing ni
                ' twice.
                sw.WriteLine("      " + Trim(Tab1.Rows(i).Item(0)) + "    " + _
                                                If(Tab1.Columns.Count > 3, Trim(Tab1.Rows(i).Item(1)), "") + "    " + _
                                                Trim(Tab1.Rows(i).Item("ni")) + "    " + _
                                                Trim(Tab1.Rows(i).Item("ni_tot")) + "      ")
                sw.WriteLine("        ")

            Next

            sw.WriteLine("        ")
            sw.WriteLine("       --------------------------------------------------------------------------")
            sw.WriteLine("")
            sw.WriteLine("       --------------------------------------------------------------------------")
            sw.WriteLine("        ")

            Cursor.Current = Cursors.WaitCursor

        End Using

        System.Diagnostics.Process.Start(dlg.FileName)

        Cursor.Current = Cursors.Default

        ' As in WriteStatisticsReport, ReadMode is reset to 0 after the file has been opened.
        AppState.ReadMode = 0

    End Sub

#End Region

End Class
