' Fits a topic model to word-count rows read through AppState queries, then exports the results.
' After count checks and optional settings dialogs, it expands each row into single tokens and
' gives each token a random topic. It then refines those topics with collapsed Gibbs sampling over
' three flat count arrays: word-topic, document-topic and topic totals. Four DataTables are built
' and passed to AppState.ExportTableToFile: token assignments, per-topic word lists with shares,
' per-document shares, and one label per lookup row. AppState holds the shared state: ProbePath
' carries each query text, ProbeLength receives counts, ekz and ReadMode carry choices between
' dialogs, and ela supplies the topic count, which moves into yy1. Every early exit sets
' AppState.ele False except the ReadMode 122 exit, which sets it True.
Imports Microsoft.VisualBasic.CompilerServices

Partial Module DataImportModule

    Public Sub GenerateReport()

        Dim gen As String
        ' restlaf later becomes the vocabulary size nWords that sizes the word-topic array, and nw
        ' is stored as text in ekz(5); both are counted again after the settings step, because the
        ' chosen path can change them.
        Dim restlaf, nw As Integer
        gen = StringTable2.awk(858428997)
        AppState.erw(gen)
        AppState.ProbePath = StringTable2.awk(857812462)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857741070)
        ' ProbeLength is zeroed before each counting call, so the value read afterwards cannot be
        ' a leftover from an earlier query if the call does not set it.
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        restlaf = CInt(AppState.ProbeLength)
        AppState.ProbePath = StringTable2.awk(858489933)
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        nw = CInt(AppState.ProbeLength)

        ' Fewer than 50 counted entries stop the run before any dialog: the start-up erw call is
        ' repeated and ele is set False.
        If restlaf < 50 Then
            ' Str puts a leading space before a non-negative number, so a count of 42 shows as "
            ' 42" between the message parts.
            MsgBox(AppState.Messages(630) & Str(restlaf) & StringTable2.awk(857835649) & AppState.Messages(672) & StringTable2.awk(857856519) & AppState.Messages(542), _
            MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
            gen = StringTable2.awk(858428997)
            AppState.erw(gen)
            AppState.ele = False
            Exit Sub
        End If
        gen = StringTable2.awk(858425178)
        ' A True result from gle preselects ReadMode 4, but when AdvancedMode is False the branch
        ' below overwrites it with 1.
        If AppState.gle(gen) = True Then AppState.ReadMode = 4

        ' ekz(5) and ekz(6) get the two counts as text before the dialogs run, and are written
        ' again further down after both counts are refreshed.
        AppState.ekz(5) = Str(nw)
        AppState.ekz(6) = Str(restlaf)
        ' Without AdvancedMode no settings dialog is shown. ela, which becomes the topic count below, is
        ' 10, or 20 when erj is set.
        If AppState.AdvancedMode = False Then
            AppState.elm = 0
            AppState.ela = 10
            If AppState.erj = True Then AppState.ela = 20
            AppState.ReadMode = 1
        Else
            ' ShowDialog blocks until got closes, and the tests below then act on ReadMode, ele
            ' and ekz(1) as they stand afterwards.
            FormHost.glu.got.ShowDialog() : FormHost.glu.got.Close()
        End If

        ' ReadMode 3 or a cleared ele cancels the run: gnt is closed, the start-up erw call is
        ' repeated, and ele ends False.
        If AppState.ReadMode = 3 Or AppState.ele = False Then
            FormHost.glu.gnt.Close() : gen = StringTable2.awk(858428997) : AppState.erw(gen) : AppState.ele = False
            Exit Sub
        End If

        ' ReadMode 122 leaves without closing gnt and with ele True, the only early exit that does
        ' not clear ele.
        If AppState.ReadMode = 122 Then
            gen = StringTable2.awk(858428997) : AppState.erw(gen) : AppState.ele = True
            Exit Sub
        End If

        FormHost.glu.gnt.Close()

        ' ReadMode 2 sets ekz(1) to the marker string before gor runs, while every other mode
        ' blanks ekz(1), so each later comparison with that marker takes the default path.
        If AppState.ReadMode = 2 Then
            AppState.elp = 0
            AppState.ekz(1) = StringTable2.awk(858430429)
            FormHost.glu.gor.ShowDialog()
            ' elp is zeroed before the dialog, so only a value of 3 present after it closes
            ' cancels; this exit repeats none of the erw calls that the other cancels make.
            If AppState.elp = 3 Then AppState.ele = False : Exit Sub
        Else
            AppState.ekz(1) = String.Empty
        End If

        If AppState.ekz(1) = StringTable2.awk(858430429) Then
            gen = StringTable2.awk(858429369)
            AppState.erw(gen)
            ' Single quotes in ekz(3) are doubled before the text is placed between the query
            ' fragments, the usual escaping inside a quoted SQL literal, so it's becomes it''s.
            AppState.ProbePath = StringTable2.awk(858307784) & AppState.ekz(2) & StringTable2.awk(858602820) & AppState.ekz(2) & StringTable2.awk(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.awk(858392976)
            AppState.erv(AppState.ProbePath)
        End If

        If AppState.ekz(1) = StringTable2.awk(858430429) Then

            gen = StringTable2.awk(858428997)
            AppState.erw(gen)

            ' ekw picks one of two statements here, and the same ekw test later picks the activ
            ' fragment.
            If AppState.ekw = 1 Then AppState.ProbePath = StringTable2.awk(857856537) Else AppState.ProbePath = StringTable2.awk(857857519)
            AppState.erv(AppState.ProbePath)
            ' On the marker path nw is recounted with err rather than erq, and three further
            ' statements follow.
            AppState.ProbePath = StringTable2.awk(857857277) : AppState.ProbeLength = 0 : AppState.err(AppState.ProbePath, AppState.ProbeLength) : nw = CInt(AppState.ProbeLength)
            AppState.ProbePath = StringTable2.awk(857857896) : AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857857836) : AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857858018) : AppState.erv(AppState.ProbePath)

        Else
            AppState.ProbePath = StringTable2.awk(858489933) : AppState.ProbeLength = 0 : AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            nw = CInt(AppState.ProbeLength)
        End If

        ' The entry count is read again after the chosen path has run its statements, so the 50
        ' floor is checked against the current data.
        AppState.ProbePath = StringTable2.awk(857741070) : AppState.ProbeLength = 0 : AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        restlaf = CInt(AppState.ProbeLength)

        If restlaf < 50 Then
            ' The second warning depends on the path: the marker path names ekz(3) in upper case
            ' and places the count later in the text.
            If AppState.ekz(1) <> StringTable2.awk(858430429) Then
                MsgBox(AppState.Messages(630) & Str(restlaf) & StringTable2.awk(857835649) & AppState.Messages(672) & _
                               StringTable2.awk(857856519) & AppState.Messages(542), MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
            Else
                MsgBox(StringTable2.awk(858464935) & UCase(AppState.ekz(3)) & StringTable2.awk(858327284) & AppState.Messages(672) & StringTable2.awk(858327232) & _
                                   Str(restlaf) & StringTable2.awk(857857606) & AppState.Messages(542), MsgBoxStyle.Exclamation, _
                                   StringTable2.awk(858396743))
            End If
            AppState.ele = False : Exit Sub
        End If

        Dim TabWrds As DataTable
        If AppState.ekz(1) = StringTable2.awk(858430429) Then
            AppState.ProbePath = StringTable2.awk(857857628)
        Else
            AppState.ProbePath = StringTable2.awk(858531315)
        End If
        ' Only the first cell of the first row of the returned table is read, and it is the total
        ' compared with the 5,000,000 ceiling.
        TabWrds = AppState.glf(AppState.ProbePath)
        Dim wordTotal As Integer = CInt(TabWrds.Rows(0)(0))
        If wordTotal > 5000000 Then
            Dim sp As String = String.Empty
            ' UnitIndex selects the middle text of the message; a value outside 1 to 4 leaves sp
            ' empty.
            Select Case AppState.UnitIndex
                Case 1
                    sp = StringTable2.awk(858530899)
                Case 2
                    sp = StringTable2.awk(858530860)
                Case 3
                    sp = StringTable2.awk(858530838)
                Case 4
                    sp = StringTable2.awk(858531052)
            End Select

            MsgBox(AppState.Messages(852) & StringTable2.awk(858402043) & sp & StringTable2.awk(858366281) & Str(wordTotal) & _
                      StringTable2.awk(858531022) & Str(5000000) & StringTable2.awk(858397353), MsgBoxStyle.OkOnly)
            gen = StringTable2.awk(858428997)
            AppState.erw(gen)
            gen = StringTable2.awk(858429369)
            AppState.erw(gen)
            Windows.Forms.Cursor.Current = Cursors.Default
            AppState.ele = False
            Exit Sub

        End If

        Dim activ As String = String.Empty
        If AppState.ekw = 1 Then activ = StringTable2.awk(858304818) Else activ = StringTable2.awk(858304829)
        ' The two statements built around activ run only on the default path, because the marker
        ' path has already run its own set.
        If AppState.ekz(1) <> StringTable2.awk(858430429) Then
            gen = StringTable2.awk(857857690)
            AppState.erw(gen)
            AppState.ProbePath = StringTable2.awk(857854310) & activ & StringTable2.awk(857854391)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857854072)
            AppState.erv(AppState.ProbePath)
            gen = StringTable2.awk(857857690)
            AppState.erw(gen)
        End If

        AppState.ekz(5) = Str(nw)
        AppState.ekz(6) = Str(restlaf)
        ' yy1 takes over the topic count from ela, and ela is then zeroed, so from here on only
        ' yy1 holds the count.
        Dim yy1 As Integer = AppState.ela
        AppState.ela = 0
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        FormHost.glu.gnt.Text = AppState.Messages(1437)
        FormHost.glu.gnt.HeaderLabel.Text = AppState.Messages(404)
        FormHost.glu.gnt.MessageLabel.Text = UCase(AppState.Messages(219))
        FormHost.glu.gnt.HeaderLabel.Visible = True
        FormHost.glu.gnt.MessageLabel.Visible = True
        FormHost.glu.gnt.InfoLabel.Visible = False
        FormHost.glu.gnt.FirstOption.Visible = False
        FormHost.glu.gnt.SecondOption.Visible = False
        FormHost.glu.gnt.ThirdOption.Visible = False
        FormHost.glu.gnt.OkButton.Visible = False
        FormHost.glu.gnt.ProgressIndicator.Visible = True
        FormHost.glu.gnt.Show()
        FormHost.glu.gnt.Refresh()
        gen = StringTable2.awk(858406747)
        AppState.erw(gen)

        Dim nr As Integer = 0
        ' Only values 1 to 5 of elr(16) are copied into nr; any other value gives 0. elr(16) is
        ' cleared either way, and nr is joined into the query text below.
        Select Case AppState.elr(16)
            Case 1
                nr = 1
            Case 2
                nr = 2
            Case 3
                nr = 3
            Case 4
                nr = 4
            Case 5
                nr = 5
        End Select
        AppState.elr(16) = 0

        If AppState.ekz(1) = StringTable2.awk(858430429) Then
            AppState.ProbePath = StringTable2.awk(857854160) & nr & StringTable2.awk(857854868)
        Else
            AppState.ProbePath = StringTable2.awk(857854590) & nr & StringTable2.awk(857854868)
        End If

        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857741070)
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        ' This recount of restlaf is the value passed on as nWords, the word dimension of the
        ' count arrays.
        restlaf = CInt(AppState.ProbeLength)
        AppState.ProbePath = StringTable2.awk(858429628)
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        ' docCount comes from ProbeLength as set by the previous call, because this third call
        ' writes into wordTotal instead; wordTotal then feeds only the progress message.
        AppState.ProbePath = StringTable2.awk(857855320)
        wordTotal = 0
        AppState.erq(AppState.ProbePath, wordTotal)
        Dim docCount As Integer = CInt(AppState.ProbeLength)

        Dim tokenTotal As Integer = 0
        AppState.ProbePath = StringTable2.awk(857836659)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857855258)
        ' Judging by their use below, each row of wordRows is one document-and-word pair: column 0
        ' goes into mixam as the document number, column 1 into matta as the word id, and the
        ' named column into maxam as a repeat count.
        Dim wordRows As DataTable = AppState.glf(AppState.ProbePath)
        Dim lastRow As Integer = wordRows.Rows.Count - 1

        ' The three arrays are filled from index 1, so index 0 stays 0; tokenTotal ends equal to
        ' the number of rows.
        Dim maxam(lastRow + 1) As Integer
        Dim mixam(lastRow + 1) As Integer
        Dim matta(lastRow + 1) As Integer

        tokenTotal = 0
        Dim iijk As Integer
        For iijk = 0 To lastRow
            maxam(iijk + 1) = CInt(wordRows.Rows(iijk)(StringTable2.awk(857855184)))
            mixam(iijk + 1) = CInt(wordRows.Rows(iijk)(0))
            matta(iijk + 1) = CInt(wordRows.Rows(iijk)(1))
            tokenTotal += 1
        Next iijk

        FileClose(2)
        Dim GRhk(tokenTotal) As Single
        Dim Osg(tokenTotal) As Single
        Dim TT(docCount + 1) As Single
        FileClose(2)

        Dim ONsetInd As Integer = 0
        Dim d As Integer = 0
        TT(0) = 0

        Dim dx As Integer
        ' The loop copies matta and maxam index for index into GRhk and Osg. It also sets TT(m+1)
        ' to one past the position of the last row whose mixam is m. With mixam values 0, 1, 1, 2
        ' at positions 0 to 3, it sets TT(1)=1, then TT(2)=2 followed by 3, and TT(3)=4.
        For dx = 0 To tokenTotal
            GRhk(ONsetInd) = matta(d)
            Osg(ONsetInd) = maxam(d)
            ONsetInd += 1
            d += 1
            TT(mixam(dx) + 1) = ONsetInd
        Next dx
        ' After the loop, TT(docCount+1) is set to tokenTotal+2; in the example, TT(3) becomes 5.
        TT(docCount + 1) = ONsetInd + 1

        FormHost.glu.gnt.Text = AppState.Messages(1437)
        FormHost.glu.gnt.HeaderLabel.Text = AppState.Messages(407)
        FormHost.glu.gnt.MessageLabel.Text = StringTable2.awk(857855197) & Str(wordTotal) & StringTable2.awk(858405935)
        FormHost.glu.gnt.InfoLabel.Text = UCase(AppState.Messages(219))
        FormHost.glu.gnt.HeaderLabel.Visible = True
        FormHost.glu.gnt.MessageLabel.Visible = True
        FormHost.glu.gnt.InfoLabel.Visible = True
        FormHost.glu.gnt.FirstOption.Visible = False
        FormHost.glu.gnt.SecondOption.Visible = False
        FormHost.glu.gnt.ThirdOption.Visible = False
        FormHost.glu.gnt.OkButton.Visible = False
        FormHost.glu.gnt.ProgressIndicator.Visible = True
        FormHost.glu.gnt.Show()
        FormHost.glu.gnt.Refresh()

        Dim nItems As Integer = docCount
        Dim wordsIn As Integer = restlaf
        Dim docOfToken(tokenTotal) As Integer
        Dim tokenPos As Long = 0
        Dim k As Integer
        Dim span As Single
        Dim tokenStep As Single
        ' Each document k gets span = TT(k+1) - TT(k) consecutive positions in docOfToken. In the
        ' example, k=1 fills positions 1 and 2, and k=2 has a span of 2 but stops after position
        ' 3, since tokenPos has reached tokenTotal. This needs the rows grouped by ascending
        ' mixam.
        For k = 1 To nItems
            span = TT(k + 1) - TT(k)
            For tokenStep = 1 To span
                tokenPos += 1
                If tokenPos = tokenTotal Then
                    docOfToken(tokenPos) = k
                    Exit For
                End If
                docOfToken(tokenPos) = k
            Next tokenStep
        Next k

        nItems = docCount
        wordsIn = restlaf
        Dim nDocs As Integer = nItems
        Dim nWords As Integer = wordsIn
        Dim tokenRows As Long = tokenTotal
        ' beta and alpha are the word-side and document-side constants added to every count in the
        ' sampling weight, and iterations is the number of full sweeps over all tokens.
        Dim beta As Double = 0.01
        Dim alpha As Double = 0.05
        Dim iterations As Integer = 100
        Dim tokenData(CInt(tokenRows), 3) As Double
        ' tokenData rows start at 0 while the source arrays start at 1: column 1 holds the
        ' document number, column 2 the word id and column 3 the repeat count.
        For k = 0 To tokenRows - 1
            tokenData(k, 1) = docOfToken(k + 1)
            tokenData(k, 2) = GRhk(k + 1)
            tokenData(k, 3) = Osg(k + 1)
        Next k

        ' tokenSum becomes nItems, the number of token occurrences after expansion; rows with
        ' counts 3, 1 and 2 give 6.
        Dim tokenSum As Long = 0
        For k = 0 To tokenRows - 1
            tokenSum = CLng(tokenSum + tokenData(k, 3))
        Next k
        nItems = CInt(tokenSum)
        Dim limitLow As Long = 10000000
        Dim limitHigh As Long = 20000000
        ' Bigger jobs get fewer sweeps. With 10 topics, 500,000 tokens give a product of
        ' 5,000,000, under both limits, so 300 sweeps; 1,500,000 tokens give 15,000,000 and 200
        ' sweeps; 2,500,000 tokens keep 100.
        If nItems * yy1 < limitHigh Then iterations = 200
        If nItems * yy1 < limitLow Then iterations = 300

        Dim answer As Short
        ' When eqa holds 9999 the parameter dialog gpi opens, with the computed values placed in
        ' eqa to eqh beforehand. beta, alpha, iterations and yy1 are read back afterwards from
        ' eqe, eqf, eqg and eqh, so edits there change the run. eqa is overwritten with nDocs
        ' here.
        If AppState.eqa = 9999 Then
            FormHost.glu.gnt.Hide()
            FormHost.glu.gnt.Refresh()
            AppState.eqa = nDocs
            AppState.eqb = nWords
            AppState.eqc = nItems
            AppState.eqd = yy1
            AppState.eqe = beta
            AppState.eqf = alpha
            AppState.eqg = CShort(iterations)
            AppState.eqh = yy1
            AppState.ReadMode = 0
            FormHost.glu.gpi.ShowDialog()
            FormHost.glu.gpi.Close()
            If AppState.ReadMode = 3 Then
                Dim dlgMsg As String = String.Empty
                Select Case AppState.UnitIndex
                    Case 1
                        dlgMsg = StringTable2.awk(858429248)
                    Case 2
                        dlgMsg = StringTable2.awk(858429228)
                    Case 3
                        dlgMsg = StringTable2.awk(858429215)
                    Case 4
                        dlgMsg = StringTable2.awk(858429385)
                End Select
                ' MsgBox returns 6 for Yes, which cancels with the full cleanup. DefaultButton2
                ' makes No the default, and No carries on with the dialog's values.
                answer = CShort(MsgBox(dlgMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2))
                If answer = 6 Then
                    FormHost.glu.gnt.Close()
                    Windows.Forms.Cursor.Current = Cursors.Default
                    AppState.ReadMode = 0
                    gen = StringTable2.awk(858520760)
                    AppState.erw(gen)
                    gen = StringTable2.awk(858429116)
                    AppState.erw(gen)
                    gen = StringTable2.awk(858406747)
                    AppState.erw(gen)
                    gen = StringTable2.awk(858428997)
                    AppState.erw(gen)
                    AppState.ele = False
                    FormHost.glu.gnt.Close()
                    Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            End If
            AppState.ReadMode = 0
            beta = AppState.eqe
            alpha = AppState.eqf
            iterations = AppState.eqg
            yy1 = AppState.eqh
            FormHost.glu.gnt.Show()
            FormHost.glu.gnt.Refresh()
        End If

        ' Each tokenData row is expanded into as many entries as its count, so docIds and wordIds
        ' hold one slot per occurrence. A row with document 2, word 7 and count 3 yields three
        ' entries of 2 and 7.
        Dim docIds(nItems) As Double
        Dim wordIds(nItems) As Double
        Dim pos As Integer = 0
        Dim rep As Double
        For k = 0 To tokenRows - 1
            For rep = 1 To tokenData(k, 3)
                docIds(pos) = 0
                wordIds(pos) = 0
                docIds(pos) = tokenData(k, 1)
                wordIds(pos) = tokenData(k, 2)
                pos += 1
            Next rep
        Next k

        Dim wordIdx(nItems) As Integer
        Dim docIdx(nItems) As Integer
        ' Ids are shifted down by one so that they index the flat count arrays from 0.
        For k = 0 To nItems - 1
            wordIdx(k) = CInt(Int(wordIds(k) - 1))
            docIdx(k) = CInt(Int(docIds(k) - 1))
        Next k

        ' maxWord ends as the largest zero-based word index plus one, the vocabulary size used in
        ' betaSum, which is that size times beta.
        Dim maxWord As Long = 0
        For k = 0 To nItems - 1
            If wordIdx(k) > maxWord Then maxWord = wordIdx(k)
        Next k
        maxWord += 1

        ' wordTopic and docTopic are flat matrices indexed as row times yy1 plus topic. With 10
        ' topics, word 4 in topic 3 is slot 43. topicTotal(t) counts all tokens currently in topic
        ' t.
        Dim topicOf(nItems) As Long
        Dim wtSize As Long = nWords * yy1 + yy1
        Dim dtSize As Long = nDocs * yy1 + yy1
        Dim wordTopic(CInt(wtSize)) As Long
        Dim docTopic(CInt(dtSize)) As Long
        Dim topicTotal(yy1) As Long
        For k = 0 To yy1 - 1
            topicTotal(k) = 0
        Next k

        ' Rnd with a negative argument followed by Randomize with a number restarts the VB
        ' generator on a repeatable sequence. Each of the three random phases starts this way, so
        ' the same input gives the same topics.
        Rnd(-1)
        Randomize(0)
        Dim curWord As Long = 0
        Dim curDoc As Long = 0
        Dim topic As Integer = 0
        ' Rnd returns a value in [0, 1), so Int(yy1 * Rnd()) is a topic from 0 to yy1-1. Each draw
        ' is added to all three count arrays, so their totals agree with topicOf from the start.
        For k = 0 To nItems - 1
            curWord = wordIdx(k)
            curDoc = docIdx(k)
            topic = CInt(Int(yy1 * Rnd()))
            topicOf(k) = topic
            wordTopic(curWord * yy1 + topic) += 1
            docTopic(curDoc * yy1 + topic) += 1
            topicTotal(topic) += 1
        Next k

        Dim order(nItems) As Long
        For k = 0 To nItems - 1
            order(k) = k
        Next k

        Rnd(-1)
        Randomize(0)
        Dim remaining As Long = 0
        Dim pick As Long = 0
        Dim swap As Long = 0
        ' This is a Fisher-Yates shuffle: position k swaps with a random position from k to
        ' nItems-1. The resulting visiting order is reused unchanged by every sweep.
        For k = 0 To nItems - 1
            remaining = nItems - k
            pick = CLng(k + Int(remaining * Rnd()))
            swap = order(pick)
            order(pick) = order(k)
            order(k) = swap
        Next k

        Dim weights(yy1) As Double
        Dim betaSum As Double = maxWord * beta
        Rnd(-1)
        Randomize(0)
        Dim wordBase As Long = 0
        Dim docBase As Long = 0
        Dim weightSum As Double = 0
        Dim nCount As Long
        Dim cumWeight, target As Double
        Dim iter, pass, t As Integer
        ' Each sweep resamples every token. The token is first taken out of its topic, word-topic
        ' and document-topic counts, so the weights reflect only the other tokens. A new topic is
        ' then drawn and added back, which keeps the counts matched to topicOf.
        For iter = 0 To iterations - 1
            For pass = 0 To nItems - 1
                k = CInt(order(pass))
                curWord = wordIdx(k)
                curDoc = docIdx(k)
                topic = CInt(topicOf(k))
                topicTotal(topic) -= 1
                wordBase = curWord * yy1
                docBase = curDoc * yy1
                wordTopic(wordBase + topic) -= 1
                docTopic(docBase + topic) -= 1
                weightSum = 0
                nCount = 0
                cumWeight = 0
                For t = 0 To yy1 - 1
                    nCount += 1
                    ' The weight of topic t is (word-topic count + beta) / (topic total + betaSum)
                    ' * (document-topic count + alpha).
                    weights(t) = (wordTopic(wordBase + t) + beta) / (topicTotal(t) + betaSum) * (docTopic(docBase + t) + alpha)
                    weightSum += weights(t)
                    If nCount = 1 Then cumWeight = weights(t)
                Next t
                ' target is uniform in [0, weightSum), and the loop walks the running sum of
                ' weights from topic 0 until it reaches target. With weights 0.2, 0.5 and 0.3 and
                ' target 0.6, the walk passes topic 0 (0.2) and stops at topic 1 (0.7).
                target = weightSum * Rnd()
                cumWeight = CDbl(cumWeight)
                target = CDbl(target)
                topic = 0
                While target > cumWeight
                    topic += 1
                    cumWeight += weights(topic)
                    cumWeight = CDbl(cumWeight)
                End While
                topicOf(k) = topic
                wordTopic(wordBase + topic) += 1
                docTopic(docBase + topic) += 1
                topicTotal(topic) += 1
            Next pass
        Next iter

        gen = StringTable2.awk(858429116)
        AppState.erw(gen)
        AppState.ProbePath = StringTable2.awk(857855106)
        AppState.erv(AppState.ProbePath)
        ' The table gets one row per token occurrence in expansion order: document id, word id,
        ' and topic numbered from 1. Column types come from Type.GetType on a stored name. An
        ' exception while building or exporting shows its message, and the method then carries on.
        Dim assignTable As New DataTable()
        assignTable.Columns.Add(StringTable2.awk(857855815), Type.GetType(StringTable2.awk(858415280)))
        assignTable.Columns.Add(StringTable2.awk(857855827), Type.GetType(StringTable2.awk(858415280)))
        assignTable.Columns.Add(StringTable2.awk(857992571), Type.GetType(StringTable2.awk(858415280)))
        Dim newRow As DataRow
        Dim rowIdx As Integer
        Dim exportName As String
        Try
            For rowIdx = 0 To nItems - 1
                newRow = assignTable.NewRow()
                newRow(StringTable2.awk(857855815)) = docIds(rowIdx)
                newRow(StringTable2.awk(857855827)) = wordIds(rowIdx)
                newRow(StringTable2.awk(857992571)) = topicOf(rowIdx) + 1
                assignTable.Rows.Add(newRow)
            Next rowIdx
            exportName = StringTable2.awk(858429116)
            AppState.ExportTableToFile(assignTable, exportName)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' ReDim to one element replaces each large working array with a small new one, so the old
        ' storage can be reclaimed before the report stages; docIds, wordIds and topicOf keep
        ' their size.
        ReDim docIdx(1)
        ReDim docTopic(1)
        ReDim tokenData(1, 1)
        ReDim GRhk(1)
        ReDim TT(1)
        ReDim Osg(1)
        ReDim wordIdx(1)
        ReDim docOfToken(1)
        ReDim matta(1)
        ReDim mixam(1)
        ReDim maxam(1)
        ReDim order(1)
        ReDim wordTopic(1)
        ReDim topicTotal(1)
        AppState.ProbePath = StringTable2.awk(857855836)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857855763)
        AppState.erv(AppState.ProbePath)
        ' FileClose with no argument closes every file opened with FileOpen.
        FileClose()
        AppState.ProbePath = StringTable2.awk(857855603)
        AppState.ProbeLength = 0
        AppState.ero(AppState.ProbePath, AppState.ProbeLength)
        Dim inCount As Integer = 0
        Dim modeNo As Integer
        ' Below 10000 the modeNo 3 count is checked. With erj False and AdvancedMode True, a count of 1 or
        ' more asks before continuing. Any answer but Yes cancels with the same cleanup as a
        ' cancel from the settings dialog.
        If AppState.ProbeLength < 10000 Then
            gen = StringTable2.awk(858520760)
            AppState.erw(gen)
            AppState.ProbePath = StringTable2.awk(857855531)
            AppState.erv(AppState.ProbePath)
            inCount = 0
            modeNo = 3
            AppState.ProbePath = StringTable2.awk(857855699) & modeNo & StringTable2.awk(857860397)
            AppState.ProbeLength = 0
            AppState.err(AppState.ProbePath, AppState.ProbeLength)
            inCount = CInt(AppState.ProbeLength)
            If AppState.erj = False Then
                If AppState.AdvancedMode = True Then
                    If inCount >= 1 Then
                        answer = CShort(MsgBox(StringTable2.awk(858464935) & Str(inCount) & StringTable2.awk(858378138) & Str(yy1) & StringTable2.awk(858447982) & _
                            AppState.Messages(1427) & StringTable2.awk(858402043) & AppState.Messages(276) & AppState.Messages(1429) & StringTable2.awk(857860381) & _
                            LCase(AppState.Messages(800)) & StringTable2.awk(858402043) & AppState.Messages(1190), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                        If answer <> 6 Then
                            FormHost.glu.gnt.Close()
                            Windows.Forms.Cursor.Current = Cursors.Default
                            gen = StringTable2.awk(858520760)
                            AppState.erw(gen)
                            gen = StringTable2.awk(858429116)
                            AppState.erw(gen)
                            gen = StringTable2.awk(858406747)
                            AppState.erw(gen)
                            gen = StringTable2.awk(858428997)
                            AppState.erw(gen)
                            AppState.ele = False
                            Exit Sub
                        End If
                    End If
                End If
                ' When erj is False this erw call also runs after a Yes answer, or when no prompt
                ' was needed.
                gen = StringTable2.awk(858520760)
                AppState.erw(gen)
            End If
        End If

        AppState.ProbePath = StringTable2.awk(857860591)
        AppState.erv(AppState.ProbePath)
        gen = StringTable2.awk(858429116)
        AppState.erw(gen)
        AppState.ProbePath = StringTable2.awk(857860138)
        AppState.erv(AppState.ProbePath)
        gen = StringTable2.awk(857860325)
        AppState.erw(gen)
        gen = StringTable2.awk(858433857)
        AppState.erw(gen)
        gen = StringTable2.awk(858433877)
        AppState.erw(gen)
        gen = StringTable2.awk(858433836)
        AppState.erw(gen)
        AppState.ProbePath = StringTable2.awk(857860345)
        AppState.erv(AppState.ProbePath)
        ' The nine columns are untyped, and one row is added for each non-blank word of each
        ' topic.
        Dim topicTable As New DataTable()
        topicTable.Columns.Add(StringTable2.awk(858424489))
        topicTable.Columns.Add(StringTable2.awk(857860923))
        topicTable.Columns.Add(StringTable2.awk(858394103))
        topicTable.Columns.Add(StringTable2.awk(858394088))
        topicTable.Columns.Add(StringTable2.awk(857860871))
        topicTable.Columns.Add(StringTable2.awk(857860883))
        topicTable.Columns.Add(StringTable2.awk(858450797))
        topicTable.Columns.Add(StringTable2.awk(858315009))
        topicTable.Columns.Add(StringTable2.awk(857860892))
        AppState.ProbePath = StringTable2.awk(858497775)
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        ' totalTokens is the divisor for each topic's share of all tokens.
        Dim totalTokens As Integer = CInt(AppState.ProbeLength)
        Dim topicNo, lastIdx, topicFreq, lastWord, wi As Integer
        Dim sumTable, wordsTable As DataTable
        Dim topicRow As DataRow
        Dim topicLabel As String
        For k = 1 To yy1
            topicNo = CInt(Val(CStr(k)))
            gen = StringTable2.awk(858433857)
            AppState.erw(gen)
            ' For topic k the per-topic statement runs first. The last row of the first table then
            ' gives topicFreq, and the second table lists words, with column 1 holding each word's
            ' count.
            AppState.ProbePath = StringTable2.awk(857861097) & topicNo & StringTable2.awk(857860629)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857860806)
            sumTable = AppState.glf(AppState.ProbePath)
            lastIdx = sumTable.Rows.Count - 1
            topicFreq = CInt(sumTable.Rows(lastIdx)(0))
            AppState.ProbePath = StringTable2.awk(857860755)
            wordsTable = AppState.glf(AppState.ProbePath)
            lastWord = wordsTable.Rows.Count - 1
            For wi = 0 To lastWord
                If Trim(CStr(wordsTable.Rows(wi)(0))) <> String.Empty Then
                    topicRow = topicTable.NewRow()
                    topicLabel = Nothing
                    ' Topics below 10 get an extra prefix string before the number, and Trim
                    ' removes the leading space that Str adds, so topic 3 ends as that prefix
                    ' followed by 3.
                    If k < 10 Then
                        topicLabel = StringTable2.awk(858418117) & Format(Trim(Str(k)), String.Empty)
                    Else
                        topicLabel = Format(Trim(Str(k)), String.Empty)
                    End If
                    topicRow(StringTable2.awk(858424489)) = StringTable2.awk(858482030) & topicLabel
                    ' VB's / gives a Double even for integer operands, so a topic holding 30 of
                    ' 120 tokens gets 0.25 rather than 0, and a word counted 6 times in it gets
                    ' 0.2 in the ratio column below.
                    topicRow(StringTable2.awk(857860923)) = topicFreq / totalTokens
                    topicRow(StringTable2.awk(858394103)) = StringTable2.awk(858475724)
                    topicRow(StringTable2.awk(858394088)) = Trim(CStr(wordsTable.Rows(wi)(0)))
                    topicRow(StringTable2.awk(857860871)) = wordsTable.Rows(wi)(1) / topicFreq
                    topicRow(StringTable2.awk(857860883)) = Trim(CStr(wordsTable.Rows(wi)(2)))
                    topicRow(StringTable2.awk(858450797)) = wordsTable.Rows(wi)(1)
                    topicRow(StringTable2.awk(858315009)) = 100
                    topicRow(StringTable2.awk(857860892)) = 0.125124
                    topicTable.Rows.Add(topicRow)
                End If
            Next wi
        Next k
        Dim topicFile As String = StringTable2.awk(858433836)
        AppState.ExportTableToFile(topicTable, topicFile)
        AppState.ProbePath = StringTable2.awk(857861443)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857861545)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857861132)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857861303)
        AppState.erv(AppState.ProbePath)
        gen = StringTable2.awk(858426018)
        AppState.erw(gen)
        AppState.ProbePath = StringTable2.awk(857861979)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858517424)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858517405)
        ' docTotal is an Object filled through ero, so the share column divides column 2 of each
        ' docTable row by it through late binding.
        Dim docTotal As Object = 0
        AppState.ero(AppState.ProbePath, docTotal)
        AppState.ProbePath = StringTable2.awk(857862021)
        Dim docTable As DataTable = AppState.glf(AppState.ProbePath)
        Dim docRowCount As Integer = docTable.Rows.Count
        gen = StringTable2.awk(858748342)
        AppState.erw(gen)
        AppState.ProbePath = StringTable2.awk(857861698)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857861678)
        AppState.erv(AppState.ProbePath)
        Dim docTopicTable As New DataTable()
        docTopicTable.Columns.Add(StringTable2.awk(858424489))
        docTopicTable.Columns.Add(StringTable2.awk(858513094))
        docTopicTable.Columns.Add(StringTable2.awk(858456159))
        docTopicTable.Columns.Add(StringTable2.awk(857861636))
        Dim docRow As DataRow
        For k = 0 To docRowCount - 1
            docRow = docTopicTable.NewRow()
            docRow(StringTable2.awk(858424489)) = docTable.Rows(k)(0)
            docRow(StringTable2.awk(858513094)) = docTable.Rows(k)(1)
            docRow(StringTable2.awk(858456159)) = docTable.Rows(k)(2)
            ' A row with 40 in column 2 and a docTotal of 160 gets 0.25.
            docRow(StringTable2.awk(857861636)) = docTable.Rows(k)(2) / docTotal
            docTopicTable.Rows.Add(docRow)
        Next k
        Dim docFile As String = StringTable2.awk(858748342)
        AppState.ExportTableToFile(docTopicTable, docFile)
        gen = StringTable2.awk(858426018)
        AppState.erw(gen)
        AppState.ProbePath = StringTable2.awk(857861648)
        AppState.erv(AppState.ProbePath)
        gen = StringTable2.awk(858748342)
        AppState.erw(gen)
        gen = StringTable2.awk(857861828)
        AppState.erw(gen)
        AppState.ProbePath = StringTable2.awk(857861844)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857861791)
        Dim catTable As DataTable = AppState.glf(AppState.ProbePath)
        Dim catCount As Integer = catTable.Rows.Count
        ' labels is used from index 1, one slot per catTable row, and keeps each row's chosen
        ' label so that later rows can avoid repeating it.
        Dim labels(catCount) As String
        Dim labelTable As New DataTable()
        labelTable.Columns.Add(StringTable2.awk(857992571))
        labelTable.Columns.Add(StringTable2.awk(858303423))
        inCount = 0
        AppState.ProbePath = StringTable2.awk(857858365)
        AppState.ProbeLength = 0
        AppState.err(AppState.ProbePath, AppState.ProbeLength)
        inCount = CInt(AppState.ProbeLength)

        Dim keyValue, topValue, lateResult As Object
        Dim callArgs As Object()
        Dim copyBack As Boolean()
        Dim hits, lastTop, topIdx, found, found2, j, j2 As Integer
        Dim topRows As DataTable
        Dim labelRow As DataRow
        For k = 1 To catCount
            keyValue = catTable.Rows(k - 1)(0)
            ' inCount, read once before the loop, picks one of two query suffixes for every row. A
            ' Strings function, reached by late binding under the name held in StringTable2, is
            ' applied to keyValue to form the query text, and copyBack lets any ByRef change flow
            ' back into keyValue.
            If inCount < 25 Then
                callArgs = New Object() {keyValue} : copyBack = New Boolean() {True}
                lateResult = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), callArgs, Nothing, Nothing, copyBack)
                If copyBack(0) Then keyValue = callArgs(0)
                AppState.ProbePath = StringTable2.awk(857858159) & lateResult & StringTable2.awk(857858186)
            Else
                callArgs = New Object() {keyValue} : copyBack = New Boolean() {True}
                lateResult = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), callArgs, Nothing, Nothing, copyBack)
                If copyBack(0) Then keyValue = callArgs(0)
                AppState.ProbePath = StringTable2.awk(857858159) & lateResult & StringTable2.awk(857858899)
            End If
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            hits = CInt(AppState.ProbeLength)
            ' When CountRows reports no rows, the query is rebuilt with the suffix used when
            ' inCount is under 25.
            If hits < 1 Then
                callArgs = New Object() {keyValue} : copyBack = New Boolean() {True}
                lateResult = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), callArgs, Nothing, Nothing, copyBack)
                If copyBack(0) Then keyValue = callArgs(0)
                AppState.ProbePath = StringTable2.awk(857858159) & lateResult & StringTable2.awk(857858186)
            End If
            topRows = AppState.glf(AppState.ProbePath)
            lastTop = topRows.Rows.Count - 1
            topIdx = 0
            ' Only the first row of topRows, and if needed the second, is used, so each query is
            ' expected to return at least one row.
            topValue = topRows.Rows(topIdx)(0)
            If k = 0 Then
                labels(k + 1) = CStr(topValue)
            Else
                ' The value is compared with labels(1) to labels(k), but labels(k) is still unset
                ' at this point, so in effect only earlier rows count as taken.
                For j = 1 To k
                    found = 0
                    If topValue = labels(j) Then
                        found = 1
                        Exit For
                    End If
                Next j
                If found = 0 Then
                    labels(k) = CStr(topValue)
                Else
                    ' If the first value is taken, the second row's value is tried; with a single
                    ' row, the first row is read again. If that value is also taken, the label
                    ' becomes the function result on it, joined with a trimmed separator and the
                    ' row number, so row 4 ends in the separator followed by 4.
                    found2 = 0
                    If topIdx < lastTop Then topIdx += 1
                    topValue = topRows.Rows(topIdx)(0)
                    For j2 = 1 To k
                        If topValue = labels(j2) Then
                            found2 = 1
                            Exit For
                        End If
                    Next j2
                    If found2 = 0 Then
                        labels(k) = CStr(topValue)
                    Else
                        callArgs = New Object() {topValue} : copyBack = New Boolean() {True}
                        lateResult = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), callArgs, Nothing, Nothing, copyBack)
                        If copyBack(0) Then topValue = callArgs(0)
                        labels(k) = CStr(lateResult & Trim(StringTable2.awk(857859018)) & Trim(Trim(Str(k))))
                    End If
                End If
            End If
            ' Each label row pairs the function result on keyValue with the chosen label in upper
            ' case.
            labelRow = labelTable.NewRow()
            callArgs = New Object() {keyValue} : copyBack = New Boolean() {True}
            lateResult = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), callArgs, Nothing, Nothing, copyBack)
            If copyBack(0) Then keyValue = callArgs(0)
            labelRow(StringTable2.awk(857992571)) = lateResult
            labelRow(StringTable2.awk(858303423)) = UCase(labels(k))
            labelTable.Rows.Add(labelRow)
        Next k
        Dim labelFile As String = StringTable2.awk(857861828)
        AppState.ExportTableToFile(labelTable, labelFile)
        AppState.ProbePath = StringTable2.awk(857859027)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857858649)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857858743)
        AppState.erv(AppState.ProbePath)
        gen = StringTable2.awk(857861828)
        AppState.erw(gen)
        ' The progress form is closed and the cursor reset only here, on the path that reaches the
        ' end of the run.
        FormHost.glu.gnt.Close()
        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

End Module
