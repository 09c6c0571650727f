' Tests of the shared module AppState: the file, table and number rules the jobs rest on.
' StringTable2 hands back each id as text here, so where a member splits on one of its hidden
' strings the input below uses that text (for example the characters of "857883449").
Public Class AppStateTests

    Private Shared Function TempFile(ByVal bytes As Byte()) As String
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllBytes(path, bytes)
        Return path
    End Function

    ' --- encoding ---

    <Fact>
    Public Sub ConvertFileToUtf8_GivesAFileWithAByteOrderMark()
        ' The import path: a file without a byte-order mark is ANSI (Windows-1252 here) and is rewritten as UTF-8
        ' with its accented letters, where Mono's Encoding.Default (UTF-8) made them U+FFFD.
        Dim path As String = TempFile(Text.Encoding.GetEncoding(1252).GetBytes("citt" & ChrW(224) & vbCrLf & "Forl" & ChrW(236)))
        Assert.False(AppState.HasUnicodeBom(path))
        Assert.True(AppState.ConvertFileToUtf8(path))
        Assert.True(AppState.HasUnicodeBom(path))
        Assert.Equal("citt" & ChrW(224) & vbCrLf & "Forl" & ChrW(236), File.ReadAllText(path))
        ' UTF-16 in either byte order and UTF-32 big-endian files carry their own marks and count as Unicode too.
        For Each marked In {Text.Encoding.Unicode, Text.Encoding.BigEndianUnicode, New Text.UTF32Encoding(True, True)}
            Assert.True(AppState.HasUnicodeBom(TempFile(marked.GetPreamble().Concat(marked.GetBytes("sole")).ToArray())))
        Next
    End Sub

    ' --- tables from and to files ---

    <Fact>
    Public Sub ReadDelimitedTable_HeaderNamesTheColumnsAndEachLineIsARow()
        ' Data lines are split on the separator followed by the hidden pattern 857909039.
        Dim path As String = TempFile(Text.Encoding.UTF8.GetBytes("word,count" & vbCrLf & "sun,85790903912" & vbCrLf))
        Dim table As DataTable = AppState.ReadDelimitedTable(path, ",")
        Assert.Equal("word", table.Columns(0).ColumnName)
        Assert.Equal("count", table.Columns(1).ColumnName)
        Assert.Equal(1, table.Rows.Count)
        Assert.Equal("sun", table.Rows(0)(0))
        Assert.Equal("12", table.Rows(0)(1))
    End Sub

    <Fact>
    Public Sub CreateDataTableFromValues_GivesOneRowOfTheValues()
        Dim table As DataTable = AppState.CreateDataTableFromValues(New Object() {"sun", 12})
        Assert.Equal(2, table.Columns.Count)
        Assert.Equal(New Object() {"sun", 12}, table.Rows(0).ItemArray)
    End Sub

    ' --- numbers ---

    <Fact>
    Public Sub ApplyTheme_DarkThemeGreysTheWindowAndKeepsInputBoxesWhite()
        Dim savedDark As Boolean = AppState.DarkModeEnabled, savedTheme As Short = AppState.ThemeIndex
        Using window As New Form
            Dim panel As New Panel, box As New TextBox, caption As New Label
            panel.Controls.Add(box) : panel.Controls.Add(caption) : window.Controls.Add(panel)
            Try
                AppState.DarkModeEnabled = False : AppState.ThemeIndex = 2
                AppState.ApplyTheme(window)
                Assert.Equal(Form.DefaultBackColor, window.BackColor)
                AppState.DarkModeEnabled = True
                AppState.ApplyTheme(window)
                Assert.Equal(Color.FromArgb(105, 105, 105).ToArgb(), caption.BackColor.ToArgb())
                Assert.Equal(Color.White, caption.ForeColor)
                Assert.Equal(Color.White, box.BackColor) : Assert.Equal(Color.Black, box.ForeColor)
                ' The alternate colours: under theme 2 the window keeps its text colour, plain children turn white.
                Dim field As New TextBox : window.Controls.Add(field)
                AppState.ApplyAlternateColors(window, Color.Navy, Color.Yellow)
                Assert.Equal(Color.Yellow, window.ForeColor)
                Assert.Equal(Color.White, caption.ForeColor) : Assert.Equal(Color.Navy, caption.BackColor)
                Assert.Equal(Color.Black, box.ForeColor)
                ' A text box directly on the window gets white ground and black text.
                Assert.Equal(Color.White, field.BackColor) : Assert.Equal(Color.Black, field.ForeColor)
            Finally
                AppState.DarkModeEnabled = savedDark : AppState.ThemeIndex = savedTheme
            End Try
        End Using
    End Sub

    ' --- size limits ---

    <Fact>
    Public Sub CheckLengthLimitAndCheckFileSize_RefuseACorpusOver93Point5MillionCharacters()
        ' FormBuilder.4 stops the build when this gives False.
        Assert.True(AppState.CheckLengthLimit(93500000L))
        CloseNextMessage()
        Assert.False(AppState.CheckLengthLimit(93500001L))
        ' MainForm8.7 opens a file through CheckFileSize, the same limit on its length on disk.
        Dim path As String = IO.Path.GetTempFileName()
        Try
            Using stream As New IO.FileStream(path, IO.FileMode.Open) : stream.SetLength(93500000L) : End Using
            ' No message is due, so the closer goes with the call rather than waiting for a later test's.
            Using closer As Windows.Forms.Timer = CloseNextMessage()
                Assert.True(AppState.CheckFileSize(path))
            End Using
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>Closes the message box the next call shows, once it is open.</summary>
    Private Shared Function CloseNextMessage() As Windows.Forms.Timer
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       f.Close()
                                   Next
                                   If Application.OpenForms.Count = 0 Then timer.Stop()
                               End Sub
        timer.Start()
        Return timer
    End Function

    ' --- language and data layer ---

    <Fact>
    Public Sub LoadMessages_TakesTheTextsOfTheChosenLanguage()
        Dim saved As Short = AppState.UnitIndex
        Try
            AppState.UnitIndex = 3
            AppState.LoadMessages()
            Assert.Equal("fra516", AppState.Messages(516))
            AppState.UnitIndex = 9
            AppState.LoadMessages()
            Assert.Equal("eng516", AppState.Messages(516))
        Finally
            AppState.UnitIndex = saved
        End Try
    End Sub

End Class
