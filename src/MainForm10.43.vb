' Runs part of the main form. A CheckedChanged handler on GetFifthRadio shows a modal
' SelectionDialog and then, depending on AppState.ReadMode and AppState.ekz(41), opens either
' frmPego3d or frmHeatMap. ModificaGallery rebuilds GalleryPanel from an empty state for the
' current AppState.ReportType, and a sidebar picture click toggles an image. The radio handler
' raises and lowers the global AppState flags erj and erh around each modal form, and
' ModificaGallery reads erj to pick between its two lists for report type 5.
' SetMultiCorrUserMatrix may run ReportBuilder.ProcessDataset before a form opens, but only
' outside ReadMode 2. Each modal form is disposed as soon as ShowDialog returns.
Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Runs the selection flow for GetFifthRadio. It shows a modal SelectionDialog; unless ReadMode
    ''' is 3 afterwards, it then opens a 3D form when ekz(41) holds text or a heat map form when it
    ''' is empty. On every path, once the dialog has closed, erj ends True and erh ends False.
    ''' </summary>
    Private Sub Cluster3dMulti_Click(sender As Object, e As EventArgs) Handles GetFifthRadio.CheckedChanged

        ' The handler acts only when the radio becomes checked. Unchecking it, including the
        ' programmatic unchecks below, fires this handler again, but it falls through this test
        ' and does nothing.
        If GetFifthRadio.Checked = True Then
            ' Both flags are set before SelectionDialog opens, so the dialog runs with erj False
            ' and erh True.
            AppState.erj = False
            AppState.erh = True


            Dim pnf As New SelectionDialog


            ' ShowDialog blocks until the dialog closes. Its return value is ignored; the outcome
            ' is read afterwards from AppState.ReadMode.
            pnf.ShowDialog(Me)
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            pnf.Dispose()


            ' ReadMode 3 after the dialog rolls both flags back and unchecks the radio, so no form
            ' opens and checking the radio again restarts the whole flow.
            If AppState.ReadMode = 3 Then
                AppState.erh = False
                AppState.erj = True
                ' Setting Checked to False re-enters this handler, which returns at once because
                ' the radio is no longer checked.
                GetFifthRadio.Checked = False
            Else
                ' erj is set True here too, so both outcomes of the dialog leave it True.
                AppState.erj = True
                ' The current UnitComboBox text is stored in ekz(39) before either form is shown
                ' and before ProcessDataset can be called.
                AppState.ekz(39) = UnitComboBox().Text

                ' A non-empty ekz(41) selects frmPego3d and an empty one selects frmHeatMap.
                ' Inside each, ReadMode 2 skips SetMultiCorrUserMatrix and keeps erh False while
                ' the form is open. Any other mode runs it and keeps erh True; ReadMode 3 never
                ' reaches this point.
                If AppState.ekz(41) <> String.Empty Then

                    If AppState.ReadMode = 2 Then

                        AppState.erh = False
                        Dim pnf2 As New GalleFen.frmPego3d
                        ' Unlike SelectionDialog, this form is shown without an owner argument.
                        pnf2.ShowDialog()
                        pnf2.Dispose()
                        ' After the 3D form closes, the selection moves to GetFourthRadio instead
                        ' of this radio being unchecked, as the heat map branch does.
                        GetFourthRadio.Checked = True
                        AppState.erh = False


                    Else
                        ' This may run ProcessDataset, and it does so before erh is raised and the
                        ' 3D form opens.
                        SetMultiCorrUserMatrix()
                        ' erh stays True only while the modal form is open and is cleared once
                        ' ShowDialog returns.
                        AppState.erh = True

                        Dim pnf2 As New GalleFen.frmPego3d
                        pnf2.ShowDialog()
                        pnf2.Dispose()
                        GetFourthRadio.Checked = True
                        AppState.erh = False


                    End If

                Else
                    ' Same split as the 3D branch: ReadMode 2 opens the heat map with erh False
                    ' and without calling SetMultiCorrUserMatrix.
                    If AppState.ReadMode = 2 Then
                        AppState.erh = False
                        Dim abc As New GalleFen.frmHeatMap
                        abc.ShowDialog()
                        abc.Dispose()
                        ' Unchecking the radio lets a later click on it raise CheckedChanged
                        ' again.
                        GetFifthRadio.Checked = False
                        AppState.erh = False
                    Else

                        ' Any mode other than 2 may run ProcessDataset first, then keeps erh True
                        ' for as long as the heat map is open.
                        SetMultiCorrUserMatrix()
                        AppState.erh = True

                        Dim abc As New GalleFen.frmHeatMap
                        abc.ShowDialog()
                        abc.Dispose()
                        GetFifthRadio.Checked = False
                        AppState.erh = False

                    End If
                End If


            End If


        End If
    End Sub

    ''' <summary>
    ''' Fetches a string from StringTable2.awk by a fixed key and passes it to AppState.gle.
    ''' ReportBuilder.ProcessDataset runs only when gle returns False, so a True result skips that
    ''' work.
    ''' </summary>
    Private Sub SetMultiCorrUserMatrix()
        Dim file_input As String = StringTable2.awk(858520768)
        If Not AppState.gle(file_input) Then ReportBuilder.ProcessDataset()
    End Sub
    ''' <summary>
    ''' Modifica i pulsanti della galleria
    ''' </summary>
    Private Sub ModificaGallery()
        ' ReportType is copied into emn before the ReportShown check, so emn is refreshed even on
        ' calls that return early without touching the gallery.
        AppState.emn = AppState.ReportType

        ' Equals here compares the values of ReportShown and True. When they match, the current
        ' gallery and its tooltips are left exactly as they are.
        If Equals(ReportShown, True) = True Then Return

        ' All 49 gallery items are removed first, so each mode starts from an empty panel. Items
        ' shared between modes are simply added back below, so none appears twice and no item from
        ' the previous mode lingers.
        GalleryPanel.Items.Remove(GetGalleryItemOne)
        GalleryPanel.Items.Remove(GetGalleryItemTwo)
        GalleryPanel.Items.Remove(GetGalleryItemThree)
        GalleryPanel.Items.Remove(GetGalleryItemFour)
        GalleryPanel.Items.Remove(GetGalleryItemFive)
        GalleryPanel.Items.Remove(GetGalleryItemSix)
        GalleryPanel.Items.Remove(GetGalleryItemSeven)
        GalleryPanel.Items.Remove(GetGalleryItemEight)
        GalleryPanel.Items.Remove(GetGalleryItemNine)
        GalleryPanel.Items.Remove(GetGalleryItemTen)
        GalleryPanel.Items.Remove(GetGalleryItemEleven)
        GalleryPanel.Items.Remove(GetGalleryItemTwelve)
        GalleryPanel.Items.Remove(GetGalleryItemThirteen)
        GalleryPanel.Items.Remove(GetGalleryItemFourteen)
        GalleryPanel.Items.Remove(GetGalleryItemFifteen)
        GalleryPanel.Items.Remove(GetGalleryItemSixteen)
        GalleryPanel.Items.Remove(GetGalleryItemSeventeen)
        GalleryPanel.Items.Remove(GetGalleryItemEighteen)
        GalleryPanel.Items.Remove(GetGalleryItemNineteen)
        GalleryPanel.Items.Remove(GetGalleryItemTwenty)
        GalleryPanel.Items.Remove(GetGalleryItemTwentyOne)
        GalleryPanel.Items.Remove(GetGalleryItemTwentyTwo)
        GalleryPanel.Items.Remove(GetGalleryItemTwentyThree)
        GalleryPanel.Items.Remove(GetGalleryItemTwentyFour)
        GalleryPanel.Items.Remove(GetGalleryItemTwentyFive)
        GalleryPanel.Items.Remove(GetGalleryItemTwentySix)
        GalleryPanel.Items.Remove(GetGalleryItemTwentySeven)
        GalleryPanel.Items.Remove(GetGalleryItemTwentyEight)
        GalleryPanel.Items.Remove(GetGalleryItemTwentyNine)
        GalleryPanel.Items.Remove(GetGalleryItemThirty)
        GalleryPanel.Items.Remove(GetGalleryItemThirtyOne)
        GalleryPanel.Items.Remove(GetGalleryItemThirtyTwo)
        GalleryPanel.Items.Remove(GetGalleryItemThirtyThree)
        GalleryPanel.Items.Remove(GetGalleryItemThirtyFour)
        GalleryPanel.Items.Remove(GetGalleryItemThirtyFive)
        GalleryPanel.Items.Remove(GetGalleryItemThirtySix)
        GalleryPanel.Items.Remove(GetGalleryItemThirtySeven)
        GalleryPanel.Items.Remove(GetGalleryItemThirtyEight)
        GalleryPanel.Items.Remove(GetGalleryItemThirtyNine)
        GalleryPanel.Items.Remove(GetGalleryItemForty)
        GalleryPanel.Items.Remove(GetGalleryItemFortyOne)
        GalleryPanel.Items.Remove(GetGalleryItemFortyTwo)
        GalleryPanel.Items.Remove(GetGalleryItemFortyThree)
        GalleryPanel.Items.Remove(GetGalleryItemFortyFour)
        GalleryPanel.Items.Remove(GetGalleryItemFortyFive)
        GalleryPanel.Items.Remove(GetGalleryItemFortySix)
        GalleryPanel.Items.Remove(GetGalleryItemFortySeven)
        GalleryPanel.Items.Remove(GetGalleryItemFortyEight)
        GalleryPanel.Items.Remove(GetGalleryItemFortyNine)

        ' Each emn value appends its own list in the order written. Modes 1, 2 and 4 add 10 items,
        ' mode 3 adds 11, and mode 5 adds 10 or 12 depending on erj. Any emn outside 1 to 5 leaves
        ' the panel empty, because every item was removed above and no branch adds any.
        If AppState.emn = 1 Then
            GalleryPanel.Items.AddRange(
                                    New Nevron.UI.WinForm.Controls.NGalleryItem() _
                                    {
                                        GetGalleryItemSix,
                                        GetGalleryItemTen,
                                        GetGalleryItemThirty,
                                        GetGalleryItemFortyNine,
                                        GetGalleryItemFortySeven,
                                        GetGalleryItemFive,
                                        GetGalleryItemTwentyTwo,
                                        GetGalleryItemFortyTwo,
                                        GetGalleryItemTwentySeven,
                                        GetGalleryItemTwentySix
                                    })
        ElseIf AppState.emn = 2 Then

            ' Mode 2 is the only list that contains GetGalleryItemFourteen,
            ' GetGalleryItemFortySix, GetGalleryItemTwentyNine and GetGalleryItemThirtySix.
            GalleryPanel.Items.AddRange(
                                    New Nevron.UI.WinForm.Controls.NGalleryItem() _
                                    {
                                        GetGalleryItemFourteen,
                                        GetGalleryItemTen,
                                        GetGalleryItemFortySix,
                                        GetGalleryItemThirteen,
                                        GetGalleryItemFortyTwo,
                                        GetGalleryItemTwentyNine,
                                        GetGalleryItemTwentySix,
                                        GetGalleryItemTwentyTwo,
                                        GetGalleryItemEleven,
                                        GetGalleryItemThirtySix
                                    })

        ElseIf AppState.emn = 3 Then
            ' Mode 3 is the only fixed list with 11 entries. It alone adds GetGalleryItemTwenty,
            ' GetGalleryItemThirtyTwo, GetGalleryItemThirtyFour and GetGalleryItemFortyOne.
            GalleryPanel.Items.AddRange(
                                    New Nevron.UI.WinForm.Controls.NGalleryItem() _
                                    {
                                        GetGalleryItemThirtyFour,
                                        GetGalleryItemTen,
                                        GetGalleryItemThirtyThree,
                                        GetGalleryItemFortyNine,
                                        GetGalleryItemFive,
                                        GetGalleryItemTwenty,
                                        GetGalleryItemTwentyTwo,
                                        GetGalleryItemThirtyFive,
                                        GetGalleryItemFortyOne,
                                        GetGalleryItemThirtyTwo,
                                        GetGalleryItemTwentyFive
                                    })
        ElseIf AppState.emn = 4 Then
            ' Mode 4 is the only list that adds GetGalleryItemThree and GetGalleryItemTwentyFour.
            GalleryPanel.Items.AddRange(
                                    New Nevron.UI.WinForm.Controls.NGalleryItem() _
                                    {
                                        GetGalleryItemTwentySeven,
                                        GetGalleryItemThree,
                                        GetGalleryItemTwentyFive,
                                        GetGalleryItemEleven,
                                        GetGalleryItemThirty,
                                        GetGalleryItemTwelve,
                                        GetGalleryItemTwentyTwo,
                                        GetGalleryItemTwentySix,
                                        GetGalleryItemTwentyFour,
                                        GetGalleryItemTen
                                    })
        ElseIf AppState.emn = 5 Then

            ' Mode 5 splits on erj. Cluster3dMulti_Click sets erj False only while SelectionDialog
            ' is open and sets it back to True on every path after it closes.
            If AppState.erj = True Then

                GalleryPanel.Items.AddRange(
                                    New Nevron.UI.WinForm.Controls.NGalleryItem() _
                                    {
                                        GetGalleryItemSeventeen,
                                        GetGalleryItemThirtyFive,
                                        GetGalleryItemTwentyTwo,
                                        GetGalleryItemNineteen,
                                        GetGalleryItemThirteen,
                                        GetGalleryItemFortyEight,
                                        GetGalleryItemTwentySeven,
                                        GetGalleryItemFortyThree,
                                        GetGalleryItemThirtyThree,
                                        GetGalleryItemTen
                                    })

            Else
                ' This erj False list is the longest, at 12 items. It is the only one that adds
                ' GetGalleryItemForty, GetGalleryItemThirtyEight, GetGalleryItemFortyFour and
                ' GetGalleryItemTwentyThree.
                GalleryPanel.Items.AddRange(
                                    New Nevron.UI.WinForm.Controls.NGalleryItem() _
                                    {
                                        GetGalleryItemTen,
                                        GetGalleryItemForty,
                                        GetGalleryItemFortyTwo,
                                        GetGalleryItemFortyNine,
                                        GetGalleryItemThirtyFive,
                                        GetGalleryItemTwentySeven,
                                        GetGalleryItemTwelve,
                                        GetGalleryItemTwentyTwo,
                                        GetGalleryItemThirtyEight,
                                        GetGalleryItemFortyFour,
                                        GetGalleryItemTwentyThree,
                                        GetGalleryItemFortyThree
                                    })

            End If

        End If


        '---------------------------- tooltip ------------------------------------------------

        If AppState.emn = 1 Then

            ' The tooltip branches repeat the emn and erj tests above and set a tooltip on exactly
            ' the items that branch added, so a change to one list needs the matching change here.
            ' Tooltips are reassigned on every call because items are shared between modes:
            ' GetGalleryItemTwentyTwo gets key 858261773 in modes 1, 3, 4 and 5 but 858262318 in
            ' mode 2. Each Label is cast with CType to NMouseInputElement, which throws
            ' InvalidCastException for a Label of another type.
            CType(GetGalleryItemSix.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858519162)
            CType(GetGalleryItemTen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858519085)
            CType(GetGalleryItemThirty.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858519271)
            CType(GetGalleryItemFortyNine.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858519245)
            CType(GetGalleryItemFortySeven.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261857)
            CType(GetGalleryItemFive.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261846)
            CType(GetGalleryItemTwentyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261773)
            CType(GetGalleryItemFortyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261966)
            CType(GetGalleryItemTwentySeven.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261773)
            CType(GetGalleryItemTwentySix.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261892)

        ElseIf AppState.emn = 2 Then
            ' Four items in this mode use key 858262318 and therefore show the same tooltip text.
            CType(GetGalleryItemFourteen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261607)
            CType(GetGalleryItemTen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261590)
            CType(GetGalleryItemFortySix.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261517)
            CType(GetGalleryItemThirteen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261696)
            CType(GetGalleryItemFortyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261634)
            CType(GetGalleryItemTwentyNine.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262336)
            CType(GetGalleryItemTwentySix.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262318)
            CType(GetGalleryItemTwentyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262318)
            CType(GetGalleryItemEleven.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262318)
            CType(GetGalleryItemThirtySix.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262318)
        ElseIf AppState.emn = 3 Then
            ' GetGalleryItemFive and GetGalleryItemTwentyTwo reuse the keys they get in mode 1,
            ' while GetGalleryItemTen and GetGalleryItemFortyNine get new ones.
            CType(GetGalleryItemThirtyFour.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262292)
            CType(GetGalleryItemTen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262524)
            CType(GetGalleryItemThirtyThree.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262400)
            CType(GetGalleryItemFortyNine.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262134)
            CType(GetGalleryItemFive.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261846)
            CType(GetGalleryItemTwenty.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262019)
            CType(GetGalleryItemTwentyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261773)
            CType(GetGalleryItemThirtyFive.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262040)
            CType(GetGalleryItemFortyOne.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262219)
            CType(GetGalleryItemThirtyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262194)
            CType(GetGalleryItemTwentyFive.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262888)
        ElseIf AppState.emn = 4 Then
            ' The assignment order here differs from the AddRange order above. That has no effect,
            ' since each item is addressed directly by reference.
            CType(GetGalleryItemTwentyFive.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262831)
            CType(GetGalleryItemTwentySeven.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263031)
            CType(GetGalleryItemThree.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262998)
            CType(GetGalleryItemEleven.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262914)
            CType(GetGalleryItemThirty.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262635)
            CType(GetGalleryItemTwelve.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262567)
            CType(GetGalleryItemTwentyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261773)
            CType(GetGalleryItemTwentySix.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262559)
            CType(GetGalleryItemTwentyFour.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262765)
            CType(GetGalleryItemTen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262689)
        ElseIf AppState.emn = 5 Then
            If AppState.erj = True Then
                ' GetGalleryItemThirtyThree reuses its mode 3 key, and GetGalleryItemTen gets key
                ' 858263117 under both erj values of mode 5.
                CType(GetGalleryItemSeventeen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262674)
                CType(GetGalleryItemThirtyFive.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263373)
                CType(GetGalleryItemTwentyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261773)
                CType(GetGalleryItemNineteen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263343)
                CType(GetGalleryItemThirteen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263532)
                CType(GetGalleryItemFortyEight.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263510)
                CType(GetGalleryItemTwentySeven.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263424)
                CType(GetGalleryItemFortyThree.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263140)
                CType(GetGalleryItemThirtyThree.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858262400)
                CType(GetGalleryItemTen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263117)
            Else
                ' Key 858263532 serves GetGalleryItemForty here and GetGalleryItemThirteen in the
                ' erj True branch, so the two show the same text.
                CType(GetGalleryItemTen.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263117)
                CType(GetGalleryItemForty.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263532)
                CType(GetGalleryItemFortyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263040)
                CType(GetGalleryItemFortyNine.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263291)
                CType(GetGalleryItemThirtyFive.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263373)
                CType(GetGalleryItemTwentySeven.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263424)
                CType(GetGalleryItemTwelve.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263173)
                CType(GetGalleryItemTwentyTwo.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858261773)
                CType(GetGalleryItemThirtyEight.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858259808)
                CType(GetGalleryItemFortyFour.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858259790)
                CType(GetGalleryItemTwentyThree.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858259806)
                CType(GetGalleryItemFortyThree.Label, Nevron.UI.NMouseInputElement).TooltipText = StringTable2.awk(858263140)
            End If

        End If

    End Sub

    '----------------------------------------------------------------------------------------------------

#Region "SButtons"
    ''' <summary>
    ''' Trasforma la sinistra dei comandi
    ''' </summary>
    Private Sub SidebarButton_Click(sender As Object, e As EventArgs) Handles GetClickPicture.Click
        ' Each click flips _imageToggled and swaps GetClickPicture to the matching image: False
        ' pairs with eyq and True pairs with eyz. Flag and image are always changed together, so
        ' they stay in step across clicks.
        If _imageToggled Then
            GetClickPicture.Image = ImageResources.eyq
            _imageToggled = False
        Else
            GetClickPicture.Image = ImageResources.eyz
            _imageToggled = True
        End If
        ' The resize handler is called directly, with this form as sender and an empty EventArgs.
        ' Whatever HandleFormResize does therefore runs right after the toggle, with no real
        ' resize taking place.
        HandleFormResize(Me, New EventArgs())

    End Sub

#End Region
End Class
