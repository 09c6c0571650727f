' Picks one stemming routine by comparing the language setting AppState.ekz(20) against a chain of
' decoded strings, then applies it to the words, writing into the caller's stems array. Most
' branches first set the progress form's message label once and then loop over indices 0 through
' lastIndex, handing only words longer than three characters to the stemmer. Some branches build
' one stemmer before the loop and reuse it. Others build a new stemmer for each word and go
' through RunStemmer, reading the result back from the shared LastStem field. Several branches
' only call RunExternalStemmer and leave both arrays alone. Option Strict Off lets the Long loop
' indices narrow to array subscripts without explicit conversion.
Option Strict Off
Imports Iveonik.Stemmers

Partial Module DataBootstrap

    ''' <summary>
    ''' Fills stems(0..lastIndex) from words(0..lastIndex) using the stemmer picked by
    ''' AppState.ekz(20). Both arrays need at least lastIndex + 1 elements. A lastIndex of -1
    ''' makes every loop a no-op. stems is written in place, so the caller sees the results even
    ''' though it is passed ByVal. Words of three characters or fewer, including Nothing (Len gives
    ''' 0), are copied unchanged. If ekz(20) matches no branch, stems is left untouched.
    ''' </summary>
    Private Sub StemWords(ByVal lastIndex As Long, ByVal words() As String, ByVal stems() As String)
        ' ********************************************************************************************
        ' STEMMING
        ' ********************************************************************************************

        '................................................................................................
        ' Arabic
        '................................................................................................
        If AppState.ekz(20) = StringTable2.GetString(858774430) Then 'Arabic
            ' Every in-process branch shows this same progress message, and it is set once before
            ' its loop, so the label does not change from word to word.
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            ' One ArabicStemmer instance serves the whole loop instead of a new one per word.
            Dim st_Arabic As MyArabic.ArabicStemmer
            st_Arabic = New MyArabic.ArabicStemmer
            ' For words = {"a", "walked", Nothing} and lastIndex = 2, entry 0 is copied because
            ' its length is 1, entry 1 goes to the stemmer, and entry 2 stays Nothing because
            ' Len(Nothing) is 0.
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    stems(i) = st_Arabic.StemWord_ARABIC(words(i))
                    ' An empty result falls back to the original word, and a Nothing result also
                    ' matches "" in a VB string comparison, so a qualifying word never leaves an
                    ' empty entry in this branch.
                    If stems(i) = "" Then stems(i) = words(i)
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Catalan
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774123) Then 'Catalan
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            Dim lookup As StringTable
            lookup = New StringTable
            ' DecodeAll runs once, before the first ResolveName call, rather than once per word.
            lookup.DecodeAll()

            Dim word As String
            Dim wordLen As Integer
            Dim stem As String
            For i As Long = 0 To lastIndex
                word = words(i)
                wordLen = Len(word)
                ' stem is cleared before each lookup, so the length test below compares against
                ' this word's lookup only and not a value left from the previous word.
                stem = ""
                If Len(words(i)) > 3 Then
                    lookup.ResolveName(word, wordLen, stem)
                    ' Equal lengths send the word to the second lookup. For example, an
                    ' 8-character word whose first lookup also yields 8 characters goes on to
                    ' ResolveLongName, while one that yields 5 characters keeps that 5-character
                    ' stem.
                    If Len(word) = Len(stem) Then                ' SE TROVA IN LISTA...
                        stem = ""
                        ' The ResolveLongName result is stored as it comes back, with no fallback
                        ' to the word when it is empty.
                        lookup.ResolveLongName(word, wordLen, stem)
                        stems(i) = stem
                    Else
                        stems(i) = stem
                    End If
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Bulgarian
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774133) Then 'Bulgarian BulStem 
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)

            Dim s As String
            ' The stemmer is constructed at Level1 and switched to Level2 before the first word,
            ' so every word in this loop is stemmed at Level2.
            Dim st_Bulgarian As New BulStem.Stemmer(BulStem.StemmingLevel.Level1)
            st_Bulgarian.SetLevel(BulStem.StemmingLevel.Level2)

            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    s = words(i)
                    ' Each result also goes into the shared LastStem field. After the loop,
                    ' LastStem holds the stem of the last word in this call that was longer than
                    ' three characters.
                    LastStem = st_Bulgarian.Stem(s)
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774297) Then
            Dim ps As String
            Dim useFlag As Boolean = True
            ' This branch neither loops over words nor writes stems or the progress label. All of
            ' its work happens inside RunExternalStemmer, which receives ps and a useFlag of True.
            RunExternalStemmer(ps, useFlag)

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774507) Then
            Dim ps As String
            Dim useFlag As Boolean = True
            ' Same hand-off as the branch above. Only the ekz(20) value that selects it differs.
            RunExternalStemmer(ps, useFlag)

        '................................................................................................
        ' Czech
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774085) Then 'Czech
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    ' A new CzechStemmer and a fresh one-element array are created for each
                    ' qualifying word, so no stemmer instance is shared between words. RunStemmer
                    ' takes the array rather than the bare string.
                    Dim aStemmer As New CzechStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    ' The stem is read back from the shared LastStem field, not from a return
                    ' value. This line must therefore follow the RunStemmer call for the same
                    ' word.
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Danish
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774097) Then 'DANISH
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    ' Same per-word pattern as the Czech branch. Only the stemmer type differs.
                    Dim aStemmer As DanishStemmer = New DanishStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Dutch
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774050) Then 'DUTCH
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    ' As with Czech, the result reaches stems(i) only through LastStem after
                    ' RunStemmer returns.
                    Dim aStemmer As DutchStemmer = New DutchStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Finnish 
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774062) Then 'FINNISH
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    ' A new FinnishStemmer is built for each word longer than three characters.
                    Dim aStemmer As FinnishStemmer = New FinnishStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Greek
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774072) Then 'GREEK
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            Dim st_Greek As GreekStemmer
            ' A single GreekStemmer is reused for all words. Its Stem return value is stored
            ' directly, with no fallback when the result is empty.
            st_Greek = New GreekStemmer
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    stems(i) = st_Greek.Stem(words(i))
                Else
                    stems(i) = words(i)
                End If
            Next

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774020) Then
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            Dim remover As PrefixRemover
            Dim isEm As String
            Dim isLn As Integer
            Dim rd As String
            remover = New PrefixRemover
            ' Initialize runs once on the remover before the loop, so it comes before any Stem
            ' call.
            remover.Initialize()

            For i As Long = 0 To lastIndex
                isEm = words(i)
                isLn = Len(isEm)
                ' rd is reset to an empty string for each word and is stored exactly as Stem
                ' leaves it. Unlike the Arabic branch, an empty rd is not replaced by the word.
                rd = ""
                If Len(words(i)) > 3 Then
                    remover.Stem(isEm, isLn, rd)
                    stems(i) = rd
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Hungarian 
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774032) Then 'HungarianStemmer
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    Dim aStemmer As HungarianStemmer = New HungarianStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Indonesian 
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774240) Then 'Indonesian
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            ' One Indo instance is reused for every word in the loop.
            Dim vb As New IndonesianStem.Indo
            Dim txt As String
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    txt = words(i)
                    stems(i) = vb.stem(txt)
                    ' The value kept is the instance's ToString after stem has run on txt. It
                    ' replaces the stem return value written on the line above.
                    stems(i) = vb.ToString
                Else
                    stems(i) = words(i)
                End If
            Next

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774257) Then
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            Dim rules As New StemmingRules
            Dim isEm As String = ""
            Dim isEm1 As String = ""
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    isEm1 = words(i)
                    ' Apply receives the word in isEm1, and stems(i) takes isEm1 after the call.
                    ' isEm is set to "" once before the loop and not reset between words.
                    rules.Apply(isEm1, isEm)
                    stems(i) = isEm1
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Norwegian 
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774211) Then 'NORWAY
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    Dim aStemmer As NorwegianStemmer = New NorwegianStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774227) Then
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            Dim normalizer As New WordNormalizer
            Dim isEm As String = ""
            Dim isEm1 As String = ""
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    isEm1 = words(i)
                    ' As in the branch above, stems(i) gets isEm1 after Normalize returns. It is
                    ' therefore the word itself unless Normalize changes that argument.
                    normalizer.Normalize(isEm1, isEm)
                    stems(i) = isEm1
                Else
                    stems(i) = words(i)
                End If
            Next

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774522) Then
            Dim ps As String
            Dim useFlag As Boolean = True
            ' Six consecutive branches starting here, plus one after Turkish, do the same
            ' RunExternalStemmer hand-off. They differ only in the ekz(20) value they match, and
            ' none writes stems.
            RunExternalStemmer(ps, useFlag)

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774471) Then
            Dim ps As String
            Dim useFlag As Boolean = True
            RunExternalStemmer(ps, useFlag)

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774486) Then
            Dim ps As String
            Dim useFlag As Boolean = True
            RunExternalStemmer(ps, useFlag)

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774432) Then
            Dim ps As String
            Dim useFlag As Boolean = True
            RunExternalStemmer(ps, useFlag)

        ElseIf AppState.ekz(20) = StringTable2.GetString(858592347) Then
            Dim ps As String
            Dim useFlag As Boolean = True
            RunExternalStemmer(ps, useFlag)

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774460) Then
            Dim ps As String
            Dim useFlag As Boolean = True
            RunExternalStemmer(ps, useFlag)

        '................................................................................................
        ' Turkish
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858774237) Then 'Turkish
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            Dim st_Turkish As TurkishStemmer.TurkishStemmer
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    ' A new TurkishStemmer is created for each qualifying word. The variable
                    ' declared before the loop only holds the latest instance.
                    st_Turkish = New TurkishStemmer.TurkishStemmer
                    stems(i) = st_Turkish.Stem(words(i))
                Else
                    stems(i) = words(i)
                End If
            Next

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774414) Then
            Dim ps As String
            Dim useFlag As Boolean = True
            RunExternalStemmer(ps, useFlag)

        ElseIf AppState.ekz(20) = StringTable2.GetString(858774191) Then
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            ' Initialize is called on TextTransformer once, before the first Analyze call.
            TextTransformer.Initialize()
            Dim word As String
            Dim prefix As String
            Dim suffix As String
            Dim root As String
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    word = words(i)
                    ' prefix, suffix and root are reset to Nothing for each word, so no part from
                    ' a previous word carries into this one. Only root is used afterward.
                    prefix = Nothing
                    suffix = Nothing
                    root = Nothing
                    TextTransformer.Analyze(word, prefix, suffix, root)
                    stems(i) = root.ToString
                    ' An empty root falls back to the original word, the same way the Arabic
                    ' branch handles an empty stem.
                    If stems(i) = "" Then stems(i) = words(i)
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' English
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858351330) Then 'English
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    ' The English, Italian, French, Spanish, Portuguese and German branches all
                    ' follow the Czech pattern: a new stemmer per word, a one-element array passed
                    ' to RunStemmer, and the result read from LastStem.
                    Dim aStemmer As EnglishStemmer = New EnglishStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Italian
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858351305) Then 'Italian
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    Dim aStemmer As ItalianStemmer = New ItalianStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    ' stems(i) depends on RunStemmer having set LastStem for this word before this
                    ' line runs.
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' French
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858351358) Then 'French
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    Dim aStemmer As FrenchStemmer = New FrenchStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    ' Words of three characters or fewer skip the stemmer entirely, so no
                    ' FrenchStemmer is created for them.
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Spanish
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858351340) Then 'Spanish
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    Dim aStemmer As SpanishStemmer = New SpanishStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    ' A lastIndex of 0 stems only entry 0, and only if that word has more than
                    ' three characters.
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' Portuguese
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858361886) Then 'Portuguese
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    ' PortugalStemmer is the type this branch uses, built fresh for each
                    ' qualifying word like the others.
                    Dim aStemmer As PortugalStemmer = New PortugalStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next

        '................................................................................................
        ' German
        '................................................................................................
        ElseIf AppState.ekz(20) = StringTable2.GetString(858362094) Then 'German
            FormHost.Forms.ProgressForm.MessageLabel.Text = StringTable2.GetString(857808734)
            For i As Long = 0 To lastIndex
                If Len(words(i)) > 3 Then
                    ' The last branch of the chain. After its loop the routine ends, and stems is
                    ' the only array it writes.
                    Dim aStemmer As GermanStemmer = New GermanStemmer
                    Dim wrds(0) As String
                    wrds(0) = words(i)
                    RunStemmer(aStemmer, wrds)
                    stems(i) = LastStem
                Else
                    stems(i) = words(i)
                End If
            Next
        End If

    End Sub

End Module
