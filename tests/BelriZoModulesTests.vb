Imports System.IO
Imports System.Reflection
Imports Xunit
Imports BelriZo

''' <summary>
''' The game modules' jobs: the new world, a turn's ledgers, the account ledger and a market step.
''' They share the modules' global state, so they run one after another.
''' </summary>
<Collection("BelriZo game state")>
Public Class BelriZoModulesTests

    Private Shared ReadOnly Base As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>ScoreHelpers.RandomBetween draws from this private generator.</summary>
    Private Shared Sub SeedRandom(ByVal seed As Integer)
        GetType(ScoreHelpers).GetField("RandomGenerator", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New Random(seed))
    End Sub

    <Fact>
    Public Sub NewGameNamesItsPeopleFromTheShippedLists()
        ' The state frmLoadNewgame.CreateDB sets for a Micro world dated 1 July 2011.
        SeedRandom(6)
        RecordStore.Now2 = #7/1/2011#
        ScoreHelpers.LastResultCode = RecordStore.Now2.Year
        RecordStore.NumTeams = 799 : RecordStore.NumTeamsStaff = 39 : RecordStore.MaxIndex = 40
        ScoreHelpers.RecordCountC = 0 : ScoreHelpers.RecordCountD = 799
        ScoreHelpers.CategoryCountsA(0) = CInt(799 * 69 / 100) + 1 : ScoreHelpers.CategoryCountsA(1) = 0
        ScoreHelpers.CategoryCountsB(0) = CInt(799 * 16 / 100) : ScoreHelpers.CategoryCountsB(1) = 0
        ScoreHelpers.CategoryCountsC(0) = CInt(799 * 11 / 100) : ScoreHelpers.CategoryCountsC(1) = 0
        ScoreHelpers.CategoryCountsD(0) = CInt(799 * 3 / 100) : ScoreHelpers.CategoryCountsD(1) = 0
        ScoreHelpers.CategoryCountsE(0) = CInt(799 * 1 / 100) : ScoreHelpers.CategoryCountsE(1) = 0
        RecordStore.ud(0) = Nothing : RecordStore.ue(0) = Nothing
        For i As Integer = 0 To 9988
            HostNameTables.HostNames(i) = Nothing
        Next
        Dim firstNames As String() = File.ReadAllLines(Base & "Firstnames.txt")
        Dim altFirstNames As String() = File.ReadAllLines(Base & "FirstnamesTa.txt")
        Dim surnames As String() = File.ReadAllLines(Base & "Surnames.txt")
        Dim titles As String() = File.ReadAllLines(Base & Path.Combine("IT", "IT_for_HS.dll"))
        ' LoadLines names its file the Windows way; here that is one file name with a backslash.
        If Path.DirectorySeparatorChar <> "\"c Then File.Copy(Base & Path.Combine("IT", "IT_for_HS.dll"), Base & "IT\IT_for_HS.dll", True)

        BatchProcessor.HelperStoryTypes()
        DataSeeder.LoadLines()
        ' Populate names the first person, then stops at CDate of the birth date (RecordStore.uf):
        ' its day, month and year are joined by a hidden separator, empty here, so the text
        ' (e.g. "26101956") is no date and CDate throws.
        Record.Exception(Sub() DataSeeder.Populate())

        Assert.Equal(titles(0), HostNameTables.HostNames(0))
        Assert.Equal(titles(9988), HostNameTables.HostNames(9988))
        Assert.Contains(RecordStore.ud(0), firstNames.Concat(altFirstNames))
        Assert.Contains(RecordStore.ue(0), surnames)
    End Sub

    <Fact>
    Public Sub NewGameDrawsDistinctScriptLinesForTheStaffNames()
        ' Initialize's first step: ReservedNames, which the staff names are drawn from, takes
        ' distinct lines of Naskah.TXT, its last line among them, up to RecordStore.MaxData.
        SeedRandom(3)
        Array.Clear(DataSeeder.ReservedNames, 0, DataSeeder.ReservedNames.Length)
        Dim lines As String() = File.ReadAllLines(Base & "Naskah.TXT")

        DataSeeder.LoadUniqueWords()

        Dim drawn As String() = DataSeeder.ReservedNames.Take(RecordStore.MaxData + 1).ToArray()
        Assert.Equal(drawn.Length, drawn.Distinct().Count())
        Assert.Empty(drawn.Except(lines))
        Assert.Contains(lines(lines.Length - 1), drawn)
    End Sub

    <Fact>
    Public Sub NewGameGivesAnUnnamedPlayerTheOnlyFreeProfile()
        ' RefreshAssignments: a player without a name takes an unclaimed generated name.
        RecordStore.MaxIndex = 40
        For i As Integer = 1 To 40
            BatchProcessor.PrimaryNames(i) = "Named" & i
        Next
        BatchProcessor.PrimaryNames(5) = String.Empty : BatchProcessor.AccountCodes(5) = "N5"
        Array.Clear(BatchProcessor.GeneratedNames, 0, BatchProcessor.GeneratedNames.Length)
        Array.Clear(BatchProcessor.Claims, 0, BatchProcessor.Claims.Length)
        BatchProcessor.GeneratedNames(1) = "Ann Lee"

        BatchProcessor.RefreshAssignments()

        Assert.Equal("Ann Lee", BatchProcessor.PrimaryNames(5))
        Assert.Equal("Ann Lee", BatchProcessor.CurrentNames(5))
        Assert.Equal("N5", BatchProcessor.Claims(1))
        Assert.Null(BatchProcessor.Claims(2))
    End Sub

    <Fact>
    Public Sub NewGameDrawsLowRatedPeoplesValuesFromTheLowestTier()
        ' A person whose four ratings average 0 to 10 is in tier 0 (InitializeTiers): a Moderate
        ' value lies between 5,000 and 50,000; tier 1 starts at 60,000.
        SeedRandom(8)
        DataSeeder.InitializeTiers()
        Dim value As Long = DataSeeder.ComputeTierValue(2, 0, "Moderate", 5, 8, 6, 4)
        Assert.InRange(value, 5000L, 50000L)
    End Sub

    <Fact>
    Public Sub WorldLoadKeepsTheProfilesWhenNoSlotIsFree()
        ' GenerateRecords, run after the world file's profiles are loaded, fills the free slots
        ' from 1 to 250; with none free the loaded profiles stay, slot 0 too.
        SeedRandom(4)
        BatchProcessor.HelperStoryTypes()
        For i As Integer = 0 To 250
            BatchProcessor.GeneratedNames(i) = "Loaded " & i
        Next

        DataSeeder.GenerateRecords()

        Assert.Equal("Loaded 0", BatchProcessor.GeneratedNames(0))
        Assert.Equal("Loaded 250", BatchProcessor.GeneratedNames(250))
        Array.Clear(BatchProcessor.GeneratedNames, 0, BatchProcessor.GeneratedNames.Length)
    End Sub

    <Fact>
    Public Sub TurnRollsEachLedgerIntoThePreviousPeriod()
        RecordStore.MaxIndex = 40
        RecordStore.Now2 = #8/1/2011#
        BatchProcessor.AccountCodes(2) = "T2"
        BatchProcessor.History01(2, 0) = 700 : BatchProcessor.History01(2, 1) = 5 : BatchProcessor.History01(2, 2) = 900
        BatchProcessor.CostLedger(2, 0) = 300 : BatchProcessor.CostLedger(2, 1) = 0
        BatchProcessor.GrandTotals(2, 0) = 1000 : BatchProcessor.GrandTotals(2, 2) = 1000
        BatchProcessor.History12(2, 0) = 400 : BatchProcessor.ClearingCredits(2, 0) = 250

        BatchProcessor.ProcessDailyLedgers()

        Assert.Equal(700L, BatchProcessor.History01(2, 1))
        Assert.Equal(0L, BatchProcessor.History01(2, 0))
        Assert.Equal(300L, BatchProcessor.CostLedger(2, 1))
        Assert.Equal(1000L, BatchProcessor.GrandTotals(2, 1))
        ' Each ledger rolls once, so no previous period is overwritten by the zeroed column.
        Assert.Equal(400L, BatchProcessor.History12(2, 1))
        Assert.Equal(250L, BatchProcessor.ClearingCredits(2, 1))
        ' Column 2 is the running total and stays.
        Assert.Equal(900L, BatchProcessor.History01(2, 2))
    End Sub

    <Fact>
    Public Sub RankingSendsTheLevelNoticeOnlyWhenTheLevelRises()
        ' A record of the player's, already first and past the 600000 step, stands at level 3 of
        ' the 400000 step: 1,350,000 turnover.
        RecordStore.MaxIndex = 40
        RecordStore.Now2 = #8/1/2011#
        BatchProcessor.AccountCodes(0) = "P0"
        Const r As Integer = 1990
        RecordStore.EventTitles(r) = "Rain Song" : RecordStore.EventArtists(r) = "The Testers" : RecordStore.EventOwners(r) = "P0"
        RecordStore.Chart2Figure(r) = 5000 : RecordStore.Chart2BestPlacing(r) = 1
        RecordStore.afp(r) = 1350000 : RecordStore.aft(r) = 0
        RecordStore.Chart2MajorMilestone(r) = 2 : RecordStore.Chart2MinorMilestone(r) = 3
        Array.Clear(SessionTables.SessionNotes, 0, 1001)
        Dim notices = Function() SessionTables.SessionNotes.Count(Function(n) n IsNot Nothing AndAlso n.StartsWith("The Testers"))

        TurnProcessor.RunEvaluation(True)
        Assert.Equal(3, RecordStore.Chart2MinorMilestone(r))
        Assert.Equal(0, notices())

        ' 1,600,000 is level 4: the notice goes out once.
        RecordStore.afp(r) = 1600000
        TurnProcessor.RunEvaluation(True)
        Assert.Equal(4, RecordStore.Chart2MinorMilestone(r))
        Assert.Equal(1, notices())
        RecordStore.Chart2Figure(r) = 0
    End Sub

    <Fact>
    Public Sub ReviewScoresOnlyTheDueRecordsWhoseItemIsFound()
        ' Two reviews are due today: the first names kanji item 5 (meaning, a hidden separator,
        ' empty here, and the kanji), the second names no item.
        SeedRandom(4)
        RecordStore.Now2 = #8/2/2011#
        Array.Clear(RecordStore.qDate, 0, RecordStore.qDate.Length)
        RecordStore.kanjiMeaning(5) = "water" : RecordStore.kanjiKanji(5) = "W"
        RecordStore.qDate(0) = RecordStore.Now2 : RecordStore.qMeaning(0) = "waterW" : RecordStore.qInt(0) = 0
        RecordStore.qDate(1) = RecordStore.Now2 : RecordStore.qMeaning(1) = "fire" : RecordStore.qInt(1) = 0

        TurnProcessor.Recalculate()

        ' Item 5 has no counts yet, so its score is rolled from 11 to 100; the second gets none.
        Assert.InRange(RecordStore.qInt(0), 11, 100)
        Assert.Equal(0, RecordStore.qInt(1))
    End Sub

    <Fact>
    Public Sub PostTransactionChangesTheNamedBalanceAndRefusesUnknownOnes()
        RecordStore.MaxIndex = 40
        RecordStore.Now2 = #7/1/2011#
        RecordStore.GeneralRateA = 5
        BatchProcessor.AccountCodes(3) = "P3" : BatchProcessor.AccountTypes(3) = "A"
        BatchProcessor.BalanceTotals(3) = 0 : BatchProcessor.AdjustmentLedger(3, 0) = 0 : BatchProcessor.CostLedger(3, 0) = 0
        BatchProcessor.AccountCodes(4) = "P4" : BatchProcessor.BalanceTotals(4) = 0

        ' An income category: a 5 percent fee of 250 is 12.5, which rounds to 12.
        BatchProcessor.PostTransaction("P3", "THEFT SIMPLE COMPOUNDING", 250, String.Empty, "sale")
        Assert.Equal(238L, BatchProcessor.BalanceTotals(3))
        Assert.Equal(12L, BatchProcessor.AdjustmentLedger(3, 0))
        ' A cost category takes the amount off the balance.
        BatchProcessor.PostTransaction("P3", "TRESPASS SIMPLE COMPOUNDING", 100, String.Empty, "rent")
        Assert.Equal(138L, BatchProcessor.BalanceTotals(3))
        Assert.Equal(100L, BatchProcessor.CostLedger(3, 0))
        ' An unknown category or account posts nothing.
        BatchProcessor.PostTransaction("P3", "GIFT", 999, String.Empty, "gift")
        BatchProcessor.PostTransaction("NOBODY", "THEFT SIMPLE COMPOUNDING", 999, String.Empty, "sale")
        Assert.Equal(138L, BatchProcessor.BalanceTotals(3))
        Assert.Equal(0L, BatchProcessor.BalanceTotals(4))
    End Sub

    <Fact>
    Public Sub UsageDrawsTheSecondCreditOnlyForWhatTheFirstLeaves()
        RecordStore.MaxIndex = 40
        BatchProcessor.AccountCodes(6) = "U6"
        ' 500 against credits of 300 and 100 leaves 100 owed, both credits used up.
        RecordStore.wg(7) = True : RecordStore.wh(7) = "U6" : RecordStore.wj(7) = 300 : RecordStore.wi(7) = "U6" : RecordStore.wk(7) = 100
        Assert.Equal(100L, BatchProcessor.ApplyUsage(1, 7, 500))
        Assert.Equal(String.Empty, RecordStore.wi(7))
        ' 100 against a credit of 300 is covered there; the second credit stays.
        RecordStore.wh(7) = "U6" : RecordStore.wj(7) = 300 : RecordStore.wi(7) = "U6" : RecordStore.wk(7) = 50
        Assert.Equal(0L, BatchProcessor.ApplyUsage(1, 7, 100))
        Assert.Equal(200L, RecordStore.wj(7))
        Assert.Equal(50L, RecordStore.wk(7))
        ' The posting kind settles the same way.
        RecordStore.aax(7) = True : RecordStore.aay(7) = "U6" : RecordStore.abb(7) = 300 : RecordStore.aaz(7) = "U6" : RecordStore.aba(7) = 100
        Assert.Equal(100L, BatchProcessor.ApplyUsage(2, 7, 500))
    End Sub

    <Theory>
    <InlineData(1500000L, 64)>
    <InlineData(-1500000L, 45)>
    Public Sub MarketStepPricesEachAccountFromRatingsAndBalance(ByVal balance As Long, ByVal expected As Integer)
        RecordStore.MaxIndex = 40
        BatchProcessor.AccountCodes(5) = "M5"
        ' Ratings worth 18, 8, 25 and 5 points: 56 before the balance.
        BatchProcessor.IncomeRatings(5) = 55 : BatchProcessor.CreditRatings(5) = 45
        BatchProcessor.Agility(5) = 72 : BatchProcessor.ExpenseRatings(5) = 33
        BatchProcessor.BalanceTotals(5) = balance
        BatchProcessor.UnitSlot5(5) = 0

        EconomyUpdater.RecalculateAllValues()

        ' A balance of 1.5 million adds 8; a debt of 1.5 million takes 20 percent off (44.8 -> 45).
        Assert.Equal(expected, BatchProcessor.UnitSlot5(5))
    End Sub

    <Fact>
    Public Sub MarketEventShrinksALargePopulationAndKeepsTheRecruitPoolAtZero()
        ' Seed 13 draws the event (3), the shrinking direction (2) and 23 percent.
        SeedRandom(13)
        RecordStore.datacountry_Population = 1000000000
        RecordStore.datacountry_RecruitPool = 0

        GameEngine.ApplyMarketEvent()

        Assert.Equal(770000000.0, RecordStore.datacountry_Population)
        Assert.Equal(0.0, RecordStore.datacountry_RecruitPool)
    End Sub

    <Fact>
    Public Sub PayoutScoreFallsForHighRatingsAndRisesForLowOnes()
        ' ApplyScoreTotals mode 2 (a payout's closing day): the owner of row 7 is staff row 3.
        ' Seed 1 draws 6 off for 95, 4 on for 5, 2 off for 40 and 9 on for 5: 50 - 6 + 4 - 2 + 9.
        SeedRandom(1)
        RecordStore.zf(3) = "Owner Z" : RecordStore.aib(7) = "Owner Z" : RecordStore.aaa(3) = 50
        RecordStore.Chart5BestPlacing(7) = 95 : RecordStore.Chart6BestPlacing(7) = 5 : RecordStore.Chart7BestPlacing(7) = 40 : RecordStore.Chart8BestPlacing(7) = 5

        ScoreHelpers.ApplyScoreTotals(7, 2)

        Assert.Equal(55, RecordStore.aaa(3))
    End Sub

    <Fact>
    Public Sub ReleaseRateIsBandedOnTheHighestOfTheFourScores()
        ' GetRate sorts the person's four scores with the reverse comparer and bands the first.
        RecordStore.vi(5) = 30 : RecordStore.vj(5) = 85 : RecordStore.vl(5) = 50 : RecordStore.vk(5) = 10
        Assert.Equal(1.29, BatchProcessor.GetRate(1, 5))
    End Sub

    ''' <summary>An option record as BuildRecords and BuildRecords2 write it: 309 "^" fields.</summary>
    Private Shared Function OptionRecord(ByVal firstName As String, ByVal lastName As String) As String
        Dim fields As String() = Enumerable.Repeat("50", 309).ToArray()
        fields(0) = firstName : fields(2) = lastName : fields(4) = "2011-07-01" : fields(308) = "Co"
        Return String.Join("^", fields)
    End Function

    ''' <summary>
    ''' Two teams, Ann Lee and Bo Kim, for week 8's round, with the given songs in category Pop.
    ''' </summary>
    Private Shared Sub SetTwoTeams(ByVal ParamArray songs As String())
        SeedRandom(8)
        Array.Clear(RecordBuilder.Categories, 0, RecordBuilder.Categories.Length)
        Array.Clear(RecordBuilder.Labels, 0, RecordBuilder.Labels.Length)
        Array.Clear(RecordBuilder.Options, 0, RecordBuilder.Options.Length)
        Array.Clear(RecordBuilder.LocalEntries, 0, RecordBuilder.LocalEntries.Length)
        Array.Clear(RecordBuilder.ActiveKeys, 0, RecordBuilder.ActiveKeys.Length)
        Array.Clear(RecordBuilder.PageNameList, 0, RecordBuilder.PageNameList.Length)
        Array.Clear(RecordBuilder.PageFlagsB, 0, RecordBuilder.PageFlagsB.Length)
        Array.Clear(RecordBuilder.QuarterWeights, 0, RecordBuilder.QuarterWeights.Length)
        Array.Clear(RecordBuilder.QuarterNames, 0, RecordBuilder.QuarterNames.Length)
        Array.Clear(RecordBuilder.DraftNames, 0, RecordBuilder.DraftNames.Length)
        RecordBuilder.Categories(0) = "Pop"
        For s As Integer = 0 To songs.Length - 1
            RecordBuilder.Labels(0, s) = songs(s)
        Next
        RecordBuilder.Options(12) = OptionRecord("Ann", "Lee")
        RecordBuilder.Options(13) = OptionRecord("Bo", "Kim")
        RecordBuilder.PageNameList(0) = "AnnLee" : RecordBuilder.PageNameList(1) = "BoKim"
    End Sub

    <Fact>
    Public Sub SimulationRoundDropsOneOfTwoTeamsWhoseRecordsFollowTheSoloRecords()
        ' Week 8's round between two teams. BuildRecords2 stores group members after the nine
        ' solo and three company records, so their option records sit at Options(12) and (13).
        ' A team is named by fields 0 and 2 joined by a hidden separator (empty here). Their
        ' grades are hidden text too, so each period scores only the baseline of 5 to 10: both
        ' teams end with a negative PM and weight.
        ' Two songs of one category for the teams to draw.
        SetTwoTeams("Cover", "Ballad")

        RecordBuilder.RunSimulation()

        ' No category is active, so the round is a tie and the team with the lower final weight
        ' is flagged; the other one is drafted.
        Assert.Equal(1, RecordBuilder.PageFlagsB.Count(Function(flag) flag))
        Dim dropped As Integer = If(RecordBuilder.PageFlagsB(0), 0, 1)
        Assert.True(RecordBuilder.QuarterWeights(dropped) < RecordBuilder.QuarterWeights(1 - dropped))
        Assert.Equal(RecordBuilder.PageNameList(1 - dropped), RecordBuilder.DraftNames(0))
    End Sub

    ''' <summary>No current page, no active slot, and empty market and wish tables.</summary>
    Private Shared Sub ClearPageTables()
        RecordBuilder.CurrentPageId = String.Empty
        Array.Clear(RecordBuilder.ActiveKeys, 0, RecordBuilder.ActiveKeys.Length)
        Array.Clear(RecordStore.MarketNames, 0, RecordStore.MarketNames.Length)
        Array.Clear(RecordStore.MarketExcluded, 0, RecordStore.MarketExcluded.Length)
        Array.Clear(RecordStore.MarketPrices, 0, RecordStore.MarketPrices.Length)
        Array.Clear(RecordStore.WishNames, 0, RecordStore.WishNames.Length)
        Array.Clear(RecordStore.WishActive, 0, RecordStore.WishActive.Length)
    End Sub

    <Fact>
    Public Sub PageSearchPricesATopLevelMarketEntryInTheTopBand()
        ' The page search takes the one market entry of the traded category whose level meets the
        ' minimum, and prices it from the average of its four levels: 95 is the top band. Its code
        ' is hidden text (empty here), which IsSpecialCode accepts.
        SeedRandom(5)
        ClearPageTables()
        RecordStore.TradeMode = "Location"
        RecordStore.MarketNames(0) = "Abbey Road" : RecordStore.MarketSuffixes(0) = "London"
        RecordStore.MarketCategories(0) = "Location" : RecordStore.MarketTypes(0) = "Studio"
        RecordStore.MarketLevelA(0) = 95 : RecordStore.MarketLevelB(0) = 95 : RecordStore.MarketLevelC(0) = 95 : RecordStore.MarketLevelD(0) = 95
        RecordStore.MarketSubLevels(0) = 0 : RecordStore.MarketMinorLevels(0) = 0

        RecordBuilder.RefreshPages(85)

        Assert.Equal("Abbey Road, London", RecordBuilder.CurrentPageId)
        Assert.Equal(750000L, RecordStore.MarketPrices(0))
    End Sub

    <Fact>
    Public Sub PageSearchTakesATaggedWishAsTheCurrentPage()
        ' With no market entry in reach, the page search takes the wish that carries the page tag
        ' (hidden text, empty here, as are the wish's tags) and marks that wish active.
        SeedRandom(5)
        ClearPageTables()
        RecordStore.TradeMode = "Location"
        RecordStore.WishNames(0) = "Gold Disc" : RecordStore.WishStatus(0) = String.Empty : RecordStore.WishDisabled(0) = False
        RecordStore.WishLevelA(0) = 60 : RecordStore.WishLevelB(0) = 60 : RecordStore.WishLevelC(0) = 60 : RecordStore.WishLevelD(0) = 60

        RecordBuilder.RefreshPages(85)

        Assert.Equal("Gold Disc", RecordBuilder.CurrentPageId)
        Assert.True(RecordStore.WishActive(0))
        Assert.Equal(RecordBuilder.CurrentPageTicks, RecordStore.WishPrices(0))
    End Sub

    ''' <summary>
    ''' RefreshSlots' state with slots 0 to 2 taken and slot 3 free, no candidates, nothing
    ''' evicted and nothing pending. The hidden texts are empty, so every record and group is in
    ''' the one region and category, every group carries the tag and an empty code is special.
    ''' </summary>
    Private Shared Sub ClearSlotState()
        Array.Clear(RecordStore.RecordNames, 0, RecordStore.RecordNames.Length)
        Array.Clear(RecordStore.RecordSuffixes, 0, RecordStore.RecordSuffixes.Length)
        Array.Clear(RecordStore.RecordCodes, 0, RecordStore.RecordCodes.Length)
        Array.Clear(RecordStore.RecordCategories, 0, RecordStore.RecordCategories.Length)
        Array.Clear(RecordStore.RecordRegions, 0, RecordStore.RecordRegions.Length)
        Array.Clear(RecordStore.RecordOwners, 0, RecordStore.RecordOwners.Length)
        Array.Clear(RecordStore.IsTracked, 0, RecordStore.IsTracked.Length)
        Array.Clear(RecordStore.IsActive, 0, RecordStore.IsActive.Length)
        Array.Clear(RecordStore.GroupKeys, 0, RecordStore.GroupKeys.Length)
        Array.Clear(RecordStore.GroupIsTracked, 0, RecordStore.GroupIsTracked.Length)
        Array.Clear(RecordStore.GroupOwners, 0, RecordStore.GroupOwners.Length)
        Array.Clear(RecordStore.GroupTags, 0, RecordStore.GroupTags.Length)
        Array.Clear(RecordBuilder.EvictedKeys, 0, RecordBuilder.EvictedKeys.Length)
        Array.Clear(RecordBuilder.EvictedReasons, 0, RecordBuilder.EvictedReasons.Length)
        Array.Clear(RecordBuilder.EvictedLevels, 0, RecordBuilder.EvictedLevels.Length)
        RecordStore.RecordCount = 250
        RecordStore.CurrentRegion = Nothing
        BatchProcessor.AccountCodes(0) = "P0"
        RecordBuilder.ActiveKeys(0) = "K0" : RecordBuilder.ActiveKeys(1) = "K1" : RecordBuilder.ActiveKeys(2) = "K2" : RecordBuilder.ActiveKeys(3) = Nothing
        RecordBuilder.PendingKey = Nothing : RecordBuilder.PendingAmount = 0
    End Sub

    <Fact>
    Public Sub RefreshSlotsShortlistsATaggedGroupUnderItsOwnKey()
        SeedRandom(4)
        ClearSlotState()
        RecordStore.GroupKeys(5) = "Gold"
        RecordStore.GroupRatingA(5) = 60 : RecordStore.GroupRatingB(5) = 60 : RecordStore.GroupRatingC(5) = 60 : RecordStore.GroupRatingD(5) = 60
        ' The record at the group's index is tracked, so it is no candidate itself.
        RecordStore.RecordNames(5) = "Rex" : RecordStore.RecordSuffixes(5) = "Ray" : RecordStore.IsTracked(5) = True

        RecordBuilder.RefreshSlots(60)

        Assert.Equal("Gold", RecordBuilder.EvictedKeys(0))
        Assert.Equal("Gold", RecordBuilder.ActiveKeys(3))
    End Sub

    <Fact>
    Public Sub RefreshSlotsAdmitsAPendingAmountOnABandEdge()
        ' Ten level draws for the evicted list, then a roll of 2.
        SeedRandom(12)
        ClearSlotState()
        RecordStore.RecordNames(1) = "Ann" : RecordStore.RecordSuffixes(1) = "Lee" : RecordStore.RecordOwners(1) = "X1"
        RecordStore.PrimaryRatings(1) = 70
        RecordStore.RecordNames(2) = "Bob" : RecordStore.RecordSuffixes(2) = "Ray" : RecordStore.IsTracked(2) = True
        ' 125000 opens the second band, a limit of 2: a roll of 1 or 2 admits the pending record.
        RecordBuilder.PendingKey = "BobRay" : RecordBuilder.PendingAmount = 125000

        RecordBuilder.RefreshSlots(60)

        Assert.Equal("BobRay", RecordBuilder.ActiveKeys(3))
        Assert.True(RecordStore.IsActive(2))
        Assert.Equal(String.Empty, RecordBuilder.PendingKey)
    End Sub

    <Fact>
    Public Sub PendingTradesSettleEveryParticipantInOneRun()
        ' Two participants hold pending units and every market slot has room, so each one's first
        ' attempt settles its units.
        SeedRandom(3)
        RecordStore.MaxIndex = 40
        Array.Clear(EconomyUpdater.HeldQuantities, 0, EconomyUpdater.HeldQuantities.Length)
        For slot As Integer = 0 To 9
            RecordStore.awq(slot) = 100 : RecordStore.awp(slot) = "Stock " & slot
        Next
        For index As Integer = 1 To 2
            BatchProcessor.AccountCodes(index) = "H" & index : BatchProcessor.BalanceTotals(index) = -1
            BatchProcessor.IncomeRatings(index) = 0 : BatchProcessor.CreditRatings(index) = 0
            BatchProcessor.Agility(index) = 0 : BatchProcessor.ExpenseRatings(index) = 0
            EconomyUpdater.HeldQuantities(index) = 3
        Next

        EconomyUpdater.ProcessPendingTrades()

        Assert.Equal(0, EconomyUpdater.HeldQuantities(1))
        Assert.Equal(0, EconomyUpdater.HeldQuantities(2))
    End Sub

    <Fact>
    Public Sub InterestNoticeShowsThePenaltyOnlyForTheParticipantWhoDrewIt()
        ' No profit, so each active participant draws a rate and a penalty roll. Seed 6 draws 8
        ' percent and a roll of 5 (the penalty) for the first, 8 percent and a roll of 7 for the
        ' second. The notice texts are hidden and empty, so a notice is its numbers run together;
        ' one without the penalty quotes the item's new value.
        SeedRandom(6)
        RecordStore.MaxIndex = 40
        RecordStore.Now2 = #8/1/2011#
        Array.Clear(BatchProcessor.UnitIsActive, 0, BatchProcessor.UnitIsActive.Length)
        Array.Clear(BatchProcessor.Claims, 0, BatchProcessor.Claims.Length)
        Array.Clear(SessionTables.NewsDescription, 0, SessionTables.NewsDescription.Length)
        Array.Clear(SessionTables.NewsDateTime, 0, SessionTables.NewsDateTime.Length)
        BatchProcessor.AccountCodes(0) = "P0"
        BatchProcessor.GrandTotals(0, 2) = 0 : BatchProcessor.CostLedger(0, 2) = 0
        BatchProcessor.AccountCodes(1) = "A1" : BatchProcessor.UnitIsActive(1) = True
        BatchProcessor.Claims(10) = "A1" : BatchProcessor.ItemValues(10) = 1000000
        BatchProcessor.AccountCodes(2) = "A2" : BatchProcessor.UnitIsActive(2) = True
        BatchProcessor.Claims(11) = "A2" : BatchProcessor.ItemValues(11) = 2000000

        EconomyUpdater.AccrueInterest()

        Assert.Equal(2160000L, BatchProcessor.ItemValues(11))
        Assert.EndsWith("20000002160000" & ScoreHelpers.FormatNumber(0), SessionTables.NewsDescription(1))
    End Sub

    <Fact>
    Public Sub SlotStatsGiveASlotWithoutAMatchingSkillCardNoSkillBonus()
        ' Row 7, slots 0 and 1 are item-power slots at 10. Slot 0's skill card "Fire" (95) adds
        ' 40; slot 1's card matches nothing. Row 7 has no class, square form or temp card, so
        ' slot 1's total is its 5-20 roll plus the square form's 2: a boost of 1 to 3.
        SeedRandom(2)
        Const row As Integer = 7
        For pass As Integer = 0 To 15
            TurnProcessor.propertiesMain(row, pass) = Nothing
        Next
        TurnProcessor.playerClass(row) = 0 : TurnProcessor.playerVitality(row) = Nothing : TurnProcessor.playerTempCardClass(row) = Nothing
        TurnProcessor.cardName(0) = "Fire" : TurnProcessor.cardVitality(0) = 95 : TurnProcessor.cardInte(0) = 95 : TurnProcessor.cardClass(0) = 95
        TurnProcessor.bonusCount(0) = 0 : TurnProcessor.bonusCount(1) = 0
        For pass As Integer = 0 To 1
            TurnProcessor.propertiesMain(row, pass) = "Power" : TurnProcessor.PlayerMainIsEmpty(row, pass) = True
            TurnProcessor.cardClassProperty(row, pass) = TurnProcessor.ITEMPOWER
            TurnProcessor.playerMainPropertyDetailsValue(row, pass) = 10
        Next
        TurnProcessor.playerCardClass(row, 0) = "Fire" : TurnProcessor.playerCardClass(row, 1) = "Ice"

        GetType(TurnProcessor).GetMethod("RollSlotStats", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, New Object() {row})

        ' Slot 0: roll plus 2 plus 40 is 47 to 62, a boost of 5 to 7.
        Assert.InRange(TurnProcessor.playerMainPropertyDetailsValue(row, 0), 15, 17)
        Assert.InRange(TurnProcessor.playerMainPropertyDetailsValue(row, 1), 11, 13)
    End Sub

    <Fact>
    Public Sub HarvestOfAPPlantationTakesItsLocalCostFromThePTables()
        ' p plantation 5 yields 200 at a factor of 2: 400. Its crop Corn costs 50 percent locally
        ' (100), of which its share of 30 percent is 30, times the factor: 60. c plantation 5 has
        ' other shares and another factor. The province takes no tax and keeps the sale, so its
        ' funds get what is left.
        Const crop As Integer = 5, province As Integer = 9
        Array.Clear(RecordStore.IngredientName, 0, RecordStore.IngredientName.Length)
        RecordStore.IngredientName(0) = "Corn" : RecordStore.Ingredient_Local(0) = 50
        For x As Integer = 0 To 10
            RecordStore.pPlantationCrop(crop, x) = Nothing
        Next
        RecordStore.pPlantationCrop(crop, 0) = "Corn" : RecordStore.pPlantationTwo(crop, 0) = 30 : RecordStore.pPlantationYield(crop) = 2
        RecordStore.cPlantationTwo(crop, 0) = 10 : RecordStore.cPlantationYield(crop) = 4
        RecordStore.pPlantationOwner(crop) = "PO" : RecordStore.pPlantationProvince(crop) = province : RecordStore.pPlant(crop) = 1
        RecordStore.Province_Tax_Income(province) = 0 : RecordStore.wg(province) = False
        RecordStore.Province_Sale_AnyTax(province) = True : RecordStore.Province_Sale_AnyType(province) = "Crown"
        RecordStore.Province_Funds(province) = 0

        GetType(TurnProcessor).GetMethod("SettleRewards", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, New Object() {2, crop, 200L, String.Empty})

        Assert.Equal(340L, RecordStore.Province_Funds(province))
    End Sub

    <Fact>
    Public Sub SlotStatsRaiseEveryStatByItsPercentageOfTheTotal()
        ' Row 8: an item-power, an accessory and a monster-card slot, every stat at 50. Each total
        ' is at least the 5-20 roll plus 2, so each boost is Ceiling(50 × total / 100), at least 4.
        SeedRandom(2)
        Const row As Integer = 8
        For pass As Integer = 0 To 15
            TurnProcessor.propertiesMain(row, pass) = Nothing
        Next
        TurnProcessor.playerClass(row) = 0 : TurnProcessor.playerVitality(row) = Nothing : TurnProcessor.playerTempCardClass(row) = Nothing
        Dim kinds() As String = {TurnProcessor.ITEMPOWER, TurnProcessor.Accessory, TurnProcessor.MonsterCard}
        For pass As Integer = 0 To 2
            TurnProcessor.propertiesMain(row, pass) = "Power" : TurnProcessor.PlayerMainIsEmpty(row, pass) = True
            TurnProcessor.cardClassProperty(row, pass) = kinds(pass) : TurnProcessor.bonusCount(pass) = 0
            TurnProcessor.playerMainPropertyDetailsValue(row, pass) = 50
            TurnProcessor.playerInteDetailsValue(row, pass) = 50 : TurnProcessor.playerClassDetailsValue(row, pass) = 50
        Next

        GetType(TurnProcessor).GetMethod("RollSlotStats", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, New Object() {row})

        For pass As Integer = 0 To 2
            Assert.InRange(TurnProcessor.playerMainPropertyDetailsValue(row, pass), 54, 100)
            Assert.InRange(TurnProcessor.playerInteDetailsValue(row, pass), 54, 100)
            Assert.InRange(TurnProcessor.playerClassDetailsValue(row, pass), 54, 100)
        Next
    End Sub

    <Fact>
    Public Sub SettlementTakesABudgetIndexCutAtTheMatchedEntrysRate()
        ' Employee 4's task takes the whole 1000. Its budget index slot 0 names B7, entry 3 of the
        ' budget list, whose rate is 10 percent; rate 0 (50) belongs to another allocation.
        Const r As Integer = 4
        Array.Clear(TurnProcessor.NV_aloc_ID, 0, TurnProcessor.NV_aloc_ID.Length)
        Array.Clear(TurnProcessor.NV_alocprop, 0, TurnProcessor.NV_alocprop.Length)
        Array.Clear(TurnProcessor.BUD_alochd_num, 0, TurnProcessor.BUD_alochd_num.Length)
        Array.Clear(TurnProcessor.LND_bud_TOT, 0, TurnProcessor.LND_bud_TOT.Length)
        Array.Clear(TurnProcessor.ND_bud_CRRINDEX, 0, TurnProcessor.ND_bud_CRRINDEX.Length)
        TurnProcessor.BidFactor = 1 : TurnProcessor.KeySeparator = String.Empty : TurnProcessor.tasks = 0
        TurnProcessor.Emp_departments(0) = "D1" : TurnProcessor.Emp_divisions(0) = String.Empty
        TurnProcessor.Emp_keys(r) = "D1" : TurnProcessor.Emp_rowIndexes(r) = 2 : TurnProcessor.tasks_py(2) = 100
        TurnProcessor.BUD_Emp_no(r) = "NoAccount" : TurnProcessor.ND_empid(r) = "E4"
        TurnProcessor.ND_bud_CRRINDEX(r, 0) = "B7" : TurnProcessor.BUD_alochd_num(3) = "B7"
        TurnProcessor.NV_alocprop(0) = 50 : TurnProcessor.NV_alocprop(3) = 10

        GetType(TurnProcessor).GetMethod("DistributeSettlement", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, New Object() {1, r, 1000L, String.Empty})

        Assert.Equal(100L, TurnProcessor.LND_bud_TOT(0))
    End Sub

    <Fact>
    Public Sub PayoutScoresAMagazineSourceByItsOwnTableKey()
        ' Record 6's source is magazine 3. The hidden texts are empty, so an empty key reads the
        ' first table row (1000 points) and any other key reads nothing. Magazine 3 has no key;
        ' partner 3 has one. A total above 1000 draws at least 51000, of which the record keeps
        ' at least 55 percent; its other points alone stay far below that band.
        SeedRandom(5)
        Const i As Integer = 6
        Array.Clear(RecordStore.AgencyName, 0, RecordStore.AgencyName.Length)
        Array.Clear(RecordStore.AgencyInitial, 0, RecordStore.AgencyInitial.Length)
        Array.Clear(RecordStore.PartnerName, 0, RecordStore.PartnerName.Length)
        Array.Clear(RecordStore.PartnerInitial, 0, RecordStore.PartnerInitial.Length)
        Array.Clear(RecordStore.PaperName, 0, RecordStore.PaperName.Length)
        Array.Clear(RecordStore.MagazineName, 0, RecordStore.MagazineName.Length)
        RecordStore.MagazineName(3) = "Weekly" : RecordStore.MagazineKey(3) = Nothing : RecordStore.PartnerKey(3) = "Elsewhere"
        RecordStore.tq(0) = 1000
        RecordStore.EntryName(i) = "Rec" : RecordStore.Source(i) = "Weekly" : RecordStore.AccountCode(i) = "NoAccount"
        RecordStore.Commitment(i) = 0 : RecordStore.EventTargetA(i) = 1000000000L
        RecordStore.ActionBy(i) = String.Empty : RecordStore.ActionTo(i) = String.Empty

        TurnProcessor.CalculatePayout(i, String.Empty, 1)

        Assert.True(RecordStore.RatingTotal(i) >= 28050)
    End Sub

    ''' <summary>
    ''' Entries E0 to E5 in the one category, source and description (all hidden text, empty
    ''' here), the four active slots taken by other keys and no current page.
    ''' </summary>
    Private Shared Sub SetEntries()
        ClearPageTables()
        Array.Clear(RecordStore.EntryIds, 0, RecordStore.EntryIds.Length)
        Array.Clear(RecordStore.EntryRemovals, 0, RecordStore.EntryRemovals.Length)
        Array.Clear(RecordStore.EntryCategories, 0, RecordStore.EntryCategories.Length)
        Array.Clear(RecordStore.EntrySources, 0, RecordStore.EntrySources.Length)
        Array.Clear(RecordStore.EntryDescriptions, 0, RecordStore.EntryDescriptions.Length)
        RecordStore.CurrentSource = String.Empty
        For e As Integer = 0 To 5
            RecordStore.EntryIds(e) = "E" & e
        Next
        RecordBuilder.ActiveKeys(0) = "K0" : RecordBuilder.ActiveKeys(1) = "K1" : RecordBuilder.ActiveKeys(2) = "K2" : RecordBuilder.ActiveKeys(3) = "K3"
    End Sub

    <Fact>
    Public Sub EntriesDrawTheCurrentPageFromAllCandidates()
        Dim pages As New HashSet(Of String)
        For seed As Integer = 1 To 10
            SeedRandom(seed)
            SetEntries()
            RecordBuilder.InitializeEntries()
            pages.Add(RecordBuilder.CurrentPageId)
        Next
        Assert.True(pages.Count > 1)
        Assert.Empty(pages.Except({"E0", "E1", "E2", "E3", "E4", "E5"}))
    End Sub

    ''' <summary>
    ''' The current page that InitializeEntries draws for each seed from 1 to seeds, with only E0 to
    ''' E2 present and the given entries off the description, so that the list is topped up.
    ''' </summary>
    Private Shared Function DrawTopUpPages(ByVal seeds As Integer, ByVal ParamArray otherDescriptions As Integer()) As List(Of String)
        Dim pages As New List(Of String)
        For seed As Integer = 1 To seeds
            SeedRandom(seed)
            SetEntries()
            For e As Integer = 3 To 5
                RecordStore.EntryIds(e) = Nothing
            Next
            For Each e As Integer In otherDescriptions
                RecordStore.EntryDescriptions(e) = "Live"
            Next
            RecordBuilder.InitializeEntries()
            pages.Add(RecordBuilder.CurrentPageId)
        Next
        Return pages
    End Function

    <Fact>
    Public Sub EntriesNeverDrawAnEmptyPageAfterATopUp()
        ' Only E0 matches the description, so each list is topped up from the source alone: E0
        ' gives up its cell and comes back with E1 and E2, three candidates in all.
        Dim pages As List(Of String) = DrawTopUpPages(10, 1, 2)
        Assert.Empty(pages.Except({"E0", "E1", "E2"}))
    End Sub

    <Fact>
    Public Sub EntriesLeaveASlotAndThePageEmptyWhenTooFewIdsMatch()
        ' Only E0 to E2 match for four empty slots: they fill three and no id is left over.
        SetEntries()
        For e As Integer = 3 To 5
            RecordStore.EntryIds(e) = Nothing
        Next
        Array.Clear(RecordBuilder.ActiveKeys, 0, RecordBuilder.ActiveKeys.Length)
        RecordBuilder.InitializeEntries()
        Assert.Equal({Nothing, "E0", "E1", "E2"}, RecordBuilder.ActiveKeys.OrderBy(Function(k) k))
        Assert.Equal(String.Empty, RecordBuilder.CurrentPageId)
    End Sub

    <Fact>
    Public Sub SimulationRoundGivesBothTeamsTheOnlySong()
        ' The two teams of SimulationRoundDropsOneOfTwoTeamsWhoseRecordsFollowTheSoloRecords, but
        ' with a single song: both take it instead of redrawing for ever.
        SetTwoTeams("Cover")

        RecordBuilder.RunSimulation()

        Assert.Equal({"Cover", "Cover"}, RecordBuilder.QuarterNames.Take(2))
    End Sub

    <Fact>
    Public Sub EntriesTopUpListsEachCandidateOnce()
        ' E0 and E1 match the description, E2 only the source: the top-up lists E0, E1 and E2
        ' once each, so over 300 seeds each is the page about 100 times (E1 listed twice would
        ' be the page about 150 times).
        Dim pages As List(Of String) = DrawTopUpPages(300, 2)
        For Each id As String In {"E0", "E1", "E2"}
            Assert.InRange(pages.Where(Function(p) p = id).Count(), 75, 125)
        Next
    End Sub

End Class
