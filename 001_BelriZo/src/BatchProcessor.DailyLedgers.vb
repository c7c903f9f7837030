' Runs the periodic batch steps over the shared per-account state of the BatchProcessor module:
' rolling daily ledgers over and paying a profit share, counting the slots an account owns,
' weighting category scores into totals, generating random name profiles, posting recurring
' charges, and resetting accounts that are too far in debt. Nothing is passed between the methods;
' they all read and write module-level arrays indexed by account position (AccountCodes, the
' two-dimensional ledger arrays, the rating arrays) and the shared RecordStore tables, so an index
' must mean the same account in every array. Money moves only through PostTransaction and
' ResetPlayer. Each method switches the current thread to a fixed culture first, and each catches
' any exception, logs it with ScoreHelpers.WriteErrorLog and returns.
Imports System.ComponentModel
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports MySql.Data.MySqlClient

Partial Module BatchProcessor


    'FUNCTION THAT ROLLS THE DAILY LEDGERS OVER AND PAYS THE PROFIT SHARE OF EACH ACCOUNT.
    Public Sub ProcessDailyLedgers()
        'The following lines force a fixed culture in order to show the proper decimal separator
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The culture is set on the current thread and not restored, so every later formatting and
        ' parsing on that thread uses it as well.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'EXCEPTION CONTROL
        Dim amount As Long = 0
        ' On an exception the loop stops where it failed: accounts before it are already rolled
        ' over or paid, and later accounts are left untouched until the next run.
        Try
            ' Each ledger array is indexed as (account, slot). Slot 0 holds the current day, slot
            ' 1 the previous day, and slot 2 a period total that the pay-out branch below reads
            ' and then clears.
            For i = 0 To RecordStore.MaxIndex
                ' Both sides use the same format pattern, one applied to Now2 and one to the day
                ' before it. The roll-over runs only when the two strings differ; when they match,
                ' all slots keep their values.
                If RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) <> RecordStore.Now2.AddDays(-1).ToString(StringDecoder.GetString(1203316277)) Then
                    ' The order of each pair matters: slot 0 is copied into slot 1 before slot 0
                    ' is zeroed. Swapping the two lines would leave the previous day at zero.
                    History01(i, 1) = History01(i, 0)
                    History01(i, 0) = 0
                    DebitTotals(i, 1) = DebitTotals(i, 0)
                    DebitTotals(i, 0) = 0
                    CreditTotals(i, 1) = CreditTotals(i, 0)
                    CreditTotals(i, 0) = 0
                    History04(i, 1) = History04(i, 0)
                    History04(i, 0) = 0
                    DeferredDebits(i, 1) = DeferredDebits(i, 0)
                    DeferredDebits(i, 0) = 0
                    DeferredCredits(i, 1) = DeferredCredits(i, 0)
                    DeferredCredits(i, 0) = 0
                    AdjustedDebits(i, 1) = AdjustedDebits(i, 0)
                    AdjustedDebits(i, 0) = 0
                    AdjustedCredits(i, 1) = AdjustedCredits(i, 0)
                    AdjustedCredits(i, 0) = 0
                    History09(i, 1) = History09(i, 0)
                    History09(i, 0) = 0
                    History10(i, 1) = History10(i, 0)
                    History10(i, 0) = 0
                    History11(i, 1) = History11(i, 0)
                    History11(i, 0) = 0
                    History12(i, 1) = History12(i, 0)
                    History12(i, 0) = 0
                    ClearingDebits(i, 1) = ClearingDebits(i, 0)
                    ClearingDebits(i, 0) = 0
                    History13(i, 1) = History13(i, 0)
                    History13(i, 0) = 0
                    ClearingCredits(i, 1) = ClearingCredits(i, 0)
                    ClearingCredits(i, 0) = 0
                    History17(i, 1) = History17(i, 0)
                    History17(i, 0) = 0
                    History18(i, 1) = History18(i, 0)
                    History18(i, 0) = 0
                    AccruedDebits(i, 1) = AccruedDebits(i, 0)
                    AccruedDebits(i, 0) = 0
                    AccruedCreditsFirst(i, 1) = AccruedCreditsFirst(i, 0)
                    AccruedCreditsFirst(i, 0) = 0
                    AccruedCreditsSecond(i, 1) = AccruedCreditsSecond(i, 0)
                    AccruedCreditsSecond(i, 0) = 0
                    History22(i, 1) = History22(i, 0)
                    History22(i, 0) = 0
                    History23(i, 1) = History23(i, 0)
                    History23(i, 0) = 0
                    ChargebackDebits(i, 1) = ChargebackDebits(i, 0)
                    ChargebackDebits(i, 0) = 0
                    DepreciationLedger(i, 1) = DepreciationLedger(i, 0)
                    DepreciationLedger(i, 0) = 0
                    ExpenseDebits(i, 1) = ExpenseDebits(i, 0)
                    ExpenseDebits(i, 0) = 0
                    History27(i, 1) = History27(i, 0)
                    History27(i, 0) = 0
                    History28(i, 1) = History28(i, 0)
                    History28(i, 0) = 0
                    CostLedger(i, 1) = CostLedger(i, 0)
                    CostLedger(i, 0) = 0
                    GrandTotals(i, 1) = GrandTotals(i, 0)
                    GrandTotals(i, 0) = 0
                    AdjustmentLedger(i, 1) = AdjustmentLedger(i, 0)
                    AdjustmentLedger(i, 0) = 0
                    History32(i, 1) = History32(i, 0)
                    History32(i, 0) = 0
                    DiscountCredits(i, 1) = DiscountCredits(i, 0)
                    DiscountCredits(i, 0) = 0
                    BonusLedger(i, 1) = BonusLedger(i, 0)
                    BonusLedger(i, 0) = 0
                    CommissionDebits(i, 1) = CommissionDebits(i, 0)
                    ' After this block every listed ledger has today's slot at 0 and yesterday's
                    ' figure in slot 1. A ledger added to the module also has to be added here, or
                    ' it will carry its daily value over forever.
                    CommissionDebits(i, 0) = 0
                End If
                ' The pay-out block runs only when Now2, under this second format pattern, equals
                ' one fixed string. It does not depend on the roll-over above and can run in the
                ' same call.
                If RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203325245) Then
                    ' The four account types differ only in which share rate they use. An account
                    ' whose type matches none of them gets no posting, and its slot-2 totals are
                    ' still cleared below.
                    If AccountTypes(i) = StringDecoder.GetString(1203340776) Then
                        ' A share is paid only on a positive margin of the period totals (slot 2).
                        ' A margin of zero or less yields an amount of 0, and that zero amount is
                        ' still posted.
                        If GrandTotals(i, 2) > CostLedger(i, 2) Then
                            ' The `/` operator does floating division, and CLng then rounds to the
                            ' nearest whole number, with halves going to the even neighbour. For
                            ' example, GrandTotals 1,000,000, CostLedger 400,000 and a rate of 15
                            ' give 600,000 × 15 / 100 = 90,000.
                            amount = CLng((GrandTotals(i, 2) - CostLedger(i, 2)) * RecordStore.ShareRateA / 100)
                        Else
                            amount = 0
                        End If
                        ' Only the account at index 0 gets a notification. It shows the amount,
                        ' the rate used and the raw margin, which can be negative when the amount
                        ' is 0.
                        If i = 0 Then
                            SessionTables.AddNotification(1, 1, StringDecoder.GetString(1203325633), StringDecoder.GetString(1203325666) + ScoreHelpers.FormatNumber(amount) + StringDecoder.GetString(1203325453) + CStr(RecordStore.ShareRateA) + StringDecoder.GetString(1203325894) + ScoreHelpers.FormatNumber(GrandTotals(i, 2) - CostLedger(i, 2)), StringDecoder.GetString(1203364246), AccountCodes(0), StringDecoder.GetString(1203325915), False, "", "")
                        End If
                        ' The same transaction kind and label strings are used for all four
                        ' account types; only the amount differs.
                        PostTransaction(AccountCodes(i), StringDecoder.GetString(1203325216), amount, "", StringDecoder.GetString(1203325936))
                    ElseIf AccountTypes(i) = StringDecoder.GetString(1203340676) Then
                        If GrandTotals(i, 2) > CostLedger(i, 2) Then
                            amount = CLng((GrandTotals(i, 2) - CostLedger(i, 2)) * RecordStore.ShareRateB / 100)
                        Else
                            amount = 0
                        End If
                        If i = 0 Then
                            SessionTables.AddNotification(1, 1, StringDecoder.GetString(1203325633), StringDecoder.GetString(1203325666) + ScoreHelpers.FormatNumber(amount) + StringDecoder.GetString(1203325838) + CStr(RecordStore.ShareRateB) + StringDecoder.GetString(1203325894) + ScoreHelpers.FormatNumber(GrandTotals(i, 2) - CostLedger(i, 2)), StringDecoder.GetString(1203364246), AccountCodes(0), StringDecoder.GetString(1203325915), False, "", "")
                        End If
                        PostTransaction(AccountCodes(i), StringDecoder.GetString(1203325216), amount, "", StringDecoder.GetString(1203325936))
                    ElseIf AccountTypes(i) = StringDecoder.GetString(1203340685) Then
                        If GrandTotals(i, 2) > CostLedger(i, 2) Then
                            amount = CLng((GrandTotals(i, 2) - CostLedger(i, 2)) * RecordStore.ShareRateC / 100)
                        Else
                            amount = 0
                        End If
                        If i = 0 Then
                            SessionTables.AddNotification(1, 1, StringDecoder.GetString(1203325633), StringDecoder.GetString(1203325666) + ScoreHelpers.FormatNumber(amount) + StringDecoder.GetString(1203325875) + CStr(RecordStore.ShareRateC) + StringDecoder.GetString(1203325894) + ScoreHelpers.FormatNumber(GrandTotals(i, 2) - CostLedger(i, 2)), StringDecoder.GetString(1203364246), AccountCodes(0), StringDecoder.GetString(1203325915), False, "", "")
                        End If
                        PostTransaction(AccountCodes(i), StringDecoder.GetString(1203325216), amount, "", StringDecoder.GetString(1203325936))
                    ElseIf AccountTypes(i) = StringDecoder.GetString(1203340690) Then
                        If GrandTotals(i, 2) > CostLedger(i, 2) Then
                            amount = CLng((GrandTotals(i, 2) - CostLedger(i, 2)) * RecordStore.ShareRateD / 100)
                        Else
                            amount = 0
                        End If
                        If i = 0 Then
                            SessionTables.AddNotification(1, 1, StringDecoder.GetString(1203325633), StringDecoder.GetString(1203325666) + ScoreHelpers.FormatNumber(amount) + StringDecoder.GetString(1203325806) + CStr(RecordStore.ShareRateD) + StringDecoder.GetString(1203325894) + ScoreHelpers.FormatNumber(GrandTotals(i, 2) - CostLedger(i, 2)), StringDecoder.GetString(1203364246), AccountCodes(0), StringDecoder.GetString(1203325915), False, "", "")
                        End If
                        PostTransaction(AccountCodes(i), StringDecoder.GetString(1203325216), amount, "", StringDecoder.GetString(1203325936))
                    End If
                    ' The period totals are cleared for every account on a pay-out day, whether or
                    ' not it was paid. The next period therefore starts from 0, and the margin
                    ' computed above is not carried forward.
                    History01(i, 2) = 0
                    DebitTotals(i, 2) = 0
                    CreditTotals(i, 2) = 0
                    History04(i, 2) = 0
                    DeferredDebits(i, 2) = 0
                    DeferredCredits(i, 2) = 0
                    AdjustedDebits(i, 2) = 0
                    AdjustedCredits(i, 2) = 0
                    History09(i, 2) = 0
                    History10(i, 2) = 0
                    History11(i, 2) = 0
                    ClearingDebits(i, 2) = 0
                    History12(i, 2) = 0
                    History13(i, 2) = 0
                    ClearingCredits(i, 2) = 0
                    ClearingCredits(i, 2) = 0
                    History17(i, 2) = 0
                    History18(i, 2) = 0
                    AccruedDebits(i, 2) = 0
                    AccruedCreditsFirst(i, 2) = 0
                    AccruedCreditsSecond(i, 2) = 0
                    History22(i, 2) = 0
                    History23(i, 2) = 0
                    ChargebackDebits(i, 2) = 0
                    DepreciationLedger(i, 2) = 0
                    ExpenseDebits(i, 2) = 0
                    History27(i, 2) = 0
                    History28(i, 2) = 0
                    CostLedger(i, 2) = 0
                    GrandTotals(i, 2) = 0
                    AdjustmentLedger(i, 2) = 0
                    History32(i, 2) = 0
                    DiscountCredits(i, 2) = 0
                    BonusLedger(i, 2) = 0
                    CommissionDebits(i, 2) = 0
                End If
            Next
            ' The explicit Return skips the Catch block; the empty Finally block adds nothing to
            ' the normal path.
            Return
            'EXCEPTION CONTROL
        Catch ex As Exception
            ' The log line joins the exception message and the full exception text, which includes
            ' the stack trace. Nothing is re-thrown, so the caller cannot tell that the batch
            ' stopped part-way.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    'FUNCTION THAT COUNTS THE PRIMARY AND SECONDARY SLOTS OWNED BY AN ACCOUNT.
    Public Function CountMatchingSlots(index As Integer, index3 As Integer) As Integer
        'The following lines force a fixed culture in order to show the proper decimal separator
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The result is the primary count (named, passing IsSpecialCode and owned by the account)
        ' plus the same count that CountSecondaryMatches returns. The index3 parameter is not read
        ' in the body.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'EXCEPTION CONTROL
        Dim amount As Integer = 0
        Try
            ' `And` is not short-circuiting, so IsSpecialCode and the owner comparison run for
            ' every slot, including empty ones. Ownership is matched on the account's code, not on
            ' its index.
            For i = 0 To RecordStore.PrimarySlotMax
                If RecordStore.SlotNames(i) <> "" And ScoreHelpers.IsSpecialCode(RecordStore.SlotCodes(i)) And RecordStore.SlotOwners(i) = AccountCodes(index) Then
                    amount = amount + 1
                End If
            Next
            ' Secondary slots need only a name and a matching owner; no code check applies to
            ' them.
            For i = 0 To RecordStore.SecondarySlotMax
                If RecordStore.SecondaryNames(i) <> "" And RecordStore.SecondaryOwners(i) = AccountCodes(index) Then
                    amount = amount + 1
                End If
            Next
            'RETURN THE VALUE OBTAINED
            Return amount
            'EXCEPTION CONTROL
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
            ' On an exception the partial count gathered so far is returned, not 0.
            Return amount
        Finally
            ' The value being returned has already been evaluated when Finally runs, so resetting
            ' the local here does not change the result.
            amount = 0
        End Try
    End Function

    'FUNCTION THAT COUNTS THE PRIMARY SLOTS OWNED BY AN ACCOUNT THAT ARE NOT ASSIGNED YET.
    Public Function CountUnassignedMatches(index As Integer) As Integer
        'The following lines force a fixed culture in order to show the proper decimal separator
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'EXCEPTION CONTROL
        Dim amount As Integer = 0
        Try
            For i = 0 To RecordStore.PrimarySlotMax
                ' This is the primary test from CountMatchingSlots plus an empty assignment, so
                ' its result never exceeds the primary part of that count. In VB a Nothing string
                ' compares equal to "", so unset entries count as unassigned.
                If RecordStore.SlotNames(i) <> "" And ScoreHelpers.IsSpecialCode(RecordStore.SlotCodes(i)) And RecordStore.SlotOwners(i) = AccountCodes(index) And RecordStore.SlotAssignments(i) = "" Then
                    amount = amount + 1
                End If
            Next
            'RETURN THE VALUE OBTAINED
            Return amount
            'EXCEPTION CONTROL
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
            Return amount
        Finally
            amount = 0
        End Try
    End Function

    'FUNCTION THAT COUNTS THE SECONDARY SLOTS OWNED BY AN ACCOUNT.
    Public Function CountSecondaryMatches(index As Integer) As Integer
        'The following lines force a fixed culture in order to show the proper decimal separator
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'EXCEPTION CONTROL
        Dim amount As Integer = 0
        Try
            ' This is the same loop as the secondary half of CountMatchingSlots; the two must be
            ' changed together to keep the totals consistent.
            For i = 0 To RecordStore.SecondarySlotMax
                If RecordStore.SecondaryNames(i) <> "" And RecordStore.SecondaryOwners(i) = AccountCodes(index) Then
                    amount = amount + 1
                End If
            Next
            'RETURN THE VALUE OBTAINED
            Return amount
            'EXCEPTION CONTROL
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
            Return amount
        Finally
            ' As in the other counters, clearing the local in Finally does not affect the value
            ' already returned.
            amount = 0
        End Try
    End Function

    'FUNCTION THAT WEIGHTS THE CATEGORY SCORES OF AN ENTRY INTO ITS TOTALS.
    Public Sub ComputeEntryTotals(index As Integer)
        'The following lines force a fixed culture in order to show the proper decimal separator
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'EXCEPTION CONTROL
        Dim i As Integer = 0
        ' `parts(5)` gives six elements, 0 through 5. The first five totals use only four of them,
        ' and the last total uses all six.
        Dim parts(5) As Long
        Try
            ' Each of the first five totals is a four-term weighted sum of one category row with
            ' its weight vector. For example, scores 2, 3, 0, 1 with weights 10, 20, 30, 40 give
            ' 20 + 60 + 0 + 40 = 120.
            parts(0) = CategoryScoresA(index, 0) * QualityWeights(0)
            parts(1) = CategoryScoresA(index, 1) * QualityWeights(1)
            parts(2) = CategoryScoresA(index, 2) * QualityWeights(2)
            parts(3) = CategoryScoresA(index, 3) * QualityWeights(3)
            ' Results are written one total at a time, so an overflow or bad index part-way
            ' through leaves the earlier totals updated and the later ones unchanged.
            Incomes(index) = parts(0) + parts(1) + parts(2) + parts(3)
            ' Clearing between groups keeps any stale parts out of the next sum. The four-term
            ' sums only read parts 0 to 3, which are overwritten each time anyway.
            For i = 0 To 5
                parts(i) = 0
            Next
            parts(0) = CategoryScoresB(index, 0) * PriceWeights(0)
            parts(1) = CategoryScoresB(index, 1) * PriceWeights(1)
            parts(2) = CategoryScoresB(index, 2) * PriceWeights(2)
            parts(3) = CategoryScoresB(index, 3) * PriceWeights(3)
            Bonuses(index) = parts(0) + parts(1) + parts(2) + parts(3)
            For i = 0 To 5
                parts(i) = 0
            Next
            parts(0) = CategoryScoresC(index, 0) * DemandWeights(0)
            parts(1) = CategoryScoresC(index, 1) * DemandWeights(1)
            parts(2) = CategoryScoresC(index, 2) * DemandWeights(2)
            parts(3) = CategoryScoresC(index, 3) * DemandWeights(3)
            DemandTotals(index) = parts(0) + parts(1) + parts(2) + parts(3)
            For i = 0 To 5
                parts(i) = 0
            Next
            ' This group is weighted by SlotFourTotals rather than by one of the named weight
            ' arrays.
            parts(0) = CategoryScoresD(index, 0) * SlotFourTotals(0)
            parts(1) = CategoryScoresD(index, 1) * SlotFourTotals(1)
            parts(2) = CategoryScoresD(index, 2) * SlotFourTotals(2)
            parts(3) = CategoryScoresD(index, 3) * SlotFourTotals(3)
            Interests(index) = parts(0) + parts(1) + parts(2) + parts(3)
            For i = 0 To 5
                parts(i) = 0
            Next
            parts(0) = CategoryScoresE(index, 0) * RiskWeights(0)
            parts(1) = CategoryScoresE(index, 1) * RiskWeights(1)
            parts(2) = CategoryScoresE(index, 2) * RiskWeights(2)
            parts(3) = CategoryScoresE(index, 3) * RiskWeights(3)
            Expenses(index) = parts(0) + parts(1) + parts(2) + parts(3)
            For i = 0 To 5
                parts(i) = 0
            Next
            ' BaseValues is a six-term sum of the entry's investment levels times
            ' ContributionWeights, with one weight per level in this fixed order.
            parts(0) = StaffLevels(index) * ContributionWeights(0)
            parts(1) = MachineLevels(index) * ContributionWeights(1)
            parts(2) = StorageLevels(index) * ContributionWeights(2)
            parts(3) = MarketingLevels(index) * ContributionWeights(3)
            parts(4) = ResearchLevels(index) * ContributionWeights(4)
            parts(5) = ExpansionLevels(index) * ContributionWeights(5)
            ' BaseValues is reset before accumulating because the sum is built in place in the
            ' shared array rather than in a local.
            BaseValues(index) = 0
            For i = 0 To 5
                BaseValues(index) = BaseValues(index) + parts(i)
            Next
            Return
            'EXCEPTION CONTROL
        Catch ex As Exception
            ' The same logging pattern applies here: nothing is re-thrown, and the totals already
            ' written stay.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            'RESET VARIABLES
            i = 0
            ' Setting `parts` to Nothing only drops the local reference; the computed totals live
            ' in the module arrays.
            parts = Nothing
        End Try
    End Sub

    'FUNCTION THAT LOADS THE NAME LISTS AND GENERATES THE RANDOM PROFILES.
    Public Sub LoadNameTables()
        'The following lines force a fixed culture in order to show the proper decimal separator
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'EXCEPTION CONTROL
        Dim found As Boolean
        Dim firstNameTop, lastNameTop As Integer
        Dim i As Integer = 0
        ' The capacities are fixed at 3,362 first names and 7,256 last names. Lines beyond that
        ' are read but dropped, because the scan finds no empty slot.
        Dim firstNames(3361) As String
        Dim lastNames(7255) As String
        firstNameTop = 0
        lastNameTop = 0
        Dim category As Integer = 0
        found = False
        Try
            Dim firstLine As String
            Dim lastLine As String
            ' The name list is read from a file under the application base directory. Each
            ' non-null line goes into the first empty slot, and firstNameTop records the last slot
            ' written.
            Using reader As New StreamReader(AppDomain.CurrentDomain.BaseDirectory + StringDecoder.GetString(1203325726))
                Do
                    firstLine = reader.ReadLine()
                    If firstLine IsNot Nothing Then
                        For i = 0 To 3361
                            ' An empty line is stored as "" and still looks empty, so the next
                            ' line overwrites it. Blank lines therefore drop out, unless the file
                            ' ends with one.
                            If firstNames(i) = "" Then
                                firstNames(i) = firstLine
                                firstNameTop = i
                                Exit For
                            End If
                        Next
                    End If
                Loop While firstLine IsNot Nothing
            End Using
            ' The last-name file is loaded the same way, with its own capacity and top index.
            Using reader As New StreamReader(AppDomain.CurrentDomain.BaseDirectory + StringDecoder.GetString(1203325754))
                Do
                    lastLine = reader.ReadLine()
                    If lastLine IsNot Nothing Then
                        For i = 0 To 7255
                            If lastNames(i) = "" Then
                                lastNames(i) = lastLine
                                lastNameTop = i
                                Exit For
                            End If
                        Next
                    End If
                Loop While lastLine IsNot Nothing
            End Using
            ' Only the 251 profiles whose name is still empty are generated, so calling this again
            ' keeps existing profiles and fills only the gaps.
            For i = 0 To 250
                If GeneratedNames(i) = "" Then
                    ' The full name is a random first name and a random last name joined by a
                    ' decoded separator. If a file held no lines, its top index stays 0 and slot 0
                    ' is used.
                    GeneratedNames(i) = firstNames(CInt(ScoreHelpers.RandomBetween(0, firstNameTop))) + StringDecoder.GetString(1203339491) + lastNames(CInt(ScoreHelpers.RandomBetween(0, lastNameTop)))
                    found = False
                    ' The loop repeats until the draw is one of 1 to 4. Each category then picks a
                    ' description from its own label list with its own index range.
                    While Not found
                        category = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If category = 1 Then
                            ItemDescriptions(i) = ScoreHelpers.LabelsA(CInt(ScoreHelpers.RandomBetween(0, 7)))
                            found = True
                        ElseIf category = 2 Then
                            ItemDescriptions(i) = ScoreHelpers.LabelsB(CInt(ScoreHelpers.RandomBetween(0, 3)))
                            found = True
                        ElseIf category = 3 Then
                            ItemDescriptions(i) = ScoreHelpers.LabelsC(CInt(ScoreHelpers.RandomBetween(0, 14)))
                            found = True
                        ElseIf category = 4 Then
                            ItemDescriptions(i) = ScoreHelpers.LabelsD(CInt(ScoreHelpers.RandomBetween(0, 11)))
                            found = True
                        End If
                    End While
                    BaseScores(i) = CInt(ScoreHelpers.RandomBetween(1, 100))
                    ItemStock(i) = CInt(ScoreHelpers.RandomBetween(1, 100))
                    ItemLevels(i) = CInt(ScoreHelpers.RandomBetween(1, 100))
                    ' The flag range depends on stock: stock below 50 draws flags from the low
                    ' range, and stock of 50 or more draws from the higher range.
                    If ItemStock(i) < 50 Then
                        ItemFlags(i) = CInt(ScoreHelpers.RandomBetween(1, 35))
                    Else
                        ItemFlags(i) = CInt(ScoreHelpers.RandomBetween(35, 100))
                    End If
                    ' The rank range depends on flags in turn: flags below 50 allow ranks up to
                    ' 100, and otherwise ranks are capped at 75. Low stock therefore tends toward
                    ' the wider rank range.
                    If ItemFlags(i) < 50 Then
                        ItemRanks(i) = CInt(ScoreHelpers.RandomBetween(50, 100))
                    Else
                        ItemRanks(i) = CInt(ScoreHelpers.RandomBetween(50, 75))
                    End If
                    ' Every generated profile receives the same item code.
                    ItemCodes(i) = StringDecoder.GetString(1203307816)
                    ' Each new profile is attached to the first account whose PrimaryNames entry
                    ' is empty, and it fills that entry. If no account has a free entry, Claims(i)
                    ' is left as it was.
                    For k = 0 To RecordStore.MaxIndex
                        If PrimaryNames(k) = "" Then
                            Claims(i) = AccountCodes(k)
                            PrimaryNames(k) = GeneratedNames(i)
                            Exit For
                        End If
                    Next
                End If
            Next
            Return
            'EXCEPTION CONTROL
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            'RESET VARIABLES
            i = 0
            firstNames = Nothing
            lastNames = Nothing
            firstNameTop = 0
            lastNameTop = 0
            category = 0
            found = False
        End Try
    End Sub

    'FUNCTION THAT APPLIES THE RECURRING FEES AND CONTRACT CHARGES OF EACH ACCOUNT.
    Public Sub ApplyPeriodicCharges()
        'The following lines force a fixed culture in order to show the proper decimal separator
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'EXCEPTION CONTROL
        Dim i As Integer = 0
        Dim k As Integer = 0
        Try
            ' The charges table is scanned over its 251 entries, and each one is posted to its
            ' owner.
            For i = 0 To 250
                ' An entry is skipped when its owner is empty or equals one decoded marker string;
                ' any other owner is looked up by account code.
                If RecordStore.ChargeOwners(i) = StringDecoder.GetString(1203311305) Or RecordStore.ChargeOwners(i) = "" Then
                    'NOTHING
                Else
                    ' Only the first account with a matching code is charged. An owner code that
                    ' matches no account is silently ignored.
                    For k = 0 To RecordStore.MaxIndex
                        If RecordStore.ChargeOwners(i) = AccountCodes(k) Then
                            PostTransaction(AccountCodes(k), StringDecoder.GetString(1203349504), RecordStore.ChargeAmounts(i), "", StringDecoder.GetString(1203326168))
                            Exit For
                        End If
                    Next
                End If
            Next
            ' The fee table has 101 entries. The same string is passed as both the transaction
            ' kind and the label.
            For i = 0 To 100
                If RecordStore.FeeOwners(i) = StringDecoder.GetString(1203311305) Or RecordStore.FeeOwners(i) = "" Then
                    'NOTHING
                Else
                    For k = 0 To RecordStore.MaxIndex
                        If RecordStore.FeeOwners(i) = AccountCodes(k) Then
                            PostTransaction(AccountCodes(k), StringDecoder.GetString(1203355525), RecordStore.FeeAmounts(i), "", StringDecoder.GetString(1203355525))
                            Exit For
                        End If
                    Next
                End If
            Next
            ' The contract table has 151 entries. Each contract can post up to two charges, one
            ' for its first tier and one for its second.
            For i = 0 To 150
                If RecordStore.ContractOwners(i) = StringDecoder.GetString(1203311305) Or RecordStore.ContractOwners(i) = "" Then
                    'NOTHING
                Else
                    For k = 0 To RecordStore.MaxIndex
                        If RecordStore.ContractOwners(i) = AccountCodes(k) Then
                            ' The first tier maps three codes to fixed amounts: 350,000, 650,000
                            ' or 1,000,000. A code outside the three posts nothing.
                            If RecordStore.ContractFirstTier(i) = StringDecoder.GetString(1203347154) Then
                                PostTransaction(AccountCodes(k), StringDecoder.GetString(1203347585), 350000, "", StringDecoder.GetString(1203326193))
                            ElseIf RecordStore.ContractFirstTier(i) = StringDecoder.GetString(1203347177) Then
                                PostTransaction(AccountCodes(k), StringDecoder.GetString(1203347585), 650000, "", StringDecoder.GetString(1203326193))
                            ElseIf RecordStore.ContractFirstTier(i) = StringDecoder.GetString(1203347072) Then
                                PostTransaction(AccountCodes(k), StringDecoder.GetString(1203347585), 1000000, "", StringDecoder.GetString(1203326193))
                            End If
                            ' The second tier is checked on its own and uses the same three codes
                            ' at higher amounts: 800,000, 2,000,000 or 3,000,000. For example, a
                            ' contract with the second code in tier one and the third code in tier
                            ' two posts 650,000 and then 3,000,000.
                            If RecordStore.ContractSecondTier(i) = StringDecoder.GetString(1203347154) Then
                                PostTransaction(AccountCodes(k), StringDecoder.GetString(1203347585), 800000, "", StringDecoder.GetString(1203326193))
                            ElseIf RecordStore.ContractSecondTier(i) = StringDecoder.GetString(1203347177) Then
                                PostTransaction(AccountCodes(k), StringDecoder.GetString(1203347585), 2000000, "", StringDecoder.GetString(1203326193))
                            ElseIf RecordStore.ContractSecondTier(i) = StringDecoder.GetString(1203347072) Then
                                PostTransaction(AccountCodes(k), StringDecoder.GetString(1203347585), 3000000, "", StringDecoder.GetString(1203326193))
                            End If
                            ' The Exit For is inside the match, so each contract is charged to at
                            ' most one account.
                            Exit For
                        End If
                    Next
                End If
            Next
            Return
            'EXCEPTION CONTROL
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            'RESET VARIABLES
            i = 0
            k = 0
        End Try
    End Sub

    'FUNCTION THAT RESETS THE ACCOUNTS WHOSE BALANCE IS TOO LOW FOR THEIR AVERAGE RATING.
    Public Sub LiquidateDistressedEntries()
        'The following lines force a fixed culture in order to show the proper decimal separator
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'EXCEPTION CONTROL
        Dim i As Integer = 0
        Dim value As Integer = 0
        Try
            ' Accounts with an empty code are skipped. Every other account is tested against a
            ' debt limit that depends on its average rating.
            For i = 0 To RecordStore.MaxIndex
                If AccountCodes(i) <> "" Then
                    ' The average of the four ratings is rounded by CInt, with halves going to the
                    ' even neighbour. For example, 20 + 21 + 22 + 21 = 84 gives 21 and the limit
                    ' −120,000,000, while a sum of 82 gives 20.5, which rounds to 20 and the limit
                    ' −100,000,000.
                    value = CInt((IncomeRatings(i) + CreditRatings(i) + Agility(i) + ExpenseRatings(i)) / 4)
                    ' A higher average allows a deeper negative balance before reset. An average
                    ' below 0 matches no band, so that account is never reset here.
                    If value >= 0 And value <= 20 Then
                        ' The test is strictly less than the limit, so a balance exactly at the
                        ' limit is kept.
                        If BalanceTotals(i) < -100000000 Then
                            ResetPlayer(i)
                        End If
                    ElseIf value >= 21 And value <= 30 Then
                        If BalanceTotals(i) < -120000000 Then
                            ResetPlayer(i)
                        End If
                    ElseIf value >= 31 And value <= 40 Then
                        If BalanceTotals(i) < -150000000 Then
                            ResetPlayer(i)
                        End If
                    ElseIf value >= 41 And value <= 50 Then
                        If BalanceTotals(i) < -200000000 Then
                            ResetPlayer(i)
                        End If
                    ElseIf value >= 51 And value <= 60 Then
                        If BalanceTotals(i) < -400000000 Then
                            ResetPlayer(i)
                        End If
                    ElseIf value >= 61 And value <= 70 Then
                        If BalanceTotals(i) < -500000000 Then
                            ResetPlayer(i)
                        End If
                    ElseIf value >= 71 And value <= 80 Then
                        If BalanceTotals(i) < -600000000 Then
                            ResetPlayer(i)
                        End If
                    ElseIf value >= 81 And value <= 90 Then
                        If BalanceTotals(i) < -700000000 Then
                            ResetPlayer(i)
                        End If
                    ElseIf value >= 90 Then
                        ' An average of exactly 90 is already taken by the band above, so this
                        ' limit of −1,000,000,000 applies only to averages of 91 and up.
                        If BalanceTotals(i) < -1000000000 Then
                            ResetPlayer(i)
                        End If
                    End If
                End If
            Next
            Return
            'EXCEPTION CONTROL
        Catch ex As Exception
            ' An exception stops the scan, so accounts after the failing one are not checked until
            ' the next run; resets already made stay in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            'RESET VARIABLES
            i = 0
            value = 0
        End Try
    End Sub

End Module
