' Holds shared startup and display state plus helpers that build SQL text from StringTable2
' fragments, reshape DataTables, check and convert file encodings, run an external process and
' verify the startup configuration. CheckLicenseOnStartup reads cache files under the common
' application data folder and sets the shared flags _configLoaded, HasError, PendingCheck,
' IsVerified, _needsRecheck and _setupCompleted. It also fills KeyParts, RawKey and ComputedKey,
' and may show SetupForm or call Application.Exit. CheckTrialRegistry and LoadSelectedMode read
' values under the same registry key and drive Form1's visibility and radio buttons, so Form1 must
' exist when they run.
Option Explicit On
Imports System.IO
Imports Microsoft.Win32

Partial Module AppState
    ''' <summary>
    ''' Set to 0 by both key-checking branches of CheckLicenseOnStartup before they read a check
    ''' file.
    ''' </summary>
    Public ReadMode As Int16
    ''' <summary>
    ''' Chooses which of two table names ResolveSelectedMode checks; False and True each select a
    ''' different name.
    ''' </summary>
    Public _isLocked As Boolean
    ''' <summary>
    ''' Filled by ChecksumReader.ReadChecksum in CheckLicenseOnStartup; the pending branch compares
    ''' it directly with the trimmed name, while the verified branch first passes it through
    ''' ChecksumReader.ComputeKey.
    ''' </summary>
    Public RawKey As String
    ''' <summary>
    ''' Becomes True only after SetupForm has been shown because neither check file existed.
    ''' </summary>
    Public _setupCompleted As Boolean
    ''' <summary>
    ''' True only when the first cache file gives a non-empty name and a count above zero.
    ''' </summary>
    Public _configLoaded As Boolean
    Public _needsRecheck As Boolean
    ''' <summary>
    ''' Every branch of LoadSelectedMode sets this to True.
    ''' </summary>
    Public DarkModeEnabled As Boolean
    ''' <summary>
    ''' 0, 1 or 2 from LoadSelectedMode; any unmatched registry value gives 1.
    ''' </summary>
    Public ThemeIndex As Int16

#Region "Metodi"
    ''' <summary>
    ''' Keeps a database table and as1 in step: the table named addestr is dropped and rebuilt, two
    ''' fixed columns go into as1, then each index from 1 to arr1 gets a SQL column and a DataColumn
    ''' with the same name.
    ''' </summary>
    Public Sub AddNumberedColumns(ByVal as1 As System.Data.DataTable, ByRef arr1 As Integer, ByRef addestr As String) 'inserisce nuove colonne nella tabella di dati
        ' DropTable, the first RunSql and the two fixed Columns.Add calls are outside the Try, so
        ' their errors reach the caller; Columns.Add throws DuplicateNameException if as1 already
        ' has a column of that name.
        DropTable(addestr)
        ' ProbePath is a shared buffer for SQL text, overwritten before every RunSql call.
        ProbePath = StringTable2.GetString(857906305) & addestr & StringTable2.GetString(857906330)
        RunSql(ProbePath)
        as1.Columns.Add(StringTable2.GetString(858394088))
        as1.Columns.Add(StringTable2.GetString(858394103))
        Dim nome As String, colonna As DataColumn

        Try
            Dim inizio As Integer = 1
            Dim fine As Integer = arr1
            ' For arr1 = 3 the loop runs for indices 1, 2 and 3, giving the prefix followed by 1,
            ' 2 and 3; arr1 below 1 runs no iteration and leaves only the two fixed columns.
            For indice As Integer = inizio To fine
                nome = StringTable2.GetString(858394056) & indice
                ' The statement for each index runs before the matching DataColumn is added, so if
                ' RunSql fails that column is absent from both sides.
                ProbePath = StringTable2.GetString(858780137) & addestr & StringTable2.GetString(857907017) & nome & StringTable2.GetString(858394500)
                RunSql(ProbePath)

                colonna = New System.Data.DataColumn
                colonna.ColumnName = nome
                as1.Columns.Add(colonna)
            Next
        Catch expe As Exception
            ' The first error ends the loop; columns created for earlier indices stay in both the
            ' database and as1.
            MessageBox.Show(expe.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On return flagvoc is 1 only when the selected table exists and ContainsValue returns True
    ''' for the search text; an existing table without it is dropped and leaves 0, as does a missing
    ''' table.
    ''' </summary>
    Public Sub ResolveSelectedMode(ByRef flagvoc As Short)
        If _isLocked = False Then
            flagvoc = 0
            Dim nome As String = StringTable2.GetString(858492177)
            Dim flag As Boolean = TableExists(nome)
            If flag = True Then
                flagvoc = 1
            End If
            If flagvoc = 1 Then
                Dim cerca As String
                Dim frase As String

                cerca = StringTable2.GetString(858392344)
                frase = StringTable2.GetString(858492177)

                Dim letto As String = String.Empty
                ' letto gets the search text only when ContainsValue is True, so the comparison
                ' below is the same as testing that result.
                flag = ContainsValue(frase, cerca)
                If flag = True Then
                    letto = StringTable2.GetString(858392344)
                End If
                If letto = StringTable2.GetString(858392344) Then
                    Exit Sub
                End If
                nome = StringTable2.GetString(858492177)
                ' Reached only when the table exists but ContainsValue was False.
                DropTable(nome)
                flagvoc = 0
            End If
            Exit Sub
        Else
            ' Same steps as the branch above, using the other table name selected by _isLocked.
            flagvoc = 0
            Dim nome As String = StringTable2.GetString(858380373)
            Dim flag As Boolean = TableExists(nome)
            If flag = True Then
                flagvoc = 1
            End If
            If flagvoc = 1 Then
                Dim cerca As String
                Dim frase As String

                cerca = StringTable2.GetString(858392344)
                frase = StringTable2.GetString(858380373)

                Dim letto As String = String.Empty
                flag = ContainsValue(frase, cerca)
                If flag = True Then
                    letto = StringTable2.GetString(858392344)
                End If
                If letto = StringTable2.GetString(858392344) Then
                    Exit Sub
                End If
                nome = StringTable2.GetString(858380373)
                DropTable(nome)
                flagvoc = 0
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Converts values row by row into a temporary column of newtype, removes the original and
    ''' gives the temporary column its name. Returns False if nostr is absent or a schema step
    ''' throws, and True if the type already matches or the swap completes.
    ''' </summary>
    Public Function ChangeColumnType(ByVal dts As System.Data.DataTable, ByVal nostr As String, ByVal newtype As System.Type) As Boolean
        If dts.Columns.Contains(nostr) = False Then
            Return False
        End If
        Dim col As DataColumn
        col = dts.Columns(nostr) ' individua la colonna da modificare
        If col.DataType = newtype Then
            Return True
        End If
        Dim temp As DataColumn

        Try
            temp = New DataColumn(StringTable2.GetString(857907035), newtype) 'nome temporaneo
            dts.Columns.Add(temp)
            ' Each row converts on its own: going to Integer, "5" becomes 5, while "x" or DBNull
            ' is rejected by Convert.ChangeType, skipped, and leaves DBNull in the new column.
            For Each j As DataRow In dts.Rows
                Try
                    j(StringTable2.GetString(857907035)) = Convert.ChangeType(j(nostr), newtype)
                Catch
                End Try
            Next
            dts.Columns.Remove(nostr)
            ' The renamed column was added last, so it now sits at the end of dts.Columns rather
            ' than at its old ordinal.
            temp.ColumnName = nostr
        Catch expe As Exception
            Return False
        End Try
        Return True
    End Function

    Public Function HasUnicodeBom(ByVal path As String) As Boolean
        'ritorna il valore TRUE se il file è un file UNICODE
        Dim enc As System.Text.Encoding = Nothing
        ' Opening throws if the file is missing; that exception is not caught here.
        Dim Read1 As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
        If Read1.CanSeek = True Then

            ' bom(3) has four elements, indices 0 to 3; bytes a shorter file does not fill stay 0,
            ' so an empty file matches none of the marks.
            Dim bom(3) As Byte
            Read1.Read(bom, 0, 4)
            ' Tests the byte order marks for UTF-8 (EF BB BF), UTF-16 little-endian (FF FE),
            ' UTF-16 big-endian (FE FF) and UTF-32 big-endian (00 00 FE FF); a UTF-32
            ' little-endian mark also starts FF FE, so the second test catches it.
            Dim flag As Boolean = (bom(0) = &HEF AndAlso bom(1) = &HBB AndAlso bom(2) = &HBF) OrElse
                (bom(0) = &HFF AndAlso bom(1) = &HFE) OrElse
                (bom(0) = &HFE AndAlso bom(1) = &HFF) OrElse
                (bom(0) = 0 AndAlso bom(1) = 0 AndAlso bom(2) = &HFE AndAlso bom(3) = &HFF)

            If flag = True Then
                Read1.Close()
                Read1.Dispose()
                Return True
            Else
                Read1.Close()
                Read1.Dispose()
                Return False
            End If

        Else
            Read1.Close()
            Read1.Dispose()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only the first two lines are examined, read as UTF-8 and joined without their line breaks.
    ''' </summary>
    Public Function IsAsciiFile(ByVal ff As String) As Boolean
        Dim USO As String = Nothing
        Dim READ As New StreamReader(ff, System.Text.Encoding.UTF8)
        Dim r As Integer
        Dim w As Integer
        USO = READ.ReadLine()
        ' On an empty file ReadLine returns Nothing and & turns both into an empty string, so both
        ' counts are 0 and the result is True.
        USO = USO & READ.ReadLine()
        READ.Close()
        ' ASCII counts one byte per character while UTF-8 needs two to four above code 127, so
        ' "cafe" gives 4 and 4 but "café" gives 4 and 5; invalid UTF-8 bytes decode to U+FFFD and
        ' likewise make the counts differ.
        r = System.Text.Encoding.ASCII.GetByteCount(USO)
        w = System.Text.Encoding.UTF8.GetByteCount(USO)
        If r = w Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rewrites the file in place as UTF-8: a copy is made beside it, read with the current
    ''' culture's ANSI code page, the original is deleted and the text written back under its name;
    ''' Encoding.UTF8 makes WriteAllText emit a BOM.
    ''' </summary>
    Public Function ConvertFileToUtf8(ByVal writepath As String) As Boolean
        Dim buffer2 As String
        '
        Dim readpath As String = writepath
        Dim copypath As String = writepath & StringTable2.GetString(857906987)
        Try
            buffer2 = copypath
            ' Any copy left by an earlier call is removed first, since File.Copy without overwrite
            ' throws when the target exists.
            DeleteFile(copypath)
            If File.Exists(readpath) = True Then
                File.Copy(readpath, copypath)
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Else
                MsgBox(StringTable2.GetString(858282696), MsgBoxStyle.OkOnly)
                Return False
            End If
            Dim read As String = File.ReadAllText(copypath, System.Text.Encoding.GetEncoding(System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage))
            buffer2 = readpath
            ' From here the original is gone; if the write throws, False is returned and the
            ' content survives only in the copy, which this function never deletes.
            DeleteFile(buffer2)
            File.WriteAllText(writepath, read, System.Text.Encoding.UTF8)
            Return True
            '
        Catch expe As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Starts PathPro hidden with the given arguments, waits for it to end and returns all it wrote
    ''' to standard output; standard error is not captured.
    ''' </summary>
    Public Function RunProcess(ByVal PathPro As String, ByVal action As String, ByVal PathWork As String) As String
        Cursor.Current = Cursors.WaitCursor

        ' lancia un processo esterno
        Dim proc1 As New Process()
        proc1.StartInfo.FileName = PathPro ' percorso dell'applicazione
        ' An empty PathWork leaves WorkingDirectory unset.
        If PathWork <> String.Empty Then
            proc1.StartInfo.WorkingDirectory = PathWork
            ' directory di lavoro
        End If
        proc1.StartInfo.Arguments = action
        ' parametri dell'applicazione
        proc1.StartInfo.UseShellExecute = False
        ' Redirection requires UseShellExecute to be False, as set just above.
        proc1.StartInfo.RedirectStandardOutput = True
        proc1.StartInfo.CreateNoWindow = True
        proc1.Start()
        ' The output is read before waiting, so a full output pipe cannot stall the process.
        Dim output As String = proc1.StandardOutput.ReadToEnd()
        proc1.WaitForExit()
        Cursor.Current = Cursors.Default
        Return output
    End Function

    ''' <summary>
    ''' Wraps tab in two StringTable2 fragments and runs the statement with ExecuteNonQuery on a new
    ''' connection built from the StringTable2 connection string.
    ''' </summary>
    Public Sub ExecuteSqlStatement(ByRef tab As String)
        Dim cn1 As New SqlClient.SqlConnection(StringTable2.GetString(857896095))
        Dim mycom As New SqlClient.SqlCommand(String.Empty, cn1) 'oggetto command
        Dim myconn As SqlClient.SqlConnection = Nothing
        Dim mycomm As SqlClient.SqlCommand
        Dim expsqlor As SqlClient.SqlException
        Try ' apre una connessione e crea un command
            myconn = New SqlClient.SqlConnection(StringTable2.GetString(857896095))
            mycomm = New SqlClient.SqlCommand(String.Empty, myconn)
            mycomm.CommandText = StringTable2.GetString(857906998) & tab & StringTable2.GetString(858416017)
            mycom.CommandText = mycomm.CommandText
            myconn.Open()
            mycomm.ExecuteNonQuery() ' esegue le istruzioni SQL
            ' elimina e chiude
            mycomm.Dispose()
            myconn.Close()
        Catch expsqlor
            MessageBox.Show(expsqlor.Message)
            mycom.Dispose()
            cn1.Close()
            Exit Sub
        Finally
            If Not myconn Is Nothing Then
                myconn.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True once RunSql completes; a SqlException is shown and gives False, and other
    ''' exception types propagate.
    ''' </summary>
    Public Function ExecuteRegistrationScript(ByRef nome As String) As Boolean
        Try
            ProbePath = StringTable2.GetString(857906952) & nome & StringTable2.GetString(857906973)
            RunSql(ProbePath)
            Return True
        Catch expsqlor As SqlClient.SqlException
            MessageBox.Show(expsqlor.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ExecuteRegistrationScript, with a different statement around nome.
    ''' </summary>
    Public Function ExecuteActivationScript(ByRef nome As String) As Boolean
        Try
            ProbePath = StringTable2.GetString(857907186) & nome & StringTable2.GetString(857907152)
            RunSql(ProbePath)
            Return True
        Catch expsqlor As SqlClient.SqlException
            MessageBox.Show(expsqlor.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' If the first cache file has a name and positive count, the flags are cleared, both check
    ''' files deleted and the method returns. Otherwise the two check files decide: with neither,
    ''' SetupForm is shown. The verified file is checked against a key computed from RawKey, and the
    ''' pending file against RawKey itself. On a mismatch the file is deleted and Application.Exit
    ''' called; nomenv receives the first stored key part.
    ''' </summary>
    Public Sub CheckLicenseOnStartup(ByRef nomenv As String)
        Dim path1 As String
        Dim nome1 As String
        Dim np As Integer
        Dim xml2 As CacheFile
        Dim eb4 As String
        Dim eb5 As String
        Dim flag As Boolean
        Try
            path1 = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858354474)
            flag = File.Exists(path1)
            If flag = True Then
                xml2 = New CacheFile(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858354474))
                nome1 = xml2.ReadValue(StringTable2.GetString(858347336), StringTable2.GetString(858354441), String.Empty)
                ' CInt on an empty or non-numeric value throws; the catch shows the message and
                ' control continues into the second phase.
                np = CInt(xml2.ReadValue(StringTable2.GetString(858347336), StringTable2.GetString(858354459), String.Empty))
                ' And evaluates both sides; the file counts only with a non-empty name and np of
                ' at least 1.
                flag = nome1 <> String.Empty And np > 0
                If flag = True Then
                    '
                    _configLoaded = True
                    HasError = False
                    PendingCheck = False
                    IsVerified = False
                    _needsRecheck = False
                    eb4 = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265601)
                    eb5 = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265840)
                    flag = File.Exists(eb4)
                    If flag = True Then
                        DeleteFile(eb4)
                    End If
                    flag = File.Exists(eb5)
                    If flag = True Then
                        DeleteFile(eb5)
                    End If
                    Exit Sub
                End If
            End If
        Catch expe As Exception
            MessageBox.Show(expe.Message)
        Finally
        End Try
        Try
            eb4 = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265601)
            eb5 = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265840)
            ' PendingCheck and IsVerified mirror whether the two check files exist at this moment.
            flag = File.Exists(eb4)
            If flag = False Then
                PendingCheck = False
            Else
                PendingCheck = True
            End If
            flag = File.Exists(eb5)
            If flag = False Then
                IsVerified = False
            Else
                IsVerified = True
            End If
            If PendingCheck = False And IsVerified = False Then
                ' The flags are not read again after SetupForm closes, so with both still False
                ' the rest of this call does nothing further.
                Dim f8 As New SetupForm
                f8.ShowDialog()
                HasError = True
                _setupCompleted = True
            End If

            ' When both files exist this branch wins, since it ends with Exit Sub before the
            ' pending branch.
            If IsVerified = True Then
                ReadMode = 0
                Dim xml4 As CacheFile
                xml4 = New CacheFile(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265840))
                ' KeyParts holds four elements (declared in AppState.2.vb).
                KeyParts(0) = xml4.ReadValue(StringTable2.GetString(858499814), StringTable2.GetString(858265709), String.Empty)
                KeyParts(1) = xml4.ReadValue(StringTable2.GetString(858265723), StringTable2.GetString(858265664), String.Empty)
                KeyParts(2) = xml4.ReadValue(StringTable2.GetString(858265678), StringTable2.GetString(858265687), String.Empty)
                KeyParts(3) = xml4.ReadValue(StringTable2.GetString(858265693), StringTable2.GetString(858265642), String.Empty)
                nomenv = KeyParts(0)
                Dim nome As String = TextHelper.CleanText(nomenv, StringTable2.GetString(858265648))
                ' Left returns the whole string when it is shorter, so only the first 20
                ' characters of a longer cleaned name take part in the comparison.
                nome = Left(nome, 20)
                RawKey = ChecksumReader.ReadChecksum(StringTable2.GetString(858261368))
                ComputedKey = ChecksumReader.ComputeKey(RawKey)
                If ComputedKey = nome Then

                    IsVerified = True
                    HasError = False
                Else
                    MsgBox(StringTable2.GetString(857907072), MsgBoxStyle.OkOnly)
                    path1 = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265840)
                    If File.Exists(path1) = True Then
                        Dim buffer As String = path1
                        DeleteFile(buffer)
                    End If
                    IsVerified = False
                    HasError = True
                    ' Application.Exit asks the message loops to close and returns, so the Exit
                    ' Sub below still ends this method.
                    Application.Exit()
                End If
                Exit Sub
            End If
            If PendingCheck = True Then
                ReadMode = 0
                Dim xml4 As CacheFile
                xml4 = New CacheFile(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265601))
                KeyParts(0) = xml4.ReadValue(StringTable2.GetString(858499814), StringTable2.GetString(858265709), String.Empty)
                KeyParts(1) = xml4.ReadValue(StringTable2.GetString(858265723), StringTable2.GetString(858265664), String.Empty)
                KeyParts(2) = xml4.ReadValue(StringTable2.GetString(858265678), StringTable2.GetString(858265687), String.Empty)
                KeyParts(3) = xml4.ReadValue(StringTable2.GetString(858265693), StringTable2.GetString(858265642), String.Empty)
                nomenv = KeyParts(0)
                Dim nome As String = TextHelper.CleanText(nomenv, StringTable2.GetString(858265648))
                nome = Left(nome, 20)
                RawKey = ChecksumReader.ReadChecksum(StringTable2.GetString(858261368))
                ' Unlike the verified branch, RawKey is compared here without passing through
                ' ComputeKey.
                If RawKey = nome Then
                    PendingCheck = True
                    HasError = False
                Else
                    MsgBox(StringTable2.GetString(857907072), MsgBoxStyle.OkOnly)
                    path1 = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265601)
                    If File.Exists(path1) = True Then
                        Dim buffer As String = path1
                        DeleteFile(buffer)
                    End If
                    PendingCheck = False
                    HasError = True
                    Application.Exit()

                End If
                Exit Sub
            End If
        Catch expe As Exception
            MessageBox.Show(expe.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A stored value below 1 hides Form1 and shows LanguageForm; a missing value or non-numeric
    ''' text gives Val 0 and so takes this path. If UnitIndex is still below 1 afterwards, End stops
    ''' the program at once; otherwise the choice is written back. A stored value of 1 or more goes
    ''' straight into UnitIndex.
    ''' </summary>
    Public Sub CheckTrialRegistry()
        Dim value As String
        value = CStr(My.Computer.Registry.GetValue(StringTable2.GetString(858265822), StringTable2.GetString(858351736), Nothing))
        Dim flag As Boolean
        flag = Val(value) < 1

        If flag = True Then
            FormHost.Forms.Form1.Hide()
            Dim f12 As New LanguageForm
            f12.ShowDialog()
            FormHost.Forms.Form1.Hide()
            flag = UnitIndex < 1
            If flag = True Then
                End
            Else
                ' Str puts a leading space before positive numbers, so 3 is stored as " 3"; Val
                ' skips that space when reading it back.
                My.Computer.Registry.SetValue(StringTable2.GetString(858265822), StringTable2.GetString(858351736), Str(UnitIndex), RegistryValueKind.String)
            End If
        Else
            ' CShort throws OverflowException for values beyond 32767.
            UnitIndex = CShort(Val(value))
        End If
    End Sub

    ''' <summary>
    ''' Matches the stored registry text against three known values to set ThemeIndex, PanelColor
    ''' and the matching Form1 radio button; any other value, including a missing one, gets the same
    ''' settings as the second match.
    ''' </summary>
    Public Sub LoadSelectedMode()
        Dim valore As String
        valore = CStr(My.Computer.Registry.GetValue(StringTable2.GetString(858265822), StringTable2.GetString(858370372), Nothing))
        Dim flag As Boolean
        flag = valore = StringTable2.GetString(858467307)
        If flag = True Then
            DarkModeEnabled = True
            ThemeIndex = 0
            PanelColor = Color.Silver
            FormHost.Forms.Form1.GetRadioButton34.Checked = True

        Else
            flag = valore = StringTable2.GetString(858370384)
            If flag = True Then
                DarkModeEnabled = True
                ThemeIndex = 1
                PanelColor = Color.FromArgb(135, 206, 250)
                FormHost.Forms.Form1.GetRadioButton33.Checked = True
            Else
                flag = valore = StringTable2.GetString(858370399)
                If flag = True Then
                    ThemeIndex = 2
                    PanelColor = Color.FromArgb(80, 80, 80)
                    FormHost.Forms.Form1.GetRadioButton32.Checked = True
                    DarkModeEnabled = True
                Else
                    DarkModeEnabled = True
                    ThemeIndex = 1
                    PanelColor = Color.FromArgb(135, 206, 250)
                    FormHost.Forms.Form1.GetRadioButton33.Checked = True

                End If
            End If
        End If
    End Sub

#End Region
End Module
