' Holds the program's shared state as module-level parallel arrays indexed by record position,
' plus a few routines that work on that state. Each routine first sets the current thread's
' culture and UI culture to the same decoded culture name, so later formatting follows it.
' FindAccountIndex maps an account code to the position shared by the per-record arrays.
' AssignStartingNames fills empty names from the GeneratedNames pool and records who took each one
' in Claims, and CalculateCategoryScore folds one row of a category table into a capped score.
' Failures in the clearing and naming routines are written through ScoreHelpers.WriteErrorLog and
' are not rethrown.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Threading.Thread
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media.Animation
Imports System.Security.Cryptography

Partial Module BatchProcessor
    Public TickCount As Long
    ''' <summary>
    ''' Each of these weight and total arrays has four elements, indexes 0 to 3.
    ''' </summary>
    Public QualityWeights(3) As Long, PriceWeights(3) As Long, DemandWeights(3) As Long, SlotFourTotals(3) As Long, RiskWeights(3) As Long
    ''' <summary>
    ''' Six elements, indexes 0 to 5.
    ''' </summary>
    Public ContributionWeights(5) As Long
    ''' <summary>
    ''' Per-record arrays declared with upper bound 40 hold 41 entries, indexes 0 to 40. The same
    ''' index identifies one record across all of them, and AccountCodes supplies the code that
    ''' FindAccountIndex searches to get that index.
    ''' </summary>
    Public AccountCodes(40) As String, PrimaryNames(40) As String, AccountTypes(40) As String,
         TertiaryNames(40) As String, UnitDates(40) As Date, CurrentNames(40) As String, AlternateNames(40) As String
    ''' <summary>
    ''' The skill tables keep 12 columns per record, indexes 0 to 11.
    ''' </summary>
    Public CreditRatings(40) As Integer, IncomeRatings(40) As Integer, ExpenseRatings(40) As Integer,
         Agility(40) As Integer, UnitSkillLevels(40, 11) As Integer, UnitSkillExperience(40, 11) As Integer,
         UnitSkillRanks(40, 11) As Integer, UnitSkillFlags(40, 11) As Integer
    Public UnitTitles(40) As String
    Public UnitCosts(40) As Integer
    Public UnitHealth(40) As Long
    Public UnitMaxHealth(40) As Long
    Public UnitAttack(40) As Long
    Public UnitDefense(40) As Long
    Public UnitSpeed(40) As Long
    Public UnitMagic(40) As Long
    Public UnitLuck(40) As Long
    Public UnitGold(40) As Long
    Public UnitKills(40) As Long
    Public UnitDeaths(40) As Long
    Public UnitWins(40) As Long
    Public UnitLosses(40) As Long
    Public UnitDraws(40) As Long
    Public UnitTurnsPlayed(40) As Long
    Public UnitGamesPlayed(40) As Long
    Public UnitBestScore(40) As Long
    Public BalanceTotals(40) As Long
    ''' <summary>
    ''' These two-dimensional ledgers give each record three columns, indexes 0 to 2.
    ''' </summary>
    Public History01(40, 2) As Long
    Public DebitTotals(40, 2) As Long
    Public CreditTotals(40, 2) As Long
    Public History04(40, 2) As Long
    Public DeferredDebits(40, 2) As Long
    Public DeferredCredits(40, 2) As Long
    Public AdjustedDebits(40, 2) As Long
    Public AdjustedCredits(40, 2) As Long
    Public History09(40, 2) As Long
    Public History10(40, 2) As Long
    Public History11(40, 2) As Long
    Public History12(40, 2) As Long
    Public History13(40, 2) As Long
    Public History14(40, 2) As Long
    Public ClearingDebits(40, 2) As Long
    Public ClearingCredits(40, 2) As Long
    Public History17(40, 2) As Long
    Public History18(40, 2) As Long
    Public AccruedDebits(40, 2) As Long
    Public AccruedCreditsFirst(40, 2) As Long
    Public AccruedCreditsSecond(40, 2) As Long
    Public History22(40, 2) As Long
    Public History23(40, 2) As Long
    Public ChargebackDebits(40, 2) As Long
    Public DepreciationLedger(40, 2) As Long
    Public History26(40, 2) As Long
    Public History27(40, 2) As Long
    Public History28(40, 2) As Long
    Public History29(40, 2) As Long
    Public ExpenseDebits(40, 2) As Long
    Public AdjustmentLedger(40, 2) As Long
    Public History32(40, 2) As Long
    Public DiscountCredits(40, 2) As Long
    Public BonusLedger(40, 2) As Long
    Public CommissionDebits(40, 2) As Long
    Public GrandTotals(40, 2) As Long
    Public CostLedger(40, 2) As Long
    Public UnitTags(40) As String
    Public UnitMeta1(40) As Integer
    Public StaffLevels(40) As Integer
    Public MachineLevels(40) As Integer
    Public StorageLevels(40) As Integer
    Public MarketingLevels(40) As Integer
    Public ResearchLevels(40) As Integer
    Public ExpansionLevels(40) As Integer
    Public BaseValues(40) As Long
    ''' <summary>
    ''' Each category table gives every record four inputs, columns 0 to 3. CalculateCategoryScore
    ''' weights these inputs by column, and EnsureDefaultCategory checks row 0 of all five tables.
    ''' </summary>
    Public CategoryScoresA(40, 3) As Integer
    Public CategoryScoresB(40, 3) As Integer
    Public CategoryScoresC(40, 3) As Integer
    Public CategoryScoresD(40, 3) As Integer
    Public CategoryScoresE(40, 3) As Integer
    Public UnitNotes1(40) As String
    Public UnitNotes2(40) As String
    Public UnitNotes3(40) As String
    Public UnitNotes4(40) As String
    Public UnitNotes5(40) As String
    Public UnitNotes6(40) As String
    Public Incomes(40) As Long
    Public Bonuses(40) As Long
    Public DemandTotals(40) As Long
    Public Interests(40) As Long
    Public Expenses(40) As Long
    Public UnitStamp6(40) As Long
    Public UnitCode(40) As String
    Public UnitCodeTime(40) As Long
    Public UnitCodeAlternate(40) As String
    Public UnitCodeAlternateTime(40) As Long
    Public UnitLabel(40) As String
    Public UnitLabelTime(40) As Long
    Public UnitSummary(40) As String
    Public UnitIsActive(40) As Boolean
    Public UnitSlot1(40) As Integer
    Public UnitSlot2(40) As Integer
    Public UnitSlot3(40) As Integer
    Public UnitSlot4(40) As Integer
    Public UnitSlot5(40) As Integer
    ''' <summary>
    ''' Ten text and value columns per record, indexes 0 to 9.
    ''' </summary>
    Public UnitTextGrid(40, 9) As String
    Public UnitValueGrid(40, 9) As Integer
    ''' <summary>
    ''' Holds 501 lines for each of the 41 records, and ClearLogLines empties it in a single call.
    ''' </summary>
    Public LogLines(40, 500) As String
    Public FirstPercent As Integer
    Public RoundNumber As Integer
    Public ThirdPercent As Integer
    Public FourthPercent As Integer
    Public ChoiceLabel1(3) As String
    Public ChoiceLabel2(3) As String
    Public ChoiceLabel3(3) As String
    Public ChoiceLabel4(3) As String
    Public ChoiceCount(3) As Integer
    Public ChoiceStamp(3) As Long
    Public ChoiceWeight1(3) As Integer
    Public ChoiceWeight2(3) As Integer
    Public ChoiceWeight3(3) As Integer
    ''' <summary>
    ''' 1001 entries each, indexes 0 to 1000.
    ''' </summary>
    Public EntryTimes(1000) As Date
    Public EntryNames(1000) As String
    Public LastStatus As Integer
    ''' <summary>
    ''' LoadLabelTable fills these entries one by one, from 0 to 20.
    ''' </summary>
    Public LabelTable(20) As String
    ''' <summary>
    ''' This is the pool that AssignStartingNames draws from. Only indexes 1 to 250 are read there,
    ''' and an empty entry counts as absent.
    ''' </summary>
    Public GeneratedNames(250) As String
    Public ItemDates(250) As Date
    Public ItemCodes(250) As String
    Public ItemDescriptions(250) As String
    Public BaseScores(250) As Integer
    Public ItemStock(250) As Integer
    Public ItemLevels(250) As Integer
    Public ItemFlags(250) As Integer
    Public ItemRanks(250) As Integer
    ''' <summary>
    ''' Claims(j) holds the account code of the record that took GeneratedNames(j). An empty entry
    ''' means that name is still free.
    ''' </summary>
    Public Claims(250) As String
    Public ItemSlots(250) As Integer
    Public ItemCharges(250) As Integer
    Public ItemValues(250) As Long
    Public ItemWeights(250) As Long
    Public ChoiceTexts(20) As String


    Public PlayerName As String
    Public SaveDirectory As String
    Public SaveFileName As String
    Public LastMessage As String

    ''' <summary>
    ''' Resets every cell of the two-dimensional LogLines to Nothing. Array.Clear treats the array
    ''' as flat, so starting at the lower bound and using the total Length covers all 41 by 501
    ''' cells.
    ''' </summary>
    Public Sub ClearLogLines()
        ' Sets the thread culture before any other work, as every routine in this module does. The
        ' True argument keeps the user's overrides of that culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            System.Array.Clear(LogLines, LogLines.GetLowerBound(0), LogLines.Length)
        Catch ex As Exception
            ' Logs the message and the full exception text. The exception is swallowed, so the
            ' caller gets no sign that clearing failed.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' For each record from 1 to RecordStore.MaxIndex that has no primary name, picks a random free
    ''' name from GeneratedNames and claims the first pool entry with that text. The claim is made
    ''' before the next record is handled, so the next record's candidate list no longer includes
    ''' that entry.
    ''' </summary>
    Public Sub AssignStartingNames()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim p As Integer = 0 'random number
        Dim l As Integer = 0
        ' Compact list of free names, filled from slot 0 upward. After the scan, slots 0 to k-1
        ' hold the k candidates.
        Dim candidateNames(250) As String
        Try
            ' Index 0 is skipped, so record 0 never receives a generated name here.
            For i = 1 To RecordStore.MaxIndex
                If PrimaryNames(i) = String.Empty Then
                    ' The candidates are rebuilt for each record because an earlier assignment may
                    ' have claimed a name and changed the free set.
                    k = 0
                    p = 0
                    l = 0
                    For l = 0 To 250
                        candidateNames(l) = String.Empty
                    Next
                    ' Only pool entries that are non-empty and unclaimed are counted in k.
                    For j = 1 To 250
                        If GeneratedNames(j) <> String.Empty And Claims(j) = String.Empty Then
                            k = k + 1
                            ' Appends at the first empty slot. Since only non-empty names go in,
                            ' this amounts to writing at index k-1.
                            For l = 0 To 250
                                If candidateNames(l) = String.Empty Then
                                    candidateNames(l) = GeneratedNames(j)
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    ' With no free names, the record keeps its empty name and the loop moves on to
                    ' the next record.
                    If k > 0 Then
                        ' Shifts the draw down by one to address the zero-based candidate slots.
                        ' For example, with k = 3 a draw of 2 picks candidateNames(1).
                        p = ScoreHelpers.RandomBetween(1, k) - 1
                        PrimaryNames(i) = candidateNames(p)
                        ' CurrentNames starts out equal to the newly assigned primary name.
                        CurrentNames(i) = PrimaryNames(i)
                        ' Marks the first pool entry whose text matches the chosen name, so later
                        ' records see it as taken.
                        For j = 1 To 250
                            If GeneratedNames(j) = candidateNames(p) Then
                                Claims(j) = AccountCodes(i)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
            j = 0
            l = 0
            k = 0
            candidateNames = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns a weighted sum of one record's four inputs from the chosen category table, rounded
    ''' up and capped at 100. Tables A to D weight the columns 4, 3, 2 and 0.5, while table E uses
    ''' 3, 1, 1 and 0.5. For inputs 10, 5, 3 and 7 in table A: 40 + 15 + 6 = 61, plus 3.5 gives
    ''' 64.5, which rounds up to 65. A category that matches none of the five returns 0. With only
    ''' Try/Finally, any exception, such as an index outside 0 to 40, reaches the caller.
    ''' </summary>
    Public Function CalculateCategoryScore(ByVal index As Integer, ByVal category As String) As Integer
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim result As Integer
        Dim score As Integer = 0
        Try
            If category = StringDecoder.GetString(1203356319) Then
                score = score + (CategoryScoresC(index, 0) * 4)
                score = score + (CategoryScoresC(index, 1) * 3)
                score = score + (CategoryScoresC(index, 2) * 2)
                ' Math.Ceiling is applied after adding the half-weighted column, so a .5 fraction
                ' rounds up to the next whole number before it is stored as an Integer.
                score = Math.Ceiling(score + (CategoryScoresC(index, 3) * 0.5))
                ' The score is clamped only from above, so negative inputs can give a negative
                ' score.
                If score > 100 Then
                    score = 100
                End If
            ElseIf category = StringDecoder.GetString(1203324663) Then
                score = score + (CategoryScoresA(index, 0) * 4)
                score = score + (CategoryScoresA(index, 1) * 3)
                score = score + (CategoryScoresA(index, 2) * 2)
                score = Math.Ceiling(score + (CategoryScoresA(index, 3) * 0.5))
                If score > 100 Then
                    score = 100
                End If
            ElseIf category = StringDecoder.GetString(1203324551) Then
                score = score + (CategoryScoresB(index, 0) * 4)
                score = score + (CategoryScoresB(index, 1) * 3)
                score = score + (CategoryScoresB(index, 2) * 2)
                score = Math.Ceiling(score + (CategoryScoresB(index, 3) * 0.5))
                If score > 100 Then
                    score = 100
                End If
            ElseIf category = StringDecoder.GetString(1203310083) Then
                score = score + (CategoryScoresD(index, 0) * 4)
                score = score + (CategoryScoresD(index, 1) * 3)
                score = score + (CategoryScoresD(index, 2) * 2)
                score = Math.Ceiling(score + (CategoryScoresD(index, 3) * 0.5))
                If score > 100 Then
                    score = 100
                End If
            ElseIf category = StringDecoder.GetString(1203324566) Then
                ' Table E gives less weight to columns 0 to 2 than the other four tables do, so
                ' the same inputs produce a smaller score.
                score = score + (CategoryScoresE(index, 0) * 3)
                score = score + (CategoryScoresE(index, 1) * 1)
                score = score + (CategoryScoresE(index, 2) * 1)
                score = Math.Ceiling(score + (CategoryScoresE(index, 3) * 0.5))
                If score > 100 Then
                    score = 100
                End If
            End If
            result = score
        Finally
            score = 0
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Adds all twenty inputs of row 0 across the five category tables. When the sum is zero, calls
    ''' SessionTables.fe with fixed decoded arguments and AccountCodes(0). Row 0 is the only row
    ''' checked, and any exception reaches the caller.
    ''' </summary>
    Public Sub EnsureDefaultCategory()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim p As Integer = 0
        Try
            p = CategoryScoresA(0, 0) + CategoryScoresA(0, 1) + CategoryScoresA(0, 2) + CategoryScoresA(0, 3)
            p = p + CategoryScoresB(0, 0) + CategoryScoresB(0, 1) + CategoryScoresB(0, 2) + CategoryScoresB(0, 3)
            p = p + CategoryScoresC(0, 0) + CategoryScoresC(0, 1) + CategoryScoresC(0, 2) + CategoryScoresC(0, 3)
            p = p + CategoryScoresD(0, 0) + CategoryScoresD(0, 1) + CategoryScoresD(0, 2) + CategoryScoresD(0, 3)
            p = p + CategoryScoresE(0, 0) + CategoryScoresE(0, 1) + CategoryScoresE(0, 2) + CategoryScoresE(0, 3)
            ' A zero sum covers the case where every input is zero, and also the case where
            ' positive and negative values cancel out.
            If p = 0 Then
                SessionTables.fe(1, 1, StringDecoder.GetString(1203324571), StringDecoder.GetString(1203324484), StringDecoder.GetString(1203324783), AccountCodes(0), StringDecoder.GetString(1203355806), False, String.Empty, String.Empty)
            End If
        Finally
            p = 0
        End Try
    End Sub

    ''' <summary>
    ''' Fills all 21 LabelTable slots with decoded strings. Calling it again overwrites them with
    ''' the same values.
    ''' </summary>
    Public Sub LoadLabelTable()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        LabelTable(0) = StringDecoder.GetString(1203324792)
        LabelTable(1) = StringDecoder.GetString(1203324687)
        LabelTable(2) = StringDecoder.GetString(1203324700)
        LabelTable(3) = StringDecoder.GetString(1203324711)
        LabelTable(4) = StringDecoder.GetString(1203324715)
        LabelTable(5) = StringDecoder.GetString(1203324734)
        LabelTable(6) = StringDecoder.GetString(1203325128)
        LabelTable(7) = StringDecoder.GetString(1203325150)
        LabelTable(8) = StringDecoder.GetString(1203325163)
        LabelTable(9) = StringDecoder.GetString(1203325176)
        LabelTable(10) = StringDecoder.GetString(1203325069)
        LabelTable(11) = StringDecoder.GetString(1203325074)
        LabelTable(12) = StringDecoder.GetString(1203344883)
        LabelTable(13) = StringDecoder.GetString(1203325093)
        LabelTable(14) = StringDecoder.GetString(1203344775)
        LabelTable(15) = StringDecoder.GetString(1203325097)
        LabelTable(16) = StringDecoder.GetString(1203344778)
        LabelTable(17) = StringDecoder.GetString(1203325118)
        LabelTable(18) = StringDecoder.GetString(1203344868)
        LabelTable(19) = StringDecoder.GetString(1203324994)
        LabelTable(20) = StringDecoder.GetString(1203325015)
    End Sub

    ''' <summary>
    ''' Performs a linear search over AccountCodes from 0 to RecordStore.MaxIndex and returns the
    ''' first matching position. A code that matches nothing returns 0, and callers cannot tell that
    ''' result apart from a match at index 0.
    ''' </summary>
    Public Function FindAccountIndex(ByVal code As String) As Integer 'Get position in list
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim position As Integer = 0
        Dim j As Integer = 0
        For j = 0 To RecordStore.MaxIndex
            If code = AccountCodes(j) Then
                position = j
                Exit For
            End If
        Next
        Return position
    End Function

End Module
