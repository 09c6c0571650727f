' Builds a two-column table of value pairs from string-table queries, stores it with
' AppState.scrivi_tabella, then turns the pairs from a further query into a cluster ordering.
' After TL_preparata and prepara_selectitab run, the table is filled either from one query per
' adjacent cluster pair (i2, i2 + 1) or, when tl_window is 8, from a single query. The pairs are
' loaded into 1-based arrays and walked depth-first from the first pair's first value, and the
' visiting order is written into AppState.tabRowCoocNew. Cluster numbers from 1 to clusnum that
' the walk did not reach are then placed into the remaining zero slots. AppState.tabRowCoocBack is
' finally filled as the lookup from cluster number back to its position.
Partial Module ChartConfigurator
    ''' <summary>
    '''  Prepara i dati e le labels per tabelle e cluster
    ''' </summary>
    Public Sub BuildLinkTables()

        Dim wordsMinus1(50), wordsIndex(50) As Int16 '  0 - n (Words Minus 1)
        Dim posMiniTab1(50) As Int16 ' posMiniTab1(i) = 1 oppure 0 se compare oppure no
        Dim jMoreFrequent As Int16
        Dim isRemove As Boolean
        Dim word As Int16

        Dim wordRemove As Int32 ' indice della parola da rimuovere
        Dim isFound As Int16
        Dim clustnum As Int32

        Dim ii As Int32
        Dim iv As Int32
        Dim jj As Int32
        Dim kk As Int32
        Dim ir As Int32
        Dim iz As Int32
        Dim i2 As Int16
        Dim conta As Int32

        Dim maxLenWords As Int16
        Dim clustname As String

        ' With kwfile at 1 or more the cluster count is fixed at 20, and that count bounds every
        ' later loop over clusnum.
        If AppState.kwfile >= 1 Then AppState.clusnum = 20

        '   Preparazione storie
        '   -------------------
        '
        '   prepara ogni storia in un clustname
        '
        clustname = StringTable2.GetString(858710568)
        AppState.TL_preparata(clustname)

        ' ****************************************************
        ' crea qui la table delle parole selezionate
        '
        AppState.ProbePath = StringTable2.GetString(857862603)

        AppState.prepara_selectitab(AppState.ProbePath)

        If AppState.tl_window <> 8 Then

            ' maxLenWords sets how many loaded pairs the walk scans: clusnum - 2 by default,
            ' raised to clusnum - 1 once any pair query returns more than one row, so clusnum 20
            ' gives 18 or 19.
            maxLenWords = AppState.clusnum - 2

            Dim Y1 As New System.Data.DataTable

            Y1.Columns.Add(StringTable2.GetString(857862591))
            Y1.Columns.Add(StringTable2.GetString(857862533))

            ' With clusnum 20, i2 runs from 2 to 19, so the pairs (2,3) through (19,20) are
            ' probed, and the rows of every probe are appended to the same Y1.
            For i2 = 2 To AppState.clusnum - 1


                If AppState.tl_window = 8 Then

                    AppState.ProbePath = StringTable2.GetString(857862547) & Trim(Str(i2)) _
                        & StringTable2.GetString(857862263) & Trim(Str(i2 + 1)) _
                        & StringTable2.GetString(857862239) & Trim(Str(i2)) _
                        & StringTable2.GetString(857862369) & Trim(Str(i2 + 1)) _
                        & StringTable2.GetString(857862337) & Trim(Str(i2)) _
                        & StringTable2.GetString(857862319) & Trim(Str(i2 + 1)) _
                        & StringTable2.GetString(857862284)


                Else

                    AppState.ProbePath = StringTable2.GetString(857862299) & Trim(Str(i2)) _
                        & StringTable2.GetString(857863032) & Trim(Str(i2 + 1)) _
                        & StringTable2.GetString(857863005) & Trim(Str(i2)) _
                        & StringTable2.GetString(857862941) & Trim(Str(i2 + 1)) _
                        & StringTable2.GetString(857863166) & Trim(Str(i2)) _
                        & StringTable2.GetString(857863073) & Trim(Str(i2 + 1)) _
                        & StringTable2.GetString(857862284)


                End If

                ' ***
                Dim B3 As System.Data.DataTable = AppState.cerca(AppState.ProbePath)

                conta = B3.Rows.Count

                If conta > 1 Then maxLenWords = AppState.clusnum - 1

                For ir = 0 To conta - 1

                    Dim w1 As System.Data.DataRow

                    w1 = Y1.NewRow()

                    w1(StringTable2.GetString(857862591)) = B3.Rows(ir)(StringTable2.GetString(857863043))
                    w1(StringTable2.GetString(857862533)) = B3.Rows(ir)(StringTable2.GetString(857863054))

                    Y1.Rows.Add(w1)

                Next

            Next

            Dim wname As String = StringTable2.GetString(858710568)

            ' Y1 is stored under the same string-table name that was passed to TL_preparata above.
            AppState.scrivi_tabella(Y1, wname)

        Else


            Dim Y2 As New System.Data.DataTable

            Y2.Columns.Add(StringTable2.GetString(857862591))
            Y2.Columns.Add(StringTable2.GetString(857862533))

            AppState.ProbePath = StringTable2.GetString(857863061)

            Dim B5 As System.Data.DataTable = AppState.cerca(AppState.ProbePath)

            conta = B5.Rows.Count

            ' Here the walk scans exactly as many pairs as the single query returned.
            maxLenWords = conta


            For ir = 0 To conta - 1

                Dim w2 As System.Data.DataRow

                w2 = Y2.NewRow()

                w2(StringTable2.GetString(857862591)) = B5.Rows(ir)(StringTable2.GetString(858397174))
                w2(StringTable2.GetString(857862533)) = B5.Rows(ir)(StringTable2.GetString(858397121))

                Y2.Rows.Add(w2)

            Next

            Dim wname As String = StringTable2.GetString(858710568)

            ' ********************
            '   scrivi tabella
            '
            AppState.scrivi_tabella(Y2, wname)

        End If

        '
        AppState.ProbePath = StringTable2.GetString(858584072)

        Dim B9 As System.Data.DataTable = AppState.cerca(AppState.ProbePath)

        For ir = 0 To B9.Rows.Count - 1

            ' Row ir goes to slot ir + 1, so the arrays are 1-based and slot 0 stays 0. The arrays
            ' hold at most 50 rows, and a 51st row raises an out-of-range exception. Each value is
            ' converted implicitly to Int16.
            wordsMinus1(ir + 1) = B9.Rows(ir)(StringTable2.GetString(857862591))
            wordsIndex(ir + 1) = B9.Rows(ir)(StringTable2.GetString(857862533))

        Next


        ' inizializzazione
        For iv = 1 To maxLenWords
            posMiniTab1(iv) = 0
        Next

        ' Both chain tables are reset for positions 1 to clusnum, so a slot still holding 0 counts
        ' as unfilled in the steps below.
        For iv = 1 To AppState.clusnum
            AppState.tabRowCoocNew(iv) = 0
        Next

        For iv = 1 To AppState.clusnum
            AppState.tabRowCoocBack(iv) = 0
        Next

        ii = 1

        AppState.tabRowCoocNew(ii) = wordsMinus1(1)
        ' The first pair is marked used here, so its own second value is never pushed from the
        ' start. It can only be reached later through another pair.
        posMiniTab1(1) = 1

        word = wordsMinus1(1)
        isRemove = False

        ' clustname is reused as a stack of two-character indexes: one is pushed for every unvisited
        ' row whose first word matches, and they are popped from the right.
        clustname = ""

        Do

            jMoreFrequent = 0


            ' Every unused pair whose first value equals the current word is marked used and its
            ' second value is pushed, so the walk follows pairs from their first value to their
            ' second.
            For jj = 1 To maxLenWords

                If wordsMinus1(jj) = word And posMiniTab1(jj) = 0 Then

                    jMoreFrequent = 1
                    posMiniTab1(jj) = 1
                    clustname = clustname + Microsoft.VisualBasic.Right(StringTable2.GetString(858499814) + Trim(Str(wordsIndex(jj))), 2)


                End If

            Next


            If clustname <> "" Then

                ii += 1

                ' The most recent push is popped and becomes both the next chain entry and the new
                ' current word, which makes the walk depth-first. For example, the pairs (3,5),
                ' (3,7), (5,2) give the chain 3, 7, 5, 2, where 5 is reached through the fallback
                ' below.
                AppState.tabRowCoocNew(ii) = Val(Microsoft.VisualBasic.Right(clustname, 2))

                word = Val(Microsoft.VisualBasic.Right(clustname, 2))

                clustname = Microsoft.VisualBasic.Left(clustname, Len(clustname) - 2)

                jMoreFrequent = 1

            End If

            ' When nothing matched and nothing is left to pop, the walk restarts from the first
            ' value of the first unused pair. That pair is appended without being marked, so the
            ' next pass matches it and marks it. If no unused pair remains, or that first value is
            ' 0, word stays 0 and the loop ends.
            If jMoreFrequent = 0 And clustname = "" Then

                word = 0

                For i2 = 1 To maxLenWords

                    If posMiniTab1(i2) = 0 Then

                        word = wordsMinus1(i2)

                        ii = ii + 1

                        AppState.tabRowCoocNew(ii) = word

                        Exit For

                    End If

                Next


                If word = 0 Then
                    isRemove = True
                End If

            End If

        Loop Until isRemove = True

        ' **********************************************************
        '
        '   Associa le parole ai Cluster
        '
        For ir = 1 To AppState.clusnum
            If AppState.tabRowCoocNew(ir) = 0 Then wordRemove = ir
        Next


        ' Each cluster number from 1 to clusnum that is missing from the chain is written into
        ' the last position still holding 0 at that moment.
        For iz = 1 To AppState.clusnum


            isFound = 0

            For ir = 1 To AppState.clusnum
                If AppState.tabRowCoocNew(ir) = iz Then
                    isFound = 1
                    Exit For
                End If
            Next


            If isFound = 0 Then
                clustnum = iz

                ' For example, with clusnum 4 and the chain 3, 1, 0, 0, the number 2 goes to
                ' position 4 and then 4 goes to position 3, giving 3, 1, 4, 2.
                wordRemove = 0
                For ir = 1 To AppState.clusnum
                    If AppState.tabRowCoocNew(ir) = 0 Then wordRemove = ir
                Next

                AppState.tabRowCoocNew(wordRemove) = clustnum

            End If

        Next

        ' tabRowCoocBack(kk) becomes the first position that holds kk, so the chain 3, 1, 4, 2
        ' gives 2, 4, 1, 3. A number absent from the chain leaves its entry at 0, and with
        ' duplicates the earliest position wins.
        For kk = 1 To AppState.clusnum
            For jj = 1 To AppState.clusnum
                If AppState.tabRowCoocNew(jj) = kk Then
                    AppState.tabRowCoocBack(kk) = jj
                    If AppState.tabRowCoocNew(jj) = 0 Then
                        AppState.tabRowCoocNew(jj) = kk
                        AppState.tabRowCoocBack(kk) = jj
                    End If
                    Exit For
                End If
            Next
        Next

    End Sub


End Module
