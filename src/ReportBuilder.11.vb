' Builds theme tables from a weighted co-occurrence edge list using Louvain community detection.
' DetectCommunities loads each row of the given DataTable into a LouvainCommunity.Graph. On the
' branch taken when the fixed flag is False, it computes a partition and its dendrogram, then
' writes one node-to-community table per dendrogram level. It then runs a chain of statements
' through AppState, reads back per-level maxima and a node count, and records them in
' CouplesTable. AppState.ProbePath and AppState.ProbeLength are shared and are reassigned before
' each call that uses them.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Char
Imports system.Math
Imports System.Text
Imports System.Diagnostics
Imports System.Threading
Imports system.Globalization
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO

Partial Module ReportBuilder

    ''' <summary> This Sub extracts themes by using communities </summary> 

    Public Sub DetectCommunities(ByRef TableEdgeList As DataTable)

        ' Accumulates one StringTable2 fragment per dendrogram level, walking from the last level
        ' down to 0. It starts as Nothing, which the & operator treats as an empty string.
        Dim stringataMaxima As String
        ' Same fragments as stringataMaxima but in upward order, 0 to last, later shortened by one
        ' character.
        Dim stringataMaxima1 As String

        ' 1st step: create graph from Cooccurrences edge list

        Dim graph As New LouvainCommunity.Graph
        ' Ends equal to the number of edge rows read.
        Dim i As Integer = 0

        ' Columns are read by position: 0 and 1 as Integer node ids, 2 as a Double weight. A
        ' DBNull or non-numeric cell makes CInt or CDbl throw. An empty table gives a graph with
        ' no edges.
        For rowIndex As Integer = 0 To TableEdgeList.Rows.Count - 1
            Dim val0 = CInt(TableEdgeList.Rows(rowIndex)(0))
            Dim val1 = CInt(TableEdgeList.Rows(rowIndex)(1))
            Dim val2 = CDbl(TableEdgeList.Rows(rowIndex)(2))
            graph.AddEdge(val0, val1, val2)
            i += 1
        Next rowIndex

        ' 2nd step: create Louvain community partition

        Dim timer As Stopwatch = New Stopwatch()

        timer.Restart()

        ' best partition: set to True for semi-deterministic randomization

        Dim semiDeterministicRandomization As Boolean = False

        ' The flag is fixed to False just above, so the Else branch is the one taken.
        If (semiDeterministicRandomization) = True Then

            Dim GlobalInt As Integer = LouvainCommunity.Globals.GlobalInt
            GlobalInt = 1

            LouvainCommunity.Globals.SetGlobalInt(GlobalInt)

            ' Produces a single node-to-community mapping, stored in the one table named Themes
            ' rather than per level.
            Dim partition = LouvainCommunity.Community.BestPartition(graph)

            ' Columns added by name alone default to String, so node and community values are
            ' stored as text.
            Dim table1 As New DataTable()
            table1.Columns.Add("Node")
            table1.Columns.Add("Community")
            For Each kvp In partition
                Dim row As DataRow = table1.NewRow()
                row("Node") = kvp.Key
                row("Community") = kvp.Value
                table1.Rows.Add(row)
            Next

            ' Same three-step order used throughout: VuotaTabella on the target name, CreaTabella
            ' with the statement in ProbePath, then InTable with the rows.
            AppState.VuotaTabella("Themes")
            AppState.ProbePath = StringTable2.GetString(857738367)
            AppState.CreaTabella(AppState.ProbePath) ' create new table

            ' save to new table
            Dim nameTable As String = "Themes"
            Call AppState.InTable(table1, nameTable)

            GlobalInt = 1

        Else

            ' deterministic randomization 

            ' load global value

            Dim GlobalInt As Integer = LouvainCommunity.Globals.GlobalInt
            ' SetGlobalInt is called with 0 before BestPartition and with 1 before
            ' GenerateDendrogram, so each call runs with its own setting.
            GlobalInt = 0
            LouvainCommunity.Globals.SetGlobalInt(GlobalInt)
            Dim partition = LouvainCommunity.Community.BestPartition(graph)

            ' load global value

            GlobalInt = 1
            LouvainCommunity.Globals.SetGlobalInt(GlobalInt)
            Dim dendrogram = LouvainCommunity.Community.GenerateDendrogram(graph, partition)

            ' the edge sets number is equal to the number of levels

            Dim edgeSetsNumber As Integer = dendrogram.Length

            ' Writes one table per level, named THEMES0 through THEMES(Length-1). For example, a
            ' three-level dendrogram gives THEMES0, THEMES1 and THEMES2.
            For level As Integer = 0 To dendrogram.Length - 1
                Dim table1 As New DataTable()
                table1.Columns.Add("Node")
                table1.Columns.Add("Community")
                For Each kvp In dendrogram.PartitionAtLevel(level)
                    Dim row As DataRow = table1.NewRow()
                    row("Node") = kvp.Key
                    row("Community") = kvp.Value
                    table1.Rows.Add(row)
                Next

                ' Str(2) yields " 2" with a leading sign space, and Trim removes it, giving
                ' "THEMES2".
                Dim nameTable As String = "THEMES" & Trim(Str(level))

                AppState.VuotaTabella(nameTable)

                AppState.ProbePath = StringTable2.GetString(858392466) & nameTable & StringTable2.GetString(857738263)

                AppState.CreaTabella(AppState.ProbePath) ' create new table

                ' save to new table

                Call AppState.InTable(table1, nameTable)

            Next level

            AppState.ProbePath = StringTable2.GetString(857738489)
            AppState.CreaTabella(AppState.ProbePath)

            ' Starts at level 1, so level 0 gets no column statement here or in the next loop.
            For level As Integer = 1 To dendrogram.Length - 1

                Dim levelColumn As String = StringTable2.GetString(858459893) & Trim(Str(level))
                AppState.ProbePath = StringTable2.GetString(857738431) & levelColumn & StringTable2.GetString(857739111)
                AppState.CreaTabella(AppState.ProbePath)

            Next level

            For level As Integer = 1 To dendrogram.Length - 1

                Dim themeTable As String = "THEMES" & Trim(Str(level))
                Dim levelColumn As String = StringTable2.GetString(858459893) & Trim(Str(level))
                ' Places the level column name once and the matching THEMES table name three times
                ' into one statement.
                AppState.ProbePath = StringTable2.GetString(857739122) & levelColumn & StringTable2.GetString(857739089) & themeTable & StringTable2.GetString(857739100) & themeTable & StringTable2.GetString(857739026) & themeTable & StringTable2.GetString(857739258)
                AppState.CreaTabella(AppState.ProbePath)

            Next level

            AppState.VuotaTabella(StringTable2.GetString(858435192))
            AppState.ProbePath = StringTable2.GetString(857739211)
            AppState.CreaTabella(AppState.ProbePath)

            ' Runs only after every statement that names THEMES1 onward has been issued. THEMES0
            ' is not passed here.
            For level As Integer = 1 To dendrogram.Length - 1

                Dim themeTable As String = "THEMES" & Trim(Str(level))
                AppState.VuotaTabella(themeTable)

            Next level

            AppState.VuotaTabella("Themes")

            ' The suffix is the last level index. With three levels it is "2".
            Dim lastLevelColumn As String = StringTable2.GetString(858459893) & Trim(Str(dendrogram.Length - 1))
            AppState.ProbePath = StringTable2.GetString(857739137) & lastLevelColumn & StringTable2.GetString(857739161)
            AppState.CreaTabella(AppState.ProbePath)

            Dim levelMaxima(dendrogram.Length - 1) As Integer

            For level As Integer = 0 To dendrogram.Length - 1

                Dim levelColumn As String = StringTable2.GetString(858459893) & Trim(Str(level))
                AppState.ProbePath = StringTable2.GetString(857738798) & levelColumn & StringTable2.GetString(857738769)
                ' Reset to 0 before each query. The stored maximum is the query result plus one,
                ' so a result of 11 becomes 12.
                AppState.ProbeLength = 0
                AppState.QueryScalar(AppState.ProbePath, AppState.ProbeLength)
                levelMaxima(level) = CInt(AppState.ProbeLength + 1)

            Next level

            AppState.ProbePath = StringTable2.GetString(857739004)
            AppState.ProbeLength = 0
            ' The value left in ProbeLength feeds both TestoSql and the node count in the message
            ' box.
            AppState.QueryLong(AppState.ProbePath, AppState.ProbeLength)

            AppState.VuotaTabella("CouplesTable")
            AppState.ProbePath = StringTable2.GetString(857738922)
            AppState.CreaTabella(AppState.ProbePath)

            Dim coppie As New DataTable()

            coppie.Columns.Add("ID")
            coppie.Columns.Add("Maxima")
            coppie.Columns.Add("Contingency")

            Dim TestoSql As String = StringTable2.GetString(857735504) & Trim(Str(AppState.ProbeLength)) & StringTable2.GetString(858402043)
            ' The loop runs 1 to Length but indexes level - 1, so IDs 0 to Length-1 line up with
            ' levelMaxima. Unlike elsewhere, Str here is not trimmed, so " 3" keeps its leading
            ' space inside TestoSql.
            For level As Integer = 1 To dendrogram.Length
                TestoSql = TestoSql & StringTable2.GetString(857735483) & Str(level) & StringTable2.GetString(857735439) & Str(levelMaxima(level - 1)) & StringTable2.GetString(858402043)
                Dim riga As DataRow
                riga = coppie.NewRow
                riga("ID") = level - 1
                riga("Maxima") = levelMaxima(level - 1)
                ' Contingency is 1 when a level's maximum equals the last level's maximum and 2
                ' when it equals the next-to-last level's, otherwise 0. For maxima {50, 12, 4}: ID
                ' 2 gets 1, ID 1 gets 2, and ID 0 gets 0. An earlier level that happens to share
                ' the last level's maximum also gets 1.
                If levelMaxima(level - 1) = levelMaxima(dendrogram.Length - 1) Then
                    riga("Contingency") = 1
                Else
                    If levelMaxima(level - 1) = levelMaxima(dendrogram.Length - 2) Then
                        riga("Contingency") = 2
                    Else
                        riga("Contingency") = 0
                    End If
                End If
                coppie.Rows.Add(riga)
            Next
            Dim Comando As String = "CouplesTable"
            Call AppState.InTable(coppie, Comando)

            MsgBox("total number of nodes: " & Trim(Str(AppState.ProbeLength)) & StringTable2.GetString(857735587) & Str(levelMaxima(dendrogram.Length - 1)) & StringTable2.GetString(857735615) & TestoSql)

            Dim lastIndex As Integer = dendrogram.Length - 1

            ' Both lists use the same fragments and differ only in level order.
            For level As Integer = lastIndex To 0 Step -1

                stringataMaxima = stringataMaxima & StringTable2.GetString(857735571) & Trim(Str(level)) & StringTable2.GetString(858393101)

            Next level

            For level As Integer = 0 To lastIndex

                stringataMaxima1 = stringataMaxima1 & StringTable2.GetString(857735571) & Trim(Str(level)) & StringTable2.GetString(858393101)

            Next level

            ' The upward list loses its last separator.
            stringataMaxima1 = Left(stringataMaxima1, Len(stringataMaxima1) - 1)

            AppState.VuotaTabella(StringTable2.GetString(858435408))

            ' Combines the downward list and the trimmed upward list into a single statement.
            AppState.ProbePath = StringTable2.GetString(857892119) & stringataMaxima & StringTable2.GetString(857735286) & stringataMaxima1 & ""

            AppState.CreaTabella(AppState.ProbePath)

            ' Set only on this branch, after the final statement has been run.
            AppState.StatusCode = 0
            GlobalInt = 1

        End If

    End Sub
End Module
