' Posts one transaction amount to the running ledgers of a single account. PostTransaction looks
' for the first index whose AccountCodes entry equals the given code and, for index 0 only, writes
' a dated log line. It then routes the amount by category. Some categories take a fee at a rate
' chosen by the account's type and post the rest, two post the whole amount as income, and the
' remaining ones post it as a cost that lowers the balance. All ledgers are shared module arrays
' indexed by account, and the thread culture is swapped for the call and put back in Finally.
Imports System.Globalization
Imports System.Threading

Partial Module BatchProcessor
#Region "Declarations"

#End Region

    ''' <summary>
    ''' Callers get no return value and no exception, so success and failure look the same; a
    ''' failure shows only as a line written by ScoreHelpers.WriteErrorLog. amount is passed ByVal,
    ''' so the fee deduction inside changes only the local copy and never the caller's variable.
    ''' </summary>
    Public Sub PostTransaction(ByVal accountCode As String, ByVal category As String, ByVal amount As Long, ByVal reference As String, ByVal note As String)
        ' The thread culture is fixed so that the "/" separators in the log date and the output of
        ' ScoreHelpers.FormatNumber are the same on every machine. The caller's setting is
        ' restored on exit.
        Dim savedCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim savedUICulture As CultureInfo = Thread.CurrentThread.CurrentUICulture
        ' Passing False as useUserOverride ignores any regional settings a user has customised on
        ' the machine, so only the stock en-GB separators and formats apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", False)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", False)
        ' These locals are declared outside the Try so that the Finally block can reach them.
        Dim accountIndex As Integer = 0
        Dim slot As Integer = 0
        Dim fee As Long = 0
        ' accountType stays empty unless a matching account is found. If AccountTypes holds
        ' anything other than A, B, C or D, no inner Case fires in the fee-bearing branches, fee
        ' stays 0 and the whole amount is posted as net.
        Dim accountType As String = String.Empty
        Try
            ' Linear scan over every index up to RecordStore.MaxIndex inclusive. Only the first
            ' index whose code equals accountCode is used, because every matched path ends in Exit
            ' Sub or the Exit For below. A duplicate code later in AccountCodes therefore never
            ' receives postings, and an unknown code matches nothing, so the method returns with
            ' no ledger changed.
            For accountIndex = 0 To RecordStore.MaxIndex
                ' VB string equality treats Nothing and an empty string as equal, so an
                ' accountCode of Nothing or empty matches the first AccountCodes entry that is
                ' Nothing or empty.
                If accountCode = AccountCodes(accountIndex) Then
                    accountType = AccountTypes(accountIndex)
                    fee = 0
                    ' Only the account at index 0 gets a log entry; postings to any other account
                    ' write nothing into EntryNames or EntryTimes.
                    If accountIndex = 0 Then
                        ' Slots 0 to 1000 are searched in order and the first free one is filled,
                        ' so the log holds at most 1001 lines. Once all of them are in use, the
                        ' entry is dropped silently and the posting still goes ahead. Because of
                        ' VB string equality, an unassigned slot holding Nothing also counts as
                        ' free.
                        For slot = 0 To 1000
                            If EntryNames(slot) = String.Empty Then
                                ' The line is the two-digit day, month and year, a colon, the
                                ' formatted amount, a colon and then the note. The amount logged
                                ' is the gross value passed in, because the fee is only deducted
                                ' later in the category branches. EntryTimes receives
                                ' RecordStore.Now2 at the same slot index, so the two arrays stay
                                ' paired by slot.
                                EntryNames(slot) = RecordStore.Now2.ToString("dd/MM/yy") & ":" & ScoreHelpers.FormatNumber(amount) & ":" & note
                                EntryTimes(slot) = RecordStore.Now2
                                Exit For
                            End If
                        Next
                    End If
                    ' The category label must equal one of the literal strings below. A label that
                    ' matches none falls through End Select to the Exit For: the account is found
                    ' but no ledger changes, although index 0 has already had its log line
                    ' written.
                    Select Case category
                        ' The four categories from here take their fee from the GeneralRate
                        ' values. Each one deducts the fee, adds it to its own fee ledger, then
                        ' adds the net to History01, to one further ledger, to GrandTotals and to
                        ' BalanceTotals. In every two-dimensional ledger, columns 0 and 2 are
                        ' raised by the same value and column 1 is never written here. For this
                        ' category the fee goes to AdjustmentLedger and the net to DebitTotals.
                        Case "THEFT SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    ' The rate is applied as a percentage, and CLng rounds to the
                                    ' nearest whole number with exact halves going to the even
                                    ' value. Amount 1234 at rate 5 gives 61.7, so the fee is 62
                                    ' and the net 1172. Amount 250 at rate 1 gives 2.5, so the fee
                                    ' is 2 and the net 248. A rate of 0 leaves the whole amount as
                                    ' net.
                                    fee = CLng(amount * RecordStore.GeneralRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.GeneralRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.GeneralRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.GeneralRateD / 100)
                            End Select : AdjustmentLedger(accountIndex, 0) = AdjustmentLedger(accountIndex, 0) + fee : AdjustmentLedger(accountIndex, 2) = AdjustmentLedger(accountIndex, 2) + fee : amount = amount - fee : History01(accountIndex, 0) = History01(accountIndex, 0) + amount : History01(accountIndex, 2) = History01(accountIndex, 2) + amount : DebitTotals(accountIndex, 0) = DebitTotals(accountIndex, 0) + amount : DebitTotals(accountIndex, 2) = DebitTotals(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        ' Same pattern as the branch above, with the fee going to History32 and
                        ' the net to CreditTotals.
                        Case "EXTORTION SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.GeneralRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.GeneralRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.GeneralRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.GeneralRateD / 100)
                            End Select : History32(accountIndex, 0) = History32(accountIndex, 0) + fee : History32(accountIndex, 2) = History32(accountIndex, 2) + fee : amount = amount - fee : History01(accountIndex, 0) = History01(accountIndex, 0) + amount : History01(accountIndex, 2) = History01(accountIndex, 2) + amount : CreditTotals(accountIndex, 0) = CreditTotals(accountIndex, 0) + amount : CreditTotals(accountIndex, 2) = CreditTotals(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        ' Same pattern, with the fee going to DiscountCredits and the net to
                        ' DeferredDebits.
                        Case "EXTORTION BY FORCE SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.GeneralRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.GeneralRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.GeneralRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.GeneralRateD / 100)
                            End Select : DiscountCredits(accountIndex, 0) = DiscountCredits(accountIndex, 0) + fee : DiscountCredits(accountIndex, 2) = DiscountCredits(accountIndex, 2) + fee : amount = amount - fee : History01(accountIndex, 0) = History01(accountIndex, 0) + amount : History01(accountIndex, 2) = History01(accountIndex, 2) + amount : DeferredDebits(accountIndex, 0) = DeferredDebits(accountIndex, 0) + amount : DeferredDebits(accountIndex, 2) = DeferredDebits(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        ' Same pattern, with the fee going to BonusLedger and the net to
                        ' DeferredCredits.
                        Case "ROBBERY SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.GeneralRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.GeneralRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.GeneralRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.GeneralRateD / 100)
                            End Select : BonusLedger(accountIndex, 0) = BonusLedger(accountIndex, 0) + fee : BonusLedger(accountIndex, 2) = BonusLedger(accountIndex, 2) + fee : amount = amount - fee : History01(accountIndex, 0) = History01(accountIndex, 0) + amount : History01(accountIndex, 2) = History01(accountIndex, 2) + amount : DeferredCredits(accountIndex, 0) = DeferredCredits(accountIndex, 0) + amount : DeferredCredits(accountIndex, 2) = DeferredCredits(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        ' From here on, the fee-bearing categories use the SpecialRate values and
                        ' all add the fee to CommissionDebits, so that one ledger accumulates fees
                        ' across several categories. Unlike the GeneralRate group, these branches
                        ' do not touch History01. For this category the net goes to
                        ' AdjustedDebits.
                        Case "MURDER SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.SpecialRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.SpecialRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.SpecialRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.SpecialRateD / 100)
                            End Select : CommissionDebits(accountIndex, 0) = CommissionDebits(accountIndex, 0) + fee : CommissionDebits(accountIndex, 2) = CommissionDebits(accountIndex, 2) + fee : amount = amount - fee : AdjustedDebits(accountIndex, 0) = AdjustedDebits(accountIndex, 0) + amount : AdjustedDebits(accountIndex, 2) = AdjustedDebits(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        ' Same SpecialRate pattern, with the net going to AdjustedCredits instead.
                        Case "ASSAULT CAUSING BODILY HARM SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.SpecialRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.SpecialRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.SpecialRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.SpecialRateD / 100)
                            End Select : CommissionDebits(accountIndex, 0) = CommissionDebits(accountIndex, 0) + fee : CommissionDebits(accountIndex, 2) = CommissionDebits(accountIndex, 2) + fee : amount = amount - fee : AdjustedCredits(accountIndex, 0) = AdjustedCredits(accountIndex, 0) + amount : AdjustedCredits(accountIndex, 2) = AdjustedCredits(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        ' This branch and the three after it differ only in the ledger that
                        ' receives the net: History09, History10, History11 and ClearingDebits in
                        ' turn.
                        Case "ASSAULT CAUSING GRIEVOUS INJURY SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.SpecialRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.SpecialRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.SpecialRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.SpecialRateD / 100)
                            End Select : CommissionDebits(accountIndex, 0) = CommissionDebits(accountIndex, 0) + fee : CommissionDebits(accountIndex, 2) = CommissionDebits(accountIndex, 2) + fee : amount = amount - fee : History09(accountIndex, 0) = History09(accountIndex, 0) + amount : History09(accountIndex, 2) = History09(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        Case "ASSAULT BY BEATING SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.SpecialRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.SpecialRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.SpecialRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.SpecialRateD / 100)
                            End Select : CommissionDebits(accountIndex, 0) = CommissionDebits(accountIndex, 0) + fee : CommissionDebits(accountIndex, 2) = CommissionDebits(accountIndex, 2) + fee : amount = amount - fee : History10(accountIndex, 0) = History10(accountIndex, 0) + amount : History10(accountIndex, 2) = History10(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        Case "ASSAULT WITH INTENT TO COMMIT FELONY SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.SpecialRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.SpecialRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.SpecialRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.SpecialRateD / 100)
                            End Select : CommissionDebits(accountIndex, 0) = CommissionDebits(accountIndex, 0) + fee : CommissionDebits(accountIndex, 2) = CommissionDebits(accountIndex, 2) + fee : amount = amount - fee : History11(accountIndex, 0) = History11(accountIndex, 0) + amount : History11(accountIndex, 2) = History11(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        Case "ASSAULT BY MEANS OF DANGEROUS WEAPONS SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.SpecialRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.SpecialRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.SpecialRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.SpecialRateD / 100)
                            End Select : CommissionDebits(accountIndex, 0) = CommissionDebits(accountIndex, 0) + fee : CommissionDebits(accountIndex, 2) = CommissionDebits(accountIndex, 2) + fee : amount = amount - fee : ClearingDebits(accountIndex, 0) = ClearingDebits(accountIndex, 0) + amount : ClearingDebits(accountIndex, 2) = ClearingDebits(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        ' The assault and affray categories carry no fee. The full amount goes to
                        ' History12 (History13 for affray), to GrandTotals and to BalanceTotals,
                        ' and fee is not read.
                        Case "ASSAULT SIMPLE COMPOUNDING"
                            History12(accountIndex, 0) = History12(accountIndex, 0) + amount : History12(accountIndex, 2) = History12(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        Case "AFFRAY SIMPLE COMPOUNDING"
                            History13(accountIndex, 0) = History13(accountIndex, 0) + amount : History13(accountIndex, 2) = History13(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        ' SpecialRate fee again, after the two fee-free branches; the fee goes to
                        ' CommissionDebits and the net to History14.
                        Case "EXTREME CASES OF PHYSICAL ASSAULT SIMPLE COMPOUNDING"
                            Select Case accountType
                                Case "A"
                                    fee = CLng(amount * RecordStore.SpecialRateA / 100)
                                Case "B"
                                    fee = CLng(amount * RecordStore.SpecialRateB / 100)
                                Case "C"
                                    fee = CLng(amount * RecordStore.SpecialRateC / 100)
                                Case "D"
                                    fee = CLng(amount * RecordStore.SpecialRateD / 100)
                            End Select : CommissionDebits(accountIndex, 0) = CommissionDebits(accountIndex, 0) + fee : CommissionDebits(accountIndex, 2) = CommissionDebits(accountIndex, 2) + fee : amount = amount - fee : History14(accountIndex, 0) = History14(accountIndex, 0) + amount : History14(accountIndex, 2) = History14(accountIndex, 2) + amount : GrandTotals(accountIndex, 0) = GrandTotals(accountIndex, 0) + amount : GrandTotals(accountIndex, 2) = GrandTotals(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) + amount : Exit Sub
                        ' From here every category is posted as a cost. There is no fee: the full
                        ' amount is added to the category's own ledger and to CostLedger, then
                        ' subtracted from BalanceTotals, and GrandTotals is left unchanged. For
                        ' example, a balance of 5000 with an amount of 800 leaves 4200. For this
                        ' category the ledger is ClearingCredits.
                        Case "RESISTING OFFICERS SIMPLE COMPOUNDING"
                            ClearingCredits(accountIndex, 0) = ClearingCredits(accountIndex, 0) + amount : ClearingCredits(accountIndex, 2) = ClearingCredits(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        ' Same cost pattern, with History17 as the category ledger; the next
                        ' branch uses History18.
                        Case "EVIDENCE BY COMPULSION SIMPLE COMPOUNDING"
                            History17(accountIndex, 0) = History17(accountIndex, 0) + amount : History17(accountIndex, 2) = History17(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        Case "OBSTRUCTING SIMPLE COMPOUNDING"
                            History18(accountIndex, 0) = History18(accountIndex, 0) + amount : History18(accountIndex, 2) = History18(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        ' The two cheating categories each post to three ledgers. AccruedDebits is
                        ' shared by both, and each adds to its own AccruedCredits array (First
                        ' here, Second in the next branch), alongside CostLedger.
                        Case "CHEATING BY PERSONATION SIMPLE COMPOUNDING"
                            AccruedDebits(accountIndex, 0) = AccruedDebits(accountIndex, 0) + amount : AccruedDebits(accountIndex, 2) = AccruedDebits(accountIndex, 2) + amount : AccruedCreditsFirst(accountIndex, 0) = AccruedCreditsFirst(accountIndex, 0) + amount : AccruedCreditsFirst(accountIndex, 2) = AccruedCreditsFirst(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        Case "CHEATING SIMPLE COMPOUNDING"
                            AccruedDebits(accountIndex, 0) = AccruedDebits(accountIndex, 0) + amount : AccruedDebits(accountIndex, 2) = AccruedDebits(accountIndex, 2) + amount : AccruedCreditsSecond(accountIndex, 0) = AccruedCreditsSecond(accountIndex, 0) + amount : AccruedCreditsSecond(accountIndex, 2) = AccruedCreditsSecond(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        ' Same cost pattern, with History22 here and History23 for the domestic
                        ' violence category below.
                        Case "UNLAWFUL ASSEMBLY SIMPLE COMPOUNDING"
                            History22(accountIndex, 0) = History22(accountIndex, 0) + amount : History22(accountIndex, 2) = History22(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        Case "DOMESTIC VIOLENCE OFFENCES SIMPLE COMPOUNDING"
                            History23(accountIndex, 0) = History23(accountIndex, 0) + amount : History23(accountIndex, 2) = History23(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        ' Same cost pattern, with ChargebackDebits here and DepreciationLedger for
                        ' trespass below.
                        Case "FORCIBLE ENTRY SIMPLE COMPOUNDING"
                            ChargebackDebits(accountIndex, 0) = ChargebackDebits(accountIndex, 0) + amount : ChargebackDebits(accountIndex, 2) = ChargebackDebits(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        Case "TRESPASS SIMPLE COMPOUNDING"
                            DepreciationLedger(accountIndex, 0) = DepreciationLedger(accountIndex, 0) + amount : DepreciationLedger(accountIndex, 2) = DepreciationLedger(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        ' HURT, HOUSE BREAKING, HOUSE TRESPASS and VOYEURISM all accumulate in
                        ' ExpenseDebits, so that ledger cannot tell these four categories apart.
                        Case "HURT SIMPLE COMPOUNDING"
                            ExpenseDebits(accountIndex, 0) = ExpenseDebits(accountIndex, 0) + amount : ExpenseDebits(accountIndex, 2) = ExpenseDebits(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        Case "HOUSE BREAKING SIMPLE COMPOUNDING"
                            ExpenseDebits(accountIndex, 0) = ExpenseDebits(accountIndex, 0) + amount : ExpenseDebits(accountIndex, 2) = ExpenseDebits(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        Case "HOUSE TRESPASS SIMPLE COMPOUNDING"
                            ExpenseDebits(accountIndex, 0) = ExpenseDebits(accountIndex, 0) + amount : ExpenseDebits(accountIndex, 2) = ExpenseDebits(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        ' MOLEST, OUTRAGE MODESTE and PERINTAH PERLINDUNGAN each have their own
                        ' ledger (History27, History28 and History29), while VOYEURISM, listed
                        ' between them, shares ExpenseDebits.
                        Case "MOLEST SIMPLE COMPOUNDING"
                            History27(accountIndex, 0) = History27(accountIndex, 0) + amount : History27(accountIndex, 2) = History27(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        Case "OUTRAGE MODESTE SIMPLE COMPOUNDING"
                            History28(accountIndex, 0) = History28(accountIndex, 0) + amount : History28(accountIndex, 2) = History28(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        Case "VOYEURISM SIMPLE COMPOUNDING"
                            ExpenseDebits(accountIndex, 0) = ExpenseDebits(accountIndex, 0) + amount : ExpenseDebits(accountIndex, 2) = ExpenseDebits(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                        Case "PERINTAH PERLINDUNGAN SIMPLE COMPOUNDING"
                            History29(accountIndex, 0) = History29(accountIndex, 0) + amount : History29(accountIndex, 2) = History29(accountIndex, 2) + amount : CostLedger(accountIndex, 0) = CostLedger(accountIndex, 0) + amount : CostLedger(accountIndex, 2) = CostLedger(accountIndex, 2) + amount : BalanceTotals(accountIndex) = BalanceTotals(accountIndex) - amount : Exit Sub
                    End Select
                    ' Reached only when the category matched no Case. Leaving the loop here stops
                    ' the scan after the first matching account code.
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Any exception raised in the Try, including an out-of-range index on one of the
            ' arrays, is logged here and swallowed. Nothing is rolled back, so additions made by
            ' the chained statements before the failure stay in place. The log line for index 0
            ' may also already be written, which means ledgers can be left partly updated.
            ScoreHelpers.WriteErrorLog("Update Computation Data Error: " & ex.Message & Environment.NewLine & ex.ToString)
        Finally
            accountIndex = 0 : slot = 0 : fee = 0 : accountType = Nothing
            ' Finally also runs for every Exit Sub inside the Try and after the Catch, so the
            ' caller's cultures are put back on every path out of the method.
            Thread.CurrentThread.CurrentCulture = savedCulture
            Thread.CurrentThread.CurrentUICulture = savedUICulture
        End Try
    End Sub

End Module
