' Creates one scheduled event for participant row e, records it, and posts the money it moves.
' ProcessTurn first sets the thread culture and checks the date in acf(e) against a random roll.
' It then requires zf(e) to appear in aib and splits the text from ScoreHelpers.BuildTitleString
' into a name, three ratings and six tags. Next it picks a venue, an optional item paid from
' aav(e), one supplier per category, and up to four sponsors from RecordStore lists filtered by
' caps and flags, while four category budgets come from rating-based bands. The first free
' EventTitles row and its parallel arrays receive the event, followed by
' BatchProcessor.PostTransaction calls for reward, bonus, suppliers, venue and sponsors and a
' ScheduleEntries call with the end date. Any exception is logged and ends the step, and writes
' made before it are kept.
Imports System.Threading
Imports System.Globalization

Partial Module TurnProcessor

    ''' <summary>
    ''' e is the row used for every per-participant array read or written here, such as acf, zf, zj,
    ''' zt, aag to aaj, aav, ace and aco. It is also passed to BuildTitleString, CalculatePayout,
    ''' GetRate, fe and ScheduleEntries. Nothing is returned: results land in RecordStore, in
    ''' BatchProcessor postings, or in the error log.
    ''' </summary>
    Public Sub ProcessTurn(ByVal e As Integer)
        ' The culture is set on the calling thread before any parsing, because the later CInt
        ' calls on split text, the CStr of payouts, the CDbl of price factors and every
        ' Date.ToString format depend on it. It is not restored on exit, so the thread keeps this
        ' culture after the method returns. Passing True lets user overrides of that culture
        ' apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' CurrentUICulture gets the same culture name, so UI-culture-dependent lookups on this
        ' thread match the formatting culture.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Most locals of the method are declared in this block so the Finally can reach them. The
        ' starting values set here matter on paths that never reassign them, such as venueCost,
        ' optionCost, bonusAmount and rewardAmount at 0.
        Dim bonusAwarded As Boolean
        Dim bonusAmount As Long
        Dim daysSince As Integer
        ' weightedShares and sponsorAmounts, like the other four-slot arrays below, use indexes 0
        ' to 3 for the four categories in the order budget1 to budget4.
        Dim weightedShares(), sponsorAmounts() As Long
        Dim sponsorOwners(), sponsorNames() As String
        Dim sponsorIsPrimary() As Boolean
        ' Each pool has 101 slots (0 to 100), matching the 0-to-100 scan of the aqr rows. So every
        ' qualifying row always finds a free slot in each pool it belongs to.
        Dim sponsorPool1(), sponsorPool2(), sponsorPool3(), sponsorPool4() As String
        ' sponsorCounts(c) counts the names added to pool c. It later becomes the upper bound of
        ' the random sponsor pick for that pool.
        Dim sponsorCounts() As Integer
        Dim startDate As Date
        Dim found, pendingFlag, activeFlag, proceed As Boolean
        Dim i As Integer = 0
        Dim pick, counter As Integer
        Dim n As Integer = 0
        Dim k As Integer = 0
        counter = 0 : proceed = False : pendingFlag = False
        ' budget1 to budget4 are drawn from level bands further down. They then drive supplier
        ' prices, sponsor amounts, budget shares and the EventTarget fields. A level outside every
        ' band leaves its budget at 0.
        Dim budget1, budget2, budget3, budget4, extraCost1, extraCost2, extraCost3, extraCost4 As Long
        Dim pickedAmounts() As Long
        Dim totalCost As Long
        Dim note1, note2, note3, note4 As String
        Dim pickedOwners() As String
        Dim spareValues() As Integer
        Dim pickedName1, pickedName2, pickedName3, pickedName4 As String
        Dim candidateAmounts() As Long
        Dim candidateOwners(), candidateNames() As String
        Dim pickedFlag1, pickedFlag2, pickedFlag3, pickedFlag4 As Boolean
        Dim candidateAmount As Long
        Dim spare1, spare2, spare3, pickIndex As Integer
        Dim eventDate, endDate As Date
        Dim sponsorIndex, ratingA, ratingB, ratingC As Integer
        Dim entryName As String
        Dim spare4 As Integer
        Dim tag1, tag2, tag3, tag4, tag5, tag6 As String
        Dim optionCost As Long
        Dim optionName As String
        Dim spareNames(15) As String
        entryName = String.Empty : spare4 = 0 : pick = 0
        Dim entryData As String
        Dim entryMatched As Boolean
        Dim parts() As String
        Dim scaledAmount As Integer
        Dim message As String
        Dim venueName As String = String.Empty
        ' venueCost and optionCost start at 0. So when a held venue is used or no option is
        ' affordable, the later aav(e) and xu deductions subtract nothing.
        Dim venueCost As Long = 0 : optionName = String.Empty : optionCost = 0 : bonusAmount = 0
        Dim spare5, candidateCount, averageScore As Integer
        Dim rewardAmount As Long
        ' rewardAmount starts at 0, and it keeps that value when a reward roll below lands on a
        ' number that no If assigns.
        Dim rewardGranted As Boolean = False : rewardAmount = 0
        Dim rewardBoosted As Boolean
        Dim rewardLabel As String = String.Empty
        totalCost = 0 : budget1 = 0 : pickedName1 = String.Empty : pickedFlag1 = False
        note1 = String.Empty : extraCost1 = 0 : budget2 = 0 : pickedName2 = String.Empty : pickedFlag2 = False
        note2 = String.Empty : extraCost2 = 0 : budget3 = 0 : pickedName3 = String.Empty : pickedFlag3 = False
        note3 = String.Empty : extraCost3 = 0 : budget4 = 0 : pickedName4 = String.Empty : pickedFlag4 = False
        note4 = String.Empty : extraCost4 = 0

        bonusAwarded = False
        rewardBoosted = False
        averageScore = 0
        entryMatched = False : activeFlag = False : found = False
        spare1 = 0 : spare2 = 0 : pickIndex = 0
        spareValues = New Integer(150) {} : scaledAmount = 0 : message = String.Empty : entryData = String.Empty
        ratingA = 0 : ratingB = 0 : ratingC = 0
        tag1 = String.Empty : tag2 = String.Empty : tag3 = String.Empty : tag4 = String.Empty : tag5 = String.Empty : tag6 = String.Empty
        ' sponsorNames and sponsorOwners slots start as Nothing. A pool whose pick finds no
        ' matching aqr row leaves its slot Nothing, which VB string comparison treats as equal to
        ' String.Empty in the owner checks before posting.
        weightedShares = New Long(3) {} : sponsorNames = New String(3) {} : sponsorIsPrimary = New Boolean(3) {} : sponsorOwners = New String(3) {} : sponsorAmounts = New Long(3) {}
        spare5 = 0 : spare3 = 0 : sponsorIndex = 0
        sponsorPool1 = New String(100) {} : sponsorPool2 = New String(100) {} : sponsorPool3 = New String(100) {} : sponsorPool4 = New String(100) {}
        sponsorCounts = New Integer(3) {}
        parts = Nothing
        ' The three candidate buffers have 171 slots, one per ManufacturerNames row 0 to 170. They
        ' are cleared and refilled for each of the four supplier categories.
        candidateNames = New String(170) {} : candidateAmounts = New Long(170) {} : candidateOwners = New String(170) {}
        ' pickedOwners and pickedAmounts hold the chosen supplier of each category in slots 0 to
        ' 3. They are read again when supplier payments are posted near the end.
        pickedOwners = New String(3) {} : pickedAmounts = New Long(3) {}
        candidateAmount = 0 : candidateCount = 0

        ' The outer Try only carries the Finally. Errors are handled by the inner Try's Catch,
        ' which logs the exception message and full text through WriteErrorLog and ends the step.
        ' Writes to RecordStore and postings made before the exception stay in place, since
        ' nothing undoes them.
        Try
            Dim rewardLabels() As String
            Dim scoreSum, optionCount As Integer
            Dim fields() As String
            Dim candidateDate As Date

            Try
                ' rewardLabels has six entries (indexes 0 to 5). Every reward branch below indexes
                ' it with a roll drawn between 1 and 4.
                rewardLabels = New String(5) {StringDecoder.GetString(1203354389), StringDecoder.GetString(1203354392), StringDecoder.GetString(1203347196),
                                           StringDecoder.GetString(1203354414), StringDecoder.GetString(1203347173), StringDecoder.GetString(1203354428)}

                ' When acf(e) still holds the default Date, the participant goes ahead at once.
                ' Otherwise a roll must equal 3 and more than 70 days must separate acf(e) from
                ' Now2. Failing the day test ends the method. A roll other than 3 leaves proceed
                ' False, so the lookup below still runs but no event is built.
                If RecordStore.acf(e) = Nothing Then
                    proceed = True
                ElseIf ScoreHelpers.RandomBetween(1, 3) = 3 Then
                    ' DateDiff counts from acf(e) to Now2, so a future acf(e) gives a negative
                    ' value. acf(e) is set to the event date, which is Now2 plus positive day
                    ' offsets, so a new event is possible only once that date is more than 70 days
                    ' past. For example, an event date 71 days before Now2 gives 71 and proceeds.
                    daysSince = CInt(DateDiff(DateInterval.Day, RecordStore.acf(e), RecordStore.Now2))
                    If daysSince > 70 Then
                        proceed = True
                    Else
                        proceed = False
                        Exit Sub
                    End If
                End If

                ' zf(e) must equal one of aib(0) to aib(2000). The scan stops at the first match,
                ' and without one the method returns before reading any entry text.
                i = 0
                Do Until i > 2000
                    If RecordStore.aib(i) = RecordStore.zf(e) Then
                        found = True
                        Exit Do
                    End If
                    i += 1
                Loop
                ' In this single-line If, both statements run only when no match was found.
                If Not found Then proceed = False : Exit Sub

                ' Everything below runs only when the gate set proceed, so a roll other than 3
                ' falls straight through to the Finally with nothing changed.
                If proceed Then
                    ' The '*'-split text is read only at even positions. Position 0 is the entry
                    ' name, positions 2, 4 and 6 are parsed as ratingA, ratingB and ratingC, and
                    ' positions 8 to 18 are the six tags. Fewer than 19 fields, or a non-numeric
                    ' rating, throws and the Catch ends the step.
                    entryData = ScoreHelpers.BuildTitleString(2, e)
                    fields = entryData.Split("*"c)
                    entryName = fields(0)
                    ratingA = CInt(fields(2))
                    ratingB = CInt(fields(4))
                    ratingC = CInt(fields(6))
                    tag1 = fields(8)
                    tag2 = fields(10)
                    tag3 = fields(12)
                    tag4 = fields(14)
                    tag5 = fields(16)
                    tag6 = fields(18)

                    ' Clears only the first DatabaseSongs entry whose first field matches this entry name
                    ' and whose third field is this participant. Each non-empty entry needs at
                    ' least three '^'-separated parts.
                    i = 0
                    Do While i <= 30000
                        If RecordStore.DatabaseSongs(i) <> String.Empty Then
                            parts = RecordStore.DatabaseSongs(i).Split("^"c)
                            If parts(0) = entryName And parts(2) = RecordStore.zf(e) Then
                                RecordStore.DatabaseSongs(i) = String.Empty : Exit Do
                            End If
                        End If
                        i += 1
                    Loop

                    ' venueNames, venueCosts and venueOwners are parallel lists of 21 slots,
                    ' filled from index 0 upward. A 22nd qualifying venue finds no empty slot and
                    ' is dropped.
                    Dim venueNames(20) As String
                    Dim venueCosts(20) As Long
                    Dim venueOwners(20) As String
                    Dim averageRating As Integer = 0
                    Dim maxVenueCost As Long = 0
                    Dim venueCount As Integer = 0
                    Dim venueOwner As String = String.Empty
                    k = 0

                    ' Venues this participant already holds (not flagged in ans) come first. If
                    ' any exist, the priced-venue branch below is skipped, so the first of them
                    ' is used, venueCost stays 0, and no venue payment is posted later.
                    Do While k <= 270
                        ' A venue counts here when its BookedStudioOwners entry equals zj(e) and
                        ' its ans flag is False. Only its name is copied, so costs and owners stay
                        ' empty on this path.
                        If RecordStore.BookedStudioNames(k) <> String.Empty And RecordStore.BookedStudioOwners(k) = RecordStore.zj(e) And RecordStore.ans(k) = False Then
                            n = 0
                            Do While n <= 20
                                If venueNames(n) = String.Empty Then
                                    venueNames(n) = RecordStore.BookedStudioNames(k) : Exit Do
                                End If
                                n += 1
                            Loop
                        End If
                        k += 1
                    Loop

                    If venueNames(0) = String.Empty Then

                        ' The four ratings are averaged in Double, and CInt rounds half to even.
                        ' For example, 50+51+52+52 = 205 gives 51.25, which becomes 51, and a sum
                        ' of 202 gives 50.5, which becomes 50.
                        averageRating = CInt((RecordStore.aag(e) + RecordStore.aah(e) + RecordStore.aaj(e) + RecordStore.aai(e)) / 4)

                        ' Bands are tested in order and the first true one wins, so an average of
                        ' exactly 90 lands in the 81–90 band (250000). A negative average matches
                        ' no band and keeps maxVenueCost at 0, which admits only venues whose
                        ' price is 0 or less.
                        If averageRating >= 0 And averageRating <= 20 Then
                            maxVenueCost = 40000
                        ElseIf averageRating >= 21 And averageRating <= 40 Then
                            maxVenueCost = 80000
                        ElseIf averageRating >= 41 And averageRating <= 60 Then
                            maxVenueCost = 100000
                        ElseIf averageRating >= 61 And averageRating <= 70 Then
                            maxVenueCost = 120000
                        ElseIf averageRating >= 71 And averageRating <= 80 Then
                            maxVenueCost = 150000
                        ElseIf averageRating >= 81 And averageRating <= 90 Then
                            maxVenueCost = 250000
                        ElseIf averageRating >= 90 And averageRating <= 94 Then
                            maxVenueCost = 1000000
                        ElseIf averageRating >= 95 Then
                            maxVenueCost = 5000000
                        End If

                        k = 0

                        ' venueNames is known to be empty here, so this fills the list only with
                        ' venues whose price BookedStudioPrices is at or below the cap. Their costs and owners
                        ' are copied alongside so the picked index lines up across all three
                        ' arrays.
                        Do While k <= 270
                            If RecordStore.BookedStudioNames(k) <> String.Empty And RecordStore.BookedStudioPrices(k) <= maxVenueCost And RecordStore.ans(k) = False Then
                                n = 0
                                Do While n <= 20
                                    If venueNames(n) = String.Empty Then
                                        venueNames(n) = RecordStore.BookedStudioNames(k)
                                        venueCosts(n) = RecordStore.BookedStudioPrices(k)
                                        venueOwners(n) = RecordStore.BookedStudioOwners(k)
                                        Exit Do
                                    End If
                                    n += 1
                                Loop
                            End If
                            k += 1
                        Loop

                        ' zt(e) shifts each of the three parsed ratings by its own roll: values 0
                        ' to 40 lower them, 41 and up raise them, and a negative zt(e) changes
                        ' nothing. This sits inside the no-held-venue branch, so participants with
                        ' a held venue keep their parsed ratings. No clamp applies here; the only
                        ' clamp to 100 is in the option branch below.
                        If RecordStore.zt(e) >= 0 And RecordStore.zt(e) <= 20 Then
                            ratingC -= ScoreHelpers.RandomBetween(2, 4)
                            ratingA -= ScoreHelpers.RandomBetween(2, 4)
                            ratingB -= ScoreHelpers.RandomBetween(2, 4)
                        ElseIf RecordStore.zt(e) >= 21 And RecordStore.zt(e) <= 30 Then
                            ratingC -= ScoreHelpers.RandomBetween(1, 3)
                            ratingA -= ScoreHelpers.RandomBetween(1, 3)
                            ratingB -= ScoreHelpers.RandomBetween(1, 3)
                        ElseIf RecordStore.zt(e) >= 31 And RecordStore.zt(e) <= 40 Then
                            ratingC -= ScoreHelpers.RandomBetween(1, 2)
                            ratingA -= ScoreHelpers.RandomBetween(1, 2)
                            ratingB -= ScoreHelpers.RandomBetween(1, 2)
                        ElseIf RecordStore.zt(e) >= 41 And RecordStore.zt(e) <= 50 Then
                            ratingC += ScoreHelpers.RandomBetween(1, 2)
                            ratingA += ScoreHelpers.RandomBetween(1, 2)
                            ratingB += ScoreHelpers.RandomBetween(1, 2)
                        ElseIf RecordStore.zt(e) >= 51 And RecordStore.zt(e) <= 60 Then
                            ratingC += ScoreHelpers.RandomBetween(1, 3)
                            ratingA += ScoreHelpers.RandomBetween(1, 3)
                            ratingB += ScoreHelpers.RandomBetween(1, 3)
                        ElseIf RecordStore.zt(e) >= 61 And RecordStore.zt(e) <= 70 Then
                            ratingC += ScoreHelpers.RandomBetween(2, 4)
                            ratingA += ScoreHelpers.RandomBetween(2, 4)
                            ratingB += ScoreHelpers.RandomBetween(2, 4)
                        ElseIf RecordStore.zt(e) >= 71 And RecordStore.zt(e) <= 80 Then
                            ratingC += ScoreHelpers.RandomBetween(3, 5)
                            ratingA += ScoreHelpers.RandomBetween(3, 5)
                            ratingB += ScoreHelpers.RandomBetween(3, 5)
                        ElseIf RecordStore.zt(e) >= 81 And RecordStore.zt(e) <= 90 Then
                            ratingC += ScoreHelpers.RandomBetween(4, 5)
                            ratingA += ScoreHelpers.RandomBetween(4, 5)
                            ratingB += ScoreHelpers.RandomBetween(4, 5)
                        ElseIf RecordStore.zt(e) >= 91 Then
                            ratingC += ScoreHelpers.RandomBetween(5, 6)
                            ratingA += ScoreHelpers.RandomBetween(5, 6)
                            ratingB += ScoreHelpers.RandomBetween(5, 6)
                        End If

                        ' Comparing a String with Nothing treats Nothing as empty, so this counts
                        ' the filled slots. Because the list was filled from 0 upward, the filled
                        ' slots are exactly 0 to venueCount - 1.
                        For k = 0 To 20
                            If venueNames(k) <> Nothing Then venueCount += 1
                        Next k

                        ' The bounds 0 and venueCount - 1 match the filled slots. The same pick
                        ' then indexes all three parallel lists, so name, cost and owner come from
                        ' one BookedStudio row.
                        pick = CInt(ScoreHelpers.RandomBetween(0, venueCount - 1))

                        venueName = venueNames(pick)
                        venueCost = venueCosts(pick)
                        venueOwner = venueOwners(pick)

                    Else
                        venueName = venueNames(0)
                    End If

                    ' An option row qualifies when amo(i) is set and amt(i) is at most aav(e),
                    ' read before this method deducts anything. Both lists have 501 slots for rows
                    ' 0 to 500, so optionCount, bumped once per qualifying row, equals the number
                    ' of filled slots.
                    optionCount = 0
                    Dim optionNames(500) As String
                    Dim optionCosts(500) As Long
                    Dim optionBoostC(500), optionBoostA(500), optionBoostB(500) As Integer

                    i = 0
                    Do While i <= 500
                        If RecordStore.amo(i) <> String.Empty And RecordStore.amt(i) <= RecordStore.aav(e) Then
                            n = 0
                            Do While n <= 500
                                If optionNames(n) = String.Empty Then
                                    ' The copy is parallel but crossed: ams feeds optionBoostC,
                                    ' amq feeds optionBoostA, and amr feeds optionBoostB. Keep
                                    ' this mapping when adding fields.
                                    optionNames(n) = RecordStore.amo(i)
                                    optionCosts(n) = RecordStore.amt(i)
                                    optionBoostC(n) = RecordStore.ams(i)
                                    optionBoostA(n) = RecordStore.amq(i)
                                    optionBoostB(n) = RecordStore.amr(i)
                                    Exit Do
                                End If
                                n += 1
                            Loop
                            optionCount += 1
                        End If
                        i += 1
                    Loop

                    ' With no affordable option, zf(e) is stored as the option name at no cost.
                    ' The ratings then skip both the boosts and the clamp to 100.
                    If optionCount = 0 Then
                        optionName = RecordStore.zf(e) : optionCost = 0
                    Else
                        ' pick chooses one affordable option. Its cost is recorded now but
                        ' deducted from aav(e) only after the event row is written.
                        pick = CInt(ScoreHelpers.RandomBetween(0, optionCount - 1))
                        optionName = optionNames(pick) : optionCost = optionCosts(pick)

                        ' A boost value adds a small random increase only from 60 upward. For
                        ' example, optionBoostC 85 falls in the 81–90 band and adds a roll between
                        ' 2 and 3; anything under 60 adds nothing. The rating is then clamped to
                        ' 100, so 99 plus 2 becomes 100. There is no lower clamp.
                        If optionBoostC(pick) >= 60 And optionBoostC(pick) <= 70 Then
                            ratingC += ScoreHelpers.RandomBetween(0, 1)
                        ElseIf optionBoostC(pick) >= 71 And optionBoostC(pick) <= 80 Then
                            ratingC += ScoreHelpers.RandomBetween(1, 2)
                        ElseIf optionBoostC(pick) >= 81 And optionBoostC(pick) <= 90 Then
                            ratingC += ScoreHelpers.RandomBetween(2, 3)
                        ElseIf optionBoostC(pick) >= 91 Then
                            ratingC += ScoreHelpers.RandomBetween(2, 4)
                        End If
                        If ratingC > 100 Then ratingC = 100


                        ' Same bands and clamp as for ratingC, driven by optionBoostA.
                        If optionBoostA(pick) >= 60 And optionBoostA(pick) <= 70 Then
                            ratingA += ScoreHelpers.RandomBetween(0, 1)
                        ElseIf optionBoostA(pick) >= 71 And optionBoostA(pick) <= 80 Then
                            ratingA += ScoreHelpers.RandomBetween(1, 2)
                        ElseIf optionBoostA(pick) >= 81 And optionBoostA(pick) <= 90 Then
                            ratingA += ScoreHelpers.RandomBetween(2, 3)
                        ElseIf optionBoostA(pick) >= 91 Then
                            ratingA += ScoreHelpers.RandomBetween(2, 4)
                        End If
                        If ratingA > 100 Then ratingA = 100

                        ' Same bands and clamp again, driven by optionBoostB.
                        If optionBoostB(pick) >= 60 And optionBoostB(pick) <= 70 Then
                            ratingB += ScoreHelpers.RandomBetween(0, 1)
                        ElseIf optionBoostB(pick) >= 71 And optionBoostB(pick) <= 80 Then
                            ratingB += ScoreHelpers.RandomBetween(1, 2)
                        ElseIf optionBoostB(pick) >= 81 And optionBoostB(pick) <= 90 Then
                            ratingB += ScoreHelpers.RandomBetween(2, 3)
                        ElseIf optionBoostB(pick) >= 91 Then
                            ratingB += ScoreHelpers.RandomBetween(2, 4)
                        End If
                        If ratingB > 100 Then ratingB = 100


                    End If

                    scoreSum = 0

                    ' scoreSum uses the same four ratings as averageRating above but is computed
                    ' on every path, including when a held venue skipped that calculation. CInt
                    ' again rounds half to even.
                    scoreSum = RecordStore.aag(e) + RecordStore.aah(e) + RecordStore.aai(e) + RecordStore.aaj(e)
                    averageScore = CInt(scoreSum / 4)

                    ' Bonus tiers by averageScore are: 80 and up starts at 250000, 50–79 at
                    ' 100000, 20–49 at 20000, and anything else (including negatives) at 0. In
                    ' each paying tier a roll equal to 3 adds 750000 and sets bonusAwarded. The
                    ' roll's upper bound grows from 5 to 10 to 30 in lower tiers, so a hit on 3 is
                    ' rarer there.
                    If averageScore >= 80 Then
                        bonusAmount = 250000
                        pick = CInt(ScoreHelpers.RandomBetween(1, 5))
                        If pick = 3 Then bonusAmount += 750000 : bonusAwarded = True

                    ElseIf averageScore >= 50 And averageScore < 80 Then
                        bonusAmount = 100000
                        pick = CInt(ScoreHelpers.RandomBetween(1, 10))
                        If pick = 3 Then bonusAmount += 750000 : bonusAwarded = True

                    ElseIf averageScore >= 20 And averageScore < 50 Then
                        bonusAmount = 20000
                        pick = CInt(ScoreHelpers.RandomBetween(1, 30))
                        If pick = 3 Then bonusAmount += 750000 : bonusAwarded = True

                    Else
                        bonusAmount = 0
                    End If

                    ' At 90 and up, the reward is 3000000 plus 1000000 on every pass, so
                    ' rewardAmount is 4000000 and rewardBoosted is set.
                    If averageScore >= 90 Then
                        rewardGranted = True : rewardAmount = 3000000
                        pick = CInt(ScoreHelpers.RandomBetween(1, 4)) : rewardLabel = rewardLabels(pick)
                        rewardAmount += 1000000 : rewardBoosted = True : rewardGranted = True

                    ElseIf averageScore >= 80 And averageScore <= 89 Then
                        ' For 80–89 the base is 3000000, 2500000 or 500000 for rolls 1, 2 or 3.
                        ' After the label roll, a second roll of 3 adds 1000000 and sets
                        ' rewardBoosted, while the empty branches leave the amount as is. For
                        ' example, rolls 2 then 3 give 3500000.
                        pick = CInt(ScoreHelpers.RandomBetween(1, 3))
                        If pick = 1 Then rewardAmount = 3000000
                        If pick = 2 Then rewardAmount = 2500000
                        If pick = 3 Then rewardAmount = 500000
                        pick = CInt(ScoreHelpers.RandomBetween(1, 4)) : rewardLabel = rewardLabels(pick)
                        pick = CInt(ScoreHelpers.RandomBetween(1, 5))
                        If pick = 1 Then
                        ElseIf pick = 2 Then
                        ElseIf pick = 3 Then
                            rewardAmount += 1000000 : rewardBoosted = True
                        ElseIf pick = 4 Then
                        ElseIf pick = 5 Then
                        End If
                        rewardGranted = True
                    ElseIf averageScore >= 60 And averageScore <= 79 Then
                        ' For 60–79 the first roll maps 1 to 3000000, 2 and 6 to 2500000, and 3
                        ' and 4 to 500000. A 5 assigns nothing, so the amount stays 0. Only a
                        ' later roll of 3 adds 1000000, which can lift that 0 to 1000000.
                        ' rewardGranted is set True whatever the amount.
                        pick = CInt(ScoreHelpers.RandomBetween(1, 6))
                        If pick = 1 Then rewardAmount = 3000000
                        If pick = 2 Then rewardAmount = 2500000
                        If pick = 3 Then rewardAmount = 500000
                        If pick = 4 Then rewardAmount = 500000
                        If pick = 6 Then rewardAmount = 2500000
                        If pick = 7 Then rewardAmount = 2500000
                        pick = CInt(ScoreHelpers.RandomBetween(1, 4)) : rewardLabel = rewardLabels(pick)
                        pick = CInt(ScoreHelpers.RandomBetween(1, 7))
                        If pick = 1 Then
                        ElseIf pick = 2 Then
                        ElseIf pick = 3 Then
                            rewardAmount += 1000000 : rewardBoosted = True
                        ElseIf pick = 4 Then
                        ElseIf pick = 5 Then
                        ElseIf pick = 6 Then
                        ElseIf pick = 7 Then
                        End If
                        rewardGranted = True

                    ElseIf averageScore >= 30 And averageScore <= 59 Then
                        ' For 30–59, rolls 1, 2 and 6 give 100000 and rolls 3 and 4 give 500000,
                        ' while a 5 leaves 0. This tier has no boost roll, but rewardGranted is
                        ' still set True.
                        pick = CInt(ScoreHelpers.RandomBetween(1, 6))
                        If pick = 1 Then rewardAmount = 100000
                        If pick = 2 Then rewardAmount = 100000
                        If pick = 3 Then rewardAmount = 500000
                        If pick = 4 Then rewardAmount = 500000
                        If pick = 6 Then rewardAmount = 100000
                        If pick = 7 Then rewardAmount = 2500000
                        pick = CInt(ScoreHelpers.RandomBetween(1, 4)) : rewardLabel = rewardLabels(pick)
                        rewardGranted = True

                    ElseIf averageScore >= 0 And averageScore <= 29 Then
                        ' Below 30, only rolls of 2 or 4 grant 50000 with a label, and any other
                        ' roll clears the reward. A negative averageScore matches no tier, leaving
                        ' rewardGranted False, rewardAmount 0 and rewardLabel empty.
                        pick = CInt(ScoreHelpers.RandomBetween(1, 5))
                        If pick = 2 Or pick = 4 Then
                            rewardAmount = 50000 : pick = CInt(ScoreHelpers.RandomBetween(1, 4)) : rewardLabel = rewardLabels(pick) : rewardGranted = True
                        Else
                            rewardGranted = False : rewardAmount = 0 : rewardLabel = String.Empty
                        End If
                    End If

                    ' startDate lies 15 to 25 days after Now2. It anchors the event-date search
                    ' and is stored in adx(i) when the row is written.
                    pick = CInt(ScoreHelpers.RandomBetween(15, 25))

                    startDate = RecordStore.Now2.AddDays(pick)

                    ' The second roll offsets the search window. Candidates run from startDate +
                    ' pick + 1 to startDate + pick + 8; for example, pick 40 tests days 41 to 48
                    ' after startDate.
                    pick = CInt(ScoreHelpers.RandomBetween(30, 70))
                    candidateDate = startDate.AddDays(pick)

                    For n = 1 To 8
                        candidateDate = startDate.AddDays(pick + n)
                        ' The first candidate whose formatted text equals the StringDecoder string
                        ' becomes eventDate, and the following day becomes endDate. If none of the
                        ' eight days matches, both keep Date's default value. That default is then
                        ' what is written to acf(e), the event date fields and the schedule call.
                        If candidateDate.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then

                            eventDate = candidateDate : endDate = candidateDate.AddDays(1)
                            Exit For
                        End If
                    Next n

                    Dim level1, level2, level3, level4 As Integer
                    level1 = 0 : level2 = 0 : level3 = 0 : level4 = 0
                    ' One roll between 70 and 100 is shared by all four levels, so the levels
                    ' differ only by their own rating: aag, aah, aaj or aai.
                    pick = CInt(ScoreHelpers.RandomBetween(70, 100))
                    ' Each level sums one category rating, the three adjusted event ratings and
                    ' the roll, then divides by 5 with half-to-even rounding. For example, aag 60,
                    ' ratingA 50, ratingB 55, ratingC 65 and roll 80 give 310 / 5 = 62, which
                    ' draws budget1 between 150000 and 200000.
                    level1 = RecordStore.aag(e) + ratingA + ratingB + ratingC + pick
                    level1 = CInt(level1 / 5)

                    ' Band edges are 0–20, then 21–40, 41–50, 51–60, 61–70, 71–80, 81–90, and
                    ' above 90, each upper bound inclusive. A negative level matches nothing and
                    ' leaves budget1 at 0, which zeroes this category's supplier prices, sponsor
                    ' amount and budget share.
                    If level1 >= 0 And level1 <= 20 Then
                        budget1 = ScoreHelpers.RandomBetween(2000, 5000)
                    ElseIf level1 > 20 And level1 <= 40 Then
                        budget1 = ScoreHelpers.RandomBetween(10000, 40000)
                    ElseIf level1 > 40 And level1 <= 50 Then
                        budget1 = ScoreHelpers.RandomBetween(50000, 100000)
                    ElseIf level1 > 50 And level1 <= 60 Then
                        budget1 = ScoreHelpers.RandomBetween(100000, 150000)
                    ElseIf level1 > 60 And level1 <= 70 Then
                        budget1 = ScoreHelpers.RandomBetween(150000, 200000)
                    ElseIf level1 > 70 And level1 <= 80 Then
                        budget1 = ScoreHelpers.RandomBetween(350000, 500000)
                    ElseIf level1 > 80 And level1 <= 90 Then
                        budget1 = ScoreHelpers.RandomBetween(500000, 800000)
                    ElseIf level1 > 90 Then
                        budget1 = ScoreHelpers.RandomBetween(800000, 1000000)
                    End If

                    ' level2 to level4 use the same edges, but from 41 up their ranges are lower
                    ' than budget1's. For example, level 62 draws budget2 between 100000 and
                    ' 200000 instead of 150000 to 200000.
                    level2 = RecordStore.aah(e) + ratingA + ratingB + ratingC + pick
                    level2 = CInt(level2 / 5)

                    If level2 >= 0 And level2 <= 20 Then
                        budget2 = ScoreHelpers.RandomBetween(2000, 5000)
                    ElseIf level2 > 20 And level2 <= 40 Then
                        budget2 = ScoreHelpers.RandomBetween(10000, 40000)
                    ElseIf level2 > 40 And level2 <= 50 Then
                        budget2 = ScoreHelpers.RandomBetween(50000, 80000)
                    ElseIf level2 > 50 And level2 <= 60 Then
                        budget2 = ScoreHelpers.RandomBetween(80000, 100000)
                    ElseIf level2 > 60 And level2 <= 70 Then
                        budget2 = ScoreHelpers.RandomBetween(100000, 200000)
                    ElseIf level2 > 70 And level2 <= 80 Then
                        budget2 = ScoreHelpers.RandomBetween(200000, 300000)
                    ElseIf level2 > 80 And level2 <= 90 Then
                        budget2 = ScoreHelpers.RandomBetween(300000, 400000)
                    ElseIf level2 > 90 Then
                        budget2 = ScoreHelpers.RandomBetween(400000, 600000)
                    End If

                    ' level3 is built from aaj(e) and level4 from aai(e), matching the aag, aah,
                    ' aaj, aai order used in the averages above.
                    level3 = RecordStore.aaj(e) + ratingA + ratingB + ratingC + pick
                    level3 = CInt(level3 / 5)

                    If level3 >= 0 And level3 <= 20 Then
                        budget3 = ScoreHelpers.RandomBetween(2000, 5000)
                    ElseIf level3 > 20 And level3 <= 40 Then
                        budget3 = ScoreHelpers.RandomBetween(10000, 40000)
                    ElseIf level3 > 40 And level3 <= 50 Then
                        budget3 = ScoreHelpers.RandomBetween(50000, 80000)
                    ElseIf level3 > 50 And level3 <= 60 Then
                        budget3 = ScoreHelpers.RandomBetween(80000, 100000)
                    ElseIf level3 > 60 And level3 <= 70 Then
                        budget3 = ScoreHelpers.RandomBetween(100000, 200000)
                    ElseIf level3 > 70 And level3 <= 80 Then
                        budget3 = ScoreHelpers.RandomBetween(200000, 300000)
                    ElseIf level3 > 80 And level3 <= 90 Then
                        budget3 = ScoreHelpers.RandomBetween(300000, 400000)
                    ElseIf level3 > 90 Then
                        budget3 = ScoreHelpers.RandomBetween(400000, 600000)
                    End If

                    ' Same bands as budget2 and budget3; a negative level4 leaves budget4 at 0.
                    level4 = RecordStore.aai(e) + ratingA + ratingB + ratingC + pick
                    level4 = CInt(level4 / 5)

                    If level4 >= 0 And level4 <= 20 Then
                        budget4 = ScoreHelpers.RandomBetween(2000, 5000)
                    ElseIf level4 > 20 And level4 <= 40 Then
                        budget4 = ScoreHelpers.RandomBetween(10000, 40000)
                    ElseIf level4 > 40 And level4 <= 50 Then
                        budget4 = ScoreHelpers.RandomBetween(50000, 80000)
                    ElseIf level4 > 50 And level4 <= 60 Then
                        budget4 = ScoreHelpers.RandomBetween(80000, 100000)
                    ElseIf level4 > 60 And level4 <= 70 Then
                        budget4 = ScoreHelpers.RandomBetween(100000, 200000)
                    ElseIf level4 > 70 And level4 <= 80 Then
                        budget4 = ScoreHelpers.RandomBetween(200000, 300000)
                    ElseIf level4 > 80 And level4 <= 90 Then
                        budget4 = ScoreHelpers.RandomBetween(300000, 400000)
                    ElseIf level4 > 90 Then
                        budget4 = ScoreHelpers.RandomBetween(400000, 600000)
                    End If

                    ' The candidate buffers are shared by all four supplier passes. Each pass
                    ' resets the counters here and clears every slot before filling, which keeps
                    ' the filled slots contiguous from 0.
                    totalCost = 0 : scaledAmount = 0 : candidateAmount = 0 : candidateCount = 0 : pickIndex = 0

                    For k = 0 To 170
                        candidateNames(k) = String.Empty
                        candidateAmounts(k) = 0
                        candidateOwners(k) = String.Empty
                    Next k

                    For n = 0 To 170
                        ' A supplier qualifies when its category text ManufacturerCategories matches this category
                        ' and aqh is not set. Its price is scaled by that category's budget.
                        If RecordStore.ManufacturerNames(n) <> String.Empty And RecordStore.ManufacturerCategories(n) = StringDecoder.GetString(1203340776) And RecordStore.aqh(n) = False Then

                            ' The factor ManufacturerPriceFactors is multiplied before rounding, so 1.5 stays 1.5. The
                            ' product must fit in an Integer (at most 2,147,483,647), or CInt
                            ' throws and the Catch ends the step.
                            scaledAmount = CInt(CDbl(RecordStore.ManufacturerPriceFactors(n)) * budget1) : candidateAmount = scaledAmount

                            ' After the clearing above and in-order filling, the first empty slot
                            ' is always the one at index candidateCount.
                            For k = 0 To 170
                                If candidateNames(k) = String.Empty Then
                                    candidateNames(k) = RecordStore.ManufacturerNames(n) : candidateAmounts(k) = candidateAmount : candidateOwners(k) = RecordStore.ManufacturerOwners(n) : candidateCount += 1 : Exit For
                                End If
                            Next k
                        End If
                    Next n

                    ' Slots from candidateCount upward were cleared just above, so the roll stays
                    ' below candidateCount.
                    pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                    ' The chosen supplier becomes the event's first manufacturer. Its scaled price
                    ' is added to totalCost and kept in slot 0 with its owner for the payment
                    ' postings; for example, a factor of 1.2 with budget1 120000 gives 144000.
                    pickedName1 = candidateNames(pickIndex)
                    totalCost += candidateAmounts(pickIndex)
                    pickedAmounts(0) = candidateAmounts(pickIndex)
                    pickedOwners(0) = candidateOwners(pickIndex)

                    ' Second category pass: same steps as the first, but scaled by budget2 and
                    ' saved in slot 1. Only the category string and budget differ.
                    scaledAmount = 0 : candidateAmount = 0 : candidateCount = 0 : pickIndex = 0

                    For k = 0 To 170
                        candidateNames(k) = String.Empty
                        candidateAmounts(k) = 0
                        candidateOwners(k) = String.Empty
                    Next k

                    For n = 0 To 170
                        If RecordStore.ManufacturerNames(n) <> String.Empty And RecordStore.ManufacturerCategories(n) = StringDecoder.GetString(1203340676) And RecordStore.aqh(n) = False Then

                            scaledAmount = CInt(CDbl(RecordStore.ManufacturerPriceFactors(n)) * budget2) : candidateAmount = scaledAmount

                            For k = 0 To 170
                                If candidateNames(k) = String.Empty Then
                                    candidateNames(k) = RecordStore.ManufacturerNames(n) : candidateAmounts(k) = candidateAmount : candidateOwners(k) = RecordStore.ManufacturerOwners(n) : candidateCount += 1 : Exit For
                                End If
                            Next k
                        End If
                    Next n

                    ' After this pick, totalCost holds the sum of the first two chosen supplier
                    ' prices.
                    pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                    pickedName2 = candidateNames(pickIndex) : totalCost += candidateAmounts(pickIndex) : pickedAmounts(1) = candidateAmounts(pickIndex) : pickedOwners(1) = candidateOwners(pickIndex)

                    ' Third category pass, scaled by budget3 and saved in slot 2.
                    scaledAmount = 0 : candidateAmount = 0 : candidateCount = 0 : pickIndex = 0

                    For k = 0 To 170
                        candidateNames(k) = String.Empty
                        candidateAmounts(k) = 0
                        candidateOwners(k) = String.Empty
                    Next k

                    For n = 0 To 170

                        If RecordStore.ManufacturerNames(n) <> String.Empty And RecordStore.ManufacturerCategories(n) = StringDecoder.GetString(1203340685) And RecordStore.aqh(n) = False Then

                            scaledAmount = CInt(CDbl(RecordStore.ManufacturerPriceFactors(n)) * budget3)

                            candidateAmount = scaledAmount

                            For k = 0 To 170
                                If candidateNames(k) = String.Empty Then
                                    candidateNames(k) = RecordStore.ManufacturerNames(n) : candidateAmounts(k) = candidateAmount : candidateOwners(k) = RecordStore.ManufacturerOwners(n) : candidateCount += 1 : Exit For
                                End If
                            Next k
                        End If
                    Next n

                    pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                    pickedName3 = candidateNames(pickIndex) : totalCost += candidateAmounts(pickIndex) : pickedAmounts(2) = candidateAmounts(pickIndex) : pickedOwners(2) = candidateOwners(pickIndex)

                    ' Fourth category pass, scaled by budget4 and saved in slot 3. Afterwards
                    ' totalCost is the sum of all four chosen prices and is posted to zj(e) as one
                    ' amount.
                    scaledAmount = 0 : candidateAmount = 0 : candidateCount = 0 : pickIndex = 0

                    For k = 0 To 170
                        candidateNames(k) = String.Empty
                        candidateAmounts(k) = 0
                        candidateOwners(k) = String.Empty
                    Next k

                    For n = 0 To 170
                        If RecordStore.ManufacturerNames(n) <> String.Empty And RecordStore.ManufacturerCategories(n) = StringDecoder.GetString(1203340690) And RecordStore.aqh(n) = False Then
                            scaledAmount = CInt(CDbl(RecordStore.ManufacturerPriceFactors(n)) * budget4) : candidateAmount = scaledAmount
                            For k = 0 To 170
                                If candidateNames(k) = String.Empty Then
                                    candidateNames(k) = RecordStore.ManufacturerNames(n) : candidateAmounts(k) = candidateAmount : candidateOwners(k) = RecordStore.ManufacturerOwners(n) : candidateCount += 1 : Exit For
                                End If
                            Next k
                        End If
                    Next n

                    pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                    pickedName4 = candidateNames(pickIndex) : totalCost += candidateAmounts(pickIndex) : pickedAmounts(3) = candidateAmounts(pickIndex) : pickedOwners(3) = candidateOwners(pickIndex)

                    spare5 = 0 : spare3 = 0

                    ' Each aqr row not flagged by aqy(n) goes into every pool c whose aqx(n, c) is
                    ' True. One sponsor can therefore sit in several pools, and a row with no
                    ' flags sits in none. sponsorCounts(c) rises with each addition.
                    For n = 0 To 100
                        If RecordStore.aqr(n) <> String.Empty And Not RecordStore.aqy(n) Then

                            If RecordStore.aqx(n, 0) Then
                                For k = 0 To 100
                                    If sponsorPool1(k) = String.Empty Then
                                        sponsorPool1(k) = RecordStore.aqr(n) : sponsorCounts(0) += 1 : Exit For
                                    End If
                                Next k
                            End If

                            If RecordStore.aqx(n, 1) Then
                                For k = 0 To 100
                                    If sponsorPool2(k) = String.Empty Then
                                        sponsorPool2(k) = RecordStore.aqr(n) : sponsorCounts(1) += 1 : Exit For
                                    End If
                                Next k
                            End If

                            If RecordStore.aqx(n, 2) Then
                                For k = 0 To 100
                                    If sponsorPool3(k) = String.Empty Then
                                        sponsorPool3(k) = RecordStore.aqr(n) : sponsorCounts(2) += 1 : Exit For
                                    End If
                                Next k
                            End If

                            If RecordStore.aqx(n, 3) Then
                                For k = 0 To 100
                                    If sponsorPool4(k) = String.Empty Then
                                        sponsorPool4(k) = RecordStore.aqr(n) : sponsorCounts(3) += 1 : Exit For
                                    End If
                                Next k
                            End If

                        End If
                    Next n

                    ' Each count is lowered by 1 and then raised by 1 inside the roll, so the
                    ' bounds are 1 and the pool size, and subtracting 1 gives a zero-based slot.
                    ' For example, a pool of 3 names rolls between 1 and 3, giving slot 0, 1 or 2.
                    sponsorCounts(0) -= 1 : sponsorCounts(1) -= 1 : sponsorCounts(2) -= 1 : sponsorCounts(3) -= 1 : sponsorIndex = CInt(ScoreHelpers.RandomBetween(1, sponsorCounts(0) + 1)) : sponsorIndex -= 1

                    For k = 0 To 100
                        ' The picked pool name is matched back to its aqr row to read aqv and aqs,
                        ' and the first row with that name wins. An empty slot matches nothing,
                        ' leaving this sponsor's name, amount and owner unset.
                        If sponsorPool1(sponsorIndex) <> String.Empty And sponsorPool1(sponsorIndex) = RecordStore.aqr(k) Then

                            sponsorNames(0) = RecordStore.aqr(k)

                            ' CLng rounds the product half to even; for example, aqv 0.1 with
                            ' budget1 200000 gives 20000.
                            sponsorAmounts(0) = CLng(RecordStore.aqv(k) * budget1)

                            sponsorOwners(0) = RecordStore.aqs(k)

                            ' sponsorIsPrimary records whether the row's aqs owner equals
                            ' AccountCodes(0). Both branches leave the loop after the first match.
                            If RecordStore.aqs(k) = BatchProcessor.AccountCodes(0) Then
                                sponsorIsPrimary(0) = True : Exit For
                            Else
                                sponsorIsPrimary(0) = False : Exit For
                            End If
                        End If
                    Next k

                    ' Pools 2 to 4 repeat the same pick and lookup, scaling by budget2, budget3
                    ' and budget4 respectively.
                    sponsorIndex = CInt(ScoreHelpers.RandomBetween(1, sponsorCounts(1) + 1)) : sponsorIndex -= 1

                    For k = 0 To 100
                        If sponsorPool2(sponsorIndex) <> String.Empty And sponsorPool2(sponsorIndex) = RecordStore.aqr(k) Then
                            sponsorNames(1) = RecordStore.aqr(k) : sponsorAmounts(1) = CLng(RecordStore.aqv(k) * budget2) : sponsorOwners(1) = RecordStore.aqs(k)
                            If RecordStore.aqs(k) = BatchProcessor.AccountCodes(0) Then sponsorIsPrimary(1) = True Else sponsorIsPrimary(1) = False
                            Exit For
                        End If
                    Next k

                    sponsorIndex = CInt(ScoreHelpers.RandomBetween(1, sponsorCounts(2) + 1)) : sponsorIndex -= 1

                    For k = 0 To 100
                        If sponsorPool3(sponsorIndex) <> String.Empty And sponsorPool3(sponsorIndex) = RecordStore.aqr(k) Then
                            sponsorNames(2) = RecordStore.aqr(k) : sponsorAmounts(2) = CLng(RecordStore.aqv(k) * budget3) : sponsorOwners(2) = RecordStore.aqs(k)
                            If RecordStore.aqs(k) = BatchProcessor.AccountCodes(0) Then sponsorIsPrimary(2) = True Else sponsorIsPrimary(2) = False
                            Exit For
                        End If
                    Next k

                    sponsorIndex = CInt(ScoreHelpers.RandomBetween(1, sponsorCounts(3) + 1)) : sponsorIndex -= 1

                    For k = 0 To 100
                        If sponsorPool4(sponsorIndex) <> String.Empty And sponsorPool4(sponsorIndex) = RecordStore.aqr(k) Then
                            sponsorNames(3) = RecordStore.aqr(k) : sponsorAmounts(3) = CLng(RecordStore.aqv(k) * budget4) : sponsorOwners(3) = RecordStore.aqs(k)
                            If RecordStore.aqs(k) = BatchProcessor.AccountCodes(0) Then sponsorIsPrimary(3) = True Else sponsorIsPrimary(3) = False
                            Exit For
                        End If
                    Next k


                    ' Slot 0 is never used, and the first empty EventTitles slot from 1 to 2000 receives
                    ' the event. Exit For keeps i on that slot for the ScheduleEntries call at the
                    ' end.
                    For i = 1 To 2000

                        ' The first empty title row receives the whole event in one pass, and
                        ' every field write below uses this i.
                        If RecordStore.EventTitles(i) = String.Empty Then

                            ' ace(e) goes up once per recorded event. acf(e) takes the event date
                            ' that the gate at the top of this method reads on later calls.
                            RecordStore.ace(e) += 1
                            RecordStore.EventTitles(i) = entryName
                            RecordStore.EventOwners(i) = RecordStore.zj(e)
                            RecordStore.adi(i) = String.Empty
                            RecordStore.acf(e) = eventDate
                            ' The constant 2 stored in EventPerformerKinds is the same value
                            ' passed to BuildTitleString, CalculatePayout, GetRate, fe and
                            ' ScheduleEntries for this participant.
                            RecordStore.EventPerformerIndexes(i) = e
                            RecordStore.EventPerformerKinds(i) = 2
                            RecordStore.adk(i) = eventDate
                            RecordStore.EventArtists(i) = RecordStore.zf(e)
                            RecordStore.afb(i, 0) = CInt(RecordStore.aaq(e))
                            RecordStore.afc(i, 0) = RecordStore.zf(e)
                            ' ado(i, 0) is cleared here and then overwritten with tag1 when the
                            ' six tags are copied further down.
                            RecordStore.ado(i, 0) = String.Empty
                            RecordStore.adr(i) = optionName
                            RecordStore.EventGenres(i) = RecordStore.zg(e)

                            ' adx(i) keeps startDate, the search anchor. The event and end dates
                            ' go into acf, adk and the date fields set after the payouts.
                            RecordStore.ads(i) = True : RecordStore.adt(i) = False : RecordStore.adw(i) = 1 : RecordStore.adx(i) = startDate

                            RecordStore.EventVenueNames(i) = venueName
                            ' Manufacturer slots 0 to 3 follow the category order of the four
                            ' supplier passes.
                            RecordStore.EventManufacturers(i, 0) = pickedName1 : RecordStore.EventManufacturers(i, 1) = pickedName2 : RecordStore.EventManufacturers(i, 2) = pickedName3 : RecordStore.EventManufacturers(i, 3) = pickedName4

                            ' The stored ratings include the zt(e) and option adjustments. They
                            ' can exceed 100 when no option was picked and can fall below 0 after
                            ' the zt(e) decreases.
                            RecordStore.EventQualityA(i) = ratingA : RecordStore.EventQualityC(i) = ratingC : RecordStore.EventQualityB(i) = ratingB
                            RecordStore.ado(i, 0) = tag1 : RecordStore.ado(i, 1) = tag2 : RecordStore.ado(i, 2) = tag3 : RecordStore.ado(i, 3) = tag4 : RecordStore.ado(i, 4) = tag5 : RecordStore.ado(i, 5) = tag6

                            ' All eight calls differ only in the label string from StringDecoder.
                            ' The four costs are rounded into Integer with CInt, while the four
                            ' fees are assigned without an explicit conversion.
                            RecordStore.EventCostA(i) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.zj(e), StringDecoder.GetString(1203354769), 2, e))
                            RecordStore.EventCostB(i) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.zj(e), StringDecoder.GetString(1203354806), 2, e))
                            RecordStore.EventCostC(i) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.zj(e), StringDecoder.GetString(1203354688), 2, e))
                            RecordStore.EventCostD(i) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.zj(e), StringDecoder.GetString(1203354718), 2, e))
                            RecordStore.EventFeeA(i) = BatchProcessor.CalculatePayout(1, 1, RecordStore.zj(e), StringDecoder.GetString(1203354730), 2, e)
                            RecordStore.EventFeeB(i) = BatchProcessor.CalculatePayout(1, 1, RecordStore.zj(e), StringDecoder.GetString(1203354629), 2, e)
                            RecordStore.EventFeeC(i) = BatchProcessor.CalculatePayout(1, 1, RecordStore.zj(e), StringDecoder.GetString(1203354645), 2, e)
                            RecordStore.EventFeeD(i) = BatchProcessor.CalculatePayout(1, 1, RecordStore.zj(e), StringDecoder.GetString(1203354668), 2, e)

                            ' weightedShares apply fixed weights of 0.2, 0.25, 0.21 and 0.15 to
                            ' the four costs; for example, EventCostA 100000 gives 20000.
                            weightedShares(0) = CLng(RecordStore.EventCostA(i) * 0.2)
                            weightedShares(1) = CLng(RecordStore.EventCostB(i) * 0.25)
                            weightedShares(2) = CLng(RecordStore.EventCostC(i) * 0.21)
                            weightedShares(3) = CLng(RecordStore.EventCostD(i) * 0.15)

                            Dim budgetShares(3) As Long

                            ' The same four weights apply to the budgets. For example, budget1
                            ' 150000 gives 30000 and budget2 100000 gives 25000.
                            budgetShares(0) = CLng(budget1 * 0.2)
                            budgetShares(1) = CLng(budget2 * 0.25)
                            budgetShares(2) = CLng(budget3 * 0.21)
                            budgetShares(3) = CLng(budget4 * 0.15)

                            ' EventBudgets is the eight weighted parts plus the four unweighted payouts EventFeeA
                            ' to EventFeeD.
                            RecordStore.EventBudgets(i) = weightedShares(0) + weightedShares(1) + weightedShares(2) + weightedShares(3) + budgetShares(0) + budgetShares(1) + budgetShares(2) + budgetShares(3) + RecordStore.EventFeeA(i) + RecordStore.EventFeeB(i) + RecordStore.EventFeeC(i) + RecordStore.EventFeeD(i)

                            ' Expense rows follow the names in apw(0) to apw(10), and n is passed
                            ' as the second CalculatePayout argument. The result is stored as text
                            ' via CStr under the culture set at the top. An empty apw row leaves
                            ' that expense slot as it was.
                            For n = 0 To 10
                                If RecordStore.apw(n) <> String.Empty Then
                                    RecordStore.EventExpenseNames(i, n) = RecordStore.apw(n)
                                    RecordStore.EventExpenseValues(i, n) = CStr(BatchProcessor.CalculatePayout(1, n, RecordStore.zj(e), StringDecoder.GetString(1203354685), 2, e))
                                End If
                            Next n
                            ' EventRates takes GetRate(2, e). The bonus and reward values stored
                            ' here are the same amounts posted to zj(e) below. EventTargetA to
                            ' EventTargetD keep the four budgets.
                            RecordStore.EventRates(i) = BatchProcessor.GetRate(2, e) : RecordStore.aep(i) = 0 : RecordStore.aeq(i) = bonusAmount : RecordStore.aer(i) = bonusAwarded : RecordStore.aes(i) = rewardGranted
                            RecordStore.aet(i) = rewardBoosted : RecordStore.aeu(i) = rewardAmount : RecordStore.aev(i) = rewardLabel : RecordStore.EventTargetA(i) = budget1 : RecordStore.EventTargetB(i) = budget2 : RecordStore.EventTargetC(i) = budget3
                            ' EventReleaseDates takes endDate, one day after eventDate, and is the
                            ' date later handed to ScheduleEntries. afe, aff and afg all take
                            ' eventDate.
                            RecordStore.EventTargetD(i) = budget4 : RecordStore.EventReleaseDates(i) = endDate : RecordStore.afe(i) = eventDate : RecordStore.aff(i) = eventDate : RecordStore.afg(i) = eventDate : RecordStore.aew(i) = False
                            ' EventSponsorTotals sums the four sponsor amounts, where a pool with
                            ' no matching row contributes 0. The same sum is posted to zj(e)
                            ' further down.
                            RecordStore.EventExtraCosts(i) = extraCost1 + extraCost2 + extraCost3 + extraCost4 : RecordStore.EventSponsorTotals(i) = sponsorAmounts(0) + sponsorAmounts(1) + sponsorAmounts(2) + sponsorAmounts(3)

                            RecordStore.EventSponsorNames(i, 0) = sponsorNames(0) : RecordStore.EventSponsorNames(i, 1) = sponsorNames(1) : RecordStore.EventSponsorNames(i, 2) = sponsorNames(2) : RecordStore.EventSponsorNames(i, 3) = sponsorNames(3)

                            RecordStore.ahf(i) = StringDecoder.GetString(1203353356)

                            ' entryName goes into the first empty aco(e, n) of 501 slots. When all
                            ' are full it is not added, and nothing else changes.
                            For n = 0 To 500
                                If RecordStore.aco(e, n) = String.Empty Then
                                    RecordStore.aco(e, n) = entryName : Exit For
                                End If
                            Next n

                            ' If no row from 1 to 2000 is empty, nothing is recorded and i ends at
                            ' 2001. The deductions and postings below still run in that case.
                            RecordStore.ahj(i) = False : RecordStore.ahk(i) = String.Empty : RecordStore.ahl(i) = 0 : Exit For
                        End If

                    Next i

                    ' aav(e) pays for the venue and the option; a held venue and an unaffordable
                    ' option both cost 0. The option was checked against aav(e) alone, before the
                    ' venue cost is taken out here.
                    RecordStore.aav(e) -= venueCost
                    RecordStore.aav(e) -= optionCost

                    ' Each row k from 0 to ta with ud(k) set and um(k) equal to zf(e) loses
                    ' venueCost × wa(k) / 100 and then optionCost × wa(k) / 100, each rounded by
                    ' its own CLng. For example, venueCost 80000 and wa(k) 25 lower xu(k) by
                    ' 20000.
                    For k = 0 To RecordStore.ta
                        If RecordStore.ud(k) <> String.Empty And RecordStore.um(k) = RecordStore.zf(e) Then
                            RecordStore.xu(k) = CLng(RecordStore.xu(k) - venueCost * RecordStore.wa(k) / 100)
                            RecordStore.xu(k) = CLng(RecordStore.xu(k) - optionCost * RecordStore.wa(k) / 100)
                        End If
                    Next k

                    ' These three postings to zj(e) run unconditionally, so a zero reward or bonus
                    ' is still posted as 0. totalCost uses the same label ID as each per-supplier
                    ' posting to up(e) below.
                    BatchProcessor.PostTransaction(RecordStore.zj(e), StringDecoder.GetString(1203355090), rewardAmount, String.Empty, StringDecoder.GetString(1203339005) + RecordStore.zf(e))
                    BatchProcessor.PostTransaction(RecordStore.zj(e), StringDecoder.GetString(1203355030), bonusAmount, String.Empty, StringDecoder.GetString(1203338905) + RecordStore.zf(e))
                    BatchProcessor.PostTransaction(RecordStore.zj(e), StringDecoder.GetString(1203347585), totalCost, String.Empty, StringDecoder.GetString(1203338938) + RecordStore.zf(e))

                    ' venueOwner is assigned only in the priced-venue branch, from the picked
                    ' row's BookedStudioOwners entry. An empty owner there also skips this
                    ' payment.
                    If venueOwner <> String.Empty Then
                        BatchProcessor.PostTransaction(venueOwner, StringDecoder.GetString(1203355002), venueCost, String.Empty, StringDecoder.GetString(1203338848) + RecordStore.zf(e))
                    End If

                    ' A sponsor amount is posted only when its owner matches some AccountCodes(k)
                    ' from 0 to MaxIndex, using that row's AccountTypes(k). An owner not found
                    ' there gets no posting.
                    If sponsorOwners(0) <> String.Empty Then
                        For k = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(k) = sponsorOwners(0) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(k), StringDecoder.GetString(1203355591), sponsorAmounts(0), BatchProcessor.AccountTypes(k), StringDecoder.GetString(1203338759)) : Exit For
                            End If
                        Next k
                    End If

                    ' The second to fourth sponsors repeat the same lookup, each with the same
                    ' label and text IDs.
                    If sponsorOwners(1) <> String.Empty Then
                        For k = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(k) = sponsorOwners(1) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(k), StringDecoder.GetString(1203355591), sponsorAmounts(1), BatchProcessor.AccountTypes(k), StringDecoder.GetString(1203338759)) : Exit For
                            End If
                        Next k
                    End If

                    If sponsorOwners(2) <> String.Empty Then
                        For k = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(k) = sponsorOwners(2) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(k), StringDecoder.GetString(1203355591), sponsorAmounts(2), BatchProcessor.AccountTypes(k), StringDecoder.GetString(1203338759)) : Exit For
                            End If
                        Next k
                    End If

                    If sponsorOwners(3) <> String.Empty Then
                        For k = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(k) = sponsorOwners(3) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(k), StringDecoder.GetString(1203355591), sponsorAmounts(3), BatchProcessor.AccountTypes(k), StringDecoder.GetString(1203338759)) : Exit For
                            End If
                        Next k
                    End If

                    ' The combined sponsor amount goes to zj(e) even when some per-sponsor
                    ' postings were skipped because no matching account was found.
                    BatchProcessor.PostTransaction(RecordStore.zj(e), StringDecoder.GetString(1203355525), sponsorAmounts(0) + sponsorAmounts(1) + sponsorAmounts(2) + sponsorAmounts(3), String.Empty, StringDecoder.GetString(1203338797) + RecordStore.zf(e) + StringDecoder.GetString(1203339203))

                    ' The notice is built only when at least one of aag, aah, aaj or aai exceeds
                    ' 90. message starts empty, so it holds only this event's text.
                    If RecordStore.aag(e) > 90 Or RecordStore.aah(e) > 90 Or RecordStore.aaj(e) > 90 Or RecordStore.aai(e) > 90 Then
                        message = message & RecordStore.zf(e) & StringDecoder.GetString(1203338153)
                        message &= StringDecoder.GetString(1203337993)
                        ' The separator string precedes tags 2 to 6 only, so when tag1 is empty
                        ' the tag list begins with that separator.
                        If tag1 <> String.Empty Then message &= tag1
                        If tag2 <> String.Empty Then message &= StringDecoder.GetString(1203338031) & tag2
                        If tag3 <> String.Empty Then message &= StringDecoder.GetString(1203338031) & tag3
                        If tag4 <> String.Empty Then message &= StringDecoder.GetString(1203338031) & tag4
                        If tag5 <> String.Empty Then message &= StringDecoder.GetString(1203338031) & tag5
                        If tag6 <> String.Empty Then message &= StringDecoder.GetString(1203338031) & tag6
                        ' The text runs ratingC, ratingA, ratingB, then eventDate, endDate,
                        ' eventDate and eventDate again, each as an ordinal day and two more
                        ' formatted parts, then budget1 to budget4 through FormatPlainNumber. The
                        ' day part passes through CInt, so its format must produce digits under
                        ' the current culture.
                        message = message & StringDecoder.GetString(1203338032) & ratingC & StringDecoder.GetString(1203338377) & ratingA & StringDecoder.GetString(1203338413) & ratingB & StringDecoder.GetString(1203338307) & ScoreHelpers.OrdinalSuffix(CInt(eventDate.ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & eventDate.ToString(StringDecoder.GetString(1203338292)) & StringDecoder.GetString(1203339491) & eventDate.ToString(StringDecoder.GetString(1203341465)) & StringDecoder.GetString(1203338303) & ScoreHelpers.OrdinalSuffix(CInt(endDate.ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & endDate.ToString(StringDecoder.GetString(1203338292)) & StringDecoder.GetString(1203339491) & endDate.ToString(StringDecoder.GetString(1203341465)) & StringDecoder.GetString(1203338699) & ScoreHelpers.OrdinalSuffix(CInt(eventDate.ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & eventDate.ToString(StringDecoder.GetString(1203338292)) & StringDecoder.GetString(1203339491) & eventDate.ToString(StringDecoder.GetString(1203341465)) & StringDecoder.GetString(1203338733) & ScoreHelpers.OrdinalSuffix(CInt(eventDate.ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & eventDate.ToString(StringDecoder.GetString(1203338292)) & StringDecoder.GetString(1203339491) & eventDate.ToString(StringDecoder.GetString(1203341465)) & StringDecoder.GetString(1203338628) & ScoreHelpers.FormatPlainNumber(budget1) & StringDecoder.GetString(1203338303) & ScoreHelpers.FormatPlainNumber(budget2) & StringDecoder.GetString(1203338699) & ScoreHelpers.FormatPlainNumber(budget3) & StringDecoder.GetString(1203338733) & ScoreHelpers.FormatPlainNumber(budget4)
                        ' The finished message is passed to SessionTables.fe along with zf(e) plus
                        ' a StringDecoder suffix, and zj(e).
                        SessionTables.fe(2, e, RecordStore.zf(e) + StringDecoder.GetString(1203338545), message, StringDecoder.GetString(1203346595), RecordStore.zj(e), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                    End If

                    ' Account rows are searched from 1, so AccountCodes(0) is never matched here.
                    ' Only the first row equal to zj(e) is examined, and the loop stops there
                    ' whether or not a name was found.
                    For n = 1 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(n) = RecordStore.zj(e) Then
                            If BatchProcessor.PrimaryNames(n) <> String.Empty Or BatchProcessor.CurrentNames(n) <> String.Empty Then

                                For k = 0 To 250
                                    ' The first GeneratedNames(k) equal to either PrimaryNames(n)
                                    ' or CurrentNames(n) gets one AddItemScore call, and the scan
                                    ' stops there.
                                    If BatchProcessor.PrimaryNames(n) = BatchProcessor.GeneratedNames(k) Or BatchProcessor.CurrentNames(n) = BatchProcessor.GeneratedNames(k) Then
                                        ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(k), StringDecoder.GetString(1203333832)) : Exit For
                                    End If
                                Next k

                            End If
                            Exit For
                        End If
                    Next n

                    ' Each supplier price is posted twice: to the owner's matching account when
                    ' one exists, and to up(e) in every case. Both branches make the same up(e)
                    ' call, so only the owner posting depends on pickedOwners.
                    If pickedOwners(0) <> String.Empty Then
                        For k = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(k) = pickedOwners(0) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(k), StringDecoder.GetString(1203354941), pickedAmounts(0), String.Empty, StringDecoder.GetString(1203337469)) : Exit For
                            End If
                        Next k
                        BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), pickedAmounts(0), String.Empty, StringDecoder.GetString(1203337398))
                    Else
                        BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), pickedAmounts(0), String.Empty, StringDecoder.GetString(1203337398))
                    End If

                    ' Second supplier: the same pair of postings, using slot 1 and its own text
                    ' IDs.
                    If pickedOwners(1) <> String.Empty Then
                        For k = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(k) = pickedOwners(1) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(k), StringDecoder.GetString(1203354941), pickedAmounts(1), String.Empty, StringDecoder.GetString(1203337321)) : Exit For
                            End If
                        Next k
                        BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), pickedAmounts(1), String.Empty, StringDecoder.GetString(1203337247))
                    Else
                        BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), pickedAmounts(1), String.Empty, StringDecoder.GetString(1203337247))
                    End If

                    ' Third supplier: the same pair of postings, using slot 2.
                    If pickedOwners(2) <> String.Empty Then
                        For k = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(k) = pickedOwners(2) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(k), StringDecoder.GetString(1203354941), pickedAmounts(2), String.Empty, StringDecoder.GetString(1203337679)) : Exit For
                            End If
                        Next k
                        BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), pickedAmounts(2), String.Empty, StringDecoder.GetString(1203337721))
                    Else
                        BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), pickedAmounts(2), String.Empty, StringDecoder.GetString(1203337721))
                    End If

                    ' Fourth supplier: the same pair of postings, using slot 3.
                    If pickedOwners(3) <> String.Empty Then
                        For k = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(k) = pickedOwners(3) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(k), StringDecoder.GetString(1203354941), pickedAmounts(3), String.Empty, StringDecoder.GetString(1203337653)) : Exit For
                            End If
                        Next k
                        BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), pickedAmounts(3), String.Empty, StringDecoder.GetString(1203337573))
                    Else
                        BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), pickedAmounts(3), String.Empty, StringDecoder.GetString(1203337573))
                    End If

                    ' EventReleaseDates(i) holds the event's end date written above.
                    ScheduleEntries(e, 2, 2, 4, RecordStore.EventReleaseDates(i))


                End If

            Catch ex As Exception : ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203339225) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString) : End Try

        Finally


            ' The Finally runs on every exit, including the early Exit Sub calls and after the
            ' Catch. It assigns Nothing, the type default, to the listed locals only. RecordStore,
            ' BatchProcessor and the thread culture keep whatever this method left in them.
            i = Nothing : n = Nothing : k = Nothing : counter = Nothing
            proceed = Nothing : pendingFlag = Nothing : spareNames = Nothing : entryName = Nothing : spare4 = Nothing
            pick = Nothing : venueName = Nothing : venueCost = Nothing : optionName = Nothing : optionCost = Nothing : bonusAmount = Nothing : rewardGranted = Nothing : rewardAmount = Nothing : rewardLabel = Nothing
            startDate = Nothing : eventDate = Nothing : endDate = Nothing : totalCost = Nothing : budget1 = Nothing : pickedName1 = Nothing : pickedFlag1 = Nothing
            note1 = Nothing : extraCost1 = Nothing : budget2 = Nothing : pickedName2 = Nothing : pickedFlag2 = Nothing
            note2 = Nothing : extraCost2 = Nothing : budget3 = Nothing : pickedName3 = Nothing : pickedFlag3 = Nothing
            note3 = Nothing : extraCost3 = Nothing : budget4 = Nothing : pickedName4 = Nothing : pickedFlag4 = Nothing
            note4 = Nothing : extraCost4 = Nothing : bonusAwarded = Nothing : rewardBoosted = Nothing : averageScore = Nothing
            entryMatched = Nothing : activeFlag = Nothing : found = Nothing : daysSince = Nothing : spare1 = Nothing : spare2 = Nothing : pickIndex = Nothing
            spareValues = Nothing : scaledAmount = Nothing : message = Nothing : entryData = Nothing
            ratingA = Nothing : ratingB = Nothing : ratingC = Nothing : tag1 = Nothing : tag2 = Nothing : tag3 = Nothing : tag4 = Nothing : tag5 = Nothing : tag6 = Nothing
            weightedShares = Nothing : sponsorNames = Nothing : sponsorIsPrimary = Nothing : sponsorOwners = Nothing : sponsorAmounts = Nothing
            spare5 = Nothing : spare3 = Nothing : sponsorIndex = Nothing
            sponsorPool1 = Nothing : sponsorPool2 = Nothing : sponsorPool3 = Nothing : sponsorPool4 = Nothing : sponsorCounts = Nothing : parts = Nothing
            candidateNames = Nothing : candidateAmounts = Nothing : candidateOwners = Nothing : pickedOwners = Nothing : pickedAmounts = Nothing : candidateAmount = Nothing : candidateCount = Nothing
        End Try

    End Sub

End Module
