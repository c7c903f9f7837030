' Loads player records from a file whose lines are each encrypted, fills the shared StockData
' arrays with them, then lists the loaded account codes in AccountComboBox. LoadPlayerFile resets
' the game data and reads the whole file. It then decrypts the non-empty lines to find a start
' marker and an end marker. Each line strictly between the markers goes into the next slot whose
' account code is empty. Fields the file does not carry get fixed starting values, and one value
' is computed by EconomyUpdater from the data just stored. Any exception is logged and swallowed,
' so records imported before the failure stay in place.
Imports System.IO
Imports System.Threading
Imports System.Windows
Imports System.Globalization

Partial Public Class frmNewgame_popup
    Inherits Window

#Region "load data"
    ''' <summary>
    ''' nFile is opened as a file path. Both thread cultures are set from the same resource before
    ''' anything is parsed. Where a StockData field is numeric, VB's implicit conversion of the
    ''' split strings uses CurrentCulture, so decimal and group separators in the file are read
    ''' under this culture. The change stays on the calling thread after the method returns.
    ''' </summary>
    Private Sub LoadPlayerFile(ByVal nFile As String)

        ' Set Thread culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        ' Keeps UI-culture formatting in line with the parsing culture set on the line above.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        ' StartPointChr and EndPointChr are indexes into strLines. Each stays 0 when its marker is
        ' not found, and that zero decides whether the import range below has any lines.
        Dim StartPointChr As Integer = 0
        Dim EndPointChr As Integer = 0
        ' The whole file is held in memory so the marker scan and the import loop can address
        ' lines by position.
        Dim strLines = New List(Of String)()
        ' SpliedPath is declared outside the loops, so after the import it still holds the last
        ' record's fields and can be cleared near the end.
        Dim SpliedPath As String() = Nothing

        ' One Try covers everything from ResetGameData through the combo box refill. Reset happens
        ' before the file is opened, so a missing or unreadable file still leaves the game data
        ' reset.
        Try

            Dim fileReader As StreamReader
            Dim sLine As String = Nothing

            'Setup LoadData
            ResetGameData()

            ' The StreamReader constructor throws if the path cannot be opened, and control goes
            ' straight to the Catch.
            fileReader = New StreamReader(nFile)
            ' Using disposes the reader even when ReadLine throws partway through the file.
            Using (fileReader)
                sLine = fileReader.ReadLine
                ' ReadLine returns Nothing only at end of stream. Blank lines come back as empty
                ' strings and are kept, so line positions match the file.
                While Not sLine Is Nothing
                    strLines.Add(sLine)
                    sLine = fileReader.ReadLine
                End While
            End Using

            ' Get Start & End Point
            For Line = 0 To strLines.Count - 1
                ' Blank lines are not decrypted during the marker scan. The import loop below does
                ' not skip them, though, if they fall between the markers.
                If strLines(Line).ToString <> String.Empty Then
                    ' Each non-empty line is decrypted and compared with two resource strings. A
                    ' repeated start marker overwrites StartPointChr, so the last one before the
                    ' end marker counts.
                    Select Case StringCipher.Decrypt(strLines(Line).ToString)
                        Case StringResources.GetString(1203310974)
                            StartPointChr = Line
                        Case StringResources.GetString(1203310856)
                            EndPointChr = Line
                            Exit For
                    End Select
                End If
            Next

            ' Import 
            For Line = StartPointChr + 1 To EndPointChr - 1

                ' Record count
                For PlayerNumber = 1 To GameState.MaxIndex

                    ' In VB, a String compared = Nothing is True for both Nothing and an empty
                    ' string, so a slot with an empty code counts as free. Slots are searched from
                    ' 1 up, and slot 0 is never filled. If all MaxIndex slots are taken, the line
                    ' is dropped without any error.
                    If StockData.AccountCodes(PlayerNumber) = Nothing Then

                        ' Decrypt runs once per imported line, and only when a free slot exists.
                        ' After the split on '#', fields are read only from even positions. The
                        ' highest position read is 392, so a line needs at least 393 parts. A
                        ' shorter line throws part-way and leaves this slot partly filled. The
                        ' remaining lines and the combo box refill are then skipped.
                        SpliedPath = StringCipher.Decrypt(strLines(Line)).Split("#"c)

                        ' AccountCodes is stored first. Once it holds a non-empty value, the next
                        ' line's slot search and the combo box treat this slot as occupied.
                        StockData.AccountCodes(PlayerNumber) = SpliedPath(0)
                        StockData.PrimaryNames(PlayerNumber) = SpliedPath(2)
                        StockData.AccountTypes(PlayerNumber) = SpliedPath(4)
                        StockData.TertiaryNames(PlayerNumber) = SpliedPath(6)
                        StockData.UnitDates(PlayerNumber) = SpliedPath(8)
                        StockData.CurrentNames(PlayerNumber) = SpliedPath(10)
                        StockData.AlternateNames(PlayerNumber) = SpliedPath(12)

                        StockData.CreditRatings(PlayerNumber) = SpliedPath(14)

                        StockData.IncomeRatings(PlayerNumber) = SpliedPath(16)
                        StockData.ExpenseRatings(PlayerNumber) = SpliedPath(18)
                        StockData.Agility(PlayerNumber) = SpliedPath(20)

                        ' The twelve-column skill arrays each take a block of 12 fields: levels
                        ' start at 22, experience at 46, ranks at 70 and flags at 94. Column k of
                        ' a block sits at start + 2k. For example, UnitSkillRanks column 5 is read
                        ' from 70 + 10 = 80.
                        StockData.UnitSkillLevels(PlayerNumber, 0) = SpliedPath(22)
                        StockData.UnitSkillLevels(PlayerNumber, 1) = SpliedPath(24)
                        StockData.UnitSkillLevels(PlayerNumber, 2) = SpliedPath(26)
                        StockData.UnitSkillLevels(PlayerNumber, 3) = SpliedPath(28)
                        StockData.UnitSkillLevels(PlayerNumber, 4) = SpliedPath(30)
                        StockData.UnitSkillLevels(PlayerNumber, 5) = SpliedPath(32)
                        StockData.UnitSkillLevels(PlayerNumber, 6) = SpliedPath(34)
                        StockData.UnitSkillLevels(PlayerNumber, 7) = SpliedPath(36)
                        StockData.UnitSkillLevels(PlayerNumber, 8) = SpliedPath(38)
                        StockData.UnitSkillLevels(PlayerNumber, 9) = SpliedPath(40)
                        StockData.UnitSkillLevels(PlayerNumber, 10) = SpliedPath(42)
                        StockData.UnitSkillLevels(PlayerNumber, 11) = SpliedPath(44)

                        StockData.UnitSkillExperience(PlayerNumber, 0) = SpliedPath(46)
                        StockData.UnitSkillExperience(PlayerNumber, 1) = SpliedPath(48)
                        StockData.UnitSkillExperience(PlayerNumber, 2) = SpliedPath(50)
                        StockData.UnitSkillExperience(PlayerNumber, 3) = SpliedPath(52)
                        StockData.UnitSkillExperience(PlayerNumber, 4) = SpliedPath(54)
                        StockData.UnitSkillExperience(PlayerNumber, 5) = SpliedPath(56)
                        StockData.UnitSkillExperience(PlayerNumber, 6) = SpliedPath(58)
                        StockData.UnitSkillExperience(PlayerNumber, 7) = SpliedPath(60)
                        StockData.UnitSkillExperience(PlayerNumber, 8) = SpliedPath(62)
                        StockData.UnitSkillExperience(PlayerNumber, 9) = SpliedPath(64)
                        StockData.UnitSkillExperience(PlayerNumber, 10) = SpliedPath(66)
                        StockData.UnitSkillExperience(PlayerNumber, 11) = SpliedPath(68)

                        StockData.UnitSkillRanks(PlayerNumber, 0) = SpliedPath(70)
                        StockData.UnitSkillRanks(PlayerNumber, 1) = SpliedPath(72)
                        StockData.UnitSkillRanks(PlayerNumber, 2) = SpliedPath(74)
                        StockData.UnitSkillRanks(PlayerNumber, 3) = SpliedPath(76)
                        StockData.UnitSkillRanks(PlayerNumber, 4) = SpliedPath(78)
                        StockData.UnitSkillRanks(PlayerNumber, 5) = SpliedPath(80)
                        StockData.UnitSkillRanks(PlayerNumber, 6) = SpliedPath(82)
                        StockData.UnitSkillRanks(PlayerNumber, 7) = SpliedPath(84)
                        StockData.UnitSkillRanks(PlayerNumber, 8) = SpliedPath(86)
                        StockData.UnitSkillRanks(PlayerNumber, 9) = SpliedPath(88)
                        StockData.UnitSkillRanks(PlayerNumber, 10) = SpliedPath(90)
                        StockData.UnitSkillRanks(PlayerNumber, 11) = SpliedPath(92)

                        StockData.UnitSkillFlags(PlayerNumber, 0) = SpliedPath(94)
                        StockData.UnitSkillFlags(PlayerNumber, 1) = SpliedPath(96)
                        StockData.UnitSkillFlags(PlayerNumber, 2) = SpliedPath(98)
                        StockData.UnitSkillFlags(PlayerNumber, 3) = SpliedPath(100)
                        StockData.UnitSkillFlags(PlayerNumber, 4) = SpliedPath(102)
                        StockData.UnitSkillFlags(PlayerNumber, 5) = SpliedPath(104)
                        StockData.UnitSkillFlags(PlayerNumber, 6) = SpliedPath(106)
                        StockData.UnitSkillFlags(PlayerNumber, 7) = SpliedPath(108)
                        StockData.UnitSkillFlags(PlayerNumber, 8) = SpliedPath(110)
                        StockData.UnitSkillFlags(PlayerNumber, 9) = SpliedPath(112)
                        StockData.UnitSkillFlags(PlayerNumber, 10) = SpliedPath(114)
                        StockData.UnitSkillFlags(PlayerNumber, 11) = SpliedPath(116)

                        StockData.UnitTitles(PlayerNumber) = SpliedPath(118)
                        StockData.UnitCosts(PlayerNumber) = SpliedPath(120)

                        StockData.UnitHealth(PlayerNumber) = SpliedPath(122)
                        StockData.UnitMaxHealth(PlayerNumber) = SpliedPath(124)
                        StockData.UnitAttack(PlayerNumber) = SpliedPath(126)
                        StockData.UnitDefense(PlayerNumber) = SpliedPath(128)
                        StockData.UnitSpeed(PlayerNumber) = SpliedPath(130)
                        StockData.UnitMagic(PlayerNumber) = SpliedPath(132)
                        StockData.UnitLuck(PlayerNumber) = SpliedPath(134)
                        StockData.UnitGold(PlayerNumber) = SpliedPath(136)
                        StockData.UnitKills(PlayerNumber) = SpliedPath(138)
                        StockData.UnitDeaths(PlayerNumber) = SpliedPath(140)
                        StockData.UnitWins(PlayerNumber) = SpliedPath(142)
                        StockData.UnitLosses(PlayerNumber) = SpliedPath(144)
                        StockData.UnitDraws(PlayerNumber) = SpliedPath(146)
                        StockData.UnitTurnsPlayed(PlayerNumber) = SpliedPath(148)
                        StockData.UnitGamesPlayed(PlayerNumber) = SpliedPath(150)
                        StockData.UnitBestScore(PlayerNumber) = SpliedPath(152)
                        StockData.BalanceTotals(PlayerNumber) = SpliedPath(154)

                        ' From here each three-column array takes three consecutive even
                        ' positions, six positions per array, from 156 through 310. For example,
                        ' History04 is the fourth array, so it starts at 156 + 3 × 6 = 174.
                        StockData.History01(PlayerNumber, 0) = SpliedPath(156)
                        StockData.History01(PlayerNumber, 1) = SpliedPath(158)
                        StockData.History01(PlayerNumber, 2) = SpliedPath(160)

                        StockData.DebitTotals(PlayerNumber, 0) = SpliedPath(162)
                        StockData.DebitTotals(PlayerNumber, 1) = SpliedPath(164)
                        StockData.DebitTotals(PlayerNumber, 2) = SpliedPath(166)

                        StockData.CreditTotals(PlayerNumber, 0) = SpliedPath(168)
                        StockData.CreditTotals(PlayerNumber, 1) = SpliedPath(170)
                        StockData.CreditTotals(PlayerNumber, 2) = SpliedPath(172)

                        StockData.History04(PlayerNumber, 0) = SpliedPath(174)
                        StockData.History04(PlayerNumber, 1) = SpliedPath(176)
                        StockData.History04(PlayerNumber, 2) = SpliedPath(178)

                        StockData.DeferredDebits(PlayerNumber, 0) = SpliedPath(180)
                        StockData.DeferredDebits(PlayerNumber, 1) = SpliedPath(182)
                        StockData.DeferredDebits(PlayerNumber, 2) = SpliedPath(184)

                        StockData.DeferredCredits(PlayerNumber, 0) = SpliedPath(186)
                        StockData.DeferredCredits(PlayerNumber, 1) = SpliedPath(188)
                        StockData.DeferredCredits(PlayerNumber, 2) = SpliedPath(190)

                        StockData.AdjustedDebits(PlayerNumber, 0) = SpliedPath(192)
                        StockData.AdjustedDebits(PlayerNumber, 1) = SpliedPath(194)
                        StockData.AdjustedDebits(PlayerNumber, 2) = SpliedPath(196)

                        StockData.AdjustedCredits(PlayerNumber, 0) = SpliedPath(198)
                        StockData.AdjustedCredits(PlayerNumber, 1) = SpliedPath(200)
                        StockData.AdjustedCredits(PlayerNumber, 2) = SpliedPath(202)

                        StockData.History09(PlayerNumber, 0) = SpliedPath(204)
                        StockData.History09(PlayerNumber, 1) = SpliedPath(206)
                        StockData.History09(PlayerNumber, 2) = SpliedPath(208)

                        StockData.History10(PlayerNumber, 0) = SpliedPath(210)
                        StockData.History10(PlayerNumber, 1) = SpliedPath(212)
                        StockData.History10(PlayerNumber, 2) = SpliedPath(214)

                        StockData.History11(PlayerNumber, 0) = SpliedPath(216)
                        StockData.History11(PlayerNumber, 1) = SpliedPath(218)
                        StockData.History11(PlayerNumber, 2) = SpliedPath(220)

                        StockData.History26(PlayerNumber, 0) = SpliedPath(222)
                        StockData.History26(PlayerNumber, 1) = SpliedPath(224)
                        StockData.History26(PlayerNumber, 2) = SpliedPath(226)

                        StockData.ClearingDebits(PlayerNumber, 0) = SpliedPath(228)
                        StockData.ClearingDebits(PlayerNumber, 1) = SpliedPath(230)
                        StockData.ClearingDebits(PlayerNumber, 2) = SpliedPath(232)

                        StockData.ClearingCredits(PlayerNumber, 0) = SpliedPath(234)
                        StockData.ClearingCredits(PlayerNumber, 1) = SpliedPath(236)
                        StockData.ClearingCredits(PlayerNumber, 2) = SpliedPath(238)

                        StockData.History17(PlayerNumber, 0) = SpliedPath(240)
                        StockData.History17(PlayerNumber, 1) = SpliedPath(242)
                        StockData.History17(PlayerNumber, 2) = SpliedPath(244)

                        StockData.History18(PlayerNumber, 0) = SpliedPath(246)
                        StockData.History18(PlayerNumber, 1) = SpliedPath(248)
                        StockData.History18(PlayerNumber, 2) = SpliedPath(250)

                        StockData.AccruedDebits(PlayerNumber, 0) = SpliedPath(252)
                        StockData.AccruedDebits(PlayerNumber, 1) = SpliedPath(254)
                        StockData.AccruedDebits(PlayerNumber, 2) = SpliedPath(256)

                        StockData.AccruedCreditsFirst(PlayerNumber, 0) = SpliedPath(258)
                        StockData.AccruedCreditsFirst(PlayerNumber, 1) = SpliedPath(260)
                        StockData.AccruedCreditsFirst(PlayerNumber, 2) = SpliedPath(262)

                        StockData.AccruedCreditsSecond(PlayerNumber, 0) = SpliedPath(264)
                        StockData.AccruedCreditsSecond(PlayerNumber, 1) = SpliedPath(266)
                        StockData.AccruedCreditsSecond(PlayerNumber, 2) = SpliedPath(268)

                        StockData.History22(PlayerNumber, 0) = SpliedPath(270)
                        StockData.History22(PlayerNumber, 1) = SpliedPath(272)
                        StockData.History22(PlayerNumber, 2) = SpliedPath(274)

                        StockData.History23(PlayerNumber, 0) = SpliedPath(276)
                        StockData.History23(PlayerNumber, 1) = SpliedPath(278)
                        StockData.History23(PlayerNumber, 2) = SpliedPath(280)

                        StockData.ChargebackDebits(PlayerNumber, 0) = SpliedPath(282)
                        StockData.ChargebackDebits(PlayerNumber, 1) = SpliedPath(284)
                        StockData.ChargebackDebits(PlayerNumber, 2) = SpliedPath(286)

                        StockData.DepreciationLedger(PlayerNumber, 0) = SpliedPath(288)
                        StockData.DepreciationLedger(PlayerNumber, 1) = SpliedPath(290)
                        StockData.DepreciationLedger(PlayerNumber, 2) = SpliedPath(292)

                        StockData.ExpenseDebits(PlayerNumber, 0) = SpliedPath(294)
                        StockData.ExpenseDebits(PlayerNumber, 1) = SpliedPath(296)
                        StockData.ExpenseDebits(PlayerNumber, 2) = SpliedPath(298)

                        StockData.GrandTotals(PlayerNumber, 0) = SpliedPath(300)
                        StockData.GrandTotals(PlayerNumber, 1) = SpliedPath(302)
                        StockData.GrandTotals(PlayerNumber, 2) = SpliedPath(304)

                        StockData.CostLedger(PlayerNumber, 0) = SpliedPath(306)
                        StockData.CostLedger(PlayerNumber, 1) = SpliedPath(308)
                        StockData.CostLedger(PlayerNumber, 2) = SpliedPath(310)

                        ' Levels
                        StockData.UnitMeta1(PlayerNumber) = SpliedPath(312)
                        ' The level fields run in consecutive even positions, 312 through 324,
                        ' with BaseValues following at 326.
                        StockData.StaffLevels(PlayerNumber) = SpliedPath(314)
                        StockData.MachineLevels(PlayerNumber) = SpliedPath(316)
                        StockData.StorageLevels(PlayerNumber) = SpliedPath(318)
                        StockData.MarketingLevels(PlayerNumber) = SpliedPath(320)
                        StockData.ResearchLevels(PlayerNumber) = SpliedPath(322)
                        StockData.ExpansionLevels(PlayerNumber) = SpliedPath(324)

                        StockData.BaseValues(PlayerNumber) = SpliedPath(326)

                        ' Category Scores
                        StockData.CategoryScoresA(PlayerNumber, 0) = SpliedPath(328)
                        ' CategoryScoresA through E each take four columns, eight positions per
                        ' group. A starts at 328, and E starts at 328 + 4 × 8 = 360.
                        StockData.CategoryScoresA(PlayerNumber, 1) = SpliedPath(330)
                        StockData.CategoryScoresA(PlayerNumber, 2) = SpliedPath(332)
                        StockData.CategoryScoresA(PlayerNumber, 3) = SpliedPath(334)

                        StockData.CategoryScoresB(PlayerNumber, 0) = SpliedPath(336)
                        StockData.CategoryScoresB(PlayerNumber, 1) = SpliedPath(338)
                        StockData.CategoryScoresB(PlayerNumber, 2) = SpliedPath(340)
                        StockData.CategoryScoresB(PlayerNumber, 3) = SpliedPath(342)

                        StockData.CategoryScoresC(PlayerNumber, 0) = SpliedPath(344)
                        StockData.CategoryScoresC(PlayerNumber, 1) = SpliedPath(346)
                        StockData.CategoryScoresC(PlayerNumber, 2) = SpliedPath(348)
                        StockData.CategoryScoresC(PlayerNumber, 3) = SpliedPath(350)

                        StockData.CategoryScoresD(PlayerNumber, 0) = SpliedPath(352)
                        StockData.CategoryScoresD(PlayerNumber, 1) = SpliedPath(354)
                        StockData.CategoryScoresD(PlayerNumber, 2) = SpliedPath(356)
                        StockData.CategoryScoresD(PlayerNumber, 3) = SpliedPath(358)

                        StockData.CategoryScoresE(PlayerNumber, 0) = SpliedPath(360)
                        StockData.CategoryScoresE(PlayerNumber, 1) = SpliedPath(362)
                        StockData.CategoryScoresE(PlayerNumber, 2) = SpliedPath(364)
                        StockData.CategoryScoresE(PlayerNumber, 3) = SpliedPath(366)

                        ' These scalars occupy 368 through 376. Positions 378 and 380 are not read
                        ' at all, and the next fields come from 382.
                        StockData.Incomes(PlayerNumber) = SpliedPath(368)
                        StockData.Bonuses(PlayerNumber) = SpliedPath(370)
                        StockData.DemandTotals(PlayerNumber) = SpliedPath(372)
                        StockData.Interests(PlayerNumber) = SpliedPath(374)
                        StockData.Expenses(PlayerNumber) = SpliedPath(376)

                        ' Finish Setup
                        StockData.UnitIsActive(PlayerNumber) = False

                        ' These values are not taken from the file. The slot starts inactive, and
                        ' both counters start at 0 whatever was saved.
                        StockData.UnitSlot1(PlayerNumber) = 0
                        StockData.UnitSlot2(PlayerNumber) = 0
                        'Get Payload
                        StockData.UnitNotes2(PlayerNumber) = SpliedPath(382)
                        ' The notes occupy 382 through 392 in the order 2, 3, 4, 5, 6, 1.
                        ' UnitNotes1 is the last field in the file, not the first.
                        StockData.UnitNotes3(PlayerNumber) = SpliedPath(384)
                        StockData.UnitNotes4(PlayerNumber) = SpliedPath(386)
                        StockData.UnitNotes5(PlayerNumber) = SpliedPath(388)
                        StockData.UnitNotes6(PlayerNumber) = SpliedPath(390)
                        StockData.UnitNotes1(PlayerNumber) = SpliedPath(392)

                        ' From here on, nothing is read from the file. The remaining fields get
                        ' starting values: mostly 0 or empty strings, a resource string for
                        ' UnitTags, and 100 for UnitSlot3.
                        StockData.History27(PlayerNumber, 0) = 0
                        StockData.History27(PlayerNumber, 1) = 0
                        StockData.History27(PlayerNumber, 2) = 0
                        StockData.UnitTags(PlayerNumber) = StringResources.GetString(1203310886)
                        StockData.History12(PlayerNumber, 0) = 0
                        StockData.History12(PlayerNumber, 1) = 0
                        StockData.History12(PlayerNumber, 2) = 0
                        StockData.UnitSlot3(PlayerNumber) = 100
                        StockData.UnitSlot4(PlayerNumber) = 0
                        ' ComputeValue is called only after every file field for this slot has
                        ' been stored. If it reads any of them, moving this line earlier would
                        ' make it see values left by ResetGameData.
                        StockData.UnitSlot5(PlayerNumber) = EconomyUpdater.ComputeValue(PlayerNumber)
                        ' Both grids have ten columns, 0 through 9, and each column is cleared
                        ' here so no text or value carries over from an earlier load.
                        StockData.UnitTextGrid(PlayerNumber, 0) = String.Empty
                        StockData.UnitTextGrid(PlayerNumber, 1) = String.Empty
                        StockData.UnitTextGrid(PlayerNumber, 2) = String.Empty
                        StockData.UnitTextGrid(PlayerNumber, 3) = String.Empty
                        StockData.UnitTextGrid(PlayerNumber, 4) = String.Empty
                        StockData.UnitTextGrid(PlayerNumber, 5) = String.Empty
                        StockData.UnitTextGrid(PlayerNumber, 6) = String.Empty
                        StockData.UnitTextGrid(PlayerNumber, 7) = String.Empty
                        StockData.UnitTextGrid(PlayerNumber, 8) = String.Empty
                        StockData.UnitTextGrid(PlayerNumber, 9) = String.Empty
                        StockData.UnitValueGrid(PlayerNumber, 0) = 0
                        StockData.UnitValueGrid(PlayerNumber, 1) = 0
                        StockData.UnitValueGrid(PlayerNumber, 2) = 0
                        StockData.UnitValueGrid(PlayerNumber, 3) = 0
                        StockData.UnitValueGrid(PlayerNumber, 4) = 0
                        StockData.UnitValueGrid(PlayerNumber, 5) = 0
                        StockData.UnitValueGrid(PlayerNumber, 6) = 0
                        StockData.UnitValueGrid(PlayerNumber, 7) = 0
                        StockData.UnitValueGrid(PlayerNumber, 8) = 0
                        StockData.UnitValueGrid(PlayerNumber, 9) = 0
                        StockData.History13(PlayerNumber, 0) = 0
                        StockData.History13(PlayerNumber, 1) = 0
                        StockData.History13(PlayerNumber, 2) = 0
                        StockData.History28(PlayerNumber, 0) = 0
                        StockData.History28(PlayerNumber, 1) = 0
                        StockData.History28(PlayerNumber, 2) = 0
                        If StockData.UnitTags(PlayerNumber) = String.Empty Then
                            StockData.UnitTags(PlayerNumber) = StringResources.GetString(1203310886)
                        End If
                        ' These three-column arrays are zeroed like the ones above. They are kept
                        ' per slot but are not saved in the file.
                        StockData.AdjustmentLedger(PlayerNumber, 0) = 0
                        StockData.AdjustmentLedger(PlayerNumber, 1) = 0
                        StockData.AdjustmentLedger(PlayerNumber, 2) = 0
                        StockData.History32(PlayerNumber, 0) = 0
                        StockData.History32(PlayerNumber, 1) = 0
                        StockData.History32(PlayerNumber, 2) = 0
                        StockData.DiscountCredits(PlayerNumber, 0) = 0
                        StockData.DiscountCredits(PlayerNumber, 1) = 0
                        StockData.DiscountCredits(PlayerNumber, 2) = 0
                        StockData.BonusLedger(PlayerNumber, 0) = 0
                        StockData.BonusLedger(PlayerNumber, 1) = 0
                        StockData.BonusLedger(PlayerNumber, 2) = 0
                        StockData.CommissionDebits(PlayerNumber, 0) = 0
                        StockData.CommissionDebits(PlayerNumber, 1) = 0
                        StockData.CommissionDebits(PlayerNumber, 2) = 0
                        StockData.History14(PlayerNumber, 0) = 0
                        StockData.History14(PlayerNumber, 1) = 0
                        StockData.History14(PlayerNumber, 2) = 0
                        StockData.History29(PlayerNumber, 0) = 0
                        StockData.History29(PlayerNumber, 1) = 0
                        StockData.History29(PlayerNumber, 2) = 0
                        StockData.UnitStamp6(PlayerNumber) = 0
                        ' Each code and label is paired with a time field. Both halves are reset
                        ' together so no stale pairing survives the load.
                        StockData.UnitCode(PlayerNumber) = String.Empty
                        StockData.UnitCodeTime(PlayerNumber) = 0
                        StockData.UnitCodeAlternate(PlayerNumber) = String.Empty
                        StockData.UnitCodeAlternateTime(PlayerNumber) = 0
                        StockData.UnitLabel(PlayerNumber) = String.Empty
                        StockData.UnitLabelTime(PlayerNumber) = 0
                        StockData.UnitSummary(PlayerNumber) = String.Empty
                        ' Ending the slot search here means one file line fills exactly one slot.
                        Exit For
                    End If
                Next

            Next

            ' Setup Combobox
            AccountComboBox.Items.Clear()
            ' The combo box is rebuilt from scratch. It starts with a fixed resource entry,
            ' followed by account codes in slot order. Item i matches slot i only when no empty
            ' slot lies between filled ones.
            AccountComboBox.Items.Add(StringResources.GetString(1203311305))

            ' This loop walks all slots, not just the ones imported here, so any codes still
            ' present after ResetGameData are listed as well.
            For PlayerID = 1 To GameState.MaxIndex
                ' In VB, <> String.Empty is also False for Nothing, so unused slots are left out.
                If StockData.AccountCodes(PlayerID) <> String.Empty Then
                    ' The combo box stores the code string itself, so a caller reading the
                    ' selection gets the account code, not a slot number.
                    AccountComboBox.Items.Add(StockData.AccountCodes(PlayerID))
                End If
            Next

            ' Index 0 selects the fixed leading entry rather than a loaded account. Setting it
            ' raises SelectionChanged if the selection changes.
            AccountComboBox.SelectedIndex = 0

            ' Clear Array
            If SpliedPath IsNot Nothing Then
                ' Clears the elements of the last record's array. Split returns a zero-based
                ' array, so the lower bound is 0.
                Array.Clear(SpliedPath, SpliedPath.GetLowerBound(0), SpliedPath.Length)
            End If

        Catch ex As Exception
            ' The message and the full exception text are both written to the log. Nothing is
            ' rethrown, so the caller cannot tell from this method that loading failed. The combo
            ' box may be left cleared, unchanged or partly filled, depending on where the failure
            ' happened.
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203310940) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally
            ' The Finally runs after both success and failure, resetting the marker indexes.
            StartPointChr = Nothing
            EndPointChr = Nothing

            ' Releases the split fields and the line list once loading ends, whether or not an
            ' exception was logged.
            SpliedPath = Nothing
            strLines = Nothing
        End Try

    End Sub
#End Region
End Class
