Namespace GalleFen.Tests

    ''' <summary>
    ''' The corpus builder with its variable manager, the word window (MainForm7), the chart window
    ''' (MainForm9) and the bubble chart (Form3Dbubble), driven through their own handlers.
    ''' </summary>
    Public Class Forms7Tests

        Private Const Marker As String = "858274828", TextRole As String = "858274848", VariableRole As String = "858274897", OtherRole As String = "858274867"
        Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

        Private Shared Function Member(target As Object, name As String) As Object
            Dim p As PropertyInfo = target.GetType().GetProperty(name, Flags)
            If p IsNot Nothing Then Return p.GetValue(target)
            Return target.GetType().GetField(name, Flags).GetValue(target)
        End Function

        Private Shared Function Run(target As Object, name As String, ParamArray args() As Object) As Object
            Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
        End Function

        ''' <summary>Runs the action, saving under the proposed name and folder in every save dialog it opens and acknowledging message boxes,
        ''' the last opened first and outside the timer's tick (a message box a save dialog shows is answered before the dialog).</summary>
        Private Shared Sub AnsweringDialogs(action As Action)
            Using answer As New Timer With {.Interval = 200}
                AddHandler answer.Tick, Sub()
                                            Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(m) m.Modal)
                                            If f IsNot Nothing Then f.BeginInvoke(New Action(Sub() If f.AcceptButton IsNot Nothing Then f.AcceptButton.PerformClick() Else f.Close()))
                                        End Sub
                answer.Start()
                action()
            End Using
        End Sub

        ''' <summary>Runs the action with the program's events on, as a loaded window has them.</summary>
        Private Shared Sub WithEventsOn(action As Action)
            AppState.EventsEnabled = True
            Try
                action()
            Finally
                AppState.EventsEnabled = False
            End Try
        End Sub

        ''' <summary>A fresh folder the export dialogs open in.</summary>
        Private Shared Function ExportFolder() As String
            AppState.DefaultExportFolder = Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
            Return AppState.DefaultExportFolder
        End Function

        ''' <summary>A builder showing a CSV of one variable (Sex) and one text column, the file named in OpenDialogTemplate as OnOpenClick leaves it.</summary>
        Private Shared Function BuilderWith(header As String, rows As Integer) As FormBuilder
            AppState.MaxModalities = 50
            Return BuilderOf({header}.Concat(Enumerable.Range(1, rows).Select(Function(i) If(i Mod 2 = 0, "M", "F") & ",text number " & i)).ToArray())
        End Function

        Private Shared Sub SetRoles(builder As FormBuilder, variableRole As String)
            builder.gvSelCols.Rows(0).Cells(2).Value = TextRole
            builder.gvSelCols.Rows(0).Cells(1).Value = variableRole
        End Sub

        <Fact>
        Public Sub ReadingACsvGivesEveryColumnARoleAndTheChosenRolesGiveTextsVariablesAndModes()
            ' The file gives M before F.
            Dim builder As FormBuilder = BuilderOf({"Sex,Text"}.Concat(Enumerable.Range(1, 6).Select(Function(i) If(i Mod 2 = 0, "F", "M") & ",text number " & i)).ToArray())
            Assert.Equal(3, builder.gvExcel.ColumnCount)
            Assert.Equal(Marker, builder.gvSelCols.Rows(0).Cells(1).Value)
            Assert.True(builder.SplitContainerSlot6.Panel2Collapsed)
            SetRoles(builder, VariableRole)
            Assert.Equal(Enumerable.Range(1, 6).Select(Function(i) "text number " & i), builder.m_MyTextStrings)
            ' Of two text columns, the texts are those of the column of lowest index, as the export keeps it;
            ' a column given the text role and then another role gives the texts back to the text column left.
            builder.gvSelCols.Rows(0).Cells(1).Value = TextRole
            Assert.Equal({"M", "F", "M", "F", "M", "F"}, builder.m_MyTextStrings)
            builder.gvSelCols.Rows(0).Cells(1).Value = VariableRole
            Assert.Equal(Enumerable.Range(1, 6).Select(Function(i) "text number " & i), builder.m_MyTextStrings)
            Assert.Equal({"Sex"}, builder.lbVars.Items.Cast(Of String)())
            builder.lbVars.SelectedIndex = 0
            Assert.Equal(2, builder.lbModes.Items.Count)
            Assert.Equal(0, builder.lbModes.SelectedIndex)
            Assert.Equal({"text number 2", "text number 4", "text number 6"}, builder.txtCorpusDetail.Lines)
            ' The values are listed sorted: the second is M, whose texts show in the opened detail panel.
            builder.lbModes.SelectedIndex = 1
            Assert.Equal({"text number 1", "text number 3", "text number 5"}, builder.txtCorpusDetail.Lines)
            Assert.False(builder.SplitContainerSlot6.Panel2Collapsed)
            ' A role changed afterwards takes the picked variable's values and texts back with the list.
            builder.gvSelCols.Rows(0).Cells(1).Value = OtherRole
            Assert.Empty(builder.lbModes.Items.Cast(Of Object)())
            Assert.Equal(String.Empty, builder.txtCorpusDetail.Text)
            ' With no text column left there are no texts to export.
            builder.gvSelCols.Rows(0).Cells(2).Value = OtherRole
            Assert.Empty(builder.m_MyTextStrings)
            builder.Close()
        End Sub

        <Fact>
        Public Sub ExportWritesTheCorpusNextToTheFileAndEnablesScreening()
            ' The 3001st row reaches the export loop's DoEvents, where clicks on Table and on Export wait: they reload
            ' no table under the loop and start no second export.
            ' On a Turkish system too: the export's capitals of an ASCII name stay ASCII, as its ASCII check wants.
            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("tr-TR")
            Try
                AppState.MaxModalities = 50
                Dim builder As FormBuilder = BuilderOf({"Ci858397869ty,Text"}.Concat(Enumerable.Range(1, 3001).Select(Function(i) If(i Mod 2 = 0, "M858392686858397869i", "Fi") & ",text number " & i)).ToArray())
                SetRoles(builder, VariableRole)
                AppState._setupCompleted = True : AppState.HasError = True
                builder.BeginInvoke(New MethodInvoker(Sub() builder.BtnSixth.PerformClick()))
                builder.BeginInvoke(New MethodInvoker(Sub() builder.btnExportExcel.PerformClick()))
                Dim working As String = Nothing
                builder.BeginInvoke(New MethodInvoker(Sub() working = Application.OpenForms.OfType(Of frmWorking)().Single().Text))
                ShownBy(Sub() builder.btnExportExcel.PerformClick())
                ' The working notice the export shows meanwhile is titled with the builder's work type.
                Assert.Equal(StringTable2.GetString(858270062), working)
                Dim corpus As String = builder.OpenDialogTemplate.FileName & "858279705"
                Assert.Equal(corpus, AppState.FilePaths(19))
                Dim written As String = File.ReadAllText(corpus)
                Assert.Equal(3001, written.Split({"858279931"}, StringSplitOptions.RemoveEmptyEntries).Length)
                Assert.Contains("858391109text number 6858391109858391109", written)
                Assert.Contains("858279931858479238" & 6.ToString("858279894"), written)   ' each text numbered
                Assert.Contains("CITY858392686MI", written)   ' name and value drop the corpus's separator marks
                ' The import reads a corpus without a byte-order mark as Windows-1252 (DataBootstrap).
                Assert.Equal(New Byte() {&HEF, &HBB, &HBF}, File.ReadAllBytes(corpus).Take(3))
                Assert.True(builder.btnScreening.Enabled)
                Assert.True(builder.BtnSixth.Enabled)
                ' An export that fails (the corpus cannot be written) gives the open and export buttons back, and
                ' its message shows in the output box the demo copy's export turned off.
                File.Delete(corpus) : Directory.CreateDirectory(corpus)
                ShownBy(Sub() builder.btnExportExcel.PerformClick())
                Assert.True(builder.BtnPrimary.Enabled And builder.btnExportExcel.Enabled And builder.BtnSixth.Enabled)
                Assert.True(builder.txtOutput.Enabled)
                builder.Close()
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Sub

        ''' <summary>The working notice's stop button (frmWorking) stops the export at its next row: the 3001st row reaches the
        ''' loop's DoEvents, where the click waits, so the corpus keeps the 3000 texts written before it and the notice closes.
        ''' Texts unticked while the export waits there are not written, and an export that so writes no text at all is
        ''' reported as failed in the output box.</summary>
        <Fact>
        Public Sub WorkingNoticeStopButtonStopsTheExport()
            AppState.MaxModalities = 50
            Dim builder As FormBuilder = BuilderOf({"City,Text"}.Concat(Enumerable.Range(1, 3002).Select(Function(i) If(i Mod 2 = 0, "M", "F") & ",text number " & i)).ToArray())
            SetRoles(builder, VariableRole)
            AppState._setupCompleted = True : AppState.HasError = True
            builder.BeginInvoke(New MethodInvoker(Sub() Application.OpenForms.OfType(Of frmWorking)().Single().StopButton.PerformClick()))
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Dim written As String = File.ReadAllText(builder.OpenDialogTemplate.FileName & "858279705")
            Assert.Equal(3000, written.Split({"858279931"}, StringSplitOptions.RemoveEmptyEntries).Length)
            Assert.Empty(Application.OpenForms.OfType(Of frmWorking)())
            Assert.True(builder.btnExportExcel.Enabled)
            For i As Integer = 0 To 2999 : builder.gvExcel.Rows(i).Cells(0).Value = Nothing : Next
            builder.BeginInvoke(New MethodInvoker(Sub()
                                                      builder.gvExcel.Rows(3000).Cells(0).Value = Nothing
                                                      builder.gvExcel.Rows(3001).Cells(0).Value = Nothing
                                                  End Sub))
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Assert.Contains("858276339", builder.txtOutput.Text)
            builder.Close()
        End Sub

        ''' <summary>The CSV written beside the corpus quotes a variable's name or value holding its separator, as it
        ''' quotes such a text, so every row keeps as many fields as the header; with text numbering off the header
        ''' names each variable once, and a tab in a text becomes a space. A text of 30000 characters, the longest the CSV takes, keeps it; one of 30001 turns it off.
        ''' The name loses the marks the corpus puts between a name and its value; each row ends with its own end mark.</summary>
        <Fact>
        Public Sub TheCsvQuotesANameOrValueHoldingItsSeparator()
            AppState.MaxModalities = 50
            Dim builder As FormBuilder = BuilderOf({"Ci858451712t858392686y,Text"}.Concat(Enumerable.Range(1, 20).Select(Function(i) If(i Mod 2 = 0, "ROMA", "NORD858451712EST") & "," & If(i < 20, "text" & vbTab & "number " & i, New String("t"c, 30000)))).ToArray())
            SetRoles(builder, VariableRole)
            builder.CheckBoxSlot35.Checked = False
            AppState._setupCompleted = False : AppState.KeepRowIds = False : AppState.HasError = False
            Dim shown As String() = ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Dim name As String = builder.OpenDialogTemplate.FileName
            Assert.Contains(shown, Function(text) text.Contains(Strings.Left(name, Len(name) - 4) & "858279912"))   ' the export names the CSV it wrote
            Dim lines() As String = File.ReadAllText(Strings.Left(name, Len(name) - 4) & "858279912").Split({"858487285", vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(21, lines.Length)
            Assert.Equal("858437401CI858451712TY858437401858451712858276177", lines(0))
            Assert.StartsWith("858437401NORD858451712EST858437401858451712text number 1", lines(1))
            builder.Close()
            ' One character more and no CSV is written.
            builder = BuilderOf({"City,Text"}.Concat(Enumerable.Range(1, 20).Select(Function(i) If(i Mod 2 = 0, "ROMA", "NORD") & "," & If(i < 20, "text " & i, New String("t"c, 30001)))).ToArray())
            SetRoles(builder, VariableRole)
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            name = builder.OpenDialogTemplate.FileName
            Assert.False(File.Exists(Strings.Left(name, Len(name) - 4) & "858279912"))
            builder.Close()
            ' With AppState.HasError set, the CSV is kept only for grids under 21 rows: 21 short texts write none.
            builder = BuilderOf({"City,Text"}.Concat(Enumerable.Range(1, 21).Select(Function(i) If(i Mod 2 = 0, "ROMA", "NORD") & ",text " & i)).ToArray())
            SetRoles(builder, VariableRole)
            AppState.HasError = True
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            name = builder.OpenDialogTemplate.FileName
            Assert.False(File.Exists(Strings.Left(name, Len(name) - 4) & "858279912"))
            builder.Close() : AppState.HasError = False
        End Sub

        ''' <summary>More than 50 variable columns are reported with their count, and no corpus is written; 50 are taken.</summary>
        <Fact>
        Public Sub MoreThanFiftyVariablesAreReported()
            Dim names As String() = Enumerable.Range(1, 51).Select(Function(i) "V" & i).ToArray()
            Dim builder As FormBuilder = BuilderOf(String.Join(",", names) & ",Text", String.Join(",", names.Select(Function(n) "a")) & ",t1", String.Join(",", names.Select(Function(n) "b")) & ",t2")
            For column As Integer = 1 To 51 : builder.gvSelCols.Rows(0).Cells(column).Value = VariableRole : Next
            builder.gvSelCols.Rows(0).Cells(52).Value = TextRole
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Assert.Contains("858279189858397869" & "51" & "858279385", builder.txtOutput.Text)
            Assert.False(File.Exists(builder.OpenDialogTemplate.FileName & "858279705"))
            ' Fifty, the limit, are taken: the corpus is written.
            builder.gvSelCols.Rows(0).Cells(51).Value = OtherRole
            AppState.MaxModalities = 50 : AppState._setupCompleted = False
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Assert.True(File.Exists(builder.OpenDialogTemplate.FileName & "858279705"))
            builder.Close()
        End Sub

        <Fact>
        Public Sub AVariableNamedOutsideAsciiIsReportedAndNoCorpusIsWritten()
            Dim builder As FormBuilder = BuilderWith("Città,Text", 6)
            SetRoles(builder, VariableRole)
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Assert.Contains("Città", builder.txtOutput.Text)
            ' The lower panel holding the output box opens to show the errors.
            Assert.False(builder.SplitContainerSlot6.Panel2Collapsed)
            Assert.False(File.Exists(builder.OpenDialogTemplate.FileName & "858279705"))
            builder.Close()
            ' A name of 26 characters, one over the limit, is reported too, and so is a file of a single text.
            builder = BuilderWith(New String("a"c, 26) & ",Text", 1)
            SetRoles(builder, VariableRole)
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Assert.Contains(New String("a"c, 26) & "858397344", builder.txtOutput.Text)
            Assert.Contains("858279086858397869" & "1" & "858279385", builder.txtOutput.Text)
            builder.Close()
        End Sub

        <Fact>
        Public Sub ScreeningOfALicensedCopyHandsTheCorpusToTheMainWindow()
            ' Two texts, the fewest the export takes.
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 2)
            SetRoles(builder, VariableRole)
            AppState._setupCompleted = True : AppState.HasError = True
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            ' Screening is offered only for the corpus of the export just made: an export refused at its checks takes it
            ' back, and shows its errors in the output box the demo copy's export turned off.
            Assert.True(builder.btnScreening.Enabled)
            Assert.False(builder.txtOutput.Enabled)
            AppState.MaxModalities = 0
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            AppState.MaxModalities = 50
            Assert.Contains("858278479", builder.txtOutput.Text)
            Assert.True(builder.txtOutput.Enabled)
            Assert.False(builder.btnScreening.Enabled)
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            ' MainForm8 opens the builder with ekz(20) empty; the builder names the corpus folder there itself.
            AppState.ekz(20) = String.Empty : AppState.ReadMode = 0
            ' A demo copy not yet registered keeps the corpus.
            builder.btnScreening.PerformClick()
            Assert.Equal(0, CInt(AppState.ReadMode))
            AppState._setupCompleted = False
            builder.btnScreening.PerformClick()
            Assert.Equal(999, CInt(AppState.ReadMode))
            Dim name As String = IO.Path.GetFileName(AppState.FilePaths(19))
            Assert.Equal(name, AppState.TlFname)
            Assert.Equal(IO.Path.GetDirectoryName(AppState.FilePaths(19)), AppState.ekz(20))
            Dim folder As String = AppState.ekz(20) & "858364798" & Strings.Left(name, Len(name) - 4) & "858364798"
            Assert.True(File.Exists(folder & name))
            Assert.False(builder.Visible)
            AppState.ReadMode = 0
        End Sub

        <Fact>
        Public Sub VariableManagerOpensOnTheBuilderAndItsNewVariableReachesTheBuilder()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            SetRoles(builder, VariableRole)
            Assert.Contains("VariableManagerForm", ShownBy(Sub() CType(Member(builder, "btnVarManager"), Button).PerformClick()))
            Dim manager As New VariableManagerForm(builder)
            manager.Show()
            Application.DoEvents()
            CType(Member(manager, "txtAddVar"), TextBox).Text = "Region"
            CType(Member(manager, "btnAddVar"), Button).PerformClick()
            CType(Member(manager, "lbVarsManager"), ListBox).SelectedItem = "Region"
            For Each mode As String In {"North", "South"}
                CType(Member(manager, "txtAddMode"), TextBox).Text = mode
                CType(Member(manager, "btnAddMode"), Button).PerformClick()
            Next
            ShownBy(Sub() CType(Member(manager, "btnApplyChanges"), Button).PerformClick())
            ' Every row keeps a tick through the apply, the last one too (the export leaves out a row whose tick is empty).
            Assert.All(builder.gvExcel.Rows.Cast(Of DataGridViewRow)(), Sub(row) Assert.NotNull(row.Cells(0).Value))
            ' The tick column comes back first.
            Assert.IsType(Of DataGridViewCheckBoxColumn)(builder.gvExcel.Columns(0))
            Assert.Contains("Region", builder.lbVars.Items.Cast(Of String)())
            Assert.Equal(4, builder.gvSelCols.ColumnCount)
            Assert.Equal(VariableRole, builder.gvSelCols.Rows(0).Cells(3).Value)
            ' The values of Sex come back without the blank of the rows that hold Region's values.
            builder.lbVars.SelectedItem = "Sex"
            Assert.Equal({"F", "M"}, builder.lbModes.Items.Cast(Of Object)().Select(Function(v) builder.lbModes.GetItemText(v)))
            builder.Close()
        End Sub

        <Fact>
        Public Sub WordWindowMultiSelectRadioLetsSeveralRowsGoToTheChart()
            AppState.UnitIndex = 0 : AppState.IsReady = True : AppState.ColumnCounter = 0
            Using form As New MainForm7()
                form.OptionRadio2.Checked = True
                form.DisabledRadio.Checked = True
                form.EnabledRadio.Checked = True
                Assert.True(form.ResultsGrid.MultiSelect)
                Assert.Equal(0, AppState.ColumnCounter)   ' the one-shot mark (21) the turn-on leaves is cleared by the other radio's change
                Assert.True(form.NextButton.Enabled)
                Assert.True(AppState.IsMultiSelect)
                ' The list option (MainForm7.4 reads it) is a choice of its own.
                Assert.True(form.OptionRadio2.Checked)
                form.DisabledRadio.Checked = True
                Assert.False(form.ResultsGrid.MultiSelect)
                Assert.False(AppState.IsMultiSelect)
                ' The word mode (the run reads it, MainForm7.6) is a choice of its own.
                form.SingleWordsMenuItem.Checked = True
                form.CoOccurrenceMenuItem.Checked = True
                Assert.False(form.SingleWordsMenuItem.Checked)
                ' Clicking the checked mode again leaves it checked: with none, the run took the last job's mode.
                form.CoOccurrenceMenuItem.PerformClick()
                Assert.True(form.CoOccurrenceMenuItem.Checked)
                ' A mode change (HandleModeChange) takes multi-select back with the radios and Next it turns off.
                form.EnabledRadio.Checked = True
                AppState.UiReady = True : AppState.ResetCode = 41 : AppState.ReadMode = 0 : AppState.LastKey = 0
                Try
                    ShownBy(Sub() form.SingleWordsMenuItem.PerformClick())
                Catch ex As Exception
                    ' Its second ReloadSelection goes on to the missing database.
                End Try
                Assert.True(form.DisabledRadio.Checked)
                Assert.False(AppState.IsMultiSelect)
                ' So does the run button the mode change turns on (HandleFormStateChanged).
                form.EnabledRadio.Checked = True
                Try
                    ShownBy(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.PreviewButton, {EventArgs.Empty}))
                Catch ex As Exception
                    ' The import goes on to the missing database.
                End Try
                Assert.True(form.DisabledRadio.Checked)
                Assert.False(AppState.IsMultiSelect)
            End Using
            AppState.UiReady = False : AppState.ResetCode = 0
        End Sub

        ''' <summary>The word window leaves context words at the first click on another word mode: the mode
        ''' is set up (its run-button caption) at once, the co-occurrences' too.</summary>
        <Fact>
        Public Sub WordWindowLeavesContextWordsAtTheFirstModeClick()
            AppState.UnitIndex = 1 : AppState.LoadMessages() : AppState.IsReady = True : AppState.ColumnCounter = 0
            Try
                Using form As New MainForm7()
                    ' ResetCode 41, as a refused question or the context set-up's ReloadSelection leaves it, keeps each first ReloadSelection off the missing database.
                    AppState.UiReady = True : AppState.ResetCode = 41 : AppState.ReadMode = 7115 : AppState.LastKey = 0
                    ShownBy(Sub() form.ContextWordsMenuItem.PerformClick())
                    Assert.Equal(UCase(AppState.Messages(1518)), form.PreviewButton.Text)
                    Assert.Equal(0, CInt(AppState.ReadMode))   ' an answer an earlier dialog left (here the project grid's back) is cleared
                    Assert.Equal(0, AppState.ResetCode)   ' the code that kept ReloadSelection off the database is used up
                    AppState.ResetCode = 41 : AppState.ReadMode = 7115
                    Try
                        ShownBy(Sub() form.SingleWordsMenuItem.PerformClick())
                    Catch ex As Exception
                        ' Its second ReloadSelection goes on to the missing database.
                    End Try
                    Assert.Equal(UCase(AppState.Messages(1516)), form.PreviewButton.Text)
                    Assert.Equal(0, CInt(AppState.ReadMode))   ' the single-word mode clears it too
                    ' The code a refused reset leaves (745) makes the next co-occurrence click only clear it.
                    AppState.UiReady = True : AppState.ResetCode = 41 : AppState.ReadMode = 745
                    Assert.Empty(ShownBy(Sub() form.CoOccurrenceMenuItem.PerformClick()))
                    Assert.Equal(UCase(AppState.Messages(1516)), form.PreviewButton.Text) : Assert.Equal(0, CInt(AppState.ReadMode))
                    ' The code the context set-up leaves while it checks a mode (1144) makes a mode click do nothing: the code stays.
                    AppState.UiReady = True : AppState.ReadMode = 1144
                    Assert.Empty(ShownBy(Sub() form.CoOccurrenceMenuItem.PerformClick()))
                    Assert.Equal(1144, CInt(AppState.ReadMode))
                    ' The key code 112 makes the next mode click only clear it.
                    AppState.UiReady = True : AppState.LastKey = 112
                    form.CoOccurrenceMenuItem.PerformClick()
                    Assert.Equal(0, AppState.LastKey)
                    AppState.UiReady = True : AppState.ResetCode = 41 : AppState.ReadMode = 7115
                    Try
                        ShownBy(Sub() form.CoOccurrenceMenuItem.PerformClick())
                    Catch ex As Exception
                        ' Its second ReloadSelection goes on to the missing database.
                    End Try
                    Assert.Equal(UCase(AppState.Messages(1412)) & StringTable2.GetText(858397869) & UCase(AppState.Messages(1134)), form.PreviewButton.Text)
                    Assert.Equal(0, CInt(AppState.ReadMode))   ' the co-occurrence mode clears the earlier answer before its reload stops
                End Using
            Finally
                AppState.UiReady = False : AppState.ResetCode = 0 : AppState.ReadMode = 0 : AppState.LastKey = 0
            End Try
        End Sub

        ''' <summary>The word window's run button starts the job its caption names (the single-word
        ''' import begins by emptying the profile list); choosing a profile starts nothing.</summary>
        <Fact>
        Public Sub WordWindowRunButtonStartsTheChosenModeAndAProfileChoiceDoesNot()
            AppState.UnitIndex = 0 : AppState.IsReady = True
            Using form As New MainForm7()
                form.PreviewButton.Text = UCase(AppState.Messages(1516))
                form.ProfileComboBox.Items.AddRange({"one", "two"})
                form.ProfileComboBox.SelectedIndex = 1
                Assert.Equal(2, form.ProfileComboBox.Items.Count)
                Try
                    ShownBy(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.PreviewButton, {EventArgs.Empty}))
                Catch ex As Exception
                    ' The import goes on to the missing database.
                End Try
                Assert.Equal(0, form.ProfileComboBox.Items.Count)
                Assert.Equal(1, CInt(AppState.ValidationCode))   ' the import is the word window's (code 1), as the code left for its readers says
            End Using
        End Sub

        ''' <summary>The word window speaks the interface language as the language window numbers it (2 Italian,
        ''' 4 Spanish): turning multi-select on warns an Italian user in Italian.</summary>
        <Fact>
        Public Sub WordWindowWarnsInTheChosenInterfaceLanguage()
            AppState.UnitIndex = 2 : AppState.LoadMessages() : AppState.IsReady = True : AppState.ColumnCounter = 0
            Try
                Using form As New MainForm7()
                    form.DisabledRadio.Checked = True
                    Dim shown As String() = ShownBy(Sub() form.EnabledRadio.Checked = True)
                    Assert.Equal({"Almeno una parola della categoria " & UCase(AppState.Messages(714)) & " has all his options empty."}, shown)
                End Using
            Finally
                AppState.UnitIndex = 1 : AppState.LoadMessages() : AppState.ColumnCounter = 0
            End Try
        End Sub

        ''' <summary>Removing the last profile (answered Yes) empties the name and leaves Confirm off,
        ''' though clearing the name raises the TextChanged that lights it.</summary>
        <Fact>
        Public Sub WordWindowRemovingTheLastProfileLeavesConfirmOff()
            AppState.UnitIndex = 1 : AppState.IsReady = True
            Using form As New MainForm7()
                form.ProfileComboBox.Items.AddRange({"P01", "P02"})
                form.ProfileTextBox.Text = "name"
                form.RemoveLastCheck.Checked = True
                AnsweringDialogs(Sub() Run(form, "HandleRemoveClick", form.RemoveButton, EventArgs.Empty))
                Assert.Equal({"P01"}, form.ProfileComboBox.Items.Cast(Of String)())
                Assert.Equal(String.Empty, form.ProfileTextBox.Text)
                Assert.False(form.ConfirmButton.Enabled)
                ' The one profile left goes the same way.
                form.ProfileTextBox.Text = "name"
                AnsweringDialogs(Sub() Run(form, "HandleRemoveClick", form.RemoveButton, EventArgs.Empty))
                Assert.Empty(form.ProfileComboBox.Items)
            End Using
        End Sub

        ''' <summary>The chart of selected rows takes 3 to 21 rows: 2 do nothing, 22 are refused, 3 and 21 go on to the tables.</summary>
        <Fact>
        Public Sub WordWindowChartsThreeToTwentyOneSelectedRows()
            AppState.IsReady = True : AppState.ColumnCounter = 0
            Using form As New MainForm7()
                ShownBy(Sub()
                            form.DisabledRadio.Checked = True : form.EnabledRadio.Checked = True
                        End Sub)
                form.ResultsGrid.ColumnCount = 2 : form.ResultsGrid.RowCount = 22
                Dim choose = Sub(count As Integer)
                                 form.ResultsGrid.ClearSelection()
                                 For i As Integer = 0 To count - 1 : form.ResultsGrid.Rows(i).Selected = True : Next
                             End Sub
                Dim click As Action = Sub() Run(form.NextButton, "OnClick", EventArgs.Empty)
                choose(2) : Assert.Empty(ShownBy(click))
                choose(22) : Assert.Equal({StringTable2.GetString(858640610)}, ShownBy(click))
                choose(3) : Assert.Contains("DropTable", FailureWithoutServer(click).StackTrace)
                choose(21) : Assert.Contains("DropTable", FailureWithoutServer(click).StackTrace)
            End Using
        End Sub

        ''' <summary>Narrowed, the word, co-occurrence and cluster chart windows fold their logo as the
        ''' other windows do; the rest of the word window's toolbar stays. A word window built after
        ''' another (UiReady left set) keeps its logo until it is narrowed.</summary>
        <Fact>
        Public Sub NarrowedWordCoOccurrenceAndClusterWindowsFoldOnlyTheirLogo()
            AppState.IsReady = True
            Try
                AppState.UiReady = True
                Using form As New MainForm7()
                    Assert.True(form.ToolStripButton1.Available)
                    form.WindowState = FormWindowState.Normal
                    form.Width = 1000
                    Assert.False(form.ToolStripButton1.Available)
                    Assert.True(form.ToolStripButton2.Available)
                    AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
                    Using cooccurrence As New MainForm6()
                        AppState.FormReady = True
                        cooccurrence.WindowState = FormWindowState.Normal
                        cooccurrence.Width = 1000
                        ' Its panels sit below its toolbar.
                        Assert.Equal(cooccurrence.MainToolStrip.Height + 10, cooccurrence.HeaderPanel.Top)
                        Assert.False(cooccurrence.ToolStripButton1.Available)
                    End Using
                    Using clusters As New MainForm()
                        AppState.Flag_Excel = True   ' as MainForm's load leaves it
                        clusters.WindowState = FormWindowState.Normal
                        clusters.Width = 1000
                        Assert.False(clusters.ToolbarButton.Available)
                    End Using
                End Using
            Finally
                AppState.UiReady = False : AppState.FormReady = False : AppState.Flag_Excel = False
            End Try
        End Sub

        ''' <summary>A word window refuses its cluster tab until its own cluster run, also after an earlier window's run set ClusterDone.</summary>
        <Fact>
        Public Sub WordWindowFallsBackToTheDataTabUntilClusteringHasRun()
            AppState.ClusterDone = True
            Using form As New MainForm7()
                form.WindowState = FormWindowState.Minimized
                Try
                    ShownBy(Sub()
                                form.Show() : Application.DoEvents()
                            End Sub)
                Catch ex As Exception
                    ' The load stops at the missing database after it has set its flags.
                End Try
                AppState.IsReady = True
                ShownBy(Sub() form.NTabContr.SelectedIndex = 1)
                Assert.Equal(0, form.NTabContr.SelectedIndex)
                ' The data tab, selected again, shows the selected picture (1), the cluster tab the other (0).
                Assert.Equal({1, 0}, {form.NTabPage1.ImageIndex, form.NTabPage2.ImageIndex})
            End Using
        End Sub

        <Fact>
        Public Sub WordWindowListSortsByTheClickedColumn()
            Using form As New MainForm7()
                form.ItemsList.Columns.Add("word") : form.ItemsList.Columns.Add("count")
                ' A word that is a number sorts among the others as text.
                For Each w As String In {"beta", "1999", "gamma"}
                    form.ItemsList.Items.Add(New ListViewItem({w, "1"}))
                Next
                Dim listHandle As IntPtr = form.ItemsList.Handle
                Run(form, "SortByColumn", form.ItemsList, New ColumnClickEventArgs(0))
                Assert.Equal({"1999", "beta", "gamma"}, form.ItemsList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                Assert.Equal(StringTable2.GetText(858447806) & "word", form.ItemsList.Columns(0).Text)
                ' A second click on the column reverses the order and its mark.
                Run(form, "SortByColumn", form.ItemsList, New ColumnClickEventArgs(0))
                Assert.Equal({"gamma", "beta", "1999"}, form.ItemsList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                Assert.Equal(StringTable2.GetText(858464935) & "word", form.ItemsList.Columns(0).Text)
                Run(form, "SortByColumn", form.ItemsList, New ColumnClickEventArgs(0))
                Assert.Equal(StringTable2.GetText(858447806) & "word", form.ItemsList.Columns(0).Text)
                ' Counts sort as numbers.
                form.ItemsList.Items(0).SubItems(1).Text = "10" : form.ItemsList.Items(1).SubItems(1).Text = "9" : form.ItemsList.Items(2).SubItems(1).Text = "100"
                Run(form, "SortByColumn", form.ItemsList, New ColumnClickEventArgs(1))
                Assert.Equal({"9", "10", "100"}, form.ItemsList.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
            End Using
        End Sub

        ''' <summary>A word checked with fewer than five occurrences is refused with one message, and the list goes on
        ''' answering: the next rare word is refused too; one with five goes on to its query (no server here).</summary>
        <Fact>
        Public Sub WordWindowRefusesARareWordOnce()
            AppState.UnitIndex = 1 : AppState.WordMode = False
            Using form As New MainForm7()
                form.ItemsList.CheckBoxes = True
                form.ItemsList.Columns.Add("word") : form.ItemsList.Columns.Add("count")
                Dim listHandle As IntPtr = form.ItemsList.Handle
                AppState.ItemCheckEnabled = False
                form.ItemsList.Items.Add(New ListViewItem({"rare", "1"}))
                form.ItemsList.Items.Add(New ListViewItem({"scarce", "1"}))
                form.ItemsList.Items.Add(New ListViewItem({"common", "5"}))
                form.ItemsList.Items.Add(New ListViewItem({"seldom", "1"}))
                form.RadioButton1.Checked = True
                form.TextBox8.Text = "sector"
                AppState.ItemCheckEnabled = True
                Try
                    Assert.Contains("HandleItemCheck", FailureWithoutServer(Sub() form.ItemsList.Items(2).Checked = True).StackTrace)
                    ' The query counting the word's pairs takes the typed name and the word in capitals.
                    Assert.Equal(StringTable2.GetString(858647370) & "SECTOR" & StringTable2.GetString(858647502) & "COMMON" & StringTable2.GetString(858392976), AppState.ProbePath)
                    Assert.Equal({""}, ShownBy(Sub() form.ItemsList.Items(0).Checked = True))
                    Assert.Equal({""}, ShownBy(Sub() form.ItemsList.Items(1).Checked = True))
                    ' Its count (1) and the two words checked so far make 3, still under five: refused too.
                    Assert.Equal({""}, ShownBy(Sub() form.ItemsList.Items(3).Checked = True))
                Finally
                    AppState.ItemCheckEnabled = False
                End Try
            End Using
        End Sub

        ''' <summary>The grids' menu: each of its two items saves the data grid under its own file name, not the other item's.</summary>
        <Fact>
        Public Sub WordWindowGridMenuSavesUnderTheNameOfTheChosenItem()
            Dim folder As String = ExportFolder()
            WithShownWordWindow(Sub(form)
                                    form.ResultsGrid.DataSource = Nothing : form.ResultsGrid.Columns.Clear()
                                    form.ResultsGrid.Columns.Add("word", "word") : form.ResultsGrid.Columns.Add("count", "count")
                                    form.ResultsGrid.Rows.Add("alpha", "3") : form.ResultsGrid.Rows.Add("beta", "2")
                                    AnsweringDialogs(Sub() Run(form, "OnExportMenuItemClicked", form.ContextMenu1, New ToolStripItemClickedEventArgs(form.ExportTableIncsvFormatToolStripMenuItem)))
                                    Assert.Equal({"word" & vbTab & "count", "alpha" & vbTab & "3"}, File.ReadAllLines(IO.Path.Combine(folder, "858322129")).Take(2))
                                    Assert.False(File.Exists(IO.Path.Combine(folder, "858412929")))
                                    AnsweringDialogs(Sub() Run(form, "OnExportMenuItemClicked", form.ContextMenu1, New ToolStripItemClickedEventArgs(form.ExportTableInxlsFormatToolStripMenuItem)))
                                    Assert.Equal({"word" & vbTab & "count", "alpha" & vbTab & "3"}, File.ReadAllLines(IO.Path.Combine(folder, "858412929")).Take(2))
                                    ' The result grid hidden, its tab exports nothing.
                                    File.Delete(IO.Path.Combine(folder, "858322129")) : form.ResultsGrid.Visible = False
                                    AnsweringDialogs(Sub() Run(form, "OnExportMenuItemClicked", form.ContextMenu1, New ToolStripItemClickedEventArgs(form.ExportTableIncsvFormatToolStripMenuItem)))
                                    Assert.False(File.Exists(IO.Path.Combine(folder, "858322129")))
                                    ' The menu's handler exports the grid of the chosen tab: each of the three grids offers it.
                                    Assert.All({form.ResultsGrid, form.DataGridView2, form.DataGridView3}, Sub(g) Assert.Same(form.ContextMenu1, g.ContextMenuStrip))
                                End Sub)
        End Sub

        ''' <summary>Shows a word window, whose load stops at the missing database (the grids are shown by
        ''' then), and runs the action on it.</summary>
        Private Shared Sub WithShownWordWindow(action As Action(Of MainForm7))
            ' Unregistered, as the builder tests before may leave it otherwise: the load's installation check then asks nothing.
            AppState.HasError = False
            Dim form As New MainForm7()
            Dim stopped As Threading.ThreadExceptionEventHandler = Sub(s, e)
                                                                   End Sub
            AddHandler Application.ThreadException, stopped
            Try
                form.Show()
                Application.DoEvents()
                action(form)
            Finally
                form.Hide() : form.Dispose()
                RemoveHandler Application.ThreadException, stopped
            End Try
        End Sub

        ''' <summary>The button under the list's save button saves the word list (it turns on and off with
        ''' the list): a click goes on to the save dialog and the window stays open.</summary>
        <Fact>
        Public Sub WordWindowListButtonSavesTheListAndLeavesTheWindowOpen()
            WithShownWordWindow(Sub(form)
                                    form.ItemsList.Columns.Add("word") : form.ItemsList.Items.Add("alpha")
                                    form.ItemsList.Enabled = True : form.CloseButton.Enabled = True
                                    ' Mono rejects the dialog's hidden filter, so going on shows as that failure.
                                    Dim failure As Exception = Record.Exception(Sub() GetType(Control).GetMethod("OnClick", Flags).Invoke(form.CloseButton, {EventArgs.Empty}))?.InnerException
                                    Assert.IsType(Of ArgumentException)(failure)
                                    Assert.Contains("set_Filter", failure.StackTrace)
                                    Assert.False(form.IsDisposed)
                                    ' A hidden list, like an empty one, is not saved.
                                    form.ItemsList.Visible = False
                                    GetType(Control).GetMethod("OnClick", Flags).Invoke(form.CloseButton, {EventArgs.Empty})
                                    form.ItemsList.Visible = True
                                    form.ItemsList.Items.Clear()
                                    GetType(Control).GetMethod("OnClick", Flags).Invoke(form.CloseButton, {EventArgs.Empty})
                                    Assert.False(form.IsDisposed)
                                End Sub)
        End Sub

        ''' <summary>The contexts button (the old block's SaveContext, which the contexts report greys when
        ''' it finds none) runs that report: a click reaches its first read and the window stays open.</summary>
        <Fact>
        Public Sub WordWindowContextsButtonRunsTheContextsReport()
            WithShownWordWindow(Sub(form)
                                    Dim failure As Exception = Record.Exception(Sub() GetType(Control).GetMethod("OnClick", Flags).Invoke(form.HelpButton, {EventArgs.Empty}))?.InnerException
                                    Assert.Contains("ExportReport", failure?.StackTrace)
                                    Assert.False(form.IsDisposed)
                                End Sub)
        End Sub

        ''' <summary>The Delete key, F2 and typing leave the result grid's rows and counts in place: the chart, table and
        ''' report jobs read every row of the table it shows; the arrow keys add no blank row to the cluster tables, which
        ''' the grid menu exports.</summary>
        <Fact>
        Public Sub WordWindowTablesKeepTheirRowsAndCounts()
            WithShownWordWindow(Sub(form)
                                    Dim results As New DataTable()
                                    results.Columns.Add("word") : results.Columns.Add("a", GetType(Integer))
                                    For Each word As String In {"alpha", "beta", "gamma"} : results.Rows.Add(word, 2) : Next
                                    results.AcceptChanges()
                                    form.ResultsGrid.DataSource = results
                                    form.ResultsGrid.ClearSelection() : form.ResultsGrid.Rows(1).Selected = True
                                    GetType(Control).GetMethod("OnKeyDown", Flags).Invoke(form.ResultsGrid, {New KeyEventArgs(Keys.Delete)})
                                    form.ResultsGrid.CurrentCell = form.ResultsGrid.Rows(1).Cells(1)
                                    GetType(Control).GetMethod("OnKeyDown", Flags).Invoke(form.ResultsGrid, {New KeyEventArgs(Keys.F2)})
                                    If form.ResultsGrid.IsCurrentCellInEditMode Then form.ResultsGrid.EditingControl.Text = "40" : form.ResultsGrid.EndEdit()
                                    Assert.Equal(2, CInt(results.Rows(1)("a")))
                                    Assert.All(results.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal(DataRowState.Unchanged, r.RowState))
                                    For Each grid As DataGridView In {form.DataGridView2, form.DataGridView3}
                                        Dim table As DataTable = results.Copy()
                                        grid.DataSource = table
                                        grid.CurrentCell = grid.Rows(grid.Rows.Count - 1).Cells(1)
                                        GetType(DataGridView).GetMethod("ProcessDownKey", Flags).Invoke(grid, {Keys.Down})
                                        GetType(DataGridView).GetMethod("ProcessUpKey", Flags).Invoke(grid, {Keys.Up})
                                        Assert.Equal(3, table.Rows.Count)
                                    Next
                                End Sub)
        End Sub

        ''' <summary>The word table's z-score colours span its own values: no empty row for typing counts as
        ''' zeros; the highest score is darkest, and the lowest band and a null cell (counted as 0) keep their colour.</summary>
        <Fact>
        Public Sub WordWindowWordTableColoursSpanItsOwnValues()
            Using form As New MainForm7()
                Dim colour = Function(rows As Object()()) As DataGridView
                                 Dim words As New DataTable()
                                 words.Columns.Add("word")
                                 For c As Integer = 1 To rows(0).Length - 1 : words.Columns.Add(ChrW(96 + c), GetType(Double)) : Next
                                 For Each row As Object() In rows : words.Rows.Add(row) : Next
                                 form.WordsGrid.DataSource = words   ' as BuildGridView binds it before colouring
                                 AppState.ColorizeZScoreCells(form.WordsGrid)
                                 Return form.WordsGrid
                             End Function
                Dim grid As DataGridView = colour({New Object() {"x", 10, 11}, New Object() {"y", 12, 13}, New Object() {"z", 14, 15}, New Object() {"w", 12.5, 10}})
                ' Seven equal bands over the scores' range: 10 to 15 fall in bands 1, 2, 3, 5, 6 and 7, 12.5 in band 4, and band 1 stays unpainted.
                Assert.Equal(New Color() {Color.Empty, Color.FromArgb(217, 247, 247), Color.PaleTurquoise, Color.DeepSkyBlue, Color.DodgerBlue, Color.RoyalBlue, Color.LightSkyBlue, Color.Empty},
                             grid.Rows.Cast(Of DataGridViewRow)().SelectMany(Function(row) {row.Cells(1).Style.BackColor, row.Cells(2).Style.BackColor}).ToArray())
                grid = colour({New Object() {"x", 1, 2}, New Object() {"y", DBNull.Value, 3}, New Object() {"z", 1, 20}})
                Assert.Equal(Color.RoyalBlue, grid.Rows(2).Cells(2).Style.BackColor)
                ' The null cell's 0 is the low end of the range: bands are 20/7 wide, so 3 lies in band 2.
                Assert.Equal(Color.FromArgb(217, 247, 247), grid.Rows(1).Cells(2).Style.BackColor)
                Assert.True(grid.Rows(0).Cells(1).Style.BackColor.IsEmpty)
                Assert.True(grid.Rows(1).Cells(1).Style.BackColor.IsEmpty)
                ' Scores bunched at the top (0, 10, 10, 6): the bands still start from the lowest score, so 6, at 6/10 of the range, lies in band 5.
                grid = colour({New Object() {"x", 0, 10}, New Object() {"y", 10, 6}})
                Assert.Equal(Color.DeepSkyBlue, grid.Rows(1).Cells(2).Style.BackColor)
                ' With 0, 10, 10 and 7.5, the 7.5, between 5/7 and 6/7 of the range, lies in band 6.
                grid = colour({New Object() {"x", 0, 10}, New Object() {"y", 10, 7.5}})
                Assert.Equal(Color.DodgerBlue, grid.Rows(1).Cells(2).Style.BackColor)
                ' A score on a band's top edge ends in the lower band: of 0, 3, 6 and 7, the 3 (at 3/7 of the range) lies in band 3 and the 6 (at 6/7) in band 6.
                grid = colour({New Object() {"x", 0, 3}, New Object() {"y", 6, 7}})
                Assert.Equal(Color.PaleTurquoise, grid.Rows(0).Cells(2).Style.BackColor)
                Assert.Equal(Color.DodgerBlue, grid.Rows(1).Cells(1).Style.BackColor)
                ' Likewise of 0, 1, 2 and 7 the 1 (at 1/7) stays in the unpainted band 1, and of 0, 2, 4 and 7 the 2 (at 2/7) lies in band 2.
                grid = colour({New Object() {"x", 0, 1}, New Object() {"y", 2, 7}})
                Assert.True(grid.Rows(0).Cells(2).Style.BackColor.IsEmpty)
                grid = colour({New Object() {"x", 0, 2}, New Object() {"y", 4, 7}})
                Assert.Equal(Color.FromArgb(217, 247, 247), grid.Rows(0).Cells(2).Style.BackColor)
                ' And of 0, 1, 4 and 7 the 4 (at 4/7) lies in band 4, and of 0, 2, 5 and 7 the 5 (at 5/7) in band 5.
                grid = colour({New Object() {"x", 0, 1}, New Object() {"y", 4, 7}})
                Assert.Equal(Color.LightSkyBlue, grid.Rows(1).Cells(1).Style.BackColor)
                grid = colour({New Object() {"x", 0, 2}, New Object() {"y", 5, 7}})
                Assert.Equal(Color.DeepSkyBlue, grid.Rows(1).Cells(1).Style.BackColor)
                ' With two more 10s the mean (7.92) rises above 7.5, whose score turns negative: it still lies in band 6.
                grid = colour({New Object() {"x", 0, 10}, New Object() {"y", 10, 10}, New Object() {"z", 10, 7.5}})
                Assert.Equal(Color.DodgerBlue, grid.Rows(2).Cells(2).Style.BackColor)
                ' A table with a single value column is coloured too: 9, the highest of 1, 2 and 9, is darkest.
                grid = colour({New Object() {"x", 1}, New Object() {"y", 2}, New Object() {"z", 9}})
                Assert.Equal(Color.RoyalBlue, grid.Rows(2).Cells(1).Style.BackColor)
                ' Eight 10s over a single 0: the darkest band still reaches the highest scores, the first cell among them.
                grid = colour({New Object() {"x", 10, 10, 10}, New Object() {"y", 10, 0, 10}, New Object() {"z", 10, 10, 10}})
                Assert.Equal(Color.RoyalBlue, grid.Rows(0).Cells(1).Style.BackColor)
                ' A value between 0 and 1 keeps its size: 0.5 over three zeros is the highest score and darkest.
                grid = colour({New Object() {"x", 0, 0.5}, New Object() {"y", 0, 0}})
                Assert.Equal(Color.RoyalBlue, grid.Rows(0).Cells(2).Style.BackColor)
                ' A comparison table (first header 858716596) is left uncoloured.
                Dim comparison As New DataTable()
                comparison.Columns.Add("word") : comparison.Columns.Add("a", GetType(Double))
                comparison.Rows.Add("x", 1) : comparison.Rows.Add("y", 9)
                form.WordsGrid.DataSource = comparison
                form.WordsGrid.Columns(0).HeaderCell.Value = StringTable2.GetString(858716596)
                AppState.ColorizeZScoreCells(form.WordsGrid)
                Assert.True(form.WordsGrid.Rows(1).Cells(1).Style.BackColor.IsEmpty)
            End Using
        End Sub

        ''' <summary>In single-select mode a click on a result row opens the chart window with that row: one point per value column,
        ''' titled with the row's word.</summary>
        <Fact>
        Public Sub WordWindowRowClickChartsTheRowInTheChartWindow()
            Using form As New MainForm7()
                form.ResultsGrid.Columns.Add("word", "word") : form.ResultsGrid.Columns.Add("a", "a") : form.ResultsGrid.Columns.Add("b", "b")
                form.ResultsGrid.Rows.Add("alpha", "2.5", "-3")
                form.NextButton.Enabled = False
                AppState.ReadMode = 0 : AppState.PointCount = 0
                Dim points As Integer = -1, label As String = Nothing, first As Double, last As Double, title As String = Nothing
                ReadChartOpenedBy(Sub() Run(form, "OnGridCellClick", form.ResultsGrid, New DataGridViewCellEventArgs(0, 0)),
                                  Sub(chart)
                                      title = chart.GetPegoControl().PeString.MainTitle
                                      points = chart.GetPegoControl().PeData.Points
                                      label = chart.GetPegoControl().PeString.PointLabels(1)
                                      first = chart.GetPegoControl().PeData.Y(0, 0)
                                      last = chart.GetPegoControl().PeData.Y(0, 1)
                                  End Sub)
                Assert.Equal(2, points)
                Assert.Equal("b", label)
                Assert.Equal(2.5, first, 3)
                Assert.Equal(-3, last, 3)   ' the last value column's cell is charted too
                Assert.Equal("ALPHA", title)   ' the row's word
                Assert.Equal(String.Empty, AppState.RowValues(1))   ' the row's values are cleared once the chart window closes
                Assert.Equal(String.Empty, AppState.ColumnNames(1))   ' and its column names
                Assert.Equal(0, AppState.ColumnCounter)   ' and their count
            End Using
        End Sub

        <Fact>
        Public Sub ChartWindowGalleryFollowsTheModeAndAnItemRunsItsAction()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.Messages(672) = "words"
            AppState.Messages(1149) = "first view"
            AppState.bRSC = False : AppState.emu = 0 : AppState.EventsEnabled = False
            Try
                Using form As New MainForm9()
                    form.SecondaryComboBox.Items.AddRange({"words", "first view"})
                    Run(form, "RebuildGalleryItems")
                    Assert.Equal(9, form.GalleryPanel.Items.Count)
                    Assert.Same(form.GalleryItem10, form.GalleryPanel.Items(0))
                    Dim item As Nevron.UI.WinForm.Controls.NGalleryItem = form.GalleryPanel.Items(4)
                    Run(form, "OnGalleryItemSelectionChanged", form.GalleryPanel, New Nevron.UI.WinForm.Controls.NGalleryItemSelectionChangedEventArgs(item, Nevron.UI.WinForm.Controls.GalleryItemSelectionChange.Selected))
                    Assert.Equal("words", form.SecondaryComboBox.Text)
                    ' MainForm8.6's dataset step leaves mode 10 in emu (its TaskCode): eight items, the second picks the first view.
                    AppState.emu = 10
                    Run(form, "RebuildGalleryItems")
                    Assert.Equal(8, form.GalleryPanel.Items.Count)
                    item = form.GalleryPanel.Items(1)
                    Run(form, "OnGalleryItemSelectionChanged", form.GalleryPanel, New Nevron.UI.WinForm.Controls.NGalleryItemSelectionChangedEventArgs(item, Nevron.UI.WinForm.Controls.GalleryItemSelectionChange.Selected))
                    Assert.Equal("first view", form.SecondaryComboBox.Text)
                End Using
            Finally
                AppState.emu = 0
            End Try
        End Sub

        ''' <summary>A user's click on the chart window's gallery item at the given position.</summary>
        Private Shared Sub ClickGalleryItem(form As MainForm9, index As Integer)
            form.GalleryPanel.Size = New Size(90, 90 * form.GalleryPanel.Items.Count)
            Run(form.GalleryPanel, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 45, index * 90 + 45, 0))
        End Sub

        ''' <summary>A click on each of the chart window's other gallery items runs the job its position maps to
        ''' (MainForm9.12), in the nine-item layout MainForm8.9 opens it with (mode 3) and the eight-item layout of the
        ''' dataset step's mode 10: the setup, preview, simulation, OK, report and second-map jobs read the database
        ''' first, so with no server here each failure names its routine; the items without a job say so.</summary>
        <Fact>
        Public Sub ChartWindowGalleryItemsRunTheirJobs()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.Messages(672) = "words" : AppState.Messages(1247) = "second map"
            AppState.bRSC = False : AppState.ChangeRadius = 10 : AppState.Limit_of_number_of_words_in_cluster_analysis = 10
            Try
                Using form As New MainForm9()
                    form.SecondaryComboBox.Items.AddRange({"words", "second map"})
                    form.ExtraComboBox.Text = "words" : form.LayoutComboBox.Text = " 1" : form.ModeComboBox.Text = " 2"
                    For Each job In {Tuple.Create(3, 0, "ShowSetupDialog"), Tuple.Create(3, 1, "HandlePreviewClick"), Tuple.Create(3, 2, "HandleActionClick"),
                                     Tuple.Create(3, 3, "HandleSubmitClick"), Tuple.Create(3, 5, "858422560"), Tuple.Create(3, 6, "HandlePrintClick"),
                                     Tuple.Create(3, 7, "BuildChart2"), Tuple.Create(3, 8, "858422560"),
                                     Tuple.Create(10, 0, "ShowSetupDialog"), Tuple.Create(10, 1, "BuildChart"), Tuple.Create(10, 2, "HandleActionClick"), Tuple.Create(10, 3, "HandlePreviewClick"),
                                     Tuple.Create(10, 4, "HandleSubmitClick"), Tuple.Create(10, 5, "ApplySelection"), Tuple.Create(10, 6, "858422560"),
                                     Tuple.Create(10, 7, "HandlePrintClick")}
                        AppState.emu = job.Item1
                        Run(form, "RebuildGalleryItems")
                        form.SecondaryComboBox.SelectedIndex = 0
                        WithEventsOn(Sub()
                                         If job.Item3.StartsWith("858") Then
                                             Assert.Equal({job.Item3}, ShownBy(Sub() ClickGalleryItem(form, job.Item2)))
                                         Else
                                             Assert.Contains(job.Item3, FailureWithoutServer(Sub() ClickGalleryItem(form, job.Item2)).StackTrace)
                                         End If
                                     End Sub)
                    Next
                    ' Group numbers equal to the bound (10) in both boxes are accepted: both maps go on to the database.
                    form.LayoutComboBox.Text = " 10" : form.ModeComboBox.Text = " 10"
                    For Each job In {Tuple.Create(3, 7, "BuildChart2"), Tuple.Create(10, 1, "BuildChart")}
                        AppState.emu = job.Item1
                        Run(form, "RebuildGalleryItems")
                        form.SecondaryComboBox.SelectedIndex = 0
                        WithEventsOn(Sub() Assert.Contains(job.Item3, FailureWithoutServer(Sub() ClickGalleryItem(form, job.Item2)).StackTrace))
                    Next
                    ' With option 11 set to its string, position 8 of mode 3 runs its selection instead of the message.
                    AppState.emu = 3 : AppState.ekz(11) = StringTable2.GetString(858391274)
                    Run(form, "RebuildGalleryItems")
                    WithEventsOn(Sub() Assert.Contains("ApplySelection", FailureWithoutServer(Sub() ClickGalleryItem(form, 8)).StackTrace))
                End Using
            Finally
                AppState.emu = 0 : AppState.ChangeRadius = 0 : AppState.Limit_of_number_of_words_in_cluster_analysis = 0 : AppState.ekz(11) = String.Empty
                FormHost.Current.ProgressWindow.Close()
            End Try
        End Sub

        ''' <summary>MainForm7's run button, its toolbar export button, its chart, table and variables buttons, its work
        ''' (a typed query), grid, list refresh, profile confirm, word table and export buttons and its data item reach their
        ''' routines, which read the database first (MainForm7.11, .5, .7, .10, .4, .6), so with no server here each click
        ''' fails inside its routine; the toolbar export reads the query of the interface mode (1 or other), and the work
        ''' button has put the modes it sets for cleaning the query back to 0; the chart button, whose list step fails inside its Try, still turns multiple selection off and opens
        ''' the chart window before its cleanup fails. A new choice in ComboBox5 lets ComboBox4 be used when it holds items.</summary>
        <Fact>
        Public Sub WordWindowButtonsReachTheirRoutines()
            Using form As New MainForm7()
                Assert.Contains("OnRunReportClick", FailureWithoutServer(Sub() Run(form.btRun, "OnClick", EventArgs.Empty)).StackTrace)
                Assert.Contains("OnExportClick2", FailureWithoutServer(Sub() Run(form.ToolStripButton1, "OnClick", EventArgs.Empty)).StackTrace)
                Assert.Equal(StringTable2.GetString(857877874), AppState.ProbePath)   ' the query of interface mode 0
                AppState.InterfaceMode = 1
                Try
                    FailureWithoutServer(Sub() Run(form.ToolStripButton1, "OnClick", EventArgs.Empty))
                    Assert.Equal(StringTable2.GetString(857877034), AppState.ProbePath)   ' interface mode 1 reads its own
                Finally
                    AppState.InterfaceMode = 0
                End Try
                ' The chart window (FormTabCharts) the chart button opens stops in its load; its failure is taken here.
                Dim chartLoad As New List(Of Exception)
                Dim onFailure As Threading.ThreadExceptionEventHandler = Sub(o, a) chartLoad.Add(a.Exception)
                AddHandler Application.ThreadException, onFailure
                Try
                    form.DisabledRadio.Checked = False
                    AppState.elp = 3   ' as an earlier dialog's back answer leaves it
                    Assert.Contains("BuildSummaryTable", FailureWithoutServer(Sub() Run(form.ChartButton, "OnClick", EventArgs.Empty)).StackTrace)
                Finally
                    RemoveHandler Application.ThreadException, onFailure
                End Try
                Assert.True(form.DisabledRadio.Checked)
                Assert.Equal(0, AppState.elp)   ' cleared once the chart window has closed
                Assert.Contains("FormTabCharts.ApplyTabSelection", chartLoad.Single().StackTrace)
                Assert.Contains("RunCalculation_Click", FailureWithoutServer(Sub() Run(form.TableButton, "OnClick", EventArgs.Empty)).StackTrace)
                Assert.Contains("OnLoadItemsClick", FailureWithoutServer(Sub() Run(form.VariablesButton, "OnClick", EventArgs.Empty)).StackTrace)
                form.QueryTextBox.Text = "word"
                Assert.Contains("GenerateReport", FailureWithoutServer(Sub() Run(form.WorkButton, "OnClick", EventArgs.Empty)).StackTrace)
                Assert.Equal(0, AppState.SearchMode) : Assert.Equal(0, CInt(AppState.ReadMode))   ' the cleaning modes are reset first
                Assert.Contains("LoadGrid", FailureWithoutServer(Sub() Run(form.GridButton, "OnClick", EventArgs.Empty)).StackTrace)
                Assert.Contains("LoadGrid", FailureWithoutServer(Sub() form.ComputeDataMenuItem.PerformClick()).StackTrace)
                Assert.Contains("FillListView", FailureWithoutServer(Sub() Run(form.RefreshButton, "OnClick", EventArgs.Empty)).StackTrace)
                ' Under the read mode the variables' load leaves (1578) the button only clears that mode.
                AppState.ReadMode = 1578
                Assert.Null(Record.Exception(Sub() Run(form.RefreshButton, "OnClick", EventArgs.Empty)))
                Assert.Equal(0, CInt(AppState.ReadMode))
                ' The profile's name is taken with its blanks run together and trimmed.
                form.ProfileTextBox.Text = "  my   profile "
                Assert.Contains("HandleAddClick", FailureWithoutServer(Sub() Run(form.ConfirmButton, "OnClick", EventArgs.Empty)).StackTrace)
                Assert.Equal("my profile", form.ProfileTextBox.Text)
                Assert.Equal(0, CInt(AppState.ReadMode))   ' no answer code is left behind
                Assert.Contains("BuildGridView", FailureWithoutServer(Sub() Run(form.UndoButton, "OnClick", EventArgs.Empty)).StackTrace)
                Assert.Contains("ExportDataTable", FailureWithoutServer(Sub() Run(form.ExportButton, "OnClick", EventArgs.Empty)).StackTrace)
                ' Export mode 1 makes the export button write the per-level report instead.
                AppState.ExportMode = 1
                Try
                    Assert.Contains("ExportFilteredData", FailureWithoutServer(Sub() Run(form.ExportButton, "OnClick", EventArgs.Empty)).StackTrace)
                Finally
                    AppState.ExportMode = 0 : FormHost.Current.ProgressWindow.Close()
                End Try
                form.ComboBox4.Items.Add("cluster") : form.ComboBox4.Enabled = False
                form.ComboBox5.Items.Add("words") : form.ComboBox5.SelectedIndex = 0
                Assert.True(form.ComboBox4.Enabled)
            End Using
        End Sub

        ''' <summary>The chart window's print button (the side panel's text button) builds the report grid, which reads the
        ''' table of fixed totals first (MainForm9.9), so with no server here its failure names that routine.</summary>
        <Fact>
        Public Sub ChartWindowPrintButtonBuildsTheReportGrid()
            Using form As New MainForm9()
                Assert.Contains("BuildReportGrid", FailureWithoutServer(Sub() Run(form.PrintButton, "OnClick", EventArgs.Empty)).StackTrace)
            End Using
        End Sub

        ''' <summary>The chart window's load (InitializeForm, as MainForm8.6 opens it) and its close (HandleFormClosing, which
        ''' first marks the window closed and leaves module 0) read the work tables: with no server here each failure names
        ''' its routine; once closed (FormClosed) it shows the main window again and turns the program's events back on. Loaded in
        ''' open mode, as after the plain start, it takes that mode's title and lists first.</summary>
        <Fact>
        Public Sub ChartWindowLoadAndCloseReadTheWorkTablesAndTheClosedWindowShowsTheMainWindow()
            AppState.Messages = Enumerable.Range(0, 2000).Select(Function(i) "text" & i).ToArray()
            AppState.OpenModeActive = "1"   ' as after the plain start (MainForm8.9)
            Try
                WithMainWindowWithoutLoad(Sub(main)
                                              Using form As New MainForm9()
                                                  main.Show()   ' as MainForm8.6 opens it
                                                  Assert.Contains("InitializeForm", WindowFailureWithoutServer(Sub() form.Show()).StackTrace)
                                                  Assert.False(main.Visible)   ' the main window hides while the chart window is open
                                                  ' The open mode's title and its second list.
                                                  Assert.Equal("text1027", form.Text)
                                                  Assert.Equal("text1247", form.SecondaryComboBox.Items(1))
                                                  ' Its gallery holds the mode's own items (MainForm9.12), not the designer's whole set.
                                                  Assert.DoesNotContain(form.GalleryItem01, form.GalleryPanel.Items)
                                                  ' The open mode's case bound, 10: the bubble chart's case check refuses an x case of 11.
                                                  form.LayoutComboBox.Text = " 11" : form.ModeComboBox.Text = " 12"
                                                  Assert.Equal({"text835"}, ShownBy(AddressOf form.ValidateAndShowBubbleChart))
                                                  AppState.FormOpen = True : AppState.ModuleNumber = 1
                                                  Assert.Contains("HandleFormClosing", WindowFailureWithoutServer(Sub() form.Close()).StackTrace)
                                                  Assert.False(AppState.FormOpen)
                                                  Assert.Equal(0, AppState.ModuleNumber)
                                                  AppState.EventsEnabled = False
                                                  Run(form, "OnFormClosed", New FormClosedEventArgs(CloseReason.UserClosing))
                                                  Assert.True(AppState.EventsEnabled)
                                                  Assert.True(main.Visible)
                                              End Using
                                              ' Guided mode takes a case bound of 20 over the open mode's: the case check refuses an x case of 21.
                                              AppState.GuidedMode = True
                                              Using guided As New MainForm9()
                                                  WindowFailureWithoutServer(Sub() guided.Show())
                                                  guided.LayoutComboBox.Text = " 21" : guided.ModeComboBox.Text = " 22"
                                                  Assert.Equal({"text835"}, ShownBy(AddressOf guided.ValidateAndShowBubbleChart))
                                              End Using
                                          End Sub)
            Finally
                AppState.EventsEnabled = False : AppState.OpenModeActive = "0" : AppState.GuidedMode = False
            End Try
        End Sub

        ''' <summary>When the chart window is shown its first gallery item is selected (MainForm9.12), like its sibling windows.</summary>
        <Fact>
        Public Sub ChartWindowSelectsItsFirstGalleryItemWhenShown()
            Using form As New MainForm9()
                Run(form, "OnShown", EventArgs.Empty)
                Assert.True(form.GalleryItem01.Selected)
            End Using
        End Sub

        ''' <summary>After the plain start (MainForm8.9 sets open mode 1) the chart window's setup resets the crossing total before the analysis, as in open mode;
        ''' outside open mode, with the annotated chart hidden, the analysis runs with the total kept.</summary>
        <Fact>
        Public Sub ChartWindowSetupRunsInOpenModeAfterThePlainStart()
            Using form As New MainForm9()
                form.ExtraComboBox.Text = "words"
                AppState.AvailableCrossings = 7 : AppState.CrossingTotal = 0
                AppState.OpenModeActive = 1   ' as MainForm8.9:65
                Try
                    ' While events are off (as during a window's load), the combo's change runs nothing.
                    Assert.Null(Record.Exception(Sub() Run(form, "ShowSetupDialog", form.ExtraComboBox, EventArgs.Empty)))
                    Assert.Equal(0, CInt(AppState.CrossingTotal))
                    AppState.EventsEnabled = True
                    ' The analysis that follows reads the database, which fails here.
                    Assert.Contains("RunAnalysis", FailureWithoutServer(Sub() Run(form, "ShowSetupDialog", form.ExtraComboBox, EventArgs.Empty)).StackTrace)
                    Assert.Equal(7, CInt(AppState.CrossingTotal))
                    AppState.OpenModeActive = 0 : AppState.CrossingTotal = 3
                    Assert.Contains("RunAnalysis", FailureWithoutServer(Sub() Run(form, "ShowSetupDialog", form.ExtraComboBox, EventArgs.Empty)).StackTrace)
                    Assert.Equal(3, CInt(AppState.CrossingTotal))
                Finally
                    AppState.OpenModeActive = 0 : AppState.EventsEnabled = False
                End Try
            End Using
        End Sub

        ''' <summary>The chart window's OK counts the rows of its word query before it opens anything (MainForm9.7); the mode
        ''' is emu (AnalysisMode 10, the imported table, would go on without a count). With no server here the reader that
        ''' counts is seen in the failure.</summary>
        <Fact>
        Public Sub ChartWindowOkCountsTheRowsOfTheWordQuery()
            AppState.emu = 1 : AppState.AnalysisMode = 10 : AppState.ProbePath = String.Empty
            Try
                Using form As New MainForm9()
                    Assert.Contains("CountRows", FailureWithoutServer(Sub() Run(form, "HandleSubmitClick", form, EventArgs.Empty)).StackTrace)
                    Assert.Equal(StringTable2.GetString(858411850), AppState.ProbePath)   ' mode 1's query is the one counted
                    ' Mode 3 under option 11's string counts the rows of its own table.
                    AppState.emu = 3 : AppState.ekz(11) = StringTable2.GetString(858391274)
                    Assert.Contains("CountRows", FailureWithoutServer(Sub() Run(form, "HandleSubmitClick", form, EventArgs.Empty)).StackTrace)
                    Assert.Equal(StringTable2.GetString(858406822), AppState.ProbePath)
                End Using
            Finally
                AppState.emu = 0 : AppState.AnalysisMode = 0 : AppState.ekz(11) = String.Empty
            End Try
        End Sub

        ''' <summary>In mode 10 (the imported table MainForm8.6 opens the window with) the chart window's OK counts no rows
        ''' and takes the imported table's defaults, method 1, whatever AnalysisMode holds; it goes on into the progress
        ''' window, whose next step needs the server here, and the test closes that window.</summary>
        <Fact>
        Public Sub ChartWindowOkInModeTenGoesOnWithoutACountUnderMethodOne()
            AppState.emu = 10 : AppState.AnalysisMode = 1 : AppState.ClusterMethod = 0 : AppState.SelectedOption = 0 : AppState.ClusterLevels = 0
            Try
                Using form As New MainForm9()
                    Dim failure As Exception = FailureWithoutServer(Sub() Run(form, "HandleSubmitClick", form, EventArgs.Empty))
                    Assert.DoesNotContain("CountRows", failure.StackTrace)
                    Assert.True(FormHost.Current.ProgressWindow.Visible)
                    Assert.Equal(1, AppState.ClusterMethod)
                    Assert.Equal(1, AppState.SelectedOption)   ' the option the options dialog would give
                    Assert.Equal(3, AppState.ClusterLevels)
                End Using
            Finally
                AppState.emu = 0 : AppState.AnalysisMode = 0 : AppState.ClusterMethod = 0 : AppState.SelectedOption = 0 : AppState.ClusterLevels = 0
                FormHost.Current.ProgressWindow.Close()
            End Try
        End Sub

        <Fact>
        Public Sub ChartWindowToolbarButtonShowsAndHidesTheSearchBox()
            Using form As New MainForm9()
                form.SecondToolbarButton.PerformClick()
                Assert.Equal(20, form.ToolbarButton.Height)
                Assert.Equal(String.Empty, form.SearchBox.TextBox.Text)
                File.WriteAllText("858405625", "chart hint")   ' the hint file (a hidden path, its id here) the shown box reads
                form.SecondToolbarButton.PerformClick()
                File.Delete("858405625")
                Assert.Equal(60, form.ToolbarButton.Height)
                Assert.Equal("CHART HINT", form.SearchBox.TextBox.Text)
            End Using
        End Sub

        <Fact>
        Public Sub BubbleChartShowsTheCallersPointsAndRedrawsWithTheChosenScale()
            AppState.BubbleX = New Double() {0, 1, 2}
            AppState.BubbleY = New Double() {0, 3, 4}
            AppState.BubbleZ = New Double() {0, 5, 6}
            AppState.BubbleSizes = New Double() {4, 9}
            AppState.BubbleLabels = New String() {"", "a", "b"}
            AppState.ChartTitle = "title"
            Using form As New Form3Dbubble()
                form.Show()
                Application.DoEvents()
                Dim points As DataTable = CType(form.DataGridView0.DataSource, DataTable)
                Assert.Equal({1.0, 2.0}, points.Rows.Cast(Of DataRow)().Select(Function(r) CDbl(r("X"))))
                Dim series As Object = Member(form, "_bubbleSeries")
                Assert.Equal({4.0, 9.0}, {CDbl(series.Sizes(0)), CDbl(series.Sizes(1))})
                Assert.Equal({1.0, 2.0, 3.0, 4.0}, {CDbl(series.XValues(0)), CDbl(series.XValues(1)), CDbl(series.Values(0)), CDbl(series.Values(1))})
                Assert.Equal({"a", "b"}, {CStr(series.Labels(0)), CStr(series.Labels(1))})
                form.ClusteredRadio.Checked = True
                CType(Member(form, "ExportButton"), Button).PerformClick()
                Assert.Equal({2.0, 3.0}, {CDbl(series.Sizes(0)), CDbl(series.Sizes(1))})
            End Using
        End Sub

        <Fact>
        Public Sub ReadingATxtFileGivesOneTextPerNonEmptyLineUnderTheFileName()
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
            File.WriteAllLines(path, {"first text", "", "second text"})
            Dim builder As New FormBuilder()
            builder.Show()
            Run(builder, "LoadFile", path)
            ' The exclusion checkbox is offered for CSV and spreadsheet files only, not for a TXT file, and so is the
            ' separator or sheet list.
            Assert.False(builder.CheckBoxSlot36.Visible)
            Assert.False(builder.ComboBoxSlot42.Visible)
            ' Screening of an earlier table's corpus (as an export leaves it) is taken back when a table is loaded, as
            ' when a file is opened: both let go of the earlier table first (RemoveExcelData).
            builder.BtnSixth.Enabled = True
            builder.btnScreening.Enabled = True
            builder.BtnSixth.PerformClick()
            Assert.False(builder.btnScreening.Enabled)
            Assert.Equal(2, builder.gvExcel.ColumnCount)
            Assert.Equal(IO.Path.GetFileNameWithoutExtension(path), builder.gvExcel.Columns(1).Name)
            Assert.Equal({"first text", "second text"}, builder.gvExcel.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(1).Value)))
            Assert.Equal(Marker, builder.gvSelCols.Rows(0).Cells(1).Value)
            builder.Close()
        End Sub

        <Fact>
        Public Sub ChartWindowRowMenuExportsTheResultGrid()
            Dim folder As String = ExportFolder()
            Using form As New MainForm9()
                form.ResultsGrid.Columns.Add("mode", "mode") : form.ResultsGrid.Columns.Add("total", "total")
                form.ResultsGrid.Rows.Add("M", "4")
                AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
                AppState.Messages(1737) = form.ViewMenuItem.Text
                AnsweringDialogs(Sub() Run(form, "OnToolStripItemClicked", form.RowContextMenu, New ToolStripItemClickedEventArgs(form.ViewMenuItem)))
                Assert.Equal({"mode" & vbTab & "total", "M" & vbTab & "4"}, File.ReadAllLines(IO.Path.Combine(folder, "858412929")))
                ' Its second item exports the grid under its own name.
                AppState.Messages(1736) = form.EditMenuItem.Text
                AnsweringDialogs(Sub() Run(form, "OnToolStripItemClicked", form.RowContextMenu, New ToolStripItemClickedEventArgs(form.EditMenuItem)))
                Assert.Equal({"mode" & vbTab & "total", "M" & vbTab & "4"}, File.ReadAllLines(IO.Path.Combine(folder, "858418190")))
            End Using
        End Sub

        ''' <summary>The bubble chart's clipboard button (ResetButton) puts the chart picture on the clipboard; its close
        ''' button (CloseButton) closes it.</summary>
        <Fact>
        Public Sub BubbleChartResetButtonPutsTheChartPictureOnTheClipboard()
            AppState.BubbleX = New Double() {0, 1}
            AppState.BubbleY = New Double() {0, 3}
            AppState.BubbleZ = New Double() {0, 4}
            AppState.BubbleSizes = New Double() {4}
            AppState.BubbleLabels = New String() {"", "a"}
            Using form As New Form3Dbubble()
                form.Show()
                Application.DoEvents()
                ' The button lies below the side panel's designed height: the panel scrolls to it.
                Dim panel As Panel = CType(Member(form, "Panel1"), Panel)
                panel.ScrollControlIntoView(CType(Member(form, "ResetButton"), Button))
                Assert.True(panel.ClientRectangle.Contains(CType(Member(form, "ResetButton"), Button).Bounds))
                Clipboard.Clear()
                CType(Member(form, "ResetButton"), Button).PerformClick()
                Assert.True(Clipboard.ContainsImage())
                form.CloseButton.PerformClick()
                Assert.True(form.IsDisposed)
            End Using
        End Sub

        ''' <summary>A variable whose column name holds a comma (a quoted CSV header field) is listed by the value
        ''' list as the variable manager lists it: a failure shows message 857894322 and leaves the list unbound.</summary>
        <Fact>
        Public Sub AVariableNamedWithACommaDoesNotThrowFromTheValueList()
            Dim builder As FormBuilder = BuilderOf("""city, state"",Text", """Rome, RM"",t1", """Milan, MI"",t2", """Rome, RM"",t3")
            Assert.Equal("city, state", builder.gvExcel.Columns(1).Name)
            builder.gvSelCols.Rows(0).Cells(2).Value = TextRole
            builder.gvSelCols.Rows(0).Cells(1).Value = VariableRole
            Assert.Equal({"city, state"}, builder.lbVars.Items.Cast(Of String)())
            Dim shown = ShownBy(Sub() builder.lbVars.SelectedIndex = 0)
            Assert.Single(shown)
            Assert.StartsWith("857894322", shown(0))
            Assert.Null(builder.lbModes.DataSource)
            builder.Close()
        End Sub

        ''' <summary>Closing the builder while its export runs (its working window open) asks the export to stop at its next row.</summary>
        <Fact>
        Public Sub ClosingTheBuilderDuringAnExportStopsIt()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Using working As New frmWorking(builder)
                GetType(FormBuilder).GetField("_workingForm", Flags).SetValue(builder, working)
                builder.Close()
                Assert.True(builder.b_CancelWork)
            End Using
        End Sub

        ''' <summary>A CSV row with more fields than the header (an unquoted comma in a text) is refused by the table
        ''' button as the open button refuses a file it cannot read: grids cleared, message.</summary>
        <Fact>
        Public Sub ACsvTheTableButtonCannotReadIsRefusedWithoutAThrow()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
            File.WriteAllLines(path, {"id,Text", "1,The cat sat", "2,The dog"})
            Dim builder As New FormBuilder()
            builder.Show()
            builder.OpenDialogTemplate.FileName = path
            Run(builder, "LoadFile", path)
            builder.BtnSixth.Enabled = True
            ' The table read before is cleared too.
            builder.BtnSixth.PerformClick()
            Assert.NotEqual(0, builder.gvExcel.ColumnCount)
            File.WriteAllLines(path, {"id,Text", "1,The cat sat", "2,The dog, the log"})
            Dim shown = ShownBy(Sub() builder.BtnSixth.PerformClick())
            Assert.Single(shown)
            Assert.StartsWith("858278081", shown(0))
            Assert.Equal(0, builder.gvExcel.ColumnCount)
            Assert.Equal(0, builder.gvSelCols.ColumnCount)
            Assert.False(builder.btnExportExcel.Enabled)
            builder.Close()
            File.Delete(path)
        End Sub

        ''' <summary>A builder showing a CSV of the given lines (the first names the columns), the file named in OpenDialogTemplate.</summary>
        Private Shared Function BuilderOf(ParamArray lines() As String) As FormBuilder
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
            File.WriteAllLines(path, lines)
            Dim builder As New FormBuilder()
            builder.Show()
            builder.OpenDialogTemplate.FileName = path
            Run(builder, "LoadFile", path)
            builder.BtnSixth.Enabled = True
            builder.BtnSixth.PerformClick()
            Return builder
        End Function

        ''' <summary>A variable column needs at least two values and at most MaxModalities: either fault is listed and no corpus is written.</summary>
        <Fact>
        Public Sub AVariableWithOneValueOrMoreThanTheModeLimitIsReported()
            Dim builder As FormBuilder = BuilderOf("One,Many,Text", "X,a,t1", "X,b,t2", "X,c,t3")
            AppState.MaxModalities = 2
            builder.gvSelCols.Rows(0).Cells(3).Value = TextRole
            builder.gvSelCols.Rows(0).Cells(2).Value = VariableRole
            builder.gvSelCols.Rows(0).Cells(1).Value = VariableRole
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            AppState.MaxModalities = 50
            Assert.Contains("858278910858397869One858397869858278418", builder.txtOutput.Text)
            Assert.Contains("858278910858397869Many858397869858278479", builder.txtOutput.Text)
            Assert.False(File.Exists(builder.OpenDialogTemplate.FileName & "858279705"))
            builder.Close()
        End Sub

        ''' <summary>A value left empty or longer than 25 characters is reported with its row number; one of 25 is not.</summary>
        <Fact>
        Public Sub AnEmptyOrOverlongValueIsReportedWithItsRow()
            Dim builder As FormBuilder = BuilderOf("Sex,Text", "M,t1", "F,t2", ",t3", "ABCDEFGHIJKLMNOPQRSTUVWXYZ,t4", "ABCDEFGHIJKLMNOPQRSTUVWXY,t5")
            AppState.MaxModalities = 50
            AppState._setupCompleted = True : AppState.HasError = True
            SetRoles(builder, VariableRole)
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Assert.Contains("8582794708583978693858397344858278910Sex858397344858279445", builder.txtOutput.Text)
            Assert.Contains("8582794708583978694858397344858278910Sex858397344858279628", builder.txtOutput.Text)
            Assert.DoesNotContain("8582794708583978695", builder.txtOutput.Text)
            ' The lower panel holding the output box opens to show the errors.
            Assert.False(builder.SplitContainerSlot6.Panel2Collapsed)
            Assert.False(builder.btnScreening.Enabled)
            builder.Close()
        End Sub

        ''' <summary>With no variable column and more texts than MaxModalities, the first half of the texts gets one value and the rest the other; a star in a text becomes an ampersand.</summary>
        <Fact>
        Public Sub WithoutAVariableTheTextsAreSplitIntoTwoHalvesOverTheModeLimit()
            Dim builder As FormBuilder = BuilderOf({"Note,Text"}.Concat(Enumerable.Range(1, 7).Select(Function(i) "n,text " & i & " *")).ToArray())
            AppState.MaxModalities = 3
            AppState._setupCompleted = True : AppState.HasError = True
            SetRoles(builder, OtherRole)
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            AppState.MaxModalities = 50
            ' Only the text column is coloured light green; the column of the other role is light yellow.
            Assert.Equal(Color.LightYellow, builder.gvExcel.Columns(1).DefaultCellStyle.BackColor)
            Dim texts As String() = File.ReadAllText(builder.OpenDialogTemplate.FileName & "858279705").Split({"858279931"}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(7, texts.Length)
            Assert.All(texts.Take(3), Sub(t) Assert.Contains("858279870", t))
            Assert.All(texts.Skip(3), Sub(t) Assert.Contains("858279833", t))
            Assert.Contains("text 7 &", texts(6))
            builder.Close()
        End Sub

        ''' <summary>The variable manager opened on the builder, whose Sex column is a variable.</summary>
        Private Shared Function ManagerOn(builder As FormBuilder) As VariableManagerForm
            SetRoles(builder, VariableRole)
            Dim manager As New VariableManagerForm(builder)
            manager.Show()
            Application.DoEvents()
            Return manager
        End Function

        ''' <summary>Adds a new variable in the manager, as its add buttons do, with the given values.</summary>
        Private Shared Sub AddVariable(manager As VariableManagerForm, name As String, ParamArray values() As String)
            CType(Member(manager, "txtAddVar"), TextBox).Text = name
            CType(Member(manager, "btnAddVar"), Button).PerformClick()
            CType(Member(manager, "lbVarsManager"), ListBox).SelectedItem = name
            For Each value As String In values
                CType(Member(manager, "txtAddMode"), TextBox).Text = value
                CType(Member(manager, "btnAddMode"), Button).PerformClick()
            Next
        End Sub

        ''' <summary>A value added in the variable manager takes the builder's value list, its variable pick and the texts shown for the picked value back together.</summary>
        <Fact>
        Public Sub VariableManagerNewValueTakesBackTheBuilderDetailWithItsLists()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Dim manager As VariableManagerForm = ManagerOn(builder)
            builder.lbVars.SelectedItem = "Sex"
            builder.lbModes.SelectedIndex = 1
            Assert.Equal({"text number 2", "text number 4", "text number 6"}, builder.txtCorpusDetail.Lines)
            CType(Member(manager, "lbVarsManager"), ListBox).SelectedItem = "Sex"
            CType(Member(manager, "txtAddMode"), TextBox).Text = "X"
            CType(Member(manager, "btnAddMode"), Button).PerformClick()
            Assert.Equal(String.Empty, builder.txtCorpusDetail.Text)
            manager.Close()
            builder.Close()
        End Sub

        ''' <summary>The variable manager refuses a name already listed in another case and a name over 25 characters, on a
        ''' Turkish system too (there ToUpper gave City's i the dotted capital, and CITY went in beside it).</summary>
        <Fact>
        Public Sub VariableManagerRefusesAListedNameInAnotherCaseAndAnOverlongName()
            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("tr-TR")
            Try
                Dim builder As FormBuilder = BuilderWith("City,Text", 6)
                Dim manager As VariableManagerForm = ManagerOn(builder)
                Dim names As ListBox = CType(Member(manager, "lbVarsManager"), ListBox)
                For Each name As String In {"CITY", New String("a"c, 26)}
                    CType(Member(manager, "txtAddVar"), TextBox).Text = name
                    Assert.Single(ShownBy(Sub() CType(Member(manager, "btnAddVar"), Button).PerformClick()))
                Next
                Assert.Equal({"City"}, names.Items.Cast(Of String)())
                manager.Close()
                builder.Close()
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Sub

        ''' <summary>The manager refuses a value typed again in another case when the listed one keeps a trailing space (as an
        ''' Excel cell keeps it), as it refuses names: the corpus trims both into one value. So it does on a Turkish system.</summary>
        <Fact>
        Public Sub VariableManagerRefusesAListedValueWithATrailingSpaceTypedAgain()
            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("tr-TR")
            Try
                Dim builder As FormBuilder = BuilderOf("Sex,Text", "Lima,t1", "Roma,t2")
                builder.m_ExcelTable.Rows(0)("Sex") = "Lima "
                Dim manager As VariableManagerForm = ManagerOn(builder)
                Dim values As ListBox = CType(Member(manager, "lbModesManager"), ListBox)
                CType(Member(manager, "lbVarsManager"), ListBox).SelectedItem = "Sex"
                CType(Member(manager, "txtAddMode"), TextBox).Text = "LIMA"
                Assert.Single(ShownBy(Sub() CType(Member(manager, "btnAddMode"), Button).PerformClick()))
                ' A value over 25 characters is refused too.
                CType(Member(manager, "txtAddMode"), TextBox).Text = New String("a"c, 26)
                Assert.Single(ShownBy(Sub() CType(Member(manager, "btnAddMode"), Button).PerformClick()))
                Assert.Equal({"Lima ", "Roma"}, values.Items.Cast(Of Object)().Select(Function(v) values.GetItemText(v)))
                manager.Close()
                builder.Close()
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Sub

        ''' <summary>A variable blank on every row, picked after another, shows none of the other's values (the add-value
        ''' check reads the list).</summary>
        <Fact>
        Public Sub VariableManagerShowsNoValuesOfTheLastVariableForABlankOne()
            Dim builder As FormBuilder = BuilderOf("Sex,Empty,Text", "M,,t1", "F,,t2", "M,,t3", "F,,t4")
            builder.gvSelCols.Rows(0).Cells(3).Value = TextRole
            builder.gvSelCols.Rows(0).Cells(2).Value = VariableRole
            builder.gvSelCols.Rows(0).Cells(1).Value = VariableRole
            Dim manager As New VariableManagerForm(builder)
            manager.Show() : Application.DoEvents()
            Dim names As ListBox = CType(Member(manager, "lbVarsManager"), ListBox), values As ListBox = CType(Member(manager, "lbModesManager"), ListBox)
            names.SelectedItem = "Sex"
            Assert.Equal(2, values.Items.Count)
            ShownBy(Sub() names.SelectedItem = "Empty")
            Assert.Empty(values.Items.Cast(Of Object)())
            manager.Close()
            builder.Close()
        End Sub

        ''' <summary>A variable picked in the manager has its first value picked, as the builder's value list has it, so a value
        ''' outside ASCII is refused there as a name is.</summary>
        <Fact>
        Public Sub VariableManagerPicksTheFirstValueOfTheChosenVariable()
            Dim builder As FormBuilder = BuilderOf("Sex,Text", "M" & ChrW(233) & ",t1", "F" & ChrW(233) & ",t2")
            SetRoles(builder, VariableRole)
            Dim manager As New VariableManagerForm(builder)
            manager.Show() : Application.DoEvents()
            Dim names As ListBox = CType(Member(manager, "lbVarsManager"), ListBox), values As ListBox = CType(Member(manager, "lbModesManager"), ListBox)
            Assert.Equal({"858277000F" & ChrW(233) & "858447982"}, ShownBy(Sub() names.SelectedItem = "Sex"))
            Assert.True(manager.IsDisposed)
            builder.Close()
            ' A variable's only value outside ASCII is refused too.
            builder = BuilderOf("Sex,Text", "M" & ChrW(233) & ",t1")
            manager = ManagerOn(builder) : names = CType(Member(manager, "lbVarsManager"), ListBox)
            Assert.Equal({"858277000M" & ChrW(233) & "858447982"}, ShownBy(Sub() names.SelectedItem = "Sex"))
            builder.Close()
        End Sub

        ''' <summary>A file's only variable with a name outside ASCII is refused when picked in the manager, which closes.</summary>
        <Fact>
        Public Sub VariableManagerRefusesTheOnlyVariableWithANameOutsideAscii()
            Dim builder As FormBuilder = BuilderOf("S" & ChrW(233) & "x,Text", "M,t1", "F,t2")
            SetRoles(builder, VariableRole)
            Dim manager As New VariableManagerForm(builder)
            manager.Show() : Application.DoEvents()
            Dim names As ListBox = CType(Member(manager, "lbVarsManager"), ListBox)
            Assert.Equal({"857894349S" & ChrW(233) & "x858447982"}, ShownBy(Sub() names.SelectedIndex = 0))
            Assert.True(manager.IsDisposed)
            builder.Close()
        End Sub

        ''' <summary>A file the manager cannot read as a scheme, XML or text (a tag line shorter than the cut), is refused with
        ''' the XML loader's message, leaves the variables as they were and is left closed, so a scheme can be saved over it.</summary>
        <Fact>
        Public Sub ASchemeFileThatFailsToLoadIsRefusedAndLeftClosed()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Dim manager As VariableManagerForm = ManagerOn(builder)
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
            File.WriteAllText(path, "<a><b>unclosed")
            Assert.Single(ShownBy(Sub() Run(manager, "LoadSchemeFromXml", path)))
            ' A well-formed file with no variable or value element adds no row, so it is refused as empty, not as unreadable.
            File.WriteAllText(path, "<a><b/></a>")
            Assert.Equal({"857891238"}, ShownBy(Sub() Run(manager, "LoadSchemeFromXml", path)))
            File.WriteAllText(path, "#" & vbLf & "#### *Region_North" & vbLf)
            Assert.Equal({"857890921"}, ShownBy(Sub() Run(manager, "LoadSchemeFromText", path)))
            Assert.Equal({"Sex"}, CType(Member(manager, "lbVarsManager"), ListBox).Items.Cast(Of String)())
            ' A tag line as long as the cut is read (it names no variable) with no message.
            File.WriteAllText(path, "#####" & vbLf)
            Assert.Empty(ShownBy(Sub() Run(manager, "LoadSchemeFromText", path)))
            manager.Close()
            builder.Close()
        End Sub

        ''' <summary>The manager's load button for a scheme first sets its open dialog's filter, which is hidden strings here
        ''' and which Mono refuses, so the click fails in that routine before the dialog opens.</summary>
        <Fact>
        Public Sub VariableManagerLoadButtonSetsItsOpenDialogFirst()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Dim manager As VariableManagerForm = ManagerOn(builder)
            Dim failure As Exception = Record.Exception(Sub() CType(Member(manager, "btnLoadVarFromCorpus"), Button).PerformClick())
            Assert.IsType(Of ArgumentException)(failure)
            Assert.Contains("btnLoadVarFromCorpus_Click", failure.StackTrace)
            manager.Close()
            builder.Close()
        End Sub

        ''' <summary>Applying a new variable that has a single value asks first; cancelling leaves the builder's variables as they were.</summary>
        <Fact>
        Public Sub VariableManagerAsksBeforeApplyingAVariableWithOneValue()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Dim manager As VariableManagerForm = ManagerOn(builder)
            AddVariable(manager, "Region", "North")
            Assert.Single(ShownBy(Sub() CType(Member(manager, "btnApplyChanges"), Button).PerformClick()))
            Assert.Equal({"Sex"}, builder.lbVars.Items.Cast(Of String)())
            Assert.False(manager.IsDisposed)
            manager.Close()
            builder.Close()
        End Sub

        ''' <summary>Deleting a value of a new variable, or of a variable of the file (F on three rows), takes it out of the
        ''' manager's list at one confirmation; the list stays sorted. Deleting a variable added in the manager (confirmed)
        ''' takes it out of the list; a variable of the builder's file is refused.</summary>
        <Fact>
        Public Sub VariableManagerDeletesValuesAndNewVariablesAndRefusesAFileVariable()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Dim manager As VariableManagerForm = ManagerOn(builder)
            Dim values As ListBox = CType(Member(manager, "lbModesManager"), ListBox)
            AddVariable(manager, "Region", "North", "South", "East")
            values.SelectedIndex = values.FindStringExact("South")
            AnsweringDialogs(Sub() CType(Member(manager, "btnDelMode"), Button).PerformClick())
            Assert.Equal({"East", "North"}, values.Items.Cast(Of Object)().Select(Function(v) values.GetItemText(v)))
            ' The value added last (the table's last row) goes as well.
            values.SelectedIndex = values.FindStringExact("East")
            AnsweringDialogs(Sub() CType(Member(manager, "btnDelMode"), Button).PerformClick())
            Assert.Equal({"North"}, values.Items.Cast(Of Object)().Select(Function(v) values.GetItemText(v)))
            CType(Member(manager, "lbVarsManager"), ListBox).SelectedItem = "Sex"
            values.SelectedIndex = values.FindStringExact("F")
            AnsweringDialogs(Sub() CType(Member(manager, "btnDelMode"), Button).PerformClick())
            Assert.Equal({"M"}, values.Items.Cast(Of Object)().Select(Function(v) values.GetItemText(v)))
            Dim names As ListBox = CType(Member(manager, "lbVarsManager"), ListBox)
            Dim delete As Button = CType(Member(manager, "btnDelVar"), Button)
            names.SelectedItem = "Sex"
            Assert.Single(ShownBy(Sub() delete.PerformClick()))
            names.SelectedItem = "Region"
            AnsweringDialogs(Sub() delete.PerformClick())
            Assert.Equal({"Sex"}, names.Items.Cast(Of String)())
            ' Taking the pick away hides the delete button again, with no message.
            names.SelectedItem = "Sex"
            Assert.Empty(ShownBy(Sub() names.SelectedIndex = -1))
            Assert.False(delete.Visible)
            manager.Close()
            builder.Close()
        End Sub

        ''' <summary>The manager's cancel asks first: No keeps it open with its new variable; Yes closes it and the builder
        ''' keeps the variables it had.</summary>
        <Fact>
        Public Sub VariableManagerCancelAsksAndOnYesLeavesTheBuilderVariables()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Dim manager As VariableManagerForm = ManagerOn(builder)
            AddVariable(manager, "Region", "North", "South")
            Dim cancel As Button = CType(Member(manager, "btnCancelChanges"), Button)
            Assert.Single(ShownBy(Sub() cancel.PerformClick()))
            Assert.False(manager.IsDisposed)
            Using answer As New Timer With {.Interval = 200}
                AddHandler answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.DialogResult = DialogResult.Yes)
                answer.Start()
                cancel.PerformClick()
            End Using
            Assert.True(manager.IsDisposed)
            Assert.Equal({"Sex"}, builder.lbVars.Items.Cast(Of String)())
            builder.Close()
        End Sub

        ''' <summary>The manager's save button writes the scheme file under the name confirmed in its save dialog (here it
        ''' stays empty: its first write takes a hidden string as white space, which the writer refuses); a name it cannot
        ''' be written under is told, not passed over as saved.</summary>
        <Fact>
        Public Sub VariableManagerSavesItsSchemeUnderTheConfirmedName()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Dim manager As VariableManagerForm = ManagerOn(builder)
            Dim path As String = IO.Path.Combine(ExportFolder(), "scheme.lbl")
            CType(Member(manager, "saveFileDialog1"), SaveFileDialog).FileName = path
            ' A scheme of the file's one variable is saved too.
            AnsweringDialogs(Sub() CType(Member(manager, "btnSaveScheme"), Button).PerformClick())
            Assert.True(File.Exists(path)) : File.Delete(path)
            AddVariable(manager, "Region", "North", "South")
            AnsweringDialogs(Sub() CType(Member(manager, "btnSaveScheme"), Button).PerformClick())
            Assert.True(File.Exists(path))
            CType(Member(manager, "saveFileDialog1"), SaveFileDialog).FileName = ExportFolder()
            Assert.Single(ShownBy(Sub() Run(manager, "saveFileDialog1_FileOk", manager, New System.ComponentModel.CancelEventArgs())))
            manager.Close()
            builder.Close()
        End Sub

        ''' <summary>The manager draws its variables in its legend's colours: a variable of the builder's file white, a
        ''' variable added in the manager yellow, and so the only (blank) entry of the new variable's value list.</summary>
        <Fact>
        Public Sub VariableManagerDrawsFileAndNewVariablesInTheLegendColours()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Dim manager As VariableManagerForm = ManagerOn(builder)
            AddVariable(manager, "Region")
            Dim names As ListBox = CType(Member(manager, "lbVarsManager"), ListBox)
            Dim colours As New List(Of Integer)
            For index As Integer = 0 To 1
                Using picture As New Bitmap(200, 20), drawing As Graphics = Graphics.FromImage(picture)
                    Run(names, "OnDrawItem", New DrawItemEventArgs(drawing, names.Font, New Rectangle(0, 0, 200, 20), index, DrawItemState.None))
                    colours.Add(picture.GetPixel(199, 19).ToArgb())
                End Using
            Next
            Assert.Equal({Color.White.ToArgb(), Color.Yellow.ToArgb()}, colours.ToArray())
            Dim values As ListBox = CType(Member(manager, "lbModesManager"), ListBox)
            Using picture As New Bitmap(200, 20), drawing As Graphics = Graphics.FromImage(picture)
                Run(values, "OnDrawItem", New DrawItemEventArgs(drawing, values.Font, New Rectangle(0, 0, 200, 20), 0, DrawItemState.None))
                Assert.Equal(Color.Yellow.ToArgb(), picture.GetPixel(199, 19).ToArgb())
            End Using
            manager.Close()
            builder.Close()
        End Sub

        ''' <summary>The separator picked in the builder's list reads a CSV of semicolons into its columns, which the
        ''' first entry, the comma, reads as one.</summary>
        <Fact>
        Public Sub TheSeparatorPickedInTheListReadsTheCsvIntoItsColumns()
            Dim builder As FormBuilder = BuilderOf("Sex;Text", "M;t1", "F;t2")
            ' A CSV file shows the separator list and the exclusion checkbox.
            Assert.True(builder.ComboBoxSlot42.Visible)
            Assert.True(builder.CheckBoxSlot36.Visible)
            Assert.Equal({"Sex;Text"}, builder.m_ExcelTable.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
            builder.ComboBoxSlot42.SelectedItem = "Semicolon (;)"
            builder.BtnSixth.PerformClick()
            Assert.Equal({"Sex", "Text"}, builder.m_ExcelTable.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
            Assert.Equal("t2", builder.m_ExcelTable.Rows(1)("Text"))
            builder.Close()
        End Sub

        ''' <summary>A column among the first five left without a role stops the export at a message: no corpus is written.</summary>
        <Fact>
        Public Sub AColumnLeftWithoutARoleStopsTheExport()
            Dim builder As FormBuilder = BuilderOf("Sex,Note,Text", "M,n,t1", "F,n,t2")
            builder.gvSelCols.Rows(0).Cells(3).Value = TextRole
            builder.gvSelCols.Rows(0).Cells(1).Value = VariableRole
            Assert.Single(ShownBy(Sub() builder.btnExportExcel.PerformClick()))
            Assert.False(File.Exists(builder.OpenDialogTemplate.FileName & "858279705"))
            ' The export never started: it would have coloured the text column before its own checks.
            Assert.Equal(Color.Empty, builder.gvExcel.Columns(3).DefaultCellStyle.BackColor)
            builder.Close()
            ' The first column left without a role stops it too, at the same message.
            AppState.MaxModalities = 50
            builder = BuilderOf("Note,Sex,Text", "n,M,t1", "n,F,t2")
            builder.gvSelCols.Rows(0).Cells(3).Value = TextRole
            builder.gvSelCols.Rows(0).Cells(2).Value = VariableRole
            Assert.Equal({"858278054"}, ShownBy(Sub() builder.btnExportExcel.PerformClick()))
            Assert.False(File.Exists(builder.OpenDialogTemplate.FileName & "858279705"))
            ' So does the last column, here the text column taken back to no role.
            builder.gvSelCols.Rows(0).Cells(1).Value = OtherRole
            builder.gvSelCols.Rows(0).Cells(3).Value = Marker
            Assert.Equal({"858278054"}, ShownBy(Sub() builder.btnExportExcel.PerformClick()))
            builder.Close()
            ' A one-column file with its column left without a role stops at the same message (the pick check reads that column's cell).
            AppState.MaxModalities = 50
            builder = BuilderOf("Text", "t1", "t2")
            Assert.Equal({"858278054"}, ShownBy(Sub() builder.btnExportExcel.PerformClick()))
            builder.Close()
            ' A column after the fifth left without a role is not checked: the export goes on and writes the corpus.
            AppState.MaxModalities = 50
            builder = BuilderOf("A,B,C,D,E,Note,Text", "a,b,c,d,e,n,t1", "a,b,c,d,e,n,t2")
            For column As Integer = 1 To 5 : builder.gvSelCols.Rows(0).Cells(column).Value = OtherRole : Next
            builder.gvSelCols.Rows(0).Cells(7).Value = TextRole
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Assert.True(File.Exists(builder.OpenDialogTemplate.FileName & "858279705"))
            ' Only the columns of the other role are coloured light yellow: the column left without a role keeps no colour.
            Assert.Equal(Color.Empty, builder.gvExcel.Columns(6).DefaultCellStyle.BackColor)
            ' The role cell over the tick column left at the marker stops it, as the others do.
            builder.gvSelCols.Rows(0).Cells(0).Value = Marker
            Assert.Equal({"858278054"}, ShownBy(Sub() builder.btnExportExcel.PerformClick()))
            builder.Close()
        End Sub

        ''' <summary>Widening a column of the data grid widens the role cell above it, and scrolling the data grid sideways
        ''' scrolls the role and name rows with it.</summary>
        <Fact>
        Public Sub WideningOrScrollingTheDataGridMovesItsRoleCells()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            builder.gvExcel.Columns(2).Width = 2400
            Assert.Equal(2400, builder.gvSelCols.Columns(2).Width)
            Run(builder.gvExcel, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 0, 40, ScrollOrientation.HorizontalScroll))
            Assert.Equal({40, 40}, {builder.gvSelCols.HorizontalScrollingOffset, builder.gvSelNameCol.HorizontalScrollingOffset})
            builder.Close()
        End Sub

        ''' <summary>The builder's open button first sets its open dialog's filter, which is hidden strings here and which Mono
        ''' refuses: the button then lets go of the table shown and says so, as for a file it cannot read.</summary>
        <Fact>
        Public Sub TheOpenButtonThatCannotOpenItsDialogClearsTheTable()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            Assert.Equal({"858278081"}, ShownBy(Sub() builder.BtnPrimary.PerformClick()))
            Assert.Equal(0, builder.gvExcel.ColumnCount)
            Assert.False(builder.btnExportExcel.Enabled)
            builder.Close()
        End Sub

        ''' <summary>The corpus button opens the corpus the export wrote, which needs xdg-open, not installed here: the
        ''' failure names the button's routine.</summary>
        <Fact>
        Public Sub TheCorpusButtonOpensTheExportedCorpus()
            Dim builder As FormBuilder = BuilderWith("Sex,Text", 6)
            SetRoles(builder, VariableRole)
            AppState._setupCompleted = True : AppState.HasError = True
            ' A first export that fails (a folder holds the corpus's name) opens the lower panel to show its message.
            Dim folder As String = Directory.CreateDirectory(builder.OpenDialogTemplate.FileName & "858279705").FullName
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Assert.False(builder.SplitContainerSlot6.Panel2Collapsed)
            Directory.Delete(folder)
            ShownBy(Sub() builder.btnExportExcel.PerformClick())
            Assert.True(File.Exists(AppState.FilePaths(19)))
            ' A grid of fewer than 20 rows gets no CSV beside the corpus.
            Dim name As String = builder.OpenDialogTemplate.FileName
            Assert.False(File.Exists(Strings.Left(name, Len(name) - 4) & "858279912"))
            Dim failure As Exception = Record.Exception(Sub() builder.TastoCorpusDis.PerformClick())
            Assert.IsType(Of ComponentModel.Win32Exception)(failure)
            Assert.Contains("TastoCorpusDis_Click", failure.StackTrace)
            builder.Close()
        End Sub

        ''' <summary>The builder opens at the size it had when it was last closed.</summary>
        <Fact>
        Public Sub TheBuilderOpensAtTheSizeItWasLastClosedAt()
            For Each size As Size In {New Size(900, 640), New Size(901, 641)}
                Dim builder As New FormBuilder()
                builder.Show()
                builder.Size = size
                ' Mono's window takes the new size from the X server a moment later.
                For wait As Integer = 1 To 50
                    Application.DoEvents()
                    If builder.RestoreBounds.Size = size Then Exit For
                    Threading.Thread.Sleep(20)
                Next
                builder.Close()
                builder = New FormBuilder()
                builder.Show()
                Assert.Equal(size, builder.Size)
                builder.Close()
            Next
        End Sub

        ''' <summary>The chart window's gallery switch turns the gallery off and on in turn.</summary>
        <Fact>
        Public Sub ChartWindowGallerySwitchTurnsTheGalleryOffAndOn()
            Using form As New MainForm9()
                Dim before As Boolean = form.GalleryPanel.Enabled
                Run(form.GalleryPicture, "OnClick", EventArgs.Empty)
                Assert.NotEqual(before, form.GalleryPanel.Enabled)
                Run(form.GalleryPicture, "OnClick", EventArgs.Empty)
                Assert.Equal(before, form.GalleryPanel.Enabled)
            End Using
        End Sub

        ''' <summary>The chart window lays itself out when activated (OnFormActivated, which its load's last line also calls) and
        ''' keeps its gallery at its right edge when the user resizes it (ResizeContent, called by both and by the search-box switches).</summary>
        <Fact>
        Public Sub ChartWindowKeepsItsGalleryAtTheRightEdgeWhenResized()
            Using form As New MainForm9()
                ' Shown without its load, which reads the database.
                RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "InitializeForm"), EventHandler)
                form.Show()
                Run(form, "OnActivated", EventArgs.Empty)
                Assert.Equal(form.ClientSize.Width, form.ContentPanel.Right)
                form.Size = New Size(1000, 700)
                Assert.Equal(form.ClientSize.Width, form.ContentPanel.Right)
                Assert.Equal(form.ClientSize.Height, form.MainPanel.Bottom)
            End Using
        End Sub

        ''' <summary>A pick in the chart window's ScaleComboBox goes through the bubble chart's case check
        ''' (ValidateAndShowBubbleChart, which the first commit's case-box handlers call with ScaleComboBox as sender), not
        ''' the word map: with x below y it goes on to read the category table, which needs the server here.</summary>
        <Fact>
        Public Sub ChartWindowScalePickRunsTheBubbleChartCaseCheck()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            Using form As New MainForm9()
                GetType(MainForm9).GetField("_baseLimit", Flags).SetValue(form, 10S)   ' as the load sets it in open mode
                form.LayoutComboBox.Items.AddRange({" 1", " 2"}) : form.LayoutComboBox.SelectedIndex = 0
                form.ModeComboBox.Items.AddRange({" 1", " 2"}) : form.ModeComboBox.SelectedIndex = 1
                form.ScaleComboBox.Items.AddRange({"first", "second"})
                AppState.emu = 0 : AppState.BubbleActive = False
                ' Its first read looks for the categories' sums row.
                WithEventsOn(Sub() Assert.Matches("HasSumsRow[\s\S]*ValidateAndShowBubbleChart", FailureWithoutServer(Sub() form.ScaleComboBox.SelectedIndex = 1).StackTrace))
                ' Outside modes 3 and 10 the check leaves the bubble chart unmarked.
                Assert.False(AppState.BubbleActive)
                ' A case below 1 or above the bound is refused, each box with its own message.
                AppState.Messages(835) = "x out of range" : AppState.Messages(919) = "y out of range"
                form.LayoutComboBox.Items.Add(" 0") : form.LayoutComboBox.SelectedIndex = 2
                Assert.Equal({"x out of range"}, ShownBy(AddressOf form.ValidateAndShowBubbleChart))
                form.ModeComboBox.Items.Add(" 11") : form.ModeComboBox.SelectedIndex = 2 : form.LayoutComboBox.SelectedIndex = 0
                Assert.Equal({"y out of range"}, ShownBy(AddressOf form.ValidateAndShowBubbleChart))
                ' An x case equal to the bound passes its check: with y above the bound only y is refused.
                form.LayoutComboBox.Items.Add(" 10") : form.LayoutComboBox.SelectedIndex = 3
                Assert.Equal({"y out of range"}, ShownBy(AddressOf form.ValidateAndShowBubbleChart))
                ' In modes 3 and 10 the check marks the bubble chart before it looks at the cases.
                For Each mode As Integer In {3, 10}
                    AppState.emu = mode : ShownBy(AddressOf form.ValidateAndShowBubbleChart) : AppState.emu = 0
                    Assert.True(AppState.BubbleActive) : AppState.BubbleActive = False
                Next
                ' With one chart on show (the window shown without its load, which reads the database), a new case in either
                ' case box (RefreshStatus, RefreshMessages) first clears the chart's stored setting, which needs the server here.
                RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "InitializeForm"), EventHandler)
                form.Show() : form.AnnotatedChart.Visible = True : form.AlternateChart.Visible = False
                WithEventsOn(Sub()
                                 Assert.Contains("RefreshStatus", FailureWithoutServer(Sub() form.LayoutComboBox.SelectedIndex = 1).StackTrace)
                                 Assert.Contains("RefreshMessages", FailureWithoutServer(Sub() form.ModeComboBox.SelectedIndex = 0).StackTrace)
                             End Sub)
                ' While events are off (as during the load) a new case runs nothing.
                Assert.Null(Record.Exception(Sub() form.ModeComboBox.SelectedIndex = 1))
            End Using
        End Sub

        ''' <summary>A user's pick in the chart window's map-kind list (SecondaryComboBox) draws the map of that kind, as the
        ''' gallery's map items do after setting the list (the first commit calls ApplySelection with it as sender): each
        ''' map's first step, its range check, answers here (its bound, set by no file, refuses even position 1).</summary>
        <Fact>
        Public Sub ChartWindowMapKindPickDrawsThatMap()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.Messages(1247) = "second map" : AppState.Messages(835) = "out of range"
            Using form As New MainForm9()
                form.SecondaryComboBox.Items.AddRange({"first map", "second map"})
                form.LayoutComboBox.Text = "1" : form.ModeComboBox.Text = "1"
                form.SecondaryComboBox.SelectedIndex = 0
                WithEventsOn(Sub() Assert.Equal({"out of range"}, ShownBy(Sub() Run(form.SecondaryComboBox, "OnSelectionChangeCommitted", EventArgs.Empty))))
                form.SecondaryComboBox.SelectedIndex = 1
                WithEventsOn(Sub() Assert.Equal({"out of range"}, ShownBy(Sub() Run(form.SecondaryComboBox, "OnSelectionChangeCommitted", EventArgs.Empty))))
                ' Under a bound of 5 (ChangeRadius, the cluster word limit) each map refuses a position that is not a number
                ' in either box, and a second position above the bound, with that box's message: the word map any text that
                ' is not a number (IsNumeric), the second map any text that is not a plain number.
                AppState.Messages(919) = "second out of range"
                AppState.ChangeRadius = 5 : AppState.Limit_of_number_of_words_in_cluster_analysis = 5
                Try
                    For Each map As Integer In {0, 1}
                        form.SecondaryComboBox.SelectedIndex = map
                        Dim text As String = If(map = 0, "1x", "x")
                        For Each positions In {Tuple.Create(text, "2", "out of range"), Tuple.Create("1", "6", "second out of range"), Tuple.Create("1", text, "second out of range")}
                            form.LayoutComboBox.Text = positions.Item1 : form.ModeComboBox.Text = positions.Item2
                            WithEventsOn(Sub() Assert.Equal({positions.Item3}, ShownBy(Sub() Run(form.SecondaryComboBox, "OnSelectionChangeCommitted", EventArgs.Empty))))
                        Next
                        ' Position 1 in both boxes passes both checks: the map goes on to its first read, which needs the server here.
                        form.LayoutComboBox.Text = "1" : form.ModeComboBox.Text = "1"
                        WithEventsOn(Sub() FailureWithoutServer(Sub() Run(form.SecondaryComboBox, "OnSelectionChangeCommitted", EventArgs.Empty)))
                    Next
                    ' The second map refuses, too, a position that only starts with a number.
                    form.SecondaryComboBox.SelectedIndex = 1 : form.LayoutComboBox.Text = "1x" : form.ModeComboBox.Text = "2"
                    WithEventsOn(Sub() Assert.Equal({"out of range"}, ShownBy(Sub() Run(form.SecondaryComboBox, "OnSelectionChangeCommitted", EventArgs.Empty))))
                    ' A bound above 50, even 51, is taken as 50 by either map.
                    AppState.ChangeRadius = 51 : AppState.Limit_of_number_of_words_in_cluster_analysis = 51
                    form.LayoutComboBox.Text = "1" : form.ModeComboBox.Text = "51"
                    For Each map As Integer In {0, 1}
                        form.SecondaryComboBox.SelectedIndex = map
                        WithEventsOn(Sub() Assert.Equal({"second out of range"}, ShownBy(Sub() Run(form.SecondaryComboBox, "OnSelectionChangeCommitted", EventArgs.Empty))))
                    Next
                Finally
                    AppState.ChangeRadius = 0 : AppState.Limit_of_number_of_words_in_cluster_analysis = 0
                End Try
            End Using
        End Sub

        ''' <summary>The chart window's simulation button (PrimaryButton, also the gallery's simulation item) refuses the
        ''' first map kind with its message; the word map starts the simulation.</summary>
        <Fact>
        Public Sub ChartWindowSimulationButtonRefusesTheFirstMapKind()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.Messages(667) = "first map"
            Using form As New MainForm9()
                form.SecondaryComboBox.Items.Add("first map")
                form.SecondaryComboBox.Text = "first map"
                Assert.Equal({StringTable2.awk(858416494)}, ShownBy(Sub() Run(form.PrimaryButton, "OnClick", EventArgs.Empty)))
                ' The word map starts the simulation, which marks ekz(60) while it runs: stopped at its field count (no server
                ' here), it leaves the mark.
                AppState.Messages(672) = "words" : form.SecondaryComboBox.Items.Add("words") : form.SecondaryComboBox.Text = "words"
                Try
                    Assert.Contains("StartSimulation", FailureWithoutServer(Sub() Run(form.PrimaryButton, "OnClick", EventArgs.Empty)).StackTrace)
                    Assert.Equal(StringTable2.awk(858391784), AppState.ekz(60))
                Finally
                    AppState.ekz(60) = String.Empty
                End Try
            End Using
        End Sub

        ''' <summary>The word window's analysis button first counts the corpus's distinct words (ShowRangeWarning, whose
        ''' out-of-range count skips the run); with no server here the count is seen in the failure.</summary>
        <Fact>
        Public Sub WordWindowAnalysisButtonCountsTheDistinctWordsFirst()
            Using form As New MainForm7()
                Assert.Contains("ShowRangeWarning", FailureWithoutServer(Sub() Run(form.AnalysisButton, "OnClick", EventArgs.Empty)).StackTrace)
            End Using
        End Sub

        ''' <summary>The word list's save button (SaveButton) keeps the checked words as a profile: with fewer than five
        ''' checked it says so and stops; with five it asks first, and an answer other than Yes leaves before any read.</summary>
        <Fact>
        Public Sub WordWindowSaveButtonWantsFiveCheckedWordsAndAsksFirst()
            AppState.UnitIndex = 1 : AppState.ItemCheckEnabled = False : AppState.ReadMode = 0
            Using form As New MainForm7()
                form.ItemsList.CheckBoxes = True
                form.ItemsList.Columns.Add("word")
                Dim listHandle As IntPtr = form.ItemsList.Handle
                For Each word As String In {"alpha", "beta", "gamma", "delta", "epsilon"}
                    form.ItemsList.Items.Add(word).Checked = word <> "epsilon"
                Next
                Assert.Equal({""}, ShownBy(Sub() Run(form.SaveButton, "OnClick", EventArgs.Empty)))
                form.ItemsList.Items(4).Checked = True
                Dim asked As String() = ShownBy(Sub() Run(form.SaveButton, "OnClick", EventArgs.Empty))
                Assert.StartsWith("Do you want to show or omit", asked.Single())
                Assert.Equal(0, CInt(AppState.ReadMode))
                ' So does No.
                Using answer As New Timer With {.Interval = 200}
                    AddHandler answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.DialogResult = DialogResult.No)
                    answer.Start()
                    Run(form.SaveButton, "OnClick", EventArgs.Empty)
                End Using
                Assert.Equal(0, CInt(AppState.ReadMode))
            End Using
        End Sub

    End Class

End Namespace
