' Shows localized prompts and sets localized captions on the form, choosing both the step and the
' language from numeric codes. ShowStepMessage reads a step code plus AppState.UnitIndex and
' either shows a modal message box, stores a Yes/No answer in the shared _dialogResult field, or
' writes text into form controls. Several texts are built from AppState.Messages entries,
' AppState.ProfileName or the current text of other controls, so callers must set those before
' calling. Callers that ask a question read _dialogResult after the call returns. Every call ends
' by running the tab renderer toggle unless AppState.ReadMode is 986.
Partial Friend NotInheritable Class MainForm7
    Inherits Form

#Region " Adapt other variables "
    ''' <summary>
    ''' The step code e is only read and never assigned, so passing it ByRef has no effect on the
    ''' caller's variable. AppState.UnitIndex picks one of four language variants, 1 to 4. With any
    ''' other UnitIndex, or with e outside 1 to 31, no box appears and no control changes, but the
    ''' tab toggle at the end still runs. Example: e = 2 with UnitIndex = 1 shows the English Yes/No
    ''' question; if the user clicks Yes, _dialogResult holds MsgBoxResult.Yes, and then
    ''' ToggleTabRenderer runs unless ReadMode is 986.
    ''' </summary>
    Private Sub ShowStepMessage(ByRef e As Short)
        'adapt other variables
        Select Case e
            ' Replaces the whole codification header text, so any earlier text in the box is lost.
            ' The closing ">" follows the value of Messages entry 1517.
            Case 1 ' show data column
                Select Case AppState.UnitIndex
                    Case 1 : TextBox_codification.Text = "DATA defined by the column: " & AppState.Messages(1517) & ">"
                    Case 2 : TextBox_codification.Text = "DATA definita dalla colonna: " & AppState.Messages(1517) & ">"
                    Case 3 : TextBox_codification.Text = "DATA definì par la colonne : " & AppState.Messages(1517) & ">"
                    Case 4 : TextBox_codification.Text = "DATA definido por la columna: " & AppState.Messages(1517) & ">"
                End Select

            ' The answer goes to _dialogResult for the caller to read. If UnitIndex is outside 1
            ' to 4, no box appears and _dialogResult keeps whatever value an earlier step left in
            ' it, so a caller may read a stale answer.
            Case 2 ' show category
                Select Case AppState.UnitIndex
                    Case 1 : _dialogResult = MsgBox("Do you want to show or omit show role into your Dictionary and output files ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 2 : _dialogResult = MsgBox("Vuoi mostrare o omettere il ruolo nel tuo dizionario e nei file di output ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 3 : _dialogResult = MsgBox("Vouiou muotrè ou nasconde el rouòl dedin è chemin di sortì ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 4 : _dialogResult = MsgBox("¿Quires mostrar o omitir el rol en tu diccionario y ficheros de salida ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                End Select

            ' This is an information box only; MsgBox returns a value here but it is discarded.
            ' The profile name is upper-cased with UCase before it is placed in the text.
            Case 3 ' codification of category
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("You must define a codification in order to proceed with the elaboration of the " & UCase(AppState.ProfileName) & " role.", MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("Devi codificare il ruolo " & UCase(AppState.ProfileName) & " role.", MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("Il te faut codifieè, mè propri, per podè continuè elaborazzion del rouòl " & UCase(AppState.ProfileName) & " role.", MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("Debes definir una codificación para poder proceder con la elaboración del rol " & UCase(AppState.ProfileName) & " role.", MsgBoxStyle.OkOnly)
                End Select

            ' The name in the message comes from textBox_supplementary at the time of the call,
            ' upper-cased. If that box is empty, the text simply has nothing between the words.
            Case 4 ' codification of supplementary things
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("You must define a codification in order to proceed with the elaboration of " & UCase(textBox_supplementary.Text) & " role.", MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("Devi codificare " & UCase(textBox_supplementary.Text) & " role.", MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("Il te faut codifieè, mè propri, per podè continuè elaborazzion di " & UCase(textBox_supplementary.Text) & " role.", MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("Debes definir una codificación para poder proceder con la elaboración de " & UCase(textBox_supplementary.Text) & " role.", MsgBoxStyle.OkOnly)
                End Select

            Case 5
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("", MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("", MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("", MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("", MsgBoxStyle.OkOnly)
                End Select

            ' Unlike step 2, this box passes "Omit" as the window title. The supplementary name is
            ' inserted as typed, without UCase. The Yes/No answer is kept in _dialogResult.
            Case 6 ' show supplementary things ?
                Select Case AppState.UnitIndex
                    Case 1 : _dialogResult = MsgBox("Do you want to show or omit " & textBox_supplementary.Text & " into your Dictionary and output files ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                    Case 2 : _dialogResult = MsgBox("Vuoi mostrare o omettere " & textBox_supplementary.Text & " into your Dictionary and output files ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                    Case 3 : _dialogResult = MsgBox("Vouiou muotrè ou nasconde " & textBox_supplementary.Text & " into your Dictionary and output files ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                    Case 4 : _dialogResult = MsgBox("¿Quires mostrar o omitir " & textBox_supplementary.Text & " into your Dictionary and output files ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                End Select

            ' Same warning as steps 3 and 4, but with no role name, for callers that have no name
            ' to show.
            Case 7 ' codification of supplementary things
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("You must define a codification ", MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("Bisogna definire una codifica ", MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("Il te faut codifieè, mè propri", MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("Debes definir una codificación", MsgBoxStyle.OkOnly)
                End Select

            ' Takes the section name from TextBox_section at call time, so the caller must fill
            ' that box first.
            Case 8 ' add or edit section
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("Without the section " & TextBox_section.Text & ", the Codification will be not elaborated properly.", MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("Senza la sezione " & TextBox_section.Text & ", the Codification will be not elaborated properly.", MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("Sensa ou pouorzion " & TextBox_section.Text & ", the Codification will be not elaborated properly.", MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("Sin la seción " & TextBox_section.Text & ", the Codification will be not elaborated properly.", MsgBoxStyle.OkOnly)
                End Select

            ' Yes/No answer stored in _dialogResult, with "Omit" as the window title as in steps 6
            ' and 11.
            Case 9 ' ask to replace
                Select Case AppState.UnitIndex
                    Case 1 : _dialogResult = MsgBox("Do you want to replace by ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                    Case 2 : _dialogResult = MsgBox("Vuoi sostituire con ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                    Case 3 : _dialogResult = MsgBox("Vouià tutà quitou è sostituì par ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                    Case 4 : _dialogResult = MsgBox("¿ Quires Sustituir por ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                End Select

            ' Confirmation before a bulk change; the caller decides whether to go on by checking
            ' _dialogResult for Yes.
            Case 10 ' add synonyms to favorite
                Select Case AppState.UnitIndex
                    Case 1 : _dialogResult = MsgBox("Do you really want to add the following synonyms to some favorite words of a sub-dictionary ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 2 : _dialogResult = MsgBox("Vuoi veramente aggiungere questi sinonimi a delle parole preferite che appartengono a un sottodizionario ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 3 : _dialogResult = MsgBox("Vouià inscì con tutà mettrè i synonymi a parole favorite dedin un sou-dizionarì ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 4 : _dialogResult = MsgBox("¿Realmente quieres añadir unos synonimos a las palabras favoritos ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                End Select

            ' Confirmation only; this routine does not clear anything, so the caller must act on a
            ' Yes in _dialogResult.
            Case 11 ' empty favorites
                Select Case AppState.UnitIndex
                    Case 1 : _dialogResult = MsgBox("Do you want to empty this list ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                    Case 2 : _dialogResult = MsgBox("Vuoi pulire la lista ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                    Case 3 : _dialogResult = MsgBox("Vouràrouvinà la lista ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                    Case 4 : _dialogResult = MsgBox("¿Quiere vaciar la lista ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Omit")
                End Select

            ' Appends Messages entry 1210 to the question; the answer is again left in
            ' _dialogResult.
            Case 12 ' replace TEXTBOX_cella WITHout a codifica
                Select Case AppState.UnitIndex
                    Case 1 : _dialogResult = MsgBox("It is likely that you need to replace TEXTBOX_cella with ListBox elements of " & AppState.Messages(1210), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 2 : _dialogResult = MsgBox("Prevedibilmente ci sono delle parole da sostituire con le liste di " & AppState.Messages(1210), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 3 : _dialogResult = MsgBox("Ce semble che bisogna surstitouàr TEXTBOX_cella con elemento d'atro liste " & AppState.Messages(1210), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 4 : _dialogResult = MsgBox("Ha probabilidad que hay que sustituir TEXTBOX_cella con ListBox elementos de " & AppState.Messages(1210), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                End Select

            ' OK-only notice; any return value is discarded, so the caller cannot learn how the
            ' box was closed.
            Case 13 'empty surrounding fields
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("Empty the surrounding fields to proceed with a new division into sub-dictionaries.", MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("Bisogna vuotare le sezioni sottostanti per poter procedere ad un nuovo partizionamento dei sottodizionari.", MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("Il te faut vouià à pòte in vouà è casselle à dessous per podè seperà in novou sou-dizionarì.", MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("Debes vaciar las secciones siguientes para proceder con una nueva divisón en sub-diccionrarios.", MsgBoxStyle.OkOnly)
                End Select

            ' Warning text ends with Messages entry 686, which steps 16 and 14 both use.
            Case 14 'distinct sub-dictionaries
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("Some words appear in more than one of the sub-dictionaries of " & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("Gli stessi vocaboli figurano in due o più sottodizionari del " & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("Bationtou plazzou pì de in sen sou-dizionarì de " & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("Algunas palabras figuran en más de un sub-diccionario de " & AppState.Messages(686), MsgBoxStyle.OkOnly)
                End Select

            ' OK-only notice with no values from state; the wording is fixed for each language.
            Case 15 'previously repartition form file
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("Probably you have defined the repartition into sub-dictionaries for a different set of elements!", MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("Forse è stata indicata la partizione dei sottodizionari per un diverso insieme di parole!", MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("Sta miezzamente segneè nth enveau di fiè o in teou dizionavio datàè in sen set de mot defferèn!", MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("¡Probablamente has definido la división en sub-diccionarios para un otro conjunto de elementos!", MsgBoxStyle.OkOnly)
                End Select

            ' Builds a short notice by putting a fixed word in front of Messages entry 686.
            Case 16 'all elements involved!
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("ALL " & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("TUTTI gli elementi di " & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("TOUTTI elemento de " & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("TODOS los elementos de " & AppState.Messages(686), MsgBoxStyle.OkOnly)
                End Select

            ' Overwrites TextBox_favorites with a label that ends in a colon and a space. A caller
            ' that wants the sub-dictionary name after it must append it once this step returns.
            Case 17 ' show favorite
                Select Case AppState.UnitIndex
                    Case 1 : TextBox_favorites.Text = "Favorites of Sub-Dictionary: "
                    Case 2 : TextBox_favorites.Text = "Favoriti del Sottodizionario: "
                    Case 3 : TextBox_favorites.Text = "Paròlla Favorita de soutoù-dizionarì: "
                    Case 4 : TextBox_favorites.Text = "Favoritos del Sub-Diccionario: "
                End Select
            ' Same pattern as step 1: the whole text of TextBox_codification is replaced, ending
            ' with Messages entry 1517 and ">".
            Case 18 ' show codification panel
                Select Case AppState.UnitIndex
                    Case 1 : TextBox_codification.Text = "Codification of Category " & AppState.Messages(1517) & ">"
                    Case 2 : TextBox_codification.Text = "Codifica della categoria " & AppState.Messages(1517) & ">"
                    Case 3 : TextBox_codification.Text = "Codifficacion de la Catégoria " & AppState.Messages(1517) & ">"
                    Case 4 : TextBox_codification.Text = "Codificación de la Categoría " & AppState.Messages(1517) & ">"
                End Select
            ' All four language branches copy TextBox_new_section into the first column header, so
            ' language makes no difference. UnitIndex must still be 1 to 4 for the header to
            ' change. The grid needs at least one column, because indexing Columns(0) on an empty
            ' collection throws.
            Case 19 ' show section
                Select Case AppState.UnitIndex
                    Case 1 : DataGridView_codified_0.Columns(0).HeaderCell.Value = TextBox_new_section.Text
                    Case 2 : DataGridView_codified_0.Columns(0).HeaderCell.Value = TextBox_new_section.Text
                    Case 3 : DataGridView_codified_0.Columns(0).HeaderCell.Value = TextBox_new_section.Text
                    Case 4 : DataGridView_codified_0.Columns(0).HeaderCell.Value = TextBox_new_section.Text
                End Select
            ' Writes a fixed, localized placeholder into the header of column 0; this also needs
            ' the grid to have at least one column.
            Case 20 ' show [new] section
                Select Case AppState.UnitIndex
                    Case 1 : DataGridView_codified_0.Columns(0).HeaderCell.Value = "[New] Section"
                    Case 2 : DataGridView_codified_0.Columns(0).HeaderCell.Value = "[Nuova] Sezione"
                    Case 3 : DataGridView_codified_0.Columns(0).HeaderCell.Value = "[Navou] Sezzìoun"
                    Case 4 : DataGridView_codified_0.Columns(0).HeaderCell.Value = "[zzzzzNuevo] Sección"
                End Select
            ' Fills TextBox_new_section with a localized default name. Calling step 21 and then
            ' step 19 therefore puts that default name into the grid's first column header.
            Case 21 ' show names
                Select Case AppState.UnitIndex
                    Case 1 : TextBox_new_section.Text = "Company"
                    Case 2 : TextBox_new_section.Text = "Azienda"
                    Case 3 : TextBox_new_section.Text = "Ménaj"
                    Case 4 : TextBox_new_section.Text = "Empresa"
                End Select
            ' UCase upper-cases the fixed title before it replaces the preview box text, so the
            ' box shows only the title.
            Case 22 ' show titles
                Select Case AppState.UnitIndex
                    Case 1 : RichTextBox_preview_current.Text = UCase("Preview: Carrent Codification")
                    Case 2 : RichTextBox_preview_current.Text = UCase("Anteprima Codifica Attuale")
                    Case 3 : RichTextBox_preview_current.Text = UCase("Vista Devanta Codifica de adès")
                    Case 4 : RichTextBox_preview_current.Text = UCase("Vista Previa Codificación actual")
                End Select
            ' Writes to the status label, not the preview box, again upper-cased.
            Case 23 ' show titles
                Select Case AppState.UnitIndex
                    Case 1 : StatusLabel.Text = UCase("Preview: New Codification")
                    Case 2 : StatusLabel.Text = UCase("Anteprima nuova codifica")
                    Case 3 : StatusLabel.Text = UCase("Vista Devant Codifica in Novou")
                    Case 4 : StatusLabel.Text = UCase("Vista Previa Nueva Codificación")
                End Select

            ' The category name comes from Messages entry 714, upper-cased.
            Case 24
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("At least one word of the category " & UCase(AppState.Messages(714)) & " has all his options empty.", MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("Almeno una parola della categoria " & UCase(AppState.Messages(714)) & " has all his options empty.", MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("Di manc' à pàwrbbla de la catégoria " & UCase(AppState.Messages(714)) & " has all his options empty.", MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("Al menos una palabra de la categoria " & UCase(AppState.Messages(714)) & " has all his options empty.", MsgBoxStyle.OkOnly)
                End Select

            ' Renames MoveDownButton's caption; the button's Click handlers are left unchanged.
            Case 25
                Select Case AppState.UnitIndex
                    Case 1 : MoveDownButton.Text = "Current Situation"
                    Case 2 : MoveDownButton.Text = "Situazione attuale"
                    Case 3 : MoveDownButton.Text = "Situazzioun Adè"
                    Case 4 : MoveDownButton.Text = "Situación Actual"
                End Select
            ' The caption of RemoveButton is set in upper case through UCase.
            Case 26
                Select Case AppState.UnitIndex
                    Case 1 : RemoveButton.Text = UCase("Cases")
                    Case 2 : RemoveButton.Text = UCase("Casi")
                    Case 3 : RemoveButton.Text = UCase("Fiès")
                    Case 4 : RemoveButton.Text = UCase("Casos")
                End Select
            ' Units 1, 2 and 4 append a suffix to the current TextBox_cases text, so calling this
            ' step twice appends it twice. Unit 3 replaces the text outright, so repeated calls
            ' give the same result.
            Case 27
                Select Case AppState.UnitIndex
                    Case 1 : TextBox_cases.Text = TextBox_cases.Text & " of the Category "
                    Case 2 : TextBox_cases.Text = TextBox_cases.Text & " della categoria "
                    Case 3 : TextBox_cases.Text = "Di fiès de’ "
                    Case 4 : TextBox_cases.Text = TextBox_cases.Text & " de la Categoria "
                End Select
            ' Steps 28 and 29 both overwrite TextBox_codification_supplementary; whichever runs
            ' last sets what is shown.
            Case 28
                Select Case AppState.UnitIndex
                    Case 1 : TextBox_codification_supplementary.Text = UCase("codification")
                    Case 2 : TextBox_codification_supplementary.Text = UCase("codifica")
                    Case 3 : TextBox_codification_supplementary.Text = UCase("codifìcatiou")
                    Case 4 : TextBox_codification_supplementary.Text = UCase("codificacion")
                End Select
            ' The text ends in a trailing space so that a name appended by the caller is separated
            ' from it.
            Case 29
                Select Case AppState.UnitIndex
                    Case 1 : TextBox_codification_supplementary.Text = "supplementary codification of the "
                    Case 2 : TextBox_codification_supplementary.Text = "codifica aggiuntiva della "
                    Case 3 : TextBox_codification_supplementary.Text = "codifficazzioun agiuntì de’ "
                    Case 4 : TextBox_codification_supplementary.Text = "codificacion de los  "
                End Select

            ' Copies UndoButton's current caption into the first column header, whatever language
            ' it is in. The language branch only gates whether the copy happens.
            Case 30
                Select Case AppState.UnitIndex
                    Case 1 : DataGridView_codified_0.Columns(0).HeaderCell.Value = UndoButton.Text
                    Case 2 : DataGridView_codified_0.Columns(0).HeaderCell.Value = UndoButton.Text
                    Case 3 : DataGridView_codified_0.Columns(0).HeaderCell.Value = UndoButton.Text
                    Case 4 : DataGridView_codified_0.Columns(0).HeaderCell.Value = UndoButton.Text
                End Select

            ' OK-only warning; the return value is discarded, so this step cannot stop the move.
            Case 31
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox("If you pass to Step 5, all the old modifications will be lost.", MsgBoxStyle.OkOnly)
                    Case 2 : MsgBox("Se passi a Step 5, tutte le modifiche precedenti andranno perse.", MsgBoxStyle.OkOnly)
                    Case 3 : MsgBox("S'il te piasè de passè chi Chemin 5, toutèss è modifìcatiou precedèn s'appounrount.", MsgBoxStyle.OkOnly)
                    Case 4 : MsgBox("Si pasas al Step 5, todas las modificaciones efectuadas hasta ahora se perderán.", MsgBoxStyle.OkOnly)
                End Select
        End Select

        ' Runs after every step, including unknown codes and a UnitIndex that matched nothing. It
        ' calls the toggle handler directly with TabRendererToggle as sender and fresh EventArgs,
        ' unless AppState.ReadMode equals 986.
        If AppState.ReadMode <> 986 Then ToggleTabRenderer(TabRendererToggle, New EventArgs)

    End Sub
#End Region

End Class
