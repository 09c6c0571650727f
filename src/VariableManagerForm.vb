' Edits a working copy of the builder's variable table. Each column of m_VarsTable is one
' variable, and the cell values in its rows are that variable's values. The Shown handler copies
' the builder's table and variable list. The add and delete buttons and the text or XML scheme
' loaders then change only this copy and the two list boxes, except that adding a value also
' resets some of the builder's controls. Selecting a variable rebuilds m_ModesTable as the
' distinct non-blank values of its column, and that table feeds lbModesManager. Apply pushes new
' variables into the builder's tables and grids and replaces its variable table with the copy.
' Cancel discards the copy, and Save writes it as XML in the layout the XML loader reads.
Imports System.IO
Imports System.Xml

Public NotInheritable Class VariableManagerForm
    ''' <summary>
    ''' The owning builder. Its tables and lists are read on Shown and written by Apply and by
    ''' adding a value.
    ''' </summary>
    Private m_Builder As FormBuilder
    ''' <summary>
    ''' Holds the distinct values of the selected variable and is bound to lbModesManager. It is
    ''' Nothing until a variable is first selected and is rebuilt on every selection change.
    ''' </summary>
    Private m_ModesTable As DataTable
    ''' <summary>
    ''' The working copy. Adding a value appends a row with only that variable's cell set, so most
    ''' cells in the table are DBNull.
    ''' </summary>
    Private m_VarsTable As DataTable
    ''' <summary>
    ''' Set to True when btnAddVar adds a variable.
    ''' </summary>
    Private m_VarAdded As Boolean = False

    ''' <summary>
    ''' Only the builder reference is stored here. The builder's tables are read later, in the Shown
    ''' handler, so they reflect whatever the builder holds at that moment.
    ''' </summary>
    Public Sub New(ByVal builder As FormBuilder)
        InitializeComponent()
        Me.m_Builder = builder
        Me.ApplyLocalizedTexts()
    End Sub

    ''' <summary>
    ''' Each caption goes through Translate with a default, so a failed resource lookup falls back
    ''' to the default text. Any other exception stops the remaining assignments, leaving those
    ''' controls with their designer text, and shows the message.
    ''' </summary>
    Private Sub ApplyLocalizedTexts()
        Try
            Me.Text = Me.Translate(StringTable2.awk(857887828), StringTable2.awk(857887807))
            Me.btnLoadVarFromCorpus.Text = Me.Translate(StringTable2.awk(857887774), StringTable2.awk(857887944))
            Me.toolTipVar.SetToolTip(Me.btnLoadVarFromCorpus, Me.Translate(StringTable2.awk(857887906), StringTable2.awk(857887944)))
            Me.btnSaveScheme.Text = Me.Translate(StringTable2.awk(857887891), StringTable2.awk(857888634))
            Me.toolTipVar.SetToolTip(Me.btnSaveScheme, Me.Translate(StringTable2.awk(857888598), StringTable2.awk(857888634)))
            Me.lblEdit.Text = Me.Translate(StringTable2.awk(857888572), StringTable2.awk(857888541))
            Me.lblLegendItemsExist.Text = Me.Translate(StringTable2.awk(857888757), StringTable2.awk(857888678))
            Me.lblLegendItemsNew.Text = Me.Translate(StringTable2.awk(857888696), StringTable2.awk(857888359))
            Me.lblVarHead.Text = Me.Translate(StringTable2.awk(857888372), StringTable2.awk(858274636))
            Me.lblModesHead.Text = Me.Translate(StringTable2.awk(857888344), StringTable2.awk(857888258))
            Me.lblAddVar.Text = Me.Translate(StringTable2.awk(857888271), StringTable2.awk(857888498))
            Me.lblAddMode.Text = Me.Translate(StringTable2.awk(857888461), StringTable2.awk(857888433))
            Me.btnApplyChanges.Text = Me.Translate(StringTable2.awk(857888397), StringTable2.awk(858274657))
            Me.btnCancelChanges.Text = Me.Translate(StringTable2.awk(857893242), StringTable2.awk(858273986))
            Me.toolTipVar.SetToolTip(Me.btnAddVar, Me.Translate(StringTable2.awk(857893152), StringTable2.awk(858274792)))
            Me.toolTipVar.SetToolTip(Me.btnDelVar, Me.Translate(StringTable2.awk(857893130), StringTable2.awk(857893356)))
            Me.toolTipVar.SetToolTip(Me.btnAddMode, Me.Translate(StringTable2.awk(857893319), StringTable2.awk(858274782)))
            Me.toolTipVar.SetToolTip(Me.btnDelMode, Me.Translate(StringTable2.awk(857893294), StringTable2.awk(857893265)))
        Catch ex As Exception
            MessageBox.Show(StringTable2.awk(858274369) & ex.Message)
        End Try
    End Sub

    Private Sub btnAddVar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddVar.Click
        ' Nothing happens while the builder's grid has no columns.
        If Me.m_Builder.gvExcel.ColumnCount > 0 Then
            Dim yes As Boolean = False
            ' The trimmed name is written back into the box, so the duplicate check and the new
            ' column use it. An all-blank entry then counts as empty.
            Me.txtAddVar.Text = Me.txtAddVar.Text.Trim
            If String.IsNullOrEmpty(Me.txtAddVar.Text) Then
                MessageBox.Show(Me.Translate(StringTable2.awk(857892965), StringTable2.awk(858283927)))
                Exit Sub
            End If

            ' A name that the builder's checkAsciiString rejects gets the same message as an empty
            ' name.
            If Me.m_Builder.checkAsciiString(Me.txtAddVar.Text) Then
                ' The limit allows 1 to 25 characters. A 26-character name reaches the message
                ' below.
                If txtAddVar.Text.Length < 26 Then
                    For Each it As Object In Me.lbVarsManager.Items
                        ' Existing entries are trimmed and both sides are upper-cased with the
                        ' invariant culture. For example, "age" is refused when "Age" is already
                        ' listed.
                        If Me.lbVarsManager.GetItemText(it).Trim.ToUpperInvariant = txtAddVar.Text.ToUpperInvariant Then
                            yes = True
                            Exit For
                        End If
                    Next
                    If Not yes Then
                        Me.m_VarAdded = True
                        ' The new variable appears in the list and becomes an empty column of the
                        ' working copy. The builder itself is not touched until Apply.
                        Me.lbVarsManager.Items.Add(Me.txtAddVar.Text)
                        Me.m_VarsTable.Columns.Add(Me.txtAddVar.Text)
                        Me.txtAddVar.Text = String.Empty
                    Else
                        MessageBox.Show(Me.Translate(StringTable2.awk(857892940), StringTable2.awk(858283996)) & txtAddVar.Text & StringTable2.awk(858397869) & Me.Translate(StringTable2.awk(857892909), StringTable2.awk(858283207)))
                    End If
                Else
                    MessageBox.Show(Me.Translate(StringTable2.awk(857892886), StringTable2.awk(857893119))) ' variable name should not exceed 25 characters
                End If
            Else
                MessageBox.Show(Me.Translate(StringTable2.awk(857892965), StringTable2.awk(858283927)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any exception from the lookup in AppState.LanguageResources for AppState.Culture returns
    ''' default_ instead. Whatever the lookup itself returns is passed through unchanged.
    ''' </summary>
    Private Function Translate(ByVal name As String, ByVal default_ As String) As String
        Try
            Return AppState.LanguageResources.GetString(name, AppState.Culture)
        Catch
            Return default_
        End Try
    End Function

    Private Sub VariableManagerForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Runs each time the form is shown, so every showing restarts from the builder's current
        ' data and drops edits that were never applied.
        Me.lbVarsManager.Items.Clear()
        Me.m_VarsTable = Nothing
        Me.m_ModesTable = Nothing
        ' With no builder table, the copy stays an empty DataTable, so later code can still add
        ' columns to it.
        Me.m_VarsTable = New DataTable
        If Not Me.m_Builder.m_ExcelTableVariables Is Nothing Then
            ' Copy duplicates schema and rows, so edits here do not reach the builder until Apply
            ' assigns a copy back.
            Me.m_VarsTable = Me.m_Builder.m_ExcelTableVariables.Copy
            Me.lbVarsManager.Items.AddRange(Me.m_Builder.lbVars.Items)
        End If
        Me.HelpPictureBox.Visible = True
        Dim tst As String = String.Empty

        ' The help icon's tooltip lists three sample names chosen by AppState.UnitIndex. Any value
        ' other than 1 to 4 leaves the tooltip empty.
        Select Case AppState.UnitIndex
            Case 1
                tst = "1.1_D" & Environment.NewLine & "2.1_BCLBL" & Environment.NewLine & "2.1_BCMP"
            Case 2
                tst = "1.1_LocalCV" & Environment.NewLine & "1.1_ObjectOnt" & Environment.NewLine & "1.1_Level"
            Case 3
                tst = "1.1_D" & Environment.NewLine & "2.1_BcL" & Environment.NewLine & "2.1_BcM"
            Case 4
                tst = "1.1_A" & Environment.NewLine & "2.1.1HC" & Environment.NewLine & "2.1.1H"
            Case Else
        End Select
        Me.toolTipVar.SetToolTip(Me.HelpPictureBox, tst)
    End Sub

    Private Sub lbVarsManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lbVarsManager.Click

    End Sub

    Private Sub lbVarsManager_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbVarsManager.SelectedIndexChanged
        ' Checks the list's current text with checkAsciiString. On failure it shows the text and
        ' closes the form without applying anything.
        For i As Integer = 0 To Me.lbVarsManager.Items.Count - 1
            Dim st As String = Me.lbVarsManager.Text
            If Not Me.m_Builder.checkAsciiString(st) Then
                MessageBox.Show(StringTable2.awk(857894349) & st & StringTable2.awk(858447982))
                Me.Close()
                Exit Sub
            End If
        Next
        Try
            If Me.lbVarsManager.SelectedIndex > -1 Then
                Me.btnDelVar.Visible = True
                Me.pnlAddMode.Visible = True
                ' The table created here is replaced on the next line by the view's result.
                Me.m_ModesTable = New DataTable(Me.lbVarsManager.SelectedItem.ToString)
                Dim view As New DataView(Me.m_VarsTable)
                ' ToTable with distinct set gives a one-column table holding each different value
                ' of the selected variable once, including one DBNull or empty entry if any exist.
                Me.m_ModesTable = view.ToTable(True, Me.lbVarsManager.SelectedItem.ToString)
                ' With more than one row, rows whose cell is DBNull or blank after trimming are
                ' dropped. A single row is kept even when blank. If every row is blank,
                ' CopyToDataTable throws and the Catch below unbinds the list.
                If Me.m_ModesTable.Rows.Count > 1 Then
                    Me.m_ModesTable = (From line As DataRow In Me.m_ModesTable.Rows Where Not line.ItemArray.All(Function(item) (TypeOf item Is System.DBNull) OrElse String.Compare(TryCast(item, String).Trim, String.Empty) = 0)).CopyToDataTable
                End If
                ' Sorting the default view, which the list box shows when bound to the table, puts
                ' the values in order by the variable's column.
                Me.m_ModesTable.DefaultView.Sort = Me.lbVarsManager.SelectedItem.ToString
                If Me.m_ModesTable.Rows.Count > 0 Then
                    ' The binding is cleared before DisplayMember changes, so the new column name
                    ' is never applied to the previous table.
                    Me.lbModesManager.DataSource = Nothing
                    Me.lbModesManager.DisplayMember = Me.lbVarsManager.SelectedItem.ToString
                    Me.lbModesManager.DataSource = Me.m_ModesTable
                End If
            Else
                Me.btnDelVar.Visible = False
                Me.pnlAddMode.Visible = False
            End If
        Catch ex As Exception
            Me.lbModesManager.DataSource = Nothing
            MessageBox.Show(StringTable2.awk(857894322) & ex.Message)
        End Try
        ' Same check as above, applied to the value list's current text after rebinding.
        For i As Integer = 0 To Me.lbModesManager.Items.Count - 1
            Dim st As String = Me.lbModesManager.Text
            If Not Me.m_Builder.checkAsciiString(st) Then
                MessageBox.Show(StringTable2.awk(858277000) & st & StringTable2.awk(858447982))
                Me.Close()
                Exit Sub
            End If

        Next
    End Sub

    Private Sub btnAddMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddMode.Click
        Dim yes As Boolean = False
        Me.txtAddMode.Text = Me.txtAddMode.Text.Trim
        Dim row As DataRow
        Dim rowm As DataRow
        ' The mode text is trimmed above, so blank input is refused here with the empty-value
        ' message.
        If String.IsNullOrEmpty(Me.txtAddMode.Text) Then
            MessageBox.Show(Me.Translate(StringTable2.awk(857894335), StringTable2.awk(858283903)))
            Exit Sub
        End If
        If Me.m_Builder.checkAsciiString(Me.txtAddMode.Text) Then
            ' As for variable names, 1 to 25 characters are allowed.
            If txtAddMode.Text.Length < 26 Then
                If Me.lbVarsManager.SelectedIndex > -1 Then
                    For Each it As Object In Me.lbModesManager.Items
                        ' Case-insensitive match against the displayed values, so "Yes" and "YES"
                        ' count as the same value.
                        If Me.lbModesManager.GetItemText(it).Trim.ToUpperInvariant = Me.txtAddMode.Text.ToUpperInvariant Then
                            yes = True
                            Exit For
                        End If
                    Next
                    If Not yes Then
                        ' One row goes into m_ModesTable for the list and one into m_VarsTable for
                        ' Apply and Save. In both rows only the selected variable's cell is set.
                        row = Me.m_ModesTable.NewRow
                        rowm = Me.m_VarsTable.NewRow
                        row(Me.lbVarsManager.SelectedItem.ToString) = Me.txtAddMode.Text
                        rowm(Me.lbVarsManager.SelectedItem.ToString) = Me.txtAddMode.Text
                        Me.m_ModesTable.Rows.Add(row)
                        Me.m_VarsTable.Rows.Add(rowm)
                        ' Rebinding and Refresh make the new row visible. It is not placed in sort
                        ' order until the list is rebuilt by a new selection.
                        Me.lbModesManager.DataSource = Me.m_ModesTable
                        Me.lbModesManager.DisplayMember = Me.lbVarsManager.SelectedItem.ToString
                        Me.lbModesManager.Refresh()
                        ' The builder's value list, variable selection and detail text are reset
                        ' immediately, before Apply or Cancel, so it shows nothing from its
                        ' previous selection.
                        Me.m_Builder.lbModes.DataSource = Nothing
                        Me.m_Builder.lbModes.Items.Clear()
                        Me.m_Builder.lbVars.SelectedIndex = -1
                        Me.m_Builder.txtCorpusDetail.Text = String.Empty
                        Me.txtAddMode.Text = String.Empty
                    Else
                        MessageBox.Show(Me.Translate(StringTable2.awk(857893990), StringTable2.awk(858283034)) & txtAddMode.Text & StringTable2.awk(858397869) & Me.Translate(StringTable2.awk(857892909), StringTable2.awk(858283207)))
                    End If
                Else
                    MessageBox.Show(Me.Translate(StringTable2.awk(857893952), StringTable2.awk(858283196)))
                End If
            Else
                MessageBox.Show(Me.Translate(StringTable2.awk(857893932), StringTable2.awk(857893909))) 'value label should not exceed 25 characters
            End If
        Else
            MessageBox.Show(Me.Translate(StringTable2.awk(857894335), StringTable2.awk(858283903)))
        End If

    End Sub

    Private Sub ClearData()
        ' A list box's Items cannot be cleared while a DataSource is set, so each binding is
        ' removed first.
        Me.lbModesManager.DataSource = Nothing
        Me.lbModesManager.Items.Clear()
        Me.lbVarsManager.DataSource = Nothing
        Me.lbVarsManager.Items.Clear()
        Me.txtAddVar.Text = String.Empty
        Me.txtAddMode.Text = String.Empty
        ' m_VarsTable is assumed to be non-Nothing here, since the Shown handler always assigns
        ' it. m_ModesTable is Nothing if no variable was ever selected.
        Me.m_VarsTable.Clear()
        Me.m_VarsTable = Nothing
        If Not Me.m_ModesTable Is Nothing Then
            Me.m_ModesTable.Clear()
            Me.m_ModesTable = Nothing
        End If
    End Sub

    Private Sub btnApplyChanges_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApplyChanges.Click
        ' Validates the variable list's current text before any change reaches the builder. On
        ' failure the form closes and nothing is applied.
        For i As Integer = 0 To Me.lbVarsManager.Items.Count - 1
            Dim st As String = Me.lbVarsManager.Text
            If Not Me.m_Builder.checkAsciiString(st) Then
                MessageBox.Show(StringTable2.awk(857894349) & st & StringTable2.awk(858447982))
                Me.Close()
                Exit Sub
            End If

        Next
        Dim bothCheck As String = String.Empty
        Dim check As Integer = 0
        ' For each variable, this counts its distinct non-blank values. For example, values "a",
        ' "a" and "" give the distinct set {a, ""} and a count of 1, so that variable is listed as
        ' having fewer than two values.
        For Each col As DataColumn In Me.m_VarsTable.Columns
            check = 0


            Dim tab As DataTable = Me.m_VarsTable.DefaultView.ToTable(True, col.ColumnName)
            For Each r As DataRow In tab.Rows
                If Not r.ItemArray(0).ToString.Trim = String.Empty Then
                    check += 1
                End If

            Next
            If check < 2 Then
                bothCheck = bothCheck & StringTable2.awk(858740880) & col.ColumnName
            End If
        Next

        Dim msgOK As Boolean
        ' The user is warned about the listed variables. Cancel returns to the form with nothing
        ' applied, and OK continues.
        If Not bothCheck = String.Empty Then
            msgOK = MessageBox.Show(Me, Me.Translate(StringTable2.awk(857894085), StringTable2.awk(857894066)) & StringTable2.awk(858397869) & bothCheck & Me.Translate(StringTable2.awk(857894025), StringTable2.awk(857894777)), _
                                    Me.Translate(StringTable2.awk(857894677), StringTable2.awk(857894901)), _
                                    MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel
            If msgOK Then
                Exit Sub
            End If
        End If

        'keeps the checkbox column values of the main grid and updates the main form variables list

        Dim c As New DataGridViewCheckBoxCell
        ' Column 0 of gvExcel is a checkbox column that is removed below. Its per-row checked
        ' state is saved in t first, so it can be restored after the column is recreated.
        Dim t As New DataTable
        t.Columns.Add(StringTable2.awk(857894852), GetType(Boolean))
        For i As Integer = 0 To Me.m_Builder.gvExcel.Rows.Count - 1
            Dim row As DataRow = t.NewRow
            c = Me.m_Builder.gvExcel.Rows(i).Cells(0)
            ' A row counts as checked only when its cell value's text equals the stored token. A
            ' cell with no value counts as unchecked.
            If ((Not c.Value Is Nothing) AndAlso (c.Value.ToString = StringTable2.awk(858277222))) Then
                row(0) = True
            Else
                row(0) = False
            End If
            t.Rows.Add(row)
        Next
        ' The checkbox column stays out of the grid while variable columns are added and is
        ' reinserted at index 0 afterwards.
        Me.m_Builder.gvExcel.Columns.RemoveAt(0)

        For Each col As Object In Me.lbVarsManager.Items
            ' Only variables the builder's table lacks are added. Each becomes a string column in
            ' both m_ExcelTableVariables and m_ExcelTable.
            If Not Me.m_Builder.m_ExcelTableVariables.Columns.Contains(Me.lbVarsManager.GetItemText(col)) Then
                Me.m_Builder.m_ExcelTableVariables.Columns.Add(Me.lbVarsManager.GetItemText(col), GetType(String))
                Me.m_Builder.m_ExcelTable.Columns.Add(Me.lbVarsManager.GetItemText(col), GetType(String))
                Me.m_Builder.gvExcel.Refresh()

                ' The grid's last column, taken to be the one generated for the new data column
                ' after Refresh, is made not sortable.
                Me.m_Builder.gvExcel.Columns(Me.m_Builder.gvExcel.Columns.Count - 1).SortMode = DataGridViewColumnSortMode.NotSortable
                Dim v As New DataGridViewComboBoxColumn
                ' Each new variable adds a four-choice combo column to gvSelCols, set to the first
                ' choice in row 0, and a text column to gvSelNameCol.
                Dim a() = New Object(3) {StringTable2.awk(858274897), StringTable2.awk(858274848), StringTable2.awk(858274867), StringTable2.awk(858274877)}
                v.Items.AddRange(a)
                Me.m_Builder.gvSelCols.Columns.Add(v)
                Me.m_Builder.gvSelCols.Rows(0).Cells(Me.m_Builder.gvSelCols.Columns.Count - 1).Value = StringTable2.awk(858274897)

                Dim u As New DataGridViewTextBoxColumn
                Me.m_Builder.gvSelNameCol.Columns.Add(u)
                Me.m_Builder.lbVars.Items.Add(Me.lbVarsManager.GetItemText(col))
                Me.txtAddVar.Text = String.Empty
            End If
        Next
        ' The builder's table is replaced by a copy of the working table, carrying over added
        ' values and deleted variables. The later ClearData on the working table does not affect
        ' it.
        Me.m_Builder.m_ExcelTableVariables = Me.m_VarsTable.Copy

        Me.m_Builder.gvExcel.Columns.Insert(0, New DataGridViewCheckBoxColumn)
        Me.m_Builder.gvExcel.Columns(0).HeaderText = StringTable2.awk(858274891)
        ' The new checkbox column takes its width from gvSelCols' first column.
        Me.m_Builder.gvExcel.Columns(0).Width = Me.m_Builder.gvSelCols.Columns(0).Width
        ' States are restored by row index, relying on gvExcel having at least as many rows as
        ' were saved. Convert.ToBoolean parses the "True" or "False" text stored in t.
        For i As Integer = 0 To t.Rows.Count - 1
            Me.m_Builder.gvExcel.Rows(i).Cells(0).Value = Convert.ToBoolean(t.Rows(i)(0).ToString)
        Next
        Me.ClearData()
        Me.Close()
    End Sub

    Private Sub btnCancelChanges_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelChanges.Click
        ' Only a Yes answer discards the working copy and closes. Builder changes already made by
        ' adding a value are not undone.
        Dim ok As Boolean = MessageBox.Show(Me.Translate(StringTable2.awk(857894865), StringTable2.awk(857894784)), _
                 Me.Translate(StringTable2.awk(857887828), StringTable2.awk(857894525)), _
                 MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes
        If ok Then
            Me.ClearData()
            Me.Close()
        End If
    End Sub

    Private Sub btnDelVar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelVar.Click
        If Me.lbVarsManager.SelectedIndex > -1 Then
            ' Variables already present in the builder's table cannot be deleted here, only ones
            ' added in this form.
            If Me.m_Builder.m_ExcelTableVariables.Columns.Contains(Me.lbVarsManager.GetItemText(Me.lbVarsManager.SelectedItem)) Then
                MessageBox.Show(Me.Translate(StringTable2.awk(857894493), StringTable2.awk(857894407)))
                Exit Sub
            End If
            Dim ok As Boolean = MessageBox.Show(Me, Me.Translate(StringTable2.awk(857894604), StringTable2.awk(857894581)), _
                                    Me.Translate(StringTable2.awk(857891196), StringTable2.awk(858740865)), _
                                    MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK
            If ok Then
                ' Removing the column drops its values from every row. Rows that held only this
                ' variable's values remain as all-blank rows.
                Me.m_VarsTable.Columns.Remove(Me.lbVarsManager.GetItemText(Me.lbVarsManager.SelectedItem))
                Me.lbVarsManager.Items.Remove(Me.lbVarsManager.SelectedItem)
                ' m_ModesTable exists here, because the delete button is shown only after a
                ' selection has built it.
                Me.m_ModesTable.Clear()
                Me.txtAddMode.Text = String.Empty

            End If

        End If

    End Sub

    Private Sub btnDelMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelMode.Click
        Dim ok As Boolean
        Dim idVar As Integer = 0
        ok = False
        Dim tempInd As Integer = -1
        If Me.lbModesManager.SelectedIndex > -1 Then
            tempInd = Me.lbVarsManager.SelectedIndex
            ' The selected value's text is used to find matching rows. An empty text skips the
            ' whole deletion.
            Dim selmode As String = Me.lbModesManager.Text
            Dim check As Boolean = String.IsNullOrEmpty(selmode)

            If Not check Then
                ok = True
            End If
            If ok Then
                Dim ok0 As Boolean = MessageBox.Show(Me, Me.Translate(StringTable2.awk(857891164), StringTable2.awk(857891082)), _
                                    Me.Translate(StringTable2.awk(857891196), StringTable2.awk(858740865)), _
                                    MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK
                If ok0 Then
                    Dim t As Integer = Me.m_VarsTable.Rows.Count - 1
                    Me.txtAddMode.Text = String.Empty
                    ' Finds the column index of the selected variable. If no column matches, idVar
                    ' stays 0.
                    For i As Integer = 0 To Me.m_VarsTable.Columns.Count - 1
                        If Me.m_VarsTable.Columns(i).ColumnName = Me.lbVarsManager.GetItemText(Me.lbVarsManager.SelectedItem) Then
                            idVar = i
                            Exit For
                        End If
                    Next

                    ' Scans from the last row and deletes only the first match, which is the last
                    ' row holding that value. For example, with "x" in rows 2 and 5, only row 5
                    ' goes and "x" still appears after the refresh.
                    For i As Integer = t To 0 Step -1
                        If Me.m_VarsTable.Rows(i).ItemArray(idVar).ToString = Me.lbModesManager.GetItemText(Me.lbModesManager.SelectedItem).ToString Then
                            Me.m_VarsTable.Rows(i).BeginEdit()
                            Me.m_VarsTable.Rows(i).Delete()
                            ' AcceptChanges removes the deleted row at once, so it no longer
                            ' counts in Rows or in the distinct view rebuilt below.
                            Me.m_VarsTable.AcceptChanges()
                            Exit For
                        End If

                    Next

                    t = Me.m_ModesTable.Rows.Count - 1
                    For i As Integer = t To 0 Step -1
                        If Me.m_ModesTable.Rows(i).ItemArray(0).ToString = Me.lbModesManager.GetItemText(Me.lbModesManager.SelectedItem).ToString Then
                            Me.m_ModesTable.Rows(i).BeginEdit()
                            Me.m_ModesTable.Rows(i).Delete()
                            Me.m_ModesTable.AcceptChanges()
                            ' Setting the index to -1 and then back to tempInd raises
                            ' SelectedIndexChanged, which rebuilds m_ModesTable from m_VarsTable.
                            ' The value list then shows what remains.
                            Me.lbVarsManager.SelectedIndex = -1
                            Me.m_ModesTable.Clear()

                            Me.lbVarsManager.SelectedIndex = tempInd
                            Exit For
                        End If

                    Next

                End If

            End If

        End If

    End Sub

    Private Sub lbVarsManager_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles lbVarsManager.DrawItem
        e.DrawBackground()
        Dim mySolidBrush As SolidBrush
        Dim myColor As Color
        ' The list is owner-drawn. Variables already in the builder's table are drawn white, or
        ' gray when selected. Variables added in this form are drawn yellow, or orange when
        ' selected.
        Dim selected As Boolean = ((e.State And DrawItemState.Selected) = DrawItemState.Selected)
        Dim index As Integer = e.Index
        ' DrawItem can arrive with index -1, for example for an empty list, and then only the
        ' focus rectangle is drawn.
        If (index >= 0) AndAlso (index < Me.lbVarsManager.Items.Count) Then
            Dim str As String = Me.lbVarsManager.Items.Item(index).ToString
            If Me.m_Builder.m_ExcelTableVariables.Columns.Contains(Me.lbVarsManager.GetItemText(Me.lbVarsManager.Items.Item(index))) Then
                If selected Then
                    myColor = Color.Gray
                Else
                    myColor = Color.White
                End If
            Else
                If selected Then
                    myColor = Color.Orange
                Else
                    myColor = Color.Yellow
                End If
            End If
            mySolidBrush = New SolidBrush(myColor)
            e.Graphics.FillRectangle(mySolidBrush, e.Bounds)
            ' The brush is made for one item and disposed at once. The stock Brushes used for the
            ' text are shared and left alone.
            mySolidBrush.Dispose()
            e.Graphics.DrawString(str, e.Font, If(selected, Brushes.White, Brushes.Black), Me.lbVarsManager.GetItemRectangle(index).Location)
        End If
        e.DrawFocusRectangle()
    End Sub

    Private Sub lbModesManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lbModesManager.Click
    End Sub

    Private Sub lbModesManager_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles lbModesManager.DrawItem
        Try
            Dim exists As Boolean = False
            e.DrawBackground()
            Dim mySolidBrush As SolidBrush
            Dim myColor As Color
            Dim selected As Boolean = ((e.State And DrawItemState.Selected) = DrawItemState.Selected)
            Dim index As Integer = e.Index
            If (index >= 0) AndAlso (index < Me.lbModesManager.Items.Count) Then
                ' Because the list is bound to a DataTable, each item is a DataRowView, and the
                ' value is read from the column named by the selected variable.
                Dim dr As DataRowView = Me.lbModesManager.Items.Item(index) 'the binding object is datarowview
                Dim str As String = dr.Row.Item(Me.lbVarsManager.GetItemText(Me.lbVarsManager.SelectedItem)).ToString

                If (Me.lbVarsManager.SelectedIndex > -1) AndAlso (Me.lbModesManager.Items.Count > 0) Then
                    exists = True
                    Dim tmp As String = String.Empty
                    ' For a variable already in the builder's table, a Select filter built from
                    ' the variable name and this value decides the color. A value found there
                    ' draws white or gray, and one not found draws yellow or orange. For a new
                    ' variable, every value counts as new.
                    If Me.m_Builder.m_ExcelTableVariables.Columns.Contains(Me.lbVarsManager.GetItemText(Me.lbVarsManager.SelectedItem.ToString)) Then
                        tmp = Me.lbVarsManager.GetItemText(Me.lbVarsManager.SelectedItem) & StringTable2.awk(858622022) & str & StringTable2.awk(858460403)
                        Dim r() As DataRow = Me.m_Builder.m_ExcelTableVariables.Select(tmp)
                        If r.Length > 0 Then
                            exists = False
                        Else
                            exists = True
                        End If
                    End If
                    If Not exists Then
                        If selected Then
                            myColor = Color.Gray
                        Else
                            myColor = Color.White
                        End If
                    Else
                        If selected Then
                            myColor = Color.Orange
                        Else
                            myColor = Color.Yellow
                        End If
                    End If
                Else
                    ' With no variable selected, the item is drawn plain white.
                    myColor = Color.White
                End If
                mySolidBrush = New SolidBrush(myColor)
                e.Graphics.FillRectangle(mySolidBrush, e.Bounds)
                mySolidBrush.Dispose()
                e.Graphics.DrawString(str, e.Font, If(selected, Brushes.White, Brushes.Black), Me.lbModesManager.GetItemRectangle(index).Location)
            End If
            ' Any exception while drawing, including one from the Select filter, is swallowed by
            ' the empty Catch, leaving the item as drawn so far.
            e.DrawFocusRectangle()
        Catch
        End Try
    End Sub

    Private Sub LoadSchemeFromText(ByVal kk As String)
        Dim temp As String = String.Empty
        Dim isVarName As Boolean = True
        Try
        ' The file is read in the culture's ANSI code page (Encoding.Default is UTF-8 under Mono).
        Using sr As New StreamReader(kk, System.Text.Encoding.GetEncoding(System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage))
            temp = sr.ReadToEnd
            ' The whole text is held in temp, and the lines are then read back through a
            ' StringReader.
            Dim temp1() As String = temp.Split(ControlChars.Lf)
            Dim dt_ As New DataTable
            Using sr_ControlFile As New StringReader(temp)

                Dim varDescr As String = Nothing
                Dim dr As DataRow = Nothing
                While Not Assign(varDescr, sr_ControlFile.ReadLine) Is Nothing
                    ' Only lines starting with "#" carry data. Their first 5 characters are
                    ' dropped, and if the rest then starts with the table token, checked
                    ' upper-cased, 10 more characters are dropped.
                    If varDescr.IndexOf("#") = 0 Then
                        varDescr = varDescr.Remove(0, 5)
                        If varDescr.ToUpper.IndexOf(StringTable2.awk(858282100)) = 0 Then
                            varDescr = varDescr.Remove(0, 10)
                        End If
                        ' The first "#" line defines the columns. Each space-separated item that
                        ' splits on "_" into exactly two parts, with the first part starting with
                        ' "*", names a column. For example, "*age_3" gives column "age". Names
                        ' already in the working table are skipped.
                        If isVarName Then
                            isVarName = False
                            Dim dataItemName() As String = varDescr.Trim.Split(New Char() {" "c}, StringSplitOptions.None)
                            For Each item As String In dataItemName
                                Dim m As String = String.Empty
                                If Not item = String.Empty Then
                                    Dim varName() As String = item.Split(New Char() {"_"c}, StringSplitOptions.None)
                                    If (varName.Length = 2) AndAlso (Not varName(0) = String.Empty) _
                                        AndAlso (varName(0).IndexOf("*"c) = 0) Then
                                        m = varName(0).Substring(1)
                                        ' The column's type comes from a type name held in the
                                        ' string table.
                                        Dim col As New DataColumn(m, Type.GetType(StringTable2.awk(858415303)))
                                        If Not Me.m_VarsTable.Columns.Contains(m) Then
                                            dt_.Columns.Add(col)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                        ' Every "#" line, including the first, becomes one row. For example,
                        ' "*age_3 *sex_M" sets age to "3" and sex to "M". The first character of
                        ' the left part is always cut off, and items naming an unknown column are
                        ' ignored.
                        dr = dt_.NewRow
                        Dim dataItemValue() As String = varDescr.Trim.Split(New Char() {" "c}, StringSplitOptions.None)
                        For Each item As String In dataItemValue
                            Dim m As String = String.Empty
                            If Not item = String.Empty Then
                                Dim itemValue_ As String() = item.Split(New Char() {"_"c}, StringSplitOptions.None)
                                If (itemValue_.Length = 2) AndAlso (Not itemValue_(0) = String.Empty) Then
                                    m = itemValue_(0).Substring(1)
                                    If dt_.Columns.Contains(m) Then
                                        dr.Item(m) = itemValue_(1)
                                    End If
                                End If
                            End If
                        Next
                        dt_.Rows.Add(dr)
                    End If
                End While
                ' A distinct view of a non-empty table always has at least one row, so each column
                ' of dt_ is added to the list and to the working table.
                If dt_.Rows.Count > 0 Then

                    For i_q As Integer = 0 To dt_.Columns.Count - 1
                        Dim dt_T As DataTable = dt_.DefaultView.ToTable(True, dt_.Columns.Item(i_q).ColumnName)

                        If dt_T.Rows.Count > 0 Then
                            Me.lbVarsManager.Items.Add(dt_.Columns.Item(i_q).ColumnName)
                            Me.m_VarsTable.Columns.Add(dt_.Columns.Item(i_q).ColumnName, GetType(String))
                            ' With no primary key, Merge appends the distinct values as new rows,
                            ' leaving the other columns DBNull, rather than matching existing
                            ' rows.
                            Me.m_VarsTable.Merge(dt_T)
                        End If
                    Next
                    ' The shown values belong to the earlier selection, so they are cleared with it.
                    If Not Me.m_ModesTable Is Nothing Then
                        ' Deselecting raises SelectedIndexChanged with index -1, which hides the
                        ' delete-variable button and the add-value panel.
                        Me.lbVarsManager.SelectedIndex = -1
                        Me.m_ModesTable.Clear()
                    End If

                Else
                    ' Shown when the file had no "#" lines.
                    MessageBox.Show(Me.Translate(StringTable2.awk(857891327), StringTable2.awk(857891238)))
                End If
            End Using
        End Using
        Catch ex As Exception
            ' Any read or parse failure, including a missing file or an unknown column type, ends
            ' in this one message.
            MessageBox.Show(Me, Me.Translate(StringTable2.awk(857891203), StringTable2.awk(857890921)), _
                         Me.Translate(StringTable2.awk(857890884), StringTable2.awk(857890854)))
        End Try

    End Sub

    Private Sub LoadSchemeFromXml(ByVal kk As String)

        Dim dr As DataRow
        Try
            Dim attr As String = String.Empty
            Dim dt As New DataTable
            Using reader As New XmlTextReader(kk)
            ' With no resolver, external entities and DTDs referenced by the file are not fetched.
            reader.XmlResolver = Nothing
            While reader.Read
                If reader.NodeType = XmlNodeType.Element Then
                    ' Each variable element adds a column named by its name attribute, and each
                    ' later value element adds a row under the most recent such column. A value
                    ' element is therefore filed under the variable element read before it.
                    If reader.Name = StringTable2.awk(858274897) Then
                        attr = reader.GetAttribute(StringTable2.awk(858769635))
                        dt.Columns.Add(attr)
                    End If
                End If
                If (reader.NodeType = XmlNodeType.Element) AndAlso (reader.Name = StringTable2.awk(858415767)) Then
                    dr = dt.NewRow
                    ' ReadElementString reads the element's text and moves the reader past its end
                    ' tag before the loop calls Read again.
                    dr(attr) = reader.ReadElementString(StringTable2.awk(858415767))
                    dt.Rows.Add(dr)
                End If
            End While
            End Using

            If dt.Rows.Count > 0 Then
                For i_q As Integer = 0 To dt.Columns.Count - 1
                    Dim dt_T As DataTable = dt.DefaultView.ToTable(True, dt.Columns.Item(i_q).ColumnName)

                    If dt_T.Rows.Count > 0 Then
                        ' Unlike the text loader, a variable that already exists keeps its column
                        ' here, and the file's values are merged into it.
                        If Not Me.m_VarsTable.Columns.Contains(dt.Columns.Item(i_q).ColumnName) Then
                            Me.lbVarsManager.Items.Add(dt.Columns.Item(i_q).ColumnName)
                            Me.m_VarsTable.Columns.Add(dt.Columns.Item(i_q).ColumnName, GetType(String))
                        End If
                        ' The distinct values are appended as rows, so a value already present in
                        ' the working table gains another row with the same value.
                        Me.m_VarsTable.Merge(dt_T)
                    End If
                Next
                If Not Me.m_ModesTable Is Nothing Then
                    Me.lbVarsManager.SelectedIndex = -1
                    Me.m_ModesTable.Clear()
                End If
            Else
                MessageBox.Show(Me.Translate(StringTable2.awk(857891327), StringTable2.awk(857891238)))
            End If
        Catch ex As Exception
            MessageBox.Show(Me, Me.Translate(StringTable2.awk(857891203), StringTable2.awk(857890921)), _
                         Me.Translate(StringTable2.awk(857890884), StringTable2.awk(857890854)))
        End Try


    End Sub

    Private Sub btnLoadVarFromCorpus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoadVarFromCorpus.Click
        Dim kk As String = String.Empty
        ' The filter is the translated label followed by a pattern string from the table.
        Me.openFileDialog1.Filter = Me.Translate(StringTable2.awk(857890867), StringTable2.awk(857890840)) & StringTable2.awk(857891063)

        Me.openFileDialog1.FileName = String.Empty

        If Me.openFileDialog1.ShowDialog = DialogResult.OK Then
            kk = Me.openFileDialog1.FileName
            Dim ext As String = System.IO.Path.GetExtension(kk)
            ' The upper-cased extension is compared with a table string. A match goes to the text
            ' loader, and every other extension goes to the XML loader.
            If ext.ToUpper = StringTable2.awk(858273490) Then
                Me.LoadSchemeFromText(kk)
            Else
                Me.LoadSchemeFromXml(kk)
            End If
        Else

        End If
    End Sub

    Private Sub btnSaveScheme_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveScheme.Click
        For i As Integer = 0 To Me.lbVarsManager.Items.Count - 1
            Dim st As String = Me.lbVarsManager.Text
            If Not Me.m_Builder.checkAsciiString(st) Then
                MessageBox.Show(StringTable2.awk(857894349) & st & StringTable2.awk(858447982))
                Me.Close()
                Exit Sub
            End If

        Next
        ' Writing happens in the dialog's FileOk handler. A table with no variables shows a
        ' message instead of the dialog.
        If Me.m_VarsTable.Columns.Count > 0 Then
            Me.saveFileDialog1.ShowDialog()
        Else
            MessageBox.Show(Me, Me.Translate(StringTable2.awk(857891028), StringTable2.awk(857891001)), _
                                    Me.Translate(StringTable2.awk(857894677), StringTable2.awk(857894901))) 'no scheme is to be saved
        End If
    End Sub


    ''' <summary>
    ''' Writes the layout LoadSchemeFromXml reads: a root element, one variable element per column
    ''' with a name attribute, and one value element per non-blank cell. The element and attribute
    ''' names here and in the loader must stay identical. A write error is shown.
    ''' </summary>
    Private Sub saveFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles saveFileDialog1.FileOk
        Try
            ' A Nothing encoding makes XmlTextWriter write UTF-8 without an encoding attribute in
            ' the declaration.
            Dim x As New XmlTextWriter(Me.saveFileDialog1.FileName, Nothing)
            With x
                .WriteStartDocument()
                .WriteWhitespace(Environment.NewLine)
                .WriteStartElement(StringTable2.awk(857887604))
                .WriteWhitespace(Environment.NewLine)
                For Each col As DataColumn In Me.m_VarsTable.Columns
                    .WriteWhitespace(Chr(9))
                    .WriteStartElement(StringTable2.awk(858274897))
                    .WriteAttributeString(StringTable2.awk(858769635), col.ColumnName)
                    .WriteWhitespace(Environment.NewLine)
                    Dim cou_ As Integer = 0
                    For Each r As DataRow In Me.m_VarsTable.Rows
                        ' DBNull converts to an empty string, so blank cells are not written. A
                        ' variable with no values still gets an empty element.
                        If ((Not r.Item(col).ToString Is Nothing) AndAlso (Not r.Item(col).ToString = String.Empty)) Then
                            .WriteWhitespace(StringTable2.awk(857890968))
                            .WriteElementString(StringTable2.awk(858415767), r.Item(col).ToString)
                            .WriteWhitespace(Environment.NewLine)
                            cou_ += 1
                        End If
                    Next
                    .WriteWhitespace(Chr(9))
                    .WriteEndElement()
                    .WriteWhitespace(Environment.NewLine)
                Next

                .WriteEndElement()
                .WriteWhitespace(Environment.NewLine)
                .WriteEndDocument()
                ' Close flushes and releases the file. It is reached only when every write before
                ' it succeeded.
                .Close()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub openFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles openFileDialog1.FileOk

    End Sub
    ''' <summary>
    ''' Assigns nv to ov and returns it, so the While condition can store ReadLine's result and test
    ''' it in one step. The loop ends when ReadLine returns Nothing at end of input.
    ''' </summary>
    Private Shared Function Assign(Of T)(ByRef ov As T, ByVal nv As T) As T
        ov = nv
        Return nv
    End Function

    Private Sub lbModesManager_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbModesManager.SelectedIndexChanged

    End Sub
End Class
