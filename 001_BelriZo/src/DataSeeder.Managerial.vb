' Fills the shared arrays in BatchProcessor and RecordStore with seed data and derived values.
' GenerateRecords tops up the generated-record table from its first empty slot with random names,
' dates and ratings. BuildPairings walks each account that has a code and assigns eligible,
' unassigned players to it at random. FormatQuotes turns three counts per entry into four rates
' and writes them back into that entry's tag. The Load routines write fixed constants into lookup
' tables, and several routines first set the thread culture to one fixed culture so number-to-text
' conversion does not vary by machine.
Imports System.Globalization
Imports System.Threading

Partial Module DataSeeder

#Region "Managerial Functions"

    ''' <summary>
    ''' Finds the first empty name in slots 1 to 250 and fills every slot from there to 250 with a
    ''' random record. Slot 0 is never touched, and a full table makes the routine return at once.
    ''' There is no Catch, so an exception leaves the rows already written in place and reaches the
    ''' caller after the Finally block runs.
    ''' </summary>
    Sub GenerateRecords()
        ' The culture is set on the thread itself, so it stays in effect for any code that runs
        ' later on this thread, not just this routine.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim startIndex As Integer = 0

        Dim day As Integer
        Dim month As Integer
        Dim choice As Integer = 0
        Dim pick As Integer = 0
        day = 0
        month = 0

        Dim year As Integer = 0
        Try
            ' Only the first empty name is searched for, so any filled slots after that gap are
            ' overwritten by the fill loop below.
            For index = 1 To 250
                If BatchProcessor.GeneratedNames(index) = String.Empty Then
                    startIndex = index
                    Exit For
                End If
            Next
            ' startIndex stays 0 when all 250 names are filled, which is how a full table is
            ' detected.
            If startIndex = 0 Then Exit Sub

            For index = startIndex To 250
                choice = 0
                ' The choice selects which first-name list and which item code a record gets; the
                ' two branches differ only in those.
                choice = CInt(ScoreHelpers.RandomBetween(1, 2))
                If choice = 1 Then
                    ' Draws run from 0 to the count minus one, so the counts in RecordStore must
                    ' match how much of each list is filled.
                    pick = CInt(ScoreHelpers.RandomBetween(0, RecordStore.FirstNameCountA - 1))
                    BatchProcessor.GeneratedNames(index) = RecordStore.FirstNamesA(pick)
                    pick = CInt(ScoreHelpers.RandomBetween(0, RecordStore.SurnameCount - 1))
                    ' A full name is first name, a separator string, then surname; BuildPairings
                    ' builds player names the same way.
                    BatchProcessor.GeneratedNames(index) = BatchProcessor.GeneratedNames(index) & StringDecoder.GetString(1203339491) & RecordStore.Surnames(pick)
                    BatchProcessor.ItemCodes(index) = StringDecoder.GetString(1203307816)
                ElseIf choice = 2 Then
                    pick = CInt(ScoreHelpers.RandomBetween(0, RecordStore.FirstNameCountB - 1))
                    BatchProcessor.GeneratedNames(index) = RecordStore.FirstNamesB(pick)
                    pick = CInt(ScoreHelpers.RandomBetween(0, RecordStore.SurnameCount - 1))
                    BatchProcessor.GeneratedNames(index) = BatchProcessor.GeneratedNames(index) & StringDecoder.GetString(1203339491) & RecordStore.Surnames(pick)
                    BatchProcessor.ItemCodes(index) = StringDecoder.GetString(1203311156)
                End If

                ' Days stop at 28 so the resulting date exists in every month, February included.
                day = ScoreHelpers.RandomBetween(1, 28).ToString.PadLeft(2, "0"c)
                month = ScoreHelpers.RandomBetween(1, 12).ToString.PadLeft(2, "0"c)
                ' The year is drawn relative to LastResultCode, from 35 to 31 below it; with a
                ' value of 100 the year falls between 65 and 69.
                year = ScoreHelpers.RandomBetween(ScoreHelpers.LastResultCode - 35, ScoreHelpers.LastResultCode - 31)
                ' The date text is day, separator, month, separator, year, built by concatenation
                ' rather than by a culture date format.
                BatchProcessor.ItemDates(index) = CStr(day) & StringDecoder.GetString(1203311224) & CStr(month) & StringDecoder.GetString(1203311224) & CStr(year)

                ' RoleLabels must hold entries at indices 0 to 63 for this draw.
                BatchProcessor.ItemDescriptions(index) = RoleLabels(ScoreHelpers.RandomBetween(0, 63))

                ' All five ratings come from the same 20 to 100 range and are drawn independently
                ' of each other.
                BatchProcessor.BaseScores(index) = ScoreHelpers.RandomBetween(20, 100)
                BatchProcessor.ItemStock(index) = ScoreHelpers.RandomBetween(20, 100)
                BatchProcessor.ItemLevels(index) = ScoreHelpers.RandomBetween(20, 100)
                BatchProcessor.ItemFlags(index) = ScoreHelpers.RandomBetween(20, 100)
                BatchProcessor.ItemRanks(index) = ScoreHelpers.RandomBetween(20, 100)

                ' ComputeTotal is called after the five ratings of this row are stored, so any of
                ' them it reads are the new values.
                BatchProcessor.ItemValues(index) = ScoreHelpers.ComputeTotal(index)
                ' Claims, slots and charges start empty or zero on every new record, so values
                ' left in a reused slot do not carry over.
                BatchProcessor.Claims(index) = String.Empty
                BatchProcessor.ItemSlots(index) = 0
                BatchProcessor.ItemCharges(index) = 0
            Next
        Finally
            index = 0
            startIndex = 0

            choice = 0
            pick = 0
        End Try
    End Sub

    ''' <summary>
    ''' For each account with a code, gathers players that are active, carry a special code, are
    ''' unassigned, match the account's unit title by role and have an average no more than 15 below
    ''' the account's average, then assigns a random subset to that account. Assignment marks the
    ''' player, so a player goes to at most one account per run and later accounts draw from a
    ''' smaller pool. Any exception is logged and ends the whole run, leaving earlier assignments in
    ''' place.
    ''' </summary>
    Sub BuildPairings()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim accountIndex As Integer = 0
        Dim slot As Integer = 0
        Dim playerIndex As Integer = 0
        Dim sourceSlot As Integer = 0
        ' The working arrays have 2001 slots, 0 to 2000; a candidate found when all of them are
        ' filled is not stored or counted.
        Dim candidateNames() As String = New String(2000) {}
        Dim candidateIndexes() As Integer = New Integer(2000) {}
        Dim keptNames() As String = New String(2000) {}
        Dim keptIndexes() As Integer = New Integer(2000) {}
        Dim playerAverage As Integer = 0
        Dim accountAverage As Integer = 0
        Dim candidateCount As Integer = 0
        ' The cap is drawn once for the whole run, not per club, and each club's limit is the cap
        ' lowered to the candidate count whenever that club has fewer candidates.
        Dim pickLimit As Integer = CInt(ScoreHelpers.RandomBetween(10, 12))
        Dim clubLimit As Integer = 0
        Dim picked As Integer = 0
        Dim spare As Integer = CInt(ScoreHelpers.RandomBetween(3, 5))
        Dim matches As Boolean = False
        Try
            For accountIndex = 1 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(accountIndex) <> String.Empty Then
                    candidateCount = 0
                    playerAverage = 0
                    accountAverage = 0
                    picked = 0
                    slot = 0
                    ' Both working lists are cleared for each account so candidates gathered for
                    ' the previous account cannot leak in.
                    Do
                        keptNames(slot) = Nothing
                        keptIndexes(slot) = 0
                        slot += 1
                    Loop Until slot > 2000
                    slot = 0
                    Do
                        candidateNames(slot) = Nothing
                        candidateIndexes(slot) = 0
                        slot += 1
                    Loop Until slot > 2000

                    For playerIndex = 0 To RecordStore.PlayerLastIndex
                        ' The PlayerAssigned test is what keeps a player picked for an earlier
                        ' account out of this account's pool.
                        If RecordStore.PlayerFirstNames(playerIndex) <> String.Empty And Not RecordStore.PlayerInactive(playerIndex) And ScoreHelpers.IsSpecialCode(RecordStore.PlayerCodes(playerIndex)) And Not RecordStore.PlayerAssigned(playerIndex) Then
                            matches = False
                            matches = QueueTables.IsMatch(BatchProcessor.UnitTitles(accountIndex), RecordStore.PlayerRoles(playerIndex))
                            If matches Then
                                ' Ratings are summed in the order 1, 2, 4, 3 and divided by 4;
                                ' storing into an Integer rounds, so 70, 71, 72 and 74 give 71.75
                                ' and store 72.
                                playerAverage = (RecordStore.SkillRatings1(playerIndex) + RecordStore.SkillRatings2(playerIndex) + RecordStore.SkillRatings4(playerIndex) + RecordStore.SkillRatings3(playerIndex)) / 4
                                accountAverage = (BatchProcessor.IncomeRatings(accountIndex) + BatchProcessor.CreditRatings(accountIndex) + BatchProcessor.Agility(accountIndex) + BatchProcessor.ExpenseRatings(accountIndex)) / 4
                                ' With an account average of 80 a player needs at least 65: 65
                                ' qualifies, 64 does not. There is no upper bound, so much
                                ' stronger players are never excluded.
                                If playerAverage >= accountAverage - 15 Then
                                    slot = 0
                                    Do
                                        ' The list is kept compact from slot 0, so the first empty
                                        ' slot is its end and this loop acts as an append.
                                        If candidateNames(slot) = String.Empty Then
                                            candidateNames(slot) = RecordStore.PlayerFirstNames(playerIndex) & StringDecoder.GetString(1203339491) & RecordStore.PlayerSurnames(playerIndex)
                                            candidateIndexes(slot) = playerIndex
                                            candidateCount += 1
                                            Exit Do
                                        End If
                                        slot += 1
                                    Loop Until slot > 2000
                                End If
                            End If
                        End If
                    Next
                    ' Worked example: a cap of 11 with 7 candidates gives a limit of 7; with 30
                    ' candidates the limit stays 11.
                    clubLimit = pickLimit
                    If candidateCount <= clubLimit Then
                        clubLimit = candidateCount
                    End If

                    For playerIndex = 1 To clubLimit
                        ' The list can empty before the limit is reached, because each pick
                        ' removes every candidate sharing the picked full name. The count is then
                        ' forced to 1, so the draw lands on slot 0, which holds index 0 after
                        ' clearing.
                        If candidateCount = 0 Then
                            candidateCount = 1
                        End If
                        picked = candidateIndexes(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                        ' That draw yields player 0, which is skipped when player 0 is already
                        ' assigned and assigned here otherwise.
                        If picked = 0 And RecordStore.PlayerAssigned(0) = True Then Continue For
                        ' Setting PlayerAssigned here removes the player from the pool of every
                        ' later account in this run.
                        RecordStore.PlayerAssigned(picked) = True
                        RecordStore.PlayerOwners(picked) = BatchProcessor.AccountCodes(accountIndex)
                        ' Contract remaining starts equal to the drawn length of 2 to 5.
                        RecordStore.ContractLengths(picked) = ScoreHelpers.RandomBetween(2, 5)
                        RecordStore.ContractRemaining(picked) = RecordStore.ContractLengths(picked)
                        ' The fee is added to the balance before the turn processing below runs,
                        ' so those calls see the updated balance.
                        RecordStore.PlayerBalances(picked) = RecordStore.PlayerBalances(picked) + RecordStore.PlayerFees(picked)
                        ' These calls run after owner, contract and balance are set, so they act
                        ' on the player as already assigned.
                        TurnProcessor.ProcessEntityTurn(picked, True)
                        TurnProcessor.ProcessRecord(picked)

                        slot = 0
                        Do
                            keptNames(slot) = Nothing
                            keptIndexes(slot) = 0
                            slot += 1
                        Loop Until slot > 2000

                        ' The picked player is removed by comparing full names, not indexes, so
                        ' any other candidate with that exact name is dropped too.
                        For sourceSlot = 0 To 2000
                            If candidateNames(sourceSlot) <> String.Empty And candidateNames(sourceSlot) <> RecordStore.PlayerFirstNames(picked) & StringDecoder.GetString(1203339491) & RecordStore.PlayerSurnames(picked) Then
                                slot = 0
                                Do
                                    If keptNames(slot) = String.Empty Then
                                        keptNames(slot) = candidateNames(sourceSlot)
                                        keptIndexes(slot) = candidateIndexes(sourceSlot)
                                        Exit Do
                                    End If
                                    slot += 1
                                Loop Until slot > 2000
                            End If
                        Next

                        ' Candidates are cleared and refilled from the kept list so the survivors
                        ' sit compacted from slot 0 and candidateCount matches them, which the
                        ' draw relies on. Example: five candidates in slots 0 to 4, pick slot 2,
                        ' and four survivors return to slots 0 to 3 with a count of 4.
                        slot = 0
                        Do
                            candidateNames(slot) = Nothing
                            candidateIndexes(slot) = 0
                            slot += 1
                        Loop Until slot > 2000
                        candidateCount = 0

                        For sourceSlot = 0 To 2000
                            If keptNames(sourceSlot) <> String.Empty Then
                                slot = 0
                                Do
                                    If candidateNames(slot) = String.Empty Then
                                        candidateNames(slot) = keptNames(sourceSlot)
                                        candidateIndexes(slot) = keptIndexes(sourceSlot)
                                        candidateCount += 1
                                        Exit Do
                                    End If
                                    slot += 1
                                Loop Until slot > 2000
                            End If
                        Next
                    Next
                End If
            Next

        Catch ex As Exception
            ' The message and full exception text are logged; since the Catch is outside the
            ' account loop, remaining accounts are not processed.
            Call ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            accountIndex = 0
            slot = 0
            playerIndex = 0

            sourceSlot = 0
            candidateNames = Nothing
            candidateIndexes = Nothing
            keptNames = Nothing
            keptIndexes = Nothing

            candidateCount = 0
            playerAverage = 0
            accountAverage = 0
            pickLimit = 0
            picked = 0
            spare = 0
            matches = False

        End Try
    End Sub

    ''' <summary>
    ''' Ten rows at indices 0 to 9, each a group, percent, style and threshold sharing one index.
    ''' The four arrays are read as parallel rows, so changing an entry means changing it in all
    ''' four.
    ''' </summary>
    Sub LoadRateTable()
        RecordStore.RateGroups(0) = StringDecoder.GetString(1203298354)
        RecordStore.RatePercents(0) = 95
        RecordStore.RateStyles(0) = StringDecoder.GetString(1203324620)
        RecordStore.RateThresholds(0) = 70
        RecordStore.RateGroups(1) = StringDecoder.GetString(1203298759)
        RecordStore.RatePercents(1) = 90
        RecordStore.RateStyles(1) = StringDecoder.GetString(1203340776)
        RecordStore.RateThresholds(1) = 50
        RecordStore.RateGroups(2) = StringDecoder.GetString(1203298771)
        RecordStore.RatePercents(2) = 91
        RecordStore.RateStyles(2) = StringDecoder.GetString(1203340776)
        RecordStore.RateThresholds(2) = 55
        RecordStore.RateGroups(3) = StringDecoder.GetString(1203298792)
        RecordStore.RatePercents(3) = 91
        RecordStore.RateStyles(3) = StringDecoder.GetString(1203340776)
        RecordStore.RateThresholds(3) = 50
        RecordStore.RateGroups(4) = StringDecoder.GetString(1203298693)
        RecordStore.RatePercents(4) = 85
        RecordStore.RateStyles(4) = StringDecoder.GetString(1203340676)
        RecordStore.RateThresholds(4) = 60
        RecordStore.RateGroups(5) = StringDecoder.GetString(1203298716)
        RecordStore.RatePercents(5) = 82
        RecordStore.RateStyles(5) = StringDecoder.GetString(1203340685)
        RecordStore.RateThresholds(5) = 60
        RecordStore.RateGroups(6) = StringDecoder.GetString(1203298728)
        RecordStore.RatePercents(6) = 75
        RecordStore.RateStyles(6) = StringDecoder.GetString(1203340776)
        RecordStore.RateThresholds(6) = 70
        RecordStore.RateGroups(7) = StringDecoder.GetString(1203298744)
        RecordStore.RatePercents(7) = 90
        RecordStore.RateStyles(7) = StringDecoder.GetString(1203340676)
        RecordStore.RateThresholds(7) = 60
        RecordStore.RateGroups(8) = StringDecoder.GetString(1203298627)
        RecordStore.RatePercents(8) = 80
        RecordStore.RateStyles(8) = StringDecoder.GetString(1203340685)
        RecordStore.RateThresholds(8) = 50
        RecordStore.RateGroups(9) = StringDecoder.GetString(1203298655)
        RecordStore.RatePercents(9) = 90
        RecordStore.RateStyles(9) = StringDecoder.GetString(1203349238)
        RecordStore.RateThresholds(9) = 40
    End Sub

    ''' <summary>
    ''' Six weights at indices 0 to 5; unlike the other loaders this one reads no strings and sets
    ''' no culture.
    ''' </summary>
    Sub LoadLimits()
        BatchProcessor.ContributionWeights(0) = 2000
        BatchProcessor.ContributionWeights(1) = 500
        BatchProcessor.ContributionWeights(2) = 250
        BatchProcessor.ContributionWeights(3) = 250
        BatchProcessor.ContributionWeights(4) = 1500
        BatchProcessor.ContributionWeights(5) = 2500
    End Sub

    ''' <summary>
    ''' The culture is set before the 21 texts at indices 0 to 20 are loaded.
    ''' </summary>
    Sub LoadLabels()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        BatchProcessor.ChoiceTexts(0) = StringDecoder.GetString(1203298667)
        BatchProcessor.ChoiceTexts(1) = StringDecoder.GetString(1203298566)
        BatchProcessor.ChoiceTexts(2) = StringDecoder.GetString(1203298582)
        BatchProcessor.ChoiceTexts(3) = StringDecoder.GetString(1203298593)
        BatchProcessor.ChoiceTexts(4) = StringDecoder.GetString(1203298611)
        BatchProcessor.ChoiceTexts(5) = StringDecoder.GetString(1203299021)
        BatchProcessor.ChoiceTexts(6) = StringDecoder.GetString(1203299024)
        BatchProcessor.ChoiceTexts(7) = StringDecoder.GetString(1203299043)
        BatchProcessor.ChoiceTexts(8) = StringDecoder.GetString(1203299057)
        BatchProcessor.ChoiceTexts(9) = StringDecoder.GetString(1203298945)
        BatchProcessor.ChoiceTexts(10) = StringDecoder.GetString(1203298975)
        BatchProcessor.ChoiceTexts(11) = StringDecoder.GetString(1203298987)
        BatchProcessor.ChoiceTexts(12) = StringDecoder.GetString(1203298884)
        BatchProcessor.ChoiceTexts(13) = StringDecoder.GetString(1203298898)
        BatchProcessor.ChoiceTexts(14) = StringDecoder.GetString(1203298926)
        BatchProcessor.ChoiceTexts(15) = StringDecoder.GetString(1203298822)
        BatchProcessor.ChoiceTexts(16) = StringDecoder.GetString(1203298836)
        BatchProcessor.ChoiceTexts(17) = StringDecoder.GetString(1203298843)
        BatchProcessor.ChoiceTexts(18) = StringDecoder.GetString(1203298871)
        BatchProcessor.ChoiceTexts(19) = StringDecoder.GetString(1203299266)
        BatchProcessor.ChoiceTexts(20) = StringDecoder.GetString(1203299294)
    End Sub

    ''' <summary>
    ''' For each entry from 0 to 2000 with a name and a tag starting with a given four-character
    ''' prefix, turns three counts into points, maps points to a base rate, raises four rates by
    ''' comparing counts with the referenced player's ratings and writes them into the tag. Any
    ''' exception, including a tag shorter than four characters, is logged and stops the loop, so
    ''' later entries keep their old tags.
    ''' </summary>
    Sub FormatQuotes()
        ' The rates are Decimal values concatenated into the tag, so the culture fixes the decimal
        ' separator written there.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim rate1 As Decimal = Nothing
        Dim rate2 As Decimal
        Dim rate3 As Decimal = Nothing
        Dim rate4 As Decimal = Nothing

        Dim points As Integer = 0

        rate2 = 0
        Try
            For index = 0 To 2000
                If RecordStore.EntryNames(index) <> String.Empty Then
                    If RecordStore.EntryTags(index).Substring(0, 4) = StringDecoder.GetString(1203353356) Then
                        ' The rates and points are reset per entry so values from the previous
                        ' entry cannot carry over.
                        rate1 = Nothing
                        rate2 = Nothing
                        rate3 = Nothing
                        rate4 = Nothing
                        points = 0

                        ' Count A weighs most, up to 20 points against 10 each for B and C, so
                        ' points range from 0 to 40; a count outside 0 to 100 matches no band and
                        ' adds nothing.
                        If RecordStore.EntryCountsA(index) >= 0 And RecordStore.EntryCountsA(index) <= 10 Then
                            points += 0
                        ElseIf RecordStore.EntryCountsA(index) >= 11 And RecordStore.EntryCountsA(index) <= 20 Then
                            points += 1
                        ElseIf RecordStore.EntryCountsA(index) >= 21 And RecordStore.EntryCountsA(index) <= 30 Then
                            points += 3
                        ElseIf RecordStore.EntryCountsA(index) >= 31 And RecordStore.EntryCountsA(index) <= 50 Then
                            points += 5
                        ElseIf RecordStore.EntryCountsA(index) >= 51 And RecordStore.EntryCountsA(index) <= 60 Then
                            points += 8
                        ElseIf RecordStore.EntryCountsA(index) >= 61 And RecordStore.EntryCountsA(index) <= 80 Then
                            points += 12
                        ElseIf RecordStore.EntryCountsA(index) >= 81 And RecordStore.EntryCountsA(index) <= 90 Then
                            points += 15
                        ElseIf RecordStore.EntryCountsA(index) >= 91 And RecordStore.EntryCountsA(index) <= 95 Then
                            points += 18
                        ElseIf RecordStore.EntryCountsA(index) >= 96 And RecordStore.EntryCountsA(index) <= 100 Then
                            points += 20
                        End If

                        ' The B and C bands are identical to each other and differ from A from 21
                        ' upward, with the top break at 94/95 rather than A's 95/96.
                        If RecordStore.EntryCountsB(index) >= 0 And RecordStore.EntryCountsB(index) <= 10 Then
                            points += 0
                        ElseIf RecordStore.EntryCountsB(index) >= 11 And RecordStore.EntryCountsB(index) <= 20 Then
                            points += 1
                        ElseIf RecordStore.EntryCountsB(index) >= 21 And RecordStore.EntryCountsB(index) <= 30 Then
                            points += 2
                        ElseIf RecordStore.EntryCountsB(index) >= 31 And RecordStore.EntryCountsB(index) <= 50 Then
                            points += 3
                        ElseIf RecordStore.EntryCountsB(index) >= 51 And RecordStore.EntryCountsB(index) <= 60 Then
                            points += 5
                        ElseIf RecordStore.EntryCountsB(index) >= 61 And RecordStore.EntryCountsB(index) <= 80 Then
                            points += 6
                        ElseIf RecordStore.EntryCountsB(index) >= 81 And RecordStore.EntryCountsB(index) <= 94 Then
                            points += 8
                        ElseIf RecordStore.EntryCountsB(index) >= 95 And RecordStore.EntryCountsB(index) <= 100 Then
                            points += 10
                        End If

                        If RecordStore.EntryCountsC(index) >= 0 And RecordStore.EntryCountsC(index) <= 10 Then
                            points += 0
                        ElseIf RecordStore.EntryCountsC(index) >= 11 And RecordStore.EntryCountsC(index) <= 20 Then
                            points += 1
                        ElseIf RecordStore.EntryCountsC(index) >= 21 And RecordStore.EntryCountsC(index) <= 30 Then
                            points += 2
                        ElseIf RecordStore.EntryCountsC(index) >= 31 And RecordStore.EntryCountsC(index) <= 50 Then
                            points += 3
                        ElseIf RecordStore.EntryCountsC(index) >= 51 And RecordStore.EntryCountsC(index) <= 60 Then
                            points += 5
                        ElseIf RecordStore.EntryCountsC(index) >= 61 And RecordStore.EntryCountsC(index) <= 80 Then
                            points += 6
                        ElseIf RecordStore.EntryCountsC(index) >= 81 And RecordStore.EntryCountsC(index) <= 94 Then
                            points += 8
                        ElseIf RecordStore.EntryCountsC(index) >= 95 And RecordStore.EntryCountsC(index) <= 100 Then
                            points += 10
                        End If

                        ' Entries with a side other than 1 or 2 pass the prefix test but keep
                        ' their tag unchanged.
                        If RecordStore.EntrySides(index) = 1 Then
                            ' Worked example: A of 85 gives 15, B of 55 gives 5, C of 30 gives 2,
                            ' totalling 22, which falls in 19 to 24 and sets a base of 2. Bands 0
                            ' to 3 and 4 to 7 both give 0.5.
                            If points >= 0 And points <= 3 Then
                                rate1 = 0.5
                            ElseIf points >= 4 And points <= 7 Then
                                rate1 = 0.5
                            ElseIf points >= 8 And points <= 11 Then
                                rate1 = 1
                            ElseIf points >= 12 And points <= 18 Then
                                rate1 = 1.5
                            ElseIf points >= 19 And points <= 24 Then
                                rate1 = 2
                            ElseIf points >= 25 And points <= 31 Then
                                rate1 = 2.5
                            ElseIf points >= 32 And points <= 34 Then
                                rate1 = 3.5
                            ElseIf points >= 35 And points <= 40 Then
                                rate1 = 4
                            End If
                            ' All four rates start from the same base; only the adjustments below
                            ' make them differ.
                            rate2 = rate1
                            rate3 = rate1
                            rate4 = rate1

                            ' Each rate gains 0.5 when count A is at least the matching rating
                            ' minus 5 and another 0.5 for count B on the same test; a base of 2
                            ' with both tests passing becomes 3.
                            If rate1 < 5 Then
                                ' EntryRefs holds the player index whose ratings this entry is
                                ' compared against.
                                If RecordStore.EntryCountsA(index) >= RecordStore.SkillRatings1(RecordStore.EntryRefs(index)) - 5 Then
                                    rate1 = rate1 + 0.5
                                End If
                                If RecordStore.EntryCountsB(index) >= RecordStore.SkillRatings1(RecordStore.EntryRefs(index)) - 5 Then
                                    rate1 = rate1 + 0.5
                                End If
                                If rate1 > 5 Then rate1 = 5
                            End If

                            If rate2 < 5 Then
                                If RecordStore.EntryCountsA(index) >= RecordStore.SkillRatings2(RecordStore.EntryRefs(index)) - 5 Then
                                    rate2 = rate2 + 0.5
                                End If
                                If RecordStore.EntryCountsB(index) >= RecordStore.SkillRatings2(RecordStore.EntryRefs(index)) - 5 Then
                                    rate2 = rate2 + 0.5
                                End If
                                If rate2 > 5 Then rate2 = 5
                            End If

                            If rate3 < 5 Then
                                ' rate3 is compared with rating 4 and rate4 with rating 3, the
                                ' same order used for the player average in BuildPairings.
                                If RecordStore.EntryCountsA(index) >= RecordStore.SkillRatings4(RecordStore.EntryRefs(index)) - 5 Then
                                    rate3 = rate3 + 0.5
                                End If
                                If RecordStore.EntryCountsB(index) >= RecordStore.SkillRatings4(RecordStore.EntryRefs(index)) - 5 Then
                                    rate3 = rate3 + 0.5
                                End If
                                If rate3 > 5 Then rate3 = 5
                            End If

                            If rate4 < 5 Then
                                If RecordStore.EntryCountsA(index) >= RecordStore.SkillRatings3(RecordStore.EntryRefs(index)) - 5 Then
                                    rate4 = rate4 + 0.5
                                End If
                                If RecordStore.EntryCountsB(index) >= RecordStore.SkillRatings3(RecordStore.EntryRefs(index)) - 5 Then
                                    rate4 = rate4 + 0.5
                                End If
                                If rate4 > 5 Then rate4 = 5
                            End If
                            ' The tag is rebuilt as a prefix followed by the four rates with a
                            ' separator string before each later one; Decimal-to-text follows the
                            ' culture set at the top.
                            RecordStore.EntryTags(index) = StringDecoder.GetString(1203353367) & rate1 & StringDecoder.GetString(1203353387) & rate2 & StringDecoder.GetString(1203353794) & rate3 & StringDecoder.GetString(1203353808) & rate4
                        ElseIf RecordStore.EntrySides(index) = 2 Then
                            ' Side 2 repeats the same points bands and adjustments but compares
                            ' against the Alt ratings of the referenced player.
                            If points >= 0 And points <= 3 Then
                                rate1 = 0.5
                            ElseIf points >= 4 And points <= 7 Then
                                rate1 = 0.5
                            ElseIf points >= 8 And points <= 11 Then
                                rate1 = 1
                            ElseIf points >= 12 And points <= 18 Then
                                rate1 = 1.5
                            ElseIf points >= 19 And points <= 24 Then
                                rate1 = 2
                            ElseIf points >= 25 And points <= 31 Then
                                rate1 = 2.5
                            ElseIf points >= 32 And points <= 34 Then
                                rate1 = 3.5
                            ElseIf points >= 35 And points <= 40 Then
                                rate1 = 4
                            End If
                            rate2 = rate1
                            rate3 = rate1
                            rate4 = rate1

                            If rate1 < 5 Then
                                If RecordStore.EntryCountsA(index) >= RecordStore.AltRatings1(RecordStore.EntryRefs(index)) - 5 Then
                                    rate1 = rate1 + 0.5
                                End If
                                If RecordStore.EntryCountsB(index) >= RecordStore.AltRatings1(RecordStore.EntryRefs(index)) - 5 Then
                                    rate1 = rate1 + 0.5
                                End If
                                If rate1 > 5 Then rate1 = 5
                            End If

                            If rate2 < 5 Then
                                If RecordStore.EntryCountsA(index) >= RecordStore.AltRatings2(RecordStore.EntryRefs(index)) - 5 Then
                                    rate2 = rate2 + 0.5
                                End If
                                If RecordStore.EntryCountsB(index) >= RecordStore.AltRatings2(RecordStore.EntryRefs(index)) - 5 Then
                                    rate2 = rate2 + 0.5
                                End If
                                If rate2 > 5 Then rate2 = 5
                            End If

                            If rate3 < 5 Then
                                If RecordStore.EntryCountsA(index) >= RecordStore.AltRatings4(RecordStore.EntryRefs(index)) - 5 Then
                                    rate3 = rate3 + 0.5
                                End If
                                If RecordStore.EntryCountsB(index) >= RecordStore.AltRatings4(RecordStore.EntryRefs(index)) - 5 Then
                                    rate3 = rate3 + 0.5
                                End If
                                If rate3 > 5 Then rate3 = 5
                            End If

                            If rate4 < 5 Then
                                If RecordStore.EntryCountsA(index) >= RecordStore.AltRatings3(RecordStore.EntryRefs(index)) - 5 Then
                                    rate4 = rate4 + 0.5
                                End If
                                If RecordStore.EntryCountsB(index) >= RecordStore.AltRatings3(RecordStore.EntryRefs(index)) - 5 Then
                                    rate4 = rate4 + 0.5
                                End If
                                If rate4 > 5 Then rate4 = 5
                            End If
                            RecordStore.EntryTags(index) = StringDecoder.GetString(1203353367) & rate1 & StringDecoder.GetString(1203353387) & rate2 & StringDecoder.GetString(1203353794) & rate3 & StringDecoder.GetString(1203353808) & rate4
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' The message and full exception text are logged, and the Finally block then resets
            ' the locals.
            Call ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203299304) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            rate1 = Nothing
            rate2 = Nothing
            rate3 = Nothing
            rate4 = Nothing
            points = 0
        End Try
    End Sub

#End Region
End Module
