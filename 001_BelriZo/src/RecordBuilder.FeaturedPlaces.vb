' Builds the featured picks for one week. It gathers candidate keys from primary and secondary
' records whose selected score is at least 85 and that have an entry, link or scheduled slot dated
' within 21 days of WeekDates(weekIndex). It then drops keys already placed in PageSlugs and tops
' the list up from primary records when eight or fewer remain. The survivors are packed into a
' pool, and two picks (three for weeks 8 and 9) are drawn at random into the Page, History or
' Mirror arrays. Separately, unflagged entries are sorted on summed counts, ten top rows are taken
' and up to three are drawn into ArchiveNames and ArchiveOwners, before the week's picks are
' passed in order to ApplyCulture.
Partial Module RecordBuilder
    ''' <summary>
    ''' weekIndex picks both the date in WeekDates used for the ±21-day window and where the picks
    ''' go. Values 0 to 7 write row weekIndex of the Page arrays, 8 writes the three History slots
    ''' and 9 writes the three Mirror slots. The pool is filled only for values 0 to 9.
    ''' </summary>
    Public Sub BuildRankedList(ByVal weekIndex As Integer)
        ' Sets both the current culture and the UI culture of the running thread from a decoded
        ' culture name, with user overrides allowed. This culture governs CDate on archive date
        ' fields and CStr on the dates handed to ApplyCulture below. Nothing here restores the
        ' previous culture, so it stays in effect on this thread after the method returns.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Candidate and pool data live in parallel arrays that share one index. The key, kind
        ' label, source label, code and date at the same index all describe one candidate, and a
        ' slot counts as free when its key is empty.
        Dim candKeys(), candKinds(), candSources(), candCodes() As String, candDates() As Date
        Dim poolKeys(), poolKinds(), poolSources(), poolCodes() As String, poolDates() As Date
        ' The option and conflict arrays receive identical copies of every unflagged entry. Only
        ' the option copy is sorted later, so the conflict copy keeps each key aligned with its
        ' code and total, which lets the code be recovered after sorting.
        Dim optionKeys(), optionValues(), optionCodes() As String, optionTotals() As Long
        Dim conflictKeys(), conflictValues(), conflictCodes() As String, conflictTotals() As Long
        Dim topKeys(), topCodes() As String
        Dim isEligible, isFound, isPicked, isDrawn As Boolean
        Dim lookupIndex, candidateCount, optionCount, randomIndex As Integer
        Dim slotIndex As Integer = 0
        Dim recordIndex As Integer = 0
        Dim comparer As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim lineFields(), reverseLineFields() As String
        Dim firstPick, secondPick, thirdPick As String
        Dim separators() As Char
        Dim scanIndex As Integer = 0

        lookupIndex = 0
        ' New String(100) has upper bound 100, giving 101 slots, which is why every slot scan
        ' below runs until the index passes 100. Unset elements are Nothing, and VB's = operator
        ' treats Nothing as equal to String.Empty, so fresh slots already read as free.
        candKeys = New String(100) {}
        candKinds = New String(100) {}
        candSources = New String(100) {}
        candCodes = New String(100) {}
        candDates = New Date(100) {}
        poolKeys = New String(100) {}
        poolKinds = New String(100) {}
        poolSources = New String(100) {}
        poolCodes = New String(100) {}
        poolDates = New Date(100) {}
        isEligible = True
        candidateCount = 0
        reverseLineFields = Nothing
        isPicked = False
        firstPick = String.Empty
        secondPick = String.Empty
        thirdPick = String.Empty
        isFound = False
        lineFields = Nothing
        ' There are 2001 slots, one for each entry index 0 to 2000 scanned when the option lists
        ' are filled, so every qualifying entry can get its own row.
        optionKeys = New String(2000) {}
        optionValues = New String(2000) {}
        optionTotals = New Long(2000) {}
        optionCodes = New String(2000) {}
        optionCount = 0
        conflictKeys = New String(2000) {}
        conflictValues = New String(2000) {}
        conflictTotals = New Long(2000) {}
        conflictCodes = New String(2000) {}
        ' There are ten top rows, indices 0 to 9, which matches the RandomBetween(0, 9) draw that
        ' later picks from them.
        topKeys = New String(9) {}
        topCodes = New String(9) {}
        randomIndex = 0
        ' The comparer is used only to order the option totals in the Array.Sort call that ranks
        ' entries.
        comparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        isDrawn = False

        ' Any exception inside the build is logged in the Catch block and not rethrown, so the
        ' caller sees a normal return. Picks already written into the shared Page, History, Mirror
        ' or Archive arrays before the failure stay there.
        Try
            ' First gathering pass, over primary records. A record needs a non-empty name, a code
            ' accepted by ScoreHelpers.IsSpecialCode and the active flag. Its key is the name, the
            ' decoded separator string and the surname joined, and that same key is rebuilt for
            ' every comparison below.
            For recordIndex = 0 To RecordStore.PrimaryUpper
                If RecordStore.PrimaryNames(recordIndex) <> String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.PrimaryCodes(recordIndex)) And RecordStore.PrimaryActive(recordIndex) Then
                    isEligible = True
                    ' The first account type chooses which of the four scores is tested, and a
                    ' score below 85 rejects the record: 84 fails and 85 passes. If the account
                    ' type equals none of the four decoded names, no score is tested and the
                    ' record stays eligible.
                    Select Case BatchProcessor.AccountTypes(0)
                        Case StringDecoder.GetString(1203340676)
                            If RecordStore.PrimaryScoreA(recordIndex) < 85 Then
                                isEligible = False
                            End If
                        Case StringDecoder.GetString(1203340776)
                            If RecordStore.PrimaryScoreB(recordIndex) < 85 Then
                                isEligible = False
                            End If
                        Case StringDecoder.GetString(1203340685)
                            If RecordStore.PrimaryScoreC(recordIndex) < 85 Then
                                isEligible = False
                            End If
                        Case StringDecoder.GetString(1203340690)
                            If RecordStore.PrimaryScoreD(recordIndex) < 85 Then
                                isEligible = False
                            End If
                    End Select
                    ' From here isEligible also means "no candidate added yet". Entries, links and
                    ' scheduler slots are tried in that order, and a later source is consulted
                    ' only while isEligible is still True, that is, when the earlier sources added
                    ' nothing for this record.
                    If isEligible = True Then
                        scanIndex = 0
                        ' Scans every entry index from 0 to 2000. The loop does not stop after a
                        ' match, so each entry with this key inside the window adds its own slot,
                        ' and one key can occupy several slots.
                        Do
                            If RecordStore.EntryCodes(scanIndex) <> String.Empty Then
                                If RecordStore.EntryKeys(scanIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex) Then
                                    Select Case BatchProcessor.AccountTypes(0)
                                        Case StringDecoder.GetString(1203340676)
                                            ' The DateDiff in days from the entry date to the week
                                            ' date must lie in -21..21 inclusive. For example,
                                            ' with a week date of 22 March, an entry on 1 March
                                            ' gives 21 and is kept, while one on 28 February gives
                                            ' 22 and is skipped. The first account type uses
                                            ' EntryDatesA; the other three use EntryDatesB.
                                            If (DateDiff(DateInterval.Day, RecordStore.EntryDatesA(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, RecordStore.EntryDatesA(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                slotIndex = 0
                                                ' Finds the first free slot among 0 to 100. If all
                                                ' 101 slots are taken, the loop ends without writing
                                                ' anything, and both the candidate and its count
                                                ' increment are dropped.
                                                Do
                                                    If candKeys(slotIndex) = String.Empty Then
                                                        candKeys(slotIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex)
                                                        candKinds(slotIndex) = StringDecoder.GetString(1203308219)
                                                        candSources(slotIndex) = StringDecoder.GetString(1203323440)
                                                        candCodes(slotIndex) = RecordStore.EntryCodes(scanIndex)
                                                        candDates(slotIndex) = RecordStore.EntryDatesA(scanIndex)
                                                        ' Clearing isEligible here is what stops the link
                                                        ' and scheduler passes from running for this record.
                                                        isEligible = False
                                                        candidateCount = candidateCount + 1
                                                        Exit Do
                                                    End If
                                                    slotIndex = slotIndex + 1
                                                Loop Until slotIndex > 100
                                            End If
                                        ' Same window and slot insertion as the branch above, but
                                        ' dated by EntryDatesB. The three remaining decoded
                                        ' account types share this branch.
                                        Case StringDecoder.GetString(1203340776), StringDecoder.GetString(1203340685), StringDecoder.GetString(1203340690)
                                            If (DateDiff(DateInterval.Day, RecordStore.EntryDatesB(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, RecordStore.EntryDatesB(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                slotIndex = 0
                                                Do
                                                    If candKeys(slotIndex) = String.Empty Then
                                                        candKeys(slotIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex)
                                                        candKinds(slotIndex) = StringDecoder.GetString(1203308219)
                                                        candSources(slotIndex) = StringDecoder.GetString(1203323440)
                                                        candCodes(slotIndex) = RecordStore.EntryCodes(scanIndex)
                                                        candDates(slotIndex) = RecordStore.EntryDatesB(scanIndex)
                                                        isEligible = False
                                                        candidateCount = candidateCount + 1
                                                        Exit Do
                                                    End If
                                                    slotIndex = slotIndex + 1
                                                Loop Until slotIndex > 100
                                            End If
                                    End Select
                                End If
                            End If
                            scanIndex = scanIndex + 1
                        Loop Until scanIndex > 2000
                        ' The link pass runs only when no entry matched. It applies the same
                        ' window and insertion rules using LinkDatesA or LinkDatesB, and records a
                        ' different source label.
                        If isEligible = True Then
                            scanIndex = 0
                            Do
                                If RecordStore.LinkCodes(scanIndex) <> String.Empty Then
                                    ' Link rows are matched on LinkKeys against the full key, and
                                    ' only rows with a non-empty link code are considered.
                                    If RecordStore.LinkKeys(scanIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex) Then
                                        Select Case BatchProcessor.AccountTypes(0)
                                            Case StringDecoder.GetString(1203340676)
                                                If (DateDiff(DateInterval.Day, RecordStore.LinkDatesA(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, RecordStore.LinkDatesA(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                    slotIndex = 0
                                                    Do
                                                        If candKeys(slotIndex) = String.Empty Then
                                                            candKeys(slotIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex)
                                                            candKinds(slotIndex) = StringDecoder.GetString(1203308219)
                                                            candSources(slotIndex) = StringDecoder.GetString(1203323738)
                                                            candCodes(slotIndex) = RecordStore.LinkCodes(scanIndex)
                                                            candDates(slotIndex) = RecordStore.LinkDatesA(scanIndex)
                                                            isEligible = False
                                                            candidateCount = candidateCount + 1
                                                            Exit Do
                                                        End If
                                                        slotIndex = slotIndex + 1
                                                    Loop Until slotIndex > 100
                                                End If
                                            Case StringDecoder.GetString(1203340776), StringDecoder.GetString(1203340685), StringDecoder.GetString(1203340690)
                                                If (DateDiff(DateInterval.Day, RecordStore.LinkDatesB(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, RecordStore.LinkDatesB(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                    slotIndex = 0
                                                    Do
                                                        If candKeys(slotIndex) = String.Empty Then
                                                            candKeys(slotIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex)
                                                            candKinds(slotIndex) = StringDecoder.GetString(1203308219)
                                                            candSources(slotIndex) = StringDecoder.GetString(1203323738)
                                                            candCodes(slotIndex) = RecordStore.LinkCodes(scanIndex)
                                                            candDates(slotIndex) = RecordStore.LinkDatesB(scanIndex)
                                                            isEligible = False
                                                            candidateCount = candidateCount + 1
                                                            Exit Do
                                                        End If
                                                        slotIndex = slotIndex + 1
                                                    Loop Until slotIndex > 100
                                                End If
                                        End Select
                                    End If
                                End If
                                scanIndex = scanIndex + 1
                            Loop Until scanIndex > 2000
                        End If
                        ' The scheduler pass runs only when neither entries nor links produced a
                        ' candidate. It scans scheduler indices 0 to 1000, not 2000, and uses the
                        ' slot due date for both the window test and the stored date.
                        If isEligible = True Then
                            scanIndex = 0
                            Do
                                If SlotScheduler.SlotStatuses(scanIndex) <> String.Empty Then
                                    ' Only scheduler rows with a non-empty status are considered,
                                    ' and their SlotNames must equal the full key.
                                    If SlotScheduler.SlotNames(scanIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex) Then
                                        Select Case BatchProcessor.AccountTypes(0)
                                            Case StringDecoder.GetString(1203340676)
                                                If (DateDiff(DateInterval.Day, SlotScheduler.SlotDueDates(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, SlotScheduler.SlotDueDates(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                    slotIndex = 0
                                                    Do
                                                        If candKeys(slotIndex) = String.Empty Then
                                                            candKeys(slotIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex)
                                                            candKinds(slotIndex) = StringDecoder.GetString(1203308219)
                                                            candSources(slotIndex) = StringDecoder.GetString(1203333048)
                                                            ' A scheduler row carries no code of its own, so the
                                                            ' candidate's code is looked up separately. The
                                                            ' first choice is the earliest entry with the same
                                                            ' key, whatever its date; the archive is searched
                                                            ' only if no entry has the key.
                                                            isFound = False
                                                            lookupIndex = 0
                                                            Do
                                                                ' AndAlso skips the key comparison for entries
                                                                ' without a code, so an entry with an empty code can
                                                                ' never supply one.
                                                                If RecordStore.EntryCodes(lookupIndex) <> String.Empty AndAlso RecordStore.EntryKeys(lookupIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex) Then
                                                                    candCodes(slotIndex) = RecordStore.EntryCodes(lookupIndex)
                                                                    isFound = True
                                                                    Exit Do
                                                                End If
                                                                lookupIndex = lookupIndex + 1
                                                            Loop Until lookupIndex > 2000
                                                            If isFound = False Then
                                                                lookupIndex = 0
                                                                ' In the archive fallback, each non-empty line among
                                                                ' 0 to 60000 is split on '#'. Field 12 is compared
                                                                ' with the key, and field 2 becomes the code. A line
                                                                ' with fewer than 13 fields throws and ends the
                                                                ' whole build through the Catch. If nothing matches,
                                                                ' the slot keeps an empty code, while its key, kind,
                                                                ' source and date are still set.
                                                                Do
                                                                    If RecordStore.ArchiveLines(lookupIndex) <> String.Empty Then
                                                                        Dim archiveLine As String = RecordStore.ArchiveLines(lookupIndex)
                                                                        separators = New Char(0) {}
                                                                        separators(0) = "#"c
                                                                        lineFields = archiveLine.Split(separators)
                                                                        If lineFields(12) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex) Then
                                                                            candCodes(slotIndex) = lineFields(2)
                                                                            isFound = True
                                                                            Exit Do
                                                                        End If
                                                                    End If
                                                                    lookupIndex = lookupIndex + 1
                                                                Loop Until lookupIndex > 60000
                                                            End If
                                                            ' The stored date is the scheduler due date, not the
                                                            ' date of the entry or archive line that supplied
                                                            ' the code.
                                                            candDates(slotIndex) = SlotScheduler.SlotDueDates(scanIndex)
                                                            isEligible = False
                                                            candidateCount = candidateCount + 1
                                                            Exit Do
                                                        End If
                                                        slotIndex = slotIndex + 1
                                                    Loop Until slotIndex > 100
                                                End If
                                            ' Shared branch for the other three account types.
                                            ' Apart from its case labels it repeats the lookup
                                            ' above, because scheduler due dates are not split by
                                            ' account type.
                                            Case StringDecoder.GetString(1203340776), StringDecoder.GetString(1203340685), StringDecoder.GetString(1203340690)
                                                If (DateDiff(DateInterval.Day, SlotScheduler.SlotDueDates(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, SlotScheduler.SlotDueDates(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                    slotIndex = 0
                                                    Do
                                                        If candKeys(slotIndex) = String.Empty Then
                                                            candKeys(slotIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex)
                                                            candKinds(slotIndex) = StringDecoder.GetString(1203308219)
                                                            candSources(slotIndex) = StringDecoder.GetString(1203333048)
                                                            isFound = False
                                                            lookupIndex = 0
                                                            Do
                                                                If RecordStore.EntryCodes(lookupIndex) <> String.Empty AndAlso RecordStore.EntryKeys(lookupIndex) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex) Then
                                                                    candCodes(slotIndex) = RecordStore.EntryCodes(lookupIndex)
                                                                    isFound = True
                                                                    Exit Do
                                                                End If
                                                                lookupIndex = lookupIndex + 1
                                                            Loop Until lookupIndex > 2000
                                                            If isFound = False Then
                                                                lookupIndex = 0
                                                                Do
                                                                    If RecordStore.ArchiveLines(lookupIndex) <> String.Empty Then
                                                                        Dim archiveLine As String = RecordStore.ArchiveLines(lookupIndex)
                                                                        separators = New Char(0) {}
                                                                        separators(0) = "#"c
                                                                        lineFields = archiveLine.Split(separators)
                                                                        If lineFields(12) = RecordStore.PrimaryNames(recordIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(recordIndex) Then
                                                                            candCodes(slotIndex) = lineFields(2)
                                                                            isFound = True
                                                                            Exit Do
                                                                        End If
                                                                    End If
                                                                    lookupIndex = lookupIndex + 1
                                                                Loop Until lookupIndex > 60000
                                                            End If
                                                            candDates(slotIndex) = SlotScheduler.SlotDueDates(scanIndex)
                                                            isEligible = False
                                                            candidateCount = candidateCount + 1
                                                            Exit Do
                                                        End If
                                                        slotIndex = slotIndex + 1
                                                    Loop Until slotIndex > 100
                                                End If
                                        End Select
                                    End If
                                End If
                                scanIndex = scanIndex + 1
                            Loop Until scanIndex > 1000
                        End If
                    End If
                End If
            Next recordIndex

            ' Second gathering pass, over secondary records. Unlike the primary pass there is no
            ' IsSpecialCode test, the key is the secondary name alone, and the kind label is a
            ' different decoded string. The score threshold of 85 and the order of entries, links
            ' and scheduler slots stay the same.
            For recordIndex = 0 To RecordStore.SecondaryUpper
                If RecordStore.SecondaryNames(recordIndex) <> String.Empty And RecordStore.SecondaryActive(recordIndex) Then
                    isEligible = True
                    Select Case BatchProcessor.AccountTypes(0)
                        Case StringDecoder.GetString(1203340676)
                            If RecordStore.SecondaryScoreA(recordIndex) < 85 Then
                                isEligible = False
                            End If
                        Case StringDecoder.GetString(1203340776)
                            If RecordStore.SecondaryScoreB(recordIndex) < 85 Then
                                isEligible = False
                            End If
                        Case StringDecoder.GetString(1203340685)
                            If RecordStore.SecondaryScoreC(recordIndex) < 85 Then
                                isEligible = False
                            End If
                        Case StringDecoder.GetString(1203340690)
                            If RecordStore.SecondaryScoreD(recordIndex) < 85 Then
                                isEligible = False
                            End If
                    End Select
                    If isEligible = True Then
                        scanIndex = 0
                        Do
                            If RecordStore.EntryCodes(scanIndex) <> String.Empty Then
                                ' Entry keys are compared with the bare secondary name here,
                                ' whereas the primary pass compares them with name plus separator
                                ' plus surname. Which pass an entry feeds therefore depends on how
                                ' its key is formed.
                                If RecordStore.EntryKeys(scanIndex) = RecordStore.SecondaryNames(recordIndex) Then
                                    Select Case BatchProcessor.AccountTypes(0)
                                        Case StringDecoder.GetString(1203340676)
                                            If (DateDiff(DateInterval.Day, RecordStore.EntryDatesA(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, RecordStore.EntryDatesA(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                slotIndex = 0
                                                Do
                                                    If candKeys(slotIndex) = String.Empty Then
                                                        candKeys(slotIndex) = RecordStore.SecondaryNames(recordIndex)
                                                        candKinds(slotIndex) = StringDecoder.GetString(1203308155)
                                                        candSources(slotIndex) = StringDecoder.GetString(1203323440)
                                                        candCodes(slotIndex) = RecordStore.EntryCodes(scanIndex)
                                                        candDates(slotIndex) = RecordStore.EntryDatesA(scanIndex)
                                                        isEligible = False
                                                        candidateCount = candidateCount + 1
                                                        Exit Do
                                                    End If
                                                    slotIndex = slotIndex + 1
                                                Loop Until slotIndex > 100
                                            End If
                                        Case StringDecoder.GetString(1203340776), StringDecoder.GetString(1203340685), StringDecoder.GetString(1203340690)
                                            If (DateDiff(DateInterval.Day, RecordStore.EntryDatesB(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, RecordStore.EntryDatesB(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                slotIndex = 0
                                                Do
                                                    If candKeys(slotIndex) = String.Empty Then
                                                        candKeys(slotIndex) = RecordStore.SecondaryNames(recordIndex)
                                                        candKinds(slotIndex) = StringDecoder.GetString(1203308155)
                                                        candSources(slotIndex) = StringDecoder.GetString(1203323440)
                                                        candCodes(slotIndex) = RecordStore.EntryCodes(scanIndex)
                                                        candDates(slotIndex) = RecordStore.EntryDatesB(scanIndex)
                                                        isEligible = False
                                                        candidateCount = candidateCount + 1
                                                        Exit Do
                                                    End If
                                                    slotIndex = slotIndex + 1
                                                Loop Until slotIndex > 100
                                            End If
                                    End Select
                                End If
                            End If
                            scanIndex = scanIndex + 1
                        Loop Until scanIndex > 2000
                        ' The link pass for secondary records runs only when no entry matched,
                        ' with the same date selection as the primary version.
                        If isEligible = True Then
                            scanIndex = 0
                            Do
                                If RecordStore.LinkCodes(scanIndex) <> String.Empty Then
                                    If RecordStore.LinkKeys(scanIndex) = RecordStore.SecondaryNames(recordIndex) Then
                                        Select Case BatchProcessor.AccountTypes(0)
                                            Case StringDecoder.GetString(1203340676)
                                                If (DateDiff(DateInterval.Day, RecordStore.LinkDatesA(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, RecordStore.LinkDatesA(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                    slotIndex = 0
                                                    Do
                                                        If candKeys(slotIndex) = String.Empty Then
                                                            candKeys(slotIndex) = RecordStore.SecondaryNames(recordIndex)
                                                            candKinds(slotIndex) = StringDecoder.GetString(1203308155)
                                                            candSources(slotIndex) = StringDecoder.GetString(1203323738)
                                                            candCodes(slotIndex) = RecordStore.LinkCodes(scanIndex)
                                                            candDates(slotIndex) = RecordStore.LinkDatesA(scanIndex)
                                                            isEligible = False
                                                            candidateCount = candidateCount + 1
                                                            Exit Do
                                                        End If
                                                        slotIndex = slotIndex + 1
                                                    Loop Until slotIndex > 100
                                                End If
                                            Case StringDecoder.GetString(1203340776), StringDecoder.GetString(1203340685), StringDecoder.GetString(1203340690)
                                                If (DateDiff(DateInterval.Day, RecordStore.LinkDatesB(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, RecordStore.LinkDatesB(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                    slotIndex = 0
                                                    Do
                                                        If candKeys(slotIndex) = String.Empty Then
                                                            candKeys(slotIndex) = RecordStore.SecondaryNames(recordIndex)
                                                            candKinds(slotIndex) = StringDecoder.GetString(1203308155)
                                                            candSources(slotIndex) = StringDecoder.GetString(1203323738)
                                                            candCodes(slotIndex) = RecordStore.LinkCodes(scanIndex)
                                                            candDates(slotIndex) = RecordStore.LinkDatesB(scanIndex)
                                                            isEligible = False
                                                            candidateCount = candidateCount + 1
                                                            Exit Do
                                                        End If
                                                        slotIndex = slotIndex + 1
                                                    Loop Until slotIndex > 100
                                                End If
                                        End Select
                                    End If
                                End If
                                scanIndex = scanIndex + 1
                            Loop Until scanIndex > 2000
                        End If
                        ' Scheduler pass for secondary records. It uses the same two-step code
                        ' lookup as the primary version, with archive field 12 compared against
                        ' the bare name.
                        If isEligible = True Then
                            scanIndex = 0
                            Do
                                If SlotScheduler.SlotStatuses(scanIndex) <> String.Empty Then
                                    If SlotScheduler.SlotNames(scanIndex) = RecordStore.SecondaryNames(recordIndex) Then
                                        Select Case BatchProcessor.AccountTypes(0)
                                            Case StringDecoder.GetString(1203340676)
                                                If (DateDiff(DateInterval.Day, SlotScheduler.SlotDueDates(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, SlotScheduler.SlotDueDates(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                    slotIndex = 0
                                                    Do
                                                        If candKeys(slotIndex) = String.Empty Then
                                                            candKeys(slotIndex) = RecordStore.SecondaryNames(recordIndex)
                                                            candKinds(slotIndex) = StringDecoder.GetString(1203308155)
                                                            candSources(slotIndex) = StringDecoder.GetString(1203333048)
                                                            isFound = False
                                                            lookupIndex = 0
                                                            Do
                                                                If RecordStore.EntryCodes(lookupIndex) <> String.Empty AndAlso RecordStore.EntryKeys(lookupIndex) = RecordStore.SecondaryNames(recordIndex) Then
                                                                    candCodes(slotIndex) = RecordStore.EntryCodes(lookupIndex)
                                                                    isFound = True
                                                                    Exit Do
                                                                End If
                                                                lookupIndex = lookupIndex + 1
                                                            Loop Until lookupIndex > 2000
                                                            If isFound = False Then
                                                                lookupIndex = 0
                                                                Do
                                                                    If RecordStore.ArchiveLines(lookupIndex) <> String.Empty Then
                                                                        Dim archiveLine As String = RecordStore.ArchiveLines(lookupIndex)
                                                                        separators = New Char(0) {}
                                                                        separators(0) = "#"c
                                                                        lineFields = archiveLine.Split(separators)
                                                                        If lineFields(12) = RecordStore.SecondaryNames(recordIndex) Then
                                                                            candCodes(slotIndex) = lineFields(2)
                                                                            isFound = True
                                                                            Exit Do
                                                                        End If
                                                                    End If
                                                                    lookupIndex = lookupIndex + 1
                                                                Loop Until lookupIndex > 60000
                                                            End If
                                                            candDates(slotIndex) = SlotScheduler.SlotDueDates(scanIndex)
                                                            isEligible = False
                                                            candidateCount = candidateCount + 1
                                                            Exit Do
                                                        End If
                                                        slotIndex = slotIndex + 1
                                                    Loop Until slotIndex > 100
                                                End If
                                            Case StringDecoder.GetString(1203340776), StringDecoder.GetString(1203340685), StringDecoder.GetString(1203340690)
                                                If (DateDiff(DateInterval.Day, SlotScheduler.SlotDueDates(scanIndex), WeekDates(weekIndex)) >= -21% And DateDiff(DateInterval.Day, SlotScheduler.SlotDueDates(scanIndex), WeekDates(weekIndex)) <= 21%) Then
                                                    slotIndex = 0
                                                    Do
                                                        If candKeys(slotIndex) = String.Empty Then
                                                            candKeys(slotIndex) = RecordStore.SecondaryNames(recordIndex)
                                                            candKinds(slotIndex) = StringDecoder.GetString(1203308155)
                                                            candSources(slotIndex) = StringDecoder.GetString(1203333048)
                                                            isFound = False
                                                            lookupIndex = 0
                                                            Do
                                                                If RecordStore.EntryCodes(lookupIndex) <> String.Empty AndAlso RecordStore.EntryKeys(lookupIndex) = RecordStore.SecondaryNames(recordIndex) Then
                                                                    candCodes(slotIndex) = RecordStore.EntryCodes(lookupIndex)
                                                                    isFound = True
                                                                    Exit Do
                                                                End If
                                                                lookupIndex = lookupIndex + 1
                                                            Loop Until lookupIndex > 2000
                                                            If isFound = False Then
                                                                lookupIndex = 0
                                                                Do
                                                                    If RecordStore.ArchiveLines(lookupIndex) <> String.Empty Then
                                                                        Dim archiveLine As String = RecordStore.ArchiveLines(lookupIndex)
                                                                        separators = New Char(0) {}
                                                                        separators(0) = "#"c
                                                                        lineFields = archiveLine.Split(separators)
                                                                        If lineFields(12) = RecordStore.SecondaryNames(recordIndex) Then
                                                                            candCodes(slotIndex) = lineFields(2)
                                                                            isFound = True
                                                                            Exit Do
                                                                        End If
                                                                    End If
                                                                    lookupIndex = lookupIndex + 1
                                                                Loop Until lookupIndex > 60000
                                                            End If
                                                            candDates(slotIndex) = SlotScheduler.SlotDueDates(scanIndex)
                                                            isEligible = False
                                                            candidateCount = candidateCount + 1
                                                            Exit Do
                                                        End If
                                                        slotIndex = slotIndex + 1
                                                    Loop Until slotIndex > 100
                                                End If
                                        End Select
                                    End If
                                End If
                                scanIndex = scanIndex + 1
                            Loop Until scanIndex > 1000
                        End If
                    End If
                End If
            Next recordIndex

            ' Removes candidates whose key already appears anywhere in PageSlugs rows 0 to 7,
            ' columns 0 and 1, so a key already placed on a page is not offered again. Every
            ' duplicate slot of that key is cleared, and each one decrements candidateCount. A
            ' cleared slot has an empty key, which cannot equal a non-empty slug, so no slot is
            ' counted twice.
            slotIndex = 0
            Do
                If candKeys(slotIndex) <> String.Empty Then
                    recordIndex = 0
                    Do
                        scanIndex = 0
                        Do
                            If PageSlugs(recordIndex, scanIndex) <> String.Empty Then
                                If PageSlugs(recordIndex, scanIndex) = candKeys(slotIndex) Then
                                    candKeys(slotIndex) = String.Empty
                                    candKinds(slotIndex) = String.Empty
                                    candSources(slotIndex) = String.Empty
                                    candCodes(slotIndex) = String.Empty
                                    candDates(slotIndex) = Nothing
                                    candidateCount = candidateCount - 1
                                End If
                            End If
                            scanIndex = scanIndex + 1
                        Loop Until scanIndex > 1
                        recordIndex = recordIndex + 1
                    Loop Until recordIndex > 7
                End If
                slotIndex = slotIndex + 1
            Loop Until slotIndex > 100

            ' In the top-up below, isFound is reused with a different sense: True means "skip this
            ' record".
            isFound = False
            ' The top-up runs only when eight or fewer candidates remain. It walks all primary
            ' records again and adds each qualifying one that is not already present. It does not
            ' stop once the count passes eight, only when the slots run out, and secondary records
            ' are not considered.
            If candidateCount <= 8 Then
                For slotIndex = 0 To RecordStore.PrimaryUpper
                    If RecordStore.PrimaryNames(slotIndex) <> String.Empty And RecordStore.PrimaryActive(slotIndex) And ScoreHelpers.IsSpecialCode(RecordStore.PrimaryCodes(slotIndex)) Then
                        isFound = False
                        ' Same score test as the first pass, checked in a different case order; a
                        ' score below 85 marks the record to be skipped. An account type matching
                        ' none of the cases again skips nothing.
                        Select Case BatchProcessor.AccountTypes(0)
                            Case StringDecoder.GetString(1203340776)
                                If RecordStore.PrimaryScoreB(slotIndex) < 85 Then
                                    isFound = True
                                End If
                            Case StringDecoder.GetString(1203340676)
                                If RecordStore.PrimaryScoreA(slotIndex) < 85 Then
                                    isFound = True
                                End If
                            Case StringDecoder.GetString(1203340685)
                                If RecordStore.PrimaryScoreC(slotIndex) < 85 Then
                                    isFound = True
                                End If
                            Case StringDecoder.GetString(1203340690)
                                If RecordStore.PrimaryScoreD(slotIndex) < 85 Then
                                    isFound = True
                                End If
                        End Select
                        ' Skips records whose key already holds a candidate slot, including slots
                        ' added earlier in this same top-up.
                        If isFound = False Then
                            recordIndex = 0
                            Do
                                If candKeys(recordIndex) = RecordStore.PrimaryNames(slotIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(slotIndex) Then
                                    isFound = True
                                    Exit Do
                                End If
                                recordIndex = recordIndex + 1
                            Loop Until recordIndex > 100
                        End If

                        ' Unlike the first pass, no date window applies here. The earliest entry
                        ' with the key supplies the code and the date, which comes from
                        ' EntryDatesA for the first account type and from EntryDatesB otherwise.
                        If isFound = False Then
                            recordIndex = 0
                            Do
                                If RecordStore.EntryCodes(recordIndex) <> String.Empty AndAlso RecordStore.EntryKeys(recordIndex) = RecordStore.PrimaryNames(slotIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(slotIndex) Then
                                    isFound = True
                                    scanIndex = 0
                                    Do
                                        If candKeys(scanIndex) = String.Empty Then
                                            candKeys(scanIndex) = RecordStore.PrimaryNames(slotIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(slotIndex)
                                            candKinds(scanIndex) = StringDecoder.GetString(1203308219)
                                            candSources(scanIndex) = StringDecoder.GetString(1203323440)
                                            candCodes(scanIndex) = RecordStore.EntryCodes(recordIndex)
                                            candDates(scanIndex) = If(BatchProcessor.AccountTypes(0) = StringDecoder.GetString(1203340676), RecordStore.EntryDatesA(recordIndex), RecordStore.EntryDatesB(recordIndex))
                                            candidateCount = candidateCount + 1
                                            ' After adding, the GoTo jumps past the archive
                                            ' search. If the entry matched but no slot was free,
                                            ' the Exit Do below still leaves isFound True, so the
                                            ' archive is skipped in that case too.
                                            GoTo OutOfEntries
                                        End If
                                        scanIndex = scanIndex + 1
                                    Loop Until scanIndex > 100
                                    Exit Do
                                End If
                                recordIndex = recordIndex + 1
                            Loop Until recordIndex > 2000
OutOfEntries:
                            ' The archive fallback scans backwards from 60000 to 0, so the
                            ' matching line with the highest index wins. Field 2 gives the code,
                            ' and field 110 gives the date through CDate under the culture set at
                            ' the start. A matching line with fewer than 111 fields, or a date
                            ' field CDate cannot parse, throws into the Catch.
                            If isFound = False Then
                                recordIndex = 60000
                                Do
                                    If RecordStore.ArchiveLines(recordIndex) <> String.Empty Then
                                        Dim archiveLine As String = RecordStore.ArchiveLines(recordIndex)
                                        separators = New Char(0) {}
                                        separators(0) = "#"c
                                        reverseLineFields = archiveLine.Split(separators)
                                        If reverseLineFields(12) = RecordStore.PrimaryNames(slotIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(slotIndex) Then
                                            scanIndex = 0
                                            Do
                                                If candKeys(scanIndex) = String.Empty Then
                                                    candKeys(scanIndex) = RecordStore.PrimaryNames(slotIndex) + StringDecoder.GetString(1203339491) + RecordStore.PrimarySurnames(slotIndex)
                                                    candKinds(scanIndex) = StringDecoder.GetString(1203308219)
                                                    candSources(scanIndex) = StringDecoder.GetString(1203323440)
                                                    candCodes(scanIndex) = reverseLineFields(2)
                                                    candDates(scanIndex) = CDate(reverseLineFields(110))
                                                    candidateCount = candidateCount + 1
                                                    ' The GoTo lands on the label just before Next,
                                                    ' moving straight to the next primary record. The
                                                    ' Exit Do below is reached only when the key matched
                                                    ' but no slot was free.
                                                    GoTo OutOfArchive
                                                End If
                                                scanIndex = scanIndex + 1
                                            Loop Until scanIndex > 100
                                            Exit Do
                                        End If
                                    End If
                                    recordIndex = recordIndex - 1
                                Loop Until recordIndex < 0
                            End If
                        End If
                    End If
OutOfArchive:
                Next slotIndex
            End If

            ' Repeats the PageSlugs removal so that candidates added by the top-up are filtered as
            ' well. Exit Do leaves only the column loop for the current page row; the remaining
            ' rows are still checked, but against an already emptied key.
            scanIndex = 0
            Do
                If candKeys(scanIndex) <> String.Empty Then
                    slotIndex = 0
                    Do
                        recordIndex = 0
                        Do
                            If PageSlugs(slotIndex, recordIndex) <> String.Empty Then
                                If PageSlugs(slotIndex, recordIndex) = candKeys(scanIndex) Then
                                    candKeys(scanIndex) = String.Empty
                                    candKinds(scanIndex) = String.Empty
                                    candSources(scanIndex) = String.Empty
                                    candCodes(scanIndex) = String.Empty
                                    candDates(scanIndex) = Nothing
                                    candidateCount = candidateCount - 1
                                    Exit Do
                                End If
                            End If
                            recordIndex = recordIndex + 1
                        Loop Until recordIndex > 1
                        slotIndex = slotIndex + 1
                    Loop Until slotIndex > 7
                End If
                scanIndex = scanIndex + 1
            Loop Until scanIndex > 100

            ' The pool is rebuilt from the surviving candidates, packed into pool slots 0, 1, 2
            ' and onwards, and candidateCount is recounted from what is copied. This packing is
            ' what lets the random draws below index the pool from 0 to candidateCount - 1.
            If weekIndex = 0 Then
                candidateCount = 0
                scanIndex = 0
                Do
                    If candKeys(scanIndex) <> String.Empty Then
                        recordIndex = 0
                        Do
                            If poolKeys(recordIndex) = String.Empty Then
                                ' The pool starts empty on every call, so each surviving candidate
                                ' lands in the next unused pool slot.
                                poolKeys(recordIndex) = candKeys(scanIndex)
                                poolKinds(recordIndex) = candKinds(scanIndex)
                                poolSources(recordIndex) = candSources(scanIndex)
                                poolCodes(recordIndex) = candCodes(scanIndex)
                                poolDates(recordIndex) = candDates(scanIndex)
                                candidateCount = candidateCount + 1
                                Exit Do
                            End If
                            recordIndex = recordIndex + 1
                        Loop Until recordIndex > 100
                    End If
                    scanIndex = scanIndex + 1
                Loop Until scanIndex > 100
            ElseIf weekIndex >= 1 And weekIndex < 9 Then
                ' Weeks 1 to 8 clear page-slug matches once more before copying. Only the first
                ' candidate slot holding each slug is cleared, and candidateCount is left alone
                ' here because the copy below recounts it.
                slotIndex = 0
                Do
                    recordIndex = 0
                    Do
                        If PageSlugs(slotIndex, recordIndex) <> String.Empty Then
                            scanIndex = 0
                            Do
                                If candKeys(scanIndex) = PageSlugs(slotIndex, recordIndex) Then
                                    candKeys(scanIndex) = String.Empty
                                    candKinds(scanIndex) = String.Empty
                                    candSources(scanIndex) = String.Empty
                                    candCodes(scanIndex) = String.Empty
                                    candDates(scanIndex) = Nothing
                                    Exit Do
                                End If
                                scanIndex = scanIndex + 1
                            Loop Until scanIndex > 100
                        End If
                        recordIndex = recordIndex + 1
                    Loop Until recordIndex > 1
                    slotIndex = slotIndex + 1
                Loop Until slotIndex > 7
                candidateCount = 0
                scanIndex = 0
                Do
                    If candKeys(scanIndex) <> String.Empty Then
                        recordIndex = 0
                        Do
                            If poolKeys(recordIndex) = String.Empty Then
                                poolKeys(recordIndex) = candKeys(scanIndex)
                                poolKinds(recordIndex) = candKinds(scanIndex)
                                poolSources(recordIndex) = candSources(scanIndex)
                                poolCodes(recordIndex) = candCodes(scanIndex)
                                poolDates(recordIndex) = candDates(scanIndex)
                                candidateCount = candidateCount + 1
                                Exit Do
                            End If
                            recordIndex = recordIndex + 1
                        Loop Until recordIndex > 100
                    End If
                    scanIndex = scanIndex + 1
                Loop Until scanIndex > 100
            ElseIf weekIndex = 9 Then
                ' Week 9 does the same page-slug clearing and then also clears any candidate equal
                ' to HistoryNames 0 to 2. Those names are written only by a week-8 call, so the
                ' exclusion of week-8 names takes effect only when that call ran first.
                slotIndex = 0
                Do
                    recordIndex = 0
                    Do
                        If PageSlugs(slotIndex, recordIndex) <> String.Empty Then
                            scanIndex = 0
                            Do
                                If candKeys(scanIndex) = PageSlugs(slotIndex, recordIndex) Then
                                    candKeys(scanIndex) = String.Empty
                                    candKinds(scanIndex) = String.Empty
                                    candSources(scanIndex) = String.Empty
                                    candCodes(scanIndex) = String.Empty
                                    candDates(scanIndex) = Nothing
                                    Exit Do
                                End If
                                scanIndex = scanIndex + 1
                            Loop Until scanIndex > 100
                        End If
                        recordIndex = recordIndex + 1
                    Loop Until recordIndex > 1
                    slotIndex = slotIndex + 1
                Loop Until slotIndex > 7
                recordIndex = 0
                Do
                    If HistoryNames(recordIndex) <> String.Empty Then
                        scanIndex = 0
                        Do
                            If candKeys(scanIndex) = HistoryNames(recordIndex) Then
                                candKeys(scanIndex) = String.Empty
                                candKinds(scanIndex) = String.Empty
                                candSources(scanIndex) = String.Empty
                                candCodes(scanIndex) = String.Empty
                                candDates(scanIndex) = Nothing
                                Exit Do
                            End If
                            scanIndex = scanIndex + 1
                        Loop Until scanIndex > 100
                    End If
                    recordIndex = recordIndex + 1
                Loop Until recordIndex > 2

                candidateCount = 0
                scanIndex = 0
                Do
                    If candKeys(scanIndex) <> String.Empty Then
                        recordIndex = 0
                        Do
                            If poolKeys(recordIndex) = String.Empty Then
                                poolKeys(recordIndex) = candKeys(scanIndex)
                                poolKinds(recordIndex) = candKinds(scanIndex)
                                poolSources(recordIndex) = candSources(scanIndex)
                                poolCodes(recordIndex) = candCodes(scanIndex)
                                poolDates(recordIndex) = candDates(scanIndex)
                                candidateCount = candidateCount + 1
                                Exit Do
                            End If
                            recordIndex = recordIndex + 1
                        Loop Until recordIndex > 100
                    End If
                    scanIndex = scanIndex + 1
                Loop Until scanIndex > 100
            End If

            ' Picks are made only when more than two pool entries exist. With 0, 1 or 2 entries,
            ' nothing is written, and the week's earlier Page, History or Mirror values stay as
            ' they were.
            If candidateCount > 2 Then
                isPicked = False
                Do Until isPicked = True
                    ' The draw takes a pool index from ScoreHelpers.RandomBetween(0,
                    ' candidateCount - 1) and retries while that slot is empty. The drawn key is
                    ' then searched for by value, so when the pool holds the same key more than
                    ' once, the lowest index with that key is the one consumed.
                    firstPick = poolKeys(CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1)))
                    If firstPick <> String.Empty Then
                        scanIndex = 0
                        Do
                            If poolKeys(scanIndex) = firstPick Then
                                ' The source label goes into PageLinksA, and the code goes into
                                ' both PageLinksB and PageOwnersA. The History and Mirror branches
                                ' use the same mapping into their Owners, Tokens, Dates and Labels
                                ' arrays.
                                If weekIndex <= 7 Then
                                    PageSlugs(weekIndex, 0) = firstPick
                                    PageLinksA(weekIndex, 0) = poolSources(scanIndex)
                                    PageLinksB(weekIndex, 0) = poolCodes(scanIndex)
                                    PageDates(weekIndex, 0) = poolDates(scanIndex)
                                    PageOwnersA(weekIndex, 0) = poolCodes(scanIndex)
                                ElseIf weekIndex = 8 Then
                                    HistoryNames(0) = firstPick
                                    HistoryOwners(0) = poolSources(scanIndex)
                                    HistoryTokens(0) = poolCodes(scanIndex)
                                    HistoryDates(0) = poolDates(scanIndex)
                                    HistoryLabels(0) = poolCodes(scanIndex)
                                ElseIf weekIndex = 9 Then
                                    MirrorNames(0) = firstPick
                                    MirrorOwners(0) = poolSources(scanIndex)
                                    MirrorTokens(0) = poolCodes(scanIndex)
                                    MirrorDates(0) = poolDates(scanIndex)
                                    MirrorLabels(0) = poolCodes(scanIndex)
                                End If
                                ' Emptying the chosen slot and decrementing the count keeps that
                                ' entry from being drawn again. For example, five entries at 0 to
                                ' 4 with index 2 taken leave a count of 4, so the next draw ranges
                                ' over 0 to 3 and retries whenever it lands on the emptied index
                                ' 2.
                                poolKeys(scanIndex) = String.Empty
                                poolKinds(scanIndex) = String.Empty
                                poolSources(scanIndex) = String.Empty
                                poolDates(scanIndex) = Nothing
                                poolCodes(scanIndex) = String.Empty
                                candidateCount = candidateCount - 1
                                isPicked = True
                                Exit Do
                            End If
                            scanIndex = scanIndex + 1
                        Loop Until scanIndex > 100
                    End If
                Loop
                isPicked = False
                ' The second pick uses the same draw-and-retry procedure and writes column 1 of
                ' the page row, or index 1 of History or Mirror.
                Do Until isPicked = True
                    secondPick = poolKeys(CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1)))
                    If secondPick <> String.Empty Then
                        scanIndex = 0
                        Do
                            If poolKeys(scanIndex) = secondPick Then
                                If weekIndex <= 7 Then
                                    PageSlugs(weekIndex, 1) = secondPick
                                    PageLinksA(weekIndex, 1) = poolSources(scanIndex)
                                    PageLinksB(weekIndex, 1) = poolCodes(scanIndex)
                                    PageDates(weekIndex, 1) = poolDates(scanIndex)
                                    PageOwnersA(weekIndex, 1) = poolCodes(scanIndex)
                                ElseIf weekIndex = 8 Then
                                    HistoryNames(1) = secondPick
                                    HistoryOwners(1) = poolSources(scanIndex)
                                    HistoryTokens(1) = poolCodes(scanIndex)
                                    HistoryDates(1) = poolDates(scanIndex)
                                    HistoryLabels(1) = poolCodes(scanIndex)
                                ElseIf weekIndex = 9 Then
                                    MirrorNames(1) = secondPick
                                    MirrorOwners(1) = poolSources(scanIndex)
                                    MirrorTokens(1) = poolCodes(scanIndex)
                                    MirrorDates(1) = poolDates(scanIndex)
                                    MirrorLabels(1) = poolCodes(scanIndex)
                                End If
                                poolKeys(scanIndex) = String.Empty
                                poolKinds(scanIndex) = String.Empty
                                poolSources(scanIndex) = String.Empty
                                poolCodes(scanIndex) = String.Empty
                                poolDates(scanIndex) = Nothing
                                candidateCount = candidateCount - 1
                                isPicked = True
                                Exit Do
                            End If
                            scanIndex = scanIndex + 1
                        Loop Until scanIndex > 100
                    End If
                Loop
                ' Only weeks 8 and 9 take a third pick, into index 2 of History or Mirror; page
                ' rows for weeks 0 to 7 have just two columns. This draw empties the pool slot it
                ' uses but does not decrement candidateCount.
                If weekIndex = 8 Then
                    isPicked = False
                    Do Until isPicked = True
                        thirdPick = poolKeys(CInt(ScoreHelpers.RandomBetween(0, candidateCount + 1)))
                        If thirdPick <> String.Empty Then
                            scanIndex = 0
                            Do
                                If poolKeys(scanIndex) = thirdPick Then
                                    HistoryNames(2) = thirdPick
                                    HistoryOwners(2) = poolSources(scanIndex)
                                    HistoryTokens(2) = poolCodes(scanIndex)
                                    HistoryDates(2) = poolDates(scanIndex)
                                    HistoryLabels(2) = poolCodes(scanIndex)
                                    poolKeys(scanIndex) = String.Empty
                                    poolKinds(scanIndex) = String.Empty
                                    poolSources(scanIndex) = String.Empty
                                    poolCodes(scanIndex) = String.Empty
                                    poolDates(scanIndex) = Nothing
                                    isPicked = True
                                    Exit Do
                                End If
                                scanIndex = scanIndex + 1
                            Loop Until scanIndex > 100
                        End If
                    Loop
                ElseIf weekIndex = 9 Then
                    isPicked = False
                    Do Until isPicked = True
                        thirdPick = poolKeys(CInt(ScoreHelpers.RandomBetween(0, candidateCount + 1)))
                        If thirdPick <> String.Empty Then
                            scanIndex = 0
                            Do
                                If poolKeys(scanIndex) = thirdPick Then
                                    MirrorNames(2) = thirdPick
                                    MirrorOwners(2) = poolSources(scanIndex)
                                    MirrorTokens(2) = poolCodes(scanIndex)
                                    MirrorDates(2) = poolDates(scanIndex)
                                    MirrorLabels(2) = poolCodes(scanIndex)
                                    poolKeys(scanIndex) = String.Empty
                                    poolKinds(scanIndex) = String.Empty
                                    poolSources(scanIndex) = String.Empty
                                    poolCodes(scanIndex) = String.Empty
                                    poolDates(scanIndex) = Nothing
                                    isPicked = True
                                    Exit Do
                                End If
                                scanIndex = scanIndex + 1
                            Loop Until scanIndex > 100
                        End If
                    Loop
                End If

                isFound = False
            End If

            ' Builds the ranking input. Every entry with a code and with both flag fields empty is
            ' appended to the option list and, identically, to the conflict list. Its total is the
            ' sum of eight counts as a Long; counts of 1 through 8, for example, give 36.
            slotIndex = 0
            Do
                If RecordStore.EntryCodes(slotIndex) <> String.Empty And RecordStore.EntryFlagsA(slotIndex) = String.Empty And RecordStore.EntryFlagsB(slotIndex) = String.Empty Then
                    recordIndex = 0
                    Do
                        If optionKeys(recordIndex) = String.Empty Then
                            optionKeys(recordIndex) = RecordStore.EntryKeys(slotIndex)
                            optionValues(recordIndex) = CStr(RecordStore.EntryValues(slotIndex))
                            optionTotals(recordIndex) = RecordStore.EntryCount2(slotIndex) + RecordStore.EntryCount1(slotIndex) + RecordStore.EntryCount3(slotIndex) + RecordStore.EntryCount4(slotIndex) + RecordStore.EntryCount6(slotIndex) + RecordStore.EntryCount5(slotIndex) + RecordStore.EntryCount7(slotIndex) + RecordStore.EntryCount8(slotIndex)
                            optionCodes(recordIndex) = RecordStore.EntryCodes(slotIndex)
                            optionCount = optionCount + 1
                            Exit Do
                        End If
                        recordIndex = recordIndex + 1
                    Loop Until recordIndex > 2000
                    recordIndex = 0
                    Do
                        ' Both lists start empty and gain one row per entry at the same time, so
                        ' before sorting a given entry sits at the same index in both.
                        If conflictKeys(recordIndex) = String.Empty Then
                            conflictKeys(recordIndex) = RecordStore.EntryKeys(slotIndex)
                            conflictValues(recordIndex) = CStr(RecordStore.EntryValues(slotIndex))
                            conflictTotals(recordIndex) = RecordStore.EntryCount2(slotIndex) + RecordStore.EntryCount1(slotIndex) + RecordStore.EntryCount3(slotIndex) + RecordStore.EntryCount4(slotIndex) + RecordStore.EntryCount6(slotIndex) + RecordStore.EntryCount5(slotIndex) + RecordStore.EntryCount7(slotIndex) + RecordStore.EntryCount8(slotIndex)
                            conflictCodes(recordIndex) = RecordStore.EntryCodes(slotIndex)
                            Exit Do
                        End If
                        recordIndex = recordIndex + 1
                    Loop Until recordIndex > 2000
                End If
                slotIndex = slotIndex + 1
            Loop Until slotIndex > 2000

            ' Array.Sort reorders optionTotals as the sort keys and moves optionKeys along with
            ' them, using the comparer. optionValues and optionCodes keep their original order, so
            ' after the sort only each key and its total still belong together. Unused rows,
            ' holding a total of 0 and an empty key, take part in the sort as well.
            System.Array.Sort(optionTotals, optionKeys, comparer)
            ' For each of the first ten sorted rows, the first conflict row with the same key and
            ' total supplies the code, and the pair goes into the next free top slot. Matching on
            ' both fields tells apart rows where one key occurs with different totals; for an
            ' identical key and total, the earliest conflict row is used each time.
            For scanIndex = 0 To 9
                For recordIndex = 0 To 2000
                    If conflictKeys(recordIndex) = optionKeys(scanIndex) And conflictTotals(recordIndex) = optionTotals(scanIndex) Then
                        For slotIndex = 0 To 9
                            If topKeys(slotIndex) = String.Empty Then
                                topKeys(slotIndex) = conflictKeys(recordIndex)
                                topCodes(slotIndex) = conflictCodes(recordIndex)
                                Exit For
                            End If
                        Next slotIndex
                        Exit For
                    End If
                Next recordIndex
            Next scanIndex
            ' Up to three names are drawn from the top rows into ArchiveNames and ArchiveOwners,
            ' indices 0 to 2.
            recordIndex = 0
            Do
                isDrawn = False
                If Array.TrueForAll(topKeys, AddressOf String.IsNullOrEmpty) Then Exit Do
                ' Each draw repeats until it lands on a filled top slot, then empties that slot,
                ' so the names written are distinct. Drawing stops early once no top slot is
                ' left filled.
                Do Until isDrawn = True
                    ' Indices 0 to 9 cover all ten top slots, and a draw that lands on an empty
                    ' slot is simply repeated.
                    randomIndex = CInt(ScoreHelpers.RandomBetween(0, 9))
                    If topKeys(randomIndex) <> String.Empty Then
                        ArchiveNames(recordIndex) = topKeys(randomIndex)
                        ArchiveOwners(recordIndex) = topCodes(randomIndex)
                        topKeys(randomIndex) = String.Empty
                        topCodes(randomIndex) = String.Empty
                        isDrawn = True
                    End If
                Loop
                recordIndex = recordIndex + 1
            Loop Until recordIndex > 2

            ' Sends the week's results to ApplyCulture in a fixed order. For each pick this is a
            ' decoded header string, then the slug or name, the source label, the code and the
            ' date converted by CStr under the thread culture. Weeks 0 to 7 send the two picks
            ' from row weekIndex; a row that received no new pick sends its earlier values.
            If weekIndex >= 0 And weekIndex < 8 Then
                ApplyCulture(StringDecoder.GetString(1203479834))
                ApplyCulture(PageSlugs(weekIndex, 0))
                ApplyCulture(PageLinksA(weekIndex, 0))
                ApplyCulture(PageLinksB(weekIndex, 0))
                ApplyCulture(CStr(PageDates(weekIndex, 0)))
                ApplyCulture(StringDecoder.GetString(1203479849))
                ApplyCulture(PageSlugs(weekIndex, 1))
                ApplyCulture(PageLinksA(weekIndex, 1))
                ApplyCulture(PageLinksB(weekIndex, 1))
                ApplyCulture(CStr(PageDates(weekIndex, 1)))
            ElseIf weekIndex = 8 Then
                ' Week 8 sends the three History picks. The second and third picks share one
                ' decoded header, and the first has its own.
                ApplyCulture(StringDecoder.GetString(1203479864))
                ApplyCulture(HistoryNames(0))
                ApplyCulture(HistoryOwners(0))
                ApplyCulture(HistoryTokens(0))
                ApplyCulture(CStr(HistoryDates(0)))

                ApplyCulture(StringDecoder.GetString(1203480274))
                ApplyCulture(HistoryNames(1))
                ApplyCulture(HistoryOwners(1))
                ApplyCulture(HistoryTokens(1))
                ApplyCulture(CStr(HistoryDates(1)))

                ApplyCulture(StringDecoder.GetString(1203480274))
                ApplyCulture(HistoryNames(2))
                ApplyCulture(HistoryOwners(2))
                ApplyCulture(HistoryTokens(2))
                ApplyCulture(CStr(HistoryDates(2)))
            ElseIf weekIndex = 9 Then
                ' Week 9 sends the three Mirror picks in the same pattern as week 8, with its own
                ' decoded headers.
                ApplyCulture(StringDecoder.GetString(1203480308))
                ApplyCulture(MirrorNames(0))
                ApplyCulture(MirrorOwners(0))
                ApplyCulture(MirrorTokens(0))
                ApplyCulture(CStr(MirrorDates(0)))

                ApplyCulture(StringDecoder.GetString(1203480193))
                ApplyCulture(MirrorNames(1))
                ApplyCulture(MirrorOwners(1))
                ApplyCulture(MirrorTokens(1))
                ApplyCulture(CStr(MirrorDates(1)))

                ApplyCulture(StringDecoder.GetString(1203480193))
                ApplyCulture(MirrorNames(2))
                ApplyCulture(MirrorOwners(2))
                ApplyCulture(MirrorTokens(2))
                ApplyCulture(CStr(MirrorDates(2)))
            End If
            ' Exit Sub still runs the Finally block before the method returns.
            Exit Sub
        Catch ex As Exception
            ' Logs a decoded prefix, the exception message, the separator string and the full
            ' exception text through ScoreHelpers.WriteErrorLog. The method then returns normally.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            ' Drops every local array and resets the counters and flags. This runs after success,
            ' after the Exit Sub and after a logged exception; the shared arrays written above are
            ' left untouched.
            slotIndex = 0
            recordIndex = 0
            scanIndex = 0
            lookupIndex = 0
            candKeys = Nothing
            candKinds = Nothing
            candSources = Nothing
            candCodes = Nothing
            candDates = Nothing
            poolKeys = Nothing
            poolKinds = Nothing
            poolSources = Nothing
            poolCodes = Nothing
            poolDates = Nothing
            isEligible = False
            candidateCount = 0
            reverseLineFields = Nothing
            isPicked = False
            firstPick = Nothing
            secondPick = Nothing
            thirdPick = Nothing
            isFound = False
            lineFields = Nothing
            optionKeys = Nothing
            optionValues = Nothing
            optionTotals = Nothing
            optionCodes = Nothing
            optionCount = 0
            conflictKeys = Nothing
            conflictValues = Nothing
            conflictTotals = Nothing
            conflictCodes = Nothing
            topKeys = Nothing
            topCodes = Nothing
            randomIndex = 0
            comparer = Nothing
            isDrawn = False
        End Try
    End Sub
End Module
