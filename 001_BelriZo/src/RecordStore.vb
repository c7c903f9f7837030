' The game's global records: every table and value that the screens, the turns and the data
' files share, in fixed arrays whose bounds cover the highest index the code reaches.
Module RecordStore
    Public [to] As Integer
    Public _FactorDay(150) As Double
    Public _MaterialName(150) As String
    Public _MaterialType(150) As String
    Public _Password As Object
    Public _StopWindowCalling As Boolean
    Public aaa(2000) As Integer
    Public aaArrangement(200, 15) As String
    Public aaArtist(200, 15) As Boolean
    Public aab(2000) As Boolean
    Public aac(2000) As Integer
    Public aaComposition(200, 15) As String
    Public aad(2000) As Integer
    Public aae(2000) As Integer
    Public aaf(2000) As Integer
    Public aag(2000) As Long
    Public aah(2000) As Long
    Public aai(2000) As Long
    Public aaj(2000) As Long
    Public aak(2000, 11) As Integer
    Public aal(2000, 11) As Integer
    Public aam(2000, 11) As Integer
    Public aan(2000, 11) As Integer
    Public aao(2000) As Integer
    Public aap(2000) As Integer
    Public aaProduction(200, 15) As String
    Public aaq(2000) As Long
    Public aar(2000) As Long
    Public aaRelease(200, 15) As String
    Public aas(2000) As Integer
    Public aaSongTitle(200, 15) As String
    Public aat(2000) As Long
    Public aaTechnical(200, 15) As Integer
    Public aaTone(200, 15) As Integer
    Public aau(2000) As Long
    Public aav(2000) As Long
    Public aaVocalist(200, 15) As Integer
    Public aaw(2000) As Date
    Public aax(2000) As Boolean
    Public aay(2000) As String
    Public aaz(2000) As String
    Public aba(2000) As Long
    Public abb(2000) As Long
    Public abc(500) As Boolean
    Public abd(500) As Integer
    Public abe(500) As Boolean
    Public abf(500) As Integer
    Public abg(2000) As Long
    Public abh(3000) As Long
    Public abi(2000) As Long
    Public abj(3000) As Long
    Public abk(2000) As Long
    Public abl(3000) As Long
    Public abm(2000) As Long
    Public abn(3000) As Long
    Public abo(2000) As Long
    Public abp(3000) As Long
    Public abq(2000) As Long
    Public abr(3000) As Long
    Public abs(2000) As Long
    Public abt(3000) As Long
    Public abu(2000) As Long
    Public abv(3000) As Long
    Public abw(2000) As Integer
    Public abx(2000) As Integer
    Public aby(2000) As Integer
    Public abz(2000) As Integer
    Public aca(2000) As Integer
    Public acb(2000) As Integer
    Public acc(2000) As Integer
    Public AccIbis(2000) As Integer
    Public AccName(2000) As String
    Public AccountCode(2000) As String
    Public AccountPoints(300) As String
    Public Accounts(2000) As Object
    Public AccPG150(2000) As Integer
    Public AccPrio(2000) As Integer
    Public AccPrioN(2000) As Integer
    Public AccPT10(2000) As Integer
    Public AccPTransfert(2000) As Object
    Public AccRank(2000) As Integer
    Public AccRef(2000) As String
    Public AccType(2000) As String
    Public acd(2000) As Integer
    Public ace(2000) As Integer
    Public acf(2000) As Date
    Public acg(2000) As Date
    Public ach(2000) As Boolean
    Public aci(2000) As String
    Public acj(2000) As Integer
    Public ack(2000) As Integer
    Public acl(2000) As Integer
    Public acm(2000) As Integer
    Public acn(2000) As String
    Public aco(2000, 500) As String
    Public acp(2000) As String
    Public acq(2000) As Integer
    Public acr(2000) As String
    Public acs(2000) As Boolean
    Public act(2000) As Boolean
    Public ActionBy(2000) As String
    Public ActionTo(2000) As String
    Public Active(2000) As Boolean
    Public ActiveCounts(300) As String
    Public ActiveKind(250) As String
    Public ActiveLevel(250) As Integer
    Public ActiveMaxLevel(250) As Integer
    Public ActiveName As String
    Public ActiveOnlyFilter As Boolean
    Public ActiveSession As String
    Public ActiveUser As String
    Public ActiveValue(250) As Long
    Public ActivityClosed(170) As Boolean
    Public ActivityNames(170) As String
    Public ActivityOwners(170) As String
    Public ActivityTypes(170) As String
    Public ActivityUnits(170) As Object
    Public acu(2000) As Integer
    Public acv(2000) As String
    Public acw(500) As String
    Public acx(3000, 1000) As String
    Public acy(500) As Integer
    Public acz(500) As Integer
    Public ada(500) As Boolean
    Public adb(500) As Boolean
    Public adc(500) As Boolean
    Public AdditionCount As Integer = 2000
    Public AdditionItems(2000, 1000) As String
    Public AdditionNames(2000) As String
    Public AdditionOwners(2000) As String
    Public ade(500) As Boolean
    Public adf(2000) As Integer
    Public EventTitles(2000) As String
    Public EventOwners(2000) As String
    Public adi(2000) As String
    Public EventGenres(2000) As String
    Public adk(2000) As Date
    Public EventArtists(2000) As String
    Public EventPerformerIndexes(2000) As Integer
    Public AdminFirstName As String
    Public AdminLastName As String
    Public adminpricetaked(500) As Long
    Public EventPerformerKinds(2000) As Integer
    Public ado(2000, 5) As String
    Public adp(2000, 5) As Boolean
    Public adq(2000, 5) As Integer
    Public adr(2000) As String
    Public ads(2000) As Boolean
    Public adt(2000) As Boolean
    Public adu(2000, 2) As Object
    Public adv(2000, 2) As Integer
    Public adw(2000) As Integer
    Public adx(2000) As Date
    Public EventVenueNames(2000) As String
    Public EventManufacturers(2000, 3) As String
    Public EventExpenseNames(2000, 10) As String
    Public EventExpenseValues(2000, 10) As String
    Public EventRates(2000) As Double
    Public EventBudgets(2000) As Long
    Public EventCostA(2000) As Integer
    Public EventCostB(2000) As Integer
    Public EventCostC(2000) As Integer
    Public EventCostD(2000) As Integer
    Public EventFeeA(2000) As Long
    Public EventFeeB(2000) As Long
    Public EventFeeC(2000) As Long
    Public EventFeeD(2000) As Long
    Public EventQualityA(2000) As Integer
    Public EventQualityC(2000) As Integer
    Public EventQualityB(2000) As Integer
    Public aep(2000) As Integer
    Public aeq(2000) As Long
    Public aer(2000) As Boolean
    Public aes(2000) As Boolean
    Public aet(2000) As Boolean
    Public aeu(2000) As Long
    Public aev(2000) As String
    Public aew(2000) As Boolean
    Public EventTargetA(2000) As Long
    Public EventTargetB(2000) As Long
    Public EventTargetC(2000) As Long
    Public EventTargetD(2000) As Long
    Public afb(2000, 3) As Integer
    Public afc(2000, 3) As String
    Public EventReleaseDates(30000) As Date
    Public afe(2000) As Date
    Public aff(2000) As Date
    Public affAggressive(1500) As Long
    Public affBorn(1500) As Date
    Public affConformist(1500) As Long
    Public affEdu(1500) As String
    Public affHelpful(1500) As Long
    Public affMaterialistic(1500) As Long
    Public affName(2000) As String
    Public affSex(1500) As String
    Public affSpy(1500) As Integer
    Public afg(2000) As Date
    Public Chart2Figure(2000) As Long
    Public Chart1Figure(2000) As Long
    Public Chart3Figure(2000) As Long
    Public Chart4Figure(2000) As Long
    Public afl(2000) As Long
    Public afm(2000) As Long
    Public afn(2000) As Long
    Public afo(2000) As Long
    Public afp(2000) As Long
    Public afq(2000) As Long
    Public afr(2000) As Long
    Public afs(2000) As Long
    Public aft(2000) As Long
    Public afu(2000) As Long
    Public afv(2000) As Long
    Public afw(2000) As Long
    Public afx(2000) As Boolean
    Public afy(2000) As Integer
    Public Chart2BestPlacing(2000) As Integer
    Public Chart2Placing(2000) As Integer
    Public Chart2PreviousPlacing(2000) As Integer
    Public Chart2Weeks(2000) As Integer
    Public Chart1BestPlacing(2000) As Integer
    Public Chart1Placing(2000) As Integer
    Public AgencyBudgetBase(2000) As Long
    Public AgencyBudgetExtra(2000) As Long
    Public AgencyInitial(2000) As String
    Public AgencyKey(2000) As String
    Public AgencyMaxIndex As Integer = 2000
    Public AgencyName(2000) As String
    Public AgencyRatingBase(2000) As Long
    Public AgencyRatingExtra(2000) As Long
    Public AgencyServiceBase(2000) As Long
    Public AgencyServiceExtra(2000) As Long
    Public AgencyTimeBase(2000) As Long
    Public AgencyTimeExtra(2000) As Long
    Public AgentNames(2000) As String
    Public AgentNotes(2000) As String
    Public Chart1PreviousPlacing(2000) As Integer
    Public Chart1Weeks(2000) As Integer
    Public Chart3BestPlacing(2000) As Integer
    Public Chart3Placing(2000) As Integer
    Public Chart3PreviousPlacing(2000) As Integer
    Public Chart3Weeks(2000) As Integer
    Public Chart4BestPlacing(2000) As Integer
    Public Chart4Placing(2000) As Integer
    Public Chart4PreviousPlacing(2000) As Integer
    Public Chart4Weeks(2000) As Integer
    Public agp(2000) As Long
    Public agq(2000) As Long
    Public SongSalesTotal(2000) As Long
    Public Chart1MajorMilestone(2000) As Integer
    Public Chart1MinorMilestone(2000) As Integer
    Public Chart2MajorMilestone(2000) As Integer
    Public Chart2MinorMilestone(2000) As Integer
    Public Chart3MajorMilestone(2000) As Integer
    Public Chart3MinorMilestone(2000) As Integer
    Public Chart4MajorMilestone(2000) As Integer
    Public Chart4MinorMilestone(2000) As Integer
    Public aha(2000) As Boolean
    Public ahb(2000) As Object
    Public ahc(2000) As Object
    Public ahd(2000, 2) As Object
    Public ahe(2000) As Object
    Public ahf(2000) As String
    Public EventSponsorNames(2000, 3) As String
    Public EventExtraCosts(2000) As Long
    Public EventSponsorTotals(2000) As Long
    Public ahj(2000) As Boolean
    Public ahk(2000) As String
    Public ahl(2000) As Integer
    Public ahm(2000) As Integer
    Public ahn(2000) As String
    Public aho(2000) As String
    Public ahp(2000, 15) As String
    Public ahq(2000, 15) As Integer
    Public ahr(2000, 15) As Integer
    Public ahs(2000, 15) As Integer
    Public aht(2000, 15) As String
    Public ahu(2000, 15) As String
    Public ahx(2000) As Long
    Public ahy(2000) As Long
    Public ahz(2000) As String
    Public aia(2000) As Date
    Public aib(2000) As String
    Public aic(2000) As Integer
    Public aid(2000) As Long
    Public aID2(2000) As Long
    Public aie(2000, 5) As String
    Public aif(2000) As String
    Public aig(2000) As Boolean
    Public aih(2000) As Boolean
    Public aii(2000, 2) As Object
    Public aij(2000, 2) As Integer
    Public aik(2000) As Long
    Public ail(2000) As String
    Public aim(2000, 3) As String
    Public ain(2000) As String
    Public aio(2000) As Date
    Public aip(2000, 10) As String
    Public aiq(2000, 10) As String
    Public air(2000) As Double
    Public ais(2000) As Long
    Public ait(2000) As Integer
    Public aiu(2000) As Integer
    Public aiv(2000) As Integer
    Public aiw(2000) As Integer
    Public aix(2000) As Long
    Public aiy(2000) As Long
    Public aiz(2000) As Long
    Public aja(2000) As Long
    Public ajb(2000) As Integer
    Public ajc(2000) As Integer
    Public ajd(2000) As Integer
    Public aje(2000) As Integer
    Public ajf(2000) As Boolean
    Public ajg(2000, 3) As Integer
    Public ajh(2000, 3) As String
    Public aji(2000) As Long
    Public ajj(2000) As Long
    Public ajk(2000) As Long
    Public ajl(2000) As Long
    Public ajm(2000) As Date
    Public ajn(2000) As Date
    Public ajo(2000) As Date
    Public ajp(2000) As Date
    Public Chart6Figure(2000) As Long
    Public Chart5Figure(2000) As Long
    Public Chart7Figure(2000) As Long
    Public Chart8Figure(2000) As Long
    Public aju(2000) As Long
    Public ajv(2000) As Long
    Public ajw(2000) As Long
    Public ajx(2000) As Long
    Public Chart6NetTotal(2000) As Long
    Public Chart5NetTotal(2000) As Long
    Public Chart7NetTotal(2000) As Long
    Public Chart8NetTotal(2000) As Long
    Public Chart6CutTotal(2000) As Long
    Public Chart5CutTotal(2000) As Long
    Public Chart7CutTotal(2000) As Long
    Public Chart8CutTotal(2000) As Long
    Public akg(2000) As Boolean
    Public akh(2000) As Integer
    Public Chart6BestPlacing(2000) As Integer
    Public Chart6Placing(2000) As Integer
    Public Chart6PreviousPlacing(2000) As Integer
    Public Chart6Weeks(2000) As Integer
    Public Chart5BestPlacing(2000) As Integer
    Public Chart5Placing(2000) As Integer
    Public Chart5PreviousPlacing(2000) As Integer
    Public Chart5Weeks(2000) As Integer
    Public Chart7BestPlacing(2000) As Integer
    Public Chart7Placing(2000) As Integer
    Public Chart7PreviousPlacing(2000) As Integer
    Public Chart7Weeks(2000) As Integer
    Public Chart8BestPlacing(2000) As Integer
    Public Chart8Placing(2000) As Integer
    Public Chart8PreviousPlacing(2000) As Integer
    Public Chart8Weeks(2000) As Integer
    Public AlbumDaySales(2000) As Long
    Public akz(2000) As Long
    Public AlbumSalesTotal(2000) As Long
    Public Chart5MajorMilestone(2000) As Integer
    Public AlbumCost(2000) As Double
    Public AlbumCrafter(200) As Integer
    Public AlbumCraftsman(200) As Integer
    Public AlbumExported(200) As Boolean
    Public AlbumGenre(200) As String
    Public AlbumGenres(2000) As String
    Public AlbumIds(2000) As String
    Public AlbumIncharge(2000) As String
    Public AlbumLabel(200) As String
    Public AlbumLabels(2000) As String
    Public AlbumManual(200) As Boolean
    Public AlbumNames(2000) As String
    Public AlbumProducer(200) As String
    Public AlbumPromoted(200) As Boolean
    Public AlbumReviewAVG(200) As Integer
    Public AlbumSales(200) As Integer
    Public AlbumSales1(2000) As Double
    Public AlbumSales2(2000) As Double
    Public AlbumSales3(2000) As Double
    Public AlbumSales4(2000) As Double
    Public AlbumSingles(2000, 2) As String
    Public AlbumSubGenre(200) As String
    Public AlbumTitle(200) As String
    Public AlbumTrackCount(200) As Integer
    Public Chart5MinorMilestone(2000) As Integer
    Public Chart6MajorMilestone(2000) As Integer
    Public Chart6MinorMilestone(2000) As Integer
    Public AlertIds(2000) As String
    Public AlertMaxIndex As Integer = 2000
    Public AlertOwners(2000) As String
    Public Chart7MajorMilestone(2000) As Integer
    Public Chart7MinorMilestone(2000) As Integer
    Public Chart8MajorMilestone(2000) As Integer
    Public Chart8MinorMilestone(2000) As Integer
    Public alj(2000) As Boolean
    Public alk(2000) As Object
    Public all(2000) As String
    Public allKanjiList(1000) As Object
    Public allKanjiList2(2000) As String
    Public allKanjiList3(2000) As String
    Public allKanjiListBool(1000) As Boolean
    Public allKanjiListString(1000) As String
    Public AllUsernames(2000) As String
    Public AllUsernamesCount As Integer = 2000
    Public AllUsersurnames(2000) As String
    Public AllUsersVotes(2000) As String
    Public alm(2000, 3) As String
    Public aln(2000) As Long
    Public alo(2000) As Long
    Public alp(2000) As Integer
    Public alq(2000) As Boolean
    Public alr(200) As String
    Public als(2000) As Object
    Public alt(200) As Object
    Public AltKb1Scores(2000) As Integer
    Public AltKb2Scores(2000) As Integer
    Public AltKb3Scores(2000) As Integer
    Public AltKb4Scores(2000) As Integer
    Public AltPrimaryTotals(2000) As Double
    Public AltRatings1(2000) As Double
    Public AltRatings2(2000) As Double
    Public AltRatings3(2000) As Double
    Public AltRatings4(2000) As Double
    Public AltSecondaryTotals(2000) As Double
    Public alu(200) As Object
    Public alv(200) As String
    Public alw(200) As Integer
    Public alx(200) As Integer
    Public aly(200) As Integer
    Public alz(200) As Integer
    Public ama(200) As Boolean
    Public aManagementActionCost(2000) As Long
    Public aManagementActionsTaken(2000) As Long
    Public aManagementExperience(2000) As Integer
    Public aManagementExpLast(2000) As String
    Public aManagementExpPos(2000) As Boolean
    Public amb(2000, 15) As String
    Public Ambition(2000) As Integer
    Public amc(200, 15) As Boolean
    Public amd(2000, 15) As String
    Public ame(2000, 15) As Object
    Public amf(2000, 15) As Object
    Public amg(2000, 15) As Object
    Public amh(2000, 15) As Integer
    Public ami(2000, 15) As Integer
    Public amj(2000, 15) As Integer
    Public amk(200) As Boolean
    Public aml(200) As Boolean
    Public amm(200) As Integer
    Public DatabaseSongs(30000) As String
    Public amo(500) As String
    Public amp(500) As Integer
    Public amq(500) As Integer
    Public amr(500) As Integer
    Public ams(500) As Integer
    Public amt(500) As Long
    Public amu(500) As Integer
    Public amv(500) As Long
    Public amw(500) As String
    Public amx(500) As Integer
    Public amy(500) As Integer
    Public amz(500) As Integer
    Public ana(500) As Integer
    Public anb(500) As Integer
    Public anc(500) As String
    Public ane(500) As Date
    Public anf(500) As String
    Public ang(500) As String
    Public anh(270) As Integer
    Public BookedStudioNames(2000) As String
    Public anj(270) As Integer
    Public ank(270) As Integer
    Public anl(270) As Integer
    Public anm(270) As Integer
    Public ann(270) As String
    Public ano(270) As String
    Public BookedStudioOwners(270) As String
    Public anq(270) As Long
    Public BookedStudioPrices(2000) As Long
    Public ans(270) As Boolean
    Public AnswerOneFirstWeights(500) As Integer
    Public AnswerOneKeys(500) As String
    Public AnswerOneSecondWeights(500) As Integer
    Public AnswerOneThirdWeights(500) As Integer
    Public AnswerTwoFirstWeights(270) As Integer
    Public AnswerTwoKeys(270) As String
    Public AnswerTwoSecondWeights(270) As Integer
    Public AnswerTwoThirdWeights(270) As Integer
    Public ant(6000) As Integer
    Public PromotionBookings(6000) As String
    Public anv(6000) As Object
    Public anw(6000) As Date
    Public anx(6000) As Integer
    Public any(500) As Integer
    Public anz(500) As String
    Public aoa(500) As String
    Public aob(500) As String
    Public aoc(500) As Integer
    Public aod(500) As Boolean
    Public aoe(500) As String
    Public aof(500) As String
    Public aog(2000) As Integer
    Public aoh(2000) As String
    Public aoi(2000) As String
    Public aoj(2000) As String
    Public aok(2000) As Double
    Public aol(2000) As Long
    Public aom(2000) As Integer
    Public HotelDepositPercents(2000) As Integer
    Public aoo(25) As Integer
    Public aop(25) As String
    Public aoq(2000) As Long
    Public TourCommissionPercents(2000) As Long
    Public aos(25) As Long
    Public aot(2000) As String
    Public aou(2000) As String
    Public aov(500) As Integer
    Public aow(500) As String
    Public aox(500) As Integer
    Public aoy(500) As Integer
    Public aoz(500) As Integer
    Public apa(500) As String
    Public apb(500) As Long
    Public apc(500) As Integer
    Public apd(500) As Long
    Public ape(500) As Integer
    Public apf(500) As Integer
    Public apg(500) As Integer
    Public aph(500) As Integer
    Public api(500) As Date
    Public apj(500) As String
    Public apk(500) As String
    Public apl(500) As String
    Public apm(1500) As String
    Public apn(1500) As Object
    Public apo(1500) As Object
    Public app(1500) As Object
    Public Appearances(2000) As Integer
    Public appndmessage(35000) As String
    Public apq(1500) As Integer
    Public apr(1500) As Integer
    Public aps(1500) As Integer
    Public CommissionPercents(1500) As Long
    Public CommissionEarned(1500) As Long
    Public apv(1500, 4) As String
    Public apw(10) As String
    Public apx(10) As Integer
    Public apy(10) As Integer
    Public apz(10) As Integer
    Public ManufacturerNames(170) As String
    Public aqb(170) As Long
    Public ManufacturerPriceFactors(170) As String
    Public ManufacturerCategories(170) As String
    Public aqe(170) As String
    Public aqf(170) As String
    Public ManufacturerOwners(170) As String
    Public aqh(170) As Boolean
    Public OldSingleRecords(60000) As String
    Public OldAlbumRecords(35000) As String
    Public aqk(100) As Object
    Public aql(100) As Integer
    Public aqm(100) As Integer
    Public ManufacturerOrders(100) As String
    Public aqo(100) As Long
    Public aqp(100) As Integer
    Public aqq(100) As Integer
    Public aqr(100) As String
    Public aqs(100) As String
    Public aqt(100) As Long
    Public aqu(100) As Long
    Public aqv(100) As Double
    Public aqw(100) As Double
    Public aqx(100, 3) As Boolean
    Public aqy(100) As Boolean
    Public TourPractices(6000) As String
    Public ara(6000) As Object
    Public arb(6000) As Integer
    Public arc(1000) As Integer
    Public ArchivedUsers_UserNames(250) As String
    Public ArchiveLines(60000) As String
    Public RetiredArtistFirstNames(1000) As String
    Public are(1000) As String
    Public arf(1000) As String
    Public arg(1000) As Object
    Public arh(1000) As Object
    Public ari(1000) As Object
    Public arj(1000) As Object
    Public RetiredArtistGenres(1000) As String
    Public arl(1000) As Boolean
    Public arm(1000) As Object
    Public arn(1000) As Object
    Public RetiredArtistStatus(1000) As Integer
    Public arp(1000) As Integer
    Public arq(1000) As Integer
    Public arr(1000) As Integer
    Public ars(1000) As Integer
    Public art(1000) As Integer
    Public ArtBudgetLevel(2000) As Integer
    Public ArtBudgetLevel2(2000) As Integer
    Public ArtistCode(2000) As String
    Public ArtistContractLabels(2000) As String
    Public ArtistContractReleasesLeft(2000) As Integer
    Public ArtistContractTerms(2000) As Integer
    Public ArtistCount As Integer = 2000
    Public ArtistExposure(2000) As Object
    Public ArtistFameAsia(2000) As Integer
    Public ArtistFameEurope(2000) As Integer
    Public ArtistFameNA(2000) As Integer
    Public ArtistFameUK(2000) As Integer
    Public ArtistFirstNames(2000) As String
    Public ArtistGeneral(2000, 15) As Double
    Public ArtistLabelNames(2000) As Object
    Public ArtistLastNames(2000) As String
    Public ArtistLastReleaseDates(2000) As Date
    Public ArtistMaxIndex As Integer = 2000
    Public ArtistMoney(2000) As Long
    Public ArtistNames(2000, 15) As String
    Public ArtistProfessionalism(2000, 15) As Double
    Public ArtistRank(2000) As Integer
    Public ArtistReleases(2000, 1000) As String
    Public Artists(2000) As String
    Public ArtistSharePercent(2000) As Double
    Public ArtistSignedToLabel(2000) As Boolean
    Public ArtistSongRecords(2000, 1000) As String
    Public ArtistStyle(2000, 15) As Double
    Public ArtistTier(2000) As Integer
    Public ArtistUnderContract(2000) As Boolean
    Public ArtistUnlocked(2000) As Object
    Public aru(1000) As Integer
    Public arv(1000) As Integer
    Public arw(1000) As Boolean
    Public arx(1000) As Integer
    Public ary(1000) As Integer
    Public arz(1000) As Integer
    Public asa(1000) As Integer
    Public asb(1000) As Integer
    Public asc(1000) As Integer
    Public asd(1000) As Integer
    Public ase(1000) As Integer
    Public asf(1000) As Object
    Public asg(1000) As Boolean
    Public ash(1000) As Object
    Public asi(1000) As Integer
    Public asj(1000) As Integer
    Public ask(1000) As Integer
    Public asl(1000) As Integer
    Public asm(1000) As Integer
    Public asn(1000) As Integer
    Public aso(1000) As Integer
    Public asp(1000) As Integer
    Public asq(1000) As Integer
    Public asr(1000) As Integer
    Public ass(1000) As Integer
    Public assetName(2000) As String
    Public assetValue(2000) As String
    Public AssignedCodes(2000) As String
    Public AssistCount(2000) As Integer
    Public Assists(2000) As Integer
    Public ast(1000) As Integer
    Public asu(1000) As Integer
    Public asv(1000) As Long
    Public asw(3000) As Long
    Public asx(1000) As Long
    Public asy(3000) As Long
    Public asz(1000) As Long
    Public ata(3000) As Long
    Public atb(1000) As Long
    Public atc(3000) As Long
    Public atd(1000) As Long
    Public ate(3000) As Long
    Public atf(1000) As Long
    Public atg(3000) As Long
    Public ath(1000) As Long
    Public ati(3000) As Long
    Public atj(1000) As Long
    Public atk(3000) As Long
    Public atl(1000) As Long
    Public atm(1000) As Object
    Public atn(250) As Integer
    Public RetiredBandNames(250) As String
    Public atp(250) As Object
    Public atq(250) As Integer
    Public atr(250) As Object
    Public ats(250) As Object
    Public att(250, 3) As Object
    Public AttackPending(200) As Boolean
    Public AttackReady(200) As Boolean
    Public Attitude(500) As Long
    Public atu(250) As Integer
    Public atv(250) As Integer
    Public atw(250) As Integer
    Public atx(250) As Integer
    Public aty(250) As Integer
    Public atz(250) As Integer
    Public aua(250) As Integer
    Public aub(250) As Integer
    Public auc(250) As Integer
    Public aud(250) As Integer
    Public AudioRating1(2000) As Integer
    Public AudioRating2(2000) As Integer
    Public AudioRating3(2000) As Integer
    Public AudioRating4(2000) As Integer
    Public AudioSatisfaction(2000) As Integer
    Public aue(250) As Integer
    Public auf(250) As Integer
    Public aug(250) As Integer
    Public AugustPrice(500) As String
    Public auh(250) As Integer
    Public aui(250) As Integer
    Public auj(250) As Integer
    Public auk(250) As Long
    Public aul(250) As Object
    Public aum(250) As Integer
    Public aun(250) As Integer
    Public auo(250) As Integer
    Public aup(250) As Integer
    Public auq(250) As Long
    Public aur(250) As Long
    Public aus(3000) As Long
    Public aut(250) As Long
    Public auu(250) As Long
    Public auv(250) As Long
    Public auw(3000) As Long
    Public aux(250) As Long
    Public auy(3000) As Long
    Public auz(250) As Long
    Public ava(3000) As Long
    Public availableplatform As String
    Public avb(250) As Long
    Public avc(250) As Long
    Public avd(250) As Long
    Public ave(3000) As Long
    Public avf(250) As Long
    Public avg(3000) As Long
    Public avh(250) As Integer
    Public avi(250) As Integer
    Public avj(250) As Integer
    Public avk(250) As Integer
    Public avl(250) As Integer
    Public avm(250) As Integer
    Public avn(250) As Integer
    Public avo(250) As Integer
    Public avp(250) As Integer
    Public avq(250) As Boolean
    Public avr(250) As Object
    Public avs(250) As Integer
    Public avt(250) As Integer
    Public avu(250) As Integer
    Public avv(250) As Integer
    Public avw(250) As Object
    Public avx(300) As String
    Public avy(300) As Date
    Public avz(300) As String
    Public awa(300) As String
    Public Awards(2000) As Integer
    Public awb(300) As Integer
    Public awc(300) As Integer
    Public awd(300) As Integer
    Public awe(300) As Integer
    Public awf(300) As Integer
    Public awg(300) As Integer
    Public awh(300) As Integer
    Public awi(300) As Integer
    Public awj(300) As Integer
    Public awk(300) As Integer
    Public awl(300) As Integer
    Public awm(300) As String
    Public awn(300) As Long
    Public awo(300) As Date
    Public awp(2000) As String
    Public awq(2000) As Double
    Public awt(3000) As String
    Public awu(3000) As String
    Public awv(3000) As Date
    Public aww(3000) As String
    Public awx(3000) As String
    Public awy(3000, 5) As String
    Public awz(3000) As String
    Public axa(3000) As String
    Public axb(3000) As Date
    Public axc(3000) As Integer
    Public axd(3000) As String
    Public axe(3000) As String
    Public axf(3000) As Long
    Public axg(3000) As Long
    Public axh(3000) As Boolean
    Public axi(3000) As Integer
    Public axj(3000) As Integer
    Public axk(3000) As Integer
    Public axl(3000) As Integer
    Public axm(3000) As Integer
    Public axn(3000) As Boolean
    Public b_h_Array(2000) As Integer
    Public b_p_Array(2000) As Integer
    Public Balance(2000) As Double
    Public Balances(2000) As Double
    Public BandFameAsia(2000) As Integer
    Public BandFameEurope(2000) As Integer
    Public BandFameNA(2000) As Integer
    Public BandFameUK(2000) As Integer
    Public BandGenre(2000) As String
    Public BandLabel(2000) As String
    Public BandMax As Integer = 2000
    Public BandMoney(2000) As Long
    Public BandName(2000) As String
    Public BaseAmountA(2000) As Long
    Public BaseAmountB(2000) As Long
    Public BaseAmountC(2000) As Long
    Public BaseAmountD(2000) As Long
    Public BaseCounts(2000) As Long
    Public BaseRating(2000) As Integer
    Public BdgPG150(2000) As Integer
    Public BdgPrio(2000) As Integer
    Public BdgPrioN(2000) As Integer
    Public BdgPT10(2000) As Integer
    Public BdgRef(2000) As String
    Public Behaviour(500) As Long
    Public BirthDates(2000) As Date
    Public bkSlide As Integer
    Public BonusAllowed(2000) As Boolean
    Public BonusEligible(7255) As Boolean
    Public Bonuses(2000) As Integer
    Public BookingDates(6000) As Date
    Public BookingNames(6000) As String
    Public bTriggerModal As Boolean
    Public BudgetCurrent(2000) As Long
    Public BudgetLast(2000) As Long
    Public BudgetRating(2000) As Integer
    Public BudgetTotal(2000) As Long
    Public ByTotals(2000) As Long
    Public c_h_Array(2000) As Integer
    Public c_p_Array(2000) As Integer
    Public CallHelpWindow As Integer
    Public CaptainSeasons(2000) As Integer
    Public CaptionText As String
    Public Cards(2000) As Integer
    Public CareerEarnings(2000) As Integer
    Public CareerStartDates(2000) As Date
    Public CatalogCodes(150) As Object
    Public CatalogOwners(150) As String
    Public CatalogRates(150) As Object
    Public CategoryNames(10) As String
    Public CenterCountry(1500) As Object
    Public CenterSides(1500) As Object
    Public ChannelClosed(100) As Boolean
    Public ChannelNames(100) As String
    Public ChannelOwners(100) As String
    Public ChannelRates(100) As Double
    Public ChannelSlots(100, 3) As Boolean
    Public CharacterNames(2000) As String
    Public CharacterStatus(2000) As String
    Public ChargeAmounts(250) As Long
    Public ChargeOwners(250) As String
    Public Charisma(2000) As Integer
    Public ChartSales As Long() = Chart2Figure
    Public ChartWeeks As Integer() = Chart8Weeks
    Public CheckTab As Boolean
    Public ChildListingBYMO(1000) As String
    Public ChildListingPP(2000) As String
    Public ChildListingPPMO(250) As String
    Public ChildListingYR(2000) As String
    Public ChordAuthor(270) As Object
    Public ChordFame(270) As Double
    Public ChordGenre(270) As Object
    Public ChordList(270) As String
    Public ChordPrice(270) As Long
    Public ChordRegion(270) As String
    Public ChordSkill(270) As Double
    Public ChordTaken(270) As Boolean
    Public ChordType(270) As Object
    Public Cities(2000) As String
    Public City_Array(2000) As String
    Public City_History_ID_Array(2000) As String
    Public cityName(25) As String
    Public CloseRequested As Boolean
    Public CNews_Array(60000) As String
    Public CodeKeys(2000) As String
    Public CodeNames(2000) As String
    Public Codes(2000) As String
    Public CodeUpperBound As Integer = 2000
    Public Commitment(2000) As Integer
    Public CompanyAccountCodes(2000) As String
    Public CompanyActive(2000) As Object
    Public CompanyAsiaLevels(2000) As Integer
    Public CompanyBaseBoosts(2000) As Integer
    Public CompanyCodes(2000) As String
    Public CompanyCount As Integer = 2000
    Public CompanyEuropeLevels(2000) As Integer
    Public CompanyFunds(2000) As Long
    Public CompanyGrowthRates(2000) As Integer
    Public CompanyLastProjects(2000) As String
    Public CompanyLinks(2000, 3) As String
    Public CompanyMoney(2000) As Long
    Public CompanyNaLevels(2000) As Integer
    Public CompanyNames(2000) As String
    Public CompanyNextReleases(2000) As Date
    Public CompanyOwnerCodes(2000) As String
    Public CompanyProjectCounts(2000) As Double
    Public CompanyRanks(2000) As Integer
    Public CompanyRegions(2000) As String
    Public CompanyRevenues(2000) As Long
    Public CompanySkillA(2000) As Integer
    Public CompanySkillB(2000) As Integer
    Public CompanySkillC(2000) As Integer
    Public CompanySkillD(2000) As Integer
    Public CompanySuffixes(2000) As String
    Public CompanyUkLevels(2000) As Integer
    Public ComponentCategories(100, 3) As Boolean
    Public ComponentIsHidden(100) As Boolean
    Public ComponentNames(100) As String
    Public ComponentOwners(100) As String
    Public ComponentRates(100) As Double
    Public Conditions(2000) As Integer
    Public configNames(200) As String
    Public configValues(200) As String
    Public ContactClosed(100) As Boolean
    Public ContactFees(500) As Long
    Public ContactNames(500) As String
    Public ContactOwners(100) As String
    Public ContactRates(100) As Double
    Public ContactRegions(500) As String
    Public ContactSkills(500) As Integer
    Public ContactSlots(100, 3) As Boolean
    Public Contract(2000) As Boolean
    Public ContractFirstTier(150) As String
    Public ContractLengths(2000) As Long
    Public ContractNames(2000) As String
    Public ContractOwners(2000) As String
    Public ContractPartners(2000, 1) As String
    Public ContractRemaining(2000) As Long
    Public ContractSecondTier(150) As String
    Public CoreFunds(1500) As Long
    Public CoreName(1500) As Object
    Public CorePercentage(1500) As Double
    Public CorpTaxAsia As String
    Public CorpTaxEurope As String
    Public CorpTaxNA As String
    Public CorpTaxUK As String
    Public CountLeightLastNameFemale As Integer
    Public CountLeightLastNameMale As Integer
    Public CountLeightPatronymic As Integer
    Public Countries(2000) As String
    Public Country_ID_Array(2000) As String
    Public CountryFlagFiles(2000) As String
    Public CountryFlags(200) As String
    Public CountryNames(2000) As String
    Public CountSum1BYMO(1000) As Double
    Public CountSum1PP(2000) As Double
    Public CountSum1PPMO(250) As Double
    Public CountSum1YR(2000) As Double
    Public CountSum2BYMO(1000) As Double
    Public CountSum2PP(2000) As Double
    Public CountSum2PPMO(250) As Double
    Public CountSum2YR(2000) As Double
    Public CountSum3BYMO(1000) As Double
    Public CountSum3PP(2000) As Double
    Public CountSum3PPMO(250) As Double
    Public CountSum3YR(2000) As Double
    Public CountSum4BYMO(1000) As Double
    Public CountSum4PP(2000) As Double
    Public CountSum4PPMO(250) As Double
    Public CountSum4YR(2000) As Double
    Public CountSum5BYMO(1000) As Double
    Public CountSum5PP(2000) As Double
    Public CountSum5PPMO(250) As Double
    Public CountSum5YR(2000) As Double
    Public CountSum6BYMO(1000) As Double
    Public CountSum6PP(2000) As Double
    Public CountSum6PPMO(250) As Double
    Public CountSum6YR(2000) As Double
    Public CountSum7BYMO(1000) As Double
    Public CountSum7PP(2000) As Double
    Public CountSum7PPMO(250) As Double
    Public CountSum7YR(2000) As Double
    Public CountSum8BYMO(1000) As Double
    Public CountSum8PP(2000) As Double
    Public CountSum8PPMO(250) As Double
    Public CountSum8YR(2000) As Double
    Public CourseCodes(2000, 15) As Object
    Public CourseCompletionDates(2000) As Date
    Public CourseExtras(2000, 5) As String
    Public CourseLevels(2000, 15) As Object
    Public CourseOwnerNames(2000) As String
    Public CourseSubjects(2000, 15) As String
    Public CourseWeights(2000, 15) As Object
    Public cPlant(2000) As Integer
    Public cPlantationCrop(2000, 10) As String
    Public cPlantationOwner(2000) As String
    Public cPlantationProvince(2000) As Integer
    Public cPlantationResourceQuestProduct(2000, 5) As String
    Public cPlantationTownCountry(2000) As Object
    Public cPlantationTwo(2000, 10) As Double
    Public cPlantationYield(2000) As Double
    Public CreditorPoints(300) As String
    Public CriteriaIds(2000) As String
    Public CriteriaMaxIndex As Integer = 2000
    Public CriteriaOwners(2000) As String
    Public CSame_Day_News(2000) As String
    Public CSameDayN_DayTime(2000) As Long
    Public CSameDayN_Feed_ID(2000) As String
    Public CSameDayN_ING_ID(2000) As Integer
    Public CSameDayN_Poster(2000) As String
    Public CSameDayN_SysTime(2000) As String
    Public CSameDayN_TL_AID(2000) As Integer
    Public CSameDayN_TL_TID(2000) As Integer
    Public CSameDayN_TT_Feed_ID(2000) As Integer
    Public CurrencySymbol As String
    Public CurrentCategory As String
    Public CurrentDate As Date
    Public CurrentLabel(2000) As String
    Public CurrentPeriod As String
    Public CurrentRegion As String
    Public CurrentRound As String
    Public CurrentSalary(2000) As Long
    Public CurrentSection As String
    Public CurrentSource As String
    Public CurrentTab As String
    Public CurrentUsers_RealNames(2000) As String
    Public CurrentUsers_UserIds(2000) As String
    Public CurrentUsers_UserNames(2000) As String
    Public CurrentValues(200) As Integer
    Public CurrentYear As String
    Public CustomAsiaLevels(2000) As Integer
    Public CustomCompanyMoney(2000) As Long
    Public CustomCompanyNames(2000) As String
    Public CustomEuropeLevels(2000) As Integer
    Public CustomNaLevels(2000) As Integer
    Public CustomUkLevels(2000) As Integer
    Public CustomUserIds(200) As String
    Public CustomUserItems(200, 15) As String
    Public CustomUserOwners(200) As String
    Public DashboardSave As Boolean
    Public DashboardText As String
    Public DataChanged As Boolean
    Public datacountry_Population As Double
    Public datacountry_RecruitPool As Double
    Public Date_add(500) As Date
    Public DayCounts(300) As String
    Public DayRanks(300) As String
    Public DBfilename As String
    Public DBloadedFullPath As Boolean
    Public DbName As String
    Public DbTableName As String
    Public Debts(2000) As Integer
    Public Default_Criteria As String
    Public DeletedScore_AimGame(250) As Double
    Public DeletedScore_BetsGame(250) As Double
    Public DeletedScore_CodebreakerGame(250) As Double
    Public DeletedScore_GiveandTake(250) As Double
    Public DeletedScore_MathGame(250) As Double
    Public DeletedScore_SchnitzeljagdGame(250) As Double
    Public DeletedScore_TestDriveGame(250) As Double
    Public DeletedScore_User(250) As Double
    Public DeletedUsernames(250) As String
    Public DepartmentCode(2000) As String
    Public DepartmentIndex(2000) As Integer
    Public depositFO(2000) As String
    Public depositTO(2000) As String
    Public Descriptions(2000) As String
    Public Discipline(2000) As Integer
    Public DistributorInactive(100) As Boolean
    Public DistributorNames(100) As String
    Public DistributorOwners(100) As String
    Public DistributorRates(100) As Double
    Public DistributorRegions(100, 3) As Boolean
    Public DoubleCountA(2000) As Integer
    Public DoubleCountB(2000) As Integer
    Public DoubleCountC(2000) As Integer
    Public DoubleCountD(2000) As Integer
    Public Draws(2000) As Integer
    Public Drivers(2000) As Integer
    Public Earnings(2000) As Integer
    Public EconomyResourceIngredient(500) As String
    Public email(2000) As String
    Public EmployeeAssignedEmployee(2000) As String
    Public EmployeeDateOfBorn(300) As Date
    Public EmployeeFinance(300) As Integer
    Public EmployeeLogistics(300) As Integer
    Public Employeemanufacture(300) As Integer
    Public Employeemarketing(300) As Integer
    Public EmployeeName(2000) As String
    Public EmployeePayable(300) As Double
    Public EmployeeProfession(300) As String
    Public EmployeeProgrammerBuhAccounting(2000) As Integer
    Public EmployeeProgrammerFinance(2000) As Integer
    Public EmployeeProgrammerLogistics(2000) As Integer
    Public EmployeeProgrammerManufacture(2000) As Integer
    Public EmployeeProgrammerRetail(2000) As Integer
    Public EmployeeProgrammerSecurity(300) As Integer
    Public EmployeeRetail(300) As Integer
    Public EmployeeSphere(300) As String
    Public EmployeeStartDate(300) As Date
    Public EndTimes As Long() = Chart8CutTotal
    Public Enjoyment(2000) As String
    Public EntryAccounts(2000) As Object
    Public EntryActive(2000) As Boolean
    Public EntryAmounts(6000) As Long
    Public EntryArchived(2000) As Boolean
    Public EntryAwardAmounts(2000) As Long
    Public EntryAwardFlags(2000) As Boolean
    Public EntryAwardNames(2000) As String
    Public EntryBonusAmounts(2000) As Long
    Public EntryBonusFlags(2000) As Boolean
    Public EntryCategories(3000, 4) As String
    Public EntryClosed(2000) As Boolean
    Public EntryCode(6000) As String
    Public EntryCodes(2000) As String
    Public EntryCount As Integer = 6000
    Public EntryCount1(2000) As Double
    Public EntryCount2(2000) As Double
    Public EntryCount3(2000) As Double
    Public EntryCount4(2000) As Double
    Public EntryCount5(2000) As Double
    Public EntryCount6(2000) As Double
    Public EntryCount7(2000) As Double
    Public EntryCount8(2000) As Double
    Public EntryCountsA(2000) As Integer
    Public EntryCountsB(2000) As Integer
    Public EntryCountsC(2000) As Integer
    Public EntryCourseCodes(2000) As Object
    Public EntryCourseLevels(2000) As Object
    Public EntryCourseWeights(2000) As Object
    Public EntryCreatedDates(2000) As Date
    Public EntryDates(6000) As Date
    Public EntryDatesA(2000) As Date
    Public EntryDatesB(2000) As Date
    Public EntryDescriptions(3000) As String
    Public EntryDetails(6000) As String
    Public EntryDueDates(2000) As Date
    Public EntryEndDates(2000) As Date
    Public EntryExcluded(6000) As Boolean
    Public EntryExtraAwardFlags(2000) As Boolean
    Public EntryExtras(2000, 5) As String
    Public EntryExtraTotals(2000) As Long
    Public EntryField(6000) As String
    Public EntryFlagsA(2000) As String
    Public EntryFlagsB(2000) As String
    Public EntryIds(3000) As String
    Public EntryKeys(2000) As String
    Public EntryKinds(6000) As String
    Public EntryLevels(6000) As Integer
    Public EntryMemberIndexes(2000) As Integer
    Public EntryMemberNames(2000, 0) As String
    Public EntryMemberValues(2000, 0) As Integer
    Public EntryMonths(6000) As String
    Public EntryName(2000) As String
    Public EntryNames(6000) As String
    Public EntryNotes(2000) As String
    Public EntryOfferNames(2000) As String
    Public EntryOptionNames(2000) As String
    Public EntryOwnerNames(2000) As String
    Public EntryPartnerNames(2000, 3) As String
    Public EntryPeriodStarts(2000) As Date
    Public EntryProcessed(2000) As Boolean
    Public EntryQuantities(2000) As Integer
    Public EntryRange1(2000) As Long
    Public EntryRange2(2000) As Long
    Public EntryRange3(2000) As Long
    Public EntryRange4(2000) As Long
    Public EntryRates(2000) As Double
    Public EntryRating1(2000) As Integer
    Public EntryRating2(2000) As Integer
    Public EntryRating3(2000) As Integer
    Public EntryRating4(2000) As Integer
    Public EntryRating5(2000) As Long
    Public EntryRating6(2000) As Long
    Public EntryRating7(2000) As Long
    Public EntryRating8(2000) As Long
    Public EntryRatings(500) As Integer
    Public EntryReferenceDates(2000) As Date
    Public EntryRefs(2000) As Integer
    Public EntryRemovals(3000) As String
    Public EntryRestricted(6000) As Boolean
    Public EntryReviewDates(2000) As Date
    Public EntryShareTotals(2000) As Long
    Public EntrySides(2000) As Integer
    Public EntrySlotNames(2000, 3) As String
    Public EntrySources(3000) As String
    Public EntryStatA(250) As Object
    Public EntryStatB(250) As Object
    Public EntryStatus(6000) As String
    Public EntryStatuses(2000) As String
    Public EntrySubField(6000) As String
    Public EntrySubjects(2000) As String
    Public EntryTags(2000) As String
    Public EntryTopicNames(2000, 10) As String
    Public EntryTopicScores(2000, 10) As String
    Public EntryTotalScores(2000) As Long
    Public EntryUserIds(2000) As String
    Public EntryValues(2000) As Long
    Public EntryYears(6000) As String
    Public EuropeanLevelA(2000) As Object
    Public EuropeanLevelB(2000) As Object
    Public EuropeanLevelC(2000) As Object
    Public EuropeanLevelD(2000) As Object
    Public EuropeanNames(2000) As String
    Public EuropeanPlacementBonus(2000) As Double
    Public EuropeanPlacementLimits(2000) As Long
    Public EuropeanRecords(2000, 1000) As String
    Public EurovisionScores(2000) As Integer
    Public EurovisionVotes(2000) As Integer
    Public Exam_Attitude(500) As Long
    Public Exam_Behaviour(500) As Long
    Public Exam_Date_add(500) As Date
    Public Exam_Gaji(500) As Long
    Public Exam_gaji_tambahan(500) As Integer
    Public Exam_Kategori(500) As String
    Public Exam_Level(500) As Long
    Public Exam_Participation(500) As Long
    Public Exam_Pengajar(500) As String
    Public Exam_Subject(500) As Long
    Public Exam_Tabel(500) As String
    Public Exam_Tipe(500) As String
    Public Exam_Tugas(500) As String
    Public ExpenseNames(10) As String
    Public ExternalIds(2000) As String
    Public ExtraFirstNames(1000) As String
    Public ExtraLastNames(1000) As String
    Public ExtraLevels(1000) As String
    Public ExtraTimes(1000) As Long
    Public ExtraTypes(1000) As Integer
    Public fa As Integer
    Public FanCounts(2000) As Object
    Public FeatureCount(2000) As Integer
    Public Fee(2000) As Object
    Public FeeAmounts(100) As Long
    Public FeeOwners(100) As String
    Public FileDirectoryName_Text As Object
    Public FileFullDirectoryName_Text As Object
    Public FilterEnabled As Boolean
    Public final_book_price(10) As Double
    Public final_discount_variable(10) As Double
    Public Fines(2000) As Integer
    Public FinishedCategoryIds(2000) As Integer
    Public FinishedRatingA(2000) As Double
    Public FinishedRatingB(2000) As Double
    Public FinishedRatingC(2000) As Double
    Public FinishedRatingD(2000) As Double
    Public FinishedTourCount As Integer = 2000
    Public FinishedTourNames(2000) As String
    Public FinishedTourSites(2000) As Object
    Public FirstGroupCategories(3000) As String
    Public FirstGroupLocations(3000) As String
    Public FirstGroupMembers(3000, 5) As String
    Public FirstGroupNames(3000) As String
    Public FirstGroupNotes(3000) As String
    Public FirstGroupScoresA(3000) As Double
    Public FirstGroupScoresB(3000) As Double
    Public FirstGroupScoresC(3000) As Double
    Public FirstGroupScoresD(3000) As Double
    Public FirstGroupStartDates(3000) As Date
    Public FirstGroupStatuses(3000) As String
    Public FirstGroupUnits(3000) As String
    Public FirstName(2000) As String
    Public FirstNameCount As Double
    Public FirstNameCountA As Integer
    Public FirstNameCountB As Integer
    Public FirstNames(2000) As String
    Public FirstNamesA(2000) As String
    Public FirstNamesB(2000) As String
    Public FirstPartnerCodes(2000) As String
    Public FirstPartnerRevenues(2000) As Long
    Public FirstRangeMax(9) As Long
    Public FirstRangeMin(9) As Long
    Public Fitness(2000) As Integer
    Public FlagFiles(200) As String
    Public flavour(100) As String
    Public fManagementExp(2000) As Long
    Public Fname_s As Integer
    Public Fname_s_b(2000) As String
    Public FooterLevels(500) As Integer
    Public FooterTexts(500) As String
    Public Fouls(2000) As Integer
    Public FreelancerBudgetRating(2000) As Integer
    Public FreelancerRating(2000) As Integer
    Public FreelancerServiceRating(2000) As Integer
    Public FreelancerTimeRating(2000) As Integer
    Public Fuel(2000) As Integer
    Public Funding(2000) As Integer
    Public G_Dic_Info(2000, 1000) As String
    Public G_Dict_Size(2000) As Integer
    Public G_Edu_Info(2000, 1000) As String
    Public G_Edu_Size(2000) As Integer
    Public Gaji(500) As Long
    Public gaji_tambahan(500) As Integer
    Public gb_Antagonist_AdultYear(2000) As Integer
    Public gb_Antagonist_Birthdate(2000) As Date
    Public gb_Antagonist_ContempYear(2000) As Integer
    Public gb_Antagonist_EmployedYear(2000) As Integer
    Public gb_Antagonist_Experience(2000) As Integer
    Public gb_Antagonist_PeoplesName(2000) As String
    Public gb_Antagonist_Retired(2000) As Integer
    Public gb_Contacts_AdultYear(2000) As Integer
    Public gb_Contacts_EmployedYear(2000) As Integer
    Public gb_Contacts_Name(2000) As String
    Public GcurrencyGl As String
    Public General_CountAntagonist As Integer = 2000
    Public General_CountContact As Integer = 2000
    Public GeneralRateA As Double
    Public GeneralRateB As Double
    Public GeneralRateC As Double
    Public GeneralRateD As Double
    Public Genres(2000) As String
    Public GH_S0(2000) As Integer
    Public GH_SGRC(2000) As String
    Public GH_SGRT(2000) As Integer
    Public gID(2000) As Long
    Public gID2(2000) As Long
    Public GL_Bonus_G(150) As String
    Public GL_Com_G(150) As Double
    Public GL_gtype_G(150) As String
    Public GL_Pos_Name(2000) As String
    Public GL_Pos_Name2(2000) As String
    Public GL_SbE_G(150) As String
    Public GL_SbP_G(150) As String
    Public GM_ED_S_G(150) As String
    Public Goals(2000) As Integer
    Public GoalsChampions(2000) As Integer
    Public GoalsClubWorldCup(2000) As Integer
    Public GoalsDivisionCup(2000) As Integer
    Public GoalsEuropaLeague(2000) As Integer
    Public GoalsFriendly(2000) As Integer
    Public GoalsLeagueCup(2000) As Integer
    Public GoalsNational(2000) As Integer
    Public GoalsNationalCup(2000) As Integer
    Public GoalsNationalU21(2000) As Integer
    Public GoalsPlayoff(2000) As Integer
    Public GoalsPromotion(2000) As Integer
    Public GoalsRelegation(2000) As Integer
    Public GoalsSuperCup(2000) As Integer
    Public GoalsTotal(2000) As Integer
    Public GoalsU18(2000) As Integer
    Public GoalsYouth(2000) As Integer
    Public GoBack As Boolean
    Public GradeArea(2) As Double
    Public GradeLayanan(2) As Double
    Public GradeLayout(2) As Double
    Public GradeMain(2) As Double
    Public GradeMedium(2) As Double
    Public Grades(2000) As Integer
    Public GradeSize(2) As Double
    Public GradeStandard(2) As Double
    Public GradeSuper(2) As Double
    Public GroupAccount(2000) As String
    Public GroupActive(250) As Boolean
    Public GroupAssigned(2000) As Boolean
    Public GroupBalances(2000) As Double
    Public GroupCheckDates(2000) As Date
    Public GroupCodes(2000) As String
    Public GroupContacts(2000, 1000) As String
    Public GroupContract(2000) As Integer
    Public GroupCount As Integer = 250
    Public GroupCounter(2000) As Integer
    Public GroupFourScores(2000) As Integer
    Public GroupIsTracked(250) As Boolean
    Public GroupItems(250, 1000) As String
    Public GroupKeys(2000) As String
    Public GroupLastPayments(2000) As Double
    Public GroupLevels(250) As Integer
    Public GroupMaxIndex As Integer = 250
    Public GroupName(2000) As String
    Public GroupNames(2000) As String
    Public GroupOneScores(2000) As Integer
    Public GroupOwners(250) As String
    Public GroupParam1(2000) As Integer
    Public GroupParam2(2000) As Integer
    Public GroupParam3(2000) As Integer
    Public GroupParam4(2000) As Integer
    Public GroupRating1(2000) As Integer
    Public GroupRating2(2000) As Integer
    Public GroupRating3(2000) As Integer
    Public GroupRating4(2000) As Integer
    Public GroupRatingA(250) As Double
    Public GroupRatingB(250) As Double
    Public GroupRatingC(250) As Double
    Public GroupRatingD(250) As Double
    Public Groups(2000) As String
    Public GroupServiceDates(250) As Date
    Public GroupSlot(2000) As Integer
    Public GroupStatA(250) As Integer
    Public GroupStatB(250) As Integer
    Public GroupStatC(250) As Integer
    Public GroupStatD(250) As Integer
    Public GroupTags(250, 5) As String
    Public GroupThreeScores(2000) As Integer
    Public GroupTwoScores(2000) As Integer
    Public GroupValue1(2000) As Long
    Public GroupValue2(2000) As Long
    Public GroupValue3(2000) As Long
    Public Guaranteed(2000) As Boolean
    Public GuestFirstNames(1000) As String
    Public GuestLastNames(1000) As String
    Public HasBonusRoll(2000) As Boolean
    Public HasContract(2000) As Boolean
    Public HasPartnerHistory(2000) As Boolean
    Public HasSufficientFunds As Boolean
    Public HeaderLevels(500) As Integer
    Public HeaderTexts(500) As String
    Public Health(2000) As Integer
    Public HelpWindowContents As String
    Public HelpWindowToggle As Boolean
    Public HistoryEntries(2000, 1000) As String
    Public HistoryYears(2000) As String
    Public HomeworkPoints(300) As String
    Public HotelDetails(2000) As String
    Public HotelGroups(2000) As String
    Public HotelNames(2000) As String
    Public HotelPrices(2000) As Double
    Public Hour(200, 15) As Integer
    Public i_h_Array(2000) As Integer
    Public i_p_Array(2000) As Integer
    Public iAmount As Integer = 2000
    Public IncomeTaxAsia As String
    Public IncomeTaxEurope As String
    Public IncomeTaxNA As String
    Public IncomeTaxUK As String
    Public IndieInvestment(2000) As Integer
    Public IndieMinimumShare(2000) As Integer
    Public IndieProduction(2000) As Integer
    Public IndiePromotion(2000) As Integer
    Public IndieTaxes(2000) As Integer
    Public Ingredient_Local(10) As Double
    Public IngredientName(10) As String
    Public Initialization As Boolean
    Public IsActive(2000) As Boolean
    Public IsAvailable(2000) As Object
    Public IsCandidate(2000) As Boolean
    Public IsFeatured(2000) As Boolean
    Public IsImportant(2000) As Boolean
    Public IsInactive(2000) As Boolean
    Public IsInjured(2000) As Boolean
    Public IsListed(2000) As Boolean
    Public IsLocked(2000) As Boolean
    Public IsNationalPlayer(2000) As Boolean
    Public IsPending(2000) As Boolean
    Public IsSyncing As Boolean
    Public IsTracked(250) As Boolean
    Public ItalianLevelA(2000) As Object
    Public ItalianLevelB(2000) As Object
    Public ItalianLevelC(2000) As Object
    Public ItalianLevelD(2000) As Object
    Public ItalianPlacementBonus(2000) As Double
    Public ItalianPlacementLimits(2000) As Long
    Public ItalianRecords(2000, 1000) As String
    Public ItemActive(500) As Boolean
    Public ItemAmounts(250) As Long
    Public ItemBoostA(500) As Integer
    Public ItemBoostB(500) As Integer
    Public ItemBoostC(500) As Integer
    Public ItemCatalogCodes(150, 3) As String
    Public ItemCheckDates(2000) As Date
    Public ItemCodes(1000) As String
    Public ItemCosts(300) As Long
    Public ItemDescriptions(150) As String
    Public ItemDetails(150) As String
    Public ItemKinds(250) As String
    Public ItemLevels(500) As Integer
    Public ItemLocked(500) As Boolean
    Public ItemMaxIndex As Integer = 500
    Public ItemMonths(250) As String
    Public ItemNames(500) As String
    Public ItemOrigins(150) As String
    Public ItemOwners(500) As String
    Public ItemPrices(500) As Long
    Public ItemRates(150) As Object
    Public ItemServiceDates(500) As Date
    Public ItemStartDates(500) As Date
    Public ItemTypes(150) As String
    Public ItemYears(250) As String
    Public Join_Option(2000) As Integer
    Public Join_Option_add_on(2000) As Integer
    Public Join_Option_entry(2000) As Integer
    Public Join_Option_knockout(2000) As Integer
    Public Join_Option_team(2000) As Integer
    Public JulyPrice(500) As String
    Public JunePrice(500) As String
    Public kanjiCount As Integer = 2000
    Public kanjiGrowthA(2000) As Integer
    Public kanjiGrowthC(2000) As Integer
    Public kanjiKanaTotal(2000) As Double
    Public kanjiKanji(2000) As String
    Public kanjiKanjiTotal(2000) As Double
    Public kanjiMeaning(2000) As String
    Public kanjiMeaningTotal(2000) As Double
    Public kanjiPicture(2000) As String
    Public kanjiPosedA(2000) As Integer
    Public kanjiPosedC(2000) As Integer
    Public kanjiRate(2000) As Integer
    Public kanjiStrokeTotal(2000) As Double
    Public Kategori(500) As String
    Public Kb1Scores(2000) As Integer
    Public Kb2Scores(2000) As Integer
    Public Kb3Scores(2000) As Integer
    Public Kb4Scores(2000) As Integer
    Public Kinds(2000) As String
    Public LabelContractPartners(2000) As String
    Public LabelContractReleasesLeft(2000) As Integer
    Public LabelContractTerms(2000) As Integer
    Public LabelExposure(2000) As Object
    Public LabelFunds(2000) As Double
    Public LabelInvestment(2000) As Integer
    Public LabelLastReleaseDates(2000) As Date
    Public LabelMinimumShare(2000) As Integer
    Public LabelNames(2000) As String
    Public LabelProduction(2000) As Integer
    Public LabelPromotion(2000) As Integer
    Public LabelReleases(2000, 1000) As String
    Public Labels(2000) As String
    Public LabelSongRecords(2000, 1000) As String
    Public LabelTaxes(2000) As Integer
    Public LabelUnderContract(2000) As Boolean
    Public laHotel(25) As String
    Public Languages(2000) As String
    Public laR11(25) As Long
    Public laR11SL(25) As String
    Public laR21(25) As Long
    Public laR31(25) As String
    Public laR41(25) As String
    Public LastChampionshipWin(2000) As Integer
    Public LastChampionsWin(2000) As Integer
    Public LastCharacterIndex As Integer = 2000
    Public LastContractDates(2000) As Date
    Public LastEuropaCupWin(2000) As Integer
    Public LastIndex As Integer = 2000
    Public LastInjuryDates(2000) As Date
    Public LastMatchDates(2000) As Date
    Public LastMessageBody As String
    Public LastMessageTitle As String
    Public LastName(2000) As String
    Public LastNameFemale(3905) As String
    Public LastNameMale(3361) As String
    Public LastNames(2000) As String
    Public LastPartnerCodes(2000) As String
    Public LastPartnerRevenues(2000) As Integer
    Public LastPaymentDates(2000) As Date
    Public LastPayments(2000) As Double
    Public LastPeriodTotal(2000) As Long
    Public LastPlayed(200) As Boolean
    Public LastPositions(2000) As Integer
    Public LastPrerequisite(200) As Boolean
    Public LastRecordIndex As Integer = 2000
    Public LastReleaseDates(2000) As Date
    Public LastRunDates(2000) As Date
    Public LastSecondDivisionWin(2000) As Integer
    Public LastSuperCupWin(2000) As Integer
    Public LastTitle(2000) As String
    Public LastTransferDates(2000) As Date
    Public LastUnitIndex As Integer = 100
    Public LastUsersScore_AimGame(1000) As Double
    Public LastUsersScore_BetsGame(1000) As Double
    Public LastUsersScore_CodebreakerGame(1000) As Double
    Public LastUsersScore_GiveandTake(1000) As Double
    Public LastUsersScore_MathGame(1000) As Double
    Public LastUsersScore_SchnitzeljagdGame(1000) As Double
    Public LastUsersScore_TestDriveGame(1000) As Double
    Public LastUsersScore_User(1000) As Double
    Public LastUsersUsernames(1000) As String
    Public LastUsersUsersurnames(1000) As String
    Public LastWeekPositions As Integer() = Chart2PreviousPlacing
    Public LeagueYear As Integer
    Public Level(2000) As Long
    Public Levels(2000) As Integer
    Public LinkCodes(2000) As String
    Public LinkDatesA(2000) As Date
    Public LinkDatesB(2000) As Date
    Public LinkKeys(2000) As String
    Public ListEntries(100) As String
    Public ListEntryFlags(100, 3) As Boolean
    Public LiteMode As Boolean
    Public Locked(2000) As Boolean
    Public LoginLog As String
    Public LoginOut As String
    Public Losses(2000) As Integer
    Public LossWork(2000) As Boolean
    Public LuxuryGroupFourScores(2000) As Integer
    Public LuxuryGroupOneScores(2000) As Integer
    Public LuxuryGroupThreeScores(2000) As Integer
    Public LuxuryGroupTwoScores(2000) As Integer
    Public m_h_Array(2000) As Integer
    Public m_h_pm_Array(2000) As Integer
    Public m_p_Array(2000) As Integer
    Public m_p_pm_Array(2000) As Integer
    Public ma As Integer
    Public MagazineBudgetBase(2000) As Long
    Public MagazineBudgetExtra(2000) As Long
    Public MagazineKey(250) As String
    Public MagazineName(250) As String
    Public MagazineRatingBase(2000) As Long
    Public MagazineRatingExtra(2000) As Long
    Public MagazineServiceBase(2000) As Long
    Public MagazineServiceExtra(2000) As Long
    Public MagazineTimeBase(2000) As Long
    Public MagazineTimeExtra(2000) As Long
    Public MainLoadUsers_Count As Integer = 2000
    Public Maintenance(2000) As Integer
    Public ManagementID(2000) As Object
    Public MarketCategories(3000) As String
    Public MarketCodes(3000) As String
    Public MarketCount As Integer = 3000
    Public MarketExcluded(3000) As Boolean
    Public MarketingMinUsability(10) As Integer
    Public MarketingStrategiesName(10) As String
    Public MarketLevelA(3000) As Integer
    Public MarketLevelB(3000) As Integer
    Public MarketLevelC(3000) As Integer
    Public MarketLevelD(3000) As Integer
    Public MarketMinorLevels(3000) As Integer
    Public MarketNames(3000) As String
    Public MarketOwners(3000) As String
    Public MarketPrices(3000) As Long
    Public MarketRounds(3000) As Integer
    Public MarketRoundsLeft(3000) As Integer
    Public MarketSelected(3000) As Boolean
    Public MarketStatus(3000) As String
    Public MarketSubLevels(3000) As Integer
    Public MarketSuffixes(3000) As String
    Public MarketTypes(3000) As String
    ' DataSeeder.LoadUniqueWords fills ReservedNames(0 To MaxData) (971 slots) with distinct lines
    ' drawn from Naskah.TXT's 971: 970 slots, 0 to 969.
    Public MaxData As Integer = 969
    Public MaxGroupIndex As Integer = 2000
    Public MaxIndex As Integer = 40
    Public MaxMemberIndex As Integer = 2000
    Public MC_ARR_ARABIC_NAMES_PROJ(2000) As String
    Public MC_ARR_NUM_PROJ(2000) As String
    Public MC_ARR_NUM_PROJ_SIZE As Integer = 2000
    Public MC_ARR_NUM_TYPE(2000) As String
    Public MC_ARR_NUM_TYPE_SIZE As Integer = 2000
    Public MC_SKIP_EVENTS As Boolean
    Public MC_SKIP_TEXT_MDLNAME As String
    Public mcID(2000) As Long
    Public mcID2(2000) As Long
    Public mClaimID(2000) As Long
    Public mClaimID2(2000) As Long
    Public meaningQ(2000) As Integer
    Public meaningR(2000) As Integer
    Public MediaCategories(170) As String
    Public MediaIsClosed(170) As Boolean
    Public MediaNames(170) As String
    Public MediaOwners(170) As String
    Public MediaRates(170) As Object
    Public MemberAccount(2000) As String
    Public MemberAssigned(2000) As Boolean
    Public MemberCode(2000) As String
    Public MemberCodes(2000) As String
    Public MemberContract(2000) As Integer
    Public MemberCount As Integer = 2000
    Public MemberCounter1(2000) As Integer
    Public MemberCounter2(2000) As Integer
    Public MemberEntryCounts(2000) As Integer
    Public MemberFirstNames(2000) As String
    Public MemberFlags(20) As Boolean
    Public MemberGroupName(2000) As String
    Public MemberIds(2000) As Integer
    Public MemberInGroup(2000) As Boolean
    Public MemberLastNames(2000) As String
    Public MemberName(2000) As String
    Public MemberParam1(2000) As Integer
    Public MemberParam2(2000) As Integer
    Public MemberParam3(2000) As Integer
    Public MemberParam4(2000) As Integer
    Public MemberProfileIds(2000) As Object
    Public MemberSlot(2000) As Integer
    Public MemberSurname(2000) As String
    Public MemberValue1(2000) As Long
    Public MemberValue2(2000) As Long
    Public MemberValue3(2000) As Long
    Public MemberValues(2000) As Object
    Public Mileage(2000) As Integer
    Public MinimumShareA(2000) As Integer
    Public MinimumShareB(2000) As Integer
    Public MinShareModeOne(2000) As Integer
    Public MinShareModeTwo(2000) As Integer
    Public MinSharePercentA(2000) As Integer
    Public MinSharePercentB(2000) As Integer
    Public Minute(200, 15) As Integer
    Public Mode1Bonus(2000) As Integer
    Public Mode1StatA(2000) As Integer
    Public Mode1StatB(2000) As Integer
    Public Mode1StatC(2000) As Integer
    Public Mode1StatD(2000) As Integer
    Public Mode2Bonus(2000) As Integer
    Public Mode2StatA(2000) As Integer
    Public Mode2StatB(2000) As Integer
    Public Mode2StatC(2000) As Integer
    Public Mode2StatD(2000) As Integer
    Public ModTradeCenter As Integer = 1500
    Public ModuleChoosen As String
    Public Money_Active(2000) As Long
    Public Money_Active_Admin(2000) As Long
    Public MonthlyAppearances(2000, 11) As Integer
    Public MonthlyLosses(2000, 11) As Integer
    Public MonthlyPoints(2000, 11) As Integer
    Public MonthlyWins(2000, 11) As Integer
    Public Mood(2000) As Integer
    Public Mottos(2000) As String
    Public Name_Pos_App(2000) As String
    Public Names(2000) As String
    Public NavigationPending As Boolean
    Public NavigationTarget As String
    Public nDeep As Integer
    Public NewGameState As Boolean
    Public NextReleaseDate(2000) As Date
    Public Nicknames(2000) As String
    Public Nominations(2000) As Integer
    Public NoteLevels(270) As Integer
    Public NoteTexts(270) As String
    Public NoticeMessage As String
    Public NoticePending As Boolean
    Public Now2 As Date
    Public NowPage As String
    Public nROK As Integer
    Public num_toks As Integer = 2000
    Public numberofUnits(100) As String
    ' The new game's last person and staff rows: the tables' loops read them as ta and tb.
    Public Property NumTeams As Integer
        Get
            Return ta
        End Get
        Set(value As Integer)
            ta = value
        End Set
    End Property
    Public Property NumTeamsStaff As Integer
        Get
            Return tb
        End Get
        Set(value As Integer)
            tb = value
        End Set
    End Property
    Public OfferCosts(500) As Long
    Public OfferNames(500) As String
    Public OfferOwners(150) As String
    Public OfferPrices(150) As Integer
    Public OpenMindness(200) As Boolean
    Public OptionNames(2000) As String
    Public OptionUsed(270) As Boolean
    Public OptionValues(270) As Long
    Public OtherAlbums(60000) As String
    Public OtherFirstNameCount As Double
    Public OtherFirstNames(2000) As String
    Public OwnComposingLevel(2000) As Integer
    Public OwnerCode(2000) As String
    Public OwnerCodes(2000) As String
    Public OwnInstrumentsLevel(2000) As Integer
    Public OwnLabelArtist(2000) As String
    Public OwnLabelName(2000) As String
    Public OwnSongwriterLevel(2000) As Integer
    Public OwnVocalsLevel(2000) As Integer
    Public PaperBudgetBase(2000) As Long
    Public PaperBudgetExtra(2000) As Long
    Public PaperKey(2000) As String
    Public PaperMaxIndex As Integer = 2000
    Public PaperName(2000) As String
    Public PaperRatingBase(2000) As Long
    Public PaperRatingExtra(2000) As Long
    Public PaperServiceBase(2000) As Long
    Public PaperServiceExtra(2000) As Long
    Public PaperTimeBase(2000) As Long
    Public PaperTimeExtra(2000) As Long
    Public ParentFlagPP(2000) As String
    Public ParentFlagYR(2000) As String
    Public ParentListingBYMO(1000) As String
    Public ParentListingYR(2000) As String
    Public Participation(500) As Long
    Public PartnerBudgetBase(2000) As Long
    Public PartnerBudgetExtra(2000) As Long
    Public PartnerCategories(170) As String
    Public PartnerCodes(270) As String
    Public PartnerCount As Integer = 500
    Public PartnerFactors(170) As Object
    Public PartnerFees(500) As Long
    Public PartnerInactive(170) As Boolean
    Public PartnerInitial(1000) As String
    Public PartnerKey(1000) As String
    Public PartnerLevels(500) As Integer
    Public PartnerName(1000) As String
    Public PartnerNames(500) As String
    Public PartnerOwners(170) As String
    Public PartnerProfileIds(500) As Object
    Public PartnerRatingBase(2000) As Long
    Public PartnerRatingExtra(2000) As Long
    Public PartnerRoles(500) As String
    Public PartnerServiceBase(2000) As Long
    Public PartnerServiceExtra(2000) As Long
    Public PartnerTimeBase(2000) As Long
    Public PartnerTimeExtra(2000) As Long
    Public Passes(2000) As Integer
    Public Patronymic(7255) As String
    Public PBusinessOwner(1500) As String
    Public PBusinessTakeMats(1500) As Object
    Public PeakPositions(2000) As Integer
    Public Peaks As Integer() = Chart8Placing
    Public PendingAction As String
    Public PendingActionDone As Boolean
    Public PendingFlag As Boolean
    Public PendingFlags(7255) As Boolean
    Public PendingTitles(30000) As String
    Public PendingValue As String
    Public Pengajar(500) As String
    Public PeriodTotal(2000) As Long
    Public persentage(500) As String
    Public PersonAccounts(2000) As String
    Public PersonBirthDate(2000) As Date
    Public PersonContacts(2000, 1000) As String
    Public PersonCount As Integer = 2000
    Public PersonFirstNames(2000) As String
    Public PersonFlags(2000) As Object
    Public PersonGender(2000) As String
    Public PersonGenre(2000) As String
    Public PersonLabel(2000) As String
    Public PersonLastNames(2000) As String
    Public PersonMax As Integer = 2000
    Public PersonMaxIndex As Integer = 2000
    Public PersonName(2000) As String
    Public PersonRecords(2000, 500) As String
    Public PersonRole(2000) As String
    Public PersonStatA(2000) As Integer
    Public PersonStatB(2000) As Integer
    Public PersonStatC(2000) As Integer
    Public PersonStatD(2000) As Integer
    Public PersonValues(2000) As Long
    Public PictureFiles(200) As String
    Public PictureNames(200) As Object
    Public PlaceIsTaken(270) As Boolean
    Public PlaceNames(270) As String
    Public PlaceOwners(270) As String
    Public PlacePrices(270) As Long
    Public PlanetCodes(2000) As String
    Public PlanetCoords(2000) As String
    Public PlanetGroupNames(2000) As String
    Public PlanetHidden(2000) As Boolean
    Public PlanetMax As Integer = 2000
    Public PlanetNames(2000) As String
    Public PlanetSelected(2000) As Boolean
    Public PlanetTargetKeys(2000) As String
    Public PlanetUserNames(2000) As String
    Public PlantationCoreTotal(1500) As Long
    Public PlayerAssigned(2000) As Boolean
    Public PlayerBalances(2000) As Double
    Public PlayerBirthDate(3000) As Date
    Public PlayerCodes(2000) As String
    Public PlayerContractEnd(3000) As Date
    Public PlayerContractYears(3000) As Integer
    Public PlayerFees(2000) As Double
    Public PlayerFirstName As String
    Public PlayerFirstNames(2000) As String
    Public PlayerFoot(3000, 0) As String
    Public PlayerFormerTeam(3000) As String
    Public PlayerInactive(2000) As Boolean
    Public PlayerLastIndex As Integer = 2000
    Public PlayerLastName As String
    Public PlayerListed(3000) As Boolean
    Public PlayerLoaned(3000) As Boolean
    Public PlayerMatches(3000) As Integer
    Public PlayerName(3000) As String
    Public PlayerNationality(3000) As String
    Public PlayerOwners(2000) As String
    Public PlayerPosition(3000) As String
    Public PlayerRemark(3000) As String
    Public PlayerRole(3000) As String
    Public PlayerRoles(2000) As String
    Public PlayerSalary(3000) As Integer
    Public PlayerSkill1(3000) As Long
    Public PlayerSkill2(3000) As Long
    Public PlayerSkill3(3000) As Long
    Public PlayerSkill4(3000) As Long
    Public PlayerSurnames(2000) As String
    Public PlayerTag(3000) As String
    Public PlayerTeam(3000) As String
    Public PlayerValue(3000) As Integer
    Public pManagementExp(2000) As String
    Public Points(2000) As Integer
    Public Popularity(2000) As Long
    Public PopupMessage As String
    Public PopupMode As Integer
    Public PopupPending As Boolean
    Public PositionX(200) As Integer
    Public PositionY(200) As Integer
    Public Potential(2000) As Integer
    Public pPlant(2000) As Integer
    Public pPlantationCrop(2000, 10) As String
    Public pPlantationOwner(2000) As String
    Public pPlantationProvince(2000) As Integer
    Public pPlantationResourceQuestProduct(2000, 5) As String
    Public pPlantationTownCountry(2000) As Object
    Public pPlantationTwo(2000, 10) As Double
    Public pPlantationYield(2000) As Double
    Public PreferredCodes(170) As String
    Public PrepConfirmed(2000) As Boolean
    Public PrepFlag(2000) As Boolean
    Public PrepFormats(2000) As String
    Public PrepLabelNames(2000) As String
    Public PrepLocked(2000) As Boolean
    Public PrepNotes(2000) As Object
    Public PrepReleaseNames(2000) As String
    Public PrepSongBonuses(2000, 15) As Integer
    Public PrepSongCredits(2000, 15) As String
    Public PrepSongNames(2000, 15) As String
    Public PrepSongPriorities(2000, 15) As Integer
    Public PrepSongQualities(2000, 15) As Integer
    Public PrepSongSelected(2000, 15) As Boolean
    Public PrepSongSources(2000, 15) As String
    Public PrepSongStudios(2000, 15) As String
    Public PrepSongStyles(2000, 15) As String
    Public PrepStage(2000) As Integer
    Public PrepTitles(2000) As String
    Public PrepValue1(2000) As Integer
    Public PrepValue2(2000) As Integer
    Public PrepValue3(2000) As Integer
    Public PrepValue4(2000) As Integer
    Public PresidentIncome(500) As Double
    Public PresidentName(500) As Object
    Public PresidentReceives(500) As Long
    Public PresidentTax(500) As Double
    Public PreviousLabel(2000) As String
    Public PreviousPositions As Integer() = Chart6PreviousPlacing
    Public PreviousSalary(2000) As Integer
    Public PreviousSales As Long() = afs
    Public Price(2000) As Integer
    Public PricePrefix As String
    Public PrimaryActive(2000) As Object
    Public PrimaryCodes(2000) As String
    Public PrimaryNames(2000) As String
    Public PrimaryRatings(250) As Integer
    Public PrimaryScoreA(2000) As Integer
    Public PrimaryScoreB(2000) As Integer
    Public PrimaryScoreC(2000) As Integer
    Public PrimaryScoreD(2000) As Integer
    Public PrimarySlotMax As Integer = 2000
    Public PrimarySurnames(2000) As String
    Public PrimaryTotals(2000) As Double
    Public PrimaryUpper As Integer = 2000
    Public PrizeMoney(2000) As Integer
    Public ProChord(270) As Integer
    Public ProducerCommercial(500) As String
    Public ProducerCommercialValues(500) As String
    Public ProducerFee(500) As Long
    Public ProducerFees(500) As Long
    Public ProducerFirstCounts(500) As Long
    Public ProducerFirstRatings(500) As Integer
    Public ProducerGold(500) As String
    Public ProducerMarketing(500) As String
    Public ProducerMarketingValues(500) As String
    Public ProducerName(500) As String
    Public ProducerNames(500) As String
    Public ProducerNotes(500) As String
    Public ProducerPlatinum(500) As String
    Public ProducerPlats(500) As String
    Public ProducerQualities(500) As String
    Public ProducerQuality(500) As String
    Public ProducerRatingA(500) As Integer
    Public ProducerRatingB(500) As Integer
    Public ProducerRatingC(500) As Integer
    Public ProducerRegions(500) As String
    Public ProducerRoyalties(500) As Object
    Public ProducerRoyalty(500) As String
    Public ProducerSecondCounts(500) As Long
    Public ProducerSecondRatings(500) As Double
    Public ProducerShares(500) As String
    Public ProducerThirdRatings(500) As Double
    Public ProducerTypes(500) As String
    Public ProfileLines(15) As String
    Public ProfitOwnerDetails(2000) As String
    Public ProfitOwnerNames(2000) As String
    Public ProfitPart1(2000) As Double
    Public ProfitPart2(2000) As Double
    Public ProfitPart3(2000) As Double
    Public ProfitPart4(2000) As Double
    Public ProfitPart5(2000) As Double
    Public ProfitPart6(2000) As Double
    Public ProfitPart7(2000) As Double
    Public ProfitPart8(2000) As Double
    Public ProjectActive(2000) As Boolean
    Public ProjectAltScore(2000) As Integer
    Public ProjectAltScores(2000, 15) As Integer
    Public ProjectArtist(2000) As String
    Public ProjectAssistantCost(2000) As Long
    Public ProjectBonus(2000) As Long
    Public ProjectBonuses(2000) As Long
    Public ProjectBudget0(2000) As Long
    Public ProjectBudget1(2000) As Long
    Public ProjectBudget2(2000) As Long
    Public ProjectBudget3(2000) As Long
    Public ProjectBudgetA(2000) As Long
    Public ProjectBudgetB(2000) As Long
    Public ProjectBudgetC(2000) As Long
    Public ProjectBudgetD(2000) As Long
    Public ProjectCategories(2000, 10) As String
    Public ProjectCategoryPayouts(2000, 10) As String
    Public ProjectChannelCost(2000) As Long
    Public ProjectChannels(2000, 3) As String
    Public ProjectChartDate(2000) As Date
    Public ProjectCheckDate1(2000) As Date
    Public ProjectCheckDate2(2000) As Date
    Public ProjectCheckDate3(2000) As Date
    Public ProjectCompanies(2000) As String
    Public ProjectCompanyIndexes(2000) As Integer
    Public ProjectCost(2000) As Long
    Public ProjectCreated(2000) As Date
    Public ProjectCredits(2000, 0) As String
    Public ProjectEndDate(2000) As Date
    Public ProjectEndDates(2000) As Date
    Public ProjectExtraA(2000) As Double
    Public ProjectExtraB(2000) As Double
    Public ProjectExtraC(2000) As Double
    Public ProjectExtraCost0(2000) As Double
    Public ProjectExtraCost1(2000) As Double
    Public ProjectExtraCost2(2000) As Double
    Public ProjectExtraCost3(2000) As Double
    Public ProjectExtraD(2000) As Double
    Public ProjectExtraTotals(2000) As Long
    Public ProjectExtScore(2000) As Integer
    Public ProjectExtScores(2000, 15) As Integer
    Public ProjectFees(2000, 0) As Integer
    Public ProjectFinished(2000) As Boolean
    Public ProjectGuestCost(2000) As Long
    Public ProjectIsActive(2000) As Boolean
    Public ProjectIsFinished(2000) As Boolean
    Public ProjectIsPublished(2000) As Boolean
    Public ProjectItems(2000) As String
    Public ProjectKeys(2000, 15) As String
    Public ProjectLaunchDates(2000) As Date
    Public ProjectLocations(2000) As String
    Public ProjectLog(30000) As String
    Public ProjectMarketing(2000) As Long
    Public ProjectMedia(2000, 3) As String
    Public ProjectNote(2000) As String
    Public ProjectNotes(2000) As String
    Public ProjectOwner(2000) As String
    Public ProjectOwnerCodes(2000) As String
    Public ProjectPartners(2000, 5) As String
    Public ProjectParts(2000, 3) As String
    Public ProjectPartsTotals(2000) As Long
    Public ProjectPayoutA(2000) As Integer
    Public ProjectPayoutB(2000) As Integer
    Public ProjectPayoutC(2000) As Integer
    Public ProjectPayoutD(2000) As Integer
    Public ProjectPayoutE(2000) As Long
    Public ProjectPayoutF(2000) As Long
    Public ProjectPayoutG(2000) As Long
    Public ProjectPayoutH(2000) As Long
    Public ProjectPerson(2000) As Integer
    Public ProjectPhase(2000) As String
    Public ProjectPhases(2000) As String
    Public ProjectPrimaryScores(2000, 15) As Integer
    Public ProjectProgress(2000) As Integer
    Public ProjectQuota(2000) As Integer
    Public ProjectRate(2000) As Double
    Public ProjectRates(2000) As Double
    Public ProjectRegions(2000) As String
    Public ProjectReleased(2000) As Boolean
    Public ProjectReleaseDate(30000) As Date
    Public ProjectReviewDate(2000) As Date
    Public ProjectRole(2000) As String
    Public ProjectRoles(2000, 10) As String
    Public ProjectRoleValues(2000, 10) As String
    Public ProjectSales(2000) As Integer
    Public ProjectScore(2000) As Integer
    Public ProjectScoreAlt(2000) As Integer
    Public ProjectScoreExt(2000) As Integer
    Public ProjectScorePrimary(2000) As Integer
    Public ProjectStaffNames(2000, 3) As String
    Public ProjectStaffValues(2000, 3) As Integer
    Public ProjectStage(2000) As Integer
    Public ProjectStages(2000) As Integer
    Public ProjectStartDate(2000) As Date
    Public ProjectStartDates(2000) As Date
    Public ProjectStat0(2000) As Integer
    Public ProjectStat1(2000) As Integer
    Public ProjectStat2(2000) As Integer
    Public ProjectStat3(2000) As Integer
    Public ProjectStat4(2000) As Long
    Public ProjectStat5(2000) As Long
    Public ProjectStat6(2000) As Long
    Public ProjectStat7(2000) As Long
    Public ProjectStatus(2000) As String
    Public ProjectSuppliers(2000, 3) As String
    Public ProjectTitle(2000) As String
    Public ProjectTitles(2000) As String
    Public ProjectTotalCosts(2000) As Long
    Public ProjectVenue(2000) As String
    Public Property_Country(1500) As Object
    Public Property_Tax_Income(1500) As Double
    Public Province_Country(2000) As Object
    Public Province_Funds(2000) As Long
    Public Province_Sale_AnyTax(1500) As Object
    Public Province_Sale_AnyType(1500) As String
    Public Province_Tax_Income(2000) As Double
    Public qDate(6000) As Date
    Public qInt(6000) As Integer
    Public qManagementExp(2000) As Double
    Public qMeaning(6000) As String
    Public qr(3361) As String
    Public qs(7255) As String
    Public qStateList(6000) As String
    Public qt(3905) As String
    Public qu As Integer
    Public Quality(2000) As Integer
    Public QuaternaryRatings(250) As Integer
    Public qv As Integer
    Public qw As Integer
    Public RaisePercent(2000) As Integer
    Public Ranks(2000) As Integer
    Public RateGroups(9) As String
    Public RatePercents(9) As Integer
    Public RateStyles(9) As String
    Public RateThresholds(9) As Integer
    Public Rating(2000) As Integer
    Public Rating1(2000) As Integer
    Public Rating2(2000) As Integer
    Public Rating3(2000) As Integer
    Public Rating4(2000) As Integer
    Public RatingCurrent(2000) As Long
    Public RatingLast(2000) As Long
    Public Ratings(2000) As Long
    Public RatingsA(2000) As Integer
    Public RatingsB(2000) As Integer
    Public RatingsC(2000) As Integer
    Public RatingsD(2000) As Integer
    Public RatingsE(2000) As Integer
    Public RatingsF(2000) As Integer
    Public RatingsG(2000) As Integer
    Public RatingsH(2000) As Integer
    Public RatingTotal(2000) As Long
    Public rb As String
    Public rc As String
    Public readingCount As Integer = 2000
    Public readingGrowthA(2000) As Integer
    Public readingGrowthC(2000) As Integer
    Public readingKanaTotal(2000) As Double
    Public readingKanji(2000) As String
    Public readingKanjiTotal(2000) As Double
    Public readingMeaningTotal(2000) As Double
    Public readingPicture(2000) As String
    Public readingPosedA(2000) As Integer
    Public readingPosedC(2000) As Integer
    Public readingStrokeTotal(2000) As Double
    Public Recent_Events(2000, 1000) As String
    Public Recent_Events_Admin(2000, 1000) As String
    Public RecordActive(2000) As Boolean
    Public RecordAdvanceBonus(2000) As Boolean
    Public RecordAdvances(2000) As Long
    Public RecordArtists(2000) As String
    Public RecordBudgets(2000) As Long
    Public RecordCategories(250) As String
    Public RecordChartDates(2000) As Date
    Public RecordCodes(2000) As String
    Public RecordCostA(2000) As Integer
    Public RecordCostB(2000) As Integer
    Public RecordCostC(2000) As Integer
    Public RecordCostD(2000) As Integer
    Public RecordCount As Integer = 250
    Public RecordCounts(2000) As Double
    Public RecordCoverNames(2000) As String
    Public RecordCovers(2000, 0) As String
    Public RecordCustomNames(2000) As String
    Public RecordDistributionTotals(2000) As Long
    Public RecordDistributors(2000, 3) As String
    Public RecordDueDates(2000) As Date
    Public RecordExpenseNames(2000, 10) As String
    Public RecordExpenseValues(2000, 10) As String
    Public RecordExtraCosts(2000) As Long
    Public RecordExtras(2000) As String
    Public RecordFeeA(2000) As Long
    Public RecordFeeB(2000) As Long
    Public RecordFeeC(2000) As Long
    Public RecordFeeD(2000) As Long
    Public RecordFinished(2000) As Boolean
    Public RecordFirstNames(2000) As String
    Public RecordFlagCounts(2000) As Integer
    Public RecordFlagged(2000) As Boolean
    Public RecordFlagNotes(2000) As String
    Public RecordGenres(2000) As Object
    Public RecordHasCode(2000) As Boolean
    Public RecordHasTour(2000) As Boolean
    Public RecordLabels(2000) As String
    Public RecordLastNames(2000) As String
    Public RecordLevels(2000) As String
    Public RecordMemberNames(2000, 0) As String
    Public RecordMemberScores(2000, 0) As Integer
    Public RecordNames(250) As String
    Public RecordNotes(2000) As String
    Public RecordOwners(2000) As String
    Public RecordPartners(2000, 3) As String
    Public RecordPersons(2000) As Integer
    Public RecordPhases(2000) As Integer
    Public RecordProducers(2000) As String
    Public RecordProgress(2000) As Integer
    Public RecordPromoDates(2000) As Date
    Public RecordQualityA(2000) As Integer
    Public RecordQualityB(2000) As Integer
    Public RecordQualityC(2000) As Integer
    Public RecordRates(2000) As Double
    Public RecordRegions(250) As String
    Public RecordReleaseDates(2000) As Date
    Public RecordReviewDates(2000) As Date
    Public RecordSettled(2000) As Boolean
    Public RecordStages(2000) As Integer
    Public RecordStartDates(2000) As Date
    Public RecordStudios(2000) As String
    Public RecordSuffixes(250) As String
    Public RecordSurnames(2000) As String
    Public RecordTargetA(2000) As Long
    Public RecordTargetB(2000) As Long
    Public RecordTargetC(2000) As Long
    Public RecordTargetD(2000) As Long
    Public RecordTimes(2000) As Long
    Public RecordTitles(2000) As String
    Public RecordTourBonus(2000) As Boolean
    Public RecordTourTypes(2000) As String
    Public RecordTourValues(2000) As Long
    Public RecordTracks(2000, 5) As String
    Public RecordUpperBound As Integer = 2000
    Public refresh As String
    Public RefreshYN As Boolean
    Public Reg_awal As Double
    Public Reg_faktor As Double
    Public Reg_nama_awal(2000) As String
    Public Reg_nama_faktor(2000) As String
    Public Reg_nama_tutor(2000) As String
    Public Reg_Tutor As Double
    Public regdate(500) As Date
    Public ReleaseAccounts(2000) As String
    Public ReleaseActive(2000) As Boolean
    Public ReleaseArtistNames(2000, 0) As String
    Public ReleaseArtists(2000, 15) As String
    Public ReleaseArtworkFiles(2000) As String
    Public ReleaseBaseRewards(2000) As Long
    Public ReleaseBonuses(2000) As Integer
    Public ReleaseBonusRewards(2000) As Long
    Public ReleaseCatalogs(2000, 15) As String
    Public ReleaseCompleted(2000) As Boolean
    Public ReleaseContractEndDates(2000) As Date
    Public ReleaseCount(2000) As Double
    Public ReleaseCreatedDates(2000) As Date
    Public ReleaseDates As Integer() = Chart1Placing
    Public ReleaseDeadlineDates(2000) As Date
    Public ReleaseDigitalDates(2000) As Date
    Public ReleaseDisciplineCosts(2000) As Long
    Public ReleaseDisciplines(2000, 3) As String
    Public ReleaseDiscNumbers(2000, 15) As Integer
    Public ReleaseDownloadTotals(2000) As Integer
    Public ReleaseEndDates(2000) As Date
    Public ReleaseExposure(2000, 0) As Integer
    Public ReleaseExtraCosts(2000) As Long
    Public ReleaseFinished(2000) As Boolean
    Public ReleaseFirstAmounts(2000) As Integer
    Public ReleaseFirstQuantities(2000) As Long
    Public ReleaseFormats(2000, 15) As String
    Public ReleaseFourthQuantities(2000) As Long
    Public ReleaseGenres(2000, 15) As String
    Public ReleaseLabels(2000, 15) As String
    Public ReleaseNames(2000) As String
    Public ReleaseOwnerIndexes(2000) As Integer
    Public ReleaseOwnerNames(2000) As String
    Public ReleaseOwners(2000) As String
    Public ReleaseOwnerTypes(2000) As Integer
    Public ReleasePriorities(2000) As Integer
    Public ReleasePrizeTotals(2000) As Long
    Public ReleaseQualities(2000) As Integer
    Public ReleaseRatings(2000) As Double
    Public ReleaseRecords(60000) As String
    Public ReleaseRegionSales1(2000) As Integer
    Public ReleaseRegionSales2(2000) As Integer
    Public ReleaseRegionSales3(2000) As Integer
    Public ReleaseRegionSales4(2000) As Integer
    Public ReleaseRegionSales5(2000) As Integer
    Public ReleaseRegionSales6(2000) As Integer
    Public ReleaseRegionSales7(2000) As Integer
    Public ReleaseRegionSales8(2000) As Integer
    Public ReleaseRemarks(2000) As String
    Public ReleaseSales(2000) As Long
    Public ReleaseSecondAmounts(2000) As Integer
    Public ReleaseSecondQuantities(2000) As Long
    Public ReleaseSelected(2000, 15) As Boolean
    Public ReleaseSlotCosts(2000) As Long
    Public ReleaseSlotNames(2000, 3) As String
    Public ReleaseSongBonuses(2000, 15) As Integer
    Public ReleaseSongCredits(2000, 15) As Object
    Public ReleaseSongNames(2000, 15) As String
    Public ReleaseSongPlays(15) As Integer
    Public ReleaseSongPriorities(2000, 15) As Integer
    Public ReleaseSongQualities(2000, 15) As Integer
    Public ReleaseSongSales(15) As Integer
    Public ReleaseSongStudios(2000, 15) As Object
    Public ReleaseSongStyles(2000, 15) As Object
    Public ReleaseStaffAmounts(2000, 10) As String
    Public ReleaseStaffNames(2000, 10) As String
    Public ReleaseStartDates(2000) As Date
    Public ReleaseStatus(2000) As String
    Public ReleaseThirdAmounts(2000) As Integer
    Public ReleaseThirdQuantities(2000) As Long
    Public ReleaseTitles(2000) As String
    Public ReleaseTotalCosts(2000) As Long
    Public ReleaseTrackDiscNumbers(2000, 15) As Integer
    Public ReleaseTrackNumbers(2000, 15) As Integer
    Public ReleaseValue1(2000) As Integer
    Public ReleaseValue2(2000) As Integer
    Public ReleaseValue3(2000) As Integer
    Public ReleaseValue4(2000) As Integer
    Public RemainingTerms(2000) As Integer
    Public Remarks(2000, 5) As String
    Public ReplyArtist(200) As String
    Public ReplyAuthor(200) As Object
    Public ReplyGroup(200) As Object
    Public ReplyList(200) As String
    Public ReplyOrigin(200) As Object
    Public ReplySavoir(200) As Integer
    Public ReplyVar1(200, 15) As Object
    Public ReplyVar2(200, 15) As Boolean
    Public ReplyVar3(200, 15) As Object
    Public ReplyVar4(200, 15) As Object
    Public ReplyVar5(200, 15) As Object
    Public ReplyVar6(200, 15) As Object
    Public ReportLines(35000) As String
    Public ReportPoints(300) As String
    Public Reputation(2000) As Integer
    Public Resource_Location_Name(1500) As Object
    Public resourceAlloc(1500, 4) As String
    Public resourceNum(2000) As String
    Public Response(2000) As Integer
    Public ResultsViewed As Boolean
    Public Revenue(2000) As Long
    Public rf As Integer
    Public rl As Boolean
    Public rm As String
    Public Role(2000) As String
    Public RoleNames(10) As String
    Public RoleTexts(2000) As String
    Public RoleTypes(2000) As String
    Public RosterCountdowns(250) As Integer
    Public RosterNames(250) As String
    Public RowCount As Integer = 2000
    Public Royalties(2000) As Integer
    Public rp As String
    Public rq As Object
    Public rr As Object
    Public rs As Integer
    Public rt As Object
    Public ru As Object
    Public RunningTotal(2000) As Long
    Public rv As Object
    Public rw As String
    Public rx As String
    Public ry As Date
    Public rz As Object
    Public sa As String
    Public saelStrategiesCategoryName(150) As String
    Public saelStrategiesCategorySavingsValues(150) As Double
    Public Safety(2000) As Integer
    Public Salaries(2000) As Long
    Public Salary(2000) As Long
    Public Sales(2000) As Long
    Public SalesCounts As Long() = Chart1Figure
    Public SalesReleaseLevel(2000) As Integer
    Public SalesReleaseLevel2(2000) As Integer
    Public saveNotifySwitch As Boolean
    Public Saves(2000) As Integer
    Public Savings(2000) As Integer
    Public sb As Integer
    Public sc As Boolean
    Public Score1(2000) As Integer
    Public Score2(2000) As Integer
    Public Score3(2000) As Integer
    Public Score4(2000) As Integer
    Public ScoreA(2000) As Integer
    Public ScoreA1(2000) As Integer
    Public ScoreA2(2000) As Integer
    Public ScoreA3(2000) As Integer
    Public ScoreA4(2000) As Integer
    Public ScoreB(2000) As Integer
    Public ScoreB1(2000) As Integer
    Public ScoreB2(2000) As Integer
    Public ScoreB3(2000) As Integer
    Public ScoreB4(2000) As Integer
    Public ScoreC(2000) As Integer
    Public ScoreD(2000) As Integer
    Public Scores(2000) As Integer
    Public sd As Boolean
    Public se As Boolean
    Public Seasons(2000) As Integer
    Public Second(200, 15) As Integer
    Public SecondaryActive(2000) As Object
    Public SecondaryBaseAmountA(2000) As Long
    Public SecondaryBaseAmountB(2000) As Long
    Public SecondaryBaseAmountC(2000) As Long
    Public SecondaryBaseAmountD(2000) As Long
    Public SecondaryItemCodes(2000, 3) As Object
    Public SecondaryNames(2000) As String
    Public SecondaryOwnerCodes(2000) As String
    Public SecondaryOwners(2000) As String
    Public SecondaryRatings(250) As Integer
    Public SecondaryScoreA(2000) As Integer
    Public SecondaryScoreB(2000) As Integer
    Public SecondaryScoreC(2000) As Integer
    Public SecondaryScoreD(2000) As Integer
    Public SecondarySlotMax As Integer = 2000
    Public SecondaryTotalAmountA(2000) As Long
    Public SecondaryTotalAmountB(2000) As Long
    Public SecondaryTotalAmountC(2000) As Long
    Public SecondaryTotalAmountD(2000) As Long
    Public SecondaryTotals(2000) As Double
    Public SecondaryUpper As Integer = 2000
    Public SecondGroupAges(500) As Object
    Public SecondGroupCategories(500) As String
    Public SecondGroupNames(500) As String
    Public SecondGroupRemarks(500) As String
    Public SecondGroupScoresA(500) As Double
    Public SecondGroupScoresB(500) As Double
    Public SecondGroupScoresC(500) As Double
    Public SecondGroupScoresD(500) As Double
    Public SecondGroupStartDates(500) As Date
    Public SecondGroupStatuses(500) As String
    Public SecondGroupTeams(500) As String
    Public SecondGroupTitles(500) As String
    Public SecondGroupTypes(500) As String
    Public SecondGroupUnits(500) As String
    Public SecondRangeMax(9) As Long
    Public SecondRangeMin(9) As Long
    Public SelectedDBSizeNumeric As Integer
    Public SelectedMode As String
    Public sellercompidasli(500) As String
    Public sellerendday(500) As String
    Public sellername(500) As String
    Public sellertype(500) As String
    Public sellerusernum(500) As Double
    Public sellibycreated(500) As Double
    Public sellileftdayes(500) As Double
    Public ServePoints(300) As String
    Public ServiceCurrent(2000) As Long
    Public ServiceLast(2000) As Long
    Public ServiceNames(170) As Object
    Public ServiceOwners(170) As String
    Public ServiceRating(2000) As Integer
    Public ServiceRating1(2000) As Integer
    Public ServiceRating2(2000) As Integer
    Public ServiceRating3(2000) As Integer
    Public ServiceRating4(2000) As Integer
    Public ServiceSatisfaction(2000) As Integer
    Public ServicesID_TableData(100) As String
    Public ServicesPrice_TableData(100) As String
    Public ServicesType_TableData(100) As String
    Public ServicesUnit_TableData(100) As Double
    Public ServiceTotal(2000) As Long
    Public sf As String
    Public sg As String
    Public sh As Object
    Public SharePercents(2000) As Double
    Public ShareRateA As Double
    Public ShareRateB As Double
    Public ShareRateC As Double
    Public ShareRateD As Double
    Public Shots(2000) As Integer
    Public ShowCounts As Long() = aft
    Public ShutdownReason As String
    Public si As String
    Public Signatures(2000) As Boolean
    Public SignedArtists(2000) As String
    Public SigningFees(2000) As Long
    Public SingleGenres(2000) As String
    Public SingleIds(2000) As String
    Public SingleNames(2000) As String
    Public SingleSales1(2000) As Double
    Public SingleSales2(2000) As Double
    Public SingleSales3(2000) As Double
    Public SingleSales4(2000) As Double
    Public SiteCodes(2000) As Object
    Public SiteContacts(2000) As Long
    Public SiteEmails(2000) As String
    Public SiteFullNames(2000) As String
    Public SitePhones(2000) As Long
    Public sj As Boolean
    Public sk As String
    Public Skill1(2000) As Integer
    Public Skill2(2000) As Integer
    Public Skill3(2000) As Integer
    Public Skill4(2000) As Integer
    Public SkillLevelsA(2000) As Integer
    Public SkillLevelsB(2000) As Integer
    Public SkillLevelsC(2000) As Integer
    Public SkillLevelsD(2000) As Integer
    Public SkillPoints(300) As String
    Public SkillRatingA(2000) As Integer
    Public SkillRatingB(2000) As Integer
    Public SkillRatingC(2000) As Integer
    Public SkillRatingD(2000) As Integer
    Public SkillRatings1(2000) As Double
    Public SkillRatings2(2000) As Double
    Public SkillRatings3(2000) As Double
    Public SkillRatings4(2000) As Double
    Public sl As Boolean
    Public SlotAssignments(2000) As String
    Public SlotCodes(2000) As String
    Public SlotNames(2000) As String
    Public SlotOwners(2000) As String
    Public sMode As String
    Public sn(2000) As String
    Public SongArtists As String() = aib
    Public SongAuthorLevels(2000) As Double
    Public SongCounts(2000) As Long
    Public SongFirstStats(500) As Long
    Public SongGenres(2000) As String
    Public SongLabels As String() = aho
    Public SongPerformerLevels(2000) As Double
    Public SongPlacements(2000) As Long
    Public SongProductionLevels(2000) As Double
    Public SongRangeEnd As Long() = Chart7CutTotal
    Public SongRangeStart As Long() = Chart7NetTotal
    Public SongRatings As Integer() = Chart7Placing
    Public SongSales As Long() = Chart7Figure
    Public SongSecondStats(500) As Long
    Public SongSpeeds(500) As Object
    Public SongTitles(2000) As String
    Public SongWeeks As Integer() = Chart7Weeks
    Public Source(2000) As String
    Public SpecialRateA As Double
    Public SpecialRateB As Double
    Public SpecialRateC As Double
    Public SpecialRateD As Double
    Public SponsorCosts(270) As Long
    Public SponsorNames(270) As String
    Public SponsorOwners(270) As String
    Public Sponsorships(2000) As Integer
    Public SponsorTaken(270) As Boolean
    Public SpyCoords(2000) As String
    Public SpyGroupNames(2000) As String
    Public SpyMax As Integer = 2000
    Public SpySelected(2000) As Boolean
    Public SpyTargetKeys(2000) As String
    Public SpyUserNames(2000) As String
    Public StaffBalances(2000) As Long
    Public StaffBranches(300) As String
    Public StaffDates(300) As Date
    Public StaffEmployers(300) As String
    Public StaffExperience(300) As Integer
    Public StaffFirstNames(300) As String
    Public StaffIds(300) As String
    Public StaffIsManager(300) As Boolean
    Public StaffLastNames(300) As String
    Public StaffMaxIndex As Integer = 300
    Public StaffNames(300) As String
    Public StaffSalaries(300) As Long
    Public StaffScores(300) As String
    Public StaffShares(300) As Double
    Public StaffValues(300) As Object
    Public Stages(2000) As Integer
    Public StageStarted(200) As Boolean
    Public StartTimes As Long() = Chart8NetTotal
    Public Stat1(2000) As Integer
    Public Stat2(2000) As Integer
    Public Stat3(2000) As Integer
    Public Stat4(2000) As Integer
    Public Stat5(2000) As Integer
    Public Stat6(2000) As Double
    Public StatusChanged As Boolean
    Public StatusCode(2000) As String
    Public StatusCodes(2000) As String
    Public Statuses(2000) As String
    Public statusflag As Boolean
    Public StatusMessage As String
    Public statustext As String
    Public StockScores(9) As Integer
    Public StockSymbols(9) As String
    Public StoredUsers_UserIds(1000) As String
    Public StoredUsers_UserNames(1000) As String
    Public storeKeyPrefix As String
    Public storeKeySuffix As String
    Public strArray_books(10) As String
    Public StudioClosed(270) As Boolean
    Public StudioDescriptions(270) As String
    Public StudioFirstLevels(270) As Integer
    Public StudioNames(270) As String
    Public StudioNotes(270) As String
    Public StudioOwners(270) As String
    Public StudioPrices(270) As Long
    Public StudioRegions(270) As String
    Public studios_Commercial(270) As Integer
    Public studios_Country(270) As String
    Public studios_g(2000) As String
    Public studios_Hire(270) As Long
    Public studios_Id(270) As Object
    Public studios_ListSatus(270) As String
    Public studios_Marketing(270) As Integer
    Public studios_Names(270) As String
    Public studios_Owned(270) As Long
    Public studios_owner(270) As String
    Public studios_Quality(270) As Integer
    Public studios_Rating(270) As Integer
    Public studios_s(2000) As String
    Public studios_sold(270) As Boolean
    Public studios_t(2000) As String
    Public StudioSecondLevels(270) As Double
    Public StudioThirdLevels(270) As Double
    Public StyleReleaseLevel(2000) As Integer
    Public StyleReleaseLevel2(2000) As Integer
    Public sub_I0(2000) As Integer
    Public sub_V(2000) As String
    Public sub_V0(2000) As String
    Public sub_VS(2000) As Integer
    Public SubNames(2000) As String
    Public SupplierClosed(170) As Boolean
    Public SupplierNames(170) As String
    Public SupplierOwners(170) As String
    Public SupplierTypes(170) As String
    Public SupplierUnits(170) As Object
    Public Support(2000) As Boolean
    Public SurnameCount As Integer
    Public Surnames(2000) As String
    Public Survey(2000) As Integer
    Public svB(2000) As Double
    Public svC(2000) As Double
    Public svD(2000) As Double
    Public svE(2000) As Double
    Public T_UserAimgameScore(2000) As Double
    Public T_UserBetsScore(2000) As Double
    Public T_UserCodebreakerScore(2000) As Double
    Public T_UserGiveandTakeScore(2000) As Double
    Public T_UserMathScore(2000) As Double
    Public T_Usernames(2000) As String
    Public T_UsernamesCount As Integer = 2000
    Public T_UserSchnitzeljagdScore(2000) As Double
    Public T_UserScore(2000) As Double
    Public T_UserTestDriveScore(2000) As Double
    Public T_UserVotes(2000) As String
    Public ta As Integer = 3000
    Public Tabel(500) As String
    Public tabselectedstr As String
    Public Tackles(2000) As Integer
    Public tActivityDetail As String
    Public tActivityTitle As String
    Public Talent(2000) As Integer
    Public TargetValues(200) As Double
    Public tb As Integer = 500
    Public tc As Integer
    Public td As Date
    Public te As Date
    Public TeamCount As Integer = 2000
    Public TeamCounters(200) As Integer
    Public TeamCraftsman(2000) As String
    Public TeamGroupCodes(2000) As String
    Public TeamID(2000) As String
    Public TeamIndex As Integer = 2000
    Public TeamManager(2000) As Object
    Public TeamNames(2000) As String
    Public TeamScore1(2000) As Integer
    Public TeamScore2(2000) As Integer
    Public TeamScore3(2000) As Integer
    Public TeamScore4(2000) As Integer
    Public TeamSharePercent(2000) As Double
    Public Telo(2000) As String
    Public Telu(2000) As String
    Public TertiaryRatings(250) As Integer
    Public TextAuCategory(500) As String
    Public TextList(500) As String
    Public TextMusiquality(500) As Integer
    Public TextVoice(2000) As String
    Public tf As String
    Public tg As Integer
    Public th As Integer
    Public TheAlbumCost(2000) As Double
    Public TheArtistLabel(2000) As String
    Public TheArtistName(2000) As String
    Public TheComposingLevel(2000) As Integer
    Public TheFunds(2000) As Double
    Public TheInstrumentsLevel(2000) As Integer
    Public TheLabelGenre(2000) As String
    Public TheLabelName(2000) As String
    Public TheSongwriterLevel(2000) As Integer
    Public TheVocalsLevel(2000) As Integer
    Public ThirdGroupCategories(500) As String
    Public ThirdGroupNames(500) As String
    Public ThirdGroupUnits(500) As String
    Public ThirdRangeMax(9) As Long
    Public ThirdRangeMin(9) As Long
    Public ti As String
    Public TierMaxRatings(9) As Integer
    Public TierMinRatings(9) As Integer
    Public Tiers(2000) As Integer
    Public TimeCurrent(2000) As Long
    Public TimeLast(2000) As Long
    Public TimeRating(2000) As Integer
    Public TimeTotal(2000) As Long
    Public Tipe(500) As String
    Public Titles(2000) As String
    Public tj(200) As Object
    Public tk(200) As Object
    Public tl As Integer
    Public tm As Integer
    Public tManuCost(150) As Long
    Public tManuDestroyed(150) As Boolean
    Public tManuName(150) As String
    Public tManuOwned(150) As String
    Public tManuQ(150) As String
    Public tManuSize(150) As String
    Public tManuType(150) As String
    Public tmPendingBuild(150) As String
    Public tn As Integer
    Public TokensCodeArray(2000) As String
    Public TokensNameArray(2000) As String
    Public TopicNames(10) As String
    Public TotalAlbums As Integer = 2000
    Public TotalAlbumSales As Object
    Public TotalAmountA(2000) As Long
    Public TotalAmountB(2000) As Long
    Public TotalAmountC(2000) As Long
    Public TotalAmountD(2000) As Long
    Public TotalCountPP As Integer = 2000
    Public TotalCountYR As Integer = 2000
    Public Totals(2000) As String
    Public TotalSales(2000) As Long
    Public ToTotals(2000) As Long
    Public TourCategoryIds(2000) As Integer
    Public TourCount As Integer = 2000
    Public TourDates(2000) As String
    Public TourIsSelect As String
    Public TourNames(2000) As String
    Public TourRatingA(2000) As Double
    Public TourRatingB(2000) As Double
    Public TourRatingC(2000) As Double
    Public TourRatingD(2000) As Double
    Public TourSites(2000) As Object
    Public TourYears(2000) As String
    Public tp(2000) As String
    Public tq(16) As Long
    Public tr(16) As Long
    Public TrackAltScores(2000, 15) As Integer
    Public TrackAssistants(2000, 15) As String
    Public TrackExtScores(2000, 15) As Integer
    Public TrackGuests(2000, 15) As String
    Public TrackLog(30000) As String
    Public TrackScores(2000, 15) As Integer
    Public TrackTitles(2000, 15) As String
    Public TradeCount1(2000) As Double
    Public TradeCount2(2000) As Double
    Public TradeCount3(2000) As Double
    Public TradeCount4(2000) As Double
    Public TradeCount5(2000) As Double
    Public TradeCount6(2000) As Double
    Public TradeCount7(2000) As Double
    Public TradeCount8(2000) As Double
    Public TradeMode As String
    Public TradeOwnerDetails(2000) As String
    Public TradeOwnerNames(2000) As String
    Public TripleCountA(2000) As Integer
    Public TripleCountB(2000) As Integer
    Public TripleCountC(2000) As Integer
    Public TripleCountD(2000) As Integer
    Public ts(16) As Long
    Public tt(16) As Long
    Public tu(9) As Integer
    Public Tugas(500) As String
    Public tUnitFactoryName(2000) As String
    Public tUnitManufacturer(2000) As String
    Public tUnitManufacturerName(2000, 3) As String
    Public TurnsLeft(2000) As Integer
    Public tv(9) As Integer
    Public tw(9) As Long
    Public tx(9) As Long
    Public txtPodText(2000) As String
    Public ty(9) As Long
    Public tz(9) As Long
    Public ua(9) As Integer
    Public ub(9) As Integer
    Public uc(3000) As Integer
    Public ud(3000) As String
    Public ue(3000) As String
    Public uf(3000) As Date
    Public ug(3000) As String
    Public uh(3000) As String
    Public ui(3000) As String
    Public uj(3000) As String
    Public uk(3000) As String
    Public ul(3000) As Boolean
    Public um(3000) As String
    Public un(3000) As String
    Public UnactivatedUsers_Count As Integer = 2000
    Public UnactivatedUsers_RealNames(2000) As String
    Public UnactivatedUsers_UserNames(2000) As String
    Public uniqueproducts(2000, 1000) As String
    Public uniqueproductsAdmin(2000, 1000) As String
    Public UnitActive(100) As Object
    Public UnitCountdowns(100) As Integer
    Public unitmultiplier(100) As Double
    Public UnitNames(100) As String
    Public UnitOwners(100) As String
    Public UnitsSold As Long() = afp
    Public UnitTitles(100) As String
    Public uo(3000) As Boolean
    Public up(3000) As String
    Public Update_Userlastname(2000) As String
    Public Update_Username(2000) As String
    Public uq(3000) As Boolean
    Public ur(3000) As Integer
    Public us(3000) As Integer
    Public Usage(2000) As Integer
    Public UsedNameLast As Integer = 2000
    Public UsedNames(2000) As String
    Public user(2000) As String
    Public User_AimgameScore(2000) As Double
    Public User_BetsScore(2000) As Double
    Public User_CodebreakerScore(2000) As Double
    Public User_GiveandTakeScore(2000) As Double
    Public User_MathScore(2000) As Double
    Public User_SchnitzeljagdScore(2000) As Double
    Public User_Score(2000) As Double
    Public User_TestDriveScore(2000) As Double
    Public UserIds(2000) As String
    Public usertoken(2000) As String
    Public UseUnlocks As Boolean
    Public ut(3000) As Integer
    Public uu(3000) As Integer
    Public uv(3000) As Integer
    Public uw(3000) As Integer
    Public ux(3000) As Integer
    Public uy(3000) As Boolean
    Public uz(3000) As Integer
    Public V2(2000) As Integer
    Public V3(2000) As Integer
    Public V4(2000) As Integer
    Public va(3000) As Boolean
    Public VatRateAsia As String
    Public VatRateEurope As String
    Public VatRateNA As String
    Public VatRateUK As String
    Public vb(3000, 5) As String
    Public vc(3000) As Integer
    Public VCClassName(2000) As String
    Public VCDARegister(2000) As Integer
    Public VCLength As Integer = 2000
    Public VCMinute(2000) As Integer
    Public VCServeOS(2000) As Integer
    Public VCStatus(2000) As String
    Public VCSubClassName(2000) As String
    Public VCTopicColocation(2000) As Integer
    Public vd(3000) As Integer
    Public ve(3000) As Integer
    Public VehHours(2000) As Integer
    Public VenueCosts(500) As Long
    Public VenueNames(500) As String
    Public VenueRatingA(500) As Integer
    Public VenueRatingB(500) As Integer
    Public VenueRatingC(500) As Integer
    Public vf(3000) As Integer
    Public vFlagCloseHandler As Integer
    Public vg(3000) As Integer
    Public vh(3000) As Boolean
    Public vi(3000) As Long
    Public VideoBudgetLevel(2000) As Integer
    Public VideoBudgetLevel2(2000) As Integer
    Public ViewRequestCategory As String
    Public ViewRequestPending As Boolean
    Public VisitorNames(250) As String
    Public vj(3000) As Long
    Public vk(3000) As Long
    Public vl(3000) As Long
    Public vm(3000, 11) As Integer
    Public vn(3000, 11) As Integer
    Public VNLevel(2000) As Double
    Public VNOrderSubject(2000) As Integer
    Public vo(3000, 11) As Integer
    Public VocabularyPoints(300) As String
    Public VoiceArrogant(200) As Integer
    Public VoiceBold(200) As Integer
    Public VoiceNormal(200) As Integer
    Public VoiceShy(200) As Integer
    Public vopenZoom As String
    Public vopenZoomFlag As Boolean
    Public Votes(2000) As Integer
    Public vp(3000, 11) As Integer
    Public vq(3000) As Date
    Public vr(3000) As Boolean
    Public vs(3000) As Date
    Public vt(3000) As Integer
    Public vu(3000) As Integer
    Public vv(3000) As Integer
    Public vw(3000) As Integer
    Public vx(3000) As Integer
    Public VXv(2000) As Double
    Public VXw(2000) As Double
    Public VXx(2000) As Double
    Public VXy(2000) As Double
    Public vy(3000) As Integer
    Public vz(3000) As Long
    Public wa(3000) As Double
    Public Warnings(2000) As Integer
    Public wb(3000) As Long
    Public wc(3000) As Long
    Public wd(3000) As Long
    Public we(3000) As Long
    Public Wear(2000) As Integer
    Public Weekly_ActionsTaken(2000) As Long
    Public Weekly_aProduceAlbum(2000) As Double
    Public Weekly_cProduceAlbum(2000) As Long
    Public Weekly_Experience(2000) As Integer
    Public Weekly_fProduceAlbum(2000) As Long
    Public Weekly_oProduceAlbum(2000) As String
    Public Weekly_pProduceAlbum(2000) As Boolean
    Public Weekly_sProduceAlbum(2000) As String
    Public Weeks As Integer() = Chart6Weeks
    Public WeeksOnChart(2000) As String
    Public wf(3000) As Date
    Public wg(3000) As Boolean
    Public wh(3000) As String
    Public wi(3000) As String
    Public Wins(2000) As Integer
    Public WishActive(3000) As Boolean
    Public WishDates(3000) As Date
    Public WishDescriptions(3000) As String
    Public WishDisabled(3000) As Boolean
    Public WishLevelA(3000) As Double
    Public WishLevelB(3000) As Integer
    Public WishLevelC(3000) As Integer
    Public WishLevelD(3000) As Double
    Public WishModes(3000) As String
    Public WishNames(3000) As String
    Public WishNotes(3000) As String
    Public WishPrices(3000) As Long
    Public WishRounds(3000) As Integer
    Public WishRoundsLeft(3000) As Integer
    Public WishStatus(3000) As String
    Public WishTags(3000, 5) As String
    Public wj(3000) As Long
    Public wk(3000) As Long
    Public wl(1999) As Boolean
    Public wm(1999) As Integer
    Public wn(1999) As Boolean
    Public wo(1999) As Integer
    Public wp(3000) As Integer
    Public wq(3000) As Integer
    Public wr(3000) As Integer
    Public ws(3000) As Integer
    Public wt(3000) As Integer
    Public wu(3000) As Integer
    Public wv(3000) As Integer
    Public ww(3000) As Integer
    Public wx(3000) As Integer
    Public wy(3000) As Date
    Public wz(3000) As Date
    Public xa(3000) As Long
    Public xb(3000) As Long
    Public xc(3000) As Long
    Public xd(3000) As Long
    Public xe(3000) As Long
    Public xf(3000) As Long
    Public xg(3000) As Long
    Public xh(3000) As Long
    Public xi(3000) As Long
    Public xj(3000) As Long
    Public xk(3000) As Long
    Public xl(3000) As Long
    Public xm(3000) As Long
    Public xn(3000) As Long
    Public xo(3000) As Long
    Public xp(3000) As Long
    Public xq(3000) As Long
    Public xr(3000) As Long
    Public xs(3000) As Long
    Public xt(3000) As Long
    Public xu(3000) As Double
    Public xv(3000) As Integer
    Public xw(3000) As Integer
    Public xx(3000) As Integer
    Public xy(3000) As Integer
    Public xz(3000) As Integer
    Public ya(3000) As String
    Public yb(2000, 500) As String
    Public yc(3000) As String
    Public yd(3000) As Integer
    Public ye(3000) As String
    Public yf(3000) As Boolean
    Public yg(3000) As Boolean
    Public yh(3000) As String
    Public yi(3000) As Integer
    Public yj(3000) As Integer
    Public yk(3000) As String
    Public yl(3000, 1000) As String
    Public ym(3000) As Integer
    Public yn(3000) As Integer
    Public yo(3000) As Boolean
    Public yp(3000) As Boolean
    Public yq(3000) As Long
    Public yr(3000) As Date
    Public ys(3000) As Date
    Public yt(3000) As Boolean
    Public yu(3000) As Boolean
    Public yv(3000) As Boolean
    Public yw(3000) As String
    Public yx(3000) As Integer
    Public yy(3000) As Integer
    Public yz(3000) As Long
    Public za(3000) As Boolean
    Public zb(3000) As Boolean
    Public zc(3000) As String
    Public zd(3000) As String
    Public ze(2000) As Integer
    Public zf(2000) As String
    Public zg(2000) As String
    Public zh(2000) As Integer
    Public zi(2000) As Boolean
    Public zj(2000) As String
    Public zk(2000) As String
    Public zl(2000) As String
    Public zm(2000, 6) As String
    Public zn(99) As String
    Public zo(2000) As Double
    Public zp(2000) As Double
    Public zq(2000) As Double
    Public zr(2000) As Double
    Public zs(2000) As Double
    Public zt(2000) As Double
    Public zu(2000) As Double
    Public zv(2000) As Boolean
    Public zw(2000, 5) As String
    Public zx(2000) As Integer
    Public zy(2000) As Integer
    Public zz(2000) As Integer
End Module
