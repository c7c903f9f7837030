' Fills a fifteen-row ranking panel on this WPF user control from two parallel-array sources held
' in RecordStore, the Record arrays and the Extra arrays. LoadTopLists2 first gathers each
' qualifying entry from both sources into two local arrays, a joined name and a time. It then
' sorts them together so that index 0 to 14 become ranks 1 to 15. For each of those fifteen
' indexes it looks the name up again, first in Record and then in Extra, and writes four cells of
' its row: a rank text, the name, a label taken from a code table, a custom name or an Extra type,
' and the formatted time. Rows with no entry are cleared, and any exception is written to the
' error log, which can leave the panel partly refreshed.
Imports System.Threading

Partial Public NotInheritable Class User_TopLists
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Rebuilds the whole ranking from the current RecordStore contents on every call; it takes no
    ''' arguments and returns nothing, so its only effects are the thread culture change and the
    ''' Content of the row controls. Cells that a row's matching branch does not overwrite keep
    ''' their text from an earlier call. Because it writes WPF control properties, it has to run on
    ''' the thread that owns this control; a call from another thread throws inside the Try, is
    ''' logged, and updates no row.
    ''' </summary>
    Private Sub LoadTopLists2()
        ' The culture is set on the calling thread and stays set after the method returns, so any
        ' later culture-sensitive formatting on that thread uses it too, not only the work done
        ' here. Passing True asks CultureInfo to honour the user's overrides of that culture in
        ' the system settings, so number and date formats built from it can differ between
        ' machines with the same culture name.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' CurrentUICulture is set separately because in .NET it governs resource lookup, while
        ' CurrentCulture governs formatting and parsing; both are built from the same decoded
        ' name.
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' X is reused by every scan loop in the method. Each For loop assigns its own start value,
        ' so no loop depends on where the previous one left X.
        Dim X As Integer = 0
        ' Slot N of this array and slot N of time_value_final together form one candidate entry:
        ' the joined name and its time. With 3001 slots, at most 3001 qualifying entries from both
        ' sources together are kept; further ones find no empty slot and are dropped without
        ' notice before sorting. Unfilled slots stay Nothing, which the String.Empty tests below
        ' treat as empty.
        Dim crc_value_final(3000) As String
        ' Times are held as Long and serve as the sort keys. Unfilled slots hold 0, but the sort
        ' range stops before them.
        Dim time_value_final(3000) As Long
        Try
            ' First source: every Record index from 0 to RecordUpperBound inclusive. Record
            ' entries are gathered before Extra entries, so they occupy the lower slots. That
            ' affects only where entries sit before sorting, not their final rank.
            For X = 0 To RecordStore.RecordUpperBound
                ' An entry qualifies when its first name is not empty and its level equals one of
                ' three decoded level strings. With VB's = on strings, Nothing equals
                ' String.Empty, so a Nothing first name is skipped just like an empty one. The
                ' level test uses Or rather than OrElse, so all three GetString calls and
                ' comparisons run even after one matches; the result is the same.
                If Not RecordStore.RecordFirstNames(X) = String.Empty AndAlso (RecordStore.RecordLevels(X) = StringDecoder.GetString(1203324287) _
                    Or RecordStore.RecordLevels(X) = StringDecoder.GetString(1203324177) Or RecordStore.RecordLevels(X) = StringDecoder.GetString(1203324172)) Then
                    ' Finds the first empty slot by scanning from 0 each time, so the filled slots
                    ' always form one unbroken block at the front. The cost grows with the square
                    ' of the entry count. For example, after three qualifying entries, the fourth
                    ' is tested against slots 0, 1 and 2 before landing in slot 3.
                    For ar = 0 To 3000
                        If crc_value_final(ar) = String.Empty Then
                            ' The stored name is the first name, the decoded joining string and
                            ' the last name concatenated. Every row lookup below rebuilds this
                            ' exact expression, so the stored form and the lookup form must stay
                            ' identical or no row will find its source entry.
                            crc_value_final(ar) = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                            ' RecordTimes(X) is copied into the time slot with the same index as
                            ' the name. This keeps one entry's name and time paired when the sort
                            ' moves them.
                            time_value_final(ar) = RecordStore.RecordTimes(X)
                            Exit For
                        End If
                    Next
                End If
            Next

            ' Second source: the Extra arrays are scanned over a fixed range of 0 to 1000, not a
            ' stored upper bound. Each Extra array read here therefore needs at least 1001
            ' elements; a shorter one throws IndexOutOfRangeException, which lands in the Catch
            ' before any row is written. The qualifying test is the same as for Record.
            For X = 0 To 1000
                If Not RecordStore.ExtraFirstNames(X) = String.Empty AndAlso (RecordStore.ExtraLevels(X) = StringDecoder.GetString(1203324287) _
Or RecordStore.ExtraLevels(X) = StringDecoder.GetString(1203324177) Or RecordStore.ExtraLevels(X) = StringDecoder.GetString(1203324172)) Then
                    ' Same first-empty-slot search as for Record. If Record entries have already
                    ' used all 3001 slots, every Extra entry is dropped.
                    For ar = 0 To 3000
                        If crc_value_final(ar) = String.Empty Then
                            ' Extra entries are joined the same way as Record entries, so an Extra
                            ' entry and a Record entry with equal first and last names produce
                            ' identical strings. No later step can tell them apart.
                            crc_value_final(ar) = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            time_value_final(ar) = RecordStore.ExtraTimes(X)
                            Exit For
                        End If
                    Next
                End If
            Next
            ' The Long times are the keys and the names ride along, through the non-generic
            ' Array.Sort overload that takes an index, a length and an IComparer. The comparer
            ' therefore compares the boxed time values, and whatever order it gives is the rank
            ' order shown.
            Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer()
            ' Array.Sort reorders the names in step with their times, so index N of both
            ' arrays always describes one entry. Only the filled slots at the front are sorted;
            ' unused ones carry time 0 and a Nothing name and stay after every real entry. The
            ' rows below read indexes 0 to 14 as ranks 1 to 15. Array.Sort is not stable, so
            ' entries with equal times may come out in either order from one call to the next.
            System.Array.Sort(time_value_final, crc_value_final, 0, crc_value_final.Count(Function(n) n IsNot Nothing), comparer)
            ' Rank 1 row, sorted index 0. Each of the fifteen blocks from here to the end follows
            ' the same pattern for its index. If the slot holds a name, the block clears the row's
            ' name cell, searches Record for the first entry whose joined name equals it, fills
            ' the row from that entry, and searches Extra only if the name cell is still empty. If
            ' the slot is empty, it clears all four cells. The blocks are independent copies, so a
            ' change to the pattern has to be made in all fifteen.
            If Not crc_value_final(0) = String.Empty Then
                ' Only the name cell is cleared before the search, because it alone decides
                ' whether the Extra search runs. The rank, label and time cells keep their old
                ' text until a match overwrites them.
                GetTopListButton02.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    ' The lookup is by joined name, not by slot, and stops at the first match. If
                    ' two qualifying Record entries share a name, say one with time 50 and one
                    ' with time 30, both slots hold that name after sorting, and both rows are
                    ' filled from the entry with the lower index, so both show its label and time.
                    ' This scan does not repeat the level or first-name test, so a non-qualifying
                    ' Record entry with the same joined name can supply the row.
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(0) Then
                        ' The rank text is written only inside a match. A ranked name found in
                        ' neither source leaves the name cell blank and the other three unchanged.
                        GetTopListButton01.Content = StringDecoder.GetString(1203265434)
                        ' The name is rebuilt from the matched entry rather than copied from the
                        ' sorted slot. The two are equal by the match test, so the cell shows the
                        ' same text either way.
                        GetTopListButton02.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        ' RecordHasCode selects the label source: a code resolved through the
                        ' CodeKeys table, or else the entry's own custom name. The ElseIf below
                        ' tests the negation of the same flag, so it behaves as a plain Else and
                        ' one of the two branches always runs.
                        If RecordStore.RecordHasCode(X) Then
                            ' Linear search of CodeKeys from 0 to CodeUpperBound for the entry's
                            ' code; the first equal key wins. A matching key with an empty name
                            ' shows a fixed decoded text instead of a blank. When no key matches,
                            ' the loop ends without writing, and the label cell keeps whatever it
                            ' held before, possibly text from an earlier call.
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        GetTopListButton03.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        GetTopListButton03.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            ' The custom name is shown as stored. When it is empty or Nothing, the
                            ' label cell ends up blank.
                            GetTopListButton03.Content = RecordStore.RecordCustomNames(X)
                        End If
                        ' The time is read again from RecordTimes(X) of the matched entry, not
                        ' from the sorted time array. A row whose slot was sorted by another entry
                        ' with the same name therefore shows the matched entry's time, not the
                        ' time it was ranked by.
                        GetTopListButton04.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                ' The second source is searched only when the name cell is still empty after
                ' the first scan. CStr of unset Content gives Nothing, which compares equal to
                ' String.Empty, so an untouched cell counts as empty. The cell is cleared when
                ' the rank starts, so text left from an earlier call does not skip the Extra
                ' search.
                If CStr(GetTopListButton02.Content) = String.Empty Then
                    ' This runs only when the Record scan left the name cell empty, that is, when
                    ' the ranked name has no Record entry with the same joined name. The Extra
                    ' range is again fixed at 0 to 1000, and the first match wins.
                    For X = 0 To 1000
                        ' Like the Record lookup, this test checks neither level nor first name.
                        ' An earlier Extra entry with the same joined name but a non-qualifying
                        ' level can therefore fill the row in place of the one that was ranked.
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(0) Then
                            GetTopListButton01.Content = StringDecoder.GetString(1203265434)
                            GetTopListButton02.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            ' The Extra label is chosen by ExtraTypes alone: types 1 and 2 each
                            ' map to a fixed decoded text. Any other type writes nothing, so the
                            ' label cell keeps its previous text while the name and time change.
                            If RecordStore.ExtraTypes(X) = 1 Then
                                GetTopListButton03.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                GetTopListButton03.Content = StringDecoder.GetString(1203265741)
                            End If
                            ' As in the Record branch, the time comes from the matched Extra
                            ' entry. If the name is found in neither source, the rank, label and
                            ' time cells all keep their earlier text and only the cleared name
                            ' cell changes.
                            GetTopListButton04.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Slot 0 is empty only when no entry qualified. In that case every later slot is
                ' empty too, and all fifteen rows are cleared by their own Else branches.
                GetTopListButton01.Content = String.Empty
                GetTopListButton02.Content = String.Empty
                GetTopListButton03.Content = String.Empty
                GetTopListButton04.Content = String.Empty
            End If
            ' Rank 2 row, sorted index 1. The rank cell is GetTopListButton09, the name cell
            ' TopList2NickNameLable, the label cell TopList2CMELable and the time cell
            ' TopList2TimeLable. The name cell is the one cleared first and tested afterwards to
            ' decide on the Extra search.
            If Not crc_value_final(1) = String.Empty Then
                TopList2NickNameLable.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    ' Same first-match rule as rank 1. If this slot holds the same joined name as
                    ' index 0, this row repeats rank 1's label and time.
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(1) Then
                        GetTopListButton09.Content = StringDecoder.GetString(1203265443)
                        TopList2NickNameLable.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            ' Each row runs its own scan of the CodeKeys table. When every row's
                            ' entry has a code, up to fifteen full scans can run in one call.
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopList2CMELable.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopList2CMELable.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopList2CMELable.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopList2TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                If CStr(TopList2NickNameLable.Content) = String.Empty Then
                    For X = 0 To 1000
                        ' If the Record scan already filled the name cell, this loop is skipped
                        ' entirely, even when an Extra entry with the same name exists. So for a
                        ' name in both sources, the Record entry's label and time are always the
                        ' ones shown.
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(1) Then
                            GetTopListButton09.Content = StringDecoder.GetString(1203265443)
                            TopList2NickNameLable.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopList2CMELable.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopList2CMELable.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopList2TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' This clearing happens when fewer than two entries qualified. For example, with
                ' exactly one qualifying entry, slot 1 is Nothing, so rank 1 is filled and ranks 2
                ' to 15 are blanked.
                GetTopListButton09.Content = String.Empty
                TopList2NickNameLable.Content = String.Empty
                TopList2CMELable.Content = String.Empty
                TopList2TimeLable.Content = String.Empty
            End If
            ' Rank 3 row, sorted index 2. The rank cell is TopList3NameLable, the name cell
            ' TopList3NickNameLable, the label cell TopList3CMELable and the time cell
            ' TopList3TimeLable. The name cell is cleared before the Record search and tested
            ' before the Extra search.
            If Not crc_value_final(2) = String.Empty Then
                TopList3NickNameLable.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(2) Then
                        TopList3NameLable.Content = StringDecoder.GetString(1203265460)
                        TopList3NickNameLable.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopList3CMELable.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopList3CMELable.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopList3CMELable.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopList3TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                ' An exception thrown by the Extra search here, for example from an Extra array
                ' shorter than 1001 elements, leaves ranks 1 and 2 updated and this row with only
                ' its name cell cleared.
                If CStr(TopList3NickNameLable.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(2) Then
                            TopList3NameLable.Content = StringDecoder.GetString(1203265460)
                            TopList3NickNameLable.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopList3CMELable.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopList3CMELable.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopList3TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopList3NameLable.Content = String.Empty
                TopList3NickNameLable.Content = String.Empty
                TopList3CMELable.Content = String.Empty
                TopList3TimeLable.Content = String.Empty
            End If
            ' Rank 4 row, sorted index 3. The rank cell is TopList4NameLable, the name cell
            ' TopList4NickNameLable, the label cell TopList4CMELable and the time cell
            ' TopList4TimeLable.
            If Not crc_value_final(3) = String.Empty Then
                TopList4NickNameLable.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(3) Then
                        TopList4NameLable.Content = StringDecoder.GetString(1203265469)
                        TopList4NickNameLable.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopList4CMELable.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopList4CMELable.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopList4CMELable.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopList4TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                ' The Extra search for this row is needed only when rank 4 came from an Extra
                ' entry. When all qualifying entries come from Record, every row is filled by the
                ' Record scan.
                If CStr(TopList4NickNameLable.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(3) Then
                            TopList4NameLable.Content = StringDecoder.GetString(1203265469)
                            TopList4NickNameLable.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopList4CMELable.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopList4CMELable.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopList4TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopList4NameLable.Content = String.Empty
                TopList4NickNameLable.Content = String.Empty
                TopList4CMELable.Content = String.Empty
                TopList4TimeLable.Content = String.Empty
            End If
            ' Rank 5 row, sorted index 4, written to TopList5NameLable, TopList5NickNameLable,
            ' TopList5CMELable and TopList5TimeLable. With six qualifying entries, slots 0 to 5
            ' hold names, so this row and rank 6 are filled and ranks 7 to 15 take their Else
            ' branches.
            If Not crc_value_final(4) = String.Empty Then
                TopList5NickNameLable.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(4) Then
                        TopList5NameLable.Content = StringDecoder.GetString(1203265350)
                        TopList5NickNameLable.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopList5CMELable.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopList5CMELable.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopList5CMELable.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopList5TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                If CStr(TopList5NickNameLable.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(4) Then
                            TopList5NameLable.Content = StringDecoder.GetString(1203265350)
                            TopList5NickNameLable.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopList5CMELable.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopList5CMELable.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopList5TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopList5NameLable.Content = String.Empty
                TopList5NickNameLable.Content = String.Empty
                TopList5CMELable.Content = String.Empty
                TopList5TimeLable.Content = String.Empty
            End If
            ' Rank 6 row, sorted index 5. The rank cell is TopList6NameLable, the name cell
            ' TopListLabel022, the label cell TopListLabel033 and the time cell TopListLabel042.
            ' TopListLabel022 is the cell cleared and tested for the Extra search, so the control
            ' names in this block do not follow the pattern of the rows above.
            If Not crc_value_final(5) = String.Empty Then
                TopListLabel022.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(5) Then
                        TopList6NameLable.Content = StringDecoder.GetString(1203265359)
                        TopListLabel022.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel033.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel033.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel033.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopListLabel042.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                ' Only TopListLabel022 is tested here. A Record match that wrote only an empty
                ' name would still send the search on to Extra.
                If CStr(TopListLabel022.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(5) Then
                            TopList6NameLable.Content = StringDecoder.GetString(1203265359)
                            TopListLabel022.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel033.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel033.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopListLabel042.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopList6NameLable.Content = String.Empty
                TopListLabel022.Content = String.Empty
                TopListLabel033.Content = String.Empty
                TopListLabel042.Content = String.Empty
            End If
            ' Rank 7 row, sorted index 6. The rank cell is TopListLabel05, the name cell
            ' TopListLabel06, the label cell TopListLabel07 and the time cell TopList7TimeLable.
            ' TopListLabel06 is the one cleared and tested.
            If Not crc_value_final(6) = String.Empty Then
                TopListLabel06.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(6) Then
                        TopListLabel05.Content = StringDecoder.GetString(1203265360)
                        TopListLabel06.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel07.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel07.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel07.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopList7TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                ' The Extra fallback for rank 7 writes the same four controls as the Record branch
                ' above, so it fully replaces the row only when ExtraTypes is 1 or 2.
                If CStr(TopListLabel06.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(6) Then
                            TopListLabel05.Content = StringDecoder.GetString(1203265360)
                            TopListLabel06.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel07.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel07.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopList7TimeLable.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopListLabel05.Content = String.Empty
                TopListLabel06.Content = String.Empty
                TopListLabel07.Content = String.Empty
                TopList7TimeLable.Content = String.Empty
            End If
            ' Rank 8 row, sorted index 7. The rank cell is TopList8NameLable, the name cell
            ' TopListLabel102, the label cell TopListLabel113 and the time cell TopListLabel123.
            ' TopListLabel102 decides whether Extra is searched.
            If Not crc_value_final(7) = String.Empty Then
                TopListLabel102.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(7) Then
                        TopList8NameLable.Content = StringDecoder.GetString(1203265369)
                        TopListLabel102.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel113.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel113.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel113.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopListLabel123.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                If CStr(TopListLabel102.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(7) Then
                            TopList8NameLable.Content = StringDecoder.GetString(1203265369)
                            TopListLabel102.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel113.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel113.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopListLabel123.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopList8NameLable.Content = String.Empty
                TopListLabel102.Content = String.Empty
                TopListLabel113.Content = String.Empty
                TopListLabel123.Content = String.Empty
            End If
            ' Rank 9 row, sorted index 8. The rank cell is TopListLabel133, the name cell
            ' TopListLabel142, the label cell TopListLabel15 and the time cell TopListLabel162.
            ' TopListLabel142 is the cleared and tested cell.
            If Not crc_value_final(8) = String.Empty Then
                TopListLabel142.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(8) Then
                        TopListLabel133.Content = StringDecoder.GetString(1203265378)
                        TopListLabel142.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel15.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel15.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel15.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopListLabel162.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                If CStr(TopListLabel142.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(8) Then
                            TopListLabel133.Content = StringDecoder.GetString(1203265378)
                            TopListLabel142.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel15.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel15.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopListLabel162.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopListLabel133.Content = String.Empty
                TopListLabel142.Content = String.Empty
                TopListLabel15.Content = String.Empty
                TopListLabel162.Content = String.Empty
            End If
            ' Rank 10 row, sorted index 9. The rank cell is TopListLabel17, the name cell
            ' TopListLabel18, the label cell TopListLabel19 and the time cell TopListLabel203.
            ' TopListLabel18 is the cleared and tested cell.
            If Not crc_value_final(9) = String.Empty Then
                TopListLabel18.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(9) Then
                        TopListLabel17.Content = StringDecoder.GetString(1203265387)
                        TopListLabel18.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel19.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel19.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel19.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopListLabel203.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                If CStr(TopListLabel18.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(9) Then
                            TopListLabel17.Content = StringDecoder.GetString(1203265387)
                            TopListLabel18.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel19.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel19.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopListLabel203.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopListLabel17.Content = String.Empty
                TopListLabel18.Content = String.Empty
                TopListLabel19.Content = String.Empty
                TopListLabel203.Content = String.Empty
            End If
            ' Rank 11 row, sorted index 10. The rank cell is TopListLabel21, the name cell
            ' TopList11NickNameLable, the label cell TopListLabel23 and the time cell
            ' TopListLabel243.
            If Not crc_value_final(10) = String.Empty Then
                TopList11NickNameLable.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(10) Then
                        TopListLabel21.Content = StringDecoder.GetString(1203265405)
                        TopList11NickNameLable.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel23.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel23.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel23.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopListLabel243.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                If CStr(TopList11NickNameLable.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(10) Then
                            TopListLabel21.Content = StringDecoder.GetString(1203265405)
                            TopList11NickNameLable.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel23.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel23.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopListLabel243.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopListLabel21.Content = String.Empty
                TopList11NickNameLable.Content = String.Empty
                TopListLabel23.Content = String.Empty
                TopListLabel243.Content = String.Empty
            End If
            ' Rank 12 row, sorted index 11. The rank cell is TopList12NameLable, the name cell
            ' TopList12NickNameLable, the label cell TopListLabel27 and the time cell
            ' TopListLabel282.
            If Not crc_value_final(11) = String.Empty Then
                TopList12NickNameLable.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(11) Then
                        TopList12NameLable.Content = StringDecoder.GetString(1203265287)
                        TopList12NickNameLable.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel27.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel27.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel27.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopListLabel282.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                If CStr(TopList12NickNameLable.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(11) Then
                            TopList12NameLable.Content = StringDecoder.GetString(1203265287)
                            TopList12NickNameLable.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel27.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel27.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopListLabel282.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopList12NameLable.Content = String.Empty
                TopList12NickNameLable.Content = String.Empty
                TopListLabel27.Content = String.Empty
                TopListLabel282.Content = String.Empty
            End If
            ' Rank 13 row, sorted index 12. The rank cell is TopListLabel293, the name cell
            ' TopListLabel302, the label cell TopListLabel31 and the time cell TopListLabel323.
            ' TopListLabel302 is the cleared and tested cell.
            If Not crc_value_final(12) = String.Empty Then
                TopListLabel302.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(12) Then
                        TopListLabel293.Content = StringDecoder.GetString(1203265289)
                        TopListLabel302.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel31.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel31.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel31.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopListLabel323.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                If CStr(TopListLabel302.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(12) Then
                            TopListLabel293.Content = StringDecoder.GetString(1203265289)
                            TopListLabel302.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel31.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel31.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopListLabel323.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopListLabel293.Content = String.Empty
                TopListLabel302.Content = String.Empty
                TopListLabel31.Content = String.Empty
                TopListLabel323.Content = String.Empty
            End If
            ' Rank 14 row, sorted index 13. The rank cell is TopListLabel333, the name cell
            ' TopListLabel34, the label cell TopListLabel352 and the time cell TopListLabel362.
            ' TopListLabel34 is the cleared and tested cell.
            If Not crc_value_final(13) = String.Empty Then
                TopListLabel34.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(13) Then
                        TopListLabel333.Content = StringDecoder.GetString(1203265299)
                        TopListLabel34.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel352.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel352.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel352.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopListLabel362.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                If CStr(TopListLabel34.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(13) Then
                            TopListLabel333.Content = StringDecoder.GetString(1203265299)
                            TopListLabel34.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel352.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel352.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopListLabel362.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopListLabel333.Content = String.Empty
                TopListLabel34.Content = String.Empty
                TopListLabel352.Content = String.Empty
                TopListLabel362.Content = String.Empty
            End If
            ' Rank 15 row, sorted index 14, the last one shown. Its cells are TopListLabel372,
            ' TopList15NickNameLable, TopListLabel392 and TopListLabel402. Entries sorted to index
            ' 15 and beyond were gathered and sorted but are never displayed.
            If Not crc_value_final(14) = String.Empty Then
                TopList15NickNameLable.Content = String.Empty
                For X = 0 To RecordStore.RecordUpperBound
                    If RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X) = crc_value_final(14) Then
                        TopListLabel372.Content = StringDecoder.GetString(1203265317)
                        TopList15NickNameLable.Content = RecordStore.RecordFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.RecordLastNames(X)
                        If RecordStore.RecordHasCode(X) Then
                            For imala = 0 To RecordStore.CodeUpperBound
                                If RecordStore.CodeKeys(imala) = RecordStore.RecordCodes(X) Then
                                    If RecordStore.CodeNames(imala) = String.Empty Then
                                        TopListLabel392.Content = StringDecoder.GetString(1203265342)
                                        Exit For
                                    Else
                                        TopListLabel392.Content = RecordStore.CodeNames(imala)
                                        Exit For
                                    End If
                                End If
                            Next
                        ElseIf Not RecordStore.RecordHasCode(X) Then
                            TopListLabel392.Content = RecordStore.RecordCustomNames(X)
                        End If
                        TopListLabel402.Content = ScoreHelpers.FormatNumber(RecordStore.RecordTimes(X))
                        Exit For
                    End If
                Next
                ' The Record and Extra scans for this last row read the same source arrays as
                ' every earlier row, with no reuse of earlier matches. Each ranked row costs up to
                ' one full Record scan plus 1001 Extra comparisons.
                If CStr(TopList15NickNameLable.Content) = String.Empty Then
                    For X = 0 To 1000
                        If RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X) = crc_value_final(14) Then
                            TopListLabel372.Content = StringDecoder.GetString(1203265317)
                            TopList15NickNameLable.Content = RecordStore.ExtraFirstNames(X) + StringDecoder.GetString(1203339491) + RecordStore.ExtraLastNames(X)
                            If RecordStore.ExtraTypes(X) = 1 Then
                                TopListLabel392.Content = StringDecoder.GetString(1203288362)
                            ElseIf RecordStore.ExtraTypes(X) = 2 Then
                                TopListLabel392.Content = StringDecoder.GetString(1203265741)
                            End If
                            TopListLabel402.Content = ScoreHelpers.FormatNumber(RecordStore.ExtraTimes(X))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopListLabel372.Content = String.Empty
                TopList15NickNameLable.Content = String.Empty
                TopListLabel392.Content = String.Empty
                TopListLabel402.Content = String.Empty
            End If


        Catch ex As Exception
            ' The log text is a decoded prefix, the exception message, the same joining string
            ' used for names, and the full ToString with its stack trace. Rows are written in
            ' order inside this one Try, so an exception in rank N leaves the earlier ranks
            ' updated and the ranks from N on showing their previous text. The exception is not
            ' rethrown, so the caller sees a normal return.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            ' These assignments touch only locals, namely X and the last slot of each local array.
            ' The other slots, RecordStore, the thread cultures and the row controls stay as the
            ' Try block left them.
            X = 0
            crc_value_final(3000) = Nothing
            time_value_final(3000) = Nothing
        End Try
    End Sub
End Class
