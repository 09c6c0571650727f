' Fills the two tab pages of the form with side-by-side frequency grids read from the database, by
' one of three routes. When emn is not 1, it reads stored rows of the "tabelle" table for the
' document number picked in Combo1: into grids 4 and 5 on the second page if IntSettings(15) is 1,
' otherwise into grids 2 and 3 on the first page. When emn is 1, it counts word and lemma rows per
' text directly and shows them in grids 4 and 5. Each route builds its SQL as a string, loads it
' through GetTable, binds the result, and then sets the number format and the widths from
' GridLayout.
Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

#End Region

#Region "TAB 1: FREQUENCIES & TF-IDF"


    ' ***************************************************
    Private Sub LoadGridTables()
        ' W_NAMES_FREQUENCY
        ' ***************************************************

        Dim numDocs As Short
        Dim part1, part2, part11, part22 As DataTable
        Dim passi As Short
        Dim ch1 As String
        Dim nTot, ck, totDocs As Integer
        Dim rep As Byte
        Dim tuttiFiles, parziale As DataTable
        Dim Drw() As String
        Dim domanda As String

        ' The window title falls back to a message text only when no custom title is stored in the
        ' settings.
        If TextSettings(20) = "" Then Me.Text = Messages(1065)

        ' Val reads the leading number of the combo text, so "5 docs" gives 5 and text with no
        ' leading digits gives 0. This value is the document number used by the queries below.
        IntSettings(16) = Val(Combo1.Text)
        ' The first page is removed only when exactly three pages exist, so calling this again
        ' leaves two pages; indexes 0 and 1 below then refer to those two remaining pages.
        If GetTabControl1().TabPages.Count = 3 Then GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(0))


        GetTabControl1().TabPages(0).Text = UCase(Messages(1473))
        GetTabControl1().TabPages(1).Text = UCase(Messages(1474))

        ' When emn is not 1, rows that are already stored are read back; when it is 1, per-text
        ' counts are computed in the queries themselves.
        If Not emn = 1 Then

            ' IntSettings(15) chooses the target: grids 4 and 5 on the second page, or grids 2 and
            ' 3 on the first.
            If IntSettings(15) = 1 Then

                numDocs = IntSettings(16)

                ' Str puts a leading space before a non-negative number, which LTrim removes;
                ' Chr(34) wraps the table name in double quotes.
                ProbePath = "Select * from tabelle where tabella =" &
                       Chr(34) & "PRIMAPARTE" & Chr(34) &
                       " and Documento =" & LTrim(Str(numDocs)) &
                       " and InizioFine=" & LTrim(Str(numDocs)) &
                       "" & LTrim(Str(numDocs)) & ";"
                part1 = GetTable(ProbePath)

                ProbePath = "Select * from tabelle where tabella =" &
                      Chr(34) & "Filtro_TFidf" & Chr(34) &
                      " and Documento =" & LTrim(Str(numDocs)) &
                      " and InizioFine=" & LTrim(Str(numDocs)) &
                      "" & LTrim(Str(numDocs)) & ";"
                part2 = GetTable(ProbePath)
                ' Switching to page 1 brings the tab that holds grids 4 and 5 into view.
                GetTabControl1().SelectedIndex = 1

                GetDataGridView4().DataSource = part1
                GetDataGridView5().DataSource = part2

                ' Column index 2 must exist in the returned table, or this line throws; the format
                ' groups thousands only for numeric cell values.
                GetDataGridView4().Columns(2).DefaultCellStyle.Format = ("###,###,###")

                GetDataGridView5().Columns(2).DefaultCellStyle.Format = ("###,###,###")
                GetDataGridView4().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GetDataGridView5().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                ' Both grids get the same width, and the second is moved to the offset in
                ' GridLayout(1) so the two sit side by side.
                GetDataGridView4().Width = GridLayout(2)
                GetDataGridView5().Width = GridLayout(2)
                GetDataGridView5().Left = GridLayout(1)

                ' The columns take 20, 55 and 25 percent of the grid width; for a 400-pixel grid
                ' that is 80, 220 and 100.
                GetDataGridView4().Columns(0).Width = GetDataGridView4().Width * 20 / 100
                GetDataGridView4().Columns(1).Width = GetDataGridView4().Width * 55 / 100
                GetDataGridView4().Columns(2).Width = GetDataGridView4().Width * 25 / 100

                GetDataGridView5().Columns(0).Width = GetDataGridView5().Width * 20 / 100
                GetDataGridView5().Columns(1).Width = GetDataGridView5().Width * 55 / 100
                GetDataGridView5().Columns(2).Width = GetDataGridView5().Width * 25 / 100

                GetDataGridView4().Refresh()
                GetDataGridView5().Refresh()
            Else

                numDocs = IntSettings(16)

                ' Here the Short is joined with &, which converts it without the leading space
                ' that Str adds, so no trimming is needed.
                ProbePath = "Select * from tabelle where tabella =" &
                       Chr(34) & "PRIMAPARTE" & Chr(34) &
                       " and Documento =" & numDocs & ""
                part11 = GetTable(ProbePath)

                ProbePath = "Select * from tabelle where tabella =" &
                               Chr(34) & "Filtro_TFidf" & Chr(34) &
                               " and Documento =" & numDocs & ""
                part22 = GetTable(ProbePath)
                GetTabControl1().SelectedIndex = 0

                GetDataGridView2().DataSource = part11
                GetDataGridView3().DataSource = part22
                ' Grid 1 is hidden so that only the two filled grids show on this page.
                GetDataGridView1().Visible = False

                GetDataGridView2().Columns(2).DefaultCellStyle.Format = ("###,###,###")
                GetDataGridView3().Columns(2).DefaultCellStyle.Format = ("###,###,###")
                GetDataGridView2().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GetDataGridView3().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                GetDataGridView2().Width = GridLayout(2)
                GetDataGridView3().Width = GridLayout(2)
                GetDataGridView3().Left = GridLayout(1)

                GetDataGridView2().Columns(0).Width = GetDataGridView2().Width * 20 / 100
                GetDataGridView2().Columns(1).Width = GetDataGridView2().Width * 55 / 100
                GetDataGridView2().Columns(2).Width = GetDataGridView2().Width * 25 / 100

                GetDataGridView3().Columns(0).Width = GetDataGridView3().Width * 20 / 100
                GetDataGridView3().Columns(1).Width = GetDataGridView3().Width * 55 / 100
                GetDataGridView3().Columns(2).Width = GetDataGridView3().Width * 25 / 100

                GetDataGridView2().Refresh()
                GetDataGridView3().Refresh()

            End If

        Else ' enn=1

            If Combo1.Text = "Words" Then
                ch1 = "Tot_Words (by Document)"
                rep = Val(Combo1.Text) ' max occurrences
            Else
                ch1 = "Tot_Lemmas (by Document)"
                rep = Val(Combo1.Text) ' max occurrences
            End If
            ' The number of rows in TXT_MASTER becomes totDocs, the upper bound on text ids in the
            ' count queries below.
            ProbePath = "Select Count(*) AS F FROM TXT_MASTER;"
            ' ProbeLength is zeroed before ReadScalar so that totDocs does not start from the
            ' result of an earlier query.
            ProbeLength = 0
            ReadScalar(ProbePath, ProbeLength)
            totDocs = ProbeLength

            ' 3.a numero totale delle parole nel corpus
            passi = 0
            parziale = New DataTable
            tuttiFiles = New DataTable
            ' A setting of 1 selects the queries that join TEXTS with L02_Words and with
            ' L03_Lemmas.
            If LongSettings(16) = 1 Then ' tutti i files
                ' The pieces are joined by String.Concat, and totDocs becomes text when the String
                ' array is built. Each SELECT groups the rows by text id and title and counts
                ' them; HAVING keeps ids up to totDocs and filters the count against rep. UNION
                ' merges the two SELECTs without duplicate rows, and ORDER BY 1,2 sorts by id and
                ' then by title.
                Drw = {"SELECT TEXTS.Id AS Codice, TEXTS.Title AS Nome",
                       ", COUNT(*) AS Frequenze FROM TEXTS INNER JOIN L02_Words ON TEXTS.Id =",
                       "L02_Words.Id_Text GROUP BY  TEXTS.Id, TEXTS.Title HAVING (TEXTS.ID <=", totDocs, ")",
                       " AND (COUNT(*) >=", Trim(Str(rep)), ") UNION",
                       " SELECT TEXTS.Id AS Codice, TEXTS.Title AS Nome, COUNT(*) AS Tokens",
                       " FROM TEXTS INNER JOIN L02_Words ON TEXTS.Id = L02_Words.Id_Text GROUP BY ",
                       " TEXTS.Id, TEXTS.Title HAVING (COUNT(*) >", Trim(Str(rep)), ") AND (TEXTS.ID <=", totDocs, ")",
                       " AND (TEXTS.Id>=", totDocs, "", Trim(Str(rep)), "", totDocs, ")",
                       " AND (TEXTS.Id>=", totDocs, "", Trim(Str(rep)), ") ORDER BY 1,2"}

                ProbePath = String.Concat(Drw)
                parziale = GetTable(ProbePath)

                ' nTot and ck keep the row counts of the two results.
                nTot = parziale.Rows.Count


                ' This is the same query shape run over L03_Lemmas; its result goes to grid 4 and
                ' the L02_Words result goes to grid 5.
                Drw = {"SELECT TEXTS.Id AS Codice, TEXTS.Title AS Nome",
                       ", COUNT(*) AS Frequenze FROM TEXTS INNER JOIN L03_Lemmas ON TEXTS.Id =",
                       "L03_Lemmas.Id_Text GROUP BY  TEXTS.Id, TEXTS.Title HAVING (TEXTS.ID <=", totDocs, ")",
                       " AND (COUNT(*) >=", Trim(Str(rep)), ") UNION",
                       " SELECT TEXTS.Id AS Codice, TEXTS.Title AS Nome, COUNT(*) AS Tokens",
                       " FROM TEXTS INNER JOIN L03_Lemmas ON TEXTS.Id = L03_Lemmas.Id_Text GROUP BY ",
                       " TEXTS.Id, TEXTS.Title HAVING (COUNT(*) >", Trim(Str(rep)), ") AND (TEXTS.ID <=", totDocs, ")",
                       " AND (TEXTS.Id>=", totDocs, "", Trim(Str(rep)), "", totDocs, ")",
                       " AND (TEXTS.Id>=", totDocs, "", Trim(Str(rep)), ") ORDER BY 1,2"}
                ProbePath = String.Concat(Drw)
                tuttiFiles = GetTable(ProbePath)
                ck = tuttiFiles.Rows.Count

            Else
                domanda = ""
                ExecuteCommand(domanda)
                ProbePath = ""
                ExecuteStatement(ProbePath)

                Drw = {"", totDocs, ")", " AND (TEXTS.Id>=", totDocs, "", Trim(Str(rep)),
                       "", Trim(Str(rep)), "", totDocs, ")", " AND (TEXTS.Id>=", totDocs,
                       "", Trim(Str(rep)), "", totDocs, ")", " AND (TEXTS.Id>=", totDocs,
                       "", Trim(Str(rep)), ") ORDER BY 1,2"}

                ProbePath = String.Concat(Drw)
                parziale = GetTable(ProbePath)
                nTot = parziale.Rows.Count


                ' Nome delle forme delle parole 
                Drw = {"", totDocs, ")", " AND (TEXTS.Id>=", totDocs, "", Trim(Str(rep)),
                       "", Trim(Str(rep)), "", totDocs, ")", " AND (TEXTS.Id>=", totDocs,
                       "", Trim(Str(rep)), "", totDocs, ")", " AND (TEXTS.Id>=", totDocs,
                       "", Trim(Str(rep)), ") ORDER BY 1,2"}

                ProbePath = String.Concat(Drw)
                tuttiFiles = GetTable(ProbePath)
                ck = tuttiFiles.Rows.Count
            End If

            GetTabControl1().SelectedIndex = 1

            GetDataGridView4().DataSource = tuttiFiles
            GetDataGridView5().DataSource = parziale

            ' Declaring the third column as Double marks it as numeric for the grid.
            GetDataGridView4().Columns(2).ValueType = Type.GetType("System.Double")
            GetDataGridView5().Columns(2).ValueType = Type.GetType("System.Double")

            GetDataGridView4().Columns(2).DefaultCellStyle.Format = ("###,###,###")
            GetDataGridView5().Columns(2).DefaultCellStyle.Format = ("###,###,###")
            GetDataGridView4().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetDataGridView5().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            GetDataGridView4().Width = GridLayout(2)
            GetDataGridView5().Width = GridLayout(2)
            GetDataGridView5().Left = GridLayout(1)

            ' Only the first two columns are sized, at 55 and 35 percent, so a 500-pixel grid
            ' gives 275 and 175; the count column keeps its own width.
            GetDataGridView4().Columns(0).Width = GetDataGridView4().Width * 55 / 100
            GetDataGridView4().Columns(1).Width = GetDataGridView4().Width * 35 / 100

            GetDataGridView5().Columns(0).Width = GetDataGridView5().Width * 55 / 100
            GetDataGridView5().Columns(1).Width = GetDataGridView5().Width * 35 / 100

            GetDataGridView4().Refresh()
            GetDataGridView5().Refresh()
        End If ' enn=1

        ' After any route, the note text is set, the instruction control is placed at the top
        ' left, and Combo1 is shown so that a new choice can be read on the next call.
        NoteText = Messages(459)
        Istruisci.Top = 40
        Istruisci.Left = 5
        Combo1.Visible = True


    End Sub

#End Region

End Class
