' Runs periodic bookkeeping over the account records held in this module's shared arrays and in
' RecordStore. ProcessTimedEntries counts down up to three series stored in each record's UnitTags
' text, posting a transaction on each pass until a series runs out. MergeEntries folds one record
' into another, moves ownership of alerts and criteria, and then starts the source record again
' under a new random name. The three Settle procedures share the counters BytesDone, BytesTotal
' and Checkpoint on TurnProcessor and report a level-scaled payout from them. TrackPeakValues
' keeps per-position best totals for profit and trade counts.
Imports System.Threading

Partial Module BatchProcessor

    ''' <summary>
    ''' Walks every record that has an account code, reads its three series from UnitTags, posts a
    ''' transaction for each series that still has attempts left, and writes the updated text back
    ''' into UnitTags.
    ''' </summary>
    Sub ProcessTimedEntries() 'update chain data
        ' The string fields below become Long, Integer and Double through implicit conversion, so
        ' fixing the thread culture keeps the parsing of numbers in UnitTags the same from machine
        ' to machine.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        'start variables
        Dim counter As Integer = 0
        Dim parts() As String
        ' Each array holds one value per series, with slots 0 to 2. The arrays are reused for
        ' every record instead of being declared inside the loop.
        Dim chainNames(2) As String
        Dim values1(2) As Long
        Dim values2(2) As Long
        Dim attempts(2) As Integer
        Dim wins(2) As Double
        Dim limits(2) As Long
        'end variables
        Try
            ' The Try surrounds the whole loop. A record whose text cannot be split or converted
            ' therefore ends the run for every record after it, and any records already handled
            ' keep their new UnitTags.
            For index = 0 To RecordStore.MaxIndex
                If AccountCodes(index) <> String.Empty Then
                    If UnitTags(index) = String.Empty Then
                        ' A record with no tag text gets the decoded default text. It is split in
                        ' the same way as a stored one.
                        UnitTags(index) = StringDecoder.GetString(1203310886) 'default chain when none is set
                    End If
                    ' Each series' values are read from every second field after the split. Series
                    ' 1 starts at field 0, series 2 at field 12 and series 3 at field 24, so the
                    ' text needs at least 35 fields or the indexing throws.
                    parts = UnitTags(index).Split("¬"c)
                    chainNames(0) = parts(0) 'name - sec1
                    If chainNames(0) <> String.Empty Then
                        ' Option Strict is off here, so each field is converted to the numeric
                        ' type of its array. A field that does not parse as a number throws and is
                        ' caught below.
                        values1(0) = parts(2) 'val1
                        values2(0) = parts(4) 'val2
                        attempts(0) = parts(6) 'att
                        wins(0) = parts(8) 'win
                        limits(0) = parts(10) 'limit
                        ' When the last attempt is used, the transaction is posted one final time
                        ' and the series is blanked. Example: attempts 3 posts and becomes 2, then
                        ' posts and becomes 1, then posts and is cleared. That makes three
                        ' postings over three runs.
                        If attempts(0) = 1 Then 'break series
                            PostTransaction(AccountCodes(index), StringDecoder.GetString(1203325186), limits(0), String.Empty, StringDecoder.GetString(1203327830)) 'reset this one
                            ' Nothing in a String or Long is written back as an empty text or as 0
                            ' when the tag is rebuilt, so the blanked series is read as empty on
                            ' the next run.
                            chainNames(0) = Nothing 'remove because reset
                            values1(0) = Nothing 'remove because reset
                            values2(0) = Nothing 'remove because reset
                            attempts(0) = 0
                            wins(0) = 0
                            limits(0) = 0
                        ElseIf attempts(0) > 1 Then
                            ' With more than one attempt left, the series posts its limit and
                            ' stays in place with one attempt fewer. An attempts value of 0 or
                            ' below posts nothing and leaves the series unchanged.
                            PostTransaction(AccountCodes(index), StringDecoder.GetString(1203325186), limits(0), String.Empty, StringDecoder.GetString(1203327830)) 'reset this one
                            attempts(0) -= 1
                        End If
                    End If
                    ' The second series follows the same rule as the first, 12 fields further on.
                    chainNames(1) = parts(12) 'name - sec2
                    If chainNames(1) <> String.Empty Then
                        values1(1) = parts(14) 'val1
                        values2(1) = parts(16) 'val2
                        attempts(1) = parts(18) 'att
                        wins(1) = parts(20) 'win
                        limits(1) = parts(22) 'limit
                        If attempts(1) = 1 Then 'break series
                            PostTransaction(AccountCodes(index), StringDecoder.GetString(1203325186), limits(1), String.Empty, StringDecoder.GetString(1203327830)) 'reset this one
                            chainNames(1) = Nothing 'remove because reset
                            values1(1) = Nothing 'remove because reset
                            values2(1) = Nothing 'remove because reset
                            attempts(1) = 0
                            wins(1) = 0
                            limits(1) = 0
                        ElseIf attempts(1) > 1 Then
                            PostTransaction(AccountCodes(index), StringDecoder.GetString(1203325186), limits(1), String.Empty, StringDecoder.GetString(1203327830)) 'reset this one
                            attempts(1) -= 1
                        End If
                    End If
                    ' The third series uses the same rule again, from field 24.
                    chainNames(2) = parts(24) 'name - sec3
                    If chainNames(2) <> String.Empty Then
                        values1(2) = parts(26) 'val1
                        values2(2) = parts(28) 'val2
                        attempts(2) = parts(30) 'att
                        wins(2) = parts(32) 'win
                        limits(2) = parts(34) 'limit
                        If attempts(2) = 1 Then 'break series
                            PostTransaction(AccountCodes(index), StringDecoder.GetString(1203325186), limits(2), String.Empty, StringDecoder.GetString(1203327830)) 'reset this one
                            chainNames(2) = Nothing 'remove because reset
                            values1(2) = Nothing 'remove because reset
                            values2(2) = Nothing 'remove because reset
                            attempts(2) = 0
                            wins(2) = 0
                            limits(2) = 0
                        ElseIf attempts(2) > 1 Then
                            PostTransaction(AccountCodes(index), StringDecoder.GetString(1203325186), limits(2), String.Empty, StringDecoder.GetString(1203327830)) 'reset this one
                            attempts(2) -= 1
                        End If
                    End If
                    ' Rebuilds the tag from all 18 values in series order, joined by the decoded
                    ' separator. Each series keeps its place even when it has been blanked, so the
                    ' field offsets used when reading stay valid.
                    UnitTags(index) = chainNames(0) & StringDecoder.GetString(1203327841) & values1(0) & StringDecoder.GetString(1203327841) & values2(0) & StringDecoder.GetString(1203327841) & attempts(0) & StringDecoder.GetString(1203327841) & wins(0) & StringDecoder.GetString(1203327841) & limits(0) & StringDecoder.GetString(1203327841) & chainNames(1) & StringDecoder.GetString(1203327841) & values1(1) & StringDecoder.GetString(1203327841) & values2(1) & StringDecoder.GetString(1203327841) & attempts(1) & StringDecoder.GetString(1203327841) & wins(1) & StringDecoder.GetString(1203327841) & limits(1) & StringDecoder.GetString(1203327841) & chainNames(2) & StringDecoder.GetString(1203327841) & values1(2) & StringDecoder.GetString(1203327841) & values2(2) & StringDecoder.GetString(1203327841) & attempts(2) & StringDecoder.GetString(1203327841) & wins(2) & StringDecoder.GetString(1203327841) & limits(2)
                End If
            Next index
        Catch ex As Exception
            ' A failure is only written to the error log. The caller is not told, and any records
            ' already rewritten stay as they are.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        Finally
            index = Nothing 'records
            parts = Nothing 'split variable
            counter = Nothing 'count total
        End Try
    End Sub

    ''' <summary>
    ''' Adds the stats of record sourceIndex into record targetIndex, renames the target to newName
    ''' and gives it the source's alerts and criteria. It then resets the source to starting values
    ''' under a random free name. copyRules decides whether the balance is carried over and whether
    ''' a reset notice is raised.
    ''' </summary>
    Sub MergeEntries(ByVal targetIndex As Integer, ByVal sourceIndex As Integer, ByVal newName As String, ByVal copyRules As Boolean)
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim slot As Integer = 0
        Dim startBalance As Long
        Dim nameIsFree As Boolean
        Dim randomName As String
        Dim message As String
        Dim rename As String
        'reset account
        startBalance = ScoreHelpers.RandomBetween(1, 7)
        nameIsFree = False
        randomName = String.Empty
        message = String.Empty
        rename = String.Empty
        Try
            ' Each step adds 10,000,000. For example, a draw of 3 gives 25,000,000 + 2 ×
            ' 10,000,000 = 45,000,000. A value outside 1 to 7 would be left as it is.
            Select Case startBalance
                Case 1 : startBalance = 25000000
                Case 2 : startBalance = 35000000
                Case 3 : startBalance = 45000000
                Case 4 : startBalance = 55000000
                Case 5 : startBalance = 65000000
                Case 6 : startBalance = 75000000
                Case 7 : startBalance = 85000000 'max 85,000,000
            End Select
            ' The target's old code has to be saved before it is overwritten. Otherwise the owner
            ' entries that still carry the old name could not be found in the ownership loops
            ' below.
            rename = AccountCodes(targetIndex) 'keep the old name
            'let name change too
            AccountCodes(targetIndex) = newName 'new name
            ' When the flag is set, the store's active name follows the rename.
            If DataFileImporter.BoolFlagOne = True Then
                RecordStore.ActiveName = newName
            End If
            'let rules change too if u select
            If copyRules = True Then
                ' Only with copyRules does the target take the source's balance. This value is
                ' replaced again at the end of the procedure when copyRules is True.
                BalanceTotals(targetIndex) = BalanceTotals(sourceIndex)
            End If
            ' Ratings are averaged rather than summed. CInt rounds halves to even, so (11 + 12) /
            ' 2 = 11.5 gives 12, while (10 + 11) / 2 = 10.5 gives 10.
            CreditRatings(targetIndex) = CInt((CreditRatings(targetIndex) + CreditRatings(sourceIndex)) / 2)
            IncomeRatings(targetIndex) = CInt((IncomeRatings(targetIndex) + IncomeRatings(sourceIndex)) / 2)
            ExpenseRatings(targetIndex) = CInt((ExpenseRatings(targetIndex) + ExpenseRatings(sourceIndex)) / 2)
            Agility(targetIndex) = CInt((Agility(targetIndex) + Agility(sourceIndex)) / 2)
            ' From here on the counters and category scores are added together, so the target ends
            ' up with both records' totals.
            UnitHealth(targetIndex) += UnitHealth(sourceIndex)
            UnitMaxHealth(targetIndex) += UnitMaxHealth(sourceIndex)
            UnitAttack(targetIndex) += UnitAttack(sourceIndex)
            UnitDefense(targetIndex) += UnitDefense(sourceIndex)
            UnitSpeed(targetIndex) += UnitSpeed(sourceIndex)
            UnitMagic(targetIndex) += UnitMagic(sourceIndex)
            UnitLuck(targetIndex) += UnitLuck(sourceIndex)
            UnitGold(targetIndex) += UnitGold(sourceIndex)
            UnitKills(targetIndex) += UnitKills(sourceIndex)
            UnitDeaths(targetIndex) += UnitDeaths(sourceIndex)
            UnitWins(targetIndex) += UnitWins(sourceIndex)
            UnitLosses(targetIndex) += UnitLosses(sourceIndex)
            UnitDraws(targetIndex) += UnitDraws(sourceIndex)
            UnitTurnsPlayed(targetIndex) += UnitTurnsPlayed(sourceIndex)
            UnitGamesPlayed(targetIndex) += UnitGamesPlayed(sourceIndex)
            UnitBestScore(targetIndex) += UnitBestScore(sourceIndex)
            CategoryScoresA(targetIndex, 0) += CategoryScoresA(sourceIndex, 0)
            CategoryScoresA(targetIndex, 1) += CategoryScoresA(sourceIndex, 1)
            CategoryScoresA(targetIndex, 2) += CategoryScoresA(sourceIndex, 2)
            CategoryScoresA(targetIndex, 3) += CategoryScoresA(sourceIndex, 3)
            CategoryScoresB(targetIndex, 0) += CategoryScoresB(sourceIndex, 0)
            CategoryScoresB(targetIndex, 1) += CategoryScoresB(sourceIndex, 1)
            CategoryScoresB(targetIndex, 2) += CategoryScoresB(sourceIndex, 2)
            CategoryScoresB(targetIndex, 3) += CategoryScoresB(sourceIndex, 3)
            CategoryScoresC(targetIndex, 0) += CategoryScoresC(sourceIndex, 0)
            CategoryScoresC(targetIndex, 1) += CategoryScoresC(sourceIndex, 1)
            CategoryScoresC(targetIndex, 2) += CategoryScoresC(sourceIndex, 2)
            CategoryScoresC(targetIndex, 3) += CategoryScoresC(sourceIndex, 3)
            CategoryScoresD(targetIndex, 0) += CategoryScoresD(sourceIndex, 0)
            CategoryScoresD(targetIndex, 1) += CategoryScoresD(sourceIndex, 1)
            CategoryScoresD(targetIndex, 2) += CategoryScoresD(sourceIndex, 2)
            CategoryScoresD(targetIndex, 3) += CategoryScoresD(sourceIndex, 3)
            CategoryScoresE(targetIndex, 0) += CategoryScoresE(sourceIndex, 0)
            CategoryScoresE(targetIndex, 1) += CategoryScoresE(sourceIndex, 1)
            CategoryScoresE(targetIndex, 2) += CategoryScoresE(sourceIndex, 2)
            CategoryScoresE(targetIndex, 3) += CategoryScoresE(sourceIndex, 3)
            Incomes(targetIndex) += Incomes(sourceIndex)
            Bonuses(targetIndex) += Bonuses(sourceIndex)
            DemandTotals(targetIndex) += DemandTotals(sourceIndex)
            Interests(targetIndex) += Interests(sourceIndex)
            Expenses(targetIndex) += Expenses(sourceIndex)
            For index = 0 To 500
                LogLines(sourceIndex, index) = String.Empty
            Next index
            'let others change too
            For index = 0 To RecordStore.AlertMaxIndex 'alerts
                If RecordStore.AlertIds(index) <> String.Empty And RecordStore.AlertOwners(index) = AccountCodes(sourceIndex) Then
                    RecordStore.AlertOwners(index) = AccountCodes(targetIndex)
                End If
            Next index
            For index = 0 To RecordStore.CriteriaMaxIndex 'criteria
                If RecordStore.CriteriaIds(index) <> String.Empty And RecordStore.CriteriaOwners(index) = AccountCodes(sourceIndex) Then
                    RecordStore.CriteriaOwners(index) = AccountCodes(targetIndex)
                End If
            Next index
            ' If the target's name changed, entries still owned by its old name are moved to the
            ' new one as well, so none are left pointing at a name that no longer exists.
            If rename <> AccountCodes(targetIndex) Then
                For index = 0 To RecordStore.AlertMaxIndex 'alerts
                    If RecordStore.AlertIds(index) <> String.Empty And RecordStore.AlertOwners(index) = rename Then
                        RecordStore.AlertOwners(index) = AccountCodes(targetIndex)
                    End If
                Next index
                For index = 0 To RecordStore.CriteriaMaxIndex 'criteria
                    If RecordStore.CriteriaIds(index) <> String.Empty And RecordStore.CriteriaOwners(index) = rename Then
                        RecordStore.CriteriaOwners(index) = AccountCodes(targetIndex)
                    End If
                Next index
            End If
            ' Keeps drawing from the first 21 entries of ChoiceTexts until it finds a name that no
            ' record uses. An empty draw is skipped, and the loop only ends once a free name is
            ' found.
            Do While nameIsFree = False 'select random name
                randomName = ChoiceTexts(CInt(ScoreHelpers.RandomBetween(1, 21)) - 1)
                If randomName <> String.Empty Then
                    For slot = 0 To RecordStore.MaxIndex 'chains
                        If AccountCodes(slot) = randomName Then
                            nameIsFree = False
                            Exit For
                        ElseIf slot = 19 Then
                            nameIsFree = True
                        End If
                    Next slot
                End If
            Loop
            'set reset status
            If copyRules = False Then
                'read stats
                message = StringDecoder.GetString(1203327850) + AccountCodes(sourceIndex) + StringDecoder.GetString(1203327756)
            End If
            'set new name
            AccountCodes(sourceIndex) = randomName
            ' The first part of the message was built before the rename and so carries the
            ' source's old code. This part adds the new code and the formatted opening balance.
            If copyRules = False Then
                message += StringDecoder.GetString(1203328225) + AccountCodes(sourceIndex) + StringDecoder.GetString(1203328129) + ScoreHelpers.FormatNumber(startBalance) + StringDecoder.GetString(1203328085)
            End If
            ' Starting from here the source record is set back to the values of a new account.
            ' Type, tertiary name and title are assigned to themselves, so they keep their current
            ' values.
            PrimaryNames(sourceIndex) = String.Empty
            AccountTypes(sourceIndex) = AccountTypes(sourceIndex)
            TertiaryNames(sourceIndex) = TertiaryNames(sourceIndex)
            UnitDates(sourceIndex) = RecordStore.Now2
            CurrentNames(sourceIndex) = String.Empty
            AlternateNames(sourceIndex) = String.Empty
            ' New ratings are drawn between 10 and 25 instead of being copied from anywhere.
            CreditRatings(sourceIndex) = CInt(ScoreHelpers.RandomBetween(10, 25))
            IncomeRatings(sourceIndex) = CInt(ScoreHelpers.RandomBetween(10, 25))
            ExpenseRatings(sourceIndex) = CInt(ScoreHelpers.RandomBetween(10, 25))
            Agility(sourceIndex) = CInt(ScoreHelpers.RandomBetween(10, 25))
            UnitSlot3(sourceIndex) = 100
            UnitSlot4(sourceIndex) = 0
            UnitSlot5(sourceIndex) = 10
            'set start values
            For slot = 0 To 9
                UnitTextGrid(sourceIndex, slot) = String.Empty
                UnitValueGrid(sourceIndex, slot) = 0
            Next slot
            For slot = 0 To 500
                LogLines(sourceIndex, slot) = String.Empty
            Next slot
            For slot = 0 To 11
                UnitSkillLevels(sourceIndex, slot) = 0
                UnitSkillExperience(sourceIndex, slot) = 0
                UnitSkillRanks(sourceIndex, slot) = 0
                UnitSkillFlags(sourceIndex, slot) = 0
            Next slot
            UnitTitles(sourceIndex) = UnitTitles(sourceIndex)
            UnitCosts(sourceIndex) = 0
            UnitHealth(sourceIndex) = 0
            UnitMaxHealth(sourceIndex) = 0
            UnitAttack(sourceIndex) = 0
            UnitDefense(sourceIndex) = 0
            UnitSpeed(sourceIndex) = 0
            UnitMagic(sourceIndex) = 0
            UnitLuck(sourceIndex) = 0
            UnitGold(sourceIndex) = 0
            UnitKills(sourceIndex) = 0
            UnitDeaths(sourceIndex) = 0
            UnitWins(sourceIndex) = 0
            UnitLosses(sourceIndex) = 0
            UnitDraws(sourceIndex) = 0
            UnitTurnsPlayed(sourceIndex) = 0
            UnitGamesPlayed(sourceIndex) = 0
            UnitBestScore(sourceIndex) = 0
            ' The opening balance chosen at the start becomes the source's only balance, and the
            ' history and ledger columns 0 to 2 below are cleared.
            BalanceTotals(sourceIndex) = startBalance
            For slot = 0 To 2
                History01(sourceIndex, slot) = 0
                DebitTotals(sourceIndex, slot) = 0
                CreditTotals(sourceIndex, slot) = 0
                History04(sourceIndex, slot) = 0
                DeferredDebits(sourceIndex, slot) = 0
                DeferredCredits(sourceIndex, slot) = 0
                AdjustedDebits(sourceIndex, slot) = 0
                AdjustedCredits(sourceIndex, slot) = 0
                History09(sourceIndex, slot) = 0
                History10(sourceIndex, slot) = 0
                History11(sourceIndex, slot) = 0
                ClearingDebits(sourceIndex, slot) = 0
                History12(sourceIndex, slot) = 0
                ClearingCredits(sourceIndex, slot) = 0
                History17(sourceIndex, slot) = 0
                History18(sourceIndex, slot) = 0
                AccruedDebits(sourceIndex, slot) = 0
                AccruedCreditsFirst(sourceIndex, slot) = 0
                AccruedCreditsSecond(sourceIndex, slot) = 0
                History22(sourceIndex, slot) = 0
                History23(sourceIndex, slot) = 0
                ChargebackDebits(sourceIndex, slot) = 0
                DepreciationLedger(sourceIndex, slot) = 0
                History26(sourceIndex, slot) = 0
                History27(sourceIndex, slot) = 0
                ExpenseDebits(sourceIndex, slot) = 0
                GrandTotals(sourceIndex, slot) = 0
                CostLedger(sourceIndex, slot) = 0
            Next slot
            UnitTags(sourceIndex) = String.Empty
            UnitMeta1(sourceIndex) = 0
            ' Each facility level is drawn from 1 to 3.
            StaffLevels(sourceIndex) = CInt(ScoreHelpers.RandomBetween(1, 3))
            MachineLevels(sourceIndex) = CInt(ScoreHelpers.RandomBetween(1, 3))
            StorageLevels(sourceIndex) = CInt(ScoreHelpers.RandomBetween(1, 3))
            MarketingLevels(sourceIndex) = CInt(ScoreHelpers.RandomBetween(1, 3))
            ResearchLevels(sourceIndex) = CInt(ScoreHelpers.RandomBetween(1, 3))
            ExpansionLevels(sourceIndex) = CInt(ScoreHelpers.RandomBetween(1, 3))
            BaseValues(sourceIndex) = 0
            For slot = 0 To 3
                CategoryScoresA(sourceIndex, slot) = 0
                CategoryScoresB(sourceIndex, slot) = 0
                CategoryScoresC(sourceIndex, slot) = 0
                CategoryScoresD(sourceIndex, slot) = 0
                CategoryScoresE(sourceIndex, slot) = 0
            Next slot
            UnitNotes1(sourceIndex) = String.Empty
            UnitNotes2(sourceIndex) = String.Empty
            UnitNotes3(sourceIndex) = String.Empty
            UnitNotes4(sourceIndex) = String.Empty
            UnitNotes5(sourceIndex) = String.Empty
            UnitNotes6(sourceIndex) = String.Empty
            Incomes(sourceIndex) = 0
            Bonuses(sourceIndex) = 0
            DemandTotals(sourceIndex) = 0
            Interests(sourceIndex) = 0
            Expenses(sourceIndex) = 0
            ' The reset record is left inactive.
            UnitIsActive(sourceIndex) = False
            UnitSlot1(sourceIndex) = 0
            'set reset status
            If copyRules = False Then
                ' The reset notice is raised only when the balance was not copied. It names the
                ' source under its new code.
                SessionTables.AddNotice(1, 1, StringDecoder.GetString(1203328042), message, StringDecoder.GetString(1203328450), AccountCodes(sourceIndex), StringDecoder.GetString(1203328467), False, String.Empty, String.Empty)
            End If
            If copyRules = True Then
                ' When copyRules is True, the target's balance is set to TickCount, which replaces
                ' the balance copied from the source earlier.
                BalanceTotals(targetIndex) = TickCount
            End If
            ' The summary is refreshed only after every array has been changed, so it reflects the
            ' finished merge.
            RefreshSummary()
        Catch ex As Exception
            ' An exception is only logged, and whatever assignments had already run stay in place.
            ' A failure partway through can therefore leave the merge half done.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203328502) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        Finally
            index = Nothing
            slot = Nothing
            startBalance = Nothing
            nameIsFree = Nothing
            randomName = Nothing
            message = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reports a payout from TurnProcessor.BytesDone scaled by the level of record 0, then adds
    ''' BytesDone into both BytesTotal and Checkpoint so the second and third pools can settle them
    ''' later.
    ''' </summary>
    Sub SettleFirstPool()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The level of record 0 sets the deduction rate used for all the tiers below.
        Dim level As Integer = GetStatLevel(0, StringDecoder.GetString(1203324566))
        Dim payout As Long = 0
        Dim deduction As Long = 0
        Try
            ' Higher levels keep more of the amount. For example, BytesDone 1,000 at level 35
            ' gives a deduction of 1,000 × 35 / 100 = 350 and a payout of 650.
            If TurnProcessor.BytesDone > 0 Then 'amount
                If level = 0 Then
                    payout = 0
                ElseIf level >= 0 And level <= 10 Then
                    ' The / operator gives a Double, which is converted back to Long when it is
                    ' assigned, so a fractional deduction is rounded.
                    deduction = (TurnProcessor.BytesDone * 60) / 100
                    payout = TurnProcessor.BytesDone - deduction
                ElseIf level >= 11 And level <= 20 Then
                    deduction = (TurnProcessor.BytesDone * 50) / 100
                    payout = TurnProcessor.BytesDone - deduction
                ElseIf level >= 21 And level <= 30 Then
                    deduction = (TurnProcessor.BytesDone * 40) / 100
                    payout = TurnProcessor.BytesDone - deduction
                ElseIf level >= 31 And level <= 40 Then
                    deduction = (TurnProcessor.BytesDone * 35) / 100
                    payout = TurnProcessor.BytesDone - deduction
                ElseIf level >= 41 And level <= 50 Then
                    deduction = (TurnProcessor.BytesDone * 30) / 100
                    payout = TurnProcessor.BytesDone - deduction
                ElseIf level >= 51 And level <= 60 Then
                    deduction = (TurnProcessor.BytesDone * 25) / 100
                    payout = TurnProcessor.BytesDone - deduction
                ElseIf level >= 61 And level <= 70 Then
                    deduction = (TurnProcessor.BytesDone * 20) / 100
                    payout = TurnProcessor.BytesDone - deduction
                ElseIf level >= 71 And level <= 80 Then
                    deduction = (TurnProcessor.BytesDone * 10) / 100
                    payout = TurnProcessor.BytesDone - deduction
                ElseIf level >= 81 And level <= 90 Then
                    deduction = (TurnProcessor.BytesDone * 5) / 100
                    payout = TurnProcessor.BytesDone - deduction
                ElseIf level >= 91 Then
                    payout = TurnProcessor.BytesDone
                End If
                ' The payout only goes into the notice text, and no notice is raised when it is 0.
                If payout > 0 Then SessionTables.AddNotice(1, 1, StringDecoder.GetString(1203328412), StringDecoder.GetString(1203328442) + ScoreHelpers.FormatNumber(payout) + StringDecoder.GetString(1203328628), StringDecoder.GetString(1203355789), AccountCodes(0), StringDecoder.GetString(1203329274), False, String.Empty, String.Empty)
            End If
            ' These additions sit outside the If, so they run even when BytesDone is 0 or below.
            ' BytesDone itself is not reset here.
            TurnProcessor.BytesTotal += TurnProcessor.BytesDone
            TurnProcessor.Checkpoint += TurnProcessor.BytesDone
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same tier table as the first pool, applied to the accumulated BytesTotal. A
    ''' positive total is then cleared, while Checkpoint is left alone.
    ''' </summary>
    Sub SettleSecondPool()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim level As Integer = GetStatLevel(0, StringDecoder.GetString(1203324566))
        Dim payout As Long = 0
        Dim deduction As Long = 0
        Try
            ' A zero or negative total skips both the report and the reset.
            If TurnProcessor.BytesTotal > 0 Then 'amount
                If level = 0 Then
                    payout = 0
                ElseIf level >= 0 And level <= 10 Then
                    deduction = (TurnProcessor.BytesTotal * 60) / 100
                    payout = TurnProcessor.BytesTotal - deduction
                ElseIf level >= 11 And level <= 20 Then
                    deduction = (TurnProcessor.BytesTotal * 50) / 100
                    payout = TurnProcessor.BytesTotal - deduction
                ElseIf level >= 21 And level <= 30 Then
                    deduction = (TurnProcessor.BytesTotal * 40) / 100
                    payout = TurnProcessor.BytesTotal - deduction
                ElseIf level >= 31 And level <= 40 Then
                    deduction = (TurnProcessor.BytesTotal * 35) / 100
                    payout = TurnProcessor.BytesTotal - deduction
                ElseIf level >= 41 And level <= 50 Then
                    deduction = (TurnProcessor.BytesTotal * 30) / 100
                    payout = TurnProcessor.BytesTotal - deduction
                ElseIf level >= 51 And level <= 60 Then
                    deduction = (TurnProcessor.BytesTotal * 25) / 100
                    payout = TurnProcessor.BytesTotal - deduction
                ElseIf level >= 61 And level <= 70 Then
                    deduction = (TurnProcessor.BytesTotal * 20) / 100
                    payout = TurnProcessor.BytesTotal - deduction
                ElseIf level >= 71 And level <= 80 Then
                    deduction = (TurnProcessor.BytesTotal * 10) / 100
                    payout = TurnProcessor.BytesTotal - deduction
                ElseIf level >= 81 And level <= 90 Then
                    deduction = (TurnProcessor.BytesTotal * 5) / 100
                    payout = TurnProcessor.BytesTotal - deduction
                ElseIf level >= 91 Then
                    payout = TurnProcessor.BytesTotal
                End If
                If payout > 0 Then SessionTables.AddNotice(1, 1, StringDecoder.GetString(1203329163), StringDecoder.GetString(1203329202) + ScoreHelpers.FormatNumber(payout) + StringDecoder.GetString(1203328628), StringDecoder.GetString(1203355789), AccountCodes(0), StringDecoder.GetString(1203329274), False, String.Empty, String.Empty)
                ' Only BytesTotal is cleared. BytesDone and Checkpoint keep what the first pool
                ' added to them.
                TurnProcessor.BytesTotal = 0
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same tier table, applied to Checkpoint. When Checkpoint is positive it is reported
    ''' and then all three shared counters are cleared.
    ''' </summary>
    Sub SettleThirdPool()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim level As Integer = GetStatLevel(0, StringDecoder.GetString(1203324566))
        Dim payout As Long = 0
        Dim deduction As Long = 0
        Try
            If TurnProcessor.Checkpoint > 0 Then 'amount
                If level = 0 Then
                    payout = 0
                ElseIf level >= 0 And level <= 10 Then
                    deduction = (TurnProcessor.Checkpoint * 60) / 100
                    payout = TurnProcessor.Checkpoint - deduction
                ElseIf level >= 11 And level <= 20 Then
                    deduction = (TurnProcessor.Checkpoint * 50) / 100
                    payout = TurnProcessor.Checkpoint - deduction
                ElseIf level >= 21 And level <= 30 Then
                    deduction = (TurnProcessor.Checkpoint * 40) / 100
                    payout = TurnProcessor.Checkpoint - deduction
                ElseIf level >= 31 And level <= 40 Then
                    deduction = (TurnProcessor.Checkpoint * 35) / 100
                    payout = TurnProcessor.Checkpoint - deduction
                ElseIf level >= 41 And level <= 50 Then
                    deduction = (TurnProcessor.Checkpoint * 30) / 100
                    payout = TurnProcessor.Checkpoint - deduction
                ElseIf level >= 51 And level <= 60 Then
                    deduction = (TurnProcessor.Checkpoint * 25) / 100
                    payout = TurnProcessor.Checkpoint - deduction
                ElseIf level >= 61 And level <= 70 Then
                    deduction = (TurnProcessor.Checkpoint * 20) / 100
                    payout = TurnProcessor.Checkpoint - deduction
                ElseIf level >= 71 And level <= 80 Then
                    deduction = (TurnProcessor.Checkpoint * 10) / 100
                    payout = TurnProcessor.Checkpoint - deduction
                ElseIf level >= 81 And level <= 90 Then
                    deduction = (TurnProcessor.Checkpoint * 5) / 100
                    payout = TurnProcessor.Checkpoint - deduction
                ElseIf level >= 91 Then
                    payout = TurnProcessor.Checkpoint
                End If
                If payout > 0 Then SessionTables.AddNotice(1, 1, StringDecoder.GetString(1203329386), StringDecoder.GetString(1203329296) + ScoreHelpers.FormatNumber(payout) + StringDecoder.GetString(1203328628), StringDecoder.GetString(1203355789), AccountCodes(0), StringDecoder.GetString(1203329274), False, String.Empty, String.Empty)
                ' Clearing all three counters here starts every pool again from 0, whatever the
                ' second pool did earlier.
                TurnProcessor.BytesDone = 0
                TurnProcessor.BytesTotal = 0
                TurnProcessor.Checkpoint = 0
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Compares one record's summed profit (mode 1) or trade count (mode 2) against the stored best
    ''' at the given position. kind picks which of the two best slots for that mode is compared and
    ''' updated. Any other mode or kind changes nothing.
    ''' </summary>
    Sub TrackPeakValues(ByVal mode As Integer, ByVal unitIndex As Integer, ByVal position As Integer, ByVal kind As Integer)
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim bestCodeTime, bestLabelTime As Long
        Dim displayMode As Integer = 0
        Dim bestStamp As Long = 0
        bestCodeTime = 0
        Dim bestAlternateTime As Long = 0
        bestLabelTime = 0
        Dim total As Long = 0
        Try
            ' Position 999 is a marker that skips the procedure entirely. Any other position must
            ' be a valid index into the best-value arrays.
            If position <> 999 Then
                ' The stored bests are read before any update. Each mode and kind pair then
                ' compares against exactly one of them.
                bestStamp = UnitStamp6(position) 'get current saved value
                bestCodeTime = UnitCodeTime(position) 'get current saved value
                bestAlternateTime = UnitCodeAlternateTime(position) 'get current saved value
                bestLabelTime = UnitLabelTime(position) 'get current saved value
                If mode = 1 Then 'profit
                    'get total profit
                    total = RecordStore.ProfitPart2(unitIndex) + RecordStore.ProfitPart1(unitIndex) + RecordStore.ProfitPart3(unitIndex) + RecordStore.ProfitPart4(unitIndex) + RecordStore.ProfitPart6(unitIndex) + RecordStore.ProfitPart5(unitIndex) + RecordStore.ProfitPart7(unitIndex) + RecordStore.ProfitPart8(unitIndex)
                    ' The total is the sum of the eight profit parts. kind 1 compares it with
                    ' UnitStamp6 and, if higher, stores the owner text in UnitCode.
                    If kind = 1 Then 'top profit
                        ' The comparison is strictly greater, so a tie keeps the earlier holder.
                        ' For example, a stored 500 with a total of 500 is not replaced, while 501
                        ' is.
                        If total > bestStamp Then
                            UnitStamp6(position) = total 'new value
                            UnitCode(position) = RecordStore.ProfitOwnerNames(unitIndex) + StringDecoder.GetString(1203353763) + RecordStore.ProfitOwnerDetails(unitIndex)
                        End If
                    ElseIf kind = 2 Then
                        If total > bestAlternateTime Then
                            UnitCodeAlternateTime(position) = total 'new saved value
                            UnitLabel(position) = RecordStore.ProfitOwnerNames(unitIndex) + StringDecoder.GetString(1203353763) + RecordStore.ProfitOwnerDetails(unitIndex)
                        End If
                    End If
                ElseIf mode = 2 Then 'trades
                    'get total trades
                    total = RecordStore.TradeCount2(unitIndex) + RecordStore.TradeCount1(unitIndex) + RecordStore.TradeCount3(unitIndex) + RecordStore.TradeCount4(unitIndex) + RecordStore.TradeCount6(unitIndex) + RecordStore.TradeCount5(unitIndex) + RecordStore.TradeCount7(unitIndex) + RecordStore.TradeCount8(unitIndex)
                    ' The total is the sum of the eight trade counts. kind 1 is tracked in
                    ' UnitCodeTime and UnitCodeAlternate, and kind 2 in UnitLabelTime and
                    ' UnitSummary.
                    If kind = 1 Then 'most traded
                        If total > bestCodeTime Then
                            UnitCodeTime(position) = total 'new value
                            UnitCodeAlternate(position) = RecordStore.TradeOwnerNames(unitIndex) + StringDecoder.GetString(1203353763) + RecordStore.TradeOwnerDetails(unitIndex)
                        End If
                    ElseIf kind = 2 Then
                        If total > bestLabelTime Then
                            UnitLabelTime(position) = total 'new saved value
                            UnitSummary(position) = RecordStore.TradeOwnerNames(unitIndex) + StringDecoder.GetString(1203353763) + RecordStore.TradeOwnerDetails(unitIndex)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors such as a bad index are only logged. Nothing is returned, and a best that was
            ' already written is kept.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        Finally
            displayMode = Nothing
            bestStamp = Nothing
            bestCodeTime = Nothing
            bestAlternateTime = Nothing
            bestLabelTime = Nothing
        End Try
    End Sub
End Module
