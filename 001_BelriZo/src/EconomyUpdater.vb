' Recomputes and applies per-account economy figures held in the parallel arrays of
' BatchProcessor, reading ownership and rating tables from RecordStore. RecalculateAllValues
' stores each account's ComputeValue score in UnitSlot5. ProcessPendingTrades and
' ApplyRandomLosses then use that score as a per-unit multiplier for posted amounts and reported
' values. ApplyRandomLosses adds random amounts to HeldQuantities and sets UnitIsActive.
' ProcessPendingTrades later tries to settle each positive HeldQuantities entry into a random grid
' slot and zeroes it on success, and AccrueInterest acts only on accounts whose UnitIsActive is
' True. Each public method sets the thread culture first and catches its own exceptions through
' ScoreHelpers.WriteErrorLog; in the looping methods an exception ends the pass over the remaining
' accounts, while ComputeValue returns 0 instead.
Imports System.Threading

Module EconomyUpdater
    ''' <summary>
    ''' Pending quantity per account index, shared by the module: ApplyRandomLosses adds to it and
    ''' ProcessPendingTrades resets an entry to 0 once a slot accepts it. Declared with upper bound
    ''' 40, so indices 0 to 40 exist; an account index above 40 raises IndexOutOfRangeException
    ''' inside the callers' Try blocks.
    ''' </summary>
    Public HeldQuantities(40) As Integer
    ''' <summary>
    ''' Refreshes UnitSlot5 for each account index from 0 to RecordStore.MaxIndex that has a
    ''' non-empty account code; entries with an empty code keep whatever UnitSlot5 held before.
    ''' Within this module UnitSlot5 is written only here, so the multipliers used by
    ''' ProcessPendingTrades and ApplyRandomLosses are only as current as the last run of this
    ''' method.
    ''' </summary>
    Public Sub RecalculateAllValues()
        ' Assigning CurrentCulture and CurrentUICulture changes the thread itself, so the culture
        ' built from the decoded name stays in effect for later code on this thread, not just for
        ' this call; the True argument lets user overrides of that culture apply.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Try
            ' RecordStore.MaxIndex is an inclusive bound, so every index up to and including it
            ' must exist in AccountCodes and UnitSlot5.
            For index = 0 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(index) <> String.Empty Then
                    ' ComputeValue handles its own exceptions and returns 0, so a failing account
                    ' gets UnitSlot5 = 0 and the loop moves on; only errors outside it, such as an
                    ' index beyond the bounds of AccountCodes or UnitSlot5, reach the Catch below
                    ' and stop the pass.
                    BatchProcessor.UnitSlot5(index) = ComputeValue(index)
                End If
            Next
        Catch ex As Exception
            ' Logs the message and full exception text joined with decoded strings; the accounts
            ' after the failing index are left unprocessed for this run.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203295986) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
        End Try
    End Sub
    ''' <summary>
    ''' Builds an integer score for one account index. It adds band points for the four ratings, a
    ''' flat bonus for owning a manufacturer and another for owning a booked studio, and band points
    ''' for each matching row of two further RecordStore tables. It finishes with a percentage cut
    ''' or a fixed bonus chosen by BalanceTotals. Example: income 45 (+12), credit 55 (+12), agility
    ''' 65 (+20) and expense 35 (+5) give 49. Owning a manufacturer makes it 149. A balance of
    ''' 3,000,000 falls in the 2,000,001 to 4,999,999 band and adds 15, returning 164.
    ''' </summary>
    Public Function ComputeValue(ByVal index As Integer) As Integer
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Dim score As Integer = 0
        Dim average As Integer = 0
        Try
            ' Each rating block is an ElseIf chain, so only the first matching band applies; a
            ' value below 0 or above 1000 matches no band and adds nothing.
            If BatchProcessor.IncomeRatings(index) >= 0 And BatchProcessor.IncomeRatings(index) <= 10 Then
                score = 1
            ElseIf BatchProcessor.IncomeRatings(index) >= 11 And BatchProcessor.IncomeRatings(index) <= 30 Then
                score += 4
            ElseIf BatchProcessor.IncomeRatings(index) >= 31 And BatchProcessor.IncomeRatings(index) <= 40 Then
                score += 8
            ElseIf BatchProcessor.IncomeRatings(index) >= 41 And BatchProcessor.IncomeRatings(index) <= 50 Then
                score += 12
            ElseIf BatchProcessor.IncomeRatings(index) >= 51 And BatchProcessor.IncomeRatings(index) <= 60 Then
                score += 18
            ElseIf BatchProcessor.IncomeRatings(index) >= 61 And BatchProcessor.IncomeRatings(index) <= 70 Then
                score += 25
            ElseIf BatchProcessor.IncomeRatings(index) >= 71 And BatchProcessor.IncomeRatings(index) <= 80 Then
                score += 30
            ElseIf BatchProcessor.IncomeRatings(index) >= 81 And BatchProcessor.IncomeRatings(index) <= 90 Then
                score += 40
            ElseIf BatchProcessor.IncomeRatings(index) >= 91 And BatchProcessor.IncomeRatings(index) <= 1000 Then
                score += 50
            End If
            ' Credit bands peak at 30 points: 81 to 90 and 91 to 1000 both add 30.
            If BatchProcessor.CreditRatings(index) >= 0 And BatchProcessor.CreditRatings(index) <= 10 Then
                score = 1
            ElseIf BatchProcessor.CreditRatings(index) >= 11 And BatchProcessor.CreditRatings(index) <= 30 Then
                score += 3
            ElseIf BatchProcessor.CreditRatings(index) >= 31 And BatchProcessor.CreditRatings(index) <= 40 Then
                score += 5
            ElseIf BatchProcessor.CreditRatings(index) >= 41 And BatchProcessor.CreditRatings(index) <= 50 Then
                score += 8
            ElseIf BatchProcessor.CreditRatings(index) >= 51 And BatchProcessor.CreditRatings(index) <= 60 Then
                score += 12
            ElseIf BatchProcessor.CreditRatings(index) >= 61 And BatchProcessor.CreditRatings(index) <= 70 Then
                score += 20
            ElseIf BatchProcessor.CreditRatings(index) >= 71 And BatchProcessor.CreditRatings(index) <= 80 Then
                score += 25
            ElseIf BatchProcessor.CreditRatings(index) >= 81 And BatchProcessor.CreditRatings(index) <= 90 Then
                score += 30
            ElseIf BatchProcessor.CreditRatings(index) >= 91 And BatchProcessor.CreditRatings(index) <= 1000 Then
                score += 30
            End If
            ' Agility and expense use the same band edges and point values as each other, topping
            ' out at 40 for 91 to 1000.
            If BatchProcessor.Agility(index) >= 0 And BatchProcessor.Agility(index) <= 10 Then
                score = 1
            ElseIf BatchProcessor.Agility(index) >= 11 And BatchProcessor.Agility(index) <= 30 Then
                score += 3
            ElseIf BatchProcessor.Agility(index) >= 31 And BatchProcessor.Agility(index) <= 40 Then
                score += 5
            ElseIf BatchProcessor.Agility(index) >= 41 And BatchProcessor.Agility(index) <= 50 Then
                score += 8
            ElseIf BatchProcessor.Agility(index) >= 51 And BatchProcessor.Agility(index) <= 60 Then
                score += 12
            ElseIf BatchProcessor.Agility(index) >= 61 And BatchProcessor.Agility(index) <= 70 Then
                score += 20
            ElseIf BatchProcessor.Agility(index) >= 71 And BatchProcessor.Agility(index) <= 80 Then
                score += 25
            ElseIf BatchProcessor.Agility(index) >= 81 And BatchProcessor.Agility(index) <= 90 Then
                score += 30
            ElseIf BatchProcessor.Agility(index) >= 91 And BatchProcessor.Agility(index) <= 1000 Then
                score += 40
            End If
            If BatchProcessor.ExpenseRatings(index) >= 0 And BatchProcessor.ExpenseRatings(index) <= 10 Then
                score = 1
            ElseIf BatchProcessor.ExpenseRatings(index) >= 11 And BatchProcessor.ExpenseRatings(index) <= 30 Then
                score += 3
            ElseIf BatchProcessor.ExpenseRatings(index) >= 31 And BatchProcessor.ExpenseRatings(index) <= 40 Then
                score += 5
            ElseIf BatchProcessor.ExpenseRatings(index) >= 41 And BatchProcessor.ExpenseRatings(index) <= 50 Then
                score += 8
            ElseIf BatchProcessor.ExpenseRatings(index) >= 51 And BatchProcessor.ExpenseRatings(index) <= 60 Then
                score += 12
            ElseIf BatchProcessor.ExpenseRatings(index) >= 61 And BatchProcessor.ExpenseRatings(index) <= 70 Then
                score += 20
            ElseIf BatchProcessor.ExpenseRatings(index) >= 71 And BatchProcessor.ExpenseRatings(index) <= 80 Then
                score += 25
            ElseIf BatchProcessor.ExpenseRatings(index) >= 81 And BatchProcessor.ExpenseRatings(index) <= 90 Then
                score += 30
            ElseIf BatchProcessor.ExpenseRatings(index) >= 91 And BatchProcessor.ExpenseRatings(index) <= 1000 Then
                score += 40
            End If
            ' Scans ManufacturerNames entries 0 through 170 inclusive for a non-empty name owned
            ' by this account code. Exit Do stops at the first hit, so owning several
            ' manufacturers still adds 100 only once. Both arrays must hold at least 171 elements,
            ' or the out-of-range access lands in the Catch and the method returns 0.
            i = 0
            Do
                If RecordStore.ManufacturerNames(i) <> String.Empty And RecordStore.ManufacturerOwners(i) = BatchProcessor.AccountCodes(index) Then
                    score += 100
                    Exit Do
                End If
                i += 1
            Loop Until i > 170
            ' Same single 100-point bonus for the first non-empty booked studio owned by the
            ' account, scanning entries 0 through 270 inclusive.
            i = 0
            Do
                If RecordStore.BookedStudioNames(i) <> String.Empty And RecordStore.BookedStudioOwners(i) = BatchProcessor.AccountCodes(index) Then
                    score += 100
                    Exit Do
                End If
                i += 1
            Loop Until i > 270
            ' Adds band points for each row from 0 to RecordStore.ta that meets three tests: its
            ' ud entry is non-empty, its un entry passes ScoreHelpers.IsSpecialCode, and its up
            ' entry equals the account code. Unlike the ownership scans, every matching row
            ' counts.
            For i = 0 To RecordStore.ta
                ' VB's And does not short-circuit, so IsSpecialCode is called on every row,
                ' including rows whose ud entry is empty.
                If RecordStore.ud(i) <> String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.un(i)) And RecordStore.up(i) = BatchProcessor.AccountCodes(index) Then
                    average = 0
                    ' Dividing with / gives a Double, and CInt rounds half to even: values 50, 51,
                    ' 50 and 51 average 50.5 and become 50, which lands in the 41 to 50 band for 3
                    ' points rather than 4.
                    average = CInt((RecordStore.vi(i) + RecordStore.vj(i) + RecordStore.vl(i) + RecordStore.vk(i)) / 4)
                    ' An average of 20 or less skips to the next row with no points; an average
                    ' below 0 or above 1000 adds nothing either.
                    If average >= 0 And average <= 20 Then
                        Continue For
                    ElseIf average >= 21 And average <= 40 Then
                        score += 1
                    ElseIf average >= 41 And average <= 50 Then
                        score += 3
                    ElseIf average >= 51 And average <= 60 Then
                        score += 4
                    ElseIf average >= 61 And average <= 70 Then
                        score += 7
                    ElseIf average >= 71 And average <= 80 Then
                        score += 10
                    ElseIf average >= 81 And average <= 90 Then
                        score += 20
                    ElseIf average >= 91 And average <= 1000 Then
                        score += 28
                    End If
                End If
            Next
            ' Same banding for rows 0 to RecordStore.tb whose zf entry is non-empty and whose zj
            ' entry equals the account code, averaging aag, aah, aaj and aai; no IsSpecialCode
            ' filter is applied here.
            For i = 0 To RecordStore.tb
                If RecordStore.zf(i) <> String.Empty And RecordStore.zj(i) = BatchProcessor.AccountCodes(index) Then
                    average = 0
                    average = CInt((RecordStore.aag(i) + RecordStore.aah(i) + RecordStore.aaj(i) + RecordStore.aai(i)) / 4)
                    If average >= 0 And average <= 20 Then
                        Continue For
                    ElseIf average >= 21 And average <= 40 Then
                        score += 1
                    ElseIf average >= 41 And average <= 50 Then
                        score += 3
                    ElseIf average >= 51 And average <= 60 Then
                        score += 4
                    ElseIf average >= 61 And average <= 70 Then
                        score += 7
                    ElseIf average >= 71 And average <= 80 Then
                        score += 10
                    ElseIf average >= 81 And average <= 90 Then
                        score += 20
                    ElseIf average >= 91 And average <= 1000 Then
                        score += 28
                    End If
                End If
            Next
            ' Negative balances scale the score down by a percentage and positive balances add
            ' fixed points, with 0 to 249,999 leaving it unchanged; the first matching ElseIf
            ' wins.
            If BatchProcessor.BalanceTotals(index) < -20000000 Then
                score = CInt(score - ((score * 90) / 100))
            ElseIf BatchProcessor.BalanceTotals(index) >= -20000000 And BatchProcessor.BalanceTotals(index) < -10000000 Then
                score = CInt(score - ((score * 70) / 100))
            ElseIf BatchProcessor.BalanceTotals(index) >= -10000001 And BatchProcessor.BalanceTotals(index) < -5000000 Then
                ' Example: a score of 80 with a balance of -7,000,000 takes the 60 percent cut, 80
                ' - 4800 / 100 = 32.
                score = CInt(score - ((score * 60) / 100))
            ElseIf BatchProcessor.BalanceTotals(index) >= -5000001 And BatchProcessor.BalanceTotals(index) < -2000000 Then
                score = CInt(score - ((score * 50) / 100))
            ElseIf BatchProcessor.BalanceTotals(index) >= -5000001 And BatchProcessor.BalanceTotals(index) < -3000000 Then
                score = CInt(score - ((score * 40) / 100))
            ElseIf BatchProcessor.BalanceTotals(index) >= -3000001 And BatchProcessor.BalanceTotals(index) < -1000000 Then
                score = CInt(score - ((score * 20) / 100))
            ElseIf BatchProcessor.BalanceTotals(index) >= -1000001 And BatchProcessor.BalanceTotals(index) < -500000 Then
                score = CInt(score - ((score * 10) / 100))
            ElseIf BatchProcessor.BalanceTotals(index) >= -500001 And BatchProcessor.BalanceTotals(index) < -250000 Then
                score = CInt(score - ((score * 5) / 100))
            ElseIf BatchProcessor.BalanceTotals(index) >= -250001 And BatchProcessor.BalanceTotals(index) <= -1 Then
                ' Small cuts can round back: score 45 with a 3 percent cut gives 45 - 1.35 =
                ' 43.65, which CInt rounds to 44.
                score = CInt(score - ((score * 3) / 100))
            ElseIf BatchProcessor.BalanceTotals(index) >= 0 And BatchProcessor.BalanceTotals(index) < 250000 Then
            ElseIf BatchProcessor.BalanceTotals(index) >= 250001 And BatchProcessor.BalanceTotals(index) < 1000000 Then
                ' From here each band adds a fixed amount whatever the score, rising to 150 for
                ' balances of 200,000,001 and above.
                score += 3
            ElseIf BatchProcessor.BalanceTotals(index) >= 1000001 And BatchProcessor.BalanceTotals(index) < 2000000 Then
                score += 8
            ElseIf BatchProcessor.BalanceTotals(index) >= 2000001 And BatchProcessor.BalanceTotals(index) < 5000000 Then
                score += 15
            ElseIf BatchProcessor.BalanceTotals(index) >= 5000001 And BatchProcessor.BalanceTotals(index) < 7000000 Then
                score += 22
            ElseIf BatchProcessor.BalanceTotals(index) >= 7000001 And BatchProcessor.BalanceTotals(index) < 8500000 Then
                score += 30
            ElseIf BatchProcessor.BalanceTotals(index) >= 8500001 And BatchProcessor.BalanceTotals(index) < 10000000 Then
                score += 35
            ElseIf BatchProcessor.BalanceTotals(index) >= 10000001 And BatchProcessor.BalanceTotals(index) < 20000000 Then
                score += 50
            ElseIf BatchProcessor.BalanceTotals(index) >= 20000001 And BatchProcessor.BalanceTotals(index) < 30000000 Then
                score += 55
            ElseIf BatchProcessor.BalanceTotals(index) >= 30000001 And BatchProcessor.BalanceTotals(index) < 50000000 Then
                score += 65
            ElseIf BatchProcessor.BalanceTotals(index) >= 50000001 And BatchProcessor.BalanceTotals(index) < 70000000 Then
                score += 72
            ElseIf BatchProcessor.BalanceTotals(index) >= 70000001 And BatchProcessor.BalanceTotals(index) < 80000000 Then
                score += 80
            ElseIf BatchProcessor.BalanceTotals(index) >= 80000001 And BatchProcessor.BalanceTotals(index) < 90000000 Then
                score += 85
            ElseIf BatchProcessor.BalanceTotals(index) >= 90000001 And BatchProcessor.BalanceTotals(index) < 100000000 Then
                score += 95
            ElseIf BatchProcessor.BalanceTotals(index) >= 100000001 And BatchProcessor.BalanceTotals(index) < 150000000 Then
                score += 105
            ElseIf BatchProcessor.BalanceTotals(index) >= 150000001 And BatchProcessor.BalanceTotals(index) < 200000000 Then
                score += 120
            ElseIf BatchProcessor.BalanceTotals(index) >= 200000001 Then
                score += 150
            End If
            ' Return inside Try still runs the Finally block, but clearing the locals there does
            ' not change the value already chosen for return.
            Return score
        Catch ex As Exception
            ' Any exception, including an out-of-range index in the fixed-bound scans, yields 0,
            ' which RecalculateAllValues stores in UnitSlot5 like any other score.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203295909) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
            Return 0
        Finally
            i = 0
            score = 0
            average = 0
        End Try
    End Function
    ''' <summary>
    ''' Handles each account index from 0 to RecordStore.MaxIndex that has a positive HeldQuantities
    ''' entry. It builds an acceptance threshold from the balance, ratings and ownership, then makes
    ''' up to six random picks among RecordStore.awq slots. The first slot whose awq value minus 2
    ''' reaches the threshold receives the held quantity; a transaction is posted and HeldQuantities
    ''' is reset to 0. If all picks fail, the quantity stays pending for a later call.
    ''' </summary>
    Public Sub ProcessPendingTrades()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim threshold As Integer = 0
        Dim available As Integer = 0
        Dim i As Integer = 0
        Dim attempts As Integer = 0
        Dim slot As Integer = 0
        Dim amount As Long = 0
        Try
            For index = 0 To RecordStore.MaxIndex
                ' Accounts with a zero or negative held quantity are skipped entirely, so their
                ' grid rows and balances are left as they are.
                If HeldQuantities(index) > 0 Then
                    ' threshold and attempts are declared once outside the loop, so they are reset
                    ' here to keep one account's values from carrying over to the next.
                    threshold = 0
                    attempts = 0
                    ' The balance band sets the base: a negative balance gives 0, a balance up to
                    ' 50,000 gives 2, and the base rises to 40 above 50,000,000. Example: a
                    ' balance of 300,000 starts at 9.
                    If BatchProcessor.BalanceTotals(index) < 0 Then
                        threshold = 0
                    ElseIf BatchProcessor.BalanceTotals(index) >= 0 And BatchProcessor.BalanceTotals(index) <= 50000 Then
                        threshold = 2
                    ElseIf BatchProcessor.BalanceTotals(index) >= 50001 And BatchProcessor.BalanceTotals(index) <= 100000 Then
                        threshold = 5
                    ElseIf BatchProcessor.BalanceTotals(index) >= 100001 And BatchProcessor.BalanceTotals(index) <= 250000 Then
                        threshold = 8
                    ElseIf BatchProcessor.BalanceTotals(index) >= 250001 And BatchProcessor.BalanceTotals(index) <= 500000 Then
                        threshold = 9
                    ElseIf BatchProcessor.BalanceTotals(index) >= 500001 And BatchProcessor.BalanceTotals(index) <= 1000000 Then
                        threshold = 12
                    ElseIf BatchProcessor.BalanceTotals(index) >= 1000001 And BatchProcessor.BalanceTotals(index) <= 2000000 Then
                        threshold = 13
                    ElseIf BatchProcessor.BalanceTotals(index) >= 2000001 And BatchProcessor.BalanceTotals(index) <= 4000000 Then
                        threshold = 16
                    ElseIf BatchProcessor.BalanceTotals(index) >= 4000001 And BatchProcessor.BalanceTotals(index) <= 6000000 Then
                        threshold = 20
                    ElseIf BatchProcessor.BalanceTotals(index) >= 6000001 And BatchProcessor.BalanceTotals(index) <= 8000000 Then
                        threshold = 25
                    ElseIf BatchProcessor.BalanceTotals(index) >= 8000001 And BatchProcessor.BalanceTotals(index) <= 10000000 Then
                        threshold = 30
                    ElseIf BatchProcessor.BalanceTotals(index) >= 10000001 And BatchProcessor.BalanceTotals(index) <= 15000000 Then
                        threshold = 32
                    ElseIf BatchProcessor.BalanceTotals(index) >= 15000001 And BatchProcessor.BalanceTotals(index) <= 25000000 Then
                        threshold = 34
                    ElseIf BatchProcessor.BalanceTotals(index) >= 25000001 And BatchProcessor.BalanceTotals(index) <= 50000000 Then
                        threshold = 38
                    ElseIf BatchProcessor.BalanceTotals(index) > 50000000 Then
                        threshold = 40
                    End If
                    ' Rating bonuses add to the base. Ratings above 100 or below 0 match no band,
                    ' and the lowest band of each rating adds nothing. Continuing the example,
                    ' income 45 (+4), credit 55 (+4), agility 65 (+7) and expense 20 (+0) bring 9
                    ' to 24.
                    If BatchProcessor.IncomeRatings(index) >= 0 And BatchProcessor.IncomeRatings(index) <= 20 Then
                    ElseIf BatchProcessor.IncomeRatings(index) >= 21 And BatchProcessor.IncomeRatings(index) <= 30 Then
                        threshold += 1
                    ElseIf BatchProcessor.IncomeRatings(index) >= 31 And BatchProcessor.IncomeRatings(index) <= 40 Then
                        threshold += 2
                    ElseIf BatchProcessor.IncomeRatings(index) >= 41 And BatchProcessor.IncomeRatings(index) <= 50 Then
                        threshold += 4
                    ElseIf BatchProcessor.IncomeRatings(index) >= 51 And BatchProcessor.IncomeRatings(index) <= 60 Then
                        threshold += 6
                    ElseIf BatchProcessor.IncomeRatings(index) >= 61 And BatchProcessor.IncomeRatings(index) <= 70 Then
                        threshold += 8
                    ElseIf BatchProcessor.IncomeRatings(index) >= 71 And BatchProcessor.IncomeRatings(index) <= 80 Then
                        threshold += 10
                    ElseIf BatchProcessor.IncomeRatings(index) >= 81 And BatchProcessor.IncomeRatings(index) <= 100 Then
                        threshold += 20
                    End If
                    ' Credit, agility and expense all give nothing up to 30, unlike income, whose
                    ' empty band ends at 20.
                    If BatchProcessor.CreditRatings(index) >= 0 And BatchProcessor.CreditRatings(index) <= 30 Then
                    ElseIf BatchProcessor.CreditRatings(index) >= 31 And BatchProcessor.CreditRatings(index) <= 40 Then
                        threshold += 1
                    ElseIf BatchProcessor.CreditRatings(index) >= 41 And BatchProcessor.CreditRatings(index) <= 50 Then
                        threshold += 3
                    ElseIf BatchProcessor.CreditRatings(index) >= 51 And BatchProcessor.CreditRatings(index) <= 60 Then
                        threshold += 4
                    ElseIf BatchProcessor.CreditRatings(index) >= 61 And BatchProcessor.CreditRatings(index) <= 70 Then
                        threshold += 6
                    ElseIf BatchProcessor.CreditRatings(index) >= 71 And BatchProcessor.CreditRatings(index) <= 80 Then
                        threshold += 7
                    ElseIf BatchProcessor.CreditRatings(index) >= 81 And BatchProcessor.CreditRatings(index) <= 100 Then
                        threshold += 8
                    End If
                    If BatchProcessor.Agility(index) >= 0 And BatchProcessor.Agility(index) <= 30 Then
                    ElseIf BatchProcessor.Agility(index) >= 31 And BatchProcessor.Agility(index) <= 40 Then
                        threshold += 2
                    ElseIf BatchProcessor.Agility(index) >= 41 And BatchProcessor.Agility(index) <= 50 Then
                        threshold += 4
                    ElseIf BatchProcessor.Agility(index) >= 51 And BatchProcessor.Agility(index) <= 60 Then
                        threshold += 6
                    ElseIf BatchProcessor.Agility(index) >= 61 And BatchProcessor.Agility(index) <= 70 Then
                        threshold += 7
                    ElseIf BatchProcessor.Agility(index) >= 71 And BatchProcessor.Agility(index) <= 80 Then
                        threshold += 10
                    ElseIf BatchProcessor.Agility(index) >= 81 And BatchProcessor.Agility(index) <= 100 Then
                        threshold += 12
                    End If
                    If BatchProcessor.ExpenseRatings(index) >= 0 And BatchProcessor.ExpenseRatings(index) <= 30 Then
                    ElseIf BatchProcessor.ExpenseRatings(index) >= 31 And BatchProcessor.ExpenseRatings(index) <= 40 Then
                        threshold += 1
                    ElseIf BatchProcessor.ExpenseRatings(index) >= 41 And BatchProcessor.ExpenseRatings(index) <= 50 Then
                        threshold += 3
                    ElseIf BatchProcessor.ExpenseRatings(index) >= 51 And BatchProcessor.ExpenseRatings(index) <= 60 Then
                        threshold += 4
                    ElseIf BatchProcessor.ExpenseRatings(index) >= 61 And BatchProcessor.ExpenseRatings(index) <= 70 Then
                        threshold += 6
                    ElseIf BatchProcessor.ExpenseRatings(index) >= 71 And BatchProcessor.ExpenseRatings(index) <= 80 Then
                        threshold += 7
                    ElseIf BatchProcessor.ExpenseRatings(index) >= 81 And BatchProcessor.ExpenseRatings(index) <= 100 Then
                        threshold += 8
                    End If
                    ' Owning a booked studio and owning a manufacturer each add 10 once, found by
                    ' the same bounded scans as ComputeValue. With a studio the example threshold
                    ' reaches 34, so a slot needs an awq value of at least 36.
                    i = 0
                    Do
                        If RecordStore.BookedStudioNames(i) <> String.Empty And RecordStore.BookedStudioOwners(i) = BatchProcessor.AccountCodes(index) Then
                            threshold += 10
                            Exit Do
                        End If
                        i += 1
                    Loop Until i > 270
                    i = 0
                    Do
                        If RecordStore.ManufacturerNames(i) <> String.Empty And RecordStore.ManufacturerOwners(i) = BatchProcessor.AccountCodes(index) Then
                            threshold += 10
                            Exit Do
                        End If
                        i += 1
                    Loop Until i > 170
                    ' attempts counts failed picks: six failures (attempts 0 through 5) end the
                    ' loop, and a success forces it to 6 to leave at once.
                    Do While attempts <= 5
                        ' RandomBetween's result minus 1 is the grid column; if it returns 1 to
                        ' 10, slot covers 0 to 9. The same slot indexes awq, awp, UnitTextGrid and
                        ' UnitValueGrid.
                        slot = CInt(ScoreHelpers.RandomBetween(1, 10) - 1)
                        ' A slot is accepted when its awq value exceeds the threshold by at least
                        ' 2; a higher threshold means fewer slots qualify and a greater chance of
                        ' using up the attempts.
                        available = RecordStore.awq(slot) - 2
                        If available >= threshold Then
                            amount = 0
                            ' Each held unit is worth 20,000 before the UnitSlot5 multiplier: 3
                            ' units give 60,000, and with UnitSlot5 = 150 the posted amount is
                            ' 9,000,000. The product 2000000 * HeldQuantities is Integer
                            ' arithmetic, so more than 1,073 held units overflow and, under VB's
                            ' default checking, raise OverflowException into the Catch.
                            amount = CLng((2000000 * HeldQuantities(index)) / 100)
                            ' When the slot's text in UnitTextGrid already matches awp, the held
                            ' quantity is added to the existing UnitValueGrid value; otherwise the
                            ' slot is relabelled with awp and its value replaced by the held
                            ' quantity.
                            If RecordStore.awp(slot) = BatchProcessor.UnitTextGrid(index, slot) Then
                                BatchProcessor.UnitValueGrid(index, slot) += HeldQuantities(index)
                                ' The posting passes amount times UnitSlot5, so a UnitSlot5 of 0,
                                ' as stored when ComputeValue failed, posts 0.
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(index), StringDecoder.GetString(1203325341), amount * BatchProcessor.UnitSlot5(index), String.Empty, StringDecoder.GetString(1203295817))
                                ' Only account index 0 gets the SessionTables.fe call. Its text
                                ' joins the quantity, the slot text, the formatted UnitSlot5 and
                                ' the formatted posted amount with decoded strings.
                                If index = 0 Then
                                    SessionTables.fe(1, 1, StringDecoder.GetString(1203295844), StringDecoder.GetString(1203295864) & HeldQuantities(index) & StringDecoder.GetString(1203296136) & BatchProcessor.UnitTextGrid(index, slot) & StringDecoder.GetString(1203296163) & ScoreHelpers.FormatNumber(BatchProcessor.UnitSlot5(index)) & StringDecoder.GetString(1203296073) & ScoreHelpers.FormatNumber(amount * BatchProcessor.UnitSlot5(index)) & StringDecoder.GetString(1203347105), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203296099), False, String.Empty, String.Empty)
                                End If
                                ' HeldQuantities is cleared only after the message because the
                                ' message text reads it.
                                HeldQuantities(index) = 0
                                attempts = 6
                            Else
                                ' Replacing rather than adding discards any quantity the slot held
                                ' under its previous text.
                                BatchProcessor.UnitTextGrid(index, slot) = RecordStore.awp(slot)
                                BatchProcessor.UnitValueGrid(index, slot) = HeldQuantities(index)
                                ' Same posting and message as the matching branch; only the grid
                                ' update differs.
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(index), StringDecoder.GetString(1203325341), amount * BatchProcessor.UnitSlot5(index), String.Empty, StringDecoder.GetString(1203295817))
                                If index = 0 Then
                                    SessionTables.fe(1, 1, StringDecoder.GetString(1203295844), StringDecoder.GetString(1203295864) & HeldQuantities(index) & StringDecoder.GetString(1203296136) & BatchProcessor.UnitTextGrid(index, slot) & StringDecoder.GetString(1203296163) & ScoreHelpers.FormatNumber(BatchProcessor.UnitSlot5(index)) & StringDecoder.GetString(1203296073) & ScoreHelpers.FormatNumber(amount * BatchProcessor.UnitSlot5(index)) & StringDecoder.GetString(1203347105), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203296099), False, String.Empty, String.Empty)
                                End If
                                HeldQuantities(index) = 0
                                attempts = 6
                            End If
                        Else
                            ' A rejected pick changes nothing but the counter, so a retry may draw
                            ' the same slot again.
                            attempts += 1
                        End If
                    Loop
                End If
            Next
        Catch ex As Exception
            ' An exception stops the pass: accounts after the failing index keep their
            ' HeldQuantities for the next call.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203295909) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            i = 0
            slot = 0
            threshold = 0
            attempts = 0
        End Try
    End Sub
    ''' <summary>
    ''' Visits each account index from 1 to RecordStore.MaxIndex with a non-empty code and rolls a
    ''' chance event whose odds and size depend on UnitSlot5. When it fires, the amount is
    ''' subtracted from UnitSlot3 and added to UnitSlot2, UnitSlot4 and HeldQuantities, and an
    ''' inactive account is marked active with a SessionTables.fe call. For accounts whose four
    ''' ratings average 70 or more, the event is cancelled when UnitSlot3 plus the amount would
    ''' reach 70.
    ''' </summary>
    Public Sub ApplyRandomLosses()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim amount As Integer = 0
        Dim average As Integer = 0
        Dim roll As Integer = 0
        Dim triggered As Boolean = False
        Dim lossValue As Long = 0
        Try
            ' Starting at 1 leaves account index 0 out of this method, though ProcessPendingTrades
            ' does visit index 0.
            For index = 1 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(index) <> String.Empty Then
                    ' triggered and amount are cleared for each account so a previous account's
                    ' event cannot carry over.
                    triggered = False
                    amount = 0
                    ' Only a UnitSlot5 of 70 or more can trigger; below 70 no band matches. Higher
                    ' bands widen the roll range, so if RandomBetween is uniform over its bounds,
                    ' the chance of hitting 5 falls from 1 in 8 to 1 in 15. The amount range also
                    ' narrows, from 5 to 20 down to 1 to 5.
                    If BatchProcessor.UnitSlot5(index) >= 70 And BatchProcessor.UnitSlot5(index) <= 125 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 8))
                        If roll = 5 Then
                            triggered = True
                            amount = CInt(ScoreHelpers.RandomBetween(5, 20))
                        End If
                    ElseIf BatchProcessor.UnitSlot5(index) >= 126 And BatchProcessor.UnitSlot5(index) <= 150 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 8))
                        If roll = 5 Then
                            triggered = True
                            amount = CInt(ScoreHelpers.RandomBetween(1, 10))
                        End If
                    ElseIf BatchProcessor.UnitSlot5(index) >= 151 And BatchProcessor.UnitSlot5(index) <= 200 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 8))
                        If roll = 5 Then
                            triggered = True
                            amount = CInt(ScoreHelpers.RandomBetween(1, 8))
                        End If
                    ElseIf BatchProcessor.UnitSlot5(index) >= 201 And BatchProcessor.UnitSlot5(index) <= 300 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 9))
                        If roll = 5 Then
                            triggered = True
                            amount = CInt(ScoreHelpers.RandomBetween(1, 8))
                        End If
                    ElseIf BatchProcessor.UnitSlot5(index) >= 301 And BatchProcessor.UnitSlot5(index) <= 400 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 10))
                        If roll = 5 Then
                            triggered = True
                            amount = CInt(ScoreHelpers.RandomBetween(1, 8))
                        End If
                    ElseIf BatchProcessor.UnitSlot5(index) >= 401 And BatchProcessor.UnitSlot5(index) <= 500 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 12))
                        If roll = 5 Then
                            triggered = True
                            amount = CInt(ScoreHelpers.RandomBetween(1, 5))
                        End If
                    ElseIf BatchProcessor.UnitSlot5(index) >= 501 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 15))
                        If roll = 5 Then
                            triggered = True
                            amount = CInt(ScoreHelpers.RandomBetween(1, 5))
                        End If
                    End If
                    If triggered = True Then
                        ' The ratings average uses CInt's round-half-to-even on the Double
                        ' quotient: 70, 70, 70 and 71 average 70.25, which rounds to 70 and is
                        ' enough for the protected path.
                        average = CInt((BatchProcessor.IncomeRatings(index) + BatchProcessor.CreditRatings(index) + BatchProcessor.Agility(index) + BatchProcessor.ExpenseRatings(index)) / 4)
                        If average >= 70 Then
                            ' On the protected path the event is cancelled when UnitSlot3 plus the
                            ' amount reaches 70. For example, UnitSlot3 60 with amount 12 gives 72
                            ' and nothing changes, while amount 8 gives 68 and the loss applies.
                            If (BatchProcessor.UnitSlot3(index) + amount) >= 70 Then
                                triggered = False
                                amount = 0
                            Else
                                ' The same amount leaves UnitSlot3 and is added to UnitSlot4,
                                ' UnitSlot2 and HeldQuantities, so ProcessPendingTrades will later
                                ' try to settle it.
                                BatchProcessor.UnitSlot3(index) = BatchProcessor.UnitSlot3(index) - amount
                                BatchProcessor.UnitSlot4(index) = BatchProcessor.UnitSlot4(index) + amount
                                BatchProcessor.UnitSlot2(index) = BatchProcessor.UnitSlot2(index) + amount
                                HeldQuantities(index) = HeldQuantities(index) + amount
                                ' The message is raised only when UnitIsActive changes from False
                                ' to True, so later events on an already active account update the
                                ' figures without a message; its value is formatted from amount
                                ' times UnitSlot5.
                                If BatchProcessor.UnitIsActive(index) = False Then
                                    BatchProcessor.UnitIsActive(index) = True
                                    SessionTables.fe(1, 1, BatchProcessor.AccountCodes(index) & StringDecoder.GetString(1203296124), BatchProcessor.AccountCodes(index) & StringDecoder.GetString(1203296009) & amount & StringDecoder.GetString(1203296587) & ScoreHelpers.FormatNumber(amount * BatchProcessor.UnitSlot5(index)) & StringDecoder.GetString(1203296540), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(index), StringDecoder.GetString(1203296099), False, String.Empty, String.Empty)
                                End If
                            End If
                        Else
                            ' Below an average of 70 the loss applies with no check on UnitSlot3's
                            ' resulting value.
                            BatchProcessor.UnitSlot3(index) = BatchProcessor.UnitSlot3(index) - amount
                            BatchProcessor.UnitSlot2(index) = BatchProcessor.UnitSlot2(index) + amount
                            BatchProcessor.UnitSlot4(index) = BatchProcessor.UnitSlot4(index) + amount
                            HeldQuantities(index) = HeldQuantities(index) + amount
                            If BatchProcessor.UnitIsActive(index) = False Then
                                BatchProcessor.UnitIsActive(index) = True
                                ' The reported value is 20,000 per unit times UnitSlot5: amount 4
                                ' with UnitSlot5 160 gives 80,000 * 160 = 12,800,000.
                                lossValue = CLng((2000000 * amount) / 100 * BatchProcessor.UnitSlot5(index))
                                SessionTables.fe(1, 1, BatchProcessor.AccountCodes(index) & StringDecoder.GetString(1203296124), BatchProcessor.AccountCodes(index) & StringDecoder.GetString(1203296009) & amount & StringDecoder.GetString(1203296587) & ScoreHelpers.FormatNumber(lossValue) & StringDecoder.GetString(1203296540), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(index), StringDecoder.GetString(1203296099), False, String.Empty, String.Empty)
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Logs with its own decoded prefix; accounts after the failing index are not rolled
            ' this pass.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203296935) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            lossValue = 0
            roll = 0
            amount = 0
            triggered = False
            average = 0
        End Try
    End Sub
    ''' <summary>
    ''' For each active account index from 1 to RecordStore.MaxIndex, finds its claim value and
    ''' draws an interest percentage and a share of the overall profit. It then passes a report to
    ''' SessionTables.fe, posts the profit share as a transaction, and finally adds the interest to
    ''' the claim's ItemValues entry. The profit figure comes from row 0 of GrandTotals and
    ''' CostLedger, so every account in a pass shares the same base profit while drawing its own
    ''' percentage.
    ''' </summary>
    Public Sub AccrueInterest()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim i As Integer = 0
        Dim profit As Long = 0
        Dim penalized As Boolean = False
        Dim roll As Integer = 0
        Dim percent As Integer = 0
        Dim interest As Long = 0
        Dim itemValue As Long = 0
        Dim profitPercent As Integer = 0
        Dim profitShare As Long = 0
        Try
            ' Index 0 is excluded here too. UnitIsActive, set by ApplyRandomLosses, gates the
            ' work, and nothing in this module sets it back to False.
            For index = 1 To RecordStore.MaxIndex
                If BatchProcessor.UnitIsActive(index) = True Then
                    i = 0
                    penalized = False
                    ' Looks up the first Claims entry among indices 0 to 250 that equals this
                    ' account's code; Exit Do keeps the first match, the same entry that the
                    ' update loop further down increases.
                    Do
                        If BatchProcessor.Claims(i) = BatchProcessor.AccountCodes(index) Then
                            itemValue = BatchProcessor.ItemValues(i)
                            Exit Do
                        End If
                        i += 1
                    Loop Until i > 250
                    ' Interest is a whole-number percentage of the claim value, rounded by CLng:
                    ' itemValue 500,000 at 5 percent gives 25,000.
                    percent = CInt(ScoreHelpers.RandomBetween(2, 8))
                    interest = CLng((itemValue * percent) / 100)
                    ' profit is computed the same way for every account. Only a positive profit
                    ' gives a share, drawn as a percentage from RandomBetween(10, 25): profit
                    ' 1,000,000 at 12 percent yields 120,000.
                    profit = BatchProcessor.GrandTotals(0, 2) - BatchProcessor.CostLedger(0, 2)
                    If profit > 0 Then
                        profitPercent = CInt(ScoreHelpers.RandomBetween(10, 25))
                    Else
                        profitPercent = 0
                    End If
                    If profitPercent > 0 Then
                        profitShare = CLng((profit * profitPercent) / 100)
                    Else
                        profitShare = 0
                    End If
                    ' When the roll hits 5, the account is marked penalized and the profit share
                    ' drops by 1, so 120,000 becomes 119,999.
                    roll = CInt(ScoreHelpers.RandomBetween(1, 8))
                    If roll = 5 Then
                        penalized = True
                        percent -= 1
                        profitShare -= 1
                    End If
                    ' The two reports differ in their decoded lead-in text and in the claim figure
                    ' shown: the penalized one shows interest alone, the other shows itemValue
                    ' plus interest.
                    If penalized = True Then
                        SessionTables.fe(1, 1, BatchProcessor.AccountCodes(index) & StringDecoder.GetString(1203296843), BatchProcessor.AccountCodes(index) & StringDecoder.GetString(1203296859) & ScoreHelpers.FormatNumber(BatchProcessor.GrandTotals(0, 2)) & StringDecoder.GetString(1203297035) & ScoreHelpers.FormatNumber(BatchProcessor.CostLedger(0, 2)) & StringDecoder.GetString(1203297084) & ScoreHelpers.FormatNumber(profit) & StringDecoder.GetString(1203297482) & ScoreHelpers.FormatNumber(itemValue) & StringDecoder.GetString(1203297436) & ScoreHelpers.FormatNumber(interest) & StringDecoder.GetString(1203297447) & ScoreHelpers.FormatNumber(profitShare), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(index), StringDecoder.GetString(1203296099), False, String.Empty, String.Empty)
                    ElseIf penalized = False Then
                        SessionTables.fe(1, 1, BatchProcessor.AccountCodes(index) & StringDecoder.GetString(1203296843), BatchProcessor.AccountCodes(index) & StringDecoder.GetString(1203297382) & ScoreHelpers.FormatNumber(BatchProcessor.GrandTotals(0, 2)) & StringDecoder.GetString(1203297035) & ScoreHelpers.FormatNumber(BatchProcessor.CostLedger(0, 2)) & StringDecoder.GetString(1203297084) & ScoreHelpers.FormatNumber(profit) & StringDecoder.GetString(1203297482) & ScoreHelpers.FormatNumber(itemValue) & StringDecoder.GetString(1203297436) & ScoreHelpers.FormatNumber(itemValue + interest) & StringDecoder.GetString(1203297447) & ScoreHelpers.FormatNumber(profitShare), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(index), StringDecoder.GetString(1203296099), False, String.Empty, String.Empty)
                    End If
                    ' The share is posted for the account whatever the roll, including a share of
                    ' 0 when profit is not positive.
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(index), StringDecoder.GetString(1203325200), profitShare, StringDecoder.GetString(1203325200), StringDecoder.GetString(1203297681))
                    ' Interest is added after posting, so the report above shows the claim value
                    ' from before this pass's increase; with no matching claim the interest is not
                    ' stored anywhere.
                    i = 0
                    Do
                        If BatchProcessor.Claims(i) = BatchProcessor.AccountCodes(index) Then
                            BatchProcessor.ItemValues(i) += interest
                            Exit Do
                        End If
                        i += 1
                    Loop Until i > 250
                End If
            Next
        Catch ex As Exception
            ' A failure leaves accounts after the failing index without interest this pass. An
            ' account that failed after posting keeps its posted share without the ItemValues
            ' increase.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            i = 0
            profit = 0
            percent = 0
            interest = 0
            itemValue = 0
            profitPercent = 0
            profitShare = 0
            roll = 0
            penalized = False
        End Try
    End Sub
End Module
