Imports System.Windows.Controls

Partial Public Class User_Awards
    Inherits UserControl

    ''' <summary>
    ''' Fills the form from the stored award whose name equals the entry picked in choose_equip.
    ''' All of that award's fields are read from the AppState arrays using one shared index.
    ''' Condition slots 0 to 19 of Items_ConditionChangeType each drive one fixed combo box. Any
    ''' exception inside the Try stops the fill at that point and is reported, so the form can
    ''' be left partly updated.
    ''' </summary>
    Private Sub AwardSelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles choose_equip.SelectionChanged
        ' Both culture lines run outside the Try. A culture name that CultureInfo cannot
        ' resolve throws here and goes to the caller, not to ReportError. The handler runs on
        ' the UI thread, so the culture stays set after it returns and governs later
        ' culture-sensitive conversions on that thread.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringTable.GetString(2107601214), True)
        ' Each culture property gets its own CultureInfo built from the same name, fetched twice
        ' from StringTable. The True argument lets the user's own regional overrides apply when
        ' that name matches the current Windows user culture. CurrentUICulture is what resource
        ' lookups use, while CurrentCulture governs number and date formatting and parsing on this
        ' thread.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringTable.GetString(2107601214), True)
        ' Declared before the Try so the Finally block can reach it. It is also the counter of the
        ' name search, so after a search that finds no match it holds 21, one past the last index
        ' tried.
        Dim awardIndex As Integer = 0
        ' Shared by every inner search loop below. Each loop restarts it at 0, so no value carries
        ' from one search into the next.
        Dim itemIndex As Integer = 0
        ' Everything that reads AppState or fills a control runs inside this Try. An out-of-range
        ' index, a failing FillList call or an exception from a control's event handler becomes a
        ' report instead of leaving this handler. An exception thrown by ReportError itself inside
        ' the Catch is not caught here.
        Try
            ' With no selection (-1), for example while the list is being cleared or refilled,
            ' nothing is changed and the form keeps what it shows.
            If choose_equip.SelectedIndex > -1 Then
                ' The group box is reset to its first entry, not to blank. An award with an
                ' empty group ends up there, and so does a group that matches no entry.
                txt_attack.SelectedIndex = 0
                ' All twenty condition boxes and the description box are blanked first. A slot
                ' whose stored code is 999, or whose text matches no entry, then shows empty
                ' instead of the previous award's choice. award_type, item_reborn_required and
                ' the text fields are not reset here, so they keep old values when nothing
                ' below sets them.
                condition_type_one.SelectedIndex = -1
                ' The resets are written one line per box, with no loop over a collection. A box
                ' added to the form needs its own line here and its own slot block below, or it
                ' keeps the previous award's condition. Setting -1 on a box that had a selection
                ' raises that box's SelectionChanged event.
                condition_type_two.SelectedIndex = -1
                condition_type_three.SelectedIndex = -1
                condition_type_four.SelectedIndex = -1
                condition_type_five.SelectedIndex = -1
                condition_type_six.SelectedIndex = -1
                condition_type_seven.SelectedIndex = -1
                condition_type_eight.SelectedIndex = -1
                condition_type_nine.SelectedIndex = -1
                condition_type_ten.SelectedIndex = -1
                ' The prop boxes are blanked in the same pass as the type boxes, before any slot
                ' is read. A prop box fed by a late slot therefore never shows the previous
                ' award's value when its slot holds 999.
                condition_prop_one.SelectedIndex = -1
                condition_prop_two.SelectedIndex = -1
                ' The two _add boxes sit between the prop boxes in this list. That matches their
                ' slot numbers 12 and 13 further down, not the order of their names.
                condition_type_three_add.SelectedIndex = -1
                condition_type_four_add.SelectedIndex = -1
                condition_prop_three.SelectedIndex = -1
                condition_prop_four.SelectedIndex = -1
                condition_prop_five.SelectedIndex = -1
                condition_prop_six.SelectedIndex = -1
                condition_prop_seven.SelectedIndex = -1
                condition_prop_eight.SelectedIndex = -1
                ' count_all_desc has to be blank before its search below, because that search only
                ' sets a selection on a match and never clears one.
                count_all_desc.SelectedIndex = -1
                ' Only entries 0 through 20 (21 in all) are searched. Items_Name and the other
                ' Items_ arrays need at least that many entries, or the index throws and ends
                ' in the Catch.
                For awardIndex = 0 To 20
                    ' Plain string equality against the picked entry's text. The search stops
                    ' at the first match, so with duplicate names only the lowest index is
                    ' ever shown.
                    If AppState.Items_Name(awardIndex) = CStr(choose_equip.SelectedItem) Then
                        ' Reached only after the equality test just above, so the text written
                        ' here equals the picked entry's text. From here on, awardIndex is fixed,
                        ' and every Items_ array below is read at this same index.
                        choose_equip.Text = AppState.Items_Name(awardIndex)
                        ' The type is held in a local only for the Select Case. The FillList call
                        ' further down reads Items_Type again at the same index, which gives the
                        ' same value as long as nothing changes the array in between.
                        Dim itemType As String = AppState.Items_Type(awardIndex)
                        ' The six stored type strings map, in this order, to award_type
                        ' positions 0 to 5. The entries of award_type must keep that order. A
                        ' type matching none of them leaves award_type on its previous
                        ' selection.
                        Select Case itemType
                            ' Select Case tries the cases from top to bottom and runs only the
                            ' first one whose string equals itemType. If two of these table
                            ' strings were ever equal, the lower position would always win.
                            ' GetString is called for each case tried until one matches.
                            Case StringTable.GetString(2107604394)
                                ' Example: a stored type equal to the first table string gives
                                ' award_type position 0, and none of the later cases is evaluated.
                                award_type.SelectedIndex = 0
                            Case StringTable.GetString(2107602490)
                                award_type.SelectedIndex = 1
                            Case StringTable.GetString(2107601170)
                                award_type.SelectedIndex = 2
                            Case StringTable.GetString(2107601144)
                                award_type.SelectedIndex = 3
                            Case StringTable.GetString(2107597266)
                                award_type.SelectedIndex = 4
                            Case StringTable.GetString(2107597545)
                                ' Position 5 is the highest one set here, so award_type needs at
                                ' least six entries for every stored type to show.
                                award_type.SelectedIndex = 5
                        End Select
                        ' The list is emptied so that it holds only what FillList adds for
                        ' this award's type. Clearing also drops the selection, so if no entry
                        ' equals Items_ReqRebornName the box stays blank.
                        item_reborn_requirement.Items.Clear()
                        ' The order of steps matters: the list is cleared, then filled for this
                        ' award's type, then searched. Searching before FillList would find no
                        ' entries and leave the requirement blank.
                        RecordBuffers.FillList(item_reborn_requirement, AppState.Items_Type(awardIndex), False)
                        ' The first entry with equal text wins.
                        For itemIndex = 0 To item_reborn_requirement.Items.Count - 1
                            ' Each entry is turned into text with CStr before the comparison. In
                            ' Visual Basic string equality, Nothing counts as equal to an empty
                            ' string. So an entry with empty text matches a requirement name that
                            ' is Nothing, and CStr of a Nothing entry yields Nothing rather than
                            ' throwing.
                            If CStr(item_reborn_requirement.Items(itemIndex)) = AppState.Items_ReqRebornName(awardIndex) Then
                                ' Example: with entries A, B and C and a stored requirement name
                                ' B, the loop stops at index 1 and the box shows B.
                                item_reborn_requirement.SelectedIndex = itemIndex
                                Exit For
                            End If
                        Next
                        ' item_reborn_required is neither rebuilt nor reset, so when no entry
                        ' matches Items_ReqReborn it keeps the previous award's selection.
                        For itemIndex = 0 To item_reborn_required.Items.Count - 1
                            ' The list searched here is whatever item_reborn_required already
                            ' holds. Nothing in this handler fills it, so its entries have to be
                            ' in place before an award is picked.
                            If CStr(item_reborn_required.Items(itemIndex)) = AppState.Items_ReqReborn(awardIndex) Then
                                ' Example: with three entries and a stored value equal to the
                                ' third, position 2 is selected. With no equal entry the loop runs
                                ' out at Count and the old selection stays.
                                item_reborn_required.SelectedIndex = itemIndex
                                Exit For
                            End If
                        Next
                        ' The whole stored description text must equal an entry. The first
                        ' equal entry wins, and no match leaves the box blank from the reset
                        ' above.
                        For itemIndex = 0 To count_all_desc.Items.Count - 1
                            ' This lookup relies on count_all_desc being blanked at the top.
                            ' Without that reset, an award whose description matches no entry
                            ' would keep showing the previous award's description.
                            If CStr(count_all_desc.Items(itemIndex)) = AppState.Items_Descriptions(awardIndex) Then
                                ' Example: a stored description equal to the fifth entry's text
                                ' selects index 4, and the remaining entries are not checked.
                                count_all_desc.SelectedIndex = itemIndex
                                Exit For
                            End If
                        Next
                        ' Value and priority are copied straight into the text boxes. No
                        ' parsing or range check is done here.
                        award_value.Text = AppState.Items_Value(awardIndex)
                        ' Value, active flag and priority are not reset at the top. They are
                        ' always written here once a name matches, so after a successful search
                        ' they never keep the previous award's values.
                        award_active.IsChecked = AppState.Items_Active(awardIndex)
                        ' Any text the array holds, including text that is not a number, appears
                        ' in award_priority unchanged.
                        award_priority.Text = AppState.Items_Priority(awardIndex)
                        ' A non-empty group is matched by each entry's ToString text. If no
                        ' entry matches, the box stays on the first entry set at the top.
                        If AppState.Items_Group(awardIndex) <> String.Empty Then
                            ' Reached only when the stored group is neither empty nor Nothing.
                            ' Visual Basic's string comparison treats Nothing as equal to
                            ' String.Empty, so a Nothing group takes the ElseIf branch and gets
                            ' the first entry.
                            For itemIndex = 0 To txt_attack.Items.Count - 1
                                ' Matching uses each entry's ToString text rather than CStr as in
                                ' the reborn and description lists. An entry that is Nothing would
                                ' make ToString throw and end the fill in the Catch.
                                If txt_attack.Items(itemIndex).ToString = AppState.Items_Group(awardIndex) Then
                                    ' Example: with entries whose texts are X, Y and Z and a
                                    ' stored group Z, index 2 replaces the first entry set at the
                                    ' top of the handler.
                                    txt_attack.SelectedIndex = itemIndex
                                    Exit For
                                End If
                            Next
                        ElseIf AppState.Items_Group(awardIndex) = String.Empty Then
                            ' An empty group always selects the first entry.
                            txt_attack.SelectedIndex = 0
                        End If
                        ' The same rule is repeated for all twenty slots. Code 999 leaves the
                        ' box blank. Codes 1001, 1002 and 1003 are matched against fixed
                        ' strings from StringTable rather than against DB_Conditions. Any
                        ' other code is used as an index into DB_Conditions. Slot 0 drives
                        ' condition_type_one.
                        If AppState.Items_ConditionChangeType(awardIndex, 0) <> 999 Then
                            ' Example row: column 0 holds 1001, column 1 holds 999 and column 2
                            ' holds 7. condition_type_one takes the entry equal to the first fixed
                            ' string. condition_type_two stays blank without any lookup.
                            ' condition_type_three takes the entry equal to DB_Conditions(7). The
                            ' special codes are tested in the order 1001, 1002, 1003, after 999
                            ' has been ruled out.
                            If AppState.Items_ConditionChangeType(awardIndex, 0) = 1001 Then
                                ' The bound Items.Count - 1 is evaluated once, when the For
                                ' starts. A box with no entries gives a bound of -1, so the body
                                ' never runs and the box stays at the -1 set during the reset.
                                For itemIndex = 0 To condition_type_one.Items.Count - 1
                                    ' Only the first entry whose text equals the fixed string
                                    ' is selected. If none does, the box stays blank.
                                    If condition_type_one.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        ' The box was reset to -1 at the top, so any match here
                                        ' changes the selection and raises condition_type_one's
                                        ' SelectionChanged event before the next slot is read.
                                        condition_type_one.SelectedIndex = itemIndex
                                        ' Because the loop leaves at the first match, a fixed
                                        ' string listed twice in the box always resolves to its
                                        ' lower position.
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 0) = 1002 Then
                                ' Code 1002 swaps in a second fixed string. Apart from the text it
                                ' compares, this branch behaves exactly like the 1001 branch.
                                For itemIndex = 0 To condition_type_one.Items.Count - 1
                                    ' StringTable.GetString is called again on every pass of this
                                    ' loop rather than once before it. A box with many entries
                                    ' makes one lookup for each entry it checks.
                                    If condition_type_one.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_one.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 0) = 1003 Then
                                ' Code 1003 uses a third fixed string. None of the three special
                                ' codes touches DB_Conditions, so they work even when
                                ' DB_Conditions has fewer than 1001 entries.
                                For itemIndex = 0 To condition_type_one.Items.Count - 1
                                    If condition_type_one.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_one.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Every code other than 999, 1001, 1002 and 1003 lands here. That
                                ' includes 0 and values next to the special ones, such as 1000 or
                                ' 1004, which are read as DB_Conditions indexes like any other
                                ' code.
                                For itemIndex = 0 To condition_type_one.Items.Count - 1
                                    ' The code is used directly as the DB_Conditions index, so
                                    ' it must lie within that array's bounds. A negative or
                                    ' too large code throws and jumps to the Catch, which
                                    ' leaves this slot and every later slot blank. For
                                    ' example, a stored code of 5 selects the entry whose text
                                    ' equals DB_Conditions(5).
                                    If condition_type_one.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 0)) Then
                                        ' Example: a stored code of 14, with DB_Conditions(14)
                                        ' equal to the third entry's text, gives SelectedIndex 2.
                                        ' An entry's position in the box need not equal its code.
                                        condition_type_one.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 1 drives condition_type_two, with the same rules as slot 0.
                        If AppState.Items_ConditionChangeType(awardIndex, 1) <> 999 Then
                            ' Column 1 of the same award row feeds the second box. Only the column
                            ' and the target box differ from slot 0; the codes, fixed strings and
                            ' DB_Conditions lookup are shared.
                            If AppState.Items_ConditionChangeType(awardIndex, 1) = 1001 Then
                                ' With code 1001 in column 1, each entry of condition_type_two is
                                ' compared with the first fixed string until one is equal.
                                For itemIndex = 0 To condition_type_two.Items.Count - 1
                                    If condition_type_two.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_two.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 1) = 1002 Then
                                For itemIndex = 0 To condition_type_two.Items.Count - 1
                                    If condition_type_two.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_two.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 1) = 1003 Then
                                For itemIndex = 0 To condition_type_two.Items.Count - 1
                                    If condition_type_two.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_two.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' The DB_Conditions index sits in the loop's If test, so it is
                                ' evaluated only when the box has at least one entry. With an
                                ' empty condition_type_two, even an out-of-range code passes
                                ' through this slot without throwing.
                                For itemIndex = 0 To condition_type_two.Items.Count - 1
                                    ' Example: code 0 compares each entry with DB_Conditions(0).
                                    ' If none is equal, the box stays blank and slot 2 is still
                                    ' processed.
                                    If condition_type_two.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 1)) Then
                                        condition_type_two.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 2 drives condition_type_three.
                        If AppState.Items_ConditionChangeType(awardIndex, 2) <> 999 Then
                            ' Slots are independent. A slot that finds no equal entry leaves only
                            ' its own box blank and never stops the slots after it; only an
                            ' exception ends the series early.
                            If AppState.Items_ConditionChangeType(awardIndex, 2) = 1001 Then
                                For itemIndex = 0 To condition_type_three.Items.Count - 1
                                    If condition_type_three.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        ' Selecting here does not touch condition_type_three_add,
                                        ' which slot 12 drives separately despite the similar
                                        ' name.
                                        condition_type_three.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 2) = 1002 Then
                                For itemIndex = 0 To condition_type_three.Items.Count - 1
                                    If condition_type_three.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_three.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 2) = 1003 Then
                                For itemIndex = 0 To condition_type_three.Items.Count - 1
                                    If condition_type_three.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_three.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' A negative code such as -1 is not one of the special values, so
                                ' it reaches this lookup. Once the box has an entry,
                                ' DB_Conditions(-1) throws, the Catch reports it, and the boxes
                                ' for slots 3 to 19 stay blank.
                                For itemIndex = 0 To condition_type_three.Items.Count - 1
                                    If condition_type_three.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 2)) Then
                                        condition_type_three.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 3 drives condition_type_four.
                        If AppState.Items_ConditionChangeType(awardIndex, 3) <> 999 Then
                            ' Example: code 1003 in column 3 makes condition_type_four select the
                            ' first entry equal to the third fixed string. Without such an entry
                            ' the box stays blank and slot 4 runs next.
                            If AppState.Items_ConditionChangeType(awardIndex, 3) = 1001 Then
                                For itemIndex = 0 To condition_type_four.Items.Count - 1
                                    If condition_type_four.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_four.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 3) = 1002 Then
                                For itemIndex = 0 To condition_type_four.Items.Count - 1
                                    If condition_type_four.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_four.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 3) = 1003 Then
                                For itemIndex = 0 To condition_type_four.Items.Count - 1
                                    If condition_type_four.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_four.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 12, with DB_Conditions(12) equal to the first
                                ' entry's text, selects index 0 and stops the loop at once.
                                For itemIndex = 0 To condition_type_four.Items.Count - 1
                                    If condition_type_four.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 3)) Then
                                        condition_type_four.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 4 drives condition_type_five.
                        If AppState.Items_ConditionChangeType(awardIndex, 4) <> 999 Then
                            ' The code is read from the array again in each test rather than once
                            ' into a local. All four tests therefore see the same column 4 value
                            ' of the current row.
                            If AppState.Items_ConditionChangeType(awardIndex, 4) = 1001 Then
                                For itemIndex = 0 To condition_type_five.Items.Count - 1
                                    If condition_type_five.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_five.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 4) = 1002 Then
                                For itemIndex = 0 To condition_type_five.Items.Count - 1
                                    If condition_type_five.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_five.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 4) = 1003 Then
                                For itemIndex = 0 To condition_type_five.Items.Count - 1
                                    If condition_type_five.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_five.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Only the text stored at DB_Conditions for the code matters. Two
                                ' codes whose DB_Conditions texts are equal select the same entry
                                ' of condition_type_five.
                                For itemIndex = 0 To condition_type_five.Items.Count - 1
                                    If condition_type_five.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 4)) Then
                                        ' Any handler attached to condition_type_five's
                                        ' SelectionChanged runs during this assignment. If it
                                        ' throws, the exception lands in this method's Catch and
                                        ' the later slots stay blank.
                                        condition_type_five.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 5 drives condition_type_six.
                        If AppState.Items_ConditionChangeType(awardIndex, 5) <> 999 Then
                            ' Column 5 of the row. A code of 999 here skips the whole block, so
                            ' condition_type_six stays at -1 and DB_Conditions is not read for
                            ' this slot.
                            If AppState.Items_ConditionChangeType(awardIndex, 5) = 1001 Then
                                For itemIndex = 0 To condition_type_six.Items.Count - 1
                                    If condition_type_six.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_six.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 5) = 1002 Then
                                For itemIndex = 0 To condition_type_six.Items.Count - 1
                                    If condition_type_six.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_six.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 5) = 1003 Then
                                For itemIndex = 0 To condition_type_six.Items.Count - 1
                                    If condition_type_six.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_six.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' If condition_type_six lists the DB_Conditions text more than
                                ' once, the Exit For below keeps the lowest position.
                                For itemIndex = 0 To condition_type_six.Items.Count - 1
                                    If condition_type_six.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 5)) Then
                                        condition_type_six.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 6 drives condition_type_seven.
                        If AppState.Items_ConditionChangeType(awardIndex, 6) <> 999 Then
                            ' Column 6 feeds condition_type_seven. Its entries have to match the
                            ' fixed strings or DB_Conditions texts as they stand, since no
                            ' trimming is done on either side.
                            If AppState.Items_ConditionChangeType(awardIndex, 6) = 1001 Then
                                For itemIndex = 0 To condition_type_seven.Items.Count - 1
                                    If condition_type_seven.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_seven.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 6) = 1002 Then
                                For itemIndex = 0 To condition_type_seven.Items.Count - 1
                                    If condition_type_seven.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_seven.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 6) = 1003 Then
                                For itemIndex = 0 To condition_type_seven.Items.Count - 1
                                    If condition_type_seven.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_seven.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 3, with DB_Conditions(3) matching none of
                                ' condition_type_seven's entries, leaves the box blank. The loop
                                ' checks every entry before giving up.
                                For itemIndex = 0 To condition_type_seven.Items.Count - 1
                                    If condition_type_seven.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 6)) Then
                                        condition_type_seven.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 7 drives condition_type_eight.
                        If AppState.Items_ConditionChangeType(awardIndex, 7) <> 999 Then
                            ' Column 7 feeds condition_type_eight. A code of 1001, 1002 or 1003 is
                            ' still accepted even if this box lists none of the fixed strings; the
                            ' box then just stays blank.
                            If AppState.Items_ConditionChangeType(awardIndex, 7) = 1001 Then
                                For itemIndex = 0 To condition_type_eight.Items.Count - 1
                                    If condition_type_eight.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_eight.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 7) = 1002 Then
                                For itemIndex = 0 To condition_type_eight.Items.Count - 1
                                    If condition_type_eight.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_eight.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 7) = 1003 Then
                                For itemIndex = 0 To condition_type_eight.Items.Count - 1
                                    If condition_type_eight.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_eight.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' The largest code that can be looked up is DB_Conditions' upper
                                ' bound. One past it throws as soon as the box has an entry.
                                For itemIndex = 0 To condition_type_eight.Items.Count - 1
                                    If condition_type_eight.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 7)) Then
                                        condition_type_eight.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 8 drives condition_type_nine.
                        If AppState.Items_ConditionChangeType(awardIndex, 8) <> 999 Then
                            ' Column 8 feeds condition_type_nine under the same rules as the
                            ' earlier type slots.
                            If AppState.Items_ConditionChangeType(awardIndex, 8) = 1001 Then
                                For itemIndex = 0 To condition_type_nine.Items.Count - 1
                                    If condition_type_nine.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_nine.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 8) = 1002 Then
                                For itemIndex = 0 To condition_type_nine.Items.Count - 1
                                    If condition_type_nine.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_nine.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 8) = 1003 Then
                                For itemIndex = 0 To condition_type_nine.Items.Count - 1
                                    If condition_type_nine.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_nine.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 998, just below the skip value 999, reads
                                ' DB_Conditions(998). When the box has entries, that needs
                                ' DB_Conditions to reach at least index 998.
                                For itemIndex = 0 To condition_type_nine.Items.Count - 1
                                    If condition_type_nine.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 8)) Then
                                        condition_type_nine.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 9 drives condition_type_ten, the last of the ten type boxes.
                        If AppState.Items_ConditionChangeType(awardIndex, 9) <> 999 Then
                            ' Column 9 feeds condition_type_ten. The pairing of slot and box
                            ' exists only in this code, so moving a box to another slot means
                            ' changing its block here while keeping its reset line at the top.
                            If AppState.Items_ConditionChangeType(awardIndex, 9) = 1001 Then
                                For itemIndex = 0 To condition_type_ten.Items.Count - 1
                                    If condition_type_ten.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_ten.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 9) = 1002 Then
                                For itemIndex = 0 To condition_type_ten.Items.Count - 1
                                    If condition_type_ten.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_ten.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 9) = 1003 Then
                                For itemIndex = 0 To condition_type_ten.Items.Count - 1
                                    If condition_type_ten.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_ten.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 1, with DB_Conditions(1) equal to the second
                                ' entry's text, selects index 1.
                                For itemIndex = 0 To condition_type_ten.Items.Count - 1
                                    If condition_type_ten.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 9)) Then
                                        condition_type_ten.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slots 10 and 11 drive condition_prop_one and condition_prop_two, not
                        ' a type box. The slot number, not the box name, decides the pairing.
                        If AppState.Items_ConditionChangeType(awardIndex, 10) <> 999 Then
                            ' The prop boxes use the same four branches and fixed strings as the
                            ' type boxes. A prop slot holding 1001 looks for the same text as a
                            ' type slot holding 1001, and a prop box that lists none of those
                            ' texts stays blank for those codes.
                            If AppState.Items_ConditionChangeType(awardIndex, 10) = 1001 Then
                                For itemIndex = 0 To condition_prop_one.Items.Count - 1
                                    If condition_prop_one.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_prop_one.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 10) = 1002 Then
                                For itemIndex = 0 To condition_prop_one.Items.Count - 1
                                    If condition_prop_one.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_prop_one.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 10) = 1003 Then
                                For itemIndex = 0 To condition_prop_one.Items.Count - 1
                                    If condition_prop_one.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_prop_one.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Column 10 is the first slot whose DB_Conditions lookup fills a
                                ' prop box rather than a type box.
                                For itemIndex = 0 To condition_prop_one.Items.Count - 1
                                    If condition_prop_one.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 10)) Then
                                        condition_prop_one.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 11 drives condition_prop_two.
                        If AppState.Items_ConditionChangeType(awardIndex, 11) <> 999 Then
                            ' Column 11 feeds condition_prop_two, completing the first pair of
                            ' prop boxes, which sits before the two _add boxes in slot order.
                            If AppState.Items_ConditionChangeType(awardIndex, 11) = 1001 Then
                                For itemIndex = 0 To condition_prop_two.Items.Count - 1
                                    If condition_prop_two.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_prop_two.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 11) = 1002 Then
                                For itemIndex = 0 To condition_prop_two.Items.Count - 1
                                    If condition_prop_two.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_prop_two.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 11) = 1003 Then
                                For itemIndex = 0 To condition_prop_two.Items.Count - 1
                                    If condition_prop_two.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_prop_two.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 9, with DB_Conditions(9) equal to the last entry
                                ' of condition_prop_two, selects that last index after checking
                                ' every entry before it.
                                For itemIndex = 0 To condition_prop_two.Items.Count - 1
                                    If condition_prop_two.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 11)) Then
                                        condition_prop_two.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slots 12 and 13 go to the two _add type boxes. This one, slot 12,
                        ' drives condition_type_three_add.
                        If AppState.Items_ConditionChangeType(awardIndex, 12) <> 999 Then
                            ' Column 12 feeds condition_type_three_add. It is read after
                            ' condition_prop_two and before condition_prop_three, so an exception
                            ' in slot 12 leaves both _add boxes and prop boxes three to eight
                            ' blank.
                            If AppState.Items_ConditionChangeType(awardIndex, 12) = 1001 Then
                                For itemIndex = 0 To condition_type_three_add.Items.Count - 1
                                    If condition_type_three_add.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_three_add.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 12) = 1002 Then
                                For itemIndex = 0 To condition_type_three_add.Items.Count - 1
                                    If condition_type_three_add.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_three_add.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 12) = 1003 Then
                                For itemIndex = 0 To condition_type_three_add.Items.Count - 1
                                    If condition_type_three_add.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_three_add.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 21, with DB_Conditions(21) equal to the second
                                ' entry of condition_type_three_add, selects index 1.
                                For itemIndex = 0 To condition_type_three_add.Items.Count - 1
                                    If condition_type_three_add.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 12)) Then
                                        condition_type_three_add.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 13 drives condition_type_four_add.
                        If AppState.Items_ConditionChangeType(awardIndex, 13) <> 999 Then
                            ' Column 13 feeds condition_type_four_add, the second of the two _add
                            ' boxes and the last box that is not a prop box.
                            If AppState.Items_ConditionChangeType(awardIndex, 13) = 1001 Then
                                For itemIndex = 0 To condition_type_four_add.Items.Count - 1
                                    If condition_type_four_add.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_type_four_add.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 13) = 1002 Then
                                For itemIndex = 0 To condition_type_four_add.Items.Count - 1
                                    If condition_type_four_add.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_type_four_add.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 13) = 1003 Then
                                For itemIndex = 0 To condition_type_four_add.Items.Count - 1
                                    If condition_type_four_add.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_type_four_add.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 6, whose DB_Conditions text is absent from
                                ' condition_type_four_add, leaves that box blank while slot 14
                                ' goes on.
                                For itemIndex = 0 To condition_type_four_add.Items.Count - 1
                                    If condition_type_four_add.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 13)) Then
                                        condition_type_four_add.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slots 14 to 19 drive condition_prop_three through
                        ' condition_prop_eight, in that order. This one, slot 14, drives
                        ' condition_prop_three.
                        If AppState.Items_ConditionChangeType(awardIndex, 14) <> 999 Then
                            ' Example: 1002 in column 14 selects the entry of condition_prop_three
                            ' equal to the second fixed string, and the other three branches are
                            ' skipped.
                            If AppState.Items_ConditionChangeType(awardIndex, 14) = 1001 Then
                                For itemIndex = 0 To condition_prop_three.Items.Count - 1
                                    If condition_prop_three.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_prop_three.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 14) = 1002 Then
                                For itemIndex = 0 To condition_prop_three.Items.Count - 1
                                    If condition_prop_three.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_prop_three.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 14) = 1003 Then
                                For itemIndex = 0 To condition_prop_three.Items.Count - 1
                                    If condition_prop_three.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_prop_three.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' The same DB_Conditions table serves type, _add and prop boxes
                                ' alike, so one code always stands for one text, whichever box it
                                ' lands in.
                                For itemIndex = 0 To condition_prop_three.Items.Count - 1
                                    If condition_prop_three.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 14)) Then
                                        condition_prop_three.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 15 drives condition_prop_four.
                        If AppState.Items_ConditionChangeType(awardIndex, 15) <> 999 Then
                            ' Column 15 feeds condition_prop_four. A 999 here leaves it blank even
                            ' if the award filled the prop boxes on either side.
                            If AppState.Items_ConditionChangeType(awardIndex, 15) = 1001 Then
                                For itemIndex = 0 To condition_prop_four.Items.Count - 1
                                    If condition_prop_four.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_prop_four.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 15) = 1002 Then
                                For itemIndex = 0 To condition_prop_four.Items.Count - 1
                                    If condition_prop_four.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_prop_four.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 15) = 1003 Then
                                For itemIndex = 0 To condition_prop_four.Items.Count - 1
                                    If condition_prop_four.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_prop_four.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 30, with DB_Conditions(30) equal to the third
                                ' entry's text, selects index 2 in condition_prop_four.
                                For itemIndex = 0 To condition_prop_four.Items.Count - 1
                                    If condition_prop_four.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 15)) Then
                                        condition_prop_four.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 16 drives condition_prop_five.
                        If AppState.Items_ConditionChangeType(awardIndex, 16) <> 999 Then
                            ' Column 16 feeds condition_prop_five, with the same branch order of
                            ' 999, then 1001, 1002 and 1003, then the DB_Conditions lookup.
                            If AppState.Items_ConditionChangeType(awardIndex, 16) = 1001 Then
                                For itemIndex = 0 To condition_prop_five.Items.Count - 1
                                    If condition_prop_five.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_prop_five.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 16) = 1002 Then
                                For itemIndex = 0 To condition_prop_five.Items.Count - 1
                                    If condition_prop_five.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_prop_five.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 16) = 1003 Then
                                For itemIndex = 0 To condition_prop_five.Items.Count - 1
                                    If condition_prop_five.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_prop_five.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' An out-of-range code here throws only after slots 0 to 15 have
                                ' been applied. Those boxes keep their new selections, while prop
                                ' boxes five to eight stay blank.
                                For itemIndex = 0 To condition_prop_five.Items.Count - 1
                                    If condition_prop_five.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 16)) Then
                                        condition_prop_five.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 17 drives condition_prop_six.
                        If AppState.Items_ConditionChangeType(awardIndex, 17) <> 999 Then
                            ' Column 17 feeds condition_prop_six.
                            If AppState.Items_ConditionChangeType(awardIndex, 17) = 1001 Then
                                For itemIndex = 0 To condition_prop_six.Items.Count - 1
                                    If condition_prop_six.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_prop_six.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 17) = 1002 Then
                                For itemIndex = 0 To condition_prop_six.Items.Count - 1
                                    If condition_prop_six.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_prop_six.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 17) = 1003 Then
                                For itemIndex = 0 To condition_prop_six.Items.Count - 1
                                    If condition_prop_six.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_prop_six.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 4, with DB_Conditions(4) matching no entry of
                                ' condition_prop_six, runs the loop to its end and leaves the box
                                ' blank.
                                For itemIndex = 0 To condition_prop_six.Items.Count - 1
                                    If condition_prop_six.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 17)) Then
                                        condition_prop_six.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 18 drives condition_prop_seven.
                        If AppState.Items_ConditionChangeType(awardIndex, 18) <> 999 Then
                            ' Column 18 feeds condition_prop_seven, the second-to-last slot read
                            ' for the award.
                            If AppState.Items_ConditionChangeType(awardIndex, 18) = 1001 Then
                                For itemIndex = 0 To condition_prop_seven.Items.Count - 1
                                    If condition_prop_seven.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_prop_seven.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 18) = 1002 Then
                                For itemIndex = 0 To condition_prop_seven.Items.Count - 1
                                    If condition_prop_seven.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_prop_seven.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 18) = 1003 Then
                                For itemIndex = 0 To condition_prop_seven.Items.Count - 1
                                    If condition_prop_seven.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_prop_seven.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Example: code 2 selects the first entry of condition_prop_seven
                                ' whose text equals DB_Conditions(2). A later equal entry is never
                                ' reached.
                                For itemIndex = 0 To condition_prop_seven.Items.Count - 1
                                    If condition_prop_seven.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 18)) Then
                                        condition_prop_seven.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Slot 19 drives condition_prop_eight, the last stored condition slot.
                        If AppState.Items_ConditionChangeType(awardIndex, 19) <> 999 Then
                            ' Column 19 is the highest column read, so each award row needs at
                            ' least 20 columns. A row with fewer throws at the first missing
                            ' column, and the Catch leaves that box and the boxes after it blank.
                            If AppState.Items_ConditionChangeType(awardIndex, 19) = 1001 Then
                                For itemIndex = 0 To condition_prop_eight.Items.Count - 1
                                    If condition_prop_eight.Items(itemIndex).ToString = StringTable.GetString(2107474608) Then
                                        condition_prop_eight.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 19) = 1002 Then
                                For itemIndex = 0 To condition_prop_eight.Items.Count - 1
                                    If condition_prop_eight.Items(itemIndex).ToString = StringTable.GetString(2107474569) Then
                                        condition_prop_eight.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            ElseIf AppState.Items_ConditionChangeType(awardIndex, 19) = 1003 Then
                                For itemIndex = 0 To condition_prop_eight.Items.Count - 1
                                    If condition_prop_eight.Items(itemIndex).ToString = StringTable.GetString(2107474586) Then
                                        condition_prop_eight.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Once this lookup ends, every box fed by a slot has either a
                                ' match or -1. No further field of the award is read after slot
                                ' 19.
                                For itemIndex = 0 To condition_prop_eight.Items.Count - 1
                                    If condition_prop_eight.Items(itemIndex).ToString = AppState.DB_Conditions(AppState.Items_ConditionChangeType(awardIndex, 19)) Then
                                        condition_prop_eight.SelectedIndex = itemIndex
                                        ' After this selection the loop ends, and the handler
                                        ' moves on to the outer Exit For that ends the name
                                        ' search.
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Stops the name search after the first match, so a later entry with
                        ' the same name is never read.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' Both the short message and the full exception text are passed on. Fields set
            ' before the failure keep their new values. Fields after it keep their reset or
            ' previous values.
            RecordBuffers.ReportError(StringTable.GetString(2107601035) & ex.Message & StringTable.GetString(2107601122) & ex.ToString)
        Finally
            ' Assigning Nothing to an Integer stores 0. The Finally runs after a normal finish and
            ' after the Catch alike, so both locals end at 0 on every path through the Try.
            awardIndex = Nothing
            ' itemIndex is set to 0 the same way, whatever search it was last used by.
            itemIndex = Nothing
        End Try
    End Sub

End Class
