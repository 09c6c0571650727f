' Rewrites a string through a fixed series of text passes and returns the result. Decode first
' applies seventeen rewrite rules in array order. It then splices in characters parsed from
' decimal substrings, then from hexadecimal substrings, then from a key-to-code lookup, and
' finally deletes whatever still matches one last pattern. Every pattern, search text, replacement
' and lookup key comes from StringTable2.GetString, so what each pass touches depends on those
' fetched strings. DecodeCodePoint serves both numeric passes and turns a parsed number into one
' character, a surrogate pair, or the untouched match; since each pass works on the output of the
' one before, the order of passes is part of the result.
Imports System.Text.RegularExpressions

''' <summary>
''' Has only shared members and keeps no state between calls, because Decode rebuilds its table and
''' rule list each time.
''' </summary>
Public NotInheritable Class HtmlEntityDecoder
    ''' <summary>
    ''' Private and empty, so no instance can be created from outside the class.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Builds its lookup table and rule list on each call, then threads one string, result, through
    ''' every pass in a fixed order. A null input makes the first Regex.Replace throw
    ''' ArgumentNullException. A FormatException from a numeric pass is not caught here and reaches
    ''' the caller.
    ''' </summary>
    Public Shared Function Decode(ByVal input As String) As String
        ' Rebuilt on every call, so each call pays for all the Add calls below. The default
        ' comparer is ordinal and case-sensitive, so the lookup in the key pass matches keys
        ' exactly even though that pass finds its candidates with RegexOptions.IgnoreCase.
        Dim entities As New Dictionary(Of String, Integer)

        ' Each Add throws ArgumentException if its key is already present, so the fetched keys
        ' must all differ or every call to Decode fails here. Values are character codes later
        ' passed to Convert.ToChar; each lies between 32 and 9830, so each maps to a single Char.
        entities.Add(StringTable2.GetString(858130577), 193)
        entities.Add(StringTable2.GetString(858131296), 225)
        entities.Add(StringTable2.GetString(858131315), 194)
        entities.Add(StringTable2.GetString(858131325), 226)
        entities.Add(StringTable2.GetString(858131279), 180)
        entities.Add(StringTable2.GetString(858131289), 198)
        entities.Add(StringTable2.GetString(858131243), 230)
        entities.Add(StringTable2.GetString(858131253), 192)
        entities.Add(StringTable2.GetString(858131204), 224)
        entities.Add(StringTable2.GetString(858131223), 8501)
        entities.Add(StringTable2.GetString(858131431), 913)
        entities.Add(StringTable2.GetString(858131441), 945)
        entities.Add(StringTable2.GetString(858131395), 38)
        entities.Add(StringTable2.GetString(858131407), 8743)
        entities.Add(StringTable2.GetString(858131419), 8736)
        entities.Add(StringTable2.GetString(858131367), 197)
        entities.Add(StringTable2.GetString(858131377), 229)
        entities.Add(StringTable2.GetString(858131331), 8776)
        entities.Add(StringTable2.GetString(858131341), 195)
        entities.Add(StringTable2.GetString(858131356), 227)
        entities.Add(StringTable2.GetString(858131055), 196)
        entities.Add(StringTable2.GetString(858131064), 228)
        entities.Add(StringTable2.GetString(858131013), 8222)
        entities.Add(StringTable2.GetString(858131031), 914)
        entities.Add(StringTable2.GetString(858130976), 946)
        entities.Add(StringTable2.GetString(858130989), 166)
        entities.Add(StringTable2.GetString(858131004), 8226)
        entities.Add(StringTable2.GetString(858130953), 8745)
        entities.Add(StringTable2.GetString(858130965), 199)
        entities.Add(StringTable2.GetString(858131172), 231)
        entities.Add(StringTable2.GetString(858131191), 184)
        entities.Add(StringTable2.GetString(858131137), 162)
        entities.Add(StringTable2.GetString(858131154), 935)
        entities.Add(StringTable2.GetString(858131166), 967)
        entities.Add(StringTable2.GetString(858131114), 710)
        entities.Add(StringTable2.GetString(858131127), 9827)
        entities.Add(StringTable2.GetString(858131073), 8773)
        entities.Add(StringTable2.GetString(858131090), 169)
        entities.Add(StringTable2.GetString(858131103), 8629)
        entities.Add(StringTable2.GetString(858131817), 8746)
        entities.Add(StringTable2.GetString(858131829), 164)
        entities.Add(StringTable2.GetString(858131780), 8224)
        entities.Add(StringTable2.GetString(858131799), 8225)
        entities.Add(StringTable2.GetString(858131750), 8595)
        entities.Add(StringTable2.GetString(858131763), 8659)
        entities.Add(StringTable2.GetString(858131772), 176)
        entities.Add(StringTable2.GetString(858131720), 916)
        entities.Add(StringTable2.GetString(858131738), 948)
        entities.Add(StringTable2.GetString(858131940), 9830)
        entities.Add(StringTable2.GetString(858131958), 247)
        entities.Add(StringTable2.GetString(858131905), 201)
        entities.Add(StringTable2.GetString(858131920), 233)
        entities.Add(StringTable2.GetString(858131875), 202)
        entities.Add(StringTable2.GetString(858131885), 234)
        entities.Add(StringTable2.GetString(858131903), 200)
        entities.Add(StringTable2.GetString(858131854), 232)
        entities.Add(StringTable2.GetString(858131865), 8212)
        entities.Add(StringTable2.GetString(858131560), 8709)
        entities.Add(StringTable2.GetString(858131578), 8195)
        entities.Add(StringTable2.GetString(858131527), 8211)
        entities.Add(StringTable2.GetString(858131542), 8194)
        entities.Add(StringTable2.GetString(858131491), 917)
        entities.Add(StringTable2.GetString(858131507), 949)
        entities.Add(StringTable2.GetString(858131459), 8801)
        entities.Add(StringTable2.GetString(858131469), 919)
        entities.Add(StringTable2.GetString(858131481), 951)
        entities.Add(StringTable2.GetString(858131685), 208)
        entities.Add(StringTable2.GetString(858131697), 240)
        entities.Add(StringTable2.GetString(858131709), 203)
        entities.Add(StringTable2.GetString(858131662), 235)
        entities.Add(StringTable2.GetString(858131675), 8364)
        entities.Add(StringTable2.GetString(858131620), 8707)
        entities.Add(StringTable2.GetString(858131638), 402)
        entities.Add(StringTable2.GetString(858131587), 8704)
        entities.Add(StringTable2.GetString(858131602), 189)
        entities.Add(StringTable2.GetString(858131613), 188)
        entities.Add(StringTable2.GetString(858132332), 190)
        entities.Add(StringTable2.GetString(858132351), 8260)
        entities.Add(StringTable2.GetString(858132297), 915)
        entities.Add(StringTable2.GetString(858132315), 947)
        entities.Add(StringTable2.GetString(858132261), 8805)
        entities.Add(StringTable2.GetString(858132272), 62)
        entities.Add(StringTable2.GetString(858132287), 8596)
        entities.Add(StringTable2.GetString(858132232), 8660)
        entities.Add(StringTable2.GetString(858132245), 9829)
        entities.Add(StringTable2.GetString(858132452), 8230)
        entities.Add(StringTable2.GetString(858132471), 205)
        entities.Add(StringTable2.GetString(858132422), 237)
        entities.Add(StringTable2.GetString(858132433), 206)
        entities.Add(StringTable2.GetString(858132387), 238)
        entities.Add(StringTable2.GetString(858132397), 161)
        entities.Add(StringTable2.GetString(858132415), 204)
        entities.Add(StringTable2.GetString(858132366), 236)
        entities.Add(StringTable2.GetString(858132377), 8465)
        entities.Add(StringTable2.GetString(858132075), 8734)
        entities.Add(StringTable2.GetString(858132085), 8747)
        entities.Add(StringTable2.GetString(858132033), 921)
        entities.Add(StringTable2.GetString(858132050), 953)
        entities.Add(StringTable2.GetString(858132063), 191)
        entities.Add(StringTable2.GetString(858132014), 8712)
        entities.Add(StringTable2.GetString(858132027), 207)
        entities.Add(StringTable2.GetString(858131972), 239)
        entities.Add(StringTable2.GetString(858131985), 922)
        entities.Add(StringTable2.GetString(858132195), 954)
        entities.Add(StringTable2.GetString(858132205), 923)
        entities.Add(StringTable2.GetString(858132220), 955)
        entities.Add(StringTable2.GetString(858132175), 9001)
        entities.Add(StringTable2.GetString(858132184), 171)
        entities.Add(StringTable2.GetString(858132138), 8592)
        entities.Add(StringTable2.GetString(858132151), 8656)
        entities.Add(StringTable2.GetString(858132096), 8968)
        entities.Add(StringTable2.GetString(858132114), 8220)
        entities.Add(StringTable2.GetString(858132124), 8804)
        entities.Add(StringTable2.GetString(858128747), 8970)
        entities.Add(StringTable2.GetString(858128762), 8727)
        entities.Add(StringTable2.GetString(858128709), 9674)
        entities.Add(StringTable2.GetString(858128721), 8206)
        entities.Add(StringTable2.GetString(858128733), 8249)
        entities.Add(StringTable2.GetString(858128684), 8216)
        entities.Add(StringTable2.GetString(858128702), 60)
        entities.Add(StringTable2.GetString(858128645), 175)
        ' This value is also given to a key added earlier, and 8211 is likewise shared by two
        ' keys, so more than one key can decode to the same character.
        entities.Add(StringTable2.GetString(858128662), 8212)
        entities.Add(StringTable2.GetString(858128864), 181)
        entities.Add(StringTable2.GetString(858128882), 183)
        entities.Add(StringTable2.GetString(858128893), 8722)
        entities.Add(StringTable2.GetString(858128847), 924)
        entities.Add(StringTable2.GetString(858128858), 956)
        entities.Add(StringTable2.GetString(858128801), 8711)
        entities.Add(StringTable2.GetString(858128819), 32)
        entities.Add(StringTable2.GetString(858128828), 8211)
        entities.Add(StringTable2.GetString(858128782), 8800)
        entities.Add(StringTable2.GetString(858128789), 8715)
        entities.Add(StringTable2.GetString(858128480), 172)
        entities.Add(StringTable2.GetString(858128492), 8713)
        entities.Add(StringTable2.GetString(858128510), 8836)
        entities.Add(StringTable2.GetString(858128459), 209)
        entities.Add(StringTable2.GetString(858128474), 241)
        entities.Add(StringTable2.GetString(858128421), 925)
        entities.Add(StringTable2.GetString(858128432), 957)
        entities.Add(StringTable2.GetString(858128447), 211)
        entities.Add(StringTable2.GetString(858128398), 243)
        entities.Add(StringTable2.GetString(858128409), 212)
        entities.Add(StringTable2.GetString(858128619), 244)
        entities.Add(StringTable2.GetString(858128629), 338)
        entities.Add(StringTable2.GetString(858128583), 339)
        entities.Add(StringTable2.GetString(858128593), 210)
        entities.Add(StringTable2.GetString(858128544), 242)
        entities.Add(StringTable2.GetString(858128563), 8254)
        entities.Add(StringTable2.GetString(858128573), 937)
        entities.Add(StringTable2.GetString(858128527), 969)
        entities.Add(StringTable2.GetString(858128537), 927)
        entities.Add(StringTable2.GetString(858129257), 959)
        entities.Add(StringTable2.GetString(858129273), 8853)
        entities.Add(StringTable2.GetString(858129227), 8744)
        entities.Add(StringTable2.GetString(858129238), 170)
        entities.Add(StringTable2.GetString(858129187), 186)
        entities.Add(StringTable2.GetString(858129196), 216)
        entities.Add(StringTable2.GetString(858129215), 248)
        entities.Add(StringTable2.GetString(858129166), 213)
        entities.Add(StringTable2.GetString(858129177), 245)
        entities.Add(StringTable2.GetString(858129384), 8855)
        entities.Add(StringTable2.GetString(858129403), 214)
        entities.Add(StringTable2.GetString(858129348), 246)
        entities.Add(StringTable2.GetString(858129361), 182)
        entities.Add(StringTable2.GetString(858129314), 8706)
        entities.Add(StringTable2.GetString(858129327), 8240)
        entities.Add(StringTable2.GetString(858129342), 8869)
        entities.Add(StringTable2.GetString(858129291), 934)
        entities.Add(StringTable2.GetString(858129303), 966)
        entities.Add(StringTable2.GetString(858128995), 928)
        entities.Add(StringTable2.GetString(858129006), 960)
        entities.Add(StringTable2.GetString(858129013), 982)
        entities.Add(StringTable2.GetString(858128961), 177)
        entities.Add(StringTable2.GetString(858128976), 163)
        entities.Add(StringTable2.GetString(858128930), 8242)
        entities.Add(StringTable2.GetString(858128940), 8243)
        entities.Add(StringTable2.GetString(858128958), 8719)
        entities.Add(StringTable2.GetString(858128907), 8733)
        entities.Add(StringTable2.GetString(858128916), 936)
        entities.Add(StringTable2.GetString(858129120), 968)
        entities.Add(StringTable2.GetString(858129132), 34)
        entities.Add(StringTable2.GetString(858129145), 8730)
        entities.Add(StringTable2.GetString(858129099), 9002)
        entities.Add(StringTable2.GetString(858129108), 187)
        entities.Add(StringTable2.GetString(858129062), 8594)
        entities.Add(StringTable2.GetString(858129075), 8658)
        entities.Add(StringTable2.GetString(858129084), 8969)
        entities.Add(StringTable2.GetString(858129038), 8221)
        entities.Add(StringTable2.GetString(858129048), 8476)
        entities.Add(StringTable2.GetString(858129765), 174)
        entities.Add(StringTable2.GetString(858129777), 8971)
        entities.Add(StringTable2.GetString(858129728), 929)
        entities.Add(StringTable2.GetString(858129740), 961)
        entities.Add(StringTable2.GetString(858129752), 8207)
        entities.Add(StringTable2.GetString(858129700), 8250)
        entities.Add(StringTable2.GetString(858129719), 8217)
        entities.Add(StringTable2.GetString(858129665), 8218)
        entities.Add(StringTable2.GetString(858129683), 352)
        entities.Add(StringTable2.GetString(858129890), 353)
        entities.Add(StringTable2.GetString(858129901), 8901)
        entities.Add(StringTable2.GetString(858129918), 167)
        entities.Add(StringTable2.GetString(858129867), 173)
        entities.Add(StringTable2.GetString(858129879), 931)
        entities.Add(StringTable2.GetString(858129825), 963)
        entities.Add(StringTable2.GetString(858129843), 962)
        entities.Add(StringTable2.GetString(858129794), 8764)
        entities.Add(StringTable2.GetString(858129806), 9824)
        entities.Add(StringTable2.GetString(858129817), 8834)
        entities.Add(StringTable2.GetString(858129509), 8838)
        entities.Add(StringTable2.GetString(858129526), 8721)
        entities.Add(StringTable2.GetString(858129474), 8835)
        entities.Add(StringTable2.GetString(858129486), 185)
        entities.Add(StringTable2.GetString(858129499), 178)
        entities.Add(StringTable2.GetString(858129444), 179)
        entities.Add(StringTable2.GetString(858129457), 8839)
        entities.Add(StringTable2.GetString(858129410), 223)
        entities.Add(StringTable2.GetString(858129420), 932)
        entities.Add(StringTable2.GetString(858129432), 964)
        entities.Add(StringTable2.GetString(858129636), 8756)
        entities.Add(StringTable2.GetString(858129655), 920)
        entities.Add(StringTable2.GetString(858129601), 952)
        entities.Add(StringTable2.GetString(858129619), 977)
        entities.Add(StringTable2.GetString(858129568), 8201)
        entities.Add(StringTable2.GetString(858129587), 222)
        entities.Add(StringTable2.GetString(858129597), 254)
        entities.Add(StringTable2.GetString(858129551), 732)
        entities.Add(StringTable2.GetString(858129561), 215)
        entities.Add(StringTable2.GetString(858130283), 8482)
        entities.Add(StringTable2.GetString(858130293), 218)
        entities.Add(StringTable2.GetString(858130244), 250)
        entities.Add(StringTable2.GetString(858130263), 8593)
        entities.Add(StringTable2.GetString(858130208), 8657)
        entities.Add(StringTable2.GetString(858130221), 219)
        entities.Add(StringTable2.GetString(858130239), 251)
        entities.Add(StringTable2.GetString(858130185), 217)
        entities.Add(StringTable2.GetString(858130200), 249)
        entities.Add(StringTable2.GetString(858130411), 168)
        entities.Add(StringTable2.GetString(858130423), 978)
        entities.Add(StringTable2.GetString(858130369), 933)
        entities.Add(StringTable2.GetString(858130385), 965)
        entities.Add(StringTable2.GetString(858130337), 220)
        entities.Add(StringTable2.GetString(858130354), 252)
        entities.Add(StringTable2.GetString(858130367), 8472)
        entities.Add(StringTable2.GetString(858130318), 926)
        entities.Add(StringTable2.GetString(858130325), 958)
        entities.Add(StringTable2.GetString(858130016), 221)
        entities.Add(StringTable2.GetString(858130035), 253)
        entities.Add(StringTable2.GetString(858129986), 165)
        entities.Add(StringTable2.GetString(858129998), 255)
        entities.Add(StringTable2.GetString(858130011), 376)
        entities.Add(StringTable2.GetString(858129956), 918)
        entities.Add(StringTable2.GetString(858129969), 950)
        entities.Add(StringTable2.GetString(858129922), 8205)
        entities.Add(StringTable2.GetString(858129934), 8204)

        ' VB arrays are declared by upper bound, so this holds 17 rules at indices 0 to 16. The
        ' loop below reads each ExportItem as Title for the pattern or search text, Path for the
        ' replacement and Source for how to apply it. Rules run in index order, each on the
        ' previous output, so moving a rule can change what later rules and the decoding passes
        ' see.
        Dim replacements(16) As ExportItem
        ' Rules 0 to 2 share one replacement string. Because they go through Regex.Replace, a $ in
        ' Path is read as a substitution such as a group reference, not as literal text.
        replacements(0) = New ExportItem(StringTable2.GetString(858129947), StringTable2.GetString(858397869), DataSource.RegularExpression)
        replacements(1) = New ExportItem(StringTable2.GetString(858130144), StringTable2.GetString(858397869), DataSource.RegularExpression)
        replacements(2) = New ExportItem(StringTable2.GetString(858130156), StringTable2.GetString(858397869), DataSource.RegularExpression)
        ' A rule with String.Empty as Path deletes every match of its pattern; rules 3, 4, 5 and 9
        ' work this way.
        replacements(3) = New ExportItem(StringTable2.GetString(858130113), String.Empty, DataSource.RegularExpression)
        replacements(4) = New ExportItem(StringTable2.GetString(858130095), String.Empty, DataSource.RegularExpression)
        replacements(5) = New ExportItem(StringTable2.GetString(858130078), String.Empty, DataSource.RegularExpression)
        replacements(6) = New ExportItem(StringTable2.GetString(858134859), StringTable2.GetString(858392765), DataSource.RegularExpression)
        replacements(7) = New ExportItem(StringTable2.GetString(858134873), StringTable2.GetString(858487285), DataSource.RegularExpression)
        replacements(8) = New ExportItem(StringTable2.GetString(858134837), StringTable2.GetString(858396798), DataSource.RegularExpression)
        replacements(9) = New ExportItem(StringTable2.GetString(858134810), String.Empty, DataSource.RegularExpression)
        ' The only PlainText rule. String.Replace matches Title literally, case-sensitively and
        ' with an ordinal comparison, and replaces every occurrence, unlike the case-insensitive
        ' regex rules around it.
        replacements(10) = New ExportItem(StringTable2.GetString(858128819), StringTable2.GetString(858397869), DataSource.PlainText)
        replacements(11) = New ExportItem(StringTable2.GetString(858135012), StringTable2.GetString(858487285), DataSource.RegularExpression)
        replacements(12) = New ExportItem(StringTable2.GetString(858135031), StringTable2.GetString(857890968), DataSource.RegularExpression)
        replacements(13) = New ExportItem(StringTable2.GetString(858134976), StringTable2.GetString(858134989), DataSource.RegularExpression)
        replacements(14) = New ExportItem(StringTable2.GetString(858135002), StringTable2.GetString(858134989), DataSource.RegularExpression)
        replacements(15) = New ExportItem(StringTable2.GetString(858134949), StringTable2.GetString(858396798), DataSource.RegularExpression)
        replacements(16) = New ExportItem(StringTable2.GetString(858134966), StringTable2.GetString(858134915), DataSource.RegularExpression)

        ' Strings are immutable, so each pass assigns a new string here and input itself is never
        ' altered.
        Dim result As String = input

        For i As Integer = 0 To replacements.Length - 1
            ' There is no Case Else, so an item whose Source is neither value would be skipped
            ' without error; all 17 items above use one of the two.
            Select Case replacements(i).Source
                Case DataSource.PlainText
                    result = result.Replace(replacements(i).Title, replacements(i).Path)
                Case DataSource.RegularExpression
                    ' Title is parsed as a pattern and matched with IgnoreCase, and Path is
                    ' applied as a substitution string. An invalid pattern would throw
                    ' ArgumentException here on every call.
                    result = Regex.Replace(result, replacements(i).Title, replacements(i).Path, RegexOptions.IgnoreCase)
            End Select
        Next

        ' The three splice passes below share these two variables, and each pass takes a fresh
        ' MatchCollection of the current result.
        Dim matches As MatchCollection
        Dim entity As String
        ' Matches are found once, against result as it stands, so every Index refers to that
        ' string and not to the string after splicing.
        matches = Regex.Matches(result, StringTable2.GetString(858134926), RegexOptions.IgnoreCase)
        ' Walking from the last match to the first keeps earlier indices valid while splicing. For
        ' example, take matches at indices 3 and 10, each 6 long and each decoding to 1 character.
        ' Splicing at 3 first would shorten the string by 5 and move the second match to index 5.
        ' Going backwards, index 10 is spliced first and index 3 is still correct.
        For i As Integer = matches.Count - 1 To 0 Step -1
            ' The full matched text is passed along so DecodeCodePoint can hand it back unchanged
            ' when the number cannot be used.
            entity = matches(i).Value
            ' Drops two leading characters and one trailing character and parses the rest as
            ' decimal. For a 6-character match, Substring(2, 3) takes characters 2 to 4, and "233"
            ' gives 233. A non-digit middle throws FormatException. A value beyond the Unicode
            ' range, or above Int32, leaves the reference in place.
            result = result.Substring(0, matches(i).Index) & DecodeCodePoint(entity.Substring(2, entity.Length - 3), Globalization.NumberStyles.Integer, entity) & result.Substring(matches(i).Index + matches(i).Length)
        Next
        ' The hex pass runs on the output of the decimal pass, so characters inserted there become
        ' part of the text this pattern searches. The Substring below needs each match to be at
        ' least 4 characters long, or it throws ArgumentOutOfRangeException; the decimal pass
        ' likewise needs at least 3.
        matches = Regex.Matches(result, StringTable2.GetString(858134943), RegexOptions.IgnoreCase)
        For i As Integer = matches.Count - 1 To 0 Step -1
            entity = matches(i).Value
            ' Drops three leading characters and one trailing character and parses the rest as
            ' hexadecimal. For example, "E9" gives 233. AllowHexSpecifier takes no sign or prefix.
            ' Eight digits with the top bit set parse as negative, as "FFFFFFFF" gives -1, and
            ' then the reference is left in place.
            result = result.Substring(0, matches(i).Index) & DecodeCodePoint(entity.Substring(3, entity.Length - 4), Globalization.NumberStyles.AllowHexSpecifier, entity) & result.Substring(matches(i).Index + matches(i).Length)
        Next
        ' The key pass runs after both numeric passes and replaces only matches whose exact text
        ' is a dictionary key; any other match is left as it is.
        matches = Regex.Matches(result, StringTable2.GetString(858134647), RegexOptions.IgnoreCase)
        For i As Integer = matches.Count - 1 To 0 Step -1
            ' ContainsKey uses the dictionary's case-sensitive comparison, so a match found under
            ' IgnoreCase whose casing differs from the stored key is not replaced.
            If entities.ContainsKey(matches(i).Value) Then
                ' Convert.ToChar accepts an Integer from 0 to 65535. Every stored value lies in
                ' that range, so each replacement is one Char, and unlike the numeric passes this
                ' pass never inserts a surrogate pair.
                result = result.Substring(0, matches(i).Index) & Convert.ToChar(entities(matches(i).Value)) & result.Substring(matches(i).Index + matches(i).Length)
            End If
        Next
        ' Runs after all decoding, so it removes every remaining case-insensitive match, including
        ' text formed from characters that the earlier passes inserted.
        result = Regex.Replace(result, StringTable2.GetString(858134595), String.Empty, RegexOptions.IgnoreCase)

        Return result
    End Function

    ''' <summary>
    ''' Parses a numeric reference body. Values up to 65535 give one character, values up to
    ''' 10FFFF hexadecimal give a surrogate pair, and any other value returns the original text.
    ''' </summary>
    Private Shared Function DecodeCodePoint(ByVal digits As String, ByVal style As Globalization.NumberStyles, ByVal original As String) As String
        ' Starts at 0, but it is only read after Parse succeeds, because an OverflowException
        ' returns early and any other exception leaves the method.
        Dim value As Integer
        Try
            ' The caller supplies the style: Integer for the decimal pass and AllowHexSpecifier
            ' for the hex pass. Only OverflowException is handled here, so any other exception
            ' propagates out through Decode.
            value = Integer.Parse(digits, style)
        Catch ex As OverflowException
            ' Returns the whole matched text, so the caller splices it back and the text stays as
            ' written. For example, decimal digits worth 3000000000 exceed Int32 and land here.
            Return original
        End Try
        ' Covers every single UTF-16 code unit, including 55296 to 57343 (D800 to DFFF hex), which
        ' come back as a lone surrogate Char rather than as the original text. For example, 233
        ' gives a one-character string.
        If value >= 0 AndAlso value <= &HFFFF Then Return Convert.ToChar(value).ToString()
        ' For example, 65536 (10000 hex) gives the two-character string D800 DC00, and 1114111
        ' (10FFFF hex) is the highest value turned into characters.
        If value > &HFFFF AndAlso value <= &H10FFFF Then Return Char.ConvertFromUtf32(value)
        ' Negative values reach here as well. The Integer style accepts a leading sign, so a
        ' decimal body of "-5" parses to -5 and the match is kept as written.
        Return original
    End Function

End Class
