' Decides whether a chosen file may be processed, using module-level state to carry results from
' one call to the next. MatchFileKind finds the first known suffix that ends the path, stores it
' in Tokens(3) and the path in FilePath, and then calls VerifyFileFormat. VerifyFileFormat loads
' the expected text for four line numbers of that suffix and compares it with the file's lines;
' for unknown suffixes it can apply a size threshold instead. VerifyInstallation runs three gates
' in order: a key comparison against a file under the common application data folder, then the
' IsLicensed flag, then MatchFileKind while HasError is set. The last three functions reject
' inputs above a byte limit and label the message with a unit picked by UnitIndex.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module AppState

    ''' <summary>
    ''' Shared state for the checks: FilePath and Tokens(3) are read by VerifyFileFormat, while
    ''' HasError, PendingCheck, IsVerified and ValidationCode carry results between calls; HasError
    ''' starts True (the unregistered state) until a licence check passes.
    ''' </summary>
    Public ProbePath As String,
    ProbeLength As Long,
    Messages(1748) As String,
    UnitIndex As Short,
    ResultText As String,
    FilePath As String,
    Tokens(945) As String,
    ProfileName As String,
    ValidationCode As Short,
    HasError As Boolean = True,
    PendingCheck As Boolean,
    IsVerified As Boolean,
    StoredKey As String,
    ComputedKey As String,
    KeyParts(3) As String

    ''' <summary>
    ''' Read only by VerifyInstallation's second gate: if it is False while HasError is False and
    ''' PendingCheck is True, a file is deleted and the application is told to exit.
    ''' </summary>
    Public IsLicensed As Boolean

    Public Function VerifyFileFormat() As Boolean

        ' The suffix to check comes from Tokens(3) and the file from FilePath, so callers must set
        ' both before calling, as MatchFileKind does; nrw is the number of line checks per suffix
        ' and ncl is the number of rows the suffix scan below visits.
        Dim vki(,,) As String,
        vin As String = Tokens(3),
        k As String,
        z As Double,
        nrw As Integer = 4,
        ncl As Integer = 18,
        B As Short,
        C As Short,
        i As Integer,
        f As Integer,
        d As String

        ' Layout: vki(row, 0, 0) holds the suffix, vki(row, f, 1) holds a one-based line number as
        ' text, and vki(row, f, 2) holds the exact text that line must have after trimming, for
        ' records f = 1 to 4; each call fills at most one row.
        ReDim vki(ncl, nrw, 2)

        Select Case vin

            ' Each case is compared in upper case because MatchFileKind stores the suffix
            ' upper-cased in Tokens(3), while the row keeps the suffix in its stored case.
            Case UCase(StringTable2.GetString(858746264))
                vki(1, 0, 0) = StringTable2.GetString(858746264)
                vki(1, 1, 1) = StringTable2.GetString(857886512)
                vki(1, 1, 2) = StringTable2.GetString(857907100)
                vki(1, 2, 1) = StringTable2.GetString(857906734)
                vki(1, 2, 2) = StringTable2.GetString(857906743)
                vki(1, 3, 1) = StringTable2.GetString(857906882)
                vki(1, 3, 2) = StringTable2.GetString(857906891)
                vki(1, 4, 1) = StringTable2.GetString(857906835)
                vki(1, 4, 2) = StringTable2.GetString(857906841)

            Case UCase(StringTable2.GetString(858745964))
                vki(1, 0, 0) = StringTable2.GetString(858745964)
                vki(1, 1, 1) = StringTable2.GetString(858706395)
                vki(1, 1, 2) = StringTable2.GetString(857903403)
                vki(1, 2, 1) = StringTable2.GetString(857886549)
                vki(1, 2, 2) = StringTable2.GetString(857903303)
                vki(1, 3, 1) = StringTable2.GetString(857903931)
                vki(1, 3, 2) = StringTable2.GetString(857903872)
                vki(1, 4, 1) = StringTable2.GetString(857904091)
                vki(1, 4, 2) = StringTable2.GetString(857904032)

            Case UCase(StringTable2.GetString(858745922))
                vki(1, 0, 0) = StringTable2.GetString(858745922)
                vki(1, 1, 1) = StringTable2.GetString(857886498)
                vki(1, 1, 2) = StringTable2.GetString(857903732)
                vki(1, 2, 1) = StringTable2.GetString(857903692)
                vki(1, 2, 2) = StringTable2.GetString(857903701)
                vki(1, 3, 1) = StringTable2.GetString(857903616)
                vki(1, 3, 2) = StringTable2.GetString(857903630)
                vki(1, 4, 1) = StringTable2.GetString(857903871)
                vki(1, 4, 2) = StringTable2.GetString(857903813)

            Case UCase(StringTable2.GetString(858745946))
                ' This case fills row 5 rather than row 1; the scan below visits every row from 1
                ' to ncl, so the filled row is still found.
                vki(5, 0, 0) = StringTable2.GetString(858745946)
                vki(5, 1, 1) = StringTable2.GetString(857886590)
                vki(5, 1, 2) = StringTable2.GetString(857903802)
                vki(5, 2, 1) = StringTable2.GetString(858740565)
                vki(5, 2, 2) = StringTable2.GetString(857904601)
                vki(5, 3, 1) = StringTable2.GetString(857904136)
                vki(5, 3, 2) = StringTable2.GetString(857904145)
                vki(5, 4, 1) = StringTable2.GetString(857904985)
                vki(5, 4, 2) = StringTable2.GetString(857904934)

            Case UCase(StringTable2.GetString(858745900))
                vki(1, 0, 0) = StringTable2.GetString(858745900)
                vki(1, 1, 1) = StringTable2.GetString(858706395)
                vki(1, 1, 2) = StringTable2.GetString(857904692)
                vki(1, 2, 1) = StringTable2.GetString(857904805)
                vki(1, 2, 2) = StringTable2.GetString(857904818)
                vki(1, 3, 1) = StringTable2.GetString(857904790)
                vki(1, 3, 2) = StringTable2.GetString(857904799)
                vki(1, 4, 1) = StringTable2.GetString(857909539)
                vki(1, 4, 2) = StringTable2.GetString(857909545)

            Case UCase(StringTable2.GetString(857909721))
                vki(1, 0, 0) = StringTable2.GetString(857909721)
                vki(1, 1, 1) = StringTable2.GetString(858740514)
                vki(1, 1, 2) = StringTable2.GetString(857909678)
                vki(1, 2, 1) = StringTable2.GetString(857909363)
                vki(1, 2, 2) = StringTable2.GetString(857909368)
                vki(1, 3, 1) = StringTable2.GetString(857909257)
                vki(1, 3, 2) = StringTable2.GetString(857909271)
                vki(1, 4, 1) = StringTable2.GetString(857909503)
                vki(1, 4, 2) = StringTable2.GetString(857909445)

            Case UCase(StringTable2.GetString(858745916))
                vki(1, 0, 0) = StringTable2.GetString(858745916)
                vki(1, 1, 1) = StringTable2.GetString(858740565)
                vki(1, 1, 2) = StringTable2.GetString(857909419)
                vki(1, 2, 1) = StringTable2.GetString(857910117)
                vki(1, 2, 2) = StringTable2.GetString(857910130)
                vki(1, 3, 1) = StringTable2.GetString(857910101)
                vki(1, 3, 2) = StringTable2.GetString(857910051)
                vki(1, 4, 1) = StringTable2.GetString(857910034)
                vki(1, 4, 2) = StringTable2.GetString(857910040)

            Case UCase(StringTable2.GetString(858745878))
                vki(1, 0, 0) = StringTable2.GetString(858745878)
                vki(1, 1, 1) = StringTable2.GetString(858706034)
                vki(1, 1, 2) = StringTable2.GetString(857910267)
                vki(1, 2, 1) = StringTable2.GetString(858740556)
                vki(1, 2, 2) = StringTable2.GetString(857910198)
                vki(1, 3, 1) = StringTable2.GetString(857909868)
                vki(1, 3, 2) = StringTable2.GetString(857909877)
                vki(1, 4, 1) = StringTable2.GetString(857909838)
                vki(1, 4, 2) = StringTable2.GetString(857909844)

            Case UCase(StringTable2.GetString(858746094))
                vki(1, 0, 0) = StringTable2.GetString(858746094)
                vki(1, 1, 1) = StringTable2.GetString(857909766)
                vki(1, 1, 2) = StringTable2.GetString(857909775)
                vki(1, 2, 1) = StringTable2.GetString(857909955)
                vki(1, 2, 2) = StringTable2.GetString(857909961)
                vki(1, 3, 1) = StringTable2.GetString(857909933)
                vki(1, 3, 2) = StringTable2.GetString(857909947)
                vki(1, 4, 1) = StringTable2.GetString(857909916)
                vki(1, 4, 2) = StringTable2.GetString(857910634)

            Case UCase(StringTable2.GetString(858746050))
                vki(1, 0, 0) = StringTable2.GetString(858746050)
                vki(1, 1, 1) = StringTable2.GetString(858334167)
                vki(1, 1, 2) = StringTable2.GetString(857910602)
                vki(1, 2, 1) = StringTable2.GetString(858740556)
                vki(1, 2, 2) = StringTable2.GetString(857910582)
                vki(1, 3, 1) = StringTable2.GetString(857910770)
                vki(1, 3, 2) = StringTable2.GetString(857910779)
                vki(1, 4, 1) = StringTable2.GetString(857910746)
                vki(1, 4, 2) = StringTable2.GetString(857910688)

            Case UCase(StringTable2.GetString(858746066))
                vki(1, 0, 0) = StringTable2.GetString(858746066)
                vki(1, 1, 1) = StringTable2.GetString(857910671)
                vki(1, 1, 2) = StringTable2.GetString(857910676)
                vki(1, 2, 1) = StringTable2.GetString(857910351)
                vki(1, 2, 2) = StringTable2.GetString(857910356)
                vki(1, 3, 1) = StringTable2.GetString(857910298)
                vki(1, 3, 2) = StringTable2.GetString(857910496)
                vki(1, 4, 1) = StringTable2.GetString(857910474)
                vki(1, 4, 2) = StringTable2.GetString(857910480)

            Case UCase(StringTable2.GetString(858746016))
                vki(1, 0, 0) = StringTable2.GetString(858746016)
                vki(1, 1, 1) = StringTable2.GetString(857910417)
                vki(1, 1, 2) = StringTable2.GetString(857910430)
                vki(1, 2, 1) = StringTable2.GetString(857911079)
                vki(1, 2, 2) = StringTable2.GetString(857911085)
                vki(1, 3, 1) = StringTable2.GetString(857911071)
                vki(1, 3, 2) = StringTable2.GetString(857911269)
                vki(1, 4, 1) = StringTable2.GetString(857911214)
                vki(1, 4, 2) = StringTable2.GetString(857911220)

            Case UCase(StringTable2.GetString(858746032))
                vki(1, 0, 0) = StringTable2.GetString(858746032)
                vki(1, 1, 1) = StringTable2.GetString(858709668)
                vki(1, 1, 2) = StringTable2.GetString(857910905)
                vki(1, 2, 1) = StringTable2.GetString(857910417)
                vki(1, 2, 2) = StringTable2.GetString(857910877)
                vki(1, 3, 1) = StringTable2.GetString(857910810)
                vki(1, 3, 2) = StringTable2.GetString(857911011)
                vki(1, 4, 1) = StringTable2.GetString(857910994)
                vki(1, 4, 2) = StringTable2.GetString(857911000)

            Case UCase(StringTable2.GetString(858745987))
                vki(1, 0, 0) = StringTable2.GetString(858745987)
                vki(1, 1, 1) = StringTable2.GetString(857886521)
                vki(1, 1, 2) = StringTable2.GetString(857910914)
                vki(1, 2, 1) = StringTable2.GetString(857907533)
                vki(1, 2, 2) = StringTable2.GetString(857907546)
                vki(1, 3, 1) = StringTable2.GetString(857907682)
                vki(1, 3, 2) = StringTable2.GetString(857907688)
                vki(1, 4, 1) = StringTable2.GetString(857907623)
                vki(1, 4, 2) = StringTable2.GetString(857907629)

            Case UCase(StringTable2.GetString(858746007))
                vki(1, 0, 0) = StringTable2.GetString(858746007)
                vki(1, 1, 1) = StringTable2.GetString(857886577)
                vki(1, 1, 2) = StringTable2.GetString(857907319)
                vki(1, 2, 1) = StringTable2.GetString(857907294)
                vki(1, 2, 2) = StringTable2.GetString(857907239)
                vki(1, 3, 1) = StringTable2.GetString(857907435)
                vki(1, 3, 2) = StringTable2.GetString(857907440)
                vki(1, 4, 1) = StringTable2.GetString(857907423)
                vki(1, 4, 2) = StringTable2.GetString(857907365)

            Case UCase(StringTable2.GetString(858746731))
                vki(1, 0, 0) = StringTable2.GetString(858746731)
                vki(1, 1, 1) = StringTable2.GetString(858706297)
                vki(1, 1, 2) = StringTable2.GetString(857907352)
                vki(1, 2, 1) = StringTable2.GetString(857886507)
                vki(1, 2, 2) = StringTable2.GetString(857908079)
                vki(1, 3, 1) = StringTable2.GetString(857910351)
                vki(1, 3, 2) = StringTable2.GetString(857908051)
                vki(1, 4, 1) = StringTable2.GetString(857908015)
                vki(1, 4, 2) = StringTable2.GetString(857908021)

            Case UCase(StringTable2.GetString(858746748))
                vki(1, 0, 0) = StringTable2.GetString(858746748)
                vki(1, 1, 1) = StringTable2.GetString(857886577)
                vki(1, 1, 2) = StringTable2.GetString(857907998)
                vki(1, 2, 1) = StringTable2.GetString(857908212)
                vki(1, 2, 2) = StringTable2.GetString(857908221)
                vki(1, 3, 1) = StringTable2.GetString(857908143)
                vki(1, 3, 2) = StringTable2.GetString(857908148)
                vki(1, 4, 1) = StringTable2.GetString(857908122)
                vki(1, 4, 2) = StringTable2.GetString(857907808)

            Case UCase(StringTable2.GetString(858746707))
                vki(1, 0, 0) = StringTable2.GetString(858746707)
                vki(1, 1, 1) = StringTable2.GetString(858740514)
                vki(1, 1, 2) = StringTable2.GetString(857907746)
                vki(1, 2, 1) = StringTable2.GetString(857907915)
                vki(1, 2, 2) = StringTable2.GetString(857907920)
                vki(1, 3, 1) = StringTable2.GetString(857907843)
                vki(1, 3, 2) = StringTable2.GetString(857907854)
                vki(1, 4, 1) = StringTable2.GetString(857908571)
                vki(1, 4, 2) = StringTable2.GetString(857908518)

            Case UCase(StringTable2.GetString(858746666))
                vki(1, 0, 0) = StringTable2.GetString(858746666)
                vki(1, 1, 1) = StringTable2.GetString(857886498)
                vki(1, 1, 2) = StringTable2.GetString(857908541)
                vki(1, 2, 1) = StringTable2.GetString(857908492)
                vki(1, 2, 2) = StringTable2.GetString(857908506)
                vki(1, 3, 1) = StringTable2.GetString(857908714)
                vki(1, 3, 2) = StringTable2.GetString(857908720)
                vki(1, 4, 1) = StringTable2.GetString(857908665)
                vki(1, 4, 2) = StringTable2.GetString(857908615)

            Case Else
                ' Reached when Tokens(3) matches no known suffix; the size threshold applies only
                ' when ProfileName is non-empty, otherwise z stays 0 and the checks below let the
                ' file pass.
                If ProfileName <> String.Empty Then
                    Try
                        Dim fui As New System.IO.FileInfo(FilePath),
                        efz As Long = fui.Length
                        ' z is the size in thousands of bytes, e.g. 250,000 bytes gives 250, and
                        ' it is compared with the numeric value of the threshold string.
                        z = efz / 1000

                        If z > Val(StringTable2.GetString(858746825)) Then
                            C = 0
                            d = StringTable2.GetString(857908637)
                            ResultText = String.Empty
                            ' The early return also resets the wait cursor; the marker stored in d
                            ' is never read because the function leaves here.
                            Cursor.Current = Cursors.Default : Return False
                        End If
                    Catch ex As Exception
                        ' A failing FileInfo, for example a missing file, only shows the error,
                        ' and z keeps its previous value of 0.
                        MessageBox.Show(ex.Message)
                    End Try
                End If
        End Select

        C = 0
        For h As Integer = 1 To ncl
            ' The path must end with the prefix string followed by the suffix, compared without
            ' regard to case; a three-character suffix is compared with the last four characters
            ' of FilePath, and the first matching row sets B.
            If StringTable2.GetString(858364798) & UCase(vki(h, 0, 0)) = UCase(Right(FilePath, Len(vki(h, 0, 0)) + 1)) Then
                C = 1 : B = h : Exit For
            End If
        Next

        If C = 1 Then
            For f = 1 To nrw
                ' A new reader is opened for each record, so every lookup counts lines from the
                ' start of the file and records need not be in ascending line order.
                Dim sr As New StreamReader(FilePath)
                ' For a line number of "3" this loop skips two lines and the ReadLine below reads
                ' the third; for "1" the loop does not run.
                For i = 1 To Val(vki(B, f, 1)) - 1
                    k = sr.ReadLine
                Next
                k = sr.ReadLine
                ' Only surrounding whitespace is ignored; the comparison is case-sensitive, and
                ' the first differing record rejects the file with message 516.
                If Trim(k) <> vki(B, f, 2) Then
                    C = 0 : ResultText = String.Empty
                    MsgBox(Messages(516)) : Return False
                End If
            Next
        End If

        If C = 0 And d = StringTable2.GetString(857908637) Then
            ResultText = String.Empty
            MsgBox(Messages(516)) : Return False
        ElseIf C = 0 And d <> StringTable2.GetString(857908637) Then
            ' No suffix row matched, so the file passes unless the Case Else branch found it above
            ' the threshold.
            If z > Val(StringTable2.GetString(858746825)) Then
                C = 0 : ResultText = String.Empty : MsgBox(Messages(516)) : Return False
            Else
                C = 1
                d = StringTable2.GetString(858354606)
                Return True
            End If
        Else
            ' Every one of the four expected lines matched.
            d = StringTable2.GetString(858354606) : Return True
        End If

    End Function

    ''' <summary>
    ''' Accepts e when it ends with a known suffix and VerifyFileFormat passes, then applies a
    ''' second size gate while HasError is set and ProfileName is non-empty. On a pass it sets
    ''' ValidationCode to 58, and it overwrites Tokens(3) and FilePath as side effects. Returns
    ''' False when no suffix matches.
    ''' </summary>
    Public Function MatchFileKind(ByRef e As String) As Boolean
        Dim ncl As Integer = 30, nrw As Integer = 4,
        k As Integer, vki(,,) As String, g As Integer

        ' Twenty rows are filled; the suffix in row 19 has no case in VerifyFileFormat, so a file
        ' with that suffix is judged by that function's Case Else branch.
        ReDim vki(ncl, nrw, 2)
        vki(1, 0, 0) = StringTable2.GetString(858746264)
        vki(2, 0, 0) = StringTable2.GetString(858745964)
        vki(3, 0, 0) = StringTable2.GetString(858745922)
        vki(4, 0, 0) = StringTable2.GetString(858745946)
        vki(5, 0, 0) = StringTable2.GetString(858745900)
        vki(6, 0, 0) = StringTable2.GetString(858745916)
        vki(7, 0, 0) = StringTable2.GetString(858745878)
        vki(8, 0, 0) = StringTable2.GetString(858746094)
        vki(9, 0, 0) = StringTable2.GetString(858746050)
        vki(10, 0, 0) = StringTable2.GetString(858746066)
        vki(11, 0, 0) = StringTable2.GetString(858746016)
        vki(12, 0, 0) = StringTable2.GetString(858746032)
        vki(13, 0, 0) = StringTable2.GetString(858745987)
        vki(14, 0, 0) = StringTable2.GetString(858746007)
        vki(15, 0, 0) = StringTable2.GetString(858746731)
        vki(16, 0, 0) = StringTable2.GetString(858746748)
        vki(17, 0, 0) = StringTable2.GetString(858746707)
        vki(18, 0, 0) = StringTable2.GetString(858746666)
        vki(19, 0, 0) = StringTable2.GetString(858746685)
        vki(20, 0, 0) = StringTable2.GetString(857909721)

        Dim sz As Integer
        k = 0
        For g = 1 To ncl
            ' Unlike VerifyFileFormat, only the bare suffix is compared, without the prefix, and
            ' without regard to case; the loop leaves at the first match, so row order decides
            ' when one suffix ends with another.
            If UCase(vki(g, 0, 0)) = UCase(Right(e, Len(vki(g, 0, 0)))) Then
                Tokens(3) = UCase(vki(g, 0, 0)) : FilePath = e
                ' ValidationCode is set to 58 only on a pass and is never reset here, so a pass
                ' from an earlier call still exempts later files from the size check further down.
                If VerifyFileFormat() = True Then k = 1 : ValidationCode = 58 : sz = g : Exit For Else k = 0 : sz = g : Exit For
            End If
        Next

        ' Releases file number 2 of the Visual Basic file I/O runtime before the second gate runs.
        FileClose(2)

        If HasError = True And ProfileName <> String.Empty Then

            ProbePath = StringTable2.GetString(858369551)
            ' ProbeLength is cleared before the call, so a value left from an earlier call cannot
            ' trigger the check below on its own.
            ProbeLength = 0
            GetProbeLength(ProbePath, ProbeLength)
            If ProbeLength > Val(StringTable2.GetString(858740514)) Then

                ' Repeats the format check with whatever Tokens(3) and FilePath currently hold,
                ' which are the values from the loop or, if no suffix matched, values left from an
                ' earlier call.
                If VerifyFileFormat() = False Then
                    k = 0 : ResultText = String.Empty : MsgBox(Messages(516)) : Return False
                End If
            End If

            Dim fui As New System.IO.FileInfo(FilePath),
            efz As Long = fui.Length,
            eaa As Double = efz / 1000

            ' Sizes are in thousands of bytes, as in VerifyFileFormat; a file above the threshold
            ' is rejected unless a format check has already set ValidationCode to 58.
            If eaa > Val(StringTable2.GetString(858746825)) And ValidationCode <> 58 Then
                k = 0 : ResultText = String.Empty : MsgBox(Messages(516)) : Return False
            End If
        End If

        ' k stays 0 when no suffix matched, so the result is False unless a matched file passed
        ' VerifyFileFormat.
        Select Case k
            Case 0
                Return False

            Case 1
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Runs three gates in a fixed order, each guarded by flags that earlier gates may change: key
    ''' verification, the licence flag, then file checking through MatchFileKind. Any exception is
    ''' shown in a message box and swallowed.
    ''' </summary>
    Public Sub VerifyInstallation()
        Try
            ' This gate runs only in the verified state; if the file under the common application
            ' data folder does not exist, no flags change.
            If HasError = False And IsVerified = True Then
                Dim erx As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265840), j As String

                If File.Exists(erx) = True Then

                    ' The expected value d is extracted from KeyParts(0), and the value to compare
                    ' is computed from the stored key that ChecksumReader reads.
                    Dim u As New CacheFile(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265840)), d As String = TextHelper.Extract(KeyParts(0), StringTable2.GetString(858265648))
                    StoredKey = ChecksumReader.ReadValue(StringTable2.GetString(858261368)) : ComputedKey = ChecksumReader.ComputeKey(StoredKey)

                    If ComputedKey = d Then
                        ' A match keeps the verified state and clears PendingCheck, which skips
                        ' the licence gate below.
                        IsVerified = True : PendingCheck = False : HasError = False
                    Else
                        MsgBox(StringTable2.GetString(857908331), MsgBoxStyle.Critical, StringTable2.GetString(858396743))

                        ' The same path as erx is rebuilt and checked again before deletion, so a
                        ' file removed in the meantime does not cause a failed delete.
                        j = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265840)
                        If File.Exists(j) = True Then RemoveFile(j)
                        ' Application.Exit returns to the caller, so this method keeps running;
                        ' because HasError is now True, the third gate still calls MatchFileKind.
                        HasError = True : Application.Exit()
                    End If
                End If
            End If

            If HasError = False And PendingCheck = True Then
                If IsLicensed = False Then
                    MsgBox(StringTable2.GetString(857908260), MsgBoxStyle.Critical, StringTable2.GetString(858396743))
                    ' The file removed here is a different path under the common application data
                    ' folder from the one checked in the first gate.
                    Dim T As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265601)
                    If File.Exists(T) = True Then RemoveFile(T)
                    HasError = True
                    Application.Exit()
                End If
            End If

            If HasError = True Then
                ' HasError is set again after RejectFile, so the unregistered state holds even if
                ' RejectFile changed it.
                If MatchFileKind(FilePath) = False Then RejectFile() : HasError = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rejects a file larger than 93,500,000 bytes and shows the limit as 93.5 with the unit label;
    ''' the file's length is read through FileInfo.
    ''' </summary>
    Public Function CheckFileSize(ByRef e As String) As Boolean
        Dim u As New System.IO.FileInfo(e), len As Long = u.Length, cnsz As String
        ' UnitIndex values 1 to 4 pick a label, and any other value, including 0, uses the same
        ' label as 1.
        Select Case UnitIndex
            Case 1
                cnsz = StringTable2.GetString(857908463)
            Case 2
                cnsz = StringTable2.GetString(857908424)
            Case 3
                cnsz = StringTable2.GetString(857908396)
            Case 4
                cnsz = StringTable2.GetString(857908365)
            Case Else
                cnsz = StringTable2.GetString(857908463)
        End Select

        If len > 93500000 Then
            ' Str formats with a period as the decimal separator and adds a leading space for
            ' positive numbers, so the message contains " 93.5" whatever the culture.
            MsgBox(cnsz & StringTable2.GetString(858774609) & Str(93.5) & StringTable2.GetString(857909105) & Messages(674)) : Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Applies a limit that depends on HasError, and returns True only when the file is within the
    ''' limit that applies.
    ''' </summary>
    Public Function CheckSizeLimit(ByRef e As String) As Boolean
        Dim eja As Long = 30000000, ivu As Long = 1000000,
        cnsz As String

        Dim u As New System.IO.FileInfo(e), len As Long = u.Length
        Select Case UnitIndex
            Case 1 : cnsz = StringTable2.GetString(857908463)
            Case 2 : cnsz = StringTable2.GetString(857908424)
            Case 3 : cnsz = StringTable2.GetString(857908396)
            Case 4 : cnsz = StringTable2.GetString(857908365)
            Case Else : cnsz = StringTable2.GetString(857908463)
        End Select

        ' The HasError test comes first, so in the unregistered state any file over 1000 bytes is
        ' rejected before the 30,000,000-byte limit is checked; the message shows ivu / 1000000,
        ' which is 1.
        If HasError = True And len > 1000 Then
            MsgBox(StringTable2.GetString(857909056) & cnsz & StringTable2.GetString(858774609) & Str(ivu / 1000000) & StringTable2.GetString(857909105) &
            Messages(674)) : Return False
        ElseIf len > eja Then
            ' The registered limit is eja bytes, shown as eja / 1000000, which is 30.
            MsgBox(cnsz & StringTable2.GetString(858774609) & Str(eja / 1000000) & StringTable2.GetString(857909105) & Messages(674))
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Performs the same 93,500,000 check as CheckFileSize on a length the caller passes in,
    ''' without touching any file; e is passed ByRef but never changed.
    ''' </summary>
    Public Function CheckLengthLimit(ByRef e As Long) As Boolean
        Dim cnsz As String

        Select Case UnitIndex
            Case 1
                cnsz = StringTable2.GetString(857908463)
            Case 2
                cnsz = StringTable2.GetString(857908424)
            Case 3
                cnsz = StringTable2.GetString(857908396)
            Case 4
                cnsz = StringTable2.GetString(857908365)
            Case Else
                cnsz = StringTable2.GetString(857908463)
        End Select

        ' A length of exactly 93,500,000 passes, because only larger values are rejected.
        If e > 93500000 Then
            MsgBox(cnsz & StringTable2.GetString(858774609) & Str(93.5) & StringTable2.GetString(857909105) & Messages(674)) : Return False
        Else
            Return True
        End If
    End Function

End Module
