' Runs one company's turn. When company e still has project quota, it credits revenue, chooses
' partners, an item, a location, media and parts, scores a new project, writes it into the first
' free project slot, and posts the resulting transactions. All lasting state lives in shared
' arrays on RecordStore and BatchProcessor, indexed by company, staff, contact, item, place,
' media, component, account and project slot; the local fixed-size arrays are only working space.
' Order matters: scores are boosted before the four budgets are derived from them, the budgets
' then price media and parts, and the project slot is filled before the funds, transactions and
' schedule entry that rely on its values. An exception is logged and returned as False, and every
' write made before it stays in place.
Imports System.Threading
Imports System.Globalization

Partial Module TurnProcessor
    ''' <summary>
    ''' e indexes the Company arrays of RecordStore. The result is True whenever the body finishes,
    ''' including when the company has no quota left and nothing is changed. It is False only when
    ''' an exception was caught and logged.
    ''' </summary>
    Function ProcessCompanyTurn(ByVal e As Integer) As Boolean
        Dim tradeDate, tradeNextDate As Date
        ' Both the formatting culture and the UI culture of the calling thread are set to one
        ' named culture, and the second argument allows user overrides. This setting governs how
        ' CStr turns dates and numbers into text in the project log and how candidate trade dates
        ' are formatted and compared. It stays on the thread after this function returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim n As Integer = 0
        Dim s As Integer = 0
        Dim isDone As Boolean = False
        Dim accountIndex As Integer
        Dim keyCount As Integer = 0
        Dim randomValue As Integer = 0
        Dim unusedCounter As Integer = 0
        Dim recordKey As String = String.Empty
        ' recordKeys and the three score arrays hold 14 entries, indices 0 to 13. The loops that
        ' fill them run from 0 to keyCount, so keyCount has to stay at or below 13 for those loops
        ' to stay inside the arrays.
        Dim recordKeys(13) As String
        Dim altScores(13) As Integer
        Dim primaryScores(13) As Integer
        Dim extScores(13) As Integer
        Dim altScore As Integer = 0
        Dim extScore As Integer = 0
        Dim primaryScore As Integer = 0
        Dim itemName As String = String.Empty
        Dim itemCost As Long = 0
        Dim locationName As String = String.Empty
        Dim locationPrice As Long = 0
        Dim bonusAmount As Long = 0
        Dim skillTotal As Integer = 0
        Dim unusedAmount0 As Long = 0
        Dim unusedAmount1 As Long = 0
        Dim totalMediaCost As Long = 0
        Dim budget0 As Long = 0
        Dim mediaName0 As String = String.Empty
        Dim unusedFlag0 As Boolean = False
        Dim unusedName0 As String = String.Empty
        Dim extraCost0 As Long = 0
        Dim budget1 As Long = 0
        Dim mediaName1 As String = String.Empty
        Dim unusedFlag1 As Boolean = False
        Dim unusedName1 As String = String.Empty
        Dim extraCost1 As Long = 0
        Dim budget2 As Long = 0
        Dim mediaName2 As String = String.Empty
        Dim unusedFlag2 As Boolean = False
        Dim unusedName2 As String = String.Empty
        Dim extraCost2 As Long = 0
        Dim budget3 As Long = 0
        Dim mediaName3 As String = String.Empty
        Dim unusedFlag3 As Boolean = False
        Dim unusedName3 As String = String.Empty
        Dim extraCost3 As Long = 0
        Dim unusedIndex0 As Integer = 0
        Dim unusedIndex1 As Integer = 0
        Dim mediaPick As Integer = 0
        Dim unusedValues(150) As Integer
        Dim mediaCostValue As Integer = 0
        Dim roll As Integer = 0
        ' skillValues and skillNames are parallel, and the sort below reorders both together, so
        ' each label keeps pointing at its own skill value.
        Dim skillValues(3) As Integer
        Dim skillNames(3) As String
        Dim lowestSkill As Integer = 0
        Dim fallbackNames(100) As String
        Dim fallbackValues(100) As Integer
        accountIndex = 0
        Dim statShares(3) As Long
        Dim partNames(3) As String
        Dim partIsOwn(3) As Boolean
        Dim partOwners(3) As String
        Dim partCosts(3) As Long
        Dim unusedCount2 As Integer = 0
        Dim unusedCount0 As Integer = 0
        Dim partPick As Integer = 0
        ' Each of the four part pools matches the component scan range of 0 to 100, so one pool
        ' can take every component without running out of slots. partPoolCounts holds how many
        ' names each pool received.
        Dim partPool0(100) As String
        Dim partPool1(100) As String
        Dim partPool2(100) As String
        Dim partPool3(100) As String
        Dim partPoolCounts(3) As Integer
        ' poolNames, poolCosts and poolOwners are parallel working arrays that are reused for each
        ' of the four media categories. Their 171 slots match the media scan range of 0 to 170.
        Dim poolNames(170) As String
        Dim poolCosts(170) As Long
        Dim poolOwners(170) As String
        Dim mediaOwners(3) As String
        Dim mediaCosts(3) As Long
        Dim mediaCost As Long = 0
        Dim mediaCount As Integer = 0
        Dim unusedCount1 As Integer = 0
        Dim rating3, rating2, rating0, rating1 As Integer
        ' partners holds up to six names. Slot 0 gets the manager when the experience roll
        ' succeeds, and the remaining slots are filled from the contact name pool.
        Dim partners(5) As String
        Dim partnerCount As Integer = 0
        Dim partnerStart As Integer = 0
        ' namePool has 501 slots, one for each contact index scanned. It is packed from index 0,
        ' so namePoolCount is also the number of usable leading entries.
        Dim namePool(500) As String
        Dim namePoolCount As Integer = 0
        Dim managerIndex As Integer = 0
        Dim hasManager As Boolean = False
        Dim managerExperience As Integer = 0
        Dim skillComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim candidateName As String = String.Empty
        Dim affordableCount As Integer = 0
        Dim affordableItems(500) As String
        Dim affordablePrices(500) As Long
        Dim itemBoostA As Integer = 0
        Dim itemBoostB As Integer = 0
        Dim itemBoostC As Integer = 0
        ' The three location arrays are parallel with 21 slots. The place scans stop adding names
        ' once all 21 are filled, because the inner search then finds no empty slot.
        Dim locationNames(20) As String
        Dim locationPrices(20) As Long
        Dim locationOwners(20) As String
        Dim averageSkill As Integer = 0
        Dim locationBudget As Long = 0
        Dim locationCount As Integer = 0
        Dim locationOwner As String = String.Empty
        ' The sorted arrays have 21 slots, but at most 14 scores are written into them. The
        ' unfilled slots stay 0 and take part in the sort as zeros.
        Dim sortedPrimary(20) As Integer
        Dim sortedNames0(20) As String
        Dim sortedAlt(20) As Integer
        Dim sortedNames1(20) As String
        Dim sortedExt(20) As Integer
        Dim sortedNames2(20) As String
        Dim scoreComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim unusedComparer0 As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim unusedComparer1 As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim boostAmount As Long = 0
        rating0 = 0
        rating1 = 0
        rating2 = 0
        rating3 = 0
        Dim unusedText As String = String.Empty
        Dim launchDate As Date
        Dim candidateDate As Date
        Try
            Dim idxA, idxB, idxC As Integer
            Dim joinedKeys As String
            Dim contactIndex0, contactIndex1, contactIndex2, contactIndex3, contactIndex4, contactIndex5 As Integer

            ' accountIndex ends as the first account position whose code equals the company's
            ' account code. Without a match it stays at the 0 set above, so the partner history
            ' then records the code at account position 0.
            For i = 0 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(i) = RecordStore.CompanyAccountCodes(e) Then
                    accountIndex = i
                    Exit For
                End If
            Next
            ' Every step of the turn sits under this check; with a quota of 0 or less the function
            ' goes straight to returning True. The quota only drops when a free project slot is
            ' claimed further down.
            If RecordStore.ProjectQuota(e) > 0 Then
                ' Revenue is credited before anything is bought, so the affordability test on
                ' items sees funds that already include this turn's revenue.
                RecordStore.CompanyFunds(e) = RecordStore.CompanyFunds(e) + RecordStore.CompanyRevenues(e)
                ' For each of the four link slots that is not empty, the staff search restarts at
                ' index 0, credits only the first staff record employed by this company, and then
                ' stops.
                For s = 0 To 3
                    If RecordStore.CompanyLinks(e, s) <> String.Empty Then
                        For i = 0 To RecordStore.StaffMaxIndex
                            If RecordStore.StaffFirstNames(i) <> String.Empty And RecordStore.StaffEmployers(i) = RecordStore.CompanyNames(e) Then
                                ' The division is floating point, and CLng rounds to the nearest
                                ' whole value with halves going to even. For example, a salary of
                                ' 12,345 with a share of 3 adds 370.35, which becomes 370.
                                RecordStore.StaffBalances(i) = CLng(RecordStore.StaffBalances(i) + RecordStore.StaffSalaries(i) * RecordStore.StaffShares(i) / 100)
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' On the first turn, with history off, the account code and revenue go into the
                ' First fields, the Last fields are cleared and the flag is set. On later turns a
                ' filled First field is kept and the Last fields are overwritten each time, so
                ' they track the most recent turn. A set flag with an empty First field fills
                ' First instead.
                If RecordStore.HasPartnerHistory(e) Then
                    If RecordStore.FirstPartnerCodes(e) <> String.Empty Then
                        RecordStore.LastPartnerCodes(e) = BatchProcessor.AccountCodes(accountIndex)
                        RecordStore.LastPartnerRevenues(e) = RecordStore.CompanyRevenues(e)
                    ElseIf RecordStore.FirstPartnerCodes(e) = String.Empty Then
                        RecordStore.FirstPartnerCodes(e) = BatchProcessor.AccountCodes(accountIndex)
                        RecordStore.FirstPartnerRevenues(e) = RecordStore.CompanyRevenues(e)
                    End If
                ElseIf RecordStore.HasPartnerHistory(e) = False Then
                    RecordStore.FirstPartnerCodes(e) = BatchProcessor.AccountCodes(accountIndex)
                    RecordStore.FirstPartnerRevenues(e) = RecordStore.CompanyRevenues(e)
                    RecordStore.LastPartnerCodes(e) = String.Empty
                    RecordStore.LastPartnerRevenues(e) = 0
                    RecordStore.HasPartnerHistory(e) = True
                End If
                ' The raw sum of the four skills is kept here and only divided by four when the
                ' bonus tier is chosen, so it reflects the skill values as they were at the start
                ' of the turn.
                skillTotal = RecordStore.CompanySkillA(e) + RecordStore.CompanySkillB(e) + RecordStore.CompanySkillC(e) + RecordStore.CompanySkillD(e)
                ' recordKey becomes the project title and the company's last project when the slot
                ' is written. The per-pass keys below are built separately, each with the keys
                ' already made passed in.
                recordKey = ScoreHelpers.BuildRecordKey(2, e, String.Empty)
                ' keyCount sets how many scoring passes run. The loops go from 0 to keyCount, so a
                ' value of 9 gives ten passes, ten log rows and ten stored key entries.
                randomValue = CInt(ScoreHelpers.RandomBetween(9, 13))
                keyCount = randomValue

                ' Only the first staff member flagged as manager for this company counts, and its
                ' experience feeds all three score functions. Without a manager, managerExperience
                ' stays 0 and no manager can become a partner.
                For s = 0 To RecordStore.StaffMaxIndex
                    If RecordStore.StaffFirstNames(s) <> String.Empty And RecordStore.StaffIsManager(s) And RecordStore.StaffEmployers(s) = RecordStore.CompanyNames(e) Then
                        managerIndex = s
                        managerExperience = RecordStore.StaffExperience(s)
                        hasManager = True
                        Exit For
                    End If
                Next
                ' The experience band sets the range of the roll, and one fixed value in that
                ' range wins. Higher bands use smaller ranges, from 1 to 8 for experience 0 to 25
                ' down to 1 to 2 for 91 or more. A win stores the manager's full name in
                ' partners(0) and sets partnerStart to 1, so the partner draw loop then runs one
                ' fewer time.
                If hasManager AndAlso RecordStore.StaffIsManager(managerIndex) Then
                    If RecordStore.StaffExperience(managerIndex) >= 0 And RecordStore.StaffExperience(managerIndex) <= 25 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 8))
                        If roll = 5 Then
                            ' The full name is the first name, one decoded separator string and
                            ' the last name. Project staff names use the same form when the slot
                            ' is filled.
                            partners(0) = RecordStore.StaffFirstNames(managerIndex) & StringDecoder.GetString(1203339491) & RecordStore.StaffLastNames(managerIndex)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.StaffExperience(managerIndex) >= 26 And RecordStore.StaffExperience(managerIndex) <= 40 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 7))
                        If roll = 5 Then
                            partners(0) = RecordStore.StaffFirstNames(managerIndex) & StringDecoder.GetString(1203339491) & RecordStore.StaffLastNames(managerIndex)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.StaffExperience(managerIndex) >= 41 And RecordStore.StaffExperience(managerIndex) <= 60 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 6))
                        If roll = 5 Then
                            partners(0) = RecordStore.StaffFirstNames(managerIndex) & StringDecoder.GetString(1203339491) & RecordStore.StaffLastNames(managerIndex)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.StaffExperience(managerIndex) >= 61 And RecordStore.StaffExperience(managerIndex) <= 80 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 5))
                        If roll = 5 Then
                            partners(0) = RecordStore.StaffFirstNames(managerIndex) & StringDecoder.GetString(1203339491) & RecordStore.StaffLastNames(managerIndex)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.StaffExperience(managerIndex) >= 81 And RecordStore.StaffExperience(managerIndex) <= 90 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If roll = 3 Then
                            partners(0) = RecordStore.StaffFirstNames(managerIndex) & StringDecoder.GetString(1203339491) & RecordStore.StaffLastNames(managerIndex)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.StaffExperience(managerIndex) >= 91 Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 2))
                        If roll = 1 Then
                            partners(0) = RecordStore.StaffFirstNames(managerIndex) & StringDecoder.GetString(1203339491) & RecordStore.StaffLastNames(managerIndex)
                            partnerStart = 1
                        End If
                    End If
                End If
                ' The skills are placed in the order A, B, D, C. The same order is used for
                ' rating0 to rating3, budget0 to budget3 and the four media categories, whose
                ' category strings are the same decoded strings as these four labels.
                skillValues(0) = RecordStore.CompanySkillA(e)
                skillValues(1) = RecordStore.CompanySkillB(e)
                skillValues(2) = RecordStore.CompanySkillD(e)
                skillValues(3) = RecordStore.CompanySkillC(e)
                skillNames(0) = StringDecoder.GetString(1203340776)
                skillNames(1) = StringDecoder.GetString(1203340676)
                skillNames(2) = StringDecoder.GetString(1203340685)
                skillNames(3) = StringDecoder.GetString(1203340690)
                ' Array.Sort with a keys array, an items array and a comparer orders skillValues
                ' by skillComparer and moves skillNames in step. lowestSkill takes whichever value
                ' that comparer places first.
                Array.Sort(skillValues, skillNames, skillComparer)
                lowestSkill = skillValues(0)
                ' The first branch matches only a value of exactly 0. From 21 upward, higher bands
                ' allow more partner draws; for example, a value of 55 draws partnerCount from 2
                ' to 3.
                If lowestSkill >= 0 And lowestSkill <= 0 Then
                    partnerCount = 1
                ElseIf lowestSkill >= 21 And lowestSkill <= 40 Then
                    partnerCount = CInt(ScoreHelpers.RandomBetween(1, 2))
                ElseIf lowestSkill >= 41 And lowestSkill <= 60 Then
                    partnerCount = CInt(ScoreHelpers.RandomBetween(2, 3))
                ElseIf lowestSkill >= 61 And lowestSkill <= 80 Then
                    partnerCount = CInt(ScoreHelpers.RandomBetween(3, 4))
                ElseIf lowestSkill >= 81 Then
                    partnerCount = CInt(ScoreHelpers.RandomBetween(3, 5))
                End If
                ' A contact qualifies when it has a name, its region equals either one decoded
                ' region string or the company's region, and its skill is no more than 20 below
                ' lowestSkill; with lowestSkill 55 the floor is 35. Names are packed into namePool
                ' in contact order, and each contact index is added at most once.
                For i = 0 To 500
                    If RecordStore.ContactNames(i) <> String.Empty AndAlso (RecordStore.ContactRegions(i) = StringDecoder.GetString(1203340774) Or RecordStore.ContactRegions(i) = RecordStore.CompanyRegions(e)) AndAlso RecordStore.ContactSkills(i) >= lowestSkill - 20 Then
                        For k = 0 To 500
                            If namePool(k) = String.Empty Then
                                namePool(k) = RecordStore.ContactNames(i)
                                namePoolCount = namePoolCount + 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' When no contact qualifies, every named contact is copied into fallbackNames, and
                ' roll counts them; only the first 101 fit. Ten random picks from that list then
                ' fill namePool, and the same name can be picked more than once.
                If namePoolCount = 0 Then
                    roll = 0
                    For k = 0 To 500
                        If RecordStore.ContactNames(k) <> String.Empty Then
                            For idxA = 0 To 100
                                If fallbackNames(idxA) = String.Empty Then
                                    fallbackNames(idxA) = RecordStore.ContactNames(k)
                                    roll = roll + 1
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    For k = 1 To 10
                        For idxB = 0 To 500
                            If namePool(idxB) = String.Empty Then
                                namePool(idxB) = fallbackNames(CInt(ScoreHelpers.RandomBetween(0, roll - 1)))
                                namePoolCount = namePoolCount + 1
                                Exit For
                            End If
                        Next
                    Next
                End If
                ' Each draw takes a random pool entry and places it in the first empty partner
                ' slot. A name already present is replaced by Nothing. VB string comparison treats
                ' Nothing as equal to an empty string, so that slot still counts as empty for the
                ' next draw: a duplicate uses up a draw but not a slot. With partnerStart 1 and
                ' partnerCount 3 there are three draws after the manager. Once all six slots hold
                ' names, further draws are dropped.
                For i = partnerStart To partnerCount
                    roll = CInt(ScoreHelpers.RandomBetween(0, namePoolCount - 1))
                    For k = 0 To 5
                        If partners(k) = String.Empty Then
                            candidateName = namePool(roll)
                            For idxC = 0 To 5
                                If partners(idxC) = candidateName Then
                                    candidateName = Nothing
                                    Exit For
                                End If
                            Next
                            partners(k) = candidateName
                            Exit For
                        End If
                    Next
                Next
                ' An item is affordable when it has a name and its price is at or below the
                ' company's funds. affordableItems and affordablePrices are parallel and packed
                ' from index 0. Their 501 slots match the 501 catalog entries, so they never run
                ' out.
                For i = 0 To 500
                    If RecordStore.ItemNames(i) <> String.Empty And RecordStore.ItemPrices(i) <= RecordStore.CompanyFunds(e) Then
                        For k = 0 To 500
                            If affordableItems(k) = String.Empty Then
                                affordableItems(k) = RecordStore.ItemNames(i)
                                affordablePrices(k) = RecordStore.ItemPrices(i)
                                Exit For
                            End If
                        Next
                        affordableCount = affordableCount + 1
                    End If
                Next
                ' With nothing affordable, the item gets a decoded default name and costs nothing,
                ' and all three boosts come from the company's base boost value.
                If affordableCount = 0 Then
                    itemName = StringDecoder.GetString(1203337495)
                    itemCost = 0
                    itemBoostA = RecordStore.CompanyBaseBoosts(e)
                    itemBoostB = RecordStore.CompanyBaseBoosts(e)
                    itemBoostC = RecordStore.CompanyBaseBoosts(e)
                Else
                    ' The boosts are looked up again by name. When two catalog entries share a
                    ' name, the boosts come from the first of them while the price comes from the
                    ' one drawn.
                    randomValue = CInt(ScoreHelpers.RandomBetween(0, affordableCount - 1))
                    itemName = affordableItems(randomValue)
                    itemCost = affordablePrices(randomValue)
                    For i = 0 To 500
                        If RecordStore.ItemNames(i) = itemName Then
                            itemBoostA = RecordStore.ItemBoostA(i)
                            itemBoostB = RecordStore.ItemBoostB(i)
                            itemBoostC = RecordStore.ItemBoostC(i)
                            Exit For
                        End If
                    Next
                End If
                ' Places the owner already holds are listed by name only. When any are found, the
                ' purchase block at 334 is skipped and the first of them is used at no price.
                For n = 0 To 270
                    If RecordStore.PlaceNames(n) <> String.Empty And RecordStore.PlaceOwners(n) = RecordStore.CompanyOwnerCodes(e) And Not RecordStore.PlaceIsTaken(n) Then
                        For k = 0 To 20
                            If locationNames(k) = String.Empty Then
                                locationNames(k) = RecordStore.PlaceNames(n)
                                Exit For
                            End If
                        Next
                    End If
                Next
                If locationNames(0) = String.Empty Then
                    ' The budget comes from the average of the four skills, rounded by CInt with
                    ' halves going to even. With skills 70, 72, 75 and 80, the sum is 297 and the
                    ' average of 74.25 rounds to 74, giving a budget of 150,000. Because the
                    ' branches are tested in order, an average of exactly 90 takes the 81 to 90
                    ' branch and gets 250,000.
                    averageSkill = CInt((RecordStore.CompanySkillA(e) + RecordStore.CompanySkillB(e) + RecordStore.CompanySkillD(e) + RecordStore.CompanySkillC(e)) / 4)
                    If averageSkill >= 0 And averageSkill <= 20 Then
                        locationBudget = 40000
                    ElseIf averageSkill >= 21 And averageSkill <= 40 Then
                        locationBudget = 80000
                    ElseIf averageSkill >= 41 And averageSkill <= 60 Then
                        locationBudget = 100000
                    ElseIf averageSkill >= 61 And averageSkill <= 70 Then
                        locationBudget = 120000
                    ElseIf averageSkill >= 71 And averageSkill <= 80 Then
                        locationBudget = 150000
                    ElseIf averageSkill >= 81 And averageSkill <= 90 Then
                        locationBudget = 250000
                    ElseIf averageSkill >= 90 And averageSkill <= 94 Then
                        locationBudget = 1000000
                    ElseIf averageSkill >= 95 Then
                        locationBudget = 5000000
                    End If
                    For n = 0 To 270
                        ' Candidate places are any named, untaken places priced within the budget,
                        ' whoever owns them. Name, price and owner are stored side by side, so the
                        ' chosen entry carries its own price and owner into the location postings.
                        If RecordStore.PlaceNames(n) <> String.Empty And RecordStore.PlacePrices(n) <= locationBudget And Not RecordStore.PlaceIsTaken(n) Then
                            For k = 0 To 20
                                If locationNames(k) = String.Empty Then
                                    locationNames(k) = RecordStore.PlaceNames(n)
                                    locationPrices(k) = RecordStore.PlacePrices(n)
                                    locationOwners(k) = RecordStore.PlaceOwners(n)
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    ' VB compares a string with Nothing as if it were empty, so slots holding an
                    ' empty string are not counted either. locationCount is therefore the number
                    ' of filled slots.
                    For n = 0 To 20
                        If locationNames(n) <> Nothing Then
                            locationCount = locationCount + 1
                        End If
                    Next
                    randomValue = CInt(ScoreHelpers.RandomBetween(0, locationCount - 1))
                    locationName = locationNames(randomValue)
                    locationPrice = locationPrices(randomValue)
                    locationOwner = locationOwners(randomValue)
                Else
                    ' The owner is set to the company's own account code, which makes the location
                    ' check near the end skip both the payment out and the payment to an owner.
                    ' locationPrice stays 0.
                    locationName = locationNames(0) : locationOwner = RecordStore.CompanyAccountCodes(e)
                End If
                ' Pass i first joins every non-empty key made by earlier passes, each followed by
                ' a decoded separator, and hands that text to BuildRecordKey. On pass 0 no key
                ' exists yet, so joinedKeys is empty. On pass 2 it is key 0, separator, key 1,
                ' separator.
                For i = 0 To keyCount
                    joinedKeys = String.Empty
                    For k = 0 To keyCount
                        If recordKeys(k) <> String.Empty Then
                            If i = 0 Then
                                joinedKeys = recordKeys(k) & StringDecoder.GetString(1203336582)
                            Else
                                joinedKeys = joinedKeys & recordKeys(k) & StringDecoder.GetString(1203336582)
                            End If
                        End If
                    Next
                    recordKeys(i) = ScoreHelpers.BuildRecordKey(2, e, joinedKeys)
                    ' All three score functions get the same arguments on every pass: mode 2, the
                    ' company name and index, managerExperience and the six partner slots. Empty
                    ' slots are passed as they stand.
                    altScores(i) = ScoreHelpers.ComputeWeightedScoreAlt(2, RecordStore.CompanyNames(e), e, managerExperience, partners(0), partners(1), partners(2), partners(3), partners(4), partners(5))
                    extScores(i) = ScoreHelpers.ComputeWeightedScoreExtended(2, RecordStore.CompanyNames(e), e, managerExperience, partners(0), partners(1), partners(2), partners(3), partners(4), partners(5))
                    primaryScores(i) = ScoreHelpers.ComputeWeightedScore(2, RecordStore.CompanyNames(e), e, managerExperience, partners(0), partners(1), partners(2), partners(3), partners(4), partners(5))
                Next
                ' Each pass's three scores are written together into the first slot whose primary
                ' value is still 0. So before sorting, alt and ext share a slot with the primary
                ' score from the same pass.
                For i = 0 To keyCount
                    For k = 0 To 20
                        If sortedPrimary(k) = 0 Then
                            sortedPrimary(k) = primaryScores(i)
                            sortedAlt(k) = altScores(i)
                            sortedExt(k) = extScores(i)
                            Exit For
                        End If
                    Next
                Next
                ' The three arrays are sorted independently with the same comparer. The name
                ' arrays are only the items arrays that this overload requires, and they stay
                ' empty. After sorting, position 0 of each array may come from different passes.
                Array.Sort(sortedPrimary, sortedNames0, scoreComparer)
                Array.Sort(sortedAlt, sortedNames1, scoreComparer)
                Array.Sort(sortedExt, sortedNames2, scoreComparer)
                ' Each final score is the mean of the first five sorted entries, rounded by CInt
                ' with halves going to even. For example, 80, 78, 75, 70 and 66 sum to 369, and
                ' 73.8 becomes 74. Which entries come first is decided by scoreComparer.
                primaryScore = CInt((sortedPrimary(0) + sortedPrimary(1) + sortedPrimary(2) + sortedPrimary(3) + sortedPrimary(4)) / 5)
                altScore = CInt((sortedAlt(0) + sortedAlt(1) + sortedAlt(2) + sortedAlt(3) + sortedAlt(4)) / 5)
                extScore = CInt((sortedExt(0) + sortedExt(1) + sortedExt(2) + sortedExt(3) + sortedExt(4)) / 5)
                ' One log row is written per pass into the first empty slot of ProjectLog 0 to
                ' 30,000; if none is empty, that pass writes nothing. Each row carries that pass's
                ' own key and scores rather than the averaged and boosted ones.
                For k = 0 To keyCount
                    For i = 0 To 30000
                        If RecordStore.ProjectLog(i) = String.Empty Then
                            ' Fields are joined by one decoded separator, except that a second
                            ' decoded string follows the date. The order is: key, company name,
                            ' company index, mode 2, the six partners, primary, extended and
                            ' alternative scores, the current date, region, two True flags, two
                            ' zeros, item name, location name and a final True. Empty partner
                            ' slots add nothing between separators.
                            RecordStore.ProjectLog(i) = recordKeys(k) & StringDecoder.GetString(1203355583) &
                                RecordStore.CompanyNames(e) & StringDecoder.GetString(1203355583) &
                                CStr(e) & StringDecoder.GetString(1203355583) &
                                CStr(2) & StringDecoder.GetString(1203355583) &
                                partners(0) & StringDecoder.GetString(1203355583) &
                                partners(1) & StringDecoder.GetString(1203355583) &
                                partners(2) & StringDecoder.GetString(1203355583) &
                                partners(3) & StringDecoder.GetString(1203355583) &
                                partners(4) & StringDecoder.GetString(1203355583) &
                                partners(5) & StringDecoder.GetString(1203355583) &
                                CStr(primaryScores(k)) & StringDecoder.GetString(1203355583) &
                                CStr(extScores(k)) & StringDecoder.GetString(1203355583) &
                                CStr(altScores(k)) & StringDecoder.GetString(1203355583) &
                                CStr(RecordStore.Now2) & StringDecoder.GetString(1203337510) &
                                RecordStore.CompanyRegions(e) & StringDecoder.GetString(1203355583) &
                                CStr(True) & StringDecoder.GetString(1203355583) &
                                CStr(True) & StringDecoder.GetString(1203355583) &
                                CStr(0) & StringDecoder.GetString(1203355583) &
                                CStr(0) & StringDecoder.GetString(1203355583) &
                                itemName & StringDecoder.GetString(1203355583) &
                                locationName & StringDecoder.GetString(1203355583) &
                                CStr(True)
                            Exit For
                        End If
                    Next
                Next
                ' Item boost A raises primaryScore by a percentage chosen by band: 2, 5, 10, 15,
                ' 20 or 25. For example, a primary score of 74 with boost 65 gains 15 percent,
                ' which is 11.1; CLng rounds that to 11, giving 85. A boost below 0 or above 100
                ' leaves the score unchanged.
                If itemBoostA >= 0 And itemBoostA <= 20 Then
                    boostAmount = CLng(primaryScore * 2 / 100)
                    primaryScore = CInt(primaryScore + boostAmount)
                ElseIf itemBoostA >= 21 And itemBoostA <= 40 Then
                    boostAmount = CLng(primaryScore * 5 / 100)
                    primaryScore = CInt(primaryScore + boostAmount)
                ElseIf itemBoostA >= 41 And itemBoostA <= 60 Then
                    boostAmount = CLng(primaryScore * 10 / 100)
                    primaryScore = CInt(primaryScore + boostAmount)
                ElseIf itemBoostA >= 61 And itemBoostA <= 80 Then
                    boostAmount = CLng(primaryScore * 15 / 100)
                    primaryScore = CInt(primaryScore + boostAmount)
                ElseIf itemBoostA >= 81 And itemBoostA <= 90 Then
                    boostAmount = CLng(primaryScore * 20 / 100)
                    primaryScore = CInt(primaryScore + boostAmount)
                ElseIf itemBoostA >= 91 And itemBoostA <= 100 Then
                    boostAmount = CLng(primaryScore * 25 / 100)
                    primaryScore = CInt(primaryScore + boostAmount)
                End If
                ' Boost B applies the same bands to extScore, and boost C below applies them to
                ' altScore, so each item boost is tied to one score.
                If itemBoostB >= 0 And itemBoostB <= 20 Then
                    boostAmount = CLng(extScore * 2 / 100)
                    extScore = CInt(extScore + boostAmount)
                ElseIf itemBoostB >= 21 And itemBoostB <= 40 Then
                    boostAmount = CLng(extScore * 5 / 100)
                    extScore = CInt(extScore + boostAmount)
                ElseIf itemBoostB >= 41 And itemBoostB <= 60 Then
                    boostAmount = CLng(extScore * 10 / 100)
                    extScore = CInt(extScore + boostAmount)
                ElseIf itemBoostB >= 61 And itemBoostB <= 80 Then
                    boostAmount = CLng(extScore * 15 / 100)
                    extScore = CInt(extScore + boostAmount)
                ElseIf itemBoostB >= 81 And itemBoostB <= 90 Then
                    boostAmount = CLng(extScore * 20 / 100)
                    extScore = CInt(extScore + boostAmount)
                ElseIf itemBoostB >= 91 And itemBoostB <= 100 Then
                    boostAmount = CLng(extScore * 25 / 100)
                    extScore = CInt(extScore + boostAmount)
                End If
                If itemBoostC >= 0 And itemBoostC <= 20 Then
                    boostAmount = CLng(altScore * 2 / 100)
                    altScore = CInt(altScore + boostAmount)
                ElseIf itemBoostC >= 21 And itemBoostC <= 40 Then
                    boostAmount = CLng(altScore * 5 / 100)
                    altScore = CInt(altScore + boostAmount)
                ElseIf itemBoostC >= 41 And itemBoostC <= 60 Then
                    boostAmount = CLng(altScore * 10 / 100)
                    altScore = CInt(altScore + boostAmount)
                ElseIf itemBoostC >= 61 And itemBoostC <= 80 Then
                    boostAmount = CLng(altScore * 15 / 100)
                    altScore = CInt(altScore + boostAmount)
                ElseIf itemBoostC >= 81 And itemBoostC <= 90 Then
                    boostAmount = CLng(altScore * 20 / 100)
                    altScore = CInt(altScore + boostAmount)
                ElseIf itemBoostC >= 91 And itemBoostC <= 100 Then
                    boostAmount = CLng(altScore * 25 / 100)
                    altScore = CInt(altScore + boostAmount)
                End If
                ' The caps are applied only after all boosts, so a score can first rise by up to
                ' 25 percent and then be cut back to 100. There is no lower limit.
                If altScore > 100 Then
                    altScore = 100
                End If
                If extScore > 100 Then
                    extScore = 100
                End If
                If primaryScore > 100 Then
                    primaryScore = 100
                End If
                ' The bonus tier comes from the rounded average of the four skill values summed
                ' earlier. Each tier has a base amount, and a roll landing on 3 adds 750,000. The
                ' roll range widens in lower tiers, from 1 to 5 at 80 and above to 1 to 30 at 20
                ' to 49. An average of 62 gives 100,000, or 850,000 when the roll hits 3. An
                ' average below 20 gives no bonus.
                skillTotal = CInt(skillTotal / 4)
                If skillTotal >= 80 Then
                    bonusAmount = 250000
                    randomValue = CInt(ScoreHelpers.RandomBetween(1, 5))
                    If randomValue = 3 Then
                        bonusAmount = bonusAmount + 750000
                    End If
                ElseIf skillTotal >= 50 And skillTotal < 80 Then
                    bonusAmount = 100000
                    randomValue = CInt(ScoreHelpers.RandomBetween(1, 10))
                    If randomValue = 3 Then
                        bonusAmount = bonusAmount + 750000
                    End If
                ElseIf skillTotal >= 20 And skillTotal < 50 Then
                    bonusAmount = 20000
                    randomValue = CInt(ScoreHelpers.RandomBetween(1, 30))
                    If randomValue = 3 Then
                        bonusAmount = bonusAmount + 750000
                    End If
                Else
                    bonusAmount = 0
                End If
                ' The launch date is 25 to 40 days after RecordStore.Now2. A second offset of 75
                ' to 115 days is then tried with 1 to 8 extra days added. The first candidate
                ' whose text under one decoded format equals one decoded value becomes tradeDate,
                ' and tradeNextDate is the day after. The loop's first pass replaces the first
                ' assignment of candidateDate. If none of the eight candidates match, both dates
                ' keep the default Date value.
                randomValue = CInt(ScoreHelpers.RandomBetween(25, 40))
                launchDate = RecordStore.Now2.AddDays(randomValue)
                randomValue = CInt(ScoreHelpers.RandomBetween(75, 115))
                candidateDate = launchDate.AddDays(randomValue)
                For i = 1 To 8
                    candidateDate = launchDate.AddDays(randomValue + i)
                    ' Formatting uses the thread culture set at the top, so the same date can
                    ' produce different text under another culture.
                    If candidateDate.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                        tradeDate = candidateDate
                        tradeNextDate = candidateDate.AddDays(1)
                        Exit For
                    End If
                Next
                ' One random value from 70 to 100 is shared by all four ratings. Each rating is a
                ' skill plus the three final scores plus that value, divided by 5 and rounded by
                ' CInt. With skill A 60, extended 85, alternative 70, primary 85 and a random 80,
                ' the sum is 380 and rating0 is 76, which selects a budget0 between 350,000 and
                ' 500,000.
                randomValue = CInt(ScoreHelpers.RandomBetween(70, 100))
                rating0 = RecordStore.CompanySkillA(e) + extScore + altScore + primaryScore + randomValue
                rating0 = CInt(rating0 / 5)
                ' Above 20, each band's lower bound is exclusive and its upper bound inclusive. So
                ' a rating of exactly 40 selects 10,000 to 40,000, while 41 selects 50,000 to
                ' 100,000.
                If rating0 >= 0 And rating0 <= 20 Then
                    budget0 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf rating0 > 20 And rating0 <= 40 Then
                    budget0 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf rating0 > 40 And rating0 <= 50 Then
                    budget0 = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf rating0 > 50 And rating0 <= 60 Then
                    budget0 = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf rating0 > 60 And rating0 <= 70 Then
                    budget0 = ScoreHelpers.RandomBetween(150000, 200000)
                ElseIf rating0 > 70 And rating0 <= 80 Then
                    budget0 = ScoreHelpers.RandomBetween(350000, 500000)
                ElseIf rating0 > 80 And rating0 <= 90 Then
                    budget0 = ScoreHelpers.RandomBetween(500000, 1000000)
                ElseIf rating0 > 90 Then
                    budget0 = ScoreHelpers.RandomBetween(1000000, 1500000)
                End If
                ' Above a rating of 60, budget1 to budget3 use a different, lower table than
                ' budget0. For example, a rating of 95 gives budget0 1,000,000 to 1,500,000 but
                ' budget1 only 500,000 to 1,000,000.
                rating1 = RecordStore.CompanySkillB(e) + extScore + altScore + primaryScore + randomValue
                rating1 = CInt(rating1 / 5)
                If rating1 >= 0 And rating1 <= 20 Then
                    budget1 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf rating1 > 20 And rating1 <= 40 Then
                    budget1 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf rating1 > 40 And rating1 <= 50 Then
                    budget1 = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf rating1 > 50 And rating1 <= 60 Then
                    budget1 = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf rating1 > 60 And rating1 <= 70 Then
                    budget1 = ScoreHelpers.RandomBetween(150000, 300000)
                ElseIf rating1 > 70 And rating1 <= 80 Then
                    budget1 = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf rating1 > 80 And rating1 <= 90 Then
                    budget1 = ScoreHelpers.RandomBetween(400000, 500000)
                ElseIf rating1 > 90 Then
                    budget1 = ScoreHelpers.RandomBetween(500000, 1000000)
                End If
                ' rating2 uses skill D and rating3 uses skill C, matching the A, B, D, C order of
                ' the skill labels and media categories.
                rating2 = RecordStore.CompanySkillD(e) + extScore + altScore + primaryScore + randomValue
                rating2 = CInt(rating2 / 5)
                If rating2 >= 0 And rating2 <= 20 Then
                    budget2 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf rating2 > 20 And rating2 <= 40 Then
                    budget2 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf rating2 > 40 And rating2 <= 50 Then
                    budget2 = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf rating2 > 50 And rating2 <= 60 Then
                    budget2 = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf rating2 > 60 And rating2 <= 70 Then
                    budget2 = ScoreHelpers.RandomBetween(150000, 300000)
                ElseIf rating2 > 70 And rating2 <= 80 Then
                    budget2 = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf rating2 > 80 And rating2 <= 90 Then
                    budget2 = ScoreHelpers.RandomBetween(400000, 500000)
                ElseIf rating2 > 90 Then
                    budget2 = ScoreHelpers.RandomBetween(500000, 1000000)
                End If
                rating3 = RecordStore.CompanySkillC(e) + extScore + altScore + primaryScore + randomValue
                rating3 = CInt(rating3 / 5)
                If rating3 >= 0 And rating3 <= 20 Then
                    budget3 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf rating3 > 20 And rating3 <= 40 Then
                    budget3 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf rating3 > 40 And rating3 <= 50 Then
                    budget3 = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf rating3 > 50 And rating3 <= 60 Then
                    budget3 = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf rating3 > 60 And rating3 <= 70 Then
                    budget3 = ScoreHelpers.RandomBetween(150000, 300000)
                ElseIf rating3 > 70 And rating3 <= 80 Then
                    budget3 = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf rating3 > 80 And rating3 <= 90 Then
                    budget3 = ScoreHelpers.RandomBetween(400000, 500000)
                ElseIf rating3 > 90 Then
                    budget3 = ScoreHelpers.RandomBetween(500000, 1000000)
                End If
                ' Media are chosen in four passes, one per category, each using its own budget. In
                ' each pass every open medium in the category is priced at its rate times that
                ' budget, one entry is drawn at random, and its name, cost and owner are kept. The
                ' pool is cleared and the counters reset before every pass, so no entry carries
                ' over from one category to the next.
                totalMediaCost = 0
                mediaCostValue = 0
                mediaCost = 0
                mediaCount = 0
                mediaPick = 0
                For n = 0 To 170
                    poolNames(n) = String.Empty
                    poolCosts(n) = 0
                    poolOwners(n) = String.Empty
                Next
                For k = 0 To 170
                    If RecordStore.MediaNames(k) <> String.Empty And RecordStore.MediaCategories(k) = StringDecoder.GetString(1203340776) And Not RecordStore.MediaIsClosed(k) Then
                        ' The rate is multiplied before rounding, so a fractional rate such as
                        ' 0.4 is kept. The outer CInt throws
                        ' OverflowException above 2,147,483,647; for example, rate 1432 times
                        ' budget 1,500,000 is 2,148,000,000. That exception reaches the handler at
                        ' 1112 after earlier writes have been made.
                        mediaCostValue = CInt(CDbl(RecordStore.MediaRates(k)) * budget0)
                        mediaCost = mediaCostValue
                        For n = 0 To 170
                            If poolNames(n) = String.Empty Then
                                poolNames(n) = RecordStore.MediaNames(k)
                                poolCosts(n) = mediaCost
                                poolOwners(n) = RecordStore.MediaOwners(k)
                                mediaCount = mediaCount + 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' The draw is an index into the packed pool. totalMediaCost adds up the four drawn
                ' costs, which are posted as one amount after the project is stored. mediaCosts
                ' and mediaOwners keep each pick for the per-medium postings.
                mediaPick = CInt(ScoreHelpers.RandomBetween(0, mediaCount - 1))
                mediaName0 = poolNames(mediaPick)
                totalMediaCost = totalMediaCost + poolCosts(mediaPick)
                mediaCosts(0) = poolCosts(mediaPick)
                mediaOwners(0) = poolOwners(mediaPick)
                mediaCostValue = 0
                mediaCost = 0
                mediaCount = 0
                mediaPick = 0
                For n = 0 To 170
                    poolNames(n) = String.Empty
                    poolCosts(n) = 0
                    poolOwners(n) = String.Empty
                Next
                ' The second category is priced with budget1; otherwise this pass is identical to
                ' the first.
                For k = 0 To 170
                    If RecordStore.MediaNames(k) <> String.Empty And RecordStore.MediaCategories(k) = StringDecoder.GetString(1203340676) And Not RecordStore.MediaIsClosed(k) Then
                        mediaCostValue = CInt(CDbl(RecordStore.MediaRates(k)) * budget1)
                        mediaCost = mediaCostValue
                        For n = 0 To 170
                            If poolNames(n) = String.Empty Then
                                poolNames(n) = RecordStore.MediaNames(k)
                                poolCosts(n) = mediaCost
                                poolOwners(n) = RecordStore.MediaOwners(k)
                                mediaCount = mediaCount + 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                mediaPick = CInt(ScoreHelpers.RandomBetween(0, mediaCount - 1))
                mediaName1 = poolNames(mediaPick)
                totalMediaCost = totalMediaCost + poolCosts(mediaPick)
                mediaCosts(1) = poolCosts(mediaPick)
                mediaOwners(1) = poolOwners(mediaPick)
                mediaCostValue = 0
                mediaCost = 0
                mediaCount = 0
                mediaPick = 0
                For n = 0 To 170
                    poolNames(n) = String.Empty
                    poolCosts(n) = 0
                    poolOwners(n) = String.Empty
                Next
                ' The third category is priced with budget2.
                For k = 0 To 170
                    If RecordStore.MediaNames(k) <> String.Empty And RecordStore.MediaCategories(k) = StringDecoder.GetString(1203340685) And Not RecordStore.MediaIsClosed(k) Then
                        mediaCostValue = CInt(CDbl(RecordStore.MediaRates(k)) * budget2)
                        mediaCost = mediaCostValue
                        For n = 0 To 170
                            If poolNames(n) = String.Empty Then
                                poolNames(n) = RecordStore.MediaNames(k)
                                poolCosts(n) = mediaCost
                                poolOwners(n) = RecordStore.MediaOwners(k)
                                mediaCount = mediaCount + 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                mediaPick = CInt(ScoreHelpers.RandomBetween(0, mediaCount - 1))
                mediaName2 = poolNames(mediaPick)
                totalMediaCost = totalMediaCost + poolCosts(mediaPick)
                mediaCosts(2) = poolCosts(mediaPick)
                mediaOwners(2) = poolOwners(mediaPick)
                mediaCostValue = 0
                mediaCost = 0
                mediaCount = 0
                mediaPick = 0
                For n = 0 To 170
                    poolNames(n) = String.Empty
                    poolCosts(n) = 0
                    poolOwners(n) = String.Empty
                Next
                ' The fourth category is priced with budget3.
                For k = 0 To 170
                    If RecordStore.MediaNames(k) <> String.Empty And RecordStore.MediaCategories(k) = StringDecoder.GetString(1203340690) And Not RecordStore.MediaIsClosed(k) Then
                        mediaCostValue = CInt(CDbl(RecordStore.MediaRates(k)) * budget3)
                        mediaCost = mediaCostValue
                        For n = 0 To 170
                            If poolNames(n) = String.Empty Then
                                poolNames(n) = RecordStore.MediaNames(k)
                                poolCosts(n) = mediaCost
                                poolOwners(n) = RecordStore.MediaOwners(k)
                                mediaCount = mediaCount + 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                mediaPick = CInt(ScoreHelpers.RandomBetween(0, mediaCount - 1))
                mediaName3 = poolNames(mediaPick)
                totalMediaCost = totalMediaCost + poolCosts(mediaPick)
                mediaCosts(3) = poolCosts(mediaPick)
                mediaOwners(3) = poolOwners(mediaPick)
                ' A named component that is not hidden goes into every pool whose category flag it
                ' has set, so one component can sit in several pools at once.
                unusedCount2 = 0
                unusedCount0 = 0
                For k = 0 To 100
                    If RecordStore.ComponentNames(k) <> String.Empty And Not RecordStore.ComponentIsHidden(k) Then
                        If RecordStore.ComponentCategories(k, 0) Then
                            For n = 0 To 100
                                If partPool0(n) = String.Empty Then
                                    partPool0(n) = RecordStore.ComponentNames(k)
                                    partPoolCounts(0) = partPoolCounts(0) + 1
                                    Exit For
                                End If
                            Next
                        End If
                        If RecordStore.ComponentCategories(k, 1) Then
                            For n = 0 To 100
                                If partPool1(n) = String.Empty Then
                                    partPool1(n) = RecordStore.ComponentNames(k)
                                    partPoolCounts(1) = partPoolCounts(1) + 1
                                    Exit For
                                End If
                            Next
                        End If
                        If RecordStore.ComponentCategories(k, 2) Then
                            For n = 0 To 100
                                If partPool2(n) = String.Empty Then
                                    partPool2(n) = RecordStore.ComponentNames(k)
                                    partPoolCounts(2) = partPoolCounts(2) + 1
                                    Exit For
                                End If
                            Next
                        End If
                        If RecordStore.ComponentCategories(k, 3) Then
                            For n = 0 To 100
                                If partPool3(n) = String.Empty Then
                                    partPool3(n) = RecordStore.ComponentNames(k)
                                    partPoolCounts(3) = partPoolCounts(3) + 1
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
                ' Each count drops by one so that the draw below can run from 1 to count plus one
                ' and then subtract one. With five names the count becomes 4, and the draw bounds
                ' 1 and 5 turn into index bounds 0 and 4.
                partPoolCounts(0) = partPoolCounts(0) - 1
                partPoolCounts(1) = partPoolCounts(1) - 1
                partPoolCounts(2) = partPoolCounts(2) - 1
                partPoolCounts(3) = partPoolCounts(3) - 1
                partPick = CInt(ScoreHelpers.RandomBetween(1, partPoolCounts(0) + 1))
                partPick = partPick - 1
                For n = 0 To 100
                    ' The picked name is looked up in the component list to get its rate and
                    ' owner, taking the first entry with that name. Each part is priced with the
                    ' budget of the same category index, and partIsOwn records whether the owner
                    ' is the account at position 0. If the picked pool slot is empty, no entry
                    ' matches; the part's name, cost and owner stay unset, so its owner posting is
                    ' skipped later.
                    If partPool0(partPick) <> String.Empty And partPool0(partPick) = RecordStore.ComponentNames(n) Then
                        partNames(0) = RecordStore.ComponentNames(n)
                        ' Like media at 625, this rounds the product rather than the rate. With
                        ' rate 0.4 and budget 100,000 a part costs 40,000.
                        partCosts(0) = CLng(RecordStore.ComponentRates(n) * budget0)
                        partOwners(0) = RecordStore.ComponentOwners(n)
                        If RecordStore.ComponentOwners(n) = BatchProcessor.AccountCodes(0) Then
                            partIsOwn(0) = True
                        Else
                            partIsOwn(0) = False
                        End If
                        Exit For
                    End If
                Next
                partPick = CInt(ScoreHelpers.RandomBetween(1, partPoolCounts(1) + 1))
                partPick = partPick - 1
                For n = 0 To 100
                    If partPool1(partPick) <> String.Empty And partPool1(partPick) = RecordStore.ComponentNames(n) Then
                        partNames(1) = RecordStore.ComponentNames(n)
                        partCosts(1) = CLng(RecordStore.ComponentRates(n) * budget1)
                        partOwners(1) = RecordStore.ComponentOwners(n)
                        If RecordStore.ComponentOwners(n) = BatchProcessor.AccountCodes(0) Then
                            partIsOwn(1) = True
                        Else
                            partIsOwn(1) = False
                        End If
                        Exit For
                    End If
                Next
                partPick = CInt(ScoreHelpers.RandomBetween(1, partPoolCounts(2) + 1))
                partPick = partPick - 1
                For n = 0 To 100
                    If partPool2(partPick) <> String.Empty And partPool2(partPick) = RecordStore.ComponentNames(n) Then
                        partNames(2) = RecordStore.ComponentNames(n)
                        partCosts(2) = CLng(RecordStore.ComponentRates(n) * budget2)
                        partOwners(2) = RecordStore.ComponentOwners(n)
                        If RecordStore.ComponentOwners(n) = BatchProcessor.AccountCodes(0) Then
                            partIsOwn(2) = True
                        Else
                            partIsOwn(2) = False
                        End If
                        Exit For
                    End If
                Next
                partPick = CInt(ScoreHelpers.RandomBetween(1, partPoolCounts(3) + 1))
                partPick = partPick - 1
                For n = 0 To 100
                    If partPool3(partPick) <> String.Empty And partPool3(partPick) = RecordStore.ComponentNames(n) Then
                        partNames(3) = RecordStore.ComponentNames(n)
                        partCosts(3) = CLng(RecordStore.ComponentRates(n) * budget3)
                        partOwners(3) = RecordStore.ComponentOwners(n)
                        If RecordStore.ComponentOwners(n) = BatchProcessor.AccountCodes(0) Then
                            partIsOwn(3) = True
                        Else
                            partIsOwn(3) = False
                        End If
                        Exit For
                    End If
                Next
                ' The project goes into the first slot of ProjectTitles 0 to 2,000 whose title is
                ' empty. Project count, quota and last project are updated only when such a slot
                ' exists. After Exit For, i keeps that slot's index for the schedule call at the
                ' end.
                For i = 0 To 2000
                    If RecordStore.ProjectTitles(i) = String.Empty Then
                        RecordStore.CompanyProjectCounts(e) = RecordStore.CompanyProjectCounts(e) + 1
                        RecordStore.ProjectQuota(e) = RecordStore.ProjectQuota(e) - 1
                        RecordStore.CompanyLastProjects(e) = recordKey
                        RecordStore.ProjectTitles(i) = recordKey
                        RecordStore.ProjectOwnerCodes(i) = RecordStore.CompanyAccountCodes(e)
                        RecordStore.ProjectStartDates(i) = RecordStore.Now2
                        RecordStore.ProjectCompanies(i) = RecordStore.CompanyNames(e)
                        RecordStore.ProjectItems(i) = itemName
                        RecordStore.ProjectCompanyIndexes(i) = e
                        ' The company's next release is the trade date found above; the project's
                        ' own launch date is stored separately.
                        RecordStore.CompanyNextReleases(e) = tradeDate
                        RecordStore.ProjectStages(i) = 2
                        RecordStore.ProjectRegions(i) = RecordStore.CompanyRegions(e)
                        RecordStore.ProjectIsActive(i) = True
                        RecordStore.ProjectIsFinished(i) = False
                        RecordStore.ProjectLocations(i) = locationName
                        RecordStore.ProjectBonuses(i) = bonusAmount
                        RecordStore.ProjectMedia(i, 0) = mediaName0
                        RecordStore.ProjectMedia(i, 1) = mediaName1
                        RecordStore.ProjectMedia(i, 2) = mediaName2
                        RecordStore.ProjectMedia(i, 3) = mediaName3
                        RecordStore.ProjectPhases(i) = CStr(1)
                        RecordStore.ProjectLaunchDates(i) = launchDate
                        RecordStore.ProjectScoreExt(i) = extScore
                        RecordStore.ProjectScorePrimary(i) = primaryScore
                        RecordStore.ProjectScoreAlt(i) = altScore
                        RecordStore.ProjectProgress(i) = 0
                        RecordStore.ProjectBudget0(i) = budget0
                        RecordStore.ProjectBudget1(i) = budget1
                        RecordStore.ProjectBudget2(i) = budget2
                        RecordStore.ProjectBudget3(i) = budget3
                        ' The eight stats come from CalculatePayout with the same arguments except
                        ' for one decoded key each. The first four are rounded into integers by
                        ' CInt, while the last four are stored as returned.
                        RecordStore.ProjectStat0(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203354769), 2, e))
                        RecordStore.ProjectStat1(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203354806), 2, e))
                        RecordStore.ProjectStat2(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203354688), 2, e))
                        RecordStore.ProjectStat3(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203354718), 2, e))
                        RecordStore.ProjectStat4(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203354730), 2, e)
                        RecordStore.ProjectStat5(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203354629), 2, e)
                        RecordStore.ProjectStat6(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203354645), 2, e)
                        RecordStore.ProjectStat7(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203354668), 2, e)
                        ' The total cost takes 30, 35, 31 and 25 percent of stats 0 to 3 and of
                        ' budgets 0 to 3 in the same order, plus the four extra-cost values
                        ' already held in this slot. A budget0 of 400,000 adds 120,000, and a
                        ' budget1 of 300,000 adds 105,000.
                        statShares(0) = CLng(RecordStore.ProjectStat0(i) * 0.3)
                        statShares(1) = CLng(RecordStore.ProjectStat1(i) * 0.35)
                        statShares(2) = CLng(RecordStore.ProjectStat2(i) * 0.31)
                        statShares(3) = CLng(RecordStore.ProjectStat3(i) * 0.25)
                        Dim budgetShares(3) As Long
                        budgetShares(0) = CLng(budget0 * 0.3)
                        budgetShares(1) = CLng(budget1 * 0.35)
                        budgetShares(2) = CLng(budget2 * 0.31)
                        budgetShares(3) = CLng(budget3 * 0.25)
                        RecordStore.ProjectTotalCosts(i) = statShares(0) + statShares(1) + statShares(2) + statShares(3) + budgetShares(0) + budgetShares(1) + budgetShares(2) + budgetShares(3) + RecordStore.ProjectExtraCost0(i) + RecordStore.ProjectExtraCost1(i) + RecordStore.ProjectExtraCost2(i) + RecordStore.ProjectExtraCost3(i)
                        ' For each of the eleven role indices that has a name, the role name and
                        ' its payout are stored. The role index is passed as CalculatePayout's
                        ' second argument, and the result is kept as text.
                        For k = 0 To 10
                            If RecordStore.RoleNames(k) <> String.Empty Then
                                RecordStore.ProjectRoles(i, k) = RecordStore.RoleNames(k)
                                RecordStore.ProjectRoleValues(i, k) = CStr(BatchProcessor.CalculatePayout(2, k, RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203354685), 2, e))
                            End If
                        Next
                        RecordStore.ProjectRates(i) = BatchProcessor.GetRate(2, e)
                        ' The end date is the day after the trade date, and all three check dates
                        ' equal the trade date. The first of them is what the schedule call at the
                        ' end passes on.
                        RecordStore.ProjectEndDates(i) = tradeNextDate
                        RecordStore.ProjectCheckDate1(i) = tradeDate
                        RecordStore.ProjectCheckDate2(i) = tradeDate
                        RecordStore.ProjectCheckDate3(i) = tradeDate
                        RecordStore.ProjectIsPublished(i) = False
                        RecordStore.ProjectExtraTotals(i) = extraCost0 + extraCost1 + extraCost2 + extraCost3
                        RecordStore.ProjectPartsTotals(i) = partCosts(0) + partCosts(1) + partCosts(2) + partCosts(3)
                        RecordStore.ProjectParts(i, 0) = partNames(0)
                        RecordStore.ProjectParts(i, 1) = partNames(1)
                        RecordStore.ProjectParts(i, 2) = partNames(2)
                        RecordStore.ProjectParts(i, 3) = partNames(3)
                        RecordStore.ProjectNotes(i) = StringDecoder.GetString(1203353356)
                        ' Revenue grows by the rate only when the rate is positive, while the
                        ' salary loop below applies the rate whatever its sign. A revenue of
                        ' 200,000 at rate 5 becomes 210,000, and a salary of 40,000 at rate -2
                        ' becomes 39,200. The grown revenue is what the next turn credits to
                        ' funds.
                        If RecordStore.CompanyGrowthRates(e) > 0 Then
                            RecordStore.CompanyRevenues(e) = CLng(RecordStore.CompanyRevenues(e) + RecordStore.CompanyRevenues(e) * RecordStore.CompanyGrowthRates(e) / 100)
                        End If
                        For n = 0 To RecordStore.StaffMaxIndex
                            If RecordStore.StaffFirstNames(n) <> String.Empty And RecordStore.StaffEmployers(n) = RecordStore.CompanyNames(e) Then
                                RecordStore.StaffSalaries(n) = CLng(RecordStore.StaffSalaries(n) + RecordStore.StaffSalaries(n) * RecordStore.CompanyGrowthRates(e) / 100)
                            End If
                        Next
                        ' Partner slots holding an empty string or Nothing are not copied, so any
                        ' name already in that project partner slot is left as it was.
                        If partners(0) <> String.Empty Then
                            RecordStore.ProjectPartners(i, 0) = partners(0)
                        End If
                        If partners(1) <> String.Empty Then
                            RecordStore.ProjectPartners(i, 1) = partners(1)
                        End If
                        If partners(2) <> String.Empty Then
                            RecordStore.ProjectPartners(i, 2) = partners(2)
                        End If
                        If partners(3) <> String.Empty Then
                            RecordStore.ProjectPartners(i, 3) = partners(3)
                        End If
                        If partners(4) <> String.Empty Then
                            RecordStore.ProjectPartners(i, 4) = partners(4)
                        End If
                        If partners(5) <> String.Empty Then
                            RecordStore.ProjectPartners(i, 5) = partners(5)
                        End If
                        ' Each pass's key and three raw scores go into the first empty slot of the
                        ' project's 16 key slots. At most 14 passes run, so the slots are enough
                        ' when the project's key slots start empty.
                        For k = 0 To keyCount
                            For s = 0 To 15
                                If RecordStore.ProjectKeys(i, s) = String.Empty Then
                                    RecordStore.ProjectKeys(i, s) = recordKeys(k)
                                    RecordStore.ProjectAltScores(i, s) = altScores(k)
                                    RecordStore.ProjectPrimaryScores(i, s) = primaryScores(k)
                                    RecordStore.ProjectExtScores(i, s) = extScores(k)
                                    Exit For
                                End If
                            Next
                        Next
                        ' The first four staff records employed by this company, in roster order,
                        ' are stored with their value and full name in the project's four staff
                        ' slots.
                        For k = 0 To RecordStore.StaffMaxIndex
                            If RecordStore.StaffEmployers(k) = RecordStore.CompanyNames(e) Then
                                For n = 0 To 3
                                    If RecordStore.ProjectStaffNames(i, n) = String.Empty Then
                                        RecordStore.ProjectStaffValues(i, n) = CInt(RecordStore.StaffValues(k))
                                        RecordStore.ProjectStaffNames(i, n) = RecordStore.StaffFirstNames(k) & StringDecoder.GetString(1203339491) & RecordStore.StaffLastNames(k)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                        ' AssignSlot receives mode 2, the company index, the trade date, the new
                        ' title and the company name. Exit For then ends the slot search, so one
                        ' turn creates at most one project.
                        SlotScheduler.AssignSlot(2, e, tradeDate, RecordStore.ProjectTitles(i), RecordStore.ProjectCompanies(i))
                        Exit For
                    End If
                Next
                ' The item cost is taken from company funds and is also charged to each named
                ' staff member of the company in proportion to their share; a cost of 30,000 and a
                ' share of 10 takes 3,000. This happens even when no project slot was free,
                ' because it sits outside the slot loop.
                RecordStore.CompanyFunds(e) = RecordStore.CompanyFunds(e) - itemCost
                For n = 0 To RecordStore.StaffMaxIndex
                    If RecordStore.StaffFirstNames(n) <> String.Empty And RecordStore.StaffEmployers(n) = RecordStore.CompanyNames(e) Then
                        RecordStore.StaffBalances(n) = CLng(RecordStore.StaffBalances(n) - itemCost * RecordStore.StaffShares(n) / 100)
                    End If
                Next
                ' The four media costs are posted here as one amount against the company's account
                ' code, with a decoded category and a description built from a decoded prefix and
                ' the company name.
                BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203347585), totalMediaCost, String.Empty, StringDecoder.GetString(1203337515) & RecordStore.CompanyNames(e))
                ' A fee is posted for each partner whose name exactly matches a contact name,
                ' using the fee of the first such contact. Slot 0 is also skipped when it holds
                ' the company's own name.
                If partners(0) <> RecordStore.CompanyNames(e) And partners(0) <> String.Empty Then
                    For contactIndex0 = 0 To 500
                        If RecordStore.ContactNames(contactIndex0) = partners(0) Then
                            BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203325298), RecordStore.ContactFees(contactIndex0), String.Empty, StringDecoder.GetString(1203337948) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                If partners(1) <> String.Empty Then
                    For contactIndex1 = 0 To 500
                        If RecordStore.ContactNames(contactIndex1) = partners(1) Then
                            BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203325298), RecordStore.ContactFees(contactIndex1), String.Empty, StringDecoder.GetString(1203337948) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                If partners(2) <> String.Empty Then
                    For contactIndex2 = 0 To 500
                        If RecordStore.ContactNames(contactIndex2) = partners(2) Then
                            BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203325298), RecordStore.ContactFees(contactIndex2), String.Empty, StringDecoder.GetString(1203337948) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                If partners(3) <> String.Empty Then
                    For contactIndex3 = 0 To 500
                        If RecordStore.ContactNames(contactIndex3) = partners(3) Then
                            BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203325298), RecordStore.ContactFees(contactIndex3), String.Empty, StringDecoder.GetString(1203337948) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                If partners(4) <> String.Empty Then
                    For contactIndex4 = 0 To 500
                        If RecordStore.ContactNames(contactIndex4) = partners(4) Then
                            BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203325298), RecordStore.ContactFees(contactIndex4), String.Empty, StringDecoder.GetString(1203337948) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                If partners(5) <> String.Empty Then
                    For contactIndex5 = 0 To 500
                        If RecordStore.ContactNames(contactIndex5) = partners(5) Then
                            BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203325298), RecordStore.ContactFees(contactIndex5), String.Empty, StringDecoder.GetString(1203337948) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                ' The bonus is posted whether or not it is 0.
                BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203355030), bonusAmount, String.Empty, StringDecoder.GetString(1203337147) & RecordStore.CompanyNames(e))
                ' Only a location bought from another owner produces postings: one against the
                ' company and one to the owner, both for locationPrice.
                If locationOwner <> RecordStore.CompanyAccountCodes(e) Then
                    BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203349504), locationPrice, String.Empty, StringDecoder.GetString(1203337063) & RecordStore.CompanyNames(e))
                    BatchProcessor.PostTransaction(locationOwner, StringDecoder.GetString(1203355002), locationPrice, String.Empty, StringDecoder.GetString(1203336961) & RecordStore.CompanyNames(e))
                End If
                ' Each part owner found among the account codes gets a posting of that part's cost
                ' along with the account's type. An owner with no matching code gets nothing, yet
                ' the company's combined part posting below still includes that part's cost.
                If partOwners(0) <> String.Empty Then
                    For n = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(n) = partOwners(0) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(n), StringDecoder.GetString(1203355591), partCosts(0), BatchProcessor.AccountTypes(n), StringDecoder.GetString(1203337982) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                If partOwners(1) <> String.Empty Then
                    For n = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(n) = partOwners(1) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(n), StringDecoder.GetString(1203355591), partCosts(1), BatchProcessor.AccountTypes(n), StringDecoder.GetString(1203337982) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                If partOwners(2) <> String.Empty Then
                    For n = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(n) = partOwners(2) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(n), StringDecoder.GetString(1203355591), partCosts(2), BatchProcessor.AccountTypes(n), StringDecoder.GetString(1203337982) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                If partOwners(3) <> String.Empty Then
                    For n = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(n) = partOwners(3) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(n), StringDecoder.GetString(1203355591), partCosts(3), BatchProcessor.AccountTypes(n), StringDecoder.GetString(1203337982) & RecordStore.CompanyNames(e))
                            Exit For
                        End If
                    Next
                End If
                ' The company's part posting is the sum of all four part costs, whether or not
                ' each owner was found.
                BatchProcessor.PostTransaction(RecordStore.CompanyAccountCodes(e), StringDecoder.GetString(1203355525), partCosts(0) + partCosts(1) + partCosts(2) + partCosts(3), String.Empty, StringDecoder.GetString(1203337429) & RecordStore.CompanyNames(e))
                ' The search starts at account position 1, so position 0 is never matched here.
                ' For the company's account, the first generated name equal to its primary or
                ' current name is passed to ItemCatalog2.AddItemScore together with one decoded
                ' string.
                For k = 1 To RecordStore.MaxIndex
                    If BatchProcessor.AccountCodes(k) = RecordStore.CompanyAccountCodes(e) Then
                        If BatchProcessor.PrimaryNames(k) <> String.Empty Or BatchProcessor.CurrentNames(k) <> String.Empty Then
                            For n = 0 To 250
                                If BatchProcessor.PrimaryNames(k) = BatchProcessor.GeneratedNames(n) Or BatchProcessor.CurrentNames(k) = BatchProcessor.GeneratedNames(n) Then
                                    ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(n), StringDecoder.GetString(1203333861))
                                    Exit For
                                End If
                            Next
                        End If
                        Exit For
                    End If
                Next
                ' For each medium, the owner account, when found, gets a posting of that medium's
                ' cost. In both branches the company owner code then gets a posting of the same
                ' cost, so that second posting happens for every category.
                If mediaOwners(0) <> String.Empty Then
                    For n = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(n) = mediaOwners(0) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(n), StringDecoder.GetString(1203354941), mediaCosts(0), String.Empty, StringDecoder.GetString(1203337469))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.CompanyOwnerCodes(e), StringDecoder.GetString(1203347585), mediaCosts(0), String.Empty, StringDecoder.GetString(1203337398))
                Else
                    BatchProcessor.PostTransaction(RecordStore.CompanyOwnerCodes(e), StringDecoder.GetString(1203347585), mediaCosts(0), String.Empty, StringDecoder.GetString(1203337398))
                End If
                If mediaOwners(1) <> String.Empty Then
                    For n = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(n) = mediaOwners(1) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(n), StringDecoder.GetString(1203354941), mediaCosts(1), String.Empty, StringDecoder.GetString(1203337321))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.CompanyOwnerCodes(e), StringDecoder.GetString(1203347585), mediaCosts(1), String.Empty, StringDecoder.GetString(1203337247))
                Else
                    BatchProcessor.PostTransaction(RecordStore.CompanyOwnerCodes(e), StringDecoder.GetString(1203347585), mediaCosts(1), String.Empty, StringDecoder.GetString(1203337247))
                End If
                If mediaOwners(2) <> String.Empty Then
                    For n = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(n) = mediaOwners(2) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(n), StringDecoder.GetString(1203354941), mediaCosts(2), String.Empty, StringDecoder.GetString(1203337679))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.CompanyOwnerCodes(e), StringDecoder.GetString(1203347585), mediaCosts(2), String.Empty, StringDecoder.GetString(1203337721))
                Else
                    BatchProcessor.PostTransaction(RecordStore.CompanyOwnerCodes(e), StringDecoder.GetString(1203347585), mediaCosts(2), String.Empty, StringDecoder.GetString(1203337721))
                End If
                If mediaOwners(3) <> String.Empty Then
                    For n = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(n) = mediaOwners(3) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(n), StringDecoder.GetString(1203354941), mediaCosts(3), String.Empty, StringDecoder.GetString(1203337653))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.CompanyOwnerCodes(e), StringDecoder.GetString(1203347585), mediaCosts(3), String.Empty, StringDecoder.GetString(1203337573))
                Else
                    BatchProcessor.PostTransaction(RecordStore.CompanyOwnerCodes(e), StringDecoder.GetString(1203347585), mediaCosts(3), String.Empty, StringDecoder.GetString(1203337573))
                End If
                ' i still holds the project slot chosen above, so the schedule entry uses that
                ' project's first check date.
                ScheduleEntries(e, 2, 2, 4, RecordStore.ProjectCheckDate1(i))
            End If
            Return True

        Catch ex As Exception
            ' The log text is a decoded prefix, the exception message, the same separator used in
            ' full names, and the full exception text including its stack trace.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203337895) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
            Return False
        Finally
            ' The Finally block runs on both return paths and only resets locals. The shared
            ' RecordStore arrays and the thread culture keep whatever this call wrote.
            i = 0
            k = 0
            n = 0
            s = 0
            isDone = False
            keyCount = 0
            randomValue = 0
            unusedCounter = 0
            recordKey = Nothing
            recordKeys = Nothing
            altScores = Nothing
            primaryScores = Nothing
            extScores = Nothing
            altScore = 0
            extScore = 0
            primaryScore = 0
            itemName = Nothing
            itemCost = 0
            locationName = Nothing
            locationPrice = 0
            bonusAmount = 0
            skillTotal = 0
            launchDate = Nothing
            candidateDate = Nothing
            tradeDate = Nothing
            unusedAmount0 = 0
            unusedAmount1 = 0
            totalMediaCost = 0
            budget0 = 0
            mediaName0 = Nothing
            unusedFlag0 = False
            unusedName0 = Nothing
            extraCost0 = 0
            budget1 = 0
            mediaName1 = Nothing
            unusedFlag1 = False
            unusedName1 = Nothing
            extraCost1 = 0
            budget2 = 0
            mediaName2 = Nothing
            unusedFlag2 = False
            unusedName2 = Nothing
            extraCost2 = 0
            budget3 = 0
            mediaName3 = Nothing
            unusedFlag3 = False
            unusedName3 = Nothing
            extraCost3 = 0
            unusedIndex0 = 0
            unusedIndex1 = 0
            mediaPick = 0
            unusedValues = Nothing
            mediaCostValue = 0
            roll = 0
            skillValues = Nothing
            skillNames = Nothing
            lowestSkill = 0
            fallbackNames = Nothing
            fallbackValues = Nothing
            accountIndex = 0
            statShares = Nothing
            partNames = Nothing
            partIsOwn = Nothing
            partOwners = Nothing
            partCosts = Nothing
            unusedCount2 = 0
            unusedCount0 = 0
            partPick = 0
            partPool0 = Nothing
            partPool1 = Nothing
            partPool2 = Nothing
            partPool3 = Nothing
            partPoolCounts = Nothing
            poolNames = Nothing
            poolCosts = Nothing
            poolOwners = Nothing
            mediaOwners = Nothing
            mediaCosts = Nothing
            mediaCost = 0
            mediaCount = 0
            unusedCount1 = 0
            partners = Nothing
            partnerCount = 0
            partnerStart = 0
            namePool = Nothing
            namePoolCount = 0
            managerIndex = 0
            hasManager = False
            managerExperience = 0
            skillComparer = Nothing
            candidateName = Nothing
            affordableCount = 0
            affordableItems = Nothing
            affordablePrices = Nothing
            itemBoostA = 0
            itemBoostB = 0
            itemBoostC = 0
            locationNames = Nothing
            locationPrices = Nothing
            locationOwners = Nothing
            averageSkill = 0
            locationBudget = 0
            locationCount = 0
            locationOwner = Nothing
            sortedPrimary = Nothing
            sortedNames0 = Nothing
            sortedAlt = Nothing
            sortedNames1 = Nothing
            sortedExt = Nothing
            sortedNames2 = Nothing
            scoreComparer = Nothing
            unusedComparer0 = Nothing
            unusedComparer1 = Nothing
            boostAmount = 0
            rating0 = 0
            rating1 = 0
            rating2 = 0
            rating3 = 0
            unusedText = Nothing
        End Try
    End Function

End Module
