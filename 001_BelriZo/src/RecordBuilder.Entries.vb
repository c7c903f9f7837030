' Fills four active slots and one current page with entry ids drawn at random from RecordStore.
' For each, it collects ids that match a category code and the current source key, preferring
' those that also match a description key. InitializeEntries builds the two candidate lists in
' order: the first serves the slots and the second serves the page. The page check reads
' ActiveKeys, so the slots must be filled first. HasFreeCandidate stops each draw loop once every
' listed id already sits in a slot, and ApplyCulture sets the thread cultures on its own.
Partial Module RecordBuilder
    ''' <summary>
    ''' Fills every empty active slot and, if none is set, the current page from RecordStore,
    ''' while candidate ids not yet in a slot are left.
    ''' ActiveKeys, ActiveValues, ActiveLevels and ActiveMaxLevels must each hold at least four
    ''' elements, because slots 0 to 3 are read and written.
    ''' </summary>
    Public Sub InitializeEntries()
        ' Formatting and parsing on the calling thread follow this culture from here on; the True
        ' argument lets the machine's user settings override the culture's defaults.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim slotIndex As Integer = 0
        Dim entryIndex As Integer = 0
        Dim listIndex As Integer = 0
        Dim isBusy As Boolean = False
        Dim primaryCandidates(100) As String
        Dim candidateCount As Integer = 0
        Dim secondaryCandidates(100) As String
        Dim spareCounter As Integer = 0
        Dim sourceKey As String = String.Empty
        Dim descriptionKey As String = String.Empty
        Dim pickIndex As Integer = 0
        Dim pickLevel As Integer = 0
        Dim slotFilled As Boolean = False
        Dim alreadyUsed As Boolean = False
        Try
            ' Here one specific source value switches to a fixed source key and description key.
            ' Any other source is used as is, paired with the first item description from
            ' BatchProcessor.
            If RecordStore.CurrentSource = StringDecoder.GetString(1203340676) Then
                sourceKey = StringDecoder.GetString(1203340685)
                descriptionKey = StringDecoder.GetString(1203315552)
            Else
                sourceKey = RecordStore.CurrentSource
                descriptionKey = BatchProcessor.ItemDescriptions(0)
            End If

            candidateCount = 0
            ' Each of the store's entries 0 to 3000 is scanned. An entry counts only if its id is
            ' non-empty, it has no removal mark, and any of its five category columns holds the
            ' code.
            For entryIndex = 0 To 3000
                If RecordStore.EntryIds(entryIndex) <> String.Empty And RecordStore.EntryRemovals(entryIndex) = String.Empty Then
                    If RecordStore.EntryCategories(entryIndex, 0) = StringDecoder.GetString(1203299256) Or RecordStore.EntryCategories(entryIndex, 1) = StringDecoder.GetString(1203299256) Or RecordStore.EntryCategories(entryIndex, 2) = StringDecoder.GetString(1203299256) Or RecordStore.EntryCategories(entryIndex, 3) = StringDecoder.GetString(1203299256) Or RecordStore.EntryCategories(entryIndex, 4) = StringDecoder.GetString(1203299256) Then
                        If RecordStore.EntrySources(entryIndex) = sourceKey And RecordStore.EntryDescriptions(entryIndex) = descriptionKey Then
                            ' Each id goes into the first empty cell, so the list stays packed
                            ' from index 0 and cells 0 to candidateCount - 1 hold ids. After all
                            ' 101 cells are taken, further matches are dropped and the count stays
                            ' at 101. An id stored twice in RecordStore is listed twice.
                            For listIndex = 0 To 100
                                If primaryCandidates(listIndex) = String.Empty Then
                                    primaryCandidates(listIndex) = RecordStore.EntryIds(entryIndex)
                                    candidateCount = candidateCount + 1
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            ' With four or fewer matches, the list is emptied and refilled from the same category and
            ' source with the description filter dropped, so each id is listed once.
            If candidateCount <= 4 Then
                For listIndex = 0 To 100
                    If primaryCandidates(listIndex) <> String.Empty Then
                        primaryCandidates(listIndex) = String.Empty
                        candidateCount = candidateCount - 1
                    End If
                Next

                ' The source-wide refill can still give four or fewer ids, or none. With none,
                ' HasFreeCandidate is false and every empty slot stays empty. For example, 3
                ' matches with the description are cleared, and 7 source-wide matches then fill
                ' cells 0 to 6.
                For entryIndex = 0 To 3000
                    If RecordStore.EntryIds(entryIndex) <> String.Empty And RecordStore.EntryRemovals(entryIndex) = String.Empty Then
                        If RecordStore.EntryCategories(entryIndex, 0) = StringDecoder.GetString(1203299256) Or RecordStore.EntryCategories(entryIndex, 1) = StringDecoder.GetString(1203299256) Or RecordStore.EntryCategories(entryIndex, 2) = StringDecoder.GetString(1203299256) Or RecordStore.EntryCategories(entryIndex, 3) = StringDecoder.GetString(1203299256) Or RecordStore.EntryCategories(entryIndex, 4) = StringDecoder.GetString(1203299256) Then
                            If RecordStore.EntrySources(entryIndex) = sourceKey Then
                                For listIndex = 0 To 100
                                    If primaryCandidates(listIndex) = String.Empty Then
                                        primaryCandidates(listIndex) = RecordStore.EntryIds(entryIndex)
                                        candidateCount = candidateCount + 1
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If

            For slotIndex = 0 To 3
                ' Slots that already hold a key are never replaced. Only empty ones take part in
                ' the draw.
                If ActiveKeys(slotIndex) = String.Empty Then
                    slotFilled = False
                    ' This loop ends when a draw yields an id that no slot holds yet, or, leaving
                    ' the slot empty, when every candidate id already sits in a slot.
                    Do Until slotFilled Or Not HasFreeCandidate(primaryCandidates)
                        ' Because the list is packed, an index from 0 to candidateCount - 1 lands
                        ' on a filled cell. With an empty list the loop body never runs, since
                        ' HasFreeCandidate returns False first.
                        pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                        ' The same drawn level from 2 to 4 becomes both the current and the
                        ' maximum level of the slot.
                        pickLevel = CInt(ScoreHelpers.RandomBetween(2, 4))
                        alreadyUsed = False
                        ' All four slots are checked, including those filled earlier in this call.
                        ' This keeps the ids in the slots distinct from one another.
                        For entryIndex = 0 To 3
                            If ActiveKeys(entryIndex) = primaryCandidates(pickIndex) Then
                                alreadyUsed = True
                                Exit For
                            End If
                        Next
                        If alreadyUsed = False Then
                            ActiveKeys(slotIndex) = primaryCandidates(pickIndex)
                            ' The slot value comes from CalculateCostFromPage, given the primary
                            ' category code and the chosen id.
                            ActiveValues(slotIndex) = CalculateCostFromPage(StringDecoder.GetString(1203299256), primaryCandidates(pickIndex))
                            ActiveLevels(slotIndex) = pickLevel
                            ActiveMaxLevels(slotIndex) = pickLevel
                            slotFilled = True
                        End If
                    Loop
                End If
            Next

            ' The count is reset before the second list is built. It is built the same way with
            ' the second category code, and the page draw below depends on it.
            candidateCount = 0
            For entryIndex = 0 To 3000
                If RecordStore.EntryIds(entryIndex) <> String.Empty And RecordStore.EntryRemovals(entryIndex) = String.Empty Then
                    If RecordStore.EntryCategories(entryIndex, 0) = StringDecoder.GetString(1203299253) Or RecordStore.EntryCategories(entryIndex, 1) = StringDecoder.GetString(1203299253) Or RecordStore.EntryCategories(entryIndex, 2) = StringDecoder.GetString(1203299253) Or RecordStore.EntryCategories(entryIndex, 3) = StringDecoder.GetString(1203299253) Or RecordStore.EntryCategories(entryIndex, 4) = StringDecoder.GetString(1203299253) Then
                        If RecordStore.EntrySources(entryIndex) = sourceKey And RecordStore.EntryDescriptions(entryIndex) = descriptionKey Then
                            For listIndex = 0 To 100
                                If secondaryCandidates(listIndex) = String.Empty Then
                                    secondaryCandidates(listIndex) = RecordStore.EntryIds(entryIndex)
                                    candidateCount = candidateCount + 1
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            ' The same fallback as for the first list applies to this category. With four or fewer
            ' matches, the list is cleared and refilled from the source alone.
            If candidateCount <= 4 Then
                For listIndex = 0 To 100
                    If secondaryCandidates(listIndex) <> String.Empty Then
                        secondaryCandidates(listIndex) = String.Empty
                        candidateCount = candidateCount - 1
                    End If
                Next

                For entryIndex = 0 To 3000
                    If RecordStore.EntryIds(entryIndex) <> String.Empty And RecordStore.EntryRemovals(entryIndex) = String.Empty Then
                        If RecordStore.EntryCategories(entryIndex, 0) = StringDecoder.GetString(1203299253) Or RecordStore.EntryCategories(entryIndex, 1) = StringDecoder.GetString(1203299253) Or RecordStore.EntryCategories(entryIndex, 2) = StringDecoder.GetString(1203299253) Or RecordStore.EntryCategories(entryIndex, 3) = StringDecoder.GetString(1203299253) Or RecordStore.EntryCategories(entryIndex, 4) = StringDecoder.GetString(1203299253) Then
                            If RecordStore.EntrySources(entryIndex) = sourceKey Then
                                For listIndex = 0 To 100
                                    If secondaryCandidates(listIndex) = String.Empty Then
                                        secondaryCandidates(listIndex) = RecordStore.EntryIds(entryIndex)
                                        candidateCount = candidateCount + 1
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If

            ' An existing page is kept, and a new one is drawn only when the id is empty. A pick
            ' is rejected while its id sits in any of the four active slots, so the page never
            ' repeats an active key; with every candidate id in a slot the page stays empty.
            If CurrentPageId = String.Empty Then
                slotFilled = False
                Do Until slotFilled Or Not HasFreeCandidate(secondaryCandidates)
                    ' The draw range again relies on the second list being packed from index 0,
                    ' with candidateCount ids.
                    pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                    pickLevel = CInt(ScoreHelpers.RandomBetween(2, 4))
                    alreadyUsed = False
                    For entryIndex = 0 To 3
                        If ActiveKeys(entryIndex) = secondaryCandidates(pickIndex) Then
                            alreadyUsed = True
                            Exit For
                        End If
                    Next
                    If alreadyUsed = False Then
                        ' The page takes its id, ticks and retry count from this draw, and the
                        ' drawn level is also stored as PrimaryRank.
                        CurrentPageId = secondaryCandidates(pickIndex)
                        CurrentPageTicks = CalculateCostFromPage(StringDecoder.GetString(1203299256), secondaryCandidates(pickIndex))
                        CurrentPageRetries = pickLevel
                        PrimaryRank = pickLevel
                        slotFilled = True
                    End If
                Loop
            End If

        Catch ex As Exception
            ' The error is logged with its message and full text and is not rethrown. Slots filled
            ' before the failure keep their values, and the page may remain empty.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' The locals are reset and both candidate arrays are erased, whether the method ended
            ' normally or through the error log.
            slotIndex = 0
            entryIndex = 0
            listIndex = 0
            isBusy = False
            Erase primaryCandidates
            candidateCount = 0
            Erase secondaryCandidates
            spareCounter = 0
            sourceKey = Nothing
            descriptionKey = Nothing
            pickIndex = 0
            pickLevel = 0
        End Try
    End Sub
    ''' <summary>
    ''' This sets the same culture as InitializeEntries, and only on the calling thread.
    ''' </summary>
    ''' <summary>True while some candidate id is not yet in an active slot.</summary>
    Private Function HasFreeCandidate(ByVal candidates As String()) As Boolean
        ' Empty cells are skipped, so blank list entries never count as free. Array.IndexOf
        ' compares each id with ActiveKeys by string equality. For example, with ids A, B, C
        ' listed and ActiveKeys A, B, C, empty, the result is False.
        Return Array.Exists(candidates, Function(c) c <> String.Empty AndAlso Array.IndexOf(ActiveKeys, c) < 0)
    End Function

    Public Sub ApplyCulture(ByVal cultureName As String)
        ' The current culture governs number and date formatting, and the UI culture governs
        ' resource lookup, both only for the thread running this call.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
    End Sub
End Module
