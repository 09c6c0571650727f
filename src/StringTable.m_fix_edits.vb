' Strips word endings from a word to give a normalised form. Each instance fills fourteen string
' arrays from StringTable2.awk. DecodeAll must run first: it replaces every entry in place with
' the text it gets from HexToText, reading the entry as hexadecimal UTF-16 bytes. ResolveName
' removes the first long ending that matches and appends the replacement at the same index.
' ResolveLongName tries its tables in a fixed order and returns at the first stage that shortens
' the word: main, opposite, affixes, prefixes, then graded tables chosen by i_repeats. Every stage
' calls the recursive StripSuffix on the original word, so one call removes only one ending,
' though repeated copies of it all go.
Imports System.Text

''' <summary>
''' All tables are instance fields, so each instance holds and decodes its own copy; the lookup
''' methods never decode on demand and compare against whatever the arrays hold when they are
''' called.
''' </summary>
Public NotInheritable Class StringTable

    ''' <summary>
    ''' Three endings tried first by ResolveLongName; DecodeAll passes every entry here to
    ''' HexToText, so until then each must be a string of hexadecimal digit pairs.
    ''' </summary>
    Private s_Main As String() = {
        StringTable2.awk(857744540),
        StringTable2.awk(857745259),
        StringTable2.awk(857745270)}

    ''' <summary>
    ''' Three endings that ResolveLongName tries only when no s_Main entry shortened the word.
    ''' </summary>
    Private s_Opposite As String() = {
        StringTable2.awk(857745217),
        StringTable2.awk(857745232),
        StringTable2.awk(857745187)}

    ''' <summary>
    ''' Thirty-seven entries tried in order in the third stage; after positions 10, 11, 15, 19 and
    ''' 21 a separator is also appended, so inserting or removing an entry changes which endings
    ''' receive one.
    ''' </summary>
    Private s_Affixes As String() = {
        StringTable2.awk(857745202),
        StringTable2.awk(857745157),
        StringTable2.awk(857745376),
        StringTable2.awk(857745403),
        StringTable2.awk(857745366),
        StringTable2.awk(857745333),
        StringTable2.awk(857745288),
        StringTable2.awk(857744995),
        StringTable2.awk(857745010),
        StringTable2.awk(857744961),
        StringTable2.awk(857744984),
        StringTable2.awk(857744939),
        StringTable2.awk(857744954),
        StringTable2.awk(857744901),
        StringTable2.awk(857744920),
        StringTable2.awk(857745135),
        StringTable2.awk(857745090),
        StringTable2.awk(857745097),
        StringTable2.awk(857745112),
        StringTable2.awk(857745079),
        StringTable2.awk(857745046),
        StringTable2.awk(857749865),
        StringTable2.awk(857749840),
        StringTable2.awk(857749811),
        StringTable2.awk(857749766),
        StringTable2.awk(857749781),
        StringTable2.awk(857749988),
        StringTable2.awk(857750007),
        StringTable2.awk(857749958),
        StringTable2.awk(857749973),
        StringTable2.awk(857749924),
        StringTable2.awk(857749947),
        StringTable2.awk(857749906),
        StringTable2.awk(857749917),
        StringTable2.awk(857749612),
        StringTable2.awk(857749631),
        StringTable2.awk(857749582)}

    ''' <summary>
    ''' Although the lookup treats them like the other tables, these ten entries are removed from
    ''' the end of the word, because ResolveLongName passes them to StripSuffix.
    ''' </summary>
    Private s_Prefixes As String() = {
        StringTable2.awk(857749589),
        StringTable2.awk(857749540),
        StringTable2.awk(857749563),
        StringTable2.awk(857749522),
        StringTable2.awk(857749737),
        StringTable2.awk(857749752),
        StringTable2.awk(857749711),
        StringTable2.awk(857749670),
        StringTable2.awk(857749693),
        StringTable2.awk(857749660)}

    ''' <summary>
    ''' Only two positions are read: index 0 is appended after affix entries 10 and 11, index 1
    ''' after entries 15, 19 and 21.
    ''' </summary>
    Private s_Separators As String() = {
        StringTable2.awk(857750339),
        StringTable2.awk(857750350)}

    ''' <summary>
    ''' Forty endings that ResolveName tries in order; entry n pairs with s_LongReplacements(n), so
    ''' both arrays must keep the same length and order, and ResolveName's temp array is sized for
    ''' exactly forty.
    ''' </summary>
    Private s_LongEndings As String() = {
        StringTable2.awk(857750357),
        StringTable2.awk(857750276),
        StringTable2.awk(857750515),
        StringTable2.awk(857750494),
        StringTable2.awk(857750405),
        StringTable2.awk(857750124),
        StringTable2.awk(857750103),
        StringTable2.awk(857750074),
        StringTable2.awk(857750041),
        StringTable2.awk(857750268),
        StringTable2.awk(857750179),
        StringTable2.awk(857750150),
        StringTable2.awk(857750885),
        StringTable2.awk(857750856),
        StringTable2.awk(857750831),
        StringTable2.awk(857750798),
        StringTable2.awk(857751017),
        StringTable2.awk(857750984),
        StringTable2.awk(857750955),
        StringTable2.awk(857750922),
        StringTable2.awk(857750629),
        StringTable2.awk(857750596),
        StringTable2.awk(857750563),
        StringTable2.awk(857750590),
        StringTable2.awk(857750549),
        StringTable2.awk(857750768),
        StringTable2.awk(857750735),
        StringTable2.awk(857750698),
        StringTable2.awk(857750657),
        StringTable2.awk(857750680),
        StringTable2.awk(857751411),
        StringTable2.awk(857751370),
        StringTable2.awk(857751389),
        StringTable2.awk(857751348),
        StringTable2.awk(857751311),
        StringTable2.awk(857751526),
        StringTable2.awk(857751545),
        StringTable2.awk(857751500),
        StringTable2.awk(857751459),
        StringTable2.awk(857745217)}

    ''' <summary>
    ''' ResolveName appends the entry at the matching index after the s_LongEndings entry at that
    ''' index has been stripped.
    ''' </summary>
    Private s_LongReplacements As String() = {
        StringTable2.awk(857751474),
        StringTable2.awk(857751445),
        StringTable2.awk(857751160),
        StringTable2.awk(857751135),
        StringTable2.awk(857751042),
        StringTable2.awk(857751069),
        StringTable2.awk(857751292),
        StringTable2.awk(857751259),
        StringTable2.awk(857751222),
        StringTable2.awk(857751181),
        StringTable2.awk(857747816),
        StringTable2.awk(857747783),
        StringTable2.awk(857747746),
        StringTable2.awk(857747769),
        StringTable2.awk(857747732),
        StringTable2.awk(857747951),
        StringTable2.awk(857747910),
        StringTable2.awk(857747929),
        StringTable2.awk(857747888),
        StringTable2.awk(857747851),
        StringTable2.awk(857747554),
        StringTable2.awk(857747573),
        StringTable2.awk(857747528),
        StringTable2.awk(857747551),
        StringTable2.awk(857747506),
        StringTable2.awk(857747457),
        StringTable2.awk(857747476),
        StringTable2.awk(857747691),
        StringTable2.awk(857747710),
        StringTable2.awk(857747657),
        StringTable2.awk(857747672),
        StringTable2.awk(857747627),
        StringTable2.awk(857747642),
        StringTable2.awk(857747589),
        StringTable2.awk(857747604),
        StringTable2.awk(857748327),
        StringTable2.awk(857748342),
        StringTable2.awk(857745259),
        StringTable2.awk(857748349),
        StringTable2.awk(857748349)}

    ''' <summary>
    ''' ResolveLongName loads the graded tables s_Grade8 down to s_Grade2, starting at the grade
    ''' that i_repeats reaches and moving downward. Each ReDim there matches the table length (4, 1,
    ''' 6, 12, 23, 21 and 3), so resizing a table needs the matching ReDim changed too.
    ''' </summary>
    Private s_Grade8 As String() = {
        StringTable2.awk(857748296),
        StringTable2.awk(857748271),
        StringTable2.awk(857748242),
        StringTable2.awk(857748465)}

    Private s_Grade7 As String() = {
        StringTable2.awk(857748436)}

    Private s_Grade6 As String() = {
        StringTable2.awk(857748407),
        StringTable2.awk(857748370),
        StringTable2.awk(857748073),
        StringTable2.awk(857748036),
        StringTable2.awk(857748003),
        StringTable2.awk(857748030)}

    Private s_Grade5 As String() = {
        StringTable2.awk(857747989),
        StringTable2.awk(857748204),
        StringTable2.awk(857748167),
        StringTable2.awk(857748190),
        StringTable2.awk(857748145),
        StringTable2.awk(857748104),
        StringTable2.awk(857748835),
        StringTable2.awk(857748858),
        StringTable2.awk(857748813),
        StringTable2.awk(857748772),
        StringTable2.awk(857749711),
        StringTable2.awk(857748799)}

    Private s_Grade4 As String() = {
        StringTable2.awk(857748758),
        StringTable2.awk(857748965),
        StringTable2.awk(857748984),
        StringTable2.awk(857748943),
        StringTable2.awk(857748898),
        StringTable2.awk(857748913),
        StringTable2.awk(857748868),
        StringTable2.awk(857748891),
        StringTable2.awk(857748590),
        StringTable2.awk(857748605),
        StringTable2.awk(857749766),
        StringTable2.awk(857748560),
        StringTable2.awk(857748519),
        StringTable2.awk(857748538),
        StringTable2.awk(857748489),
        StringTable2.awk(857748508),
        StringTable2.awk(857748723),
        StringTable2.awk(857748678),
        StringTable2.awk(857748693),
        StringTable2.awk(857748648),
        StringTable2.awk(857748671),
        StringTable2.awk(857748626),
        StringTable2.awk(857749345)}

    Private s_Grade3 As String() = {
        StringTable2.awk(857749364),
        StringTable2.awk(857749319),
        StringTable2.awk(857749334),
        StringTable2.awk(857749281),
        StringTable2.awk(857745187),
        StringTable2.awk(857749296),
        StringTable2.awk(857749251),
        StringTable2.awk(857749973),
        StringTable2.awk(857749266),
        StringTable2.awk(857749781),
        StringTable2.awk(857745232),
        StringTable2.awk(857749277),
        StringTable2.awk(857749737),
        StringTable2.awk(857749484),
        StringTable2.awk(857749503),
        StringTable2.awk(857749454),
        StringTable2.awk(857749465),
        StringTable2.awk(857749416),
        StringTable2.awk(857749589),
        StringTable2.awk(857749435),
        StringTable2.awk(857749386)}

    ''' <summary>
    ''' This is the lowest grade; once it is loaded it stays in temp, and any remaining passes of
    ''' the graded loop retry it.
    ''' </summary>
    Private s_Grade2 As String() = {
        StringTable2.awk(857749582),
        StringTable2.awk(857750339),
        StringTable2.awk(857749397)}


    ''' <summary>
    ''' Convierte los códigos hexadecimales en cadenas de caracteres
    ''' </summary>
    Public Sub DecodeAll()

        '1
        Dim i As Integer = 0
        ' For Each over an array allows assigning to its elements, so i tracks the index of s and
        ' each entry is overwritten in place; the same pattern repeats for every table below. A
        ' second call would hand already decoded text back to HexToText.
        For Each s As String In Me.s_Main

            ' Encoding.Unicode reads each byte pair as one UTF-16 little-endian code unit, so
            ' every character in a table entry takes four hex digits.
            Me.s_Main(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '2
        i = 0
        For Each s As String In Me.s_Opposite

            Me.s_Opposite(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '3
        i = 0
        For Each s As String In Me.s_Affixes

            Me.s_Affixes(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '4
        i = 0
        For Each s As String In Me.s_Prefixes

            Me.s_Prefixes(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '4A
        i = 0
        ' ResolveLongName appends the separators directly without decoding them, so they must be
        ' decoded here before any lookup.
        For Each s As String In Me.s_Separators

            Me.s_Separators(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '5
        i = 0
        For Each s As String In Me.s_LongEndings

            Me.s_LongEndings(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '6
        i = 0
        For Each s As String In Me.s_LongReplacements

            Me.s_LongReplacements(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '7
        i = 0
        For Each s As String In Me.s_Grade8

            Me.s_Grade8(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '8
        i = 0
        For Each s As String In Me.s_Grade7

            Me.s_Grade7(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '9
        i = 0
        For Each s As String In Me.s_Grade6

            Me.s_Grade6(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '10
        i = 0
        For Each s As String In Me.s_Grade5

            Me.s_Grade5(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '11
        i = 0
        For Each s As String In Me.s_Grade4

            Me.s_Grade4(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '12
        i = 0
        For Each s As String In Me.s_Grade3

            Me.s_Grade3(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

        '13
        i = 0
        For Each s As String In Me.s_Grade2

            Me.s_Grade2(i) = StringTable.HexToText(s, Encoding.Unicode)

            i = i + 1
        Next

    End Sub


    ''' <summary>
    ''' Convierte una cadena hexadecimal en su correspondiente de caracteres
    ''' </summary>
    ''' <param name="s_hex">Código hexadecimal</param>
    ''' <param name="s_encoding">Juego de caracteres</param>
    Public Shared Function HexToText(ByVal s_hex As String, ByVal s_encoding As Encoding) As String

        ' Allocates one byte per two hex digits: for "4100", Length/2 - 1 = 1, giving bytes 0 To
        ' 1.
        Dim c_Chars(0 To CType((s_hex.Length / 2) - 1, Int32)) As Byte

        Dim i As Integer = 0
        While i < s_hex.Length
            ' Convert.ToByte with base 16 parses each two-digit pair in either case and throws
            ' FormatException on anything that is not a hex digit; i is always even, so i/2 is an
            ' exact byte index.
            c_Chars(CType((i / 2), Int32)) = Convert.ToByte(s_hex.Substring(i, 2), 16)
            i = i + 2
        End While

        ' Tracing "4100" with Encoding.Unicode: the bytes 0x41 and 0x00 form code unit U+0041,
        ' giving "A".
        Return s_encoding.GetString(c_Chars)

    End Function


    ''' <summary>
    ''' Quita de la palabra, todas las veces que aparezca al final, la terminación indicada
    ''' </summary>
    ''' <param name="s_word">Palabra</param>
    ''' <param name="s_suffix">Terminación</param>
    Private Function StripSuffix(ByVal s_word As String, ByVal s_suffix As String) As String

        Dim b_found As Boolean = False
        Dim i_pos As Integer

        ' The test runs on the trimmed word, but the cut uses the untrimmed one, so trailing
        ' spaces after the ending are dropped along with it. EndsWith and LastIndexOf with a
        ' String argument compare culture-sensitively, and a Nothing word throws at Trim.
        If s_word.Trim().EndsWith(s_suffix) Then
            ' LastIndexOf gives the start of the final occurrence so that Substring can cut the
            ' word there.
            i_pos = s_word.LastIndexOf(s_suffix)
            If i_pos >= 0 Then
                b_found = True
                s_word = s_word.Substring(0, i_pos)
            End If
        End If

        If b_found Then
            ' Recursion removes repeated copies: "xabab" with "ab" becomes "xab", then "x", and
            ' stops once the ending no longer matches; each recursive call receives a shorter
            ' word, so it terminates.
            s_word = Me.StripSuffix(s_word, s_suffix)
        End If

        Return s_word

    End Function


    ''' <summary>
    ''' Quita la primera terminación larga encontrada y añade su sustitución
    ''' </summary>
    ''' <param name="s_word">Palabra para buscar</param>
    ''' <param name="i_repeats">Grado de búsqueda</param>
    ''' <param name="s_word_norma">Palabra normalizada</param>
    Public Sub ResolveName(ByVal s_word As String, _
                           ByVal i_repeats As Integer, _
                           ByRef s_word_norma As String)

        Dim temp() As String = {String.Empty}
        ' ReDim replaces the one-element initial array with forty empty slots, one for each
        ' s_LongEndings entry.
        ReDim temp(0 To 39)

        Dim i As Integer = 0
        For Each item As String In s_LongEndings
            temp(i) = Me.s_LongEndings(i)
            i = i + 1
        Next

        Dim n As Integer = 0
        ' Every ending is tried against the original s_word, never against an earlier result, so
        ' the first ending in table order that matches wins and later ones are not tried.
        For Each item As String In temp
            s_word_norma = StripSuffix(s_word, temp(n))
            ' StripSuffix never lengthens a word, so a shorter result means at least one copy of
            ' the ending was removed; "xabab" with ending "ab" gives "x", and the replacement at
            ' the same index is appended to that.
            If Len(s_word_norma) < Len(s_word) Then
                s_word_norma = s_word_norma + s_LongReplacements(n)
                Exit Sub
            End If
            ' If nothing matches, s_word_norma is left holding the last StripSuffix result, which
            ' equals s_word.
            n = n + 1
        Next

    End Sub


    ''' <summary>
    ''' Obtiene la forma normalizada de una palabra quitando sus terminaciones
    ''' </summary>
    ''' <param name="s_word">Palabra para buscar</param>
    ''' <param name="i_repeats">Grado de búsqueda</param>
    ''' <param name="s_word_norma">Palabra normalizada</param>
    Public Sub ResolveLongName(ByVal s_word As String, _
                               ByVal i_repeats As Integer, _
                               ByRef s_word_norma As String)

        Dim temp() As String = {String.Empty}
        ' temp is only a working copy; each stage ReDims it without Preserve, which clears it, to
        ' the length of the table it then copies.
        ReDim temp(0 To 2)

        '0 Terminaciones principales
        Dim n As Integer = 0
        ' Each stage strips from the original s_word and the sub returns at the first stage that
        ' shortens it, so a match in an earlier table hides any match in a later one.
        For Each item As String In s_Main
            temp(n) = Me.s_Main(n)
            s_word_norma = StripSuffix(s_word, temp(n))
            ' On a match s_word_norma already holds the stripped word; unlike ResolveName, this
            ' stage appends no replacement.
            If Len(s_word_norma) < Len(s_word) Then Exit Sub
            n = n + 1
        Next

        '1 Terminaciones opuestas
        ReDim temp(0 To 2)
        n = 0
        For Each item As String In s_Opposite
            temp(n) = Me.s_Opposite(n)
            s_word_norma = StripSuffix(s_word, temp(n))
            ' Reached only when no s_Main entry matched; if no entry matches here either,
            ' s_word_norma holds the unchanged word when the next stage starts.
            If Len(s_word_norma) < Len(s_word) Then Exit Sub
            n = n + 1
        Next

        '2 Sufijos y prefijos
        ReDim temp(0 To 36)
        n = 0
        For Each item As String In s_Affixes

            temp(n) = Me.s_Affixes(n)

            ' Select Case keys on the entry's position in s_Affixes, not on its text, so the
            ' separator rule follows the array order.
            Select Case n
                Case 10
                    s_word_norma = StripSuffix(s_word, temp(n))
                    s_word_norma = s_word_norma + s_Separators(0)
                Case 11
                    s_word_norma = StripSuffix(s_word, temp(n))
                    s_word_norma = s_word_norma + s_Separators(0)
                Case 15
                    s_word_norma = StripSuffix(s_word, temp(n))
                    s_word_norma = s_word_norma + s_Separators(1)
                Case 19
                    s_word_norma = StripSuffix(s_word, temp(n))
                    s_word_norma = s_word_norma + s_Separators(1)
                Case 21
                    s_word_norma = StripSuffix(s_word, temp(n))
                    s_word_norma = s_word_norma + s_Separators(1)
                Case Else
                    s_word_norma = StripSuffix(s_word, temp(n))
            End Select

            ' The separator is appended whether or not anything was stripped, but it does not
            ' count in this length test. The stage ends when the ending was removed; otherwise
            ' the next entry overwrites s_word_norma and the separator is lost.
            If Len(StripSuffix(s_word, temp(n))) < Len(s_word) Then Exit Sub

            n = n + 1

        Next

        '3 Prefijos y sufijos
        ReDim temp(0 To 9)
        n = 0
        For Each item As String In s_Prefixes
            temp(n) = Me.s_Prefixes(n)
            ' These entries are stripped from the end of s_word exactly as in the earlier stages;
            ' on a match the sub returns before the graded tables.
            s_word_norma = StripSuffix(s_word, temp(n))
            If Len(s_word_norma) < Len(s_word) Then Exit Sub
            n = n + 1
        Next

        ' Seven passes: each loads at most one graded table, the highest whose threshold i_repeats
        ' reaches, and lowers i_repeats by one so the next pass takes the grade below. With
        ' i_repeats = 5 the passes load Grade5, 4, 3 and 2, and the last three retry Grade2
        ' because no branch matches at 1.
        For i_n As Integer = 0 To 6

            ' Any value of 8 or more starts at s_Grade8 and is set to 7, so seven passes are
            ' enough to reach s_Grade2.
            If i_repeats >= 8 Then
                ReDim temp(0 To 3)
                n = 0
                For Each item As String In s_Grade8
                    temp(n) = Me.s_Grade8(n)
                    n = n + 1
                Next
                i_repeats = 7

            ElseIf i_repeats >= 7 Then
                ReDim temp(0 To 0)
                n = 0
                For Each item As String In s_Grade7
                    temp(n) = Me.s_Grade7(n)
                    n = n + 1
                Next
                i_repeats = 6

            ElseIf i_repeats >= 6 Then
                ReDim temp(0 To 5)
                n = 0
                For Each item As String In s_Grade6
                    temp(n) = Me.s_Grade6(n)
                    n = n + 1
                Next
                i_repeats = 5

            ElseIf i_repeats >= 5 Then
                ReDim temp(0 To 11)
                n = 0
                For Each item As String In s_Grade5
                    temp(n) = Me.s_Grade5(n)
                    n = n + 1
                Next
                i_repeats = 4

            ElseIf i_repeats >= 4 Then
                ReDim temp(0 To 22)
                n = 0
                For Each item As String In s_Grade4
                    temp(n) = Me.s_Grade4(n)
                    n = n + 1
                Next
                i_repeats = 3

            ElseIf i_repeats >= 3 Then
                ReDim temp(0 To 20)
                n = 0
                For Each item As String In s_Grade3
                    temp(n) = Me.s_Grade3(n)
                    n = n + 1
                Next
                i_repeats = 2

            ElseIf i_repeats >= 2 Then
                ReDim temp(0 To 2)
                n = 0
                For Each item As String In s_Grade2
                    temp(n) = Me.s_Grade2(n)
                    n = n + 1
                Next
                i_repeats = 1

            End If


            ' After a load i_repeats is at least 1, so the loaded table is always tried. If the
            ' caller passed 1, nothing is loaded and temp still holds s_Prefixes, which already
            ' failed; at 0 or below no graded table is tried and s_word_norma keeps the unchanged
            ' word.
            If (i_repeats >= 1) Then
                n = 0
                For Each item As String In temp
                    s_word_norma = StripSuffix(s_word, temp(n))
                    ' A match ends the whole search with the stripped word in s_word_norma;
                    ' otherwise the next pass moves to the grade below.
                    If Len(s_word_norma) < Len(s_word) Then
                        i_repeats = 1
                        Exit Sub
                    End If
                    n = n + 1
                Next
            End If


        Next

    End Sub

End Class
