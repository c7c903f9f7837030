' Checks whether a person or group already has an entry on a given date, and credits tiered bonus
' amounts to catalog owners. The date checks compare an exact date against per-slot schedules in
' SlotScheduler and a flat entry list in RecordStore, matching on a "first, separator, last" name
' in mode 1 or a group name in mode 2. The two payout routines share one flow, one for the primary
' item columns and one for the secondary ones. Each reads a catalog rate, scales a base amount by
' a turn-dependent multiplier, adds the amount to a running total, and posts the result through
' BatchProcessor.PostTransaction. Every routine sets the thread culture on entry and logs any
' exception through ScoreHelpers.WriteErrorLog instead of rethrowing it.
Imports System.Globalization
Imports System.Threading

Partial Friend Module TurnProcessor

    ''' <summary>
    ''' Returns True when the record at index has something on entryDate, either in one of its
    ''' scheduled slots or in the flat entry list. Mode 1 keys the record by its first and last
    ''' name, and mode 2 keys it by its group name. Any other mode returns False without scanning.
    ''' Callers get False both for "no match" and for an internal exception, so the result cannot
    ''' tell the two apart.
    ''' </summary>
    Public Function HasDatedEntry(ByVal entryDate As Date, ByVal mode As Integer, ByVal index As Integer) As Boolean
        ' Both cultures are replaced on the current thread and stay in effect after this function
        ' returns, so later code on the same thread runs under them too. The second argument,
        ' True, allows user overrides of that culture's settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim found As Boolean
        Dim dateIndex As Integer
        Dim parts As String()
        Dim slotIndex As Integer = 0
        dateIndex = 0
        parts = Nothing
        ' found only turns True right before a Return, so it still holds False whenever control
        ' reaches the catch block.
        found = False

        Try
            ' Mode 1 builds the key as first name, decoded separator, last name. Slot names and
            ' entry names must be stored in exactly this joined form to match.
            If mode = 1 Then
                ' Slots 0 through 1000 are scanned, which is 1001 slots. Every slot with a
                ' matching name is checked, not only the first one.
                For slotIndex = 0 To 1000
                    If SlotScheduler.SlotNames(slotIndex) = RecordStore.FirstNames(index) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(index) Then
                        ' Each slot holds 20 dates, in columns 0 through 19.
                        For dateIndex = 0 To 19
                            ' Date.MinValue marks an unused cell and is skipped. The scan
                            ' continues past it, so empty cells may sit between filled ones. As a
                            ' result, an entryDate of Date.MinValue never matches a slot, although
                            ' it can still match the entry list below.
                            If Date.Compare(SlotScheduler.SlotSchedule(slotIndex, dateIndex), Date.MinValue) = 0 Then
                            ElseIf Date.Compare(SlotScheduler.SlotSchedule(slotIndex, dateIndex), entryDate) = 0 Then
                                ' The function returns on the first hit. Slot matches are checked
                                ' before the entry list, but either source gives the same True.
                                found = True
                                Return found
                            End If
                        Next
                    End If
                Next

                ' The slot schedule found nothing, so the flat list is searched next, over entries
                ' 0 through 6000 (6001 entries).
                For entryIndex As Integer = 0 To 6000
                    ' Date.Compare is exact down to the tick. An entry stored at 09:00 does not
                    ' match an entryDate of midnight on the same day, so callers must pass dates
                    ' with the same time part.
                    If RecordStore.EntryNames(entryIndex) = RecordStore.FirstNames(index) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(index) AndAlso Date.Compare(RecordStore.EntryDates(entryIndex), entryDate) = 0 Then
                        found = True
                        Return found
                    End If
                Next
            ElseIf mode = 2 Then
                For slotIndex = 0 To 1000
                    ' Group names are compared directly against slot names, so a group slot and a
                    ' person slot share the same SlotNames array.
                    If SlotScheduler.SlotNames(slotIndex) = RecordStore.GroupNames(index) Then
                        For dateIndex = 0 To 19
                            If Date.Compare(SlotScheduler.SlotSchedule(slotIndex, dateIndex), Date.MinValue) = 0 Then
                            ElseIf Date.Compare(SlotScheduler.SlotSchedule(slotIndex, dateIndex), entryDate) = 0 Then
                                found = True
                                Return found
                            End If
                        Next
                    End If
                Next

                ' This is the same 6001-entry scan as in mode 1, keyed by the group name.
                For entryIndex As Integer = 0 To 6000
                    If RecordStore.EntryNames(entryIndex) = RecordStore.GroupNames(index) AndAlso Date.Compare(RecordStore.EntryDates(entryIndex), entryDate) = 0 Then
                        found = True
                        Return found
                    End If
                Next
            End If

            ' Control reaches this line when nothing matched or when mode is neither 1 nor 2, and
            ' in both cases found is still False.
            Return found
        Catch ex As Exception
            ' The log line is the decoded prefix, the message, the decoded separator and then the
            ' full exception text. The exception is swallowed here.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203281256) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
            ' The returned value is False, because found is set only immediately before a
            ' successful Return.
            Return found
        Finally
            ' In VB the returned value is captured before Finally runs, so resetting found here
            ' does not change what the caller receives.
            slotIndex = 0
            dateIndex = 0
            parts = Nothing
            found = False
        End Try
    End Function

    ''' <summary>
    ''' This is the entry-list-only form of HasDatedEntry. It ignores SlotScheduler and checks only
    ''' whether the person (mode 1) or group (mode 2) has a flat entry on exactly entryDate. Any
    ''' other mode, no match, or an exception all give False.
    ''' </summary>
    Private Function HasGlobalDatedEntry(ByVal entryDate As Date, ByVal mode As Integer, ByVal index As Integer) As Boolean
        ' The thread cultures are changed for the current thread and stay changed after return,
        ' the same as in HasDatedEntry.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim found As Boolean
        Dim dateIndex As Integer
        Dim parts As String()
        Dim slotIndex As Integer = 0
        dateIndex = 0
        parts = Nothing
        found = False

        Try
            If mode = 1 Then
                ' Entries 0 through 6000 are scanned for the joined first-and-last name with an
                ' identical date and time. The first hit returns True.
                For entryIndex As Integer = 0 To 6000
                    If RecordStore.EntryNames(entryIndex) = RecordStore.FirstNames(index) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(index) AndAlso Date.Compare(RecordStore.EntryDates(entryIndex), entryDate) = 0 Then
                        found = True
                        Return found
                    End If
                Next
            ElseIf mode = 2 Then
                ' Mode 2 compares entry names with the group name as-is.
                For entryIndex As Integer = 0 To 6000
                    If RecordStore.EntryNames(entryIndex) = RecordStore.GroupNames(index) AndAlso Date.Compare(RecordStore.EntryDates(entryIndex), entryDate) = 0 Then
                        found = True
                        Return found
                    End If
                Next
            End If

            ' This line is reached with False for no match and for an unrecognised mode.
            Return found
        Catch ex As Exception
            ' The exception is logged and not rethrown, and the caller sees False.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203281256) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
            Return found
        Finally
            slotIndex = 0
            dateIndex = 0
            parts = Nothing
            found = False
        End Try
    End Function

    ''' <summary>
    ''' Credits one bonus for the primary item in the column chosen by kind, then pays the catalog
    ''' owner of that item. Nothing happens when the entity's owner is AccountCodes(0). The amount
    ''' added to the entity's running total is the base amount times 3 for turns 1 to 15, times 2
    ''' for turns 16 to 25, and times 1 after that. The payout is that amount times the catalog
    ''' rate. Turn 0 or below changes nothing at all.
    ''' </summary>
    Private Sub ApplyBonusPayout(ByVal entityIndex As Integer, ByVal turn As Integer, ByVal value As Long, ByVal kind As String)
        ' These cultures persist on the thread once the method returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim rate As Double
        Dim catalogIndex As Integer = 0
        Dim accountIndex As Integer = 0
        ' At most one of the four payout variables becomes nonzero in a call, because kind selects
        ' exactly one case below.
        Dim payoutD As Long, payoutC As Long, payoutA As Long, payoutB As Long, amount As Long

        Try
            ' Entities owned by the account in slot 0 of AccountCodes are left untouched. No total
            ' is updated and nothing is posted for them.
            If RecordStore.OwnerCodes(entityIndex) <> BatchProcessor.AccountCodes(0) Then
                ' Each of the four decoded kind strings maps to one item column of
                ' ItemCatalogCodes: the first to column 0, the second to 1, the third to 2 and the
                ' fourth to 3. A kind matching none of them leaves rate at 0 and also matches no
                ' case below.
                If kind = StringDecoder.GetString(1203340776) Then
                    ' The catalog holds entries 0 through 150, and the first entry whose code
                    ' equals the item's code supplies the rate.
                    For catalogIndex = 0 To 150
                        If RecordStore.ItemCatalogCodes(entityIndex, 0) = RecordStore.CatalogCodes(catalogIndex) Then
                            ' CInt rounds the catalog rate to a whole number before it is stored
                            ' in the Double, so fractional rates are not kept. If no catalog code
                            ' matches, rate stays 0, the payout becomes 0 and no posting follows,
                            ' but the total below is still increased.
                            rate = CInt(RecordStore.CatalogRates(catalogIndex))
                            Exit For
                        End If
                    Next
                ElseIf kind = StringDecoder.GetString(1203340676) Then
                    For catalogIndex = 0 To 150
                        If RecordStore.ItemCatalogCodes(entityIndex, 1) = RecordStore.CatalogCodes(catalogIndex) Then
                            rate = CInt(RecordStore.CatalogRates(catalogIndex))
                            Exit For
                        End If
                    Next
                ElseIf kind = StringDecoder.GetString(1203340685) Then
                    For catalogIndex = 0 To 150
                        If RecordStore.ItemCatalogCodes(entityIndex, 2) = RecordStore.CatalogCodes(catalogIndex) Then
                            rate = CInt(RecordStore.CatalogRates(catalogIndex))
                            Exit For
                        End If
                    Next
                ElseIf kind = StringDecoder.GetString(1203340690) Then
                    For catalogIndex = 0 To 150
                        If RecordStore.ItemCatalogCodes(entityIndex, 3) = RecordStore.CatalogCodes(catalogIndex) Then
                            rate = CInt(RecordStore.CatalogRates(catalogIndex))
                            Exit For
                        End If
                    Next
                End If

                ' Turns 1 to 15 use the highest multiplier. For example, with a base of 100, a
                ' rate of 4 and turn 10, amount is 300, payoutA is 1200 and TotalAmountA grows by
                ' 300.
                If (turn > 0) And (turn <= 15) Then
                    Select Case kind
                        Case StringDecoder.GetString(1203340776)
                            amount = RecordStore.BaseAmountA(entityIndex) * 3L
                            payoutA = CLng(amount * rate)
                            ' The total grows by the scaled amount, not by the payout, and it
                            ' grows even when the payout is 0. This update happens before any
                            ' posting, so an exception during posting leaves the total already
                            ' increased.
                            RecordStore.TotalAmountA(entityIndex) = RecordStore.TotalAmountA(entityIndex) + amount
                        Case StringDecoder.GetString(1203340676)
                            amount = RecordStore.BaseAmountB(entityIndex) * 3L
                            payoutB = CLng(amount * rate)
                            RecordStore.TotalAmountB(entityIndex) = RecordStore.TotalAmountB(entityIndex) + amount
                        Case StringDecoder.GetString(1203340685)
                            amount = RecordStore.BaseAmountC(entityIndex) * 3L
                            payoutC = CLng(amount * rate)
                            RecordStore.TotalAmountC(entityIndex) = RecordStore.TotalAmountC(entityIndex) + amount
                        Case StringDecoder.GetString(1203340690)
                            amount = RecordStore.BaseAmountD(entityIndex) * 3L
                            payoutD = CLng(amount * rate)
                            RecordStore.TotalAmountD(entityIndex) = RecordStore.TotalAmountD(entityIndex) + amount
                    End Select
                ElseIf (turn > 15) And (turn <= 25) Then
                    ' Turns 16 to 25 double the base. With a base of 100 and a rate of 4, amount
                    ' is 200 and the payout is 800.
                    Select Case kind
                        Case StringDecoder.GetString(1203340776)
                            amount = RecordStore.BaseAmountA(entityIndex) * 2L
                            payoutA = CLng(amount * rate)
                            RecordStore.TotalAmountA(entityIndex) = RecordStore.TotalAmountA(entityIndex) + amount
                        Case StringDecoder.GetString(1203340676)
                            amount = RecordStore.BaseAmountB(entityIndex) * 2L
                            payoutB = CLng(amount * rate)
                            RecordStore.TotalAmountB(entityIndex) = RecordStore.TotalAmountB(entityIndex) + amount
                        Case StringDecoder.GetString(1203340685)
                            amount = RecordStore.BaseAmountC(entityIndex) * 2L
                            payoutC = CLng(amount * rate)
                            RecordStore.TotalAmountC(entityIndex) = RecordStore.TotalAmountC(entityIndex) + amount
                        Case StringDecoder.GetString(1203340690)
                            amount = RecordStore.BaseAmountD(entityIndex) * 2L
                            payoutD = CLng(amount * rate)
                            RecordStore.TotalAmountD(entityIndex) = RecordStore.TotalAmountD(entityIndex) + amount
                    End Select
                ElseIf turn > 25 Then
                    ' After turn 25 the base is used unscaled. With a base of 100 and a rate of 4,
                    ' amount is 100 and the payout is 400.
                    Select Case kind
                        Case StringDecoder.GetString(1203340776)
                            amount = RecordStore.BaseAmountA(entityIndex)
                            payoutA = CLng(amount * rate)
                            RecordStore.TotalAmountA(entityIndex) = RecordStore.TotalAmountA(entityIndex) + amount
                        Case StringDecoder.GetString(1203340676)
                            amount = RecordStore.BaseAmountB(entityIndex)
                            payoutB = CLng(amount * rate)
                            RecordStore.TotalAmountB(entityIndex) = RecordStore.TotalAmountB(entityIndex) + amount
                        Case StringDecoder.GetString(1203340685)
                            amount = RecordStore.BaseAmountC(entityIndex)
                            payoutC = CLng(amount * rate)
                            RecordStore.TotalAmountC(entityIndex) = RecordStore.TotalAmountC(entityIndex) + amount
                        Case StringDecoder.GetString(1203340690)
                            amount = RecordStore.BaseAmountD(entityIndex)
                            payoutD = CLng(amount * rate)
                            RecordStore.TotalAmountD(entityIndex) = RecordStore.TotalAmountD(entityIndex) + amount
                    End Select
                End If

                ' Payouts are posted only when positive. A zero or negative product of amount and
                ' rate posts nothing.
                If payoutA > 0 Then
                    ' The loop does not exit on a match, so every catalog entry carrying the
                    ' item's code receives the payout.
                    For catalogIndex = 0 To 150
                        If RecordStore.ItemCatalogCodes(entityIndex, 0) = RecordStore.CatalogCodes(catalogIndex) Then
                            ' An owner that equals the decoded marker string, or that is empty,
                            ' gets a single posting under its own code without any account lookup.
                            If RecordStore.CatalogOwners(catalogIndex) = StringDecoder.GetString(1203311305) Or RecordStore.CatalogOwners(catalogIndex) = String.Empty Then
                                ' The first and fourth arguments are the same owner code, and the
                                ' payout is the amount. The decoded label distinguishes column 0
                                ' of the primary item.
                                BatchProcessor.PostTransaction(RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203347585), payoutA, RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203281183))
                            Else
                                ' Otherwise the owner must appear in AccountCodes between 0 and
                                ' RecordStore.MaxIndex. If it is not found there, nothing is
                                ' posted for this catalog entry.
                                For accountIndex = 0 To RecordStore.MaxIndex
                                    If RecordStore.CatalogOwners(catalogIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                        ' When the catalog owner is the entity's own owner, the
                                        ' loop stops without posting, so an owner never collects a
                                        ' payout on its own entity.
                                        If RecordStore.OwnerCodes(entityIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                            Exit For
                                        End If
                                        ' A matched external owner receives two postings of the
                                        ' same amount under two different decoded transaction
                                        ' codes, each with its own label.
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203347585), payoutA, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281183))
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203354941), payoutA, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281626))
                                        ' Only the first account matching the owner code is paid.
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                ' This repeats the posting logic for the item in column 1, with its own pair of
                ' labels.
                If payoutB > 0 Then
                    For catalogIndex = 0 To 150
                        If RecordStore.ItemCatalogCodes(entityIndex, 1) = RecordStore.CatalogCodes(catalogIndex) Then
                            If RecordStore.CatalogOwners(catalogIndex) = StringDecoder.GetString(1203311305) Or RecordStore.CatalogOwners(catalogIndex) = String.Empty Then
                                BatchProcessor.PostTransaction(RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203347585), payoutB, RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203281575))
                            Else
                                For accountIndex = 0 To RecordStore.MaxIndex
                                    ' The account lookup for column 1 follows the same rule: the
                                    ' first match is paid twice, or skipped if it is the entity's
                                    ' own owner.
                                    If RecordStore.CatalogOwners(catalogIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                        If RecordStore.OwnerCodes(entityIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                            Exit For
                                        End If
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203347585), payoutB, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281575))
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203354941), payoutB, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281502))
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                ' This repeats the posting logic for the item in column 2.
                If payoutC > 0 Then
                    For catalogIndex = 0 To 150
                        If RecordStore.ItemCatalogCodes(entityIndex, 2) = RecordStore.CatalogCodes(catalogIndex) Then
                            If RecordStore.CatalogOwners(catalogIndex) = StringDecoder.GetString(1203311305) Or RecordStore.CatalogOwners(catalogIndex) = String.Empty Then
                                BatchProcessor.PostTransaction(RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203347585), payoutC, RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203281431))
                            Else
                                For accountIndex = 0 To RecordStore.MaxIndex
                                    ' The lookup for column 2 stops on the first matching account,
                                    ' whether it posts or skips.
                                    If RecordStore.CatalogOwners(catalogIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                        If RecordStore.OwnerCodes(entityIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                            Exit For
                                        End If
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203347585), payoutC, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281431))
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203354941), payoutC, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281876))
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                ' This repeats the posting logic for the item in column 3.
                If payoutD > 0 Then
                    For catalogIndex = 0 To 150
                        If RecordStore.ItemCatalogCodes(entityIndex, 3) = RecordStore.CatalogCodes(catalogIndex) Then
                            If RecordStore.CatalogOwners(catalogIndex) = StringDecoder.GetString(1203311305) Or RecordStore.CatalogOwners(catalogIndex) = String.Empty Then
                                BatchProcessor.PostTransaction(RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203347585), payoutD, RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203281803))
                            Else
                                For accountIndex = 0 To RecordStore.MaxIndex
                                    ' The lookup for column 3 stops on the first matching account,
                                    ' whether it posts or skips.
                                    If RecordStore.CatalogOwners(catalogIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                        If RecordStore.OwnerCodes(entityIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                            Exit For
                                        End If
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203347585), payoutD, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281803))
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203354941), payoutD, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281741))
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' The exception is logged with its own decoded prefix and swallowed. Any total or
            ' posting completed before the failure remains in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203281665) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            ' These are local variables that are discarded at exit, so resetting them has no
            ' effect outside the method.
            catalogIndex = 0
            accountIndex = 0
            amount = 0
            rate = 0
            payoutA = 0
            payoutB = 0
            payoutC = 0
            payoutD = 0
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same rules as ApplyBonusPayout, but reads the secondary owner, secondary item
    ''' codes, secondary base amounts and secondary totals. The turn tiers, the rate lookup and the
    ''' owner-posting steps are the same. The postings carry their own decoded labels, so secondary
    ''' credits can be told apart from primary ones.
    ''' </summary>
    Private Sub ApplySecondaryBonusPayout(ByVal entityIndex As Integer, ByVal turn As Integer, ByVal value As Long, ByVal kind As String)
        ' These cultures persist on the thread after return.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim rate As Double
        Dim catalogIndex As Integer = 0
        Dim accountIndex As Integer = 0
        Dim payoutD As Long, payoutC As Long, payoutA As Long, payoutB As Long, amount As Long

        Try
            ' The comparison uses SecondaryOwnerCodes, so an entity whose secondary owner is the
            ' account in slot 0 is left unchanged, even if its primary owner differs.
            If RecordStore.SecondaryOwnerCodes(entityIndex) <> BatchProcessor.AccountCodes(0) Then
                ' The four kind strings are the same as in the primary method and select columns 0
                ' to 3 of SecondaryItemCodes.
                If kind = StringDecoder.GetString(1203340776) Then
                    For catalogIndex = 0 To 150
                        If RecordStore.SecondaryItemCodes(entityIndex, 0) = RecordStore.CatalogCodes(catalogIndex) Then
                            ' As before, the rate is rounded to a whole number, and with no
                            ' catalog match it stays 0 while the total still grows.
                            rate = CInt(RecordStore.CatalogRates(catalogIndex))
                            Exit For
                        End If
                    Next
                ElseIf kind = StringDecoder.GetString(1203340676) Then
                    For catalogIndex = 0 To 150
                        If RecordStore.SecondaryItemCodes(entityIndex, 1) = RecordStore.CatalogCodes(catalogIndex) Then
                            rate = CInt(RecordStore.CatalogRates(catalogIndex))
                            Exit For
                        End If
                    Next
                ElseIf kind = StringDecoder.GetString(1203340685) Then
                    For catalogIndex = 0 To 150
                        If RecordStore.SecondaryItemCodes(entityIndex, 2) = RecordStore.CatalogCodes(catalogIndex) Then
                            rate = CInt(RecordStore.CatalogRates(catalogIndex))
                            Exit For
                        End If
                    Next
                ElseIf kind = StringDecoder.GetString(1203340690) Then
                    For catalogIndex = 0 To 150
                        If RecordStore.SecondaryItemCodes(entityIndex, 3) = RecordStore.CatalogCodes(catalogIndex) Then
                            rate = CInt(RecordStore.CatalogRates(catalogIndex))
                            Exit For
                        End If
                    Next
                End If

                ' The multipliers are 3 for turns 1 to 15, 2 for turns 16 to 25 and 1 after that.
                ' For example, a secondary base of 50 with rate 2 at turn 20 gives amount 100 and
                ' a payout of 200.
                If (turn > 0) And (turn <= 15) Then
                    Select Case kind
                        Case StringDecoder.GetString(1203340776)
                            amount = RecordStore.SecondaryBaseAmountA(entityIndex) * 3L
                            payoutA = CLng(amount * rate)
                            ' Secondary totals are updated before posting, and they grow by the
                            ' scaled amount rather than by the payout.
                            RecordStore.SecondaryTotalAmountA(entityIndex) = RecordStore.SecondaryTotalAmountA(entityIndex) + amount
                        Case StringDecoder.GetString(1203340676)
                            amount = RecordStore.SecondaryBaseAmountB(entityIndex) * 3L
                            payoutB = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountB(entityIndex) = RecordStore.SecondaryTotalAmountB(entityIndex) + amount
                        Case StringDecoder.GetString(1203340685)
                            amount = RecordStore.SecondaryBaseAmountC(entityIndex) * 3L
                            payoutC = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountC(entityIndex) = RecordStore.SecondaryTotalAmountC(entityIndex) + amount
                        Case StringDecoder.GetString(1203340690)
                            amount = RecordStore.SecondaryBaseAmountD(entityIndex) * 3L
                            payoutD = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountD(entityIndex) = RecordStore.SecondaryTotalAmountD(entityIndex) + amount
                    End Select
                ElseIf (turn > 15) And (turn <= 25) Then
                    Select Case kind
                        Case StringDecoder.GetString(1203340776)
                            amount = RecordStore.SecondaryBaseAmountA(entityIndex) * 2L
                            payoutA = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountA(entityIndex) = RecordStore.SecondaryTotalAmountA(entityIndex) + amount
                        Case StringDecoder.GetString(1203340676)
                            amount = RecordStore.SecondaryBaseAmountB(entityIndex) * 2L
                            payoutB = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountB(entityIndex) = RecordStore.SecondaryTotalAmountB(entityIndex) + amount
                        Case StringDecoder.GetString(1203340685)
                            amount = RecordStore.SecondaryBaseAmountC(entityIndex) * 2L
                            payoutC = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountC(entityIndex) = RecordStore.SecondaryTotalAmountC(entityIndex) + amount
                        Case StringDecoder.GetString(1203340690)
                            amount = RecordStore.SecondaryBaseAmountD(entityIndex) * 2L
                            payoutD = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountD(entityIndex) = RecordStore.SecondaryTotalAmountD(entityIndex) + amount
                    End Select
                ElseIf turn > 25 Then
                    Select Case kind
                        Case StringDecoder.GetString(1203340776)
                            amount = RecordStore.SecondaryBaseAmountA(entityIndex)
                            payoutA = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountA(entityIndex) = RecordStore.SecondaryTotalAmountA(entityIndex) + amount
                        Case StringDecoder.GetString(1203340676)
                            amount = RecordStore.SecondaryBaseAmountB(entityIndex)
                            payoutB = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountB(entityIndex) = RecordStore.SecondaryTotalAmountB(entityIndex) + amount
                        Case StringDecoder.GetString(1203340685)
                            amount = RecordStore.SecondaryBaseAmountC(entityIndex)
                            payoutC = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountC(entityIndex) = RecordStore.SecondaryTotalAmountC(entityIndex) + amount
                        Case StringDecoder.GetString(1203340690)
                            amount = RecordStore.SecondaryBaseAmountD(entityIndex)
                            payoutD = CLng(amount * rate)
                            RecordStore.SecondaryTotalAmountD(entityIndex) = RecordStore.SecondaryTotalAmountD(entityIndex) + amount
                    End Select
                End If

                ' A positive secondary payout is paid to every catalog entry whose code matches
                ' the secondary item in column 0.
                If payoutA > 0 Then
                    For catalogIndex = 0 To 150
                        If RecordStore.SecondaryItemCodes(entityIndex, 0) = RecordStore.CatalogCodes(catalogIndex) Then
                            ' A marker or empty owner gets one posting under its own code,
                            ' labelled for secondary column 0.
                            If RecordStore.CatalogOwners(catalogIndex) = StringDecoder.GetString(1203311305) Or RecordStore.CatalogOwners(catalogIndex) = String.Empty Then
                                BatchProcessor.PostTransaction(RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203347585), payoutA, RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203281713))
                            Else
                                For accountIndex = 0 To RecordStore.MaxIndex
                                    If RecordStore.CatalogOwners(catalogIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                        ' The check is against the secondary owner, so a catalog
                                        ' owner that is only the primary owner is still paid here.
                                        If RecordStore.SecondaryOwnerCodes(entityIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                            Exit For
                                        End If
                                        ' An external owner gets two postings of the same amount,
                                        ' matching the primary method but with secondary labels.
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203347585), payoutA, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281713))
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203354941), payoutA, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203282163))
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                ' This repeats the secondary posting for column 1.
                If payoutB > 0 Then
                    For catalogIndex = 0 To 150
                        If RecordStore.SecondaryItemCodes(entityIndex, 1) = RecordStore.CatalogCodes(catalogIndex) Then
                            If RecordStore.CatalogOwners(catalogIndex) = StringDecoder.GetString(1203311305) Or RecordStore.CatalogOwners(catalogIndex) = String.Empty Then
                                BatchProcessor.PostTransaction(RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203347585), payoutB, RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203282111))
                            Else
                                For accountIndex = 0 To RecordStore.MaxIndex
                                    If RecordStore.CatalogOwners(catalogIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                        If RecordStore.SecondaryOwnerCodes(entityIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                            Exit For
                                        End If
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203347585), payoutB, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203282111))
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203354941), payoutB, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203282037))
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                ' This repeats the secondary posting for column 2.
                If payoutC > 0 Then
                    For catalogIndex = 0 To 150
                        If RecordStore.SecondaryItemCodes(entityIndex, 2) = RecordStore.CatalogCodes(catalogIndex) Then
                            If RecordStore.CatalogOwners(catalogIndex) = StringDecoder.GetString(1203311305) Or RecordStore.CatalogOwners(catalogIndex) = String.Empty Then
                                BatchProcessor.PostTransaction(RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203347585), payoutC, RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203281965))
                            Else
                                For accountIndex = 0 To RecordStore.MaxIndex
                                    If RecordStore.CatalogOwners(catalogIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                        If RecordStore.SecondaryOwnerCodes(entityIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                            Exit For
                                        End If
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203347585), payoutC, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203281965))
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203354941), payoutC, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203282401))
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                ' This repeats the secondary posting for column 3.
                If payoutD > 0 Then
                    For catalogIndex = 0 To 150
                        If RecordStore.SecondaryItemCodes(entityIndex, 3) = RecordStore.CatalogCodes(catalogIndex) Then
                            If RecordStore.CatalogOwners(catalogIndex) = StringDecoder.GetString(1203311305) Or RecordStore.CatalogOwners(catalogIndex) = String.Empty Then
                                BatchProcessor.PostTransaction(RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203347585), payoutD, RecordStore.CatalogOwners(catalogIndex), StringDecoder.GetString(1203282343))
                            Else
                                For accountIndex = 0 To RecordStore.MaxIndex
                                    If RecordStore.CatalogOwners(catalogIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                        If RecordStore.SecondaryOwnerCodes(entityIndex) = BatchProcessor.AccountCodes(accountIndex) Then
                                            Exit For
                                        End If
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203347585), payoutD, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203282343))
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203354941), payoutD, BatchProcessor.AccountCodes(accountIndex), StringDecoder.GetString(1203282264))
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' The log uses a prefix distinct from the primary method's, so entries show which
            ' routine failed, and the exception is swallowed.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203282195) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            catalogIndex = 0
            accountIndex = 0
            amount = 0
            rate = 0
            payoutA = 0
            payoutB = 0
            payoutC = 0
            payoutD = 0
        End Try
    End Sub

End Module
