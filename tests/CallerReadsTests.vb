Namespace GalleFen.Tests

    ''' <summary>
    ''' Written windows give back what their first-commit callers read after they close.
    ''' </summary>
    Public Class CallerReadsTests

        <Fact>
        Public Sub DemoCorpusChosenInMainFormEightIsLookedForInItsLanguageFolder()
            Dim personal As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Dim workFolder As String = personal & StringTable2.GetString(858362245)
            Dim made As Boolean = Not IO.Directory.Exists(workFolder)
            IO.Directory.CreateDirectory(workFolder)
            Try
                AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
                AppState.UnitIndex = 1 : AppState.ResultText = String.Empty : AppState._configLoaded = False
                AppState.PendingCheck = False : AppState.IsVerified = False : AppState.HasError = False
                Using form As New MainForm8()
                    AppState.FormNumber = 1
                    AppState.FilePath = String.Empty
                    AppState.DialogOpen = True  ' as a gallery run from MainForm8.9 leaves it
                    Using closer As New Timer With {.Interval = 200}
                        AddHandler closer.Tick, Sub()
                                                    For Each f As Form In Application.OpenForms
                                                        If f.Modal Then
                                                            Dim demo As FormTabDemo = TryCast(f, FormTabDemo)
                                                            If demo IsNot Nothing Then
                                                                demo.FileBox.Text = IO.Path.Combine("elsewhere", "corpus.txt")
                                                                demo.OkButton.PerformClick()
                                                            ElseIf f.Visible Then
                                                                f.Close()
                                                            End If
                                                            Exit For
                                                        End If
                                                    Next
                                                End Sub
                        closer.Start()
                        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.LegendLabel, New Object() {EventArgs.Empty})
                    End Using
                    ' The first language of the list, its folder and the chosen file's name.
                    Assert.Equal(1, CInt(AppState.LanguageChoice))
                    Assert.Equal(personal & StringTable2.GetString(858362104) & StringTable2.GetString(858362062) & "corpus.txt", AppState.FilePath)
                    Assert.Equal(String.Empty, AppState.ekz(20))
                    ' With no check pending, nothing verified and no configuration, mode one marks the copy unregistered.
                    Assert.True(AppState.HasError)
                End Using
            Finally
                If made Then IO.Directory.Delete(workFolder)
            End Try
        End Sub

        ''' <summary>MainForm10.26's refresh sets ele, runs the document filter's load and stops on False: going back clears it,
        ''' and the refresh reads nothing after the load (with no server here a read would fail).</summary>
        <Fact>
        Public Sub AssociationsRefreshStopsWhenTheDocumentFilterGoesBack()
            AppState.ekz(19) = String.Empty : AppState.ProceedOk = True   ' as MainForm8.6:75 before the same load
            Dim saved = AppState.Connection
            Using closer As New Timer With {.Interval = 200}, form As New MainForm10()
                AddHandler closer.Tick, Sub()
                                            Dim filter = Application.OpenForms.OfType(Of DB_Document_Filter_Form)().FirstOrDefault()
                                            If filter IsNot Nothing AndAlso filter.Modal Then filter.BackButton.PerformClick()
                                        End Sub
                closer.Start()
                AppState.Connection = New System.Data.SqlClient.SqlConnection()
                Try
                    GetType(MainForm10).GetMethod("ConfirmAndRefresh", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {form.RefreshButton, EventArgs.Empty})
                Finally
                    AppState.Connection = saved
                End Try
            End Using
            Assert.False(AppState.ele)
            Assert.False(AppState.ProceedOk)   ' as MainForm8.6:94 reads it
        End Sub

        ''' <summary>The document filter's OK hands MainForm10.26's refresh the variable and value typed (ekz(2), ekz(3)):
        ''' a pick other than the one before goes on to the work tables, so with no server here the load's failure names it; the
        ''' pick loaded before (ekz(9), ekz(10)) loads nothing again.</summary>
        <Fact>
        Public Sub AssociationsRefreshGoesOnWithTheDocumentFilterPick()
            AppState.ekz(19) = String.Empty : AppState.ekz(2) = "sex" : AppState.ekz(3) = "F"
            Using answer As New Timer With {.Interval = 10}, form As New MainForm10()
                AddHandler answer.Tick, Sub()
                                            Dim filter = Application.OpenForms.OfType(Of DB_Document_Filter_Form)().FirstOrDefault()
                                            If filter IsNot Nothing AndAlso filter.Modal Then
                                                filter.VariableBox.Text = "sex" : filter.ValueBox.Text = " M "
                                                filter.OkButton.PerformClick()
                                            End If
                                        End Sub
                answer.Start()
                Dim refresh As MethodInfo = GetType(MainForm10).GetMethod("ConfirmAndRefresh", BindingFlags.NonPublic Or BindingFlags.Instance)
                Assert.Contains("ValidateAndLoadData", FailureWithoutServer(Sub() refresh.Invoke(form, New Object() {form.RefreshButton, EventArgs.Empty})).StackTrace)
                Assert.Equal({"sex", "M"}, {AppState.ekz(2), AppState.ekz(3)})
                Assert.Equal({"sex", "F"}, {AppState.ekz(9), AppState.ekz(10)})   ' the pick before the filter was kept
                AppState.ekz(9) = "sex" : AppState.ekz(10) = "M"
                Assert.Empty(ShownBy(Sub() refresh.Invoke(form, New Object() {form.RefreshButton, EventArgs.Empty})))
                Assert.False(AppState.ele)
                ' Under the marker in ekz(19) a new pick loads nothing either.
                AppState.ekz(19) = StringTable2.GetString(858395886) : AppState.ekz(3) = "F"
                Assert.Empty(ShownBy(Sub() refresh.Invoke(form, New Object() {form.RefreshButton, EventArgs.Empty})))
                Assert.False(AppState.ele)
            End Using
            AppState.ekz(2) = String.Empty : AppState.ekz(3) = String.Empty : AppState.ekz(9) = String.Empty : AppState.ekz(10) = String.Empty : AppState.ekz(19) = String.Empty
        End Sub

        <Fact>
        Public Sub HigherSignificanceChosenInTheOpenOptionsReachesTheReportsReader()
            ' MainForm8.9 opens a new OptionsDialog3; DataImportModule.2 reads FormHost's OptionsForm.
            FormHost.MainForm.OptionsForm.HighThresholdCheckBox.Checked = False
            Dim options As New OptionsDialog3
            options.Show()
            options.HighThresholdCheckBox.Checked = True
            options.ThresholdBox.Value = 60
            AppState.elr(16) = 2   ' as the analysis window leaves it
            options.OkButton.PerformClick()
            Assert.Equal(1, AppState.OpenConfirmed)
            Assert.Equal(60, AppState.elr(1))
            Assert.Equal(1, AppState.elr(16))
            Assert.True(FormHost.MainForm.OptionsForm.HighThresholdCheckBox.Checked)
        End Sub

        ''' <summary>OK takes the dictionary picked (BestDictionary, which MainForm8.5 reads: 2 the personal one).</summary>
        <Fact>
        Public Sub PathDialogOkTakesThePickedDictionaryAndBackCancelsUnderTheNamesEveryCallerTests()
            AppState.BestDictionary = 0
            Dim dialog As New PathDialog
            dialog.Show()
            dialog.SecondOption.Checked = True
            dialog.OkButton.PerformClick()
            Assert.Equal(2, AppState.BestDictionary)
            AppState.DialogCode = 0 : AppState.StepCode = 0 : AppState.ReportOR = 0 : AppState.StatusCode = 0
            Answer(Of PathDialog)(Function(d) d.BackButton)
            Assert.Equal(15, AppState.DialogCode)
            Assert.Equal(15, AppState.StepCode)
            Assert.Equal(15, AppState.ReportOR) : Assert.Equal(15, AppState.StatusCode)
        End Sub

        <Fact>
        Public Sub ColumnCountOfferedByMainFormNineIsTakenWhenConfirmedAndBackEndsTheReport()
            ' MainForm9.9 leaves the table's columns in eqb and the count it proposes (6) in emr, and
            ' clears eqh; OK hands the count back in eqh.
            AppState.eqb = 10 : AppState.emr = 6 : AppState.eqh = 0
            Dim dialog As New ColumnCountDialog
            dialog.Show()
            ' No more columns are offered than the table has.
            Assert.Equal(10, CInt(dialog.ColumnsBox.Maximum))
            dialog.OkButton.PerformClick()
            Assert.Equal(6, AppState.eqh)
            ' Back answers ReadMode 3, with which MainForm9.9 leaves before any analysis.
            AppState.ReadMode = 0
            Answer(Of ColumnCountDialog)(Function(d) d.BackButton)
            Assert.Equal(3, CInt(AppState.ReadMode))
            AppState.ReadMode = 0
        End Sub

        ''' <summary>MainForm7.6's run reads the choice window's answer: OK answers ReadMode 0 (a new run), back 3 (the
        ''' run is given up and the window's buttons put back).</summary>
        <Fact>
        Public Sub WordRunChoiceAnswersANewRunOrBack()
            AppState.ReadMode = 3
            Answer(Of ChoiceDialog)(Function(d) d.OkButton)
            Assert.Equal(0, CInt(AppState.ReadMode))
            Answer(Of ChoiceDialog)(Function(d) d.BackButton)
            Assert.Equal(3, CInt(AppState.ReadMode))
            AppState.ReadMode = 0
        End Sub

        ''' <summary>MainForm7.7's list options: ReadMode is 31 while the dialog is open (its load); OK closes it there, and
        ''' the caller reloads its list; back leaves 35, on which the caller keeps it.</summary>
        <Fact>
        Public Sub ListOptionsOkReloadsTheListAndBackKeepsIt()
            AppState.ReadMode = 0
            Dim dialog As New OptionsDialog
            dialog.Show()
            Assert.Equal(31S, AppState.ReadMode)
            dialog.OkButton.PerformClick()
            Assert.True(dialog.IsDisposed) : Assert.Equal(31S, AppState.ReadMode)
            Answer(Of OptionsDialog)(Function(d) d.BackButton)
            Assert.Equal(35S, AppState.ReadMode)
            AppState.ReadMode = 0
        End Sub

        ''' <summary>MainForm8.6's profile dialog shows the profile name; OK takes the name typed and closes it, back answers ExitCode 4,
        ''' on which the caller stops.</summary>
        <Fact>
        Public Sub ProfileDialogOkTakesTheNameAndBackStopsTheCaller()
            Dim saved As String = AppState.ProfileName
            AppState.ProfileName = "first" : AppState.ExitCode = 0
            Try
                Dim dialog As New ProfileDialog
                dialog.Show()
                Assert.Equal("first", dialog.ProfileBox.Text)
                dialog.ProfileBox.Text = " second "
                dialog.OkButton.PerformClick()
                Assert.False(dialog.Visible)
                Assert.Equal("second", AppState.ProfileName) : Assert.Equal(0, AppState.ExitCode)
                Answer(Of ProfileDialog)(Function(d) d.BackButton)
                Assert.Equal(4, AppState.ExitCode)
            Finally
                AppState.ProfileName = saved : AppState.ExitCode = 0
            End Try
        End Sub

        ''' <summary>DataImportModule.7's settings dialog shows DialogMode; OK closes it, and the caller drops its working
        ''' tables; back answers ReadMode 999, on which the caller keeps them.</summary>
        <Fact>
        Public Sub SettingsDialogOkDropsTheWorkingTablesAndBackKeepsThem()
            Dim mode As Integer = AppState.DialogMode
            AppState.DialogMode = 51 : AppState.ReadMode = 0
            Try
                Dim dialog As New SettingsDialog
                dialog.Show()
                Assert.Equal("51", dialog.ModeLabel.Text)
                dialog.OkButton.PerformClick()
                Assert.True(dialog.IsDisposed) : Assert.Equal(0S, AppState.ReadMode)
                Answer(Of SettingsDialog)(Function(d) d.BackButton)
                Assert.Equal(999S, AppState.ReadMode)
            Finally
                AppState.DialogMode = mode : AppState.ReadMode = 0
            End Try
        End Sub

        ''' <summary>Shows a new dialog of the type and answers it through the button picked.</summary>
        Private Shared Sub Answer(Of T As {Form, New})(button As Func(Of T, Button))
            Dim dialog As New T
            dialog.Show()
            button(dialog).PerformClick()
            Assert.False(dialog.Visible)
        End Sub

    End Class

End Namespace
