''' <summary>
''' Schedule slots: one row per person or group (SlotNames) and title (SlotStatuses), holding up to
''' 20 booked dates in SlotSchedule. TurnProcessor.HasDatedEntry, the tour screens and
''' RecordBuilder read them; AssignSlot books them. A finished slot moves to the History rows
''' (HistoryKeys = name, HistoryStatuses = title), which the top lists and admin tools read.
''' Queue* rows are queued tours and Recent* rows recent entries; ResetAllState clears them.
''' </summary>
Module SlotScheduler
    Public SlotNames(1000) As String, SlotStatuses(1000) As String, SlotLevels(1000) As Integer
    Public SlotDueDates(1000) As Date, SlotEndDates(1000) As Date
    Public SlotSchedule(1000, 19) As Date, SlotTiers(1000, 19) As String, SlotGroups(1000, 19) As String
    Public SlotProductCodes(1000, 19) As String, SlotScoreTexts(1000, 19) As String
    Public SlotPayouts(1000, 19) As Long, SlotBonuses(1000, 19) As Long
    Public SlotPeakTotals(1000) As Long, SlotPeakLimits(1000) As Long, SlotRunningTotals(1000) As Long
    Public SlotCodes(1000) As String, SlotTargets(1000) As Long, SlotCarryOvers(1000) As Long, SlotLimits(1000) As Long
    Public SlotOwners(1000) As String, SlotClosed(1000) As Boolean, SlotLabels(1000) As String, SlotFinished(1000) As Boolean
    Public SlotRuleIndexes(1000) As Integer, SlotShares(1000) As Long, SlotNotes(1000) As String, SlotFees(1000) As Long
    Public SlotMemos(1000) As String, SlotCommissions(1000) As Long, SlotExtras(1000) As String, SlotBonusCaps(1000) As Long
    Public SlotHasCap(1000) As Boolean, SlotIsPaid(1000) As Boolean, SlotIsLocked(1000) As Boolean
    Public SlotPeriodNames(1000, 4) As String, SlotPeriodAmounts(1000, 4) As Long

    Public HistoryKeys(10000) As String, HistoryStatuses(10000) As String, HistoryLevels(10000) As Integer
    Public HistorySchedule(10000, 19) As Date, HistoryTiers(10000, 19) As String, HistoryGroups(10000, 19) As String
    Public HistoryProductCodes(10000, 19) As String, HistoryScoreTexts(10000, 19) As String
    Public HistoryPayouts(10000, 19) As Long, HistoryBonuses(10000, 19) As Long
    Public HistoryEndDates(10000) As Date, HistoryPeakTotals(10000) As Long, HistoryPeakLimits(10000) As Long, HistoryRunningTotals(10000) As Long
    Public HistoryCodes(10000) As String, HistoryTargets(10000) As Long, HistoryCarryOvers(10000) As Long, HistoryLimits(10000) As Long
    Public HistoryOwners(10000) As String, HistoryClosed(10000) As Boolean, HistoryLabels(10000) As String
    Public HistoryRuleIndexes(10000) As Integer, HistoryShares(10000) As Long, HistoryNotes(10000) As String, HistoryFees(10000) As Long
    Public HistoryMemos(10000) As String, HistoryCommissions(10000) As Long, HistoryExtras(10000) As String, HistoryBonusCaps(10000) As Long
    Public HistoryHasCap(10000) As Boolean, HistoryIsPaid(10000) As Boolean, HistoryIsLocked(10000) As Boolean
    Public HistoryPeriodNames(10000, 4) As String, HistoryPeriodAmounts(10000, 4) As Long

    Public QueueSlots(1000) As Integer, QueueRuleIndexes(1000) As Integer, QueueShares(1000) As Integer
    Public QueueDates(1000) As Date, QueueKeys(1000) As String, QueueAmounts(1000) As Long, QueueLabels(1000) As String

    Public RecentKeys(500) As String, RecentLevels(500) As Integer, RecentLabels(500) As String

    ''' <summary>
    ''' Books entryDate for the person (kind 1) or group (kind 2) at index, under title, owned by
    ''' owner. The slot is keyed by the name as TurnProcessor.HasDatedEntry builds it, so the date
    ''' then counts as taken for that person or group. A slot with the same name and title gets
    ''' the date added; otherwise the first free slot is used. A date already booked is not added
    ''' twice; with all 20 dates of the slot taken, or no free slot, nothing is booked.
    ''' </summary>
    Public Sub AssignSlot(ByVal kind As Integer, ByVal index As Integer, ByVal entryDate As Date, ByVal title As String, ByVal owner As String)
        Dim name As String
        Dim slot As Integer
        Dim d As Integer
        If kind = 1 Then
            name = RecordStore.FirstNames(index) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(index)
        Else
            name = RecordStore.GroupNames(index)
        End If
        slot = -1
        For k As Integer = 0 To 1000
            If SlotNames(k) = name And SlotStatuses(k) = title And SlotNames(k) <> String.Empty Then
                slot = k
                Exit For
            End If
        Next
        If slot = -1 Then
            For k As Integer = 0 To 1000
                If SlotNames(k) = String.Empty Then
                    slot = k
                    SlotNames(slot) = name
                    SlotStatuses(slot) = title
                    SlotLevels(slot) = kind
                    SlotOwners(slot) = owner
                    SlotFinished(slot) = False
                    Exit For
                End If
            Next
        End If
        If slot = -1 Then Exit Sub
        For d = 0 To 19
            If SlotSchedule(slot, d) = entryDate Then Exit Sub
        Next
        For d = 0 To 19
            If SlotSchedule(slot, d) = Nothing Then
                SlotSchedule(slot, d) = entryDate
                Exit For
            End If
        Next
        ' The due date is the latest booked date, the one RecordBuilder compares with its weeks.
        If entryDate > SlotDueDates(slot) Then SlotDueDates(slot) = entryDate
        SlotEndDates(slot) = SlotDueDates(slot)
    End Sub

    ''' <summary>
    ''' Each turn: a slot whose booked dates all lie before the game date is finished.
    ''' </summary>
    Public Sub ProcessSlots()
        For slot As Integer = 0 To 1000
            If SlotNames(slot) <> String.Empty Then
                SlotFinished(slot) = True
                For d As Integer = 0 To 19
                    If SlotSchedule(slot, d) <> Nothing And SlotSchedule(slot, d) >= RecordStore.Now2.Date Then
                        SlotFinished(slot) = False
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves every finished slot into the first free History row and frees the slot for new
    ''' bookings. With the History full, the slot stays where it is.
    ''' </summary>
    Public Sub RenewExpiredSlots()
        For slot As Integer = 0 To 1000
            If SlotNames(slot) <> String.Empty And SlotFinished(slot) Then
                For h As Integer = 0 To 10000
                    If HistoryKeys(h) = String.Empty Then
                        HistoryKeys(h) = SlotNames(slot)
                        HistoryStatuses(h) = SlotStatuses(slot)
                        HistoryLevels(h) = SlotLevels(slot)
                        For d As Integer = 0 To 19
                            HistorySchedule(h, d) = SlotSchedule(slot, d)
                            HistoryTiers(h, d) = SlotTiers(slot, d)
                            HistoryGroups(h, d) = SlotGroups(slot, d)
                            HistoryProductCodes(h, d) = SlotProductCodes(slot, d)
                            HistoryScoreTexts(h, d) = SlotScoreTexts(slot, d)
                            HistoryPayouts(h, d) = SlotPayouts(slot, d)
                            HistoryBonuses(h, d) = SlotBonuses(slot, d)
                        Next
                        HistoryEndDates(h) = SlotEndDates(slot)
                        HistoryPeakTotals(h) = SlotPeakTotals(slot)
                        HistoryPeakLimits(h) = SlotPeakLimits(slot)
                        HistoryRunningTotals(h) = SlotRunningTotals(slot)
                        HistoryCodes(h) = SlotCodes(slot)
                        HistoryTargets(h) = SlotTargets(slot)
                        HistoryCarryOvers(h) = SlotCarryOvers(slot)
                        HistoryLimits(h) = SlotLimits(slot)
                        HistoryOwners(h) = SlotOwners(slot)
                        HistoryClosed(h) = SlotClosed(slot)
                        HistoryLabels(h) = SlotLabels(slot)
                        HistoryRuleIndexes(h) = SlotRuleIndexes(slot)
                        HistoryShares(h) = SlotShares(slot)
                        HistoryNotes(h) = SlotNotes(slot)
                        HistoryFees(h) = SlotFees(slot)
                        HistoryMemos(h) = SlotMemos(slot)
                        HistoryCommissions(h) = SlotCommissions(slot)
                        HistoryExtras(h) = SlotExtras(slot)
                        HistoryBonusCaps(h) = SlotBonusCaps(slot)
                        HistoryHasCap(h) = SlotHasCap(slot)
                        HistoryIsPaid(h) = SlotIsPaid(slot)
                        HistoryIsLocked(h) = SlotIsLocked(slot)
                        For p As Integer = 0 To 4
                            HistoryPeriodNames(h, p) = SlotPeriodNames(slot, p)
                            HistoryPeriodAmounts(h, p) = SlotPeriodAmounts(slot, p)
                        Next
                        ClearSlot(slot)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' A slot with the same name and title as an earlier slot is a duplicate: its booked dates
    ''' that the earlier slot lacks move there, and the duplicate is freed.
    ''' </summary>
    Public Sub RemoveDuplicateEntries()
        For first As Integer = 0 To 999
            If SlotNames(first) <> String.Empty Then
                For other As Integer = first + 1 To 1000
                    If SlotNames(other) = SlotNames(first) And SlotStatuses(other) = SlotStatuses(first) Then
                        For d As Integer = 0 To 19
                            If SlotSchedule(other, d) <> Nothing Then
                                AssignDate(first, SlotSchedule(other, d))
                            End If
                        Next
                        ClearSlot(other)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Packs the slots: each used slot moves up into the first free slot before it, so the used
    ''' slots stand at 0, 1, 2 ... in their order.
    ''' </summary>
    Public Sub CompactEntries()
        Dim target As Integer = 0
        For slot As Integer = 0 To 1000
            If SlotNames(slot) <> String.Empty Then
                If slot <> target Then
                    CopySlot(slot, target)
                    ClearSlot(slot)
                End If
                target = target + 1
            End If
        Next
    End Sub

    Private Sub AssignDate(ByVal slot As Integer, ByVal entryDate As Date)
        For d As Integer = 0 To 19
            If SlotSchedule(slot, d) = entryDate Then Exit Sub
        Next
        For d As Integer = 0 To 19
            If SlotSchedule(slot, d) = Nothing Then
                SlotSchedule(slot, d) = entryDate
                If entryDate > SlotDueDates(slot) Then SlotDueDates(slot) = entryDate
                Exit Sub
            End If
        Next
    End Sub

    Private Sub CopySlot(ByVal source As Integer, ByVal target As Integer)
        SlotNames(target) = SlotNames(source)
        SlotStatuses(target) = SlotStatuses(source)
        SlotLevels(target) = SlotLevels(source)
        SlotDueDates(target) = SlotDueDates(source)
        SlotEndDates(target) = SlotEndDates(source)
        For d As Integer = 0 To 19
            SlotSchedule(target, d) = SlotSchedule(source, d)
            SlotTiers(target, d) = SlotTiers(source, d)
            SlotGroups(target, d) = SlotGroups(source, d)
            SlotProductCodes(target, d) = SlotProductCodes(source, d)
            SlotScoreTexts(target, d) = SlotScoreTexts(source, d)
            SlotPayouts(target, d) = SlotPayouts(source, d)
            SlotBonuses(target, d) = SlotBonuses(source, d)
        Next
        SlotPeakTotals(target) = SlotPeakTotals(source)
        SlotPeakLimits(target) = SlotPeakLimits(source)
        SlotRunningTotals(target) = SlotRunningTotals(source)
        SlotCodes(target) = SlotCodes(source)
        SlotTargets(target) = SlotTargets(source)
        SlotCarryOvers(target) = SlotCarryOvers(source)
        SlotLimits(target) = SlotLimits(source)
        SlotOwners(target) = SlotOwners(source)
        SlotClosed(target) = SlotClosed(source)
        SlotLabels(target) = SlotLabels(source)
        SlotFinished(target) = SlotFinished(source)
        SlotRuleIndexes(target) = SlotRuleIndexes(source)
        SlotShares(target) = SlotShares(source)
        SlotNotes(target) = SlotNotes(source)
        SlotFees(target) = SlotFees(source)
        SlotMemos(target) = SlotMemos(source)
        SlotCommissions(target) = SlotCommissions(source)
        SlotExtras(target) = SlotExtras(source)
        SlotBonusCaps(target) = SlotBonusCaps(source)
        SlotHasCap(target) = SlotHasCap(source)
        SlotIsPaid(target) = SlotIsPaid(source)
        SlotIsLocked(target) = SlotIsLocked(source)
        For p As Integer = 0 To 4
            SlotPeriodNames(target, p) = SlotPeriodNames(source, p)
            SlotPeriodAmounts(target, p) = SlotPeriodAmounts(source, p)
        Next
    End Sub

    Private Sub ClearSlot(ByVal slot As Integer)
        SlotNames(slot) = Nothing
        SlotStatuses(slot) = Nothing
        SlotLevels(slot) = 0
        SlotDueDates(slot) = Nothing
        SlotEndDates(slot) = Nothing
        For d As Integer = 0 To 19
            SlotSchedule(slot, d) = Nothing
            SlotTiers(slot, d) = Nothing
            SlotGroups(slot, d) = Nothing
            SlotProductCodes(slot, d) = Nothing
            SlotScoreTexts(slot, d) = Nothing
            SlotPayouts(slot, d) = 0
            SlotBonuses(slot, d) = 0
        Next
        SlotPeakTotals(slot) = 0
        SlotPeakLimits(slot) = 0
        SlotRunningTotals(slot) = 0
        SlotCodes(slot) = Nothing
        SlotTargets(slot) = 0
        SlotCarryOvers(slot) = 0
        SlotLimits(slot) = 0
        SlotOwners(slot) = Nothing
        SlotClosed(slot) = False
        SlotLabels(slot) = Nothing
        SlotFinished(slot) = False
        SlotRuleIndexes(slot) = 0
        SlotShares(slot) = 0
        SlotNotes(slot) = Nothing
        SlotFees(slot) = 0
        SlotMemos(slot) = Nothing
        SlotCommissions(slot) = 0
        SlotExtras(slot) = Nothing
        SlotBonusCaps(slot) = 0
        SlotHasCap(slot) = False
        SlotIsPaid(slot) = False
        SlotIsLocked(slot) = False
        For p As Integer = 0 To 4
            SlotPeriodNames(slot, p) = Nothing
            SlotPeriodAmounts(slot, p) = 0
        Next
    End Sub
End Module
