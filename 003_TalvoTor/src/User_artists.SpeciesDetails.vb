' Fills the artist filter panel with the stored settings of one species entry when a routed event
' fires. The handler reads the selected text in ButtonField05 and scans the shared AppState arrays
' for the index whose prefix, separator and suffix text equals it. It then copies every field kept
' at that index into the panel's controls. The code only reads AppState and never writes to it, so
' the panel shows whatever the arrays hold at the moment of the call. Exceptions are caught and
' passed to Throw_Error instead of leaving the handler.
Imports System.Windows
Imports System.Windows.Controls
Partial Public NotInheritable Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' The signature fits a WPF routed event handler, so it can be wired to any routed event. It
    ''' returns nothing; its only effects are the control properties it sets and the message box it
    ''' shows. When either list has no selection, nothing changes and no message appears.
    ''' </summary>
    Private Sub LoadArtistDetails(sender As Object, e As RoutedEventArgs)

        ' Declared outside the loop so the same variable is in scope for the loop and for the
        ' Finally block.
        Dim i As Integer = 0

        ' Everything below runs under this Try, including the array lookups and the cast of the
        ' selected item, so a failure at any step goes to the Catch.
        Try


            ' A WPF Selector reports SelectedIndex -1 when nothing is selected, so both lists need
            ' a selection. For example, species list index 3 with ButtonField05 at -1 skips the
            ' whole scan. The species list selection is checked here but its value is not read
            ' anywhere in this method.
            If Me.display_filter_artist_species_list.SelectedIndex > -1 And Me.ButtonField05.SelectedIndex > -1 Then
                ' Linear scan over indices 0 through 8000 inclusive, which is 8001 candidates. The
                ' first index whose text matches wins, so if two indices build the same text, the
                ' lower one is loaded.
                For i = 0 To 8000
                    ' Builds the display text for index i from its prefix, the separator string
                    ' from StringTable and its suffix. The match below works only if the
                    ' ButtonField05 items are built with the same three parts in the same order.
                    Dim listText As String = AppState.Prefixes(i) & StringTable.GetString(2107601122) & AppState.Suffixes(i)
                    ' CType converts the selected item to String; an item that cannot convert
                    ' throws, and the Catch reports it. The comparison is exact text equality
                    ' under the default Option Compare Binary.
                    If listText = CType(Me.ButtonField05.SelectedItem, String) Then
                        ' From here the copy is positional: this block is the only place where
                        ' each AppState field is tied to a control. Adding a field means adding an
                        ' assignment here. If an exception stops the copy partway, controls
                        ' already assigned keep their new values and the rest keep their old ones.
                        Me.display_filter_color_zone_name_box.Text = AppState.spec_zone_name(i)
                        ' The shirt, hair, eye and skin ranges are each split into red, green and
                        ' blue fields. They are assigned as text with no parsing, so the range
                        ' format is whatever string AppState holds.
                        Me.LongUpDown04.Text = AppState.spec_shirt_r_min_max(i)
                        Me.GetDrawingCanvas1.Text = AppState.spec_shirt_g_min_max(i)
                        Me.GetDrawingCanvas2.Text = AppState.spec_shirt_b_min_max(i)
                        Me.ButtonField07.Text = AppState.spec_hair_r_min_max(i)
                        Me.display_filter_hair_g_min_max_box.Text = AppState.spec_hair_g_min_max(i)
                        Me.display_filter_hair_b_min_max_box.Text = AppState.spec_hair_b_min_max(i)
                        Me.CheckBox01.Text = AppState.spec_eye_r_min_max(i)
                        Me.ButtonField01.Text = AppState.spec_eye_g_min_max(i)
                        Me.display_filter_eye_b_min_max_box.Text = AppState.spec_eye_b_min_max(i)
                        Me.ButtonField03.Text = AppState.spec_skin_r_min_max(i)
                        Me.ComboField03.Text = AppState.spec_skin_g_min_max(i)
                        Me.GetComboBox73.Text = AppState.spec_skin_b_min_max(i)
                        ' The species name goes to ComboBox01 through its Text property, in the
                        ' middle of the colour fields rather than first.
                        Me.ComboBox01.Text = AppState.spec_species_name(i)
                        ' The colour distance, dominance and match values follow the same rule as
                        ' the ranges: stored text copied unchanged.
                        Me.ButtonField04.Text = AppState.spec_color_dist_min_max(i)
                        Me.display_filter_color_dom_min_max_box.Text = AppState.spec_color_dom_min_max(i)
                        Me.ButtonField06.Text = AppState.spec_color_match(i)
                        Me.ComboBox11.Text = AppState.spec_milk_white(i)
                        Me.ComboBox06.Text = AppState.spec_signature(i)
                        Me.display_filter_second_signature_box.Text = AppState.spec_second_signature(i)
                        ' The two flags set these check states first, and then each flag drives
                        ' one of the enable branches just below.
                        Me.LongUpDown04.IsChecked = AppState.HasFirstFlag(i)
                        Me.CanvasField02.IsChecked = AppState.HasSecondFlag(i)
                        ' When HasFirstFlag is true, the stored alternate_zone value is shown and
                        ' the box is editable. When it is false, the box shows the literal
                        ' "disabled" and is locked, so the stored alternate zone is not displayed
                        ' at all.
                        If AppState.HasFirstFlag(i) = True Then
                            Me.display_filter_alternate_color_zone_box.Text = AppState.alternate_zone(i)
                            Me.display_filter_alternate_color_zone_box.IsEnabled = True
                        ElseIf AppState.HasFirstFlag(i) = False Then
                            Me.display_filter_alternate_color_zone_box.Text = "disabled"
                            Me.display_filter_alternate_color_zone_box.IsEnabled = False
                        End If
                        ' Works like the first flag, but for alternate_color_zone_name and its own
                        ' box; the two flags are independent, so either box can be enabled alone.
                        If AppState.HasSecondFlag(i) = True Then
                            Me.display_filter_is_alternate_color_zone_box.Text = AppState.alternate_color_zone_name(i)
                            Me.display_filter_is_alternate_color_zone_box.IsEnabled = True
                        ElseIf AppState.HasSecondFlag(i) = False Then
                            Me.display_filter_is_alternate_color_zone_box.Text = "disabled"
                            Me.display_filter_is_alternate_color_zone_box.IsEnabled = False
                        End If
                        ' Border01 and CanvasField02 receive text here; their checked states are
                        ' set elsewhere in this method, CanvasField02 from HasSecondFlag and
                        ' Border01 from SecondActive.
                        Me.Border01.Text = AppState.spec_small_top_left(i)
                        Me.CanvasField02.Text = AppState.spec_small_top_right(i)
                        ' The If and ElseIf cover both Boolean values, so the check box always
                        ' ends up matching FirstActive.
                        If AppState.FirstActive(i) = True Then
                            Me.display_filter_first_active_check.IsChecked = True
                        ElseIf AppState.FirstActive(i) = False Then
                            Me.display_filter_first_active_check.IsChecked = False
                        End If
                        ' Same pattern for SecondActive, written into Border01's checked state.
                        If AppState.SecondActive(i) = True Then
                            Me.Border01.IsChecked = True
                        ElseIf AppState.SecondActive(i) = False Then
                            Me.Border01.IsChecked = False
                        End If
                        ' FirstGrid row i, columns 0 through 28 (29 values), is copied column by
                        ' column. Control names do not follow the column order, so the column
                        ' index on the right is the reliable guide to which value lands where.
                        Me.Ability2FilterCombo.Text = AppState.FirstGrid(i, 0)
                        Me.ActionButton02.Text = AppState.FirstGrid(i, 1)
                        Me.ActionButton03.Text = AppState.FirstGrid(i, 2)
                        Me.ActionButton04.Text = AppState.FirstGrid(i, 3)
                        Me.display_filter_first_grid_04_box.Text = AppState.FirstGrid(i, 4)
                        Me.display_filter_first_grid_05_box.Text = AppState.FirstGrid(i, 5)
                        Me.GetButton39.Text = AppState.FirstGrid(i, 6)
                        Me.GetButton42.Text = AppState.FirstGrid(i, 7)
                        Me.GetButton43.Text = AppState.FirstGrid(i, 8)
                        Me.GetButton68.Text = AppState.FirstGrid(i, 9)
                        Me.GetButton69.Text = AppState.FirstGrid(i, 10)
                        Me.Button01.Text = AppState.FirstGrid(i, 11)
                        Me.Button02.Text = AppState.FirstGrid(i, 12)
                        Me.Button03.Text = AppState.FirstGrid(i, 13)
                        Me.display_filter_first_grid_14_box.Text = AppState.FirstGrid(i, 14)
                        Me.Button05.Text = AppState.FirstGrid(i, 15)
                        Me.Button06.Text = AppState.FirstGrid(i, 16)
                        Me.ApplyFilterButton.Text = AppState.FirstGrid(i, 17)
                        Me.ResetFilterButton.Text = AppState.FirstGrid(i, 18)
                        Me.AbcButton.Text = AppState.FirstGrid(i, 19)
                        Me.UpDownField24.Text = AppState.FirstGrid(i, 20)
                        Me.UpDownField25.Text = AppState.FirstGrid(i, 21)
                        Me.display_filter_first_grid_22_box.Text = AppState.FirstGrid(i, 22)
                        Me.LabelField01.Text = AppState.FirstGrid(i, 23)
                        Me.display_filter_first_grid_24_box.Text = AppState.FirstGrid(i, 24)
                        Me.LabelField03.Text = AppState.FirstGrid(i, 25)
                        Me.LabelField04.Text = AppState.FirstGrid(i, 26)
                        Me.LabelField05.Text = AppState.FirstGrid(i, 27)
                        Me.LabelField06.Text = AppState.FirstGrid(i, 28)
                        ' SecondGrid row i, columns 0 through 34 (35 values), copied in column
                        ' order.
                        Me.LabelField10.Text = AppState.SecondGrid(i, 0)
                        Me.LabelField11.Text = AppState.SecondGrid(i, 1)
                        Me.LabelField12.Text = AppState.SecondGrid(i, 2)
                        Me.LabelField13.Text = AppState.SecondGrid(i, 3)
                        Me.LabelField14.Text = AppState.SecondGrid(i, 4)
                        Me.LabelField15.Text = AppState.SecondGrid(i, 5)
                        Me.LabelField16.Text = AppState.SecondGrid(i, 6)
                        Me.LabelField17.Text = AppState.SecondGrid(i, 7)
                        Me.LabelField18.Text = AppState.SecondGrid(i, 8)
                        Me.LabelField19.Text = AppState.SecondGrid(i, 9)
                        Me.LabelField20.Text = AppState.SecondGrid(i, 10)
                        Me.LabelField21.Text = AppState.SecondGrid(i, 11)
                        Me.display_filter_second_grid_12_box.Text = AppState.SecondGrid(i, 12)
                        Me.LabelField23.Text = AppState.SecondGrid(i, 13)
                        Me.LabelField24.Text = AppState.SecondGrid(i, 14)
                        Me.LabelField25.Text = AppState.SecondGrid(i, 15)
                        Me.LabelField26.Text = AppState.SecondGrid(i, 16)
                        Me.LabelField27.Text = AppState.SecondGrid(i, 17)
                        Me.LabelField28.Text = AppState.SecondGrid(i, 18)
                        Me.display_filter_second_grid_19_box.Text = AppState.SecondGrid(i, 19)
                        Me.display_filter_second_grid_20_box.Text = AppState.SecondGrid(i, 20)
                        Me.LabelField31.Text = AppState.SecondGrid(i, 21)
                        Me.LabelField32.Text = AppState.SecondGrid(i, 22)
                        Me.LabelField33.Text = AppState.SecondGrid(i, 23)
                        Me.LabelField34.Text = AppState.SecondGrid(i, 24)
                        Me.display_filter_second_grid_25_box.Text = AppState.SecondGrid(i, 25)
                        Me.display_filter_second_grid_26_box.Text = AppState.SecondGrid(i, 26)
                        Me.display_filter_second_grid_27_box.Text = AppState.SecondGrid(i, 27)
                        Me.display_filter_second_grid_28_box.Text = AppState.SecondGrid(i, 28)
                        Me.display_filter_second_grid_29_box.Text = AppState.SecondGrid(i, 29)
                        Me.GetCountInput2.Text = AppState.SecondGrid(i, 30)
                        Me.GetCountInput3.Text = AppState.SecondGrid(i, 31)
                        Me.GetCountInput4.Text = AppState.SecondGrid(i, 32)
                        Me.GetCountInput5.Text = AppState.SecondGrid(i, 33)
                        Me.GetCountInput6.Text = AppState.SecondGrid(i, 34)
                        ' ThirdGrid row i, columns 0 through 8 (9 values).
                        Me.GetCountInput10.Text = AppState.ThirdGrid(i, 0)
                        Me.GetCountInput11.Text = AppState.ThirdGrid(i, 1)
                        Me.GetCountInput12.Text = AppState.ThirdGrid(i, 2)
                        Me.GetCountInput13.Text = AppState.ThirdGrid(i, 3)
                        Me.GetCountInput14.Text = AppState.ThirdGrid(i, 4)
                        Me.GetCountInput15.Text = AppState.ThirdGrid(i, 5)
                        Me.GetCountInput16.Text = AppState.ThirdGrid(i, 6)
                        Me.display_filter_third_grid_07_box.Text = AppState.ThirdGrid(i, 7)
                        Me.GetCountInput18.Text = AppState.ThirdGrid(i, 8)
                        ' FourthGrid row i, columns 0 through 38 (39 values), the widest row read
                        ' here. Column 25 goes to CountUpDown29, between CountUpDown15 and
                        ' CountUpDown16.
                        Me.GetCountInput22.Text = AppState.FourthGrid(i, 0)
                        Me.GetCountInput23.Text = AppState.FourthGrid(i, 1)
                        Me.GetCountInput24.Text = AppState.FourthGrid(i, 2)
                        Me.GetCountInput25.Text = AppState.FourthGrid(i, 3)
                        Me.GetCountInput26.Text = AppState.FourthGrid(i, 4)
                        Me.GetCountInput27.Text = AppState.FourthGrid(i, 5)
                        Me.display_filter_fourth_grid_06_box.Text = AppState.FourthGrid(i, 6)
                        Me.GetCountInput29.Text = AppState.FourthGrid(i, 7)
                        Me.GetCaptionLabel1.Text = AppState.FourthGrid(i, 8)
                        Me.CountUpDown01.Text = AppState.FourthGrid(i, 9)
                        Me.display_filter_fourth_grid_10_box.Text = AppState.FourthGrid(i, 10)
                        Me.CountUpDown03.Text = AppState.FourthGrid(i, 11)
                        Me.display_filter_fourth_grid_12_box.Text = AppState.FourthGrid(i, 12)
                        Me.CountUpDown04.Text = AppState.FourthGrid(i, 13)
                        Me.CountUpDown05.Text = AppState.FourthGrid(i, 14)
                        Me.CountUpDown06.Text = AppState.FourthGrid(i, 15)
                        Me.CountUpDown07.Text = AppState.FourthGrid(i, 16)
                        Me.CountUpDown08.Text = AppState.FourthGrid(i, 17)
                        Me.CountUpDown09.Text = AppState.FourthGrid(i, 18)
                        Me.CountUpDown10.Text = AppState.FourthGrid(i, 19)
                        Me.CountUpDown11.Text = AppState.FourthGrid(i, 20)
                        Me.CountUpDown12.Text = AppState.FourthGrid(i, 21)
                        Me.CountUpDown13.Text = AppState.FourthGrid(i, 22)
                        Me.CountUpDown14.Text = AppState.FourthGrid(i, 23)
                        Me.CountUpDown15.Text = AppState.FourthGrid(i, 24)
                        Me.CountUpDown29.Text = AppState.FourthGrid(i, 25)
                        Me.CountUpDown16.Text = AppState.FourthGrid(i, 26)
                        Me.CountUpDown17.Text = AppState.FourthGrid(i, 27)
                        Me.CountUpDown18.Text = AppState.FourthGrid(i, 28)
                        Me.CountUpDown19.Text = AppState.FourthGrid(i, 29)
                        Me.CountUpDown20.Text = AppState.FourthGrid(i, 30)
                        Me.CountUpDown21.Text = AppState.FourthGrid(i, 31)
                        Me.display_filter_fourth_grid_32_box.Text = AppState.FourthGrid(i, 32)
                        Me.CountUpDown23.Text = AppState.FourthGrid(i, 33)
                        Me.CountUpDown24.Text = AppState.FourthGrid(i, 34)
                        Me.CountUpDown25.Text = AppState.FourthGrid(i, 35)
                        Me.CountUpDown26.Text = AppState.FourthGrid(i, 36)
                        Me.CountUpDown27.Text = AppState.FourthGrid(i, 37)
                        Me.ArtistLabel02.Text = AppState.FourthGrid(i, 38)
                        ' FifthGrid row i, columns 0 through 16 (17 values).
                        Me.ArtistLabel06.Text = AppState.FifthGrid(i, 0)
                        Me.ArtistLabel07.Text = AppState.FifthGrid(i, 1)
                        Me.ArtistLabel08.Text = AppState.FifthGrid(i, 2)
                        Me.ArtistLabel09.Text = AppState.FifthGrid(i, 3)
                        Me.ArtistLabel10.Text = AppState.FifthGrid(i, 4)
                        Me.ArtistLabel11.Text = AppState.FifthGrid(i, 5)
                        Me.display_filter_fifth_grid_06_box.Text = AppState.FifthGrid(i, 6)
                        Me.ArtistLabel13.Text = AppState.FifthGrid(i, 7)
                        Me.display_filter_fifth_grid_08_box.Text = AppState.FifthGrid(i, 8)
                        Me.ArtistLabel15.Text = AppState.FifthGrid(i, 9)
                        Me.ArtistLabel16.Text = AppState.FifthGrid(i, 10)
                        Me.ArtistLabel17.Text = AppState.FifthGrid(i, 11)
                        Me.ArtistLabel18.Text = AppState.FifthGrid(i, 12)
                        Me.ArtistLabel19.Text = AppState.FifthGrid(i, 13)
                        Me.ArtistLabel20.Text = AppState.FifthGrid(i, 14)
                        Me.ArtistLabel21.Text = AppState.FifthGrid(i, 15)
                        Me.ArtistLabel22.Text = AppState.FifthGrid(i, 16)
                        ' SixthGrid row i, columns 0 through 8 (9 values), the last block copied
                        ' before the confirmation.
                        Me.ArtistLabel26.Text = AppState.SixthGrid(i, 0)
                        Me.display_filter_color_zone_symmetry_box.Text = AppState.SixthGrid(i, 1)
                        Me.ArtistLabel28.Text = AppState.SixthGrid(i, 2)
                        Me.ArtistLabel29.Text = AppState.SixthGrid(i, 3)
                        Me.ArtistLabel30.Text = AppState.SixthGrid(i, 4)
                        Me.ArtistLabel31.Text = AppState.SixthGrid(i, 5)
                        Me.ArtistLabel32.Text = AppState.SixthGrid(i, 6)
                        Me.ArtistLabel33.Text = AppState.SixthGrid(i, 7)
                        Me.ArtistLabel34.Text = AppState.SixthGrid(i, 8)

                        ' Shown only after every field has been copied for the matched index.
                        ' MsgBox is modal, so the handler waits here until the user dismisses it.
                        ' The text comes from StringTable.
                        MsgBox(StringTable.GetString(2107474099))
                        ' Stops the scan at the first match, so no later index with the same text
                        ' overwrites the panel and the message appears only once.
                        Exit For
                    End If
                Next
            End If
            ' Reached whether or not a match was found. Nothing signals a miss, so a selection
            ' with no matching index leaves the panel as it was, with no message.
            Exit Sub

        Catch ex As Exception
            ' The report joins a StringTable prefix, the exception message, the same separator
            ' string used to build the list text, and the full exception text including its stack
            ' trace. This method does not rethrow the exception.
            Throw_Error(StringTable.GetString(2107601035) & ex.Message & StringTable.GetString(2107601122) & ex.ToString)
        Finally
            ' The Finally block runs on every exit path: after the Exit Sub, and after the Catch
            ' has reported an error.
            i = 0
        End Try
    End Sub


End Class
