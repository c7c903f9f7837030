Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Awards
    Inherits UserControl

    ' The award row the form shows, as loaded or last written by SaveAwards; -1 for none.
    Private shownAward As Integer = -1

#Region "Commit Changes to nodes"
    ''' <summary>
    ''' Click handler that saves the award being edited. It checks the slots, the name and the
    ''' value, then writes one row into the shared AppState award tables: rows 0 to 20, with slot
    ''' codes in columns 0 to 19. Failures are logged, not raised.
    ''' </summary>
    Private Sub SaveAwards(sender As Object, e As RoutedEventArgs) Handles bSaveAward.Click
        ' Both cultures are set before any CDate, CInt or ToUpper call below, so text is parsed
        ' and case-folded by en-US rules whatever the machine's regional settings. The settings
        ' stay in force on this thread after the method returns, because nothing restores the
        ' earlier values.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        ' The second argument is useUserOverride. When the Windows user's own culture is also
        ' en-US, that user's customized settings for it, such as a changed number format, still
        ' apply to the CInt and ToUpper calls below. For any other user culture, the plain en-US
        ' defaults are used.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        ' count and count2 are reused by every scan in this method. In the write step, count holds
        ' the target row while count2 walks ID_Reference for each slot, so nothing between the row
        ' search and the last slot block may change count. referenceIndex serves only the lookups
        ' that can set required.
        Dim count, count2, referenceIndex As Integer
        ' Three branches below set this flag to False, and each of them also shows its own message
        ' box.
        Dim check As Boolean = True
        ' The typed name is captured at entry. The new row stores this text even though the combo
        ' box's items change at the end.
        Dim awardName As String = txt_awrdsvrlname1.Text
        ' Holds one cell per slot, filled in slot order inside the write step and not reordered
        ' anywhere in this method. The second duplicate scan reads this array instead of the
        ' controls.
        Dim unsorted_array(19) As String
        ' Set only by the second duplicate scan, and only when a repeated slot text names an
        ' ID_Reference entry of type 1. It leads to a warning box and never stops the save.
        Dim required As Boolean = False
        ' Read once before any check. The save is allowed only while this value is 5 or less.
        Dim newEntryCount As Integer = CountNewEntrySlots()
        ' Counted once from the twenty slot boxes after the first duplicate scan passes. The save
        ' is refused with a message when the count ends below 3.
        Dim chosenSlots As Integer = 0
        ' Index i in this array is slot i + 1, so txt_awrdsvrl1 is index 0 and txt_awrdsvrl20 is
        ' index 19. The scans below rely on that ordering.
        Dim itemsChoice(19) As ComboBox
        ' Becomes True once the first scan finds two of slots 1 to 10 holding the same text. It
        ' then picks the duplicate message in place of the whole save.
        Dim result As Boolean = False

        ' Validation, the table writes and the list update all sit inside this Try. Any exception
        ' stops the rest of the save and goes to the Catch, which logs it.
        Try
            ' The array only holds references to the twenty slot boxes. Reading itemsChoice(3)
            ' reads the same control as txt_awrdsvrl4, so the selections made in the form are seen
            ' here without any copying.
            itemsChoice(0) = txt_awrdsvrl1
            itemsChoice(1) = txt_awrdsvrl2
            itemsChoice(2) = txt_awrdsvrl3
            itemsChoice(3) = txt_awrdsvrl4
            itemsChoice(4) = txt_awrdsvrl5
            itemsChoice(5) = txt_awrdsvrl6
            itemsChoice(6) = txt_awrdsvrl7
            itemsChoice(7) = txt_awrdsvrl8
            itemsChoice(8) = txt_awrdsvrl9
            itemsChoice(9) = txt_awrdsvrl10
            itemsChoice(10) = txt_awrdsvrl11
            itemsChoice(11) = txt_awrdsvrl12
            itemsChoice(12) = txt_awrdsvrl13
            itemsChoice(13) = txt_awrdsvrl14
            itemsChoice(14) = txt_awrdsvrl15
            itemsChoice(15) = txt_awrdsvrl16
            itemsChoice(16) = txt_awrdsvrl17
            itemsChoice(17) = txt_awrdsvrl18
            itemsChoice(18) = txt_awrdsvrl19
            ' Slot 20 completes the array, but the first scan below only uses elements 0 to 9.
            itemsChoice(19) = txt_awrdsvrl20

            ' Cleared together with count right before the scan that may set it.
            result = False
            count = 0
            ' Pairwise scan over slots 1 to 10 (indexes 0 to 9). A slot takes part only when
            ' something is selected and it is compared against every other selected slot. Equal
            ' texts that contain "Empty" are not treated as a match. Exit Do leaves only the inner
            ' loop.
            Do While count < 10
                ' Here index 0 counts as a choice, unlike chosenSlots and the later scan over
                ' unsorted_array. Two slots both left on the first item are therefore reported as
                ' duplicates, unless that item's text contains Empty.
                If (itemsChoice(count).SelectedIndex > -1) = True Then
                    count2 = 0
                    Do While count2 < 10
                        ' VB And evaluates both sides, and count <> count2 keeps a slot from
                        ' matching itself. Each pair of slots is seen twice, once from each side.
                        ' That does not change the outcome, because result only ever moves to
                        ' True.
                        If (itemsChoice(count2).SelectedIndex > -1 And count <> count2) = True Then
                            If CStr(itemsChoice(count).SelectedItem) = CStr(itemsChoice(count2).SelectedItem) Then
                                ' String.Contains is an ordinal, case-sensitive substring test.
                                ' Any text holding Empty anywhere, Empty itself included, is
                                ' exempt, while the same word in lower case is not.
                                If (CStr(itemsChoice(count).SelectedItem).Contains("Empty") = False) Then
                                    result = True
                                    Exit Do
                                End If
                            End If
                        End If
                        count2 = count2 + 1
                    Loop
                End If
                ' Only count < 10 is tested, so slots 11 to 20 never start or join this scan.
                ' Equal texts among them do not set result and do not block the save.
                count = count + 1
            Loop

            ' Everything from here to the final message runs only when result is False. The
            ' duplicate message further down is shown only when it is True.
            If result = False Then


                ' chosenSlots counts the slots whose selected item is past index 0. Both "no selection"
                ' (-1) and the first list item (0) are left out. Example: slot 1 at index 2, slot
                ' 4 at index 0 and every other slot unselected gives chosenSlots = 1.
                If (txt_awrdsvrl1.SelectedIndex > 0) = True Then
                    ' Example: slots 1, 2 and 3 each on their second item and all other slots on
                    ' their first item give a count of 3, which passes the test below.
                    chosenSlots += 1
                End If

                If (txt_awrdsvrl2.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If

                If (txt_awrdsvrl3.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If

                If (txt_awrdsvrl4.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If

                If (txt_awrdsvrl5.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl6.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl7.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl8.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl9.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                ' Slot 10 is the last slot that also took part in the first duplicate scan. The
                ' tests from slot 11 on count in exactly the same way.
                If (txt_awrdsvrl10.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl11.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl12.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl13.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl14.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl15.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl16.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl17.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl18.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                If (txt_awrdsvrl19.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If
                ' This is the last of the twenty tests. None depends on another, so after it
                ' chosenSlots lies between 0 and 20.
                If (txt_awrdsvrl20.SelectedIndex > 0) = True Then
                    chosenSlots += 1
                End If

                ' A count below three sets check to False, so the write step below is skipped. At
                ' least three counted slots are needed to pass this test.
                If chosenSlots < 3 Then

                    ' The method does not return here. It carries on to the check test below,
                    ' which skips the write step because of this value.
                    check = False
                    ' MsgBox is modal, so the rest of the method waits until the user closes it.
                    ' No AppState table has been touched at this point.
                    MsgBox("You must add 3 or more results in system.", MsgBoxStyle.OkOnly)
                ElseIf txt_awrdsvrlname1.Text <> String.Empty And txt_awrdsvrlname1.SelectedItem.ToString <> String.Empty And CInt(num_awrdsvrlvalue1.Text) > 0 And newEntryCount <= 5 And txt_awrdsvrlname1.Text <> String.Empty Then
                    ' Only a selection of "New Entry" gets the uniqueness test. It runs over rows
                    ' 0 to 20, skips empty names, and compares upper-cased text. Example: "gold
                    ' medal" is refused when "Gold Medal" is already stored. Leaving through Exit
                    ' Sub still runs the Finally block.
                    If (CStr(txt_awrdsvrlname1.SelectedItem) = "New Entry") Then

                        ' count2 is reused as a row index here. The loop reads rows 0 to 20, so
                        ' slctn_name_award must hold at least 21 entries, or the read throws and
                        ' is logged by the Catch.
                        count2 = 0
                        Do While count2 <= 20

                            ' VB's = on strings treats Nothing as equal to String.Empty. Rows
                            ' whose name was never set are therefore skipped, as well as rows
                            ' holding an empty string.
                            If Not AppState.slctn_name_award(count2) = String.Empty Then
                                ' ToUpper follows the current culture, set to en-US at the top of
                                ' the method, so the letter-case rules do not vary with the
                                ' machine's settings. The rows checked include the one the form
                                ' may currently be showing.
                                If AppState.slctn_name_award(count2).ToUpper = txt_awrdsvrlname1.Text.ToUpper Then
                                    check = False
                                    MsgBox("Award Name already exists. Please choose a dofferent name.", MsgBoxStyle.OkOnly)
                                    ' No table cell has been written yet when this exit is taken,
                                    ' so the refused name leaves the AppState tables as they were.
                                    Exit Sub
                                End If
                            End If
                            count2 = count2 + 1

                        Loop


                    Else
                        ' Any other selected entry skips the name check. check keeps its starting
                        ' value of True.
                        check = True
                    End If

                Else
                    ' Reached when at least 3 slots are chosen but the name text is empty, the
                    ' selected name item's text is empty, the value is 0 or less, or more than 5
                    ' slots hold New Entry. VB And evaluates every operand. A name box with no
                    ' selected item, or value text that CInt cannot convert, throws an exception
                    ' instead, and the Catch logs it without any message box.
                    check = False
                    MsgBox("Data value Error please re-enter.", MsgBoxStyle.OkOnly)
                End If

                ' check starts as True. Only the empty-slot branch, the value-error branch and the
                ' duplicate-name exit stop the write step.
                If check = True Then

                    ' Each unsorted_array cell holds a slot's text when its selection is past
                    ' index 0, and String.Empty otherwise. The duplicate scan skips the empty
                    ' cells, so unselected slots and first-item slots are never compared.
                    If txt_awrdsvrl1.SelectedIndex > 0 = True Then
                        ' Index 0 is left out exactly as in the chosenSlots count. A slot on its
                        ' first item therefore neither counts toward the minimum of 3 nor takes
                        ' part in the twin scan below.
                        unsorted_array(0) = txt_awrdsvrl1.SelectedItem.ToString
                    Else
                        unsorted_array(0) = String.Empty
                    End If
                    If txt_awrdsvrl2.SelectedIndex > 0 = True Then
                        unsorted_array(1) = txt_awrdsvrl2.SelectedItem.ToString
                    Else
                        unsorted_array(1) = String.Empty
                    End If
                    If txt_awrdsvrl3.SelectedIndex > 0 = True Then
                        unsorted_array(2) = txt_awrdsvrl3.SelectedItem.ToString
                    Else
                        unsorted_array(2) = String.Empty
                    End If
                    If txt_awrdsvrl4.SelectedIndex > 0 = True Then
                        unsorted_array(3) = txt_awrdsvrl4.SelectedItem.ToString
                    Else
                        unsorted_array(3) = String.Empty
                    End If
                    If txt_awrdsvrl5.SelectedIndex > 0 = True Then
                        unsorted_array(4) = txt_awrdsvrl5.SelectedItem.ToString
                    Else
                        unsorted_array(4) = String.Empty
                    End If
                    If txt_awrdsvrl6.SelectedIndex > 0 = True Then
                        unsorted_array(5) = txt_awrdsvrl6.SelectedItem.ToString
                    Else
                        unsorted_array(5) = String.Empty
                    End If
                    If txt_awrdsvrl7.SelectedIndex > 0 = True Then
                        unsorted_array(6) = txt_awrdsvrl7.SelectedItem.ToString
                    Else
                        unsorted_array(6) = String.Empty
                    End If
                    If txt_awrdsvrl8.SelectedIndex > 0 = True Then
                        unsorted_array(7) = txt_awrdsvrl8.SelectedItem.ToString
                    Else
                        unsorted_array(7) = String.Empty
                    End If
                    If txt_awrdsvrl9.SelectedIndex > 0 = True Then
                        unsorted_array(8) = txt_awrdsvrl9.SelectedItem.ToString
                    Else
                        unsorted_array(8) = String.Empty
                    End If
                    If txt_awrdsvrl10.SelectedIndex > 0 = True Then
                        unsorted_array(9) = txt_awrdsvrl10.SelectedItem.ToString
                    Else
                        unsorted_array(9) = String.Empty
                    End If
                    If txt_awrdsvrl11.SelectedIndex > 0 = True Then
                        unsorted_array(10) = txt_awrdsvrl11.SelectedItem.ToString
                    Else
                        unsorted_array(10) = String.Empty
                    End If
                    If txt_awrdsvrl12.SelectedIndex > 0 = True Then
                        unsorted_array(11) = txt_awrdsvrl12.SelectedItem.ToString
                    Else
                        unsorted_array(11) = String.Empty
                    End If
                    If txt_awrdsvrl13.SelectedIndex > 0 = True Then
                        unsorted_array(12) = txt_awrdsvrl13.SelectedItem.ToString
                    Else
                        unsorted_array(12) = String.Empty
                    End If
                    If txt_awrdsvrl14.SelectedIndex > 0 = True Then
                        unsorted_array(13) = txt_awrdsvrl14.SelectedItem.ToString
                    Else
                        unsorted_array(13) = String.Empty
                    End If
                    If txt_awrdsvrl15.SelectedIndex > 0 = True Then
                        unsorted_array(14) = txt_awrdsvrl15.SelectedItem.ToString
                    Else
                        unsorted_array(14) = String.Empty
                    End If
                    If txt_awrdsvrl16.SelectedIndex > 0 = True Then
                        unsorted_array(15) = txt_awrdsvrl16.SelectedItem.ToString
                    Else
                        unsorted_array(15) = String.Empty
                    End If
                    If txt_awrdsvrl17.SelectedIndex > 0 = True Then
                        unsorted_array(16) = txt_awrdsvrl17.SelectedItem.ToString
                    Else
                        unsorted_array(16) = String.Empty
                    End If
                    If txt_awrdsvrl18.SelectedIndex > 0 = True Then
                        unsorted_array(17) = txt_awrdsvrl18.SelectedItem.ToString
                    Else
                        unsorted_array(17) = String.Empty
                    End If
                    If txt_awrdsvrl19.SelectedIndex > 0 = True Then
                        unsorted_array(18) = txt_awrdsvrl19.SelectedItem.ToString
                    Else
                        unsorted_array(18) = String.Empty
                    End If
                    ' Slot 20 fills the last cell. From here on, every cell holds either a slot's
                    ' text or String.Empty, so the scan below never meets Nothing.
                    If txt_awrdsvrl20.SelectedIndex > 0 = True Then
                        unsorted_array(19) = txt_awrdsvrl20.SelectedItem.ToString
                    Else
                        unsorted_array(19) = String.Empty
                    End If


                    ' Reset because count still holds 10, left over from the first scan.
                    count = 0
                    ' Duplicate scan over all 20 slots using the collected texts; blank entries
                    ' never start a comparison. Whenever a slot has a twin, the twin's text is
                    ' looked up in ID_Reference, and a type 1 entry sets required. The Exit Do
                    ' after each lookup leaves the inner scan, so only the first twin found for
                    ' each slot is looked up. Example: slots 3 and 7 both holding the same text.
                    ' While checking slot 3, the twin at index 6 is found and slot 7's text is
                    ' looked up. While checking slot 7, the twin at index 2 is found and slot 3's
                    ' text is looked up.
                    Do While count < 20
                        ' Blank cells are skipped as the starting side. On the other side they can
                        ' never equal a non-blank text, so no pair involving a blank cell is ever
                        ' treated as twins.
                        If Not unsorted_array(count) = String.Empty Then
                            count2 = 0
                            Do While count2 < 20
                                ' Here a twin is any other slot, in any of the twenty positions,
                                ' whose collected text is the same. Slots left on index 0 hold
                                ' String.Empty and so never count.
                                If unsorted_array(count2) = unsorted_array(count) And count <> count2 Then
                                    ' The branch picks which slot control to read by the twin's
                                    ' index: 0 means txt_awrdsvrl1, 19 means txt_awrdsvrl20. The
                                    ' text read is the same as unsorted_array holds for that
                                    ' index.
                                    If count2 = 0 Then

                                        referenceIndex = 1
                                        ' ID_Reference and ID_Reference_Type are read at indexes 1
                                        ' to 300. Index 0 is never looked at.
                                        Do While referenceIndex <= 300
                                            ' The two type tests together match only entries whose
                                            ' type is exactly 1. Types 2 and higher never set
                                            ' required.
                                            If ((txt_awrdsvrl1.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                ' This Exit Do leaves only the referenceIndex loop.
                                                ' The Exit Do after Loop then leaves the count2
                                                ' scan, and the next starting slot begins with
                                                ' count2 reset to 0.
                                                Exit Do
                                            End If
                                            ' A lookup that finds no type 1 entry runs through all
                                            ' 300 indexes before it gives up, so each twin costs
                                            ' up to 300 string comparisons.
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 1) Then
                                        ' Twin at index 1, so slot 2's box is read. Every ElseIf
                                        ' below follows the same pattern, with the box numbered
                                        ' count2 + 1 and the same two Exit Do steps.
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl2.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 2) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl3.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 3) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl4.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 4) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl5.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 5) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl6.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 6) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl7.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 7) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl8.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 8) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl9.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 9) Then
                                        ' Twin at index 9 reads slot 10, the last slot that also
                                        ' took part in the first duplicate scan.
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl10.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 10) Then
                                        ' From index 10 onward the twin is one of slots 11 to 20,
                                        ' which the first scan ignored. Equal texts there reach
                                        ' this lookup and can at most raise the warning.
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl11.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 11) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl12.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 12) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl13.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 13) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl14.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 14) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl15.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 15) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl16.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 16) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl17.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 17) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl18.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 18) Then
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl19.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    ElseIf (count2 = 19) Then
                                        ' This is the last branch, for index 19. count2 stays
                                        ' below 20 in this scan, so one of the twenty branches
                                        ' always handles a twin.
                                        referenceIndex = 1
                                        Do While referenceIndex <= 300
                                            If ((txt_awrdsvrl20.SelectedItem.ToString = AppState.ID_Reference(referenceIndex)) AndAlso AppState.ID_Reference_Type(referenceIndex) <> 2 AndAlso AppState.ID_Reference_Type(referenceIndex) = 1) Then
                                                required = True
                                                Exit Do
                                            End If
                                            referenceIndex = referenceIndex + 1
                                        Loop
                                        Exit Do
                                    End If
                                End If
                                ' Reached only when no twin was handled at this index. Handling a
                                ' twin leaves through Exit Do before this increment.
                                count2 = count2 + 1
                            Loop
                        End If
                        count = count + 1
                    Loop


                    ' This is only a warning. The save continues whether or not the user
                    ' acknowledges any problem.
                    If required = True Then
                        ' Shown at most once per save, however many type 1 twins were found,
                        ' because required is a single flag tested once. After the box is closed,
                        ' the method goes on to the row search.
                        MsgBox("Game may or may not work properly is needed globals are not spawned/added.", MsgBoxStyle.OkOnly)
                    End If

                    ' If a table row's name equals the selected entry's text and the form does not
                    ' show that row yet, it is loaded into the form through UI_Populate_award and
                    ' the method returns; once shown, a save overwrites it with the form's values.
                    ' When no stored name equals the selected text, the first empty row is written.
                    If (CStr(txt_awrdsvrlname1.SelectedItem) <> String.Empty) Then
                        ' count is reused as the row index for the rest of the write step, from
                        ' this search until the last slot code is stored.
                        count = 0

                        Do While count <= 20
                            ' The text compared is the selected list item, not the typed name.
                            ' When New Entry is selected, this looks for a row literally named New
                            ' Entry. If no row is, the save falls through to the first empty row.
                            If AppState.slctn_name_award(count) = CStr(txt_awrdsvrlname1.SelectedItem) Then
                                ' shownAward starts at -1, so the first save that matches a stored
                                ' name always loads that row instead of writing it. Example: the
                                ' form shows row 3 and the user picks the name stored in row 5.
                                ' The first save loads row 5 and sets shownAward to 5, and the
                                ' next save writes row 5.
                                If count <> shownAward Then
                                    shownAward = count
                                    ' UI_Populate_award replaces the form's fields, the typed name
                                    ' included, with the row's stored values. Whatever the user
                                    ' had entered is discarded without being stored.
                                    UI_Populate_award(count)

                                    ' Leaving here skips the rest of the write step and the list
                                    ' update. The Finally block still runs.
                                    Exit Sub
                                End If
                                ' Reached when the matching row is the one already shown. count
                                ' keeps that row number, so the write loop below starts on it and
                                ' writes it at once.
                                Exit Do
                            End If
                            count = count + 1
                        Loop

                        ' After a full scan without a match, count is 21. Example: when no stored
                        ' name equals the selection, count becomes 21 and is reset to 0, so the
                        ' write loop searches every row from the start.
                        If count > 20 Then
                            count = 0
                        End If

                        ' The scan starts at the matched row, or at row 0 when no row matched, and
                        ' the first row that is empty or holds the selected name receives the
                        ' award; the Exit Do at the end of the block stops after that one row.
                        ' If all 21 rows are named and none matches, nothing is stored. The combo
                        ' box update after the loop still runs.
                        Do While count <= 20
                            ' Example: with rows 0 to 4 named, row 5 empty and no name matching,
                            ' rows 0 to 4 fail both tests and row 5 receives the award. On a
                            ' matched row the second test holds at once, so that row is rewritten
                            ' in place.
                            If AppState.slctn_name_award(count) = String.Empty Or AppState.slctn_name_award(count) = CStr(txt_awrdsvrlname1.SelectedItem) Then
                                ' The row takes the name typed at entry, which may differ from the
                                ' selected item's text, so saving can rename the stored row. From
                                ' then on, this new name is what the New Entry check compares
                                ' against.
                                AppState.slctn_name_award(count) = awardName
                                ' Recording the row here means the next save of this entry writes
                                ' to it directly, without the load step above.
                                shownAward = count
                                ' slctn_month_award, slctn_rank_award and slctn_short_desc_award
                                ' receive the selected items of txt_awrdsvrlrank1,
                                ' txt_awrdsvrlrank2 and txt_awrdsvrlname2. UI_Populate_award sets
                                ' the same boxes back from them.
                                AppState.slctn_month_award(count) = CStr(txt_awrdsvrlrank1.SelectedItem)
                                ' The section label follows the name box's SelectedIndex 0 to 5.
                                ' Any higher index leaves this row's cell with whatever it held
                                ' before.
                                Select Case txt_awrdsvrlname1.SelectedIndex
                                    ' Example: when the selected name item is third in the list,
                                    ' SelectedIndex is 2 and the cell becomes Third. The label
                                    ' depends on the item's position, not on its text.
                                    Case 0
                                        AppState.slctn_sec_award(count) = "Sec"
                                    Case 1
                                        AppState.slctn_sec_award(count) = "Second"
                                    Case 2
                                        AppState.slctn_sec_award(count) = "Third"
                                    Case 3
                                        AppState.slctn_sec_award(count) = "Fourth"
                                    Case 4
                                        AppState.slctn_sec_award(count) = "Fifth"
                                    Case 5
                                        AppState.slctn_sec_award(count) = "Final"
                                End Select
                                AppState.slctn_rank_award(count) = CStr(txt_awrdsvrlrank2.SelectedItem)
                                AppState.slctn_short_desc_award(count) = CStr(txt_awrdsvrlname2.SelectedItem)
                                ' Receives the same Integer that passed the "greater than zero"
                                ' test above, so the stored value is always at least 1.
                                AppState.slctn_desc_award(count) = CInt(num_awrdsvrlvalue1.Text)
                                ' IsChecked is a three-state nullable Boolean and is converted to
                                ' a plain Boolean here.
                                AppState.slctn_is_awarded(count) = CBool(chk_awrdsvrlawarded1.IsChecked)
                                ' No reward selection (-1) and the first reward item (0) are both
                                ' stored as String.Empty. Any later item is stored as its text.
                                If txt_awrdsvrlrequite.SelectedIndex = -1 Or txt_awrdsvrlrequite.SelectedIndex = 0 Then
                                    AppState.slctn_reward_award(count) = String.Empty
                                Else
                                    ' UI_Populate_award reverses this. An empty stored reward
                                    ' selects index 0, so a save made with no reward selected
                                    ' reloads as the first item.
                                    AppState.slctn_reward_award(count) = txt_awrdsvrlrequite.SelectedItem.ToString
                                End If

                                ' Slot codes stored in slctn_global_award(row, column), where
                                ' column is the slot number minus one. "New Entry" gives 1001,
                                ' "Empty" gives 1002 and "None" gives 1003. Any other text gives
                                ' its index 1 to 300 in ID_Reference. No selection, or text not
                                ' found in ID_Reference, gives 999. Every special code is above
                                ' 300, so it can never be mistaken for a real reference index.
                                ' Example: a slot text equal to ID_Reference(42) stores 42. Unlike
                                ' the counting and duplicate checks, an item at index 0 is encoded
                                ' here too, because only -1 counts as "nothing selected".
                                If Not (txt_awrdsvrl1.SelectedIndex = -1) Then

                                    ' The three word tests come before the ID_Reference search, so
                                    ' a slot on one of these words gets its special code even if
                                    ' ID_Reference holds the same text. Example: slot 1 on None
                                    ' stores 1003 in column 0.
                                    If (txt_awrdsvrl1.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 0) = 1001
                                    ElseIf (txt_awrdsvrl1.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 0) = 1002
                                    ElseIf (txt_awrdsvrl1.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 0) = 1003
                                    Else
                                        ' The search starts at 1, so ID_Reference(0) is never
                                        ' matched and 0 is never stored as a code. When nothing
                                        ' matches, the 999 is written on the pass where count2 is
                                        ' 300, just before the loop ends. A match found at 300
                                        ' takes the first branch and stores 300.
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl1.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                ' The index itself is stored as the code.
                                                ' UI_Populate_award reverses this by reading
                                                ' ID_Reference at that index, which gives back the
                                                ' same text.
                                                AppState.slctn_global_award(count, 0) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                ' There is no Exit Do here. count2 then becomes 301
                                                ' and the loop test ends the loop.
                                                AppState.slctn_global_award(count, 0) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    ' A slot with nothing selected gets 999, the same code as text
                                    ' not found in ID_Reference, so both cases reload alike as no
                                    ' selection.
                                    AppState.slctn_global_award(count, 0) = 999
                                End If


                                ' Slot 2 goes into column 1 using the same code scheme as slot 1.
                                ' Each block below repeats it with the column equal to the slot
                                ' number minus one, ending at slot 20 in column 19.
                                If (txt_awrdsvrl2.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl2.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 1) = 1001
                                    ElseIf (txt_awrdsvrl2.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 1) = 1002
                                    ElseIf (txt_awrdsvrl2.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 1) = 1003
                                    Else
                                        count2 = 1
                                        ' count2 restarts at 1 for each slot's search, and its
                                        ' value from the previous slot is not used. With every
                                        ' slot searching the full range, one save can cost up to
                                        ' 20 times 300, that is 6,000 comparisons.
                                        Do While count2 <= 300
                                            If txt_awrdsvrl2.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 1) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 1) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 1) = 999
                                End If
                                ' Slot 3, column 2. Example: a slot 3 text equal to
                                ' ID_Reference(7) stores 7 in column 2.
                                If (txt_awrdsvrl3.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl3.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 2) = 1001
                                    ElseIf (txt_awrdsvrl3.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 2) = 1002
                                    ElseIf (txt_awrdsvrl3.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 2) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl3.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 2) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 2) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 2) = 999
                                End If
                                ' Slot 4, column 3. Example: slot 4 on Empty stores 1002 in column
                                ' 3, even though equal Empty texts in slots 1 to 10 were not
                                ' reported as duplicates.
                                If (txt_awrdsvrl4.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl4.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 3) = 1001
                                    ElseIf (txt_awrdsvrl4.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 3) = 1002
                                    ElseIf (txt_awrdsvrl4.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 3) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl4.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 3) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 3) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 3) = 999
                                End If
                                ' Slot 5, column 4. A slot on index 0 is encoded here too, so when
                                ' that first item's text is New Entry, column 4 gets 1001.
                                If (txt_awrdsvrl5.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl5.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 4) = 1001
                                    ElseIf (txt_awrdsvrl5.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 4) = 1002
                                    ElseIf (txt_awrdsvrl5.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 4) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl5.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 4) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 4) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 4) = 999
                                End If
                                If (txt_awrdsvrl6.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl6.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 5) = 1001
                                    ElseIf (txt_awrdsvrl6.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 5) = 1002
                                    ElseIf (txt_awrdsvrl6.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 5) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl6.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 5) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 5) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 5) = 999
                                End If
                                If (txt_awrdsvrl7.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl7.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 6) = 1001
                                    ElseIf (txt_awrdsvrl7.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 6) = 1002
                                    ElseIf (txt_awrdsvrl7.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 6) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl7.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 6) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 6) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 6) = 999
                                End If
                                If (txt_awrdsvrl8.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl8.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 7) = 1001
                                    ElseIf (txt_awrdsvrl8.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 7) = 1002
                                    ElseIf (txt_awrdsvrl8.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 7) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl8.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 7) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 7) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 7) = 999
                                End If
                                If (txt_awrdsvrl9.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl9.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 8) = 1001
                                    ElseIf (txt_awrdsvrl9.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 8) = 1002
                                    ElseIf (txt_awrdsvrl9.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 8) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl9.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 8) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 8) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 8) = 999
                                End If
                                If (txt_awrdsvrl10.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl10.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 9) = 1001
                                    ElseIf (txt_awrdsvrl10.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 9) = 1002
                                    ElseIf (txt_awrdsvrl10.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 9) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl10.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 9) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 9) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 9) = 999
                                End If
                                If (txt_awrdsvrl11.SelectedIndex <> -1) Then

                                    ' Slot 11, column 10. Example: slot 11 on New Entry stores
                                    ' 1001 here, and that slot was also counted toward the limit
                                    ' of 5 checked before the write step.
                                    If (txt_awrdsvrl11.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 10) = 1001
                                    ElseIf (txt_awrdsvrl11.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 10) = 1002
                                    ElseIf (txt_awrdsvrl11.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 10) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl11.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 10) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 10) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 10) = 999
                                End If

                                If (txt_awrdsvrl12.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl12.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 11) = 1001
                                    ElseIf (txt_awrdsvrl12.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 11) = 1002
                                    ElseIf (txt_awrdsvrl12.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 11) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl12.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 11) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 11) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 11) = 999
                                End If
                                If (txt_awrdsvrl13.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl13.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 12) = 1001
                                    ElseIf (txt_awrdsvrl13.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 12) = 1002
                                    ElseIf (txt_awrdsvrl13.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 12) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl13.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 12) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 12) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 12) = 999
                                End If
                                If (txt_awrdsvrl14.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl14.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 13) = 1001
                                    ElseIf (txt_awrdsvrl14.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 13) = 1002
                                    ElseIf (txt_awrdsvrl14.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 13) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl14.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 13) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 13) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 13) = 999
                                End If
                                If (txt_awrdsvrl15.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl15.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 14) = 1001
                                    ElseIf (txt_awrdsvrl15.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 14) = 1002
                                    ElseIf (txt_awrdsvrl15.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 14) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl15.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 14) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 14) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 14) = 999
                                End If
                                ' Slot 16, column 15. Slots 11 to 20 are encoded exactly like
                                ' slots 1 to 10, although only slots 1 to 10 were checked for
                                ' duplicates that refuse the save.
                                If (txt_awrdsvrl16.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl16.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 15) = 1001
                                    ElseIf (txt_awrdsvrl16.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 15) = 1002
                                    ElseIf (txt_awrdsvrl16.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 15) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl16.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 15) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 15) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 15) = 999
                                End If
                                If (txt_awrdsvrl17.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl17.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 16) = 1001
                                    ElseIf (txt_awrdsvrl17.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 16) = 1002
                                    ElseIf (txt_awrdsvrl17.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 16) = 1003
                                    Else
                                        count2 = 1
                                        ' Example: a slot 17 text found only at ID_Reference(300)
                                        ' stores 300 in column 16. A text found nowhere has its
                                        ' 999 written on that same last pass.
                                        Do While count2 <= 300
                                            If txt_awrdsvrl17.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 16) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 16) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 16) = 999
                                End If
                                If (txt_awrdsvrl18.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl18.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 17) = 1001
                                    ElseIf (txt_awrdsvrl18.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 17) = 1002
                                    ElseIf (txt_awrdsvrl18.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 17) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl18.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 17) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 17) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 17) = 999
                                End If
                                If (txt_awrdsvrl19.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl19.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 18) = 1001
                                    ElseIf (txt_awrdsvrl19.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 18) = 1002
                                    ElseIf (txt_awrdsvrl19.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 18) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl19.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 18) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 18) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 18) = 999
                                End If
                                ' Slot 20 writes column 19, the last column. Every path in each
                                ' slot block writes a code, so after this block all 20 columns of
                                ' the row come from this save and none are left over from an
                                ' earlier one.
                                If (txt_awrdsvrl20.SelectedIndex <> -1) Then

                                    If (txt_awrdsvrl20.SelectedItem.ToString = "New Entry") Then
                                        AppState.slctn_global_award(count, 19) = 1001
                                    ElseIf (txt_awrdsvrl20.SelectedItem.ToString = "Empty") Then
                                        AppState.slctn_global_award(count, 19) = 1002
                                    ElseIf (txt_awrdsvrl20.SelectedItem.ToString = "None") Then
                                        AppState.slctn_global_award(count, 19) = 1003
                                    Else
                                        count2 = 1
                                        Do While count2 <= 300
                                            If txt_awrdsvrl20.SelectedItem.ToString = AppState.ID_Reference(count2) Then
                                                AppState.slctn_global_award(count, 19) = count2
                                                Exit Do
                                            ElseIf count2 = 300 Then

                                                AppState.slctn_global_award(count, 19) = 999
                                            End If
                                            count2 = count2 + 1
                                        Loop

                                    End If
                                Else
                                    AppState.slctn_global_award(count, 19) = 999
                                End If
                                ' Leaves the row loop right after one row is fully written, so a
                                ' single save never fills more than one row.
                                Exit Do
                            End If
                            ' Advances only past rows that are named and do not match. If all 21
                            ' rows are like that, count reaches 21 and nothing is stored.
                            count = count + 1
                        Loop
                        ' The selected item's text is replaced by the typed name, then the
                        ' selection moves to the last item in the list. That last item is the
                        ' renamed entry only when the renamed entry was last.
                        txt_awrdsvrlname1.Items(txt_awrdsvrlname1.SelectedIndex) = txt_awrdsvrlname1.Text
                        ' Example: with the items New Entry and Alpha, index 0 selected and Gold
                        ' typed, the list becomes Gold, Alpha and the selection moves to index 1,
                        ' which is Alpha.
                        txt_awrdsvrlname1.SelectedIndex = txt_awrdsvrlname1.Items.Count - 1

                    End If
                End If


            ElseIf result = True Then
                ' Shown in place of the whole save when the slot scan flagged two equal result
                ' names. Nothing is written in that case.
                MsgBox("Two Results in the list had the same name.", MsgBoxStyle.OkOnly)

            End If


        Catch ex As Exception
            ' Every exception thrown anywhere in the method ends up here and is only logged, never
            ' rethrown, so the user gets no message box. Values already written to the AppState
            ' tables are not rolled back. If a failure comes after the name cell is filled, the
            ' row is left half written, and its name now counts as taken for the next "New Entry"
            ' check.
            RecordBuffers.Error_Log("Failed to save User_Awards changes " & ex.Message & vbNewLine & ex.ToString)

        Finally
            ' The Finally block runs on every exit: a normal end, either Exit Sub, and after the
            ' Catch. It only resets this method's own locals and touches neither the form nor the
            ' AppState tables.
            count = 0
            count2 = 0
            referenceIndex = 0
            check = False
            awardName = Nothing
            unsorted_array = Nothing
            required = False
            newEntryCount = 0
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The number of result slots (txt_awrdsvrl1 to 20) set to "New Entry", each a result that the
    ''' save asks to be spawned anew. SaveAwards allows at most 5.
    ''' </summary>
    Private Function CountNewEntrySlots() As Integer
        ' Uses the same slot order as SaveAwards: element i is slot i + 1.
        Dim itemsChoice() As ComboBox = {txt_awrdsvrl1, txt_awrdsvrl2, txt_awrdsvrl3, txt_awrdsvrl4, txt_awrdsvrl5, txt_awrdsvrl6, txt_awrdsvrl7, txt_awrdsvrl8, txt_awrdsvrl9, txt_awrdsvrl10,
            txt_awrdsvrl11, txt_awrdsvrl12, txt_awrdsvrl13, txt_awrdsvrl14, txt_awrdsvrl15, txt_awrdsvrl16, txt_awrdsvrl17, txt_awrdsvrl18, txt_awrdsvrl19, txt_awrdsvrl20}
        Dim count As Integer = 0
        ' Every slot is checked, whether or not it is selected, so the result is between 0 and 20.
        For Each choice As ComboBox In itemsChoice
            ' An unselected box gives Nothing from CStr, which VB compares as an empty string, so
            ' it never counts. The match is exact: new entry in lower case is not counted.
            If CStr(choice.SelectedItem) = "New Entry" Then count += 1
        Next
        ' SaveAwards reads this once at entry and refuses the save when it is above 5. Example:
        ' six slots on New Entry give 6 and lead to the value-error message.
        Return count
    End Function

    ''' <summary>
    ''' Shows the stored award row in the form: the fields that SaveAwards writes, read back from
    ''' the same tables. Slot codes follow SaveAwards: 1001 "New Entry", 1002 "Empty", 1003 "None",
    ''' 999 no selection, any other code the ID_Reference entry of that index.
    ''' </summary>
    Private Sub UI_Populate_award(ByVal row As Integer)
        ' Built fresh on each call, in the slot order SaveAwards uses, so element count pairs with
        ' column count of slctn_global_award.
        Dim itemsChoice() As ComboBox = {txt_awrdsvrl1, txt_awrdsvrl2, txt_awrdsvrl3, txt_awrdsvrl4, txt_awrdsvrl5, txt_awrdsvrl6, txt_awrdsvrl7, txt_awrdsvrl8, txt_awrdsvrl9, txt_awrdsvrl10,
            txt_awrdsvrl11, txt_awrdsvrl12, txt_awrdsvrl13, txt_awrdsvrl14, txt_awrdsvrl15, txt_awrdsvrl16, txt_awrdsvrl17, txt_awrdsvrl18, txt_awrdsvrl19, txt_awrdsvrl20}
        Dim count As Integer = 0
        Try
            ' The name goes into the box's Text, the same property whose value SaveAwards stores
            ' into the row as the typed name.
            txt_awrdsvrlname1.Text = AppState.slctn_name_award(row)
            ' These three boxes take the stored strings as SelectedItem, the reverse of the
            ' CStr(SelectedItem) reads in SaveAwards.
            txt_awrdsvrlrank1.SelectedItem = AppState.slctn_month_award(row)
            txt_awrdsvrlrank2.SelectedItem = AppState.slctn_rank_award(row)
            txt_awrdsvrlname2.SelectedItem = AppState.slctn_short_desc_award(row)
            ' The stored Integer is written back as text, and SaveAwards turns it into a number
            ' again with CInt on the next save.
            num_awrdsvrlvalue1.Text = CStr(AppState.slctn_desc_award(row))
            ' A plain Boolean goes into the nullable IsChecked, so after loading, the box is never
            ' in its third, undecided state.
            chk_awrdsvrlawarded1.IsChecked = AppState.slctn_is_awarded(row)
            If AppState.slctn_reward_award(row) = String.Empty Then
                txt_awrdsvrlrequite.SelectedIndex = 0
            Else
                txt_awrdsvrlrequite.SelectedItem = AppState.slctn_reward_award(row)
            End If
            ' Makes one pass per column, 0 to 19, and each pass sets the slot box whose number is
            ' the column plus one.
            For count = 0 To 19
                Select Case AppState.slctn_global_award(row, count)
                    Case 999
                        ' 999 also stands for text that SaveAwards could not find in ID_Reference,
                        ' so such a slot comes back with no selection.
                        itemsChoice(count).SelectedIndex = -1
                    Case 1001
                        itemsChoice(count).SelectedItem = "New Entry"
                    Case 1002
                        itemsChoice(count).SelectedItem = "Empty"
                    Case 1003
                        itemsChoice(count).SelectedItem = "None"
                    Case Else
                        ' Codes that SaveAwards writes into this branch are 1 to 300, so the
                        ' lookup reads back the text the slot held. A code outside ID_Reference's
                        ' bounds throws, and the Catch logs it, leaving the remaining slots unset.
                        itemsChoice(count).SelectedItem = AppState.ID_Reference(AppState.slctn_global_award(row, count))
                End Select
            Next
        Catch ex As Exception
            ' Fields set before a failure keep their new values and later ones keep their old
            ' values, so the form can show a mix of this row and what it showed before. SaveAwards
            ' has already set shownAward to this row before making the call.
            RecordBuffers.Error_Log("Failed to show the User_Awards row " & ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub
End Class
