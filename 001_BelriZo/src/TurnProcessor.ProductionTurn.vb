Imports System.Globalization
Imports System.Threading

Partial Module TurnProcessor
    ''' <summary>
    ''' person indexes every per-person RecordStore array (FirstName, Skill1, Balance and so on) and
    ''' is also passed to the ScoreHelpers and BatchProcessor calls. quickMode does two things here.
    ''' It sets collabLimit to -1, so the FeatureCount test in every guest filter only passes for a
    ''' negative count, and it skips the ScheduleEntries call at the end. The assistant filter has
    ''' its own fixed AssistCount limit and quickMode does not change it.
    ''' </summary>
    Public Sub ProcessEntityTurn(ByVal person As Integer, ByVal quickMode As Boolean)
        Dim releaseDate As Date
        Dim dayAfterRelease As Date
        ' Both cultures are set on the calling thread and stay set after this method returns. The
        ' culture governs how Date and number values become text in the & concatenations below
        ' (TrackLog lines, titles, messages). It also governs how candidateDate.ToString formats
        ' the dates compared when picking the release day, so changing the culture changes those
        ' strings and that comparison. The True argument lets user overrides of the culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim venueCost As Long = 0
        Dim venueName As String = String.Empty
        Dim projectTitle As String = String.Empty
        ' avgExtScore, avgAltScore and avgScore start at 0 because the averaging loops near the
        ' end add every track's score into them before dividing. Any earlier use of these
        ' variables would feed into those sums.
        Dim avgExtScore As Integer = 0
        Dim avgAltScore As Integer = 0
        Dim avgScore As Integer = 0
        ' The per-track arrays titles, guests, extScores, altScores, scores and assistants each
        ' have 14 entries, indexes 0 to 13. The track loops run from 0 To trackCount inclusive, so
        ' trackCount, taken from RandomBetween(9, 13), must stay at 13 or below to fit. A
        ' trackCount of 9 means ten tracks.
        Dim titles(13) As String
        Dim guests(13) As String
        Dim guestCost As Long = 0
        Dim extScores(13) As Integer
        Dim altScores(13) As Integer
        Dim scores(13) As Integer
        Dim assistants(13) As String
        Dim assistantCost As Long = 0
        Dim topSkill As Integer = 0
        ' partnerStart raises the lower bound of the partner loop. When the bonus roll has already
        ' put the person's own name into partners(0), one fewer draw is made. The loop places each
        ' pick in the first empty partners slot, which is then slot 1 or later. It stays 0 when
        ' the bonus roll does not fire.
        Dim partnerStart As Integer = 0
        Dim bonusBudget As Long = 0
        ' usedCollaborators holds every guest and assistant taken in this project, in 16 entries
        ' (indexes 0 to 15). It is not cleared between tracks, so a person already chosen for one
        ' track is skipped by the alreadyUsed scan on later tracks.
        Dim usedCollaborators(15) As String
        Dim alreadyUsed As Boolean = False
        ' candidateIndexes and candidateNames, like assistantIndexes and assistantNames, are
        ' filled from index 1, never 0, so a draw of RandomBetween(1, candidateCount) can index
        ' them directly. With three candidates they fill entries 1, 2 and 3.
        Dim candidateIndexes(100) As Integer
        Dim candidateNames(100) As String
        Dim collabLimit As Integer = 0
        Dim roll As Integer = 0
        Dim candidateCount As Integer = 0
        ' The four-entry arrays payoutShares, chosenChannelCosts, chosenChannelOwners,
        ' chosenChannels, supplyCosts and supplyOwners share one category index. Entry 0 goes with
        ' budgetA, 1 with budgetB, 2 with budgetC and 3 with budgetD.
        Dim payoutShares(3) As Long
        Dim chosenChannelCosts(3) As Long
        Dim chosenChannelOwners(3) As String
        Dim chosenChannels(3) As String
        ' channelPool0 to channelPool3 collect channel names for the four slot columns of
        ' RecordStore.ChannelSlots. A channel flagged in several columns is copied into several
        ' pools, and channelPoolCounts holds how many names each pool received.
        Dim channelPool0(100) As String
        Dim channelPool1(100) As String
        Dim channelPool2(100) As String
        Dim channelPool3(100) As String
        Dim channelPoolCounts(3) As Integer
        Dim channelPick As Integer = 0
        Dim startDate As Date
        Dim candidateDate As Date
        Dim pickedPartner As String = String.Empty
        Dim partnerRolls As Integer = 0
        Dim partnerCount As Integer = 0
        ' partners has six slots, 0 to 5, which match the six partner arguments of the score
        ' helpers, the six TrackLog partner fields and ProjectPartners columns 0 to 5.
        Dim partners(5) As String
        ' partnerPool (501 entries) holds the names partners are drawn from. Entries are appended
        ' in order, so its filled part is indexes 0 to partnerCount - 1, which is the range the
        ' partner draw uses.
        Dim partnerPool(500) As String
        ' fallbackPartners is filled from index 1 so that RandomBetween(1, counter) can index it
        ' directly.
        Dim fallbackPartners(100) As String
        ' ownerIndex is the BatchProcessor.AccountCodes position of the person's owner. It stays 0
        ' when no code matches, and then the label fields receive AccountCodes(0).
        Dim ownerIndex As Integer = 0
        Dim i As Integer = 0
        Dim n As Integer = 0
        Dim k As Integer = 0
        Dim r As Integer = 0
        Dim s As Integer = 0
        Dim pick As Integer = 0
        Dim counter As Integer = 0
        Dim trackCount As Integer = 0
        Dim skillTotal As Integer = 0
        ' budgetA to budgetD are the four category budgets, set from the level bands after the
        ' tracks are scored. They price suppliers (units times budget) and channels (rate times
        ' budget), are stored on the project, and add 30, 35, 31 and 25 percent of themselves to
        ' ProjectCost.
        Dim budgetA As Long = 0
        Dim budgetB As Long = 0
        Dim budgetC As Long = 0
        Dim budgetD As Long = 0
        Dim marketingA As Long = 0
        Dim marketingB As Long = 0
        Dim marketingC As Long = 0
        Dim marketingD As Long = 0
        Dim supplyA As String = String.Empty
        Dim supplyB As String = String.Empty
        Dim supplyC As String = String.Empty
        Dim supplyD As String = String.Empty
        Dim supplyCosts(3) As Long
        Dim supplyOwners(3) As String
        ' supplierList, supplierCostList and supplierOwnerList are scratch lists reused for each
        ' of the four supplier categories. Each pass clears all 171 entries first, so names from
        ' an earlier category cannot be drawn for the next one.
        Dim supplierList(170) As String
        Dim supplierCostList(170) As Long
        Dim supplierOwnerList(170) As String
        Dim supplyCount As Integer = 0
        Dim supplyPick As Integer = 0
        Dim supplyUnitCost As Integer = 0
        Dim supplyCost As Long = 0
        ' venueList and venueCostList hold the venues the person can afford, with each cost at the
        ' same index as its name.
        Dim venueList(500) As String
        Dim venueCostList(500) As Long
        Dim venueCount As Integer = 0
        ' venueScoreA to venueScoreC are the three ratings of the chosen venue, or the person's
        ' BaseRating when no venue is affordable. Each one selects a random bonus band that is
        ' added to every track's three scores.
        Dim venueScoreA As Integer = 0
        Dim venueScoreB As Integer = 0
        Dim venueScoreC As Integer = 0
        Dim assistantIndexes(100) As Integer
        Dim assistantNames(100) As String
        Dim assistantCount As Integer = 0
        ' ownSkills and ownSkillKeys are parallel arrays. Array.Sort orders ownSkills, the keys
        ' array, with the comparer and moves ownSkillKeys in step, so each key string stays beside
        ' its skill value. otherSkills and otherSkillKeys work the same way for other people.
        Dim ownSkills(3) As Integer
        Dim ownSkillKeys(3) As String
        Dim otherSkills(3) As Integer
        Dim otherSkillKeys(3) As String
        ' sortComparer is replaced by a new ReverseCaseInsensitiveComparer instance before each
        ' sort of otherSkills, so every sort is given its own instance.
        Dim sortComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim averageSkill As Integer = 0
        ' sponsorLimit caps the cost of the sponsors considered when the owner has none of its
        ' own. It is set from the person's average skill.
        Dim sponsorLimit As Long = 0
        Dim sponsorList(20) As String
        Dim sponsorCostList(20) As Long
        Dim sponsorOwnerList(20) As String
        Dim sponsorCount As Integer = 0
        Dim sponsorName As String = String.Empty
        Dim sponsorCost As Long = 0
        Dim sponsorOwner As String = String.Empty

        ' Every step from here to the final posting runs inside one Try. An exception at any point
        ' skips all remaining steps, so Balance, FeatureCount, TrackLog and other tables may
        ' already hold part of this turn when the Catch runs.
        Try
            ' Finds the owner's position in BatchProcessor.AccountCodes, where the first match
            ' wins. That index is used below to copy the owner's account code into the person's
            ' label fields.
            For i = 0 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(i) = RecordStore.OwnerCode(person) Then
                    ownerIndex = i
                    Exit For
                End If
            Next
            ' collabLimit is the highest FeatureCount a guest may have. With 8, a person featured
            ' up to 8 times can still be picked. With -1 in quick mode, nobody with a FeatureCount
            ' of 0 or more qualifies, so no guests are taken.
            If quickMode Then
                collabLimit = -1
            Else
                collabLimit = 8
            End If
            ' The whole turn happens only when all three tests hold. And evaluates every operand,
            ' so IsSpecialCode and IsLocked are read even when TurnsLeft is 0. TurnsLeft is
            ' lowered by one only when a project slot is found further down.
            If RecordStore.TurnsLeft(person) > 0 And ScoreHelpers.IsSpecialCode(RecordStore.StatusCode(person)) And Not RecordStore.IsLocked(person) Then
                ' The salary is credited before anything is priced, so the venue, guest and
                ' assistant affordability tests all see the balance with this turn's salary
                ' included. For example, a balance of 10,000 and a salary of 30,000 let venues
                ' costing up to 40,000 qualify.
                RecordStore.Balance(person) = RecordStore.Balance(person) + RecordStore.Salary(person)
                ' With a contract and a current label, the owner's account code goes into
                ' PreviousLabel together with the salary. With a contract and no current label,
                ' the code becomes the current label. Without a contract, the current label and
                ' salary are set, the previous ones are cleared and HasContract is set, so after
                ' this block the person always has a contract.
                If RecordStore.HasContract(person) Then
                    If RecordStore.CurrentLabel(person) <> String.Empty Then
                        RecordStore.PreviousLabel(person) = BatchProcessor.AccountCodes(ownerIndex)
                        RecordStore.PreviousSalary(person) = RecordStore.Salary(person)
                    ElseIf RecordStore.CurrentLabel(person) = String.Empty Then
                        RecordStore.CurrentLabel(person) = BatchProcessor.AccountCodes(ownerIndex)
                        RecordStore.CurrentSalary(person) = RecordStore.Salary(person)
                    End If
                ElseIf Not RecordStore.HasContract(person) Then
                    RecordStore.CurrentLabel(person) = BatchProcessor.AccountCodes(ownerIndex)
                    RecordStore.CurrentSalary(person) = RecordStore.Salary(person)
                    RecordStore.PreviousLabel(person) = String.Empty
                    RecordStore.PreviousSalary(person) = 0
                    RecordStore.HasContract(person) = True
                End If
                ' skillTotal is the raw sum of the four skills. It is only used after the tracks
                ' are written, where it is multiplied by 0.25 to choose the bonus budget band.
                skillTotal = RecordStore.Skill1(person) + RecordStore.Skill2(person) + RecordStore.Skill3(person) + RecordStore.Skill4(person)
                ' projectTitle is built with an empty title list. It becomes the project's title,
                ' the person's LastTitle, and part of the guest and assistant messages.
                projectTitle = ScoreHelpers.BuildRecordKey(1, person, String.Empty)
                ' trackCount is an upper index, not a count. The track loops run 0 To trackCount,
                ' so a pick of 12 makes 13 tracks.
                pick = CInt(ScoreHelpers.RandomBetween(9, 13))
                trackCount = pick
                ' The bonus roll may put the person's own full name into partners(0). Each level
                ' band rolls a different RandomBetween and compares it with a fixed value. Level
                ' 30 needs RandomBetween(1, 7) to return 5, level 85 needs RandomBetween(1, 4) to
                ' return 3, and level 95 needs RandomBetween(1, 2) to return 1. A negative level
                ' matches no band, so no roll is made.
                If RecordStore.HasBonusRoll(person) Then
                    If RecordStore.Level(person) >= 0 And RecordStore.Level(person) <= 25 Then
                        counter = CInt(ScoreHelpers.RandomBetween(1, 8))
                        If counter = 5 Then
                            ' A full name is FirstName, a separator key and LastName. The same
                            ' form is used for every name comparison and every stored name in this
                            ' method, so two names match only when both parts agree.
                            partners(0) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.Level(person) >= 26 And RecordStore.Level(person) <= 40 Then
                        counter = CInt(ScoreHelpers.RandomBetween(1, 7))
                        If counter = 5 Then
                            partners(0) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.Level(person) >= 41 And RecordStore.Level(person) <= 60 Then
                        counter = CInt(ScoreHelpers.RandomBetween(1, 6))
                        If counter = 5 Then
                            partners(0) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.Level(person) >= 61 And RecordStore.Level(person) <= 80 Then
                        counter = CInt(ScoreHelpers.RandomBetween(1, 5))
                        If counter = 5 Then
                            partners(0) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.Level(person) >= 81 And RecordStore.Level(person) <= 90 Then
                        counter = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If counter = 3 Then
                            partners(0) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person)
                            partnerStart = 1
                        End If
                    ElseIf RecordStore.Level(person) >= 91 Then
                        ' The 91-and-above band compares with 1 and the 81 to 90 band compares
                        ' with 3, while the four lower bands all compare with 5.
                        counter = CInt(ScoreHelpers.RandomBetween(1, 2))
                        If counter = 1 Then
                            partners(0) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person)
                            partnerStart = 1
                        End If
                    End If
                End If
                ' The four skills are loaded in the order Skill1, Skill2, Skill4, Skill3. The same
                ' order is used for otherSkills, for the levelA to levelD budgets and for the four
                ' supplier type keys, which are the key strings loaded here.
                ownSkills(0) = RecordStore.Skill1(person)
                ownSkills(1) = RecordStore.Skill2(person)
                ownSkills(2) = RecordStore.Skill4(person)
                ownSkills(3) = RecordStore.Skill3(person)
                ownSkillKeys(0) = StringDecoder.GetString(1203340776)
                ownSkillKeys(1) = StringDecoder.GetString(1203340676)
                ownSkillKeys(2) = StringDecoder.GetString(1203340685)
                ownSkillKeys(3) = StringDecoder.GetString(1203340690)
                Dim ownComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                ' After the sort, topSkill is whichever skill value ReverseCaseInsensitiveComparer
                ' places first. It sets the number of partner draws and the minimum partner level
                ' below.
                Array.Sort(ownSkills, ownSkillKeys, ownComparer)
                topSkill = ownSkills(0)
                ' partnerRolls is the upper bound of the partner loop, which starts at
                ' partnerStart. For a topSkill of 75 it is RandomBetween(1, 3). With partnerStart
                ' 0 and a result of 2, the loop runs for 0, 1 and 2, making three draws; with
                ' partnerStart 1 it makes two.
                If topSkill >= 0 And topSkill <= 0 Then
                    partnerRolls = 1
                ElseIf topSkill >= 21 And topSkill <= 40 Then
                    partnerRolls = CInt(ScoreHelpers.RandomBetween(1, 2))
                ElseIf topSkill >= 41 And topSkill <= 50 Then
                    partnerRolls = CInt(ScoreHelpers.RandomBetween(1, 2))
                ElseIf topSkill >= 51 And topSkill <= 90 Then
                    partnerRolls = CInt(ScoreHelpers.RandomBetween(1, 3))
                ElseIf topSkill >= 91 Then
                    partnerRolls = CInt(ScoreHelpers.RandomBetween(2, 4))
                End If

                ' Builds the partner pool from all 501 PartnerNames entries. A partner qualifies
                ' with a name, a role equal to a fixed role key or to the person's own role, and a
                ' level of at least topSkill - 20. With topSkill 70, partners at level 50 or above
                ' qualify. Each match is appended at the first empty partnerPool entry.
                i = 0
                Do
                    If RecordStore.PartnerNames(i) <> String.Empty AndAlso (RecordStore.PartnerRoles(i) = StringDecoder.GetString(1203340774) Or RecordStore.PartnerRoles(i) = RecordStore.Role(person)) AndAlso RecordStore.PartnerLevels(i) >= topSkill - 20 Then
                        n = 0
                        Do
                            If partnerPool(n) = String.Empty Then
                                partnerPool(n) = RecordStore.PartnerNames(i)
                                partnerCount = partnerCount + 1
                                Exit Do
                            End If
                            n = n + 1
                        Loop Until n > 500
                    End If
                    i = i + 1
                Loop Until i > 500
                ' When no partner passes the filter, the pool is refilled from every named partner
                ' regardless of role or level. Those names are first gathered into
                ' fallbackPartners from index 1. Ten random draws (n from 1 to 10) then copy names
                ' into partnerPool, so the same name can appear in the pool more than once.
                If partnerCount = 0 Then
                    counter = 0
                    n = 0
                    Do
                        If RecordStore.PartnerNames(n) <> String.Empty Then
                            s = 1
                            Do
                                If fallbackPartners(s) = String.Empty Then
                                    fallbackPartners(s) = RecordStore.PartnerNames(n)
                                    counter = counter + 1
                                    Exit Do
                                End If
                                s = s + 1
                            Loop Until s > 100
                        End If
                        n = n + 1
                    Loop Until n > 500
                    n = 1
                    Do
                        s = 0
                        Do
                            If partnerPool(s) = String.Empty Then
                                ' RandomBetween(1, counter) indexes the fallback names, which are
                                ' stored at 1 to counter.
                                partnerPool(s) = fallbackPartners(CInt(ScoreHelpers.RandomBetween(1, counter)))
                                partnerCount = partnerCount + 1
                                Exit Do
                            End If
                            s = s + 1
                        Loop Until s > 500
                        n = n + 1
                    Loop Until n > 10
                End If
                ' Each draw takes a random pool index from 0 to partnerCount - 1 and targets the
                ' first empty partners slot. If that name is already among the partners, it is
                ' replaced by Nothing, which VB string comparison treats as equal to String.Empty.
                ' The slot then stays free and the draw adds no partner. The pool is not reduced
                ' after a draw, so repeat picks are possible.
                For i = partnerStart To partnerRolls
                    counter = CInt(ScoreHelpers.RandomBetween(0, partnerCount - 1))
                    n = 0
                    Do
                        If partners(n) = String.Empty Then
                            pickedPartner = partnerPool(counter)
                            s = 0
                            Do
                                ' The duplicate scan covers all six slots, including the one about
                                ' to be filled, which is empty at this point.
                                If partners(s) = pickedPartner Then
                                    pickedPartner = Nothing
                                    Exit Do
                                End If
                                s = s + 1
                            Loop Until s > 5
                            ' The slot receives the picked name or Nothing, and the loop ends
                            ' either way, so one draw fills at most one slot.
                            partners(n) = pickedPartner
                            Exit Do
                        End If
                        n = n + 1
                    Loop Until n > 5
                Next

                ' Clears all 501 venue entries before the list is rebuilt, because the first-empty
                ' scan below relies on unused entries being empty.
                n = 0
                Do
                    venueList(n) = Nothing
                    venueCostList(n) = 0
                    n = n + 1
                Loop Until n > 500
                venueScoreA = 0
                venueScoreB = 0
                venueScoreC = 0
                venueCount = 0
                i = 0
                Do
                    ' A venue qualifies when it has a name and costs no more than the person's
                    ' balance, which already includes this turn's salary. Qualifying venues are
                    ' appended in order, and venueCount counts them.
                    If Not RecordStore.VenueNames(i) = String.Empty And RecordStore.VenueCosts(i) <= RecordStore.Balance(person) Then
                        n = 0
                        Do
                            If venueList(n) = String.Empty Then
                                venueList(n) = RecordStore.VenueNames(i)
                                venueCostList(n) = RecordStore.VenueCosts(i)
                                Exit Do
                            End If
                            n = n + 1
                        Loop Until n > 500
                        venueCount = venueCount + 1
                    End If
                    i = i + 1
                Loop Until i > 500
                ' With no affordable venue, the person's own full name is used as the venue name
                ' and nothing is charged. All three venue ratings take the person's BaseRating, so
                ' all three bonus bands below depend on that one value.
                If venueCount = 0 Then
                    venueName = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person)
                    venueCost = 0
                    venueScoreA = RecordStore.BaseRating(person)
                    venueScoreB = RecordStore.BaseRating(person)
                    venueScoreC = RecordStore.BaseRating(person)
                Else
                    ' The draw indexes venueList from 0 to venueCount - 1. The ratings are then
                    ' looked up again by name, and the first RecordStore venue with that name
                    ' supplies them. Two venues sharing a name would therefore both get the first
                    ' one's ratings.
                    pick = CInt(ScoreHelpers.RandomBetween(0, venueCount - 1))
                    venueName = venueList(pick)
                    venueCost = venueCostList(pick)
                    i = 0
                    Do
                        If RecordStore.VenueNames(i) = venueName Then
                            venueScoreA = RecordStore.VenueRatingA(i)
                            venueScoreB = RecordStore.VenueRatingB(i)
                            venueScoreC = RecordStore.VenueRatingC(i)
                            Exit Do
                        End If
                        i = i + 1
                    Loop Until i > 500
                End If

                ' First looks for untaken sponsors whose owner code equals the person's owner
                ' code. If any exist, the first one found is used, sponsorOwner becomes the
                ' person's own owner code and sponsorCost stays 0, so the sponsor postings at the
                ' end are skipped.
                r = 0
                Do
                    If Not RecordStore.SponsorNames(r) = String.Empty And RecordStore.SponsorOwners(r) = RecordStore.OwnerCode(person) And Not RecordStore.SponsorTaken(r) Then
                        n = 0
                        Do
                            If sponsorList(n) = String.Empty Then
                                sponsorList(n) = RecordStore.SponsorNames(r)
                                Exit Do
                            End If
                            n = n + 1
                        Loop Until n > 20
                    End If
                    r = r + 1
                Loop Until r > 270
                If sponsorList(0) <> String.Empty Then
                    sponsorName = sponsorList(0)
                    sponsorOwner = RecordStore.OwnerCode(person)
                Else
                    ' Without an owned sponsor, a cost ceiling is picked from the average of the
                    ' four skills. The / operator divides as Double, and CInt rounds halves to the
                    ' even integer. A skill sum of 202 gives 50.5, which rounds to 50 (limit
                    ' 100,000), while 206 gives 51.5, which rounds to 52.
                    averageSkill = CInt((RecordStore.Skill1(person) + RecordStore.Skill2(person) + RecordStore.Skill4(person) + RecordStore.Skill3(person)) / 4)
                    If averageSkill >= 0 And averageSkill <= 20 Then
                        sponsorLimit = 40000
                    ElseIf averageSkill >= 21 And averageSkill <= 40 Then
                        sponsorLimit = 80000
                    ElseIf averageSkill >= 41 And averageSkill <= 60 Then
                        sponsorLimit = 100000
                    ElseIf averageSkill >= 61 And averageSkill <= 70 Then
                        sponsorLimit = 120000
                    ElseIf averageSkill >= 71 And averageSkill <= 80 Then
                        sponsorLimit = 150000
                    ElseIf averageSkill >= 81 And averageSkill <= 90 Then
                        sponsorLimit = 250000
                    ElseIf averageSkill >= 90 And averageSkill <= 94 Then
                        sponsorLimit = 1000000
                    ElseIf averageSkill >= 95 Then
                        sponsorLimit = 5000000
                    End If
                    ' Collects untaken named sponsors that cost no more than sponsorLimit, keeping
                    ' each cost and owner at the same index as the name. The list holds 21 entries
                    ' (0 to 20); once it is full, further matches are not added.
                    r = 0
                    Do
                        If Not RecordStore.SponsorNames(r) = String.Empty And RecordStore.SponsorCosts(r) <= sponsorLimit And Not RecordStore.SponsorTaken(r) Then
                            n = 0
                            Do
                                If sponsorList(n) = String.Empty Then
                                    sponsorList(n) = RecordStore.SponsorNames(r)
                                    sponsorCostList(n) = RecordStore.SponsorCosts(r)
                                    sponsorOwnerList(n) = RecordStore.SponsorOwners(r)
                                    Exit Do
                                End If
                                n = n + 1
                            Loop Until n > 20
                        End If
                        r = r + 1
                    Loop Until r > 270
                    ' Counts the filled sponsor entries. Comparing a String with Nothing treats
                    ' String.Empty as equal, so only entries that hold a name are counted.
                    r = 0
                    Do
                        If sponsorList(r) <> Nothing Then
                            sponsorCount = sponsorCount + 1
                        End If
                        r = r + 1
                    Loop Until r > 20
                    ' The draw takes an index from 0 to sponsorCount - 1. The chosen sponsor's
                    ' cost and owner drive the two sponsor postings at the end.
                    pick = CInt(ScoreHelpers.RandomBetween(0, sponsorCount - 1))
                    sponsorName = sponsorList(pick)
                    sponsorCost = sponsorCostList(pick)
                    sponsorOwner = sponsorOwnerList(pick)
                End If

                ' titleList holds the titles of the tracks already built, each followed by a
                ' separator key. It is passed to BuildRecordKey, so each new title is built with
                ' the earlier ones as input.
                Dim titleList As String
                ' Builds each track in turn. The candidate and assistant lists are cleared at the
                ' start of every track, so each track draws from a fresh list, while
                ' usedCollaborators keeps its entries across tracks.
                For i = 0 To trackCount
                    s = 0
                    Do
                        candidateNames(s) = String.Empty
                        candidateIndexes(s) = 0
                        assistantNames(s) = String.Empty
                        assistantIndexes(s) = 0
                        s = s + 1
                    Loop Until s > 100
                    titleList = String.Empty
                    ' Only tracks before i have titles yet, so this scan joins titles 0 to i - 1.
                    ' On the first track, titleList stays empty.
                    For n = 0 To trackCount
                        If titles(n) <> String.Empty Then
                            If n = 0 Then
                                titleList = titles(n) & StringDecoder.GetString(1203336582)
                            Else
                                titleList = titleList & titles(n) & StringDecoder.GetString(1203336582)
                            End If
                        End If
                    Next
                    titles(i) = ScoreHelpers.BuildRecordKey(1, person, titleList)
                    ' All three scores take the same arguments: category 1, the full name, the
                    ' person, their level and the six partner slots fixed before the loop. They
                    ' are stored before any guest, assistant or venue bonus is added.
                    altScores(i) = ScoreHelpers.ComputeWeightedScoreAlt(1, RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person), person, RecordStore.Level(person), partners(0), partners(1), partners(2), partners(3), partners(4), partners(5))
                    extScores(i) = ScoreHelpers.ComputeWeightedScoreExtended(1, RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person), person, RecordStore.Level(person), partners(0), partners(1), partners(2), partners(3), partners(4), partners(5))
                    scores(i) = ScoreHelpers.ComputeWeightedScore(1, RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person), person, RecordStore.Level(person), partners(0), partners(1), partners(2), partners(3), partners(4), partners(5))
                    ' The counters and the alreadyUsed flag are reset for each track, so
                    ' candidates from earlier tracks do not count toward this one.
                    candidateCount = 0
                    assistantCount = 0
                    alreadyUsed = False
                    ' The person's role picks one of six branches. Each branch rolls RandomBetween
                    ' with its own upper bound, searches for a guest only when the roll equals 2,
                    ' and accepts its own set of guest roles. If the role matches no branch, the
                    ' track gets no guest or assistant and guests(i) and assistants(i) stay unset.
                    If RecordStore.Role(person) = StringDecoder.GetString(1203344394) Or RecordStore.Role(person) = StringDecoder.GetString(1203344412) Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If roll = 2 Then
                            For n = 0 To RecordStore.PersonMaxIndex
                                alreadyUsed = False
                                ' A guest candidate must have a name, a status that passes
                                ' IsSpecialCode, a FeatureCount no higher than collabLimit, a full
                                ' name different from the person's, and one of three roles. A
                                ' FeatureCount of 8 passes with the normal limit of 8; 9 does not.
                                If Not RecordStore.FirstName(n) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.StatusCode(n)) And RecordStore.FeatureCount(n) <= collabLimit AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) <> RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso (RecordStore.Role(n) = StringDecoder.GetString(1203344394) Or RecordStore.Role(n) = StringDecoder.GetString(1203344412) Or RecordStore.Role(n) = StringDecoder.GetString(1203344418)) Then
                                    ' The candidate's skills are sorted the same way as the
                                    ' person's, and otherSkills(0) is passed to ComputePremium as
                                    ' their leading skill.
                                    otherSkills(0) = RecordStore.Skill1(n)
                                    otherSkills(1) = RecordStore.Skill2(n)
                                    otherSkills(2) = RecordStore.Skill4(n)
                                    otherSkills(3) = RecordStore.Skill3(n)
                                    sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                    Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                    ' The candidate is affordable when half their premium is below
                                    ' the person's balance. That balance has not yet been reduced
                                    ' by guests taken for earlier tracks, because those costs are
                                    ' only subtracted after the project is stored, so every track
                                    ' tests against the same amount.
                                    If ScoreHelpers.ComputePremium(n, otherSkills(0)) / 2 < RecordStore.Balance(person) Then
                                        k = 0
                                        ' Scans all 16 usedCollaborators entries without stopping
                                        ' early. A match on the full name marks the candidate as
                                        ' already used in this project.
                                        Do
                                            If usedCollaborators(k) <> String.Empty AndAlso usedCollaborators(k) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) Then
                                                alreadyUsed = True
                                            End If
                                            k = k + 1
                                        Loop Until k > 15
                                        If Not alreadyUsed Then
                                            s = 1
                                            Do
                                                ' Appends the candidate at the first empty entry
                                                ' from index 1 upward and counts it. The list has
                                                ' room for 100 candidates, indexes 1 to 100.
                                                If candidateNames(s) = String.Empty Then
                                                    candidateNames(s) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n)
                                                    candidateIndexes(s) = n
                                                    candidateCount = candidateCount + 1
                                                    Exit Do
                                                End If
                                                s = s + 1
                                            Loop Until s > 100
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                ' A random candidate from 1 to candidateCount becomes the guest.
                                ' The person is charged half of ComputePremium called with 0 as
                                ' the skill argument, added to guestCost and rounded by CLng. The
                                ' guest is credited below with ComputePremium called with their
                                ' sorted leading skill.
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                guests(i) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                guestCost = CLng(guestCost + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                ' Finds the guest by full name rather than by
                                ' candidateIndexes(roll), so the first person with that full name
                                ' receives the credit. Their skills are sorted again to get the
                                ' leading skill for ComputePremium.
                                For n = 0 To RecordStore.PersonMaxIndex
                                    If RecordStore.FirstName(n) <> String.Empty AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll)) Then
                                        otherSkills(0) = RecordStore.Skill1(n)
                                        otherSkills(1) = RecordStore.Skill2(n)
                                        otherSkills(2) = RecordStore.Skill4(n)
                                        otherSkills(3) = RecordStore.Skill3(n)
                                        sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                        Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                        RecordStore.Balance(n) = RecordStore.Balance(n) + ScoreHelpers.ComputePremium(candidateIndexes(roll), otherSkills(0))
                                        Exit For
                                    End If
                                Next
                                ' The guest's full name is appended to the track title after a
                                ' separator key, once BuildRecordKey has already built the title.
                                ' Later tracks therefore see this suffix in titleList.
                                titles(i) = titles(i) & StringDecoder.GetString(1203336591) & RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                ' The guest's FeatureCount rises by one. On later turns it is
                                ' compared with collabLimit, so a guest who reaches 9 features
                                ' stops being eligible when the limit is 8.
                                RecordStore.FeatureCount(candidateIndexes(roll)) = RecordStore.FeatureCount(candidateIndexes(roll)) + 1
                                assistants(i) = String.Empty
                                ' ComputeBonus for the guest is called separately for each of the
                                ' three scores and added, then each score is capped at 100. For
                                ' example, a score of 95 with a bonus of 8 becomes 100.
                                scores(i) = scores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extScores(i) = extScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) = altScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If scores(i) > 100 Then scores(i) = 100
                                If extScores(i) > 100 Then extScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                ' Records the guest in the first free usedCollaborators entry. If
                                ' all 16 entries are full, the name is not recorded and the same
                                ' guest can be picked again on a later track.
                                n = 0
                                Do
                                    If usedCollaborators(n) = String.Empty Then
                                        usedCollaborators(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                        Exit Do
                                    End If
                                    n = n + 1
                                Loop Until n > 15
                            ElseIf candidateCount = 0 Then
                                guests(i) = String.Empty
                                assistants(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.Role(person) = StringDecoder.GetString(1203344493) Or RecordStore.Role(person) = StringDecoder.GetString(1203344503) Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 6))
                        If roll = 2 Then
                            For n = 0 To RecordStore.PersonMaxIndex
                                alreadyUsed = False
                                If Not RecordStore.FirstName(n) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.StatusCode(n)) And RecordStore.FeatureCount(n) <= collabLimit And Not RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) <> RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso (RecordStore.Role(n) = StringDecoder.GetString(1203344394) Or RecordStore.Role(n) = StringDecoder.GetString(1203344412) Or RecordStore.Role(n) = StringDecoder.GetString(1203344493)) Then
                                    otherSkills(0) = RecordStore.Skill1(n)
                                    otherSkills(1) = RecordStore.Skill2(n)
                                    otherSkills(2) = RecordStore.Skill4(n)
                                    otherSkills(3) = RecordStore.Skill3(n)
                                    ' The key array is cleared before this sort. Only the order of
                                    ' otherSkills matters to the premium call that follows.
                                    otherSkillKeys(0) = String.Empty
                                    otherSkillKeys(1) = String.Empty
                                    otherSkillKeys(2) = String.Empty
                                    otherSkillKeys(3) = String.Empty
                                    sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                    Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                    If ScoreHelpers.ComputePremium(n, otherSkills(0)) / 2 < RecordStore.Balance(person) Then
                                        k = 0
                                        Do
                                            If usedCollaborators(k) <> String.Empty AndAlso usedCollaborators(k) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) Then
                                                alreadyUsed = True
                                            End If
                                            k = k + 1
                                        Loop Until k > 15
                                        If Not alreadyUsed Then
                                            s = 1
                                            Do
                                                If candidateNames(s) = String.Empty Then
                                                    candidateNames(s) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n)
                                                    candidateIndexes(s) = n
                                                    candidateCount = candidateCount + 1
                                                    Exit Do
                                                End If
                                                s = s + 1
                                            Loop Until s > 100
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                guests(i) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                guestCost = CLng(guestCost + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                For n = 0 To RecordStore.PersonMaxIndex
                                    If RecordStore.FirstName(n) <> String.Empty AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll)) Then
                                        otherSkills(0) = RecordStore.Skill1(n)
                                        otherSkills(1) = RecordStore.Skill2(n)
                                        otherSkills(2) = RecordStore.Skill4(n)
                                        otherSkills(3) = RecordStore.Skill3(n)
                                        sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                        Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                        RecordStore.Balance(n) = RecordStore.Balance(n) + ScoreHelpers.ComputePremium(candidateIndexes(roll), otherSkills(0))
                                        Exit For
                                    End If
                                Next
                                titles(i) = titles(i) & StringDecoder.GetString(1203336591) & RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                RecordStore.FeatureCount(candidateIndexes(roll)) = RecordStore.FeatureCount(candidateIndexes(roll)) + 1
                                assistants(i) = String.Empty
                                scores(i) = scores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extScores(i) = extScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) = altScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If scores(i) > 100 Then scores(i) = 100
                                If extScores(i) > 100 Then extScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                n = 0
                                Do
                                    If usedCollaborators(n) = String.Empty Then
                                        usedCollaborators(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                        Exit Do
                                    End If
                                    n = n + 1
                                Loop Until n > 15
                            ElseIf candidateCount = 0 Then
                                guests(i) = String.Empty
                                assistants(i) = String.Empty
                            End If
                        End If
                        ' The assistant roll does not depend on the guest roll above, and it runs
                        ' even when a guest was found for this track.
                        roll = CInt(ScoreHelpers.RandomBetween(1, 8))
                        If roll = 2 Then
                            For n = 0 To RecordStore.PersonMaxIndex
                                alreadyUsed = False
                                ' An assistant must have a name, pass IsSpecialCode, and have an
                                ' AssistCount of 10 or less; quickMode does not change this limit.
                                ' They must also differ from the person, hold one of three roles,
                                ' and cost less than the person's balance, where the cost is half
                                ' of ComputeBaseAmount.
                                If Not RecordStore.FirstName(n) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.StatusCode(n)) And RecordStore.AssistCount(n) <= 10 And Not RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) <> RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso (RecordStore.Role(n) = StringDecoder.GetString(1203344390) Or RecordStore.Role(n) = StringDecoder.GetString(1203344441) Or RecordStore.Role(n) = StringDecoder.GetString(1203344436)) AndAlso ScoreHelpers.ComputeBaseAmount(n) / 2 < RecordStore.Balance(person) Then
                                    k = 0
                                    Do
                                        If usedCollaborators(k) <> String.Empty AndAlso usedCollaborators(k) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) Then
                                            alreadyUsed = True
                                        End If
                                        k = k + 1
                                    Loop Until k > 15
                                    ' Assistants go into their own list from index 1, but they are
                                    ' checked against and added to the same usedCollaborators list
                                    ' as guests. While that list has room, one person therefore
                                    ' serves at most once per project, as either a guest or an
                                    ' assistant.
                                    If Not alreadyUsed Then
                                        s = 1
                                        Do
                                            If assistantNames(s) = String.Empty Then
                                                assistantNames(s) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n)
                                                assistantIndexes(s) = n
                                                assistantCount = assistantCount + 1
                                                Exit Do
                                            End If
                                            s = s + 1
                                        Loop Until s > 100
                                    End If
                                End If
                            Next
                            If assistantCount > 0 Then
                                ' The chosen assistant, found again by full name, is credited the
                                ' full ComputeBaseAmount, while half of that amount is added to
                                ' assistantCost for the person.
                                roll = CInt(ScoreHelpers.RandomBetween(1, assistantCount))
                                assistants(i) = RecordStore.FirstName(assistantIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(assistantIndexes(roll))
                                assistantCost = CLng(assistantCost + ScoreHelpers.ComputeBaseAmount(assistantIndexes(roll)) / 2)
                                For n = 0 To RecordStore.PersonMaxIndex
                                    If RecordStore.FirstName(n) <> String.Empty AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(assistantIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(assistantIndexes(roll)) Then
                                        RecordStore.Balance(n) = RecordStore.Balance(n) + ScoreHelpers.ComputeBaseAmount(assistantIndexes(roll))
                                        Exit For
                                    End If
                                Next
                                ' The assistant's name is appended after a separator key different
                                ' from the guest one. AssistCount rises by one toward the limit of
                                ' 10.
                                titles(i) = titles(i) & StringDecoder.GetString(1203336605) & RecordStore.FirstName(assistantIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(assistantIndexes(roll))
                                RecordStore.AssistCount(assistantIndexes(roll)) = RecordStore.AssistCount(assistantIndexes(roll)) + 1
                                ' guests(i) is cleared here, and the assistant's ComputeBonus is
                                ' added to each score and capped at 100 in the same way as a
                                ' guest's.
                                guests(i) = String.Empty
                                scores(i) = scores(i) + ScoreHelpers.ComputeBonus(assistantIndexes(roll))
                                extScores(i) = extScores(i) + ScoreHelpers.ComputeBonus(assistantIndexes(roll))
                                altScores(i) = altScores(i) + ScoreHelpers.ComputeBonus(assistantIndexes(roll))
                                If scores(i) > 100 Then scores(i) = 100
                                If extScores(i) > 100 Then extScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                n = 0
                                Do
                                    If usedCollaborators(n) = String.Empty Then
                                        usedCollaborators(n) = RecordStore.FirstName(assistantIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(assistantIndexes(roll))
                                        Exit Do
                                    End If
                                    n = n + 1
                                Loop Until n > 15
                            ElseIf assistantCount = 0 Then
                                guests(i) = String.Empty
                                assistants(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.Role(person) = StringDecoder.GetString(1203341555) Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 6))
                        If roll = 2 Then
                            For n = 0 To RecordStore.PersonMaxIndex
                                alreadyUsed = False
                                If Not RecordStore.FirstName(n) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.StatusCode(n)) And RecordStore.FeatureCount(n) <= collabLimit And Not RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) <> RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso RecordStore.Role(n) = StringDecoder.GetString(1203341555) Then
                                    otherSkills(0) = RecordStore.Skill1(n)
                                    otherSkills(1) = RecordStore.Skill2(n)
                                    otherSkills(2) = RecordStore.Skill4(n)
                                    otherSkills(3) = RecordStore.Skill3(n)
                                    sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                    Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                    If ScoreHelpers.ComputePremium(n, otherSkills(0)) / 2 < RecordStore.Balance(person) Then
                                        k = 0
                                        Do
                                            If usedCollaborators(k) <> String.Empty AndAlso usedCollaborators(k) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) Then
                                                alreadyUsed = True
                                            End If
                                            k = k + 1
                                        Loop Until k > 15
                                        If Not alreadyUsed Then
                                            s = 1
                                            Do
                                                If candidateNames(s) = String.Empty Then
                                                    candidateNames(s) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n)
                                                    candidateIndexes(s) = n
                                                    candidateCount = candidateCount + 1
                                                    Exit Do
                                                End If
                                                s = s + 1
                                            Loop Until s > 100
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                guests(i) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                guestCost = CLng(guestCost + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                For n = 0 To RecordStore.PersonMaxIndex
                                    If RecordStore.FirstName(n) <> String.Empty AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll)) Then
                                        otherSkills(0) = RecordStore.Skill1(n)
                                        otherSkills(1) = RecordStore.Skill2(n)
                                        otherSkills(2) = RecordStore.Skill4(n)
                                        otherSkills(3) = RecordStore.Skill3(n)
                                        sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                        Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                        RecordStore.Balance(n) = RecordStore.Balance(n) + ScoreHelpers.ComputePremium(candidateIndexes(roll), otherSkills(0))
                                        Exit For
                                    End If
                                Next
                                titles(i) = titles(i) & StringDecoder.GetString(1203336591) & RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                RecordStore.FeatureCount(candidateIndexes(roll)) = RecordStore.FeatureCount(candidateIndexes(roll)) + 1
                                assistants(i) = String.Empty
                                scores(i) = scores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extScores(i) = extScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) = altScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If scores(i) > 100 Then scores(i) = 100
                                If extScores(i) > 100 Then extScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                n = 0
                                Do
                                    If usedCollaborators(n) = String.Empty Then
                                        usedCollaborators(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                        Exit Do
                                    End If
                                    n = n + 1
                                Loop Until n > 15
                            ElseIf candidateCount = 0 Then
                                guests(i) = String.Empty
                                assistants(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.Role(person) = StringDecoder.GetString(1203344390) Or RecordStore.Role(person) = StringDecoder.GetString(1203344436) Or RecordStore.Role(person) = StringDecoder.GetString(1203344441) Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 2))
                        If roll = 2 Then
                            For n = 0 To RecordStore.PersonMaxIndex
                                alreadyUsed = False
                                If Not RecordStore.FirstName(n) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.StatusCode(n)) And RecordStore.FeatureCount(n) <= collabLimit And Not RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) <> RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso (RecordStore.Role(n) = StringDecoder.GetString(1203344493) Or RecordStore.Role(n) = StringDecoder.GetString(1203344503) Or RecordStore.Role(n) = StringDecoder.GetString(1203344418) Or RecordStore.Role(n) = StringDecoder.GetString(1203341555) Or RecordStore.Role(n) = StringDecoder.GetString(1203344412)) Then
                                    otherSkills(0) = RecordStore.Skill1(n)
                                    otherSkills(1) = RecordStore.Skill2(n)
                                    otherSkills(2) = RecordStore.Skill4(n)
                                    otherSkills(3) = RecordStore.Skill3(n)
                                    sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                    Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                    If ScoreHelpers.ComputePremium(n, otherSkills(0)) / 2 < RecordStore.Balance(person) Then
                                        k = 0
                                        Do
                                            If usedCollaborators(k) <> String.Empty AndAlso usedCollaborators(k) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) Then
                                                alreadyUsed = True
                                            End If
                                            k = k + 1
                                        Loop Until k > 15
                                        If Not alreadyUsed Then
                                            s = 1
                                            Do
                                                If candidateNames(s) = String.Empty Then
                                                    candidateNames(s) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n)
                                                    candidateIndexes(s) = n
                                                    candidateCount = candidateCount + 1
                                                    Exit Do
                                                End If
                                                s = s + 1
                                            Loop Until s > 100
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                guests(i) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                guestCost = CLng(guestCost + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                For n = 0 To RecordStore.PersonMaxIndex
                                    If RecordStore.FirstName(n) <> String.Empty AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll)) Then
                                        otherSkills(0) = RecordStore.Skill1(n)
                                        otherSkills(1) = RecordStore.Skill2(n)
                                        otherSkills(2) = RecordStore.Skill4(n)
                                        otherSkills(3) = RecordStore.Skill3(n)
                                        sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                        Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                        RecordStore.Balance(n) = RecordStore.Balance(n) + ScoreHelpers.ComputePremium(candidateIndexes(roll), otherSkills(0))
                                        Exit For
                                    End If
                                Next
                                titles(i) = titles(i) & StringDecoder.GetString(1203336591) & RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                RecordStore.FeatureCount(candidateIndexes(roll)) = RecordStore.FeatureCount(candidateIndexes(roll)) + 1
                                assistants(i) = String.Empty
                                scores(i) = scores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extScores(i) = extScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) = altScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If scores(i) > 100 Then scores(i) = 100
                                If extScores(i) > 100 Then extScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                n = 0
                                Do
                                    If usedCollaborators(n) = String.Empty Then
                                        usedCollaborators(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                        Exit Do
                                    End If
                                    n = n + 1
                                Loop Until n > 15
                            ElseIf candidateCount = 0 Then
                                guests(i) = String.Empty
                                assistants(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.Role(person) = StringDecoder.GetString(1203344418) Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 7))
                        If roll = 2 Then
                            For n = 0 To RecordStore.PersonMaxIndex
                                alreadyUsed = False
                                If Not RecordStore.FirstName(n) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.StatusCode(n)) And RecordStore.FeatureCount(n) <= collabLimit And Not RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) <> RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso (RecordStore.Role(n) = StringDecoder.GetString(1203344394) Or RecordStore.Role(n) = StringDecoder.GetString(1203344412) Or RecordStore.Role(n) = StringDecoder.GetString(1203344418)) Then
                                    otherSkills(0) = RecordStore.Skill1(n)
                                    otherSkills(1) = RecordStore.Skill2(n)
                                    otherSkills(2) = RecordStore.Skill4(n)
                                    otherSkills(3) = RecordStore.Skill3(n)
                                    sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                    Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                    If ScoreHelpers.ComputePremium(n, otherSkills(0)) / 2 < RecordStore.Balance(person) Then
                                        k = 0
                                        Do
                                            If usedCollaborators(k) <> String.Empty AndAlso usedCollaborators(k) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) Then
                                                alreadyUsed = True
                                            End If
                                            k = k + 1
                                        Loop Until k > 15
                                        If Not alreadyUsed Then
                                            s = 1
                                            Do
                                                If candidateNames(s) = String.Empty Then
                                                    candidateNames(s) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n)
                                                    candidateIndexes(s) = n
                                                    candidateCount = candidateCount + 1
                                                    Exit Do
                                                End If
                                                s = s + 1
                                            Loop Until s > 100
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                guests(i) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                guestCost = CLng(guestCost + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                For n = 0 To RecordStore.PersonMaxIndex
                                    If RecordStore.FirstName(n) <> String.Empty AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll)) Then
                                        otherSkills(0) = RecordStore.Skill1(n)
                                        otherSkills(1) = RecordStore.Skill2(n)
                                        otherSkills(2) = RecordStore.Skill4(n)
                                        otherSkills(3) = RecordStore.Skill3(n)
                                        sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                        Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                        RecordStore.Balance(n) = RecordStore.Balance(n) + ScoreHelpers.ComputePremium(candidateIndexes(roll), otherSkills(0))
                                        Exit For
                                    End If
                                Next
                                titles(i) = titles(i) & StringDecoder.GetString(1203336591) & RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                RecordStore.FeatureCount(candidateIndexes(roll)) = RecordStore.FeatureCount(candidateIndexes(roll)) + 1
                                assistants(i) = String.Empty
                                scores(i) = scores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extScores(i) = extScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) = altScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If scores(i) > 100 Then scores(i) = 100
                                If extScores(i) > 100 Then extScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                n = 0
                                Do
                                    If usedCollaborators(n) = String.Empty Then
                                        usedCollaborators(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                        Exit Do
                                    End If
                                    n = n + 1
                                Loop Until n > 15
                            ElseIf candidateCount = 0 Then
                                guests(i) = String.Empty
                                assistants(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.Role(person) = StringDecoder.GetString(1203344849) Then
                        roll = CInt(ScoreHelpers.RandomBetween(1, 7))
                        If roll = 2 Then
                            For n = 0 To RecordStore.PersonMaxIndex
                                alreadyUsed = False
                                If Not RecordStore.FirstName(n) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.StatusCode(n)) And RecordStore.FeatureCount(n) <= collabLimit And Not RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) <> RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) AndAlso RecordStore.Role(n) = StringDecoder.GetString(1203344849) Then
                                    otherSkills(0) = RecordStore.Skill1(n)
                                    otherSkills(1) = RecordStore.Skill2(n)
                                    otherSkills(2) = RecordStore.Skill4(n)
                                    otherSkills(3) = RecordStore.Skill3(n)
                                    sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                    Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                    If ScoreHelpers.ComputePremium(n, otherSkills(0)) / 2 < RecordStore.Balance(person) Then
                                        k = 0
                                        Do
                                            If usedCollaborators(k) <> String.Empty AndAlso usedCollaborators(k) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) Then
                                                alreadyUsed = True
                                            End If
                                            k = k + 1
                                        Loop Until k > 15
                                        If Not alreadyUsed Then
                                            s = 1
                                            Do
                                                If candidateNames(s) = String.Empty Then
                                                    candidateNames(s) = RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n)
                                                    candidateIndexes(s) = n
                                                    candidateCount = candidateCount + 1
                                                    Exit Do
                                                End If
                                                s = s + 1
                                            Loop Until s > 100
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                guests(i) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                guestCost = CLng(guestCost + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                For n = 0 To RecordStore.PersonMaxIndex
                                    If RecordStore.FirstName(n) <> String.Empty AndAlso RecordStore.FirstName(n) & StringDecoder.GetString(1203339491) & RecordStore.LastName(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll)) Then
                                        otherSkills(0) = RecordStore.Skill1(n)
                                        otherSkills(1) = RecordStore.Skill2(n)
                                        otherSkills(2) = RecordStore.Skill4(n)
                                        otherSkills(3) = RecordStore.Skill3(n)
                                        sortComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
                                        Array.Sort(otherSkills, otherSkillKeys, sortComparer)
                                        RecordStore.Balance(n) = RecordStore.Balance(n) + ScoreHelpers.ComputePremium(candidateIndexes(roll), otherSkills(0))
                                        Exit For
                                    End If
                                Next
                                titles(i) = titles(i) & StringDecoder.GetString(1203336591) & RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                RecordStore.FeatureCount(candidateIndexes(roll)) = RecordStore.FeatureCount(candidateIndexes(roll)) + 1
                                assistants(i) = String.Empty
                                scores(i) = scores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extScores(i) = extScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) = altScores(i) + ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If scores(i) > 100 Then scores(i) = 100
                                If extScores(i) > 100 Then extScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                n = 0
                                Do
                                    If usedCollaborators(n) = String.Empty Then
                                        usedCollaborators(n) = RecordStore.FirstName(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.LastName(candidateIndexes(roll))
                                        Exit Do
                                    End If
                                    n = n + 1
                                Loop Until n > 15
                            ElseIf candidateCount = 0 Then
                                guests(i) = String.Empty
                                assistants(i) = String.Empty
                            End If
                        End If
                    End If
                Next

                ' Adds venue bonuses to every track. Each of the three venue ratings selects a
                ' band, and each score draws its own random amount from that band: with
                ' venueScoreA at 70, each of the three scores gains a separate RandomBetween(8,
                ' 15). A rating outside 0 to 100 adds nothing. Scores are not capped here, so they
                ' can exceed 100 until the cap further down.
                For i = 0 To trackCount
                    If venueScoreA >= 0 And venueScoreA <= 20 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(1, 4))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(1, 4))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(1, 4))
                    ElseIf venueScoreA >= 21 And venueScoreA <= 40 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(2, 6))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(2, 6))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(2, 6))
                    ElseIf venueScoreA >= 41 And venueScoreA <= 60 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(4, 10))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(4, 10))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(4, 10))
                    ElseIf venueScoreA >= 61 And venueScoreA <= 80 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(8, 15))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(8, 15))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(8, 15))
                    ElseIf venueScoreA >= 81 And venueScoreA <= 90 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(12, 16))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(12, 16))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(12, 16))
                    ElseIf venueScoreA >= 91 And venueScoreA <= 100 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(16, 20))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(16, 20))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(16, 20))
                    End If
                    ' venueScoreB and venueScoreC use the same six rating bands as venueScoreA but
                    ' with their own amounts. For example, a rating of 91 to 100 adds
                    ' RandomBetween(15, 22) here instead of RandomBetween(16, 20).
                    If venueScoreB >= 0 And venueScoreB <= 20 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(1, 3))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(1, 3))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(1, 3))
                    ElseIf venueScoreB >= 21 And venueScoreB <= 40 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(2, 5))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(2, 5))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(2, 5))
                    ElseIf venueScoreB >= 41 And venueScoreB <= 60 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(3, 8))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(3, 8))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(3, 8))
                    ElseIf venueScoreB >= 61 And venueScoreB <= 80 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(8, 13))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(8, 13))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(8, 13))
                    ElseIf venueScoreB >= 81 And venueScoreB <= 90 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(10, 18))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(10, 18))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(10, 18))
                    ElseIf venueScoreB >= 91 And venueScoreB <= 100 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(15, 22))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(15, 22))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(15, 22))
                    End If
                    If venueScoreC >= 0 And venueScoreC <= 20 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(1, 3))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(1, 3))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(1, 3))
                    ElseIf venueScoreC >= 21 And venueScoreC <= 40 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(2, 5))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(2, 5))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(2, 5))
                    ElseIf venueScoreC >= 41 And venueScoreC <= 60 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(3, 8))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(3, 8))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(3, 8))
                    ElseIf venueScoreC >= 61 And venueScoreC <= 80 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(8, 13))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(8, 13))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(8, 13))
                    ElseIf venueScoreC >= 81 And venueScoreC <= 90 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(10, 18))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(10, 18))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(10, 18))
                    ElseIf venueScoreC >= 91 And venueScoreC <= 100 Then
                        scores(i) = scores(i) + CInt(ScoreHelpers.RandomBetween(15, 22))
                        extScores(i) = extScores(i) + CInt(ScoreHelpers.RandomBetween(15, 22))
                        altScores(i) = altScores(i) + CInt(ScoreHelpers.RandomBetween(15, 22))
                    End If
                Next

                ' The averages use the scores after the venue bonuses and before any cap, summed
                ' over trackCount + 1 tracks. / divides as Double, and CInt rounds halves to even.
                ' Ten tracks summing 875 give 87.5, which rounds to 88; a sum of 865 gives 86.5,
                ' which rounds to 86.
                For i = 0 To trackCount
                    avgScore = avgScore + scores(i)
                Next
                avgScore = CInt(avgScore / (trackCount + 1))
                For i = 0 To trackCount
                    avgAltScore = avgAltScore + altScores(i)
                Next
                avgAltScore = CInt(avgAltScore / (trackCount + 1))
                For i = 0 To trackCount
                    avgExtScore = avgExtScore + extScores(i)
                Next
                avgExtScore = CInt(avgExtScore / (trackCount + 1))

                ' Writes one TrackLog line per track into the first empty entry among 0 to 30000;
                ' if none is free, that line is not written. The fields are joined with one
                ' separator key in a fixed order: title, full name, person index, 1, six partners,
                ' the three scores, Now2, assistant, guest, role, fixed True and 0 values, venue,
                ' sponsor. The scores written are the values after the venue bonuses.
                For n = 0 To trackCount
                    i = 0
                    Do
                        If RecordStore.TrackLog(i) = String.Empty Then
                            RecordStore.TrackLog(i) = titles(n) & StringDecoder.GetString(1203355583) &
                                RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) & StringDecoder.GetString(1203355583) &
                                person & StringDecoder.GetString(1203355583) &
                                1 & StringDecoder.GetString(1203355583) &
                                partners(0) & StringDecoder.GetString(1203355583) &
                                partners(1) & StringDecoder.GetString(1203355583) &
                                partners(2) & StringDecoder.GetString(1203355583) &
                                partners(3) & StringDecoder.GetString(1203355583) &
                                partners(4) & StringDecoder.GetString(1203355583) &
                                partners(5) & StringDecoder.GetString(1203355583) &
                                scores(n) & StringDecoder.GetString(1203355583) &
                                extScores(n) & StringDecoder.GetString(1203355583) &
                                altScores(n) & StringDecoder.GetString(1203355583) &
                                RecordStore.Now2 & StringDecoder.GetString(1203355583) &
                                assistants(n) & StringDecoder.GetString(1203355583) &
                                guests(n) & StringDecoder.GetString(1203355583) &
                                RecordStore.Role(person) & StringDecoder.GetString(1203355583) &
                                True & StringDecoder.GetString(1203355583) &
                                True & StringDecoder.GetString(1203355583) &
                                0 & StringDecoder.GetString(1203355583) &
                                0 & StringDecoder.GetString(1203355583) &
                                venueName & StringDecoder.GetString(1203355583) &
                                sponsorName & StringDecoder.GetString(1203355583) &
                                True
                            Exit Do
                        End If
                        i = i + 1
                    Loop Until i > 30000
                Next

                ' skillTotal * 0.25 is the skill average, and CInt rounds halves to even. A sum of
                ' 330 gives 82.5, which rounds to 82 and lands in the top band: a base of 250,000,
                ' plus 750,000 when RandomBetween(1, 5) returns 3. An average below 20 gives a
                ' bonus budget of 0, which is still posted later.
                skillTotal = CInt(skillTotal * 0.25)
                If skillTotal >= 80 Then
                    bonusBudget = 250000
                    pick = CInt(ScoreHelpers.RandomBetween(1, 5))
                    If pick = 3 Then
                        bonusBudget = bonusBudget + 750000
                    End If
                ElseIf skillTotal >= 50 And skillTotal < 80 Then
                    bonusBudget = 100000
                    pick = CInt(ScoreHelpers.RandomBetween(1, 10))
                    If pick = 3 Then
                        bonusBudget = bonusBudget + 750000
                    End If
                ElseIf skillTotal >= 20 And skillTotal < 50 Then
                    bonusBudget = 20000
                    pick = CInt(ScoreHelpers.RandomBetween(1, 30))
                    If pick = 3 Then
                        bonusBudget = bonusBudget + 750000
                    End If
                Else
                    bonusBudget = 0
                End If

                ' The start date is Now2 plus RandomBetween(25, 40) days. The release search then
                ' tries dates pick + 1 to pick + 8 days after the start, where pick is
                ' RandomBetween(75, 115), and takes the first date whose formatted text under the
                ' thread culture equals a fixed key. If none of the eight matches, releaseDate and
                ' dayAfterRelease keep the Date default value, Date.MinValue.
                pick = CInt(ScoreHelpers.RandomBetween(25, 40))
                startDate = RecordStore.Now2.AddDays(pick)
                pick = CInt(ScoreHelpers.RandomBetween(75, 115))
                candidateDate = startDate.AddDays(pick)
                i = 1
                Do
                    candidateDate = startDate.AddDays(pick + i)
                    If candidateDate.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                        releaseDate = candidateDate
                        dayAfterRelease = candidateDate.AddDays(1)
                        Exit Do
                    End If
                    i = i + 1
                Loop Until i > 8

                Dim levelA As Integer = 0
                Dim levelB As Integer = 0
                Dim levelC As Integer = 0
                Dim levelD As Integer = 0
                ' One RandomBetween(70, 100) draw is shared by all four levels. Each level adds
                ' one skill to the three averages and the draw, then scales by 0.2. For example,
                ' Skill1 60, averages 80, 75 and 70, and a draw of 85 give 370, which becomes 74
                ' after scaling and sets budgetA from RandomBetween(350000, 500000). The averages
                ' have not yet been capped at 100 here.
                pick = CInt(ScoreHelpers.RandomBetween(70, 100))
                levelA = RecordStore.Skill1(person) + avgExtScore + avgAltScore + avgScore + pick
                levelA = CInt(levelA * 0.2)
                ' The levelA bands are tested with < and > on adjoining integers, so each integer
                ' level from 0 up falls into exactly one band. A negative level matches no band,
                ' and budgetA stays 0.
                If levelA >= 0 And levelA < 20 Then
                    budgetA = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf levelA > 19 And levelA < 40 Then
                    budgetA = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf levelA > 39 And levelA < 50 Then
                    budgetA = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf levelA > 49 And levelA < 60 Then
                    budgetA = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf levelA > 59 And levelA < 70 Then
                    budgetA = ScoreHelpers.RandomBetween(150000, 200000)
                ElseIf levelA > 69 And levelA < 80 Then
                    budgetA = ScoreHelpers.RandomBetween(350000, 500000)
                ElseIf levelA > 79 And levelA < 90 Then
                    budgetA = ScoreHelpers.RandomBetween(500000, 1000000)
                ElseIf levelA > 89 Then
                    budgetA = ScoreHelpers.RandomBetween(1000000, 1500000)
                End If
                ' levelB uses Skill2 and the same draw. Its bands match levelA's, but the amounts
                ' above level 59 differ, topping out at 500,000 to 1,000,000.
                levelB = RecordStore.Skill2(person) + avgExtScore + avgAltScore + avgScore + pick
                levelB = CInt(levelB * 0.2)
                If levelB >= 0 And levelB < 20 Then
                    budgetB = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf levelB > 19 And levelB < 40 Then
                    budgetB = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf levelB > 39 And levelB < 50 Then
                    budgetB = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf levelB > 49 And levelB < 60 Then
                    budgetB = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf levelB > 59 And levelB < 70 Then
                    budgetB = ScoreHelpers.RandomBetween(150000, 300000)
                ElseIf levelB > 69 And levelB < 80 Then
                    budgetB = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf levelB > 79 And levelB < 90 Then
                    budgetB = ScoreHelpers.RandomBetween(400000, 500000)
                ElseIf levelB > 89 Then
                    budgetB = ScoreHelpers.RandomBetween(500000, 1000000)
                End If
                ' levelC uses Skill4, which is the third position in the skill order used for
                ' ownSkills and the third supplier type.
                levelC = RecordStore.Skill4(person) + avgExtScore + avgAltScore + avgScore + pick
                levelC = CInt(levelC * 0.2)
                If levelC >= 0 And levelC < 20 Then
                    budgetC = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf levelC > 19 And levelC < 40 Then
                    budgetC = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf levelC > 39 And levelC < 50 Then
                    budgetC = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf levelC > 49 And levelC < 60 Then
                    budgetC = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf levelC > 59 And levelC < 70 Then
                    budgetC = ScoreHelpers.RandomBetween(150000, 300000)
                ElseIf levelC > 69 And levelC < 80 Then
                    budgetC = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf levelC > 79 And levelC < 90 Then
                    budgetC = ScoreHelpers.RandomBetween(400000, 500000)
                ElseIf levelC > 89 Then
                    budgetC = ScoreHelpers.RandomBetween(500000, 1000000)
                End If
                ' levelD uses Skill3, and its band edges use <= rather than <. A level of exactly
                ' 20 therefore gets 2,000 to 5,000 here, while levelA to levelC at 20 get 10,000
                ' to 40,000.
                levelD = RecordStore.Skill3(person) + avgExtScore + avgAltScore + avgScore + pick
                levelD = CInt(levelD * 0.2)
                If levelD >= 0 And levelD <= 20 Then
                    budgetD = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf levelD > 20 And levelD <= 40 Then
                    budgetD = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf levelD > 40 And levelD <= 50 Then
                    budgetD = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf levelD > 50 And levelD <= 60 Then
                    budgetD = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf levelD > 60 And levelD <= 70 Then
                    budgetD = ScoreHelpers.RandomBetween(150000, 300000)
                ElseIf levelD > 70 And levelD <= 80 Then
                    budgetD = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf levelD > 80 And levelD <= 90 Then
                    budgetD = ScoreHelpers.RandomBetween(400000, 500000)
                ElseIf levelD > 90 Then
                    budgetD = ScoreHelpers.RandomBetween(500000, 1000000)
                End If

                ' The four supplier passes all have the same shape. Each clears the scratch lists,
                ' collects every open, named supplier of one type key with its cost as units times
                ' that category's budget, and then draws one. The type keys are the four used for
                ' ownSkillKeys, in the same order, so the first type is priced with budgetA, which
                ' comes from Skill1.
                supplyUnitCost = 0
                supplyCost = 0
                supplyCount = 0
                supplyPick = 0
                r = 0
                Do
                    supplierList(r) = String.Empty
                    supplierCostList(r) = 0
                    supplierOwnerList(r) = String.Empty
                    r = r + 1
                Loop Until r > 170
                ' Scans supplier entries 0 to 170 and appends matches in order, so the filled part
                ' of supplierList is indexes 0 to supplyCount - 1.
                n = 0
                Do
                    If Not RecordStore.SupplierNames(n) = String.Empty And RecordStore.SupplierTypes(n) = StringDecoder.GetString(1203340776) And Not RecordStore.SupplierClosed(n) Then
                        ' SupplierUnits is converted with CDbl, and its product with budgetA is
                        ' converted with CInt. A product above Integer.MaxValue
                        ' (2,147,483,647) therefore raises OverflowException. For example, 3,000
                        ' units at a budget of 1,000,000 gives 3,000,000,000. The exception goes
                        ' to the Catch at the end, so the project record and every charge and
                        ' credit after this point are skipped.
                        supplyUnitCost = CInt(CDbl(RecordStore.SupplierUnits(n)) * budgetA)
                        supplyCost = supplyUnitCost
                        r = 0
                        Do
                            If supplierList(r) = String.Empty Then
                                supplierList(r) = RecordStore.SupplierNames(n)
                                supplierCostList(r) = supplyCost
                                supplierOwnerList(r) = RecordStore.SupplierOwners(n)
                                supplyCount = supplyCount + 1
                                Exit Do
                            End If
                            r = r + 1
                        Loop Until r > 170
                    End If
                    n = n + 1
                Loop Until n > 170
                ' Draws one supplier from 0 to supplyCount - 1 and keeps its name, cost and owner
                ' for the first category. The owner decides whether a matching posting to the
                ' supplier's account is made at the end.
                supplyPick = CInt(ScoreHelpers.RandomBetween(0, supplyCount - 1))
                supplyA = supplierList(supplyPick)
                supplyCosts(0) = supplierCostList(supplyPick)
                supplyOwners(0) = supplierOwnerList(supplyPick)

                ' Second category: the scratch lists are cleared again, so the first category's
                ' suppliers cannot be drawn here.
                supplyUnitCost = 0
                supplyCost = 0
                supplyCount = 0
                supplyPick = 0
                r = 0
                Do
                    supplierList(r) = String.Empty
                    supplierCostList(r) = 0
                    supplierOwnerList(r) = String.Empty
                    r = r + 1
                Loop Until r > 170
                n = 0
                Do
                    If Not RecordStore.SupplierNames(n) = String.Empty And RecordStore.SupplierTypes(n) = StringDecoder.GetString(1203340676) And Not RecordStore.SupplierClosed(n) Then
                        ' Same CDbl and CInt as the first supplier type, here with budgetB. A units
                        ' value times budgetB above 2,147,483,647 throws and ends the turn through
                        ' the Catch below.
                        supplyUnitCost = CInt(CDbl(RecordStore.SupplierUnits(n)) * budgetB)
                        supplyCost = supplyUnitCost
                        r = 0
                        Do
                            If supplierList(r) = String.Empty Then
                                supplierList(r) = RecordStore.SupplierNames(n)
                                supplierCostList(r) = supplyCost
                                supplierOwnerList(r) = RecordStore.SupplierOwners(n)
                                supplyCount = supplyCount + 1
                                Exit Do
                            End If
                            r = r + 1
                        Loop Until r > 170
                    End If
                    n = n + 1
                Loop Until n > 170
                supplyPick = CInt(ScoreHelpers.RandomBetween(0, supplyCount - 1))
                supplyB = supplierList(supplyPick)
                supplyCosts(1) = supplierCostList(supplyPick)
                supplyOwners(1) = supplierOwnerList(supplyPick)

                ' Third category, keyed like ownSkillKeys(2) and priced with budgetC.
                supplyUnitCost = 0
                supplyCost = 0
                supplyCount = 0
                supplyPick = 0
                r = 0
                Do
                    supplierList(r) = String.Empty
                    supplierCostList(r) = 0
                    supplierOwnerList(r) = String.Empty
                    r = r + 1
                Loop Until r > 170
                n = 0
                Do
                    If Not RecordStore.SupplierNames(n) = String.Empty And RecordStore.SupplierTypes(n) = StringDecoder.GetString(1203340685) And Not RecordStore.SupplierClosed(n) Then
                        ' Same CDbl and CInt with budgetC. An overflow here ends the turn after the
                        ' first two supplier types have been chosen, but before anything is
                        ' recorded or charged.
                        supplyUnitCost = CInt(CDbl(RecordStore.SupplierUnits(n)) * budgetC)
                        supplyCost = supplyUnitCost
                        r = 0
                        Do
                            If supplierList(r) = String.Empty Then
                                supplierList(r) = RecordStore.SupplierNames(n)
                                supplierCostList(r) = supplyCost
                                supplierOwnerList(r) = RecordStore.SupplierOwners(n)
                                supplyCount = supplyCount + 1
                                Exit Do
                            End If
                            r = r + 1
                        Loop Until r > 170
                    End If
                    n = n + 1
                Loop Until n > 170
                supplyPick = CInt(ScoreHelpers.RandomBetween(0, supplyCount - 1))
                supplyC = supplierList(supplyPick)
                supplyCosts(2) = supplierCostList(supplyPick)
                supplyOwners(2) = supplierOwnerList(supplyPick)

                ' Fourth category, keyed like ownSkillKeys(3) and priced with budgetD.
                supplyUnitCost = 0
                supplyCost = 0
                supplyCount = 0
                supplyPick = 0
                r = 0
                Do
                    supplierList(r) = String.Empty
                    supplierCostList(r) = 0
                    supplierOwnerList(r) = String.Empty
                    r = r + 1
                Loop Until r > 170
                n = 0
                Do
                    If Not RecordStore.SupplierNames(n) = String.Empty And RecordStore.SupplierTypes(n) = StringDecoder.GetString(1203340690) And Not RecordStore.SupplierClosed(n) Then
                        ' Same CDbl and CInt with budgetD. An overflow here also ends the turn
                        ' before the project slot is written.
                        supplyUnitCost = CInt(CDbl(RecordStore.SupplierUnits(n)) * budgetD)
                        supplyCost = supplyUnitCost
                        r = 0
                        Do
                            If supplierList(r) = String.Empty Then
                                supplierList(r) = RecordStore.SupplierNames(n)
                                supplierCostList(r) = supplyCost
                                supplierOwnerList(r) = RecordStore.SupplierOwners(n)
                                supplyCount = supplyCount + 1
                                Exit Do
                            End If
                            r = r + 1
                        Loop Until r > 170
                    End If
                    n = n + 1
                Loop Until n > 170
                supplyPick = CInt(ScoreHelpers.RandomBetween(0, supplyCount - 1))
                supplyD = supplierList(supplyPick)
                supplyCosts(3) = supplierCostList(supplyPick)
                supplyOwners(3) = supplierOwnerList(supplyPick)

                ' The averages are capped only now, after they have set the four budgets, so the
                ' cap affects the values stored on the project but not the budgets.
                If avgAltScore > 100 Then avgAltScore = 100
                If avgExtScore > 100 Then avgExtScore = 100
                If avgScore > 100 Then avgScore = 100

                ' Builds the four channel pools from entries 0 to 100. An open, named channel is
                ' added to each pool whose ChannelSlots column is True.
                n = 0
                Do
                    If Not RecordStore.ChannelNames(n) = String.Empty And Not RecordStore.ChannelClosed(n) Then
                        If RecordStore.ChannelSlots(n, 0) Then
                            r = 0
                            Do
                                If channelPool0(r) = String.Empty Then
                                    channelPool0(r) = RecordStore.ChannelNames(n)
                                    channelPoolCounts(0) = channelPoolCounts(0) + 1
                                    Exit Do
                                End If
                                r = r + 1
                            Loop Until r > 100
                        End If
                        If RecordStore.ChannelSlots(n, 1) Then
                            r = 0
                            Do
                                If channelPool1(r) = String.Empty Then
                                    channelPool1(r) = RecordStore.ChannelNames(n)
                                    channelPoolCounts(1) = channelPoolCounts(1) + 1
                                    Exit Do
                                End If
                                r = r + 1
                            Loop Until r > 100
                        End If
                        If RecordStore.ChannelSlots(n, 2) Then
                            r = 0
                            Do
                                If channelPool2(r) = String.Empty Then
                                    channelPool2(r) = RecordStore.ChannelNames(n)
                                    channelPoolCounts(2) = channelPoolCounts(2) + 1
                                    Exit Do
                                End If
                                r = r + 1
                            Loop Until r > 100
                        End If
                        If RecordStore.ChannelSlots(n, 3) Then
                            r = 0
                            Do
                                If channelPool3(r) = String.Empty Then
                                    channelPool3(r) = RecordStore.ChannelNames(n)
                                    channelPoolCounts(3) = channelPoolCounts(3) + 1
                                    Exit Do
                                End If
                                r = r + 1
                            Loop Until r > 100
                        End If
                    End If
                    n = n + 1
                Loop Until n > 100
                ' Each count is lowered by one here and raised by one again in the RandomBetween
                ' call, so each draw is RandomBetween(1, original count) minus 1, a zero-based
                ' index into its pool. With three channels in pool 0, channelPick is the draw from
                ' 1 to 3, less one.
                channelPoolCounts(0) = channelPoolCounts(0) - 1
                channelPoolCounts(1) = channelPoolCounts(1) - 1
                channelPoolCounts(2) = channelPoolCounts(2) - 1
                channelPoolCounts(3) = channelPoolCounts(3) - 1
                channelPick = CInt(ScoreHelpers.RandomBetween(1, channelPoolCounts(0) + 1))
                channelPick = channelPick - 1
                r = 0
                Do
                    ' The picked name is looked up in ChannelNames to get its rate and owner, and
                    ' the first match wins. The cost is the rate times budgetA, rounded by CLng.
                    ' When the pool entry is empty, nothing matches, and this category keeps no
                    ' channel, no owner and a cost of 0.
                    If Not channelPool0(channelPick) = String.Empty And channelPool0(channelPick) = RecordStore.ChannelNames(r) Then
                        chosenChannels(0) = RecordStore.ChannelNames(r)
                        chosenChannelCosts(0) = CLng(RecordStore.ChannelRates(r) * budgetA)
                        chosenChannelOwners(0) = RecordStore.ChannelOwners(r)
                        Exit Do
                    End If
                    r = r + 1
                Loop Until r > 100
                ' The same lookup for the second pool, priced with budgetB; the third and fourth
                ' pools below use budgetC and budgetD.
                channelPick = CInt(ScoreHelpers.RandomBetween(1, channelPoolCounts(1) + 1))
                channelPick = channelPick - 1
                r = 0
                Do
                    If Not channelPool1(channelPick) = String.Empty And channelPool1(channelPick) = RecordStore.ChannelNames(r) Then
                        chosenChannels(1) = RecordStore.ChannelNames(r)
                        chosenChannelCosts(1) = CLng(RecordStore.ChannelRates(r) * budgetB)
                        chosenChannelOwners(1) = RecordStore.ChannelOwners(r)
                        Exit Do
                    End If
                    r = r + 1
                Loop Until r > 100
                channelPick = CInt(ScoreHelpers.RandomBetween(1, channelPoolCounts(2) + 1))
                channelPick = channelPick - 1
                r = 0
                Do
                    If Not channelPool2(channelPick) = String.Empty And channelPool2(channelPick) = RecordStore.ChannelNames(r) Then
                        chosenChannels(2) = RecordStore.ChannelNames(r)
                        chosenChannelCosts(2) = CLng(RecordStore.ChannelRates(r) * budgetC)
                        chosenChannelOwners(2) = RecordStore.ChannelOwners(r)
                        Exit Do
                    End If
                    r = r + 1
                Loop Until r > 100
                channelPick = CInt(ScoreHelpers.RandomBetween(1, channelPoolCounts(3) + 1))
                channelPick = channelPick - 1
                r = 0
                Do
                    If Not channelPool3(channelPick) = String.Empty And channelPool3(channelPick) = RecordStore.ChannelNames(r) Then
                        chosenChannels(3) = RecordStore.ChannelNames(r)
                        chosenChannelCosts(3) = CLng(RecordStore.ChannelRates(r) * budgetD)
                        chosenChannelOwners(3) = RecordStore.ChannelOwners(r)
                        Exit Do
                    End If
                    r = r + 1
                Loop Until r > 100

                ' Caps every track score at 100 before the scores are copied into the project's
                ' track tables. The TrackLog lines above were written before this cap.
                For i = 0 To trackCount
                    If scores(i) > 100 Then scores(i) = 100
                    If extScores(i) > 100 Then extScores(i) = 100
                    If altScores(i) > 100 Then altScores(i) = 100
                Next

                ' Finds the first project slot among 0 to 2000 whose title is empty and fills it.
                ' The index i left by this loop is used again by ScheduleEntries at the end, so
                ' none of the later steps may reuse i.
                i = 0
                Do
                    If RecordStore.ProjectTitle(i) = String.Empty Then
                        ' ReleaseCount and TurnsLeft change only when a slot is found. A turn with
                        ' no free slot stores no project and does not use up a turn, but the
                        ' salary, guests, TrackLog lines and the postings that follow still take
                        ' effect.
                        RecordStore.ReleaseCount(person) = RecordStore.ReleaseCount(person) + 1
                        RecordStore.TurnsLeft(person) = RecordStore.TurnsLeft(person) - 1
                        RecordStore.LastTitle(person) = projectTitle
                        RecordStore.ProjectTitle(i) = projectTitle
                        RecordStore.ProjectOwner(i) = RecordStore.OwnerCode(person)
                        RecordStore.ProjectCreated(i) = RecordStore.Now2
                        RecordStore.ProjectPerson(i) = person
                        RecordStore.NextReleaseDate(person) = releaseDate
                        ' A new slot starts with stage and phase 1, active set to True and
                        ' finished set to False. ProjectReleased is set to False further down in
                        ' this block.
                        RecordStore.ProjectStage(i) = 1
                        RecordStore.ProjectArtist(i) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person)
                        RecordStore.ProjectVenue(i) = venueName
                        ' Only column 0 of ProjectFees and ProjectCredits is written here: the
                        ' person's fee, converted by CInt, and their full name.
                        RecordStore.ProjectFees(i, 0) = CInt(RecordStore.Fee(person))
                        RecordStore.ProjectCredits(i, 0) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person)
                        RecordStore.ProjectRole(i) = RecordStore.Role(person)
                        RecordStore.ProjectActive(i) = True
                        RecordStore.ProjectFinished(i) = False
                        RecordStore.ProjectNote(i) = String.Empty
                        RecordStore.ProjectBonus(i) = bonusBudget
                        RecordStore.ProjectSuppliers(i, 0) = supplyA
                        RecordStore.ProjectSuppliers(i, 1) = supplyB
                        RecordStore.ProjectSuppliers(i, 2) = supplyC
                        RecordStore.ProjectSuppliers(i, 3) = supplyD
                        RecordStore.ProjectPhase(i) = CStr(1)
                        RecordStore.ProjectStartDate(i) = startDate
                        RecordStore.ProjectExtScore(i) = avgExtScore
                        RecordStore.ProjectScore(i) = avgScore
                        RecordStore.ProjectAltScore(i) = avgAltScore
                        ' Eight payouts are computed with the same arguments apart from the key
                        ' string. A to D are converted to Integer with CInt before storing; E to H
                        ' are stored as returned.
                        RecordStore.ProjectPayoutA(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.OwnerCode(person), StringDecoder.GetString(1203354769), 1, person))
                        RecordStore.ProjectPayoutB(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.OwnerCode(person), StringDecoder.GetString(1203354806), 1, person))
                        RecordStore.ProjectPayoutC(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.OwnerCode(person), StringDecoder.GetString(1203354688), 1, person))
                        RecordStore.ProjectPayoutD(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.OwnerCode(person), StringDecoder.GetString(1203354718), 1, person))
                        RecordStore.ProjectPayoutE(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.OwnerCode(person), StringDecoder.GetString(1203354730), 1, person)
                        RecordStore.ProjectPayoutF(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.OwnerCode(person), StringDecoder.GetString(1203354629), 1, person)
                        RecordStore.ProjectPayoutG(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.OwnerCode(person), StringDecoder.GetString(1203354645), 1, person)
                        RecordStore.ProjectPayoutH(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.OwnerCode(person), StringDecoder.GetString(1203354668), 1, person)
                        ' ProjectCost adds 30, 35, 31 and 25 percent of payouts A to D and of
                        ' budgets A to D, each rounded by CLng, plus the four ProjectExtra values
                        ' already held in the slot. For example, a budgetA of 400,000 contributes
                        ' 120,000 and a budgetD of 10,000 contributes 2,500.
                        payoutShares(0) = CLng(RecordStore.ProjectPayoutA(i) * 0.3)
                        payoutShares(1) = CLng(RecordStore.ProjectPayoutB(i) * 0.35)
                        payoutShares(2) = CLng(RecordStore.ProjectPayoutC(i) * 0.31)
                        payoutShares(3) = CLng(RecordStore.ProjectPayoutD(i) * 0.25)
                        Dim budgetShares(3) As Long
                        budgetShares(0) = CLng(budgetA * 0.3)
                        budgetShares(1) = CLng(budgetB * 0.35)
                        budgetShares(2) = CLng(budgetC * 0.31)
                        budgetShares(3) = CLng(budgetD * 0.25)
                        RecordStore.ProjectCost(i) = payoutShares(0) + payoutShares(1) + payoutShares(2) + payoutShares(3) + budgetShares(0) + budgetShares(1) + budgetShares(2) + budgetShares(3) + RecordStore.ProjectExtraA(i) + RecordStore.ProjectExtraB(i) + RecordStore.ProjectExtraC(i) + RecordStore.ProjectExtraD(i)
                        ' Copies each named category (0 to 10) into the slot and stores its payout
                        ' as text. The category index n is passed as the second CalculatePayout
                        ' argument, where the eight payouts above pass 1.
                        n = 0
                        Do
                            If RecordStore.CategoryNames(n) <> String.Empty Then
                                RecordStore.ProjectCategories(i, n) = RecordStore.CategoryNames(n)
                                RecordStore.ProjectCategoryPayouts(i, n) = CStr(BatchProcessor.CalculatePayout(2, n, RecordStore.OwnerCode(person), StringDecoder.GetString(1203354685), 1, person))
                            End If
                            n = n + 1
                        Loop Until n > 10
                        ' Sales start at 0, and the four budgets are stored so they stay with the
                        ' project after this turn.
                        RecordStore.ProjectRate(i) = BatchProcessor.GetRate(1, person)
                        RecordStore.ProjectSales(i) = 0
                        RecordStore.ProjectBudgetA(i) = budgetA
                        RecordStore.ProjectBudgetB(i) = budgetB
                        RecordStore.ProjectBudgetC(i) = budgetC
                        RecordStore.ProjectBudgetD(i) = budgetD
                        ' The end date is the day after the release date, and the review and chart
                        ' dates are set to the release date itself.
                        RecordStore.ProjectEndDate(i) = dayAfterRelease
                        RecordStore.ProjectReleaseDate(i) = releaseDate
                        RecordStore.ProjectReviewDate(i) = releaseDate
                        RecordStore.ProjectChartDate(i) = releaseDate
                        RecordStore.ProjectStatus(i) = StringDecoder.GetString(1203353356)
                        ' A positive RaisePercent raises the salary after the project is stored,
                        ' so the raise is paid from the next turn on. A salary of 50,000 with a
                        ' raise of 4 becomes 50,000 + 2,000 = 52,000. PreviousSalary and
                        ' CurrentSalary, set earlier, keep the old value.
                        If RecordStore.RaisePercent(person) > 0 Then
                            RecordStore.Salary(person) = CLng(RecordStore.Salary(person) + RecordStore.Salary(person) * RecordStore.RaisePercent(person) / 100)
                        End If
                        ' Copies each track into the first empty of the 16 track rows (0 to 15) of
                        ' slot i; with at most 14 tracks, a fresh slot has room. ProjectGuestCost
                        ' and ProjectAssistantCost are written with the project totals on every
                        ' row, so they end at those totals.
                        For n = 0 To trackCount
                            k = 0
                            Do
                                If RecordStore.TrackTitles(i, k) = String.Empty Then
                                    RecordStore.TrackTitles(i, k) = titles(n)
                                    RecordStore.TrackAltScores(i, k) = altScores(n)
                                    RecordStore.TrackScores(i, k) = scores(n)
                                    RecordStore.TrackExtScores(i, k) = extScores(n)
                                    RecordStore.TrackGuests(i, k) = guests(n)
                                    RecordStore.TrackAssistants(i, k) = assistants(n)
                                    RecordStore.ProjectGuestCost(i) = guestCost
                                    RecordStore.ProjectAssistantCost(i) = assistantCost
                                    ' A message is sent only for a guest or assistant whose owner
                                    ' code equals BatchProcessor.AccountCodes(0), and it is
                                    ' addressed to that account. The guest is checked first, so an
                                    ' assistant message is only sent for a track without a guest.
                                    ' The person is found by full name, and only the first match
                                    ' gets a message.
                                    If RecordStore.TrackGuests(i, k) <> String.Empty Then
                                        For s = 0 To RecordStore.PersonMaxIndex
                                            If RecordStore.FirstName(s) <> String.Empty AndAlso RecordStore.FirstName(s) & StringDecoder.GetString(1203339491) & RecordStore.LastName(s) = RecordStore.TrackGuests(i, k) AndAlso RecordStore.OwnerCode(s) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.AddMessage(1, 1,
                                                    StringDecoder.GetString(1203336621) & RecordStore.FirstName(s) & StringDecoder.GetString(1203339491) & RecordStore.LastName(s) & StringDecoder.GetString(1203336514) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person),
                                                    StringDecoder.GetString(1203336534) & RecordStore.FirstName(s) & StringDecoder.GetString(1203339491) & RecordStore.LastName(s) &
                                                    StringDecoder.GetString(1203336568) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) &
                                                    StringDecoder.GetString(1203336501) & projectTitle &
                                                    StringDecoder.GetString(1203336901) & RecordStore.TrackTitles(i, k) &
                                                    StringDecoder.GetString(1203347373) & RecordStore.TrackScores(i, k) &
                                                    StringDecoder.GetString(1203336939) & RecordStore.TrackExtScores(i, k) &
                                                    StringDecoder.GetString(1203336844) & RecordStore.TrackAltScores(i, k) &
                                                    StringDecoder.GetString(1203336859),
                                                    StringDecoder.GetString(1203336805), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203336830), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                        Next
                                    ElseIf RecordStore.TrackAssistants(i, k) <> String.Empty Then
                                        ' The same lookup for an assistant. The message uses
                                        ' different subject and body keys from the guest message,
                                        ' and a different final key.
                                        For s = 0 To RecordStore.PersonMaxIndex
                                            If RecordStore.FirstName(s) <> String.Empty AndAlso RecordStore.FirstName(s) & StringDecoder.GetString(1203339491) & RecordStore.LastName(s) = RecordStore.TrackAssistants(i, k) AndAlso RecordStore.OwnerCode(s) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.AddMessage(1, 1,
                                                    StringDecoder.GetString(1203336726) & RecordStore.FirstName(s) & StringDecoder.GetString(1203339491) & RecordStore.LastName(s) & StringDecoder.GetString(1203336742) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person),
                                                    StringDecoder.GetString(1203336534) & RecordStore.FirstName(s) & StringDecoder.GetString(1203339491) & RecordStore.LastName(s) &
                                                    StringDecoder.GetString(1203336746) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) &
                                                    StringDecoder.GetString(1203336501) & projectTitle &
                                                    StringDecoder.GetString(1203336901) & RecordStore.TrackTitles(i, k) &
                                                    StringDecoder.GetString(1203347373) & RecordStore.TrackScores(i, k) &
                                                    StringDecoder.GetString(1203336939) & RecordStore.TrackExtScores(i, k) &
                                                    StringDecoder.GetString(1203336844) & RecordStore.TrackAltScores(i, k) &
                                                    StringDecoder.GetString(1203336859),
                                                    StringDecoder.GetString(1203336805), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203337190), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    Exit Do
                                End If
                                k = k + 1
                            Loop Until k > 15
                        Next
                        ' Only non-empty partner names are copied, so a partner column left empty
                        ' keeps whatever the slot already held.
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
                        RecordStore.ProjectReleased(i) = False
                        RecordStore.ProjectMarketing(i) = marketingA + marketingB + marketingC + marketingD
                        ' ProjectChannelCost is the sum of the four channel costs, the same total
                        ' that is posted to the person's owner further down.
                        RecordStore.ProjectChannelCost(i) = chosenChannelCosts(0) + chosenChannelCosts(1) + chosenChannelCosts(2) + chosenChannelCosts(3)
                        RecordStore.ProjectChannels(i, 0) = chosenChannels(0)
                        RecordStore.ProjectChannels(i, 1) = chosenChannels(1)
                        RecordStore.ProjectChannels(i, 2) = chosenChannels(2)
                        RecordStore.ProjectChannels(i, 3) = chosenChannels(3)
                        ' AssignSlot receives the release date, title and artist read back from
                        ' slot i, so this call must come after those fields are set.
                        SlotScheduler.AssignSlot(1, person, RecordStore.ProjectReleaseDate(i), RecordStore.ProjectTitle(i), RecordStore.ProjectArtist(i))
                        Exit Do
                    End If
                    i = i + 1
                Loop Until i > 2000

                ' Venue, assistant and guest costs come straight off Balance. The partner, bonus,
                ' sponsor, channel and supplier amounts below go through PostTransaction; each
                ' supplier share is charged to the person at the end.
                RecordStore.Balance(person) = RecordStore.Balance(person) - (venueCost + assistantCost + guestCost)
                ' partners(0) is not charged when it holds the person's own name from the bonus
                ' roll. Otherwise the partner's fee is taken from the first matching PartnerNames
                ' entry among 0 to 500 and posted to the person's owner; a name with no match
                ' posts nothing.
                If Not partners(0) = RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) And Not partners(0) = String.Empty Then
                    s = 0
                    Do
                        If RecordStore.PartnerNames(s) = partners(0) Then
                            BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203325298), RecordStore.PartnerFees(s), String.Empty, StringDecoder.GetString(1203337119) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) & StringDecoder.GetString(1203337142))
                            Exit Do
                        End If
                        s = s + 1
                    Loop Until s > 500
                End If
                ' Slots 1 to 5 are charged by the same lookup, with no own-name exception.
                If partners(1) <> String.Empty Then
                    s = 0
                    Do
                        If RecordStore.PartnerNames(s) = partners(1) Then
                            BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203325298), RecordStore.PartnerFees(s), String.Empty, StringDecoder.GetString(1203337119) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) & StringDecoder.GetString(1203337142))
                            Exit Do
                        End If
                        s = s + 1
                    Loop Until s > 500
                End If
                If partners(2) <> String.Empty Then
                    s = 0
                    Do
                        If RecordStore.PartnerNames(s) = partners(2) Then
                            BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203325298), RecordStore.PartnerFees(s), String.Empty, StringDecoder.GetString(1203337119) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) & StringDecoder.GetString(1203337142))
                            Exit Do
                        End If
                        s = s + 1
                    Loop Until s > 500
                End If
                If partners(3) <> String.Empty Then
                    s = 0
                    Do
                        If RecordStore.PartnerNames(s) = partners(3) Then
                            BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203325298), RecordStore.PartnerFees(s), String.Empty, StringDecoder.GetString(1203337119) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) & StringDecoder.GetString(1203337142))
                            Exit Do
                        End If
                        s = s + 1
                    Loop Until s > 500
                End If
                If partners(4) <> String.Empty Then
                    s = 0
                    Do
                        If RecordStore.PartnerNames(s) = partners(4) Then
                            BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203325298), RecordStore.PartnerFees(s), String.Empty, StringDecoder.GetString(1203337119) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) & StringDecoder.GetString(1203337142))
                            Exit Do
                        End If
                        s = s + 1
                    Loop Until s > 500
                End If
                If partners(5) <> String.Empty Then
                    s = 0
                    Do
                        If RecordStore.PartnerNames(s) = partners(5) Then
                            BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203325298), RecordStore.PartnerFees(s), String.Empty, StringDecoder.GetString(1203337119) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person) & StringDecoder.GetString(1203337142))
                            Exit Do
                        End If
                        s = s + 1
                    Loop Until s > 500
                End If
                ' The bonus budget is posted to the person's owner even when it is 0.
                BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203355030), bonusBudget, String.Empty, StringDecoder.GetString(1203337147) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person))
                ' When the sponsor belongs to the person's owner, nothing is posted. Otherwise
                ' sponsorCost is posted twice with different type keys: once to the person's owner
                ' and once to the sponsor's owner.
                If sponsorOwner = RecordStore.OwnerCode(person) Then
                Else
                    BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203349504), sponsorCost, String.Empty, StringDecoder.GetString(1203337063) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person))
                    BatchProcessor.PostTransaction(sponsorOwner, StringDecoder.GetString(1203355002), sponsorCost, String.Empty, StringDecoder.GetString(1203336961) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person))
                End If
                ' Each chosen channel's cost is posted to the account whose code matches the
                ' channel owner, passing that account's AccountTypes entry. If no account code
                ' matches, nothing is posted for that channel.
                If chosenChannelOwners(0) <> String.Empty Then
                    For r = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(r) = chosenChannelOwners(0) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(r), StringDecoder.GetString(1203355591), chosenChannelCosts(0), BatchProcessor.AccountTypes(r), StringDecoder.GetString(1203337004) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person))
                            Exit For
                        End If
                    Next
                End If
                If chosenChannelOwners(1) <> String.Empty Then
                    For r = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(r) = chosenChannelOwners(1) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(r), StringDecoder.GetString(1203355591), chosenChannelCosts(1), BatchProcessor.AccountTypes(r), StringDecoder.GetString(1203337004) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person))
                            Exit For
                        End If
                    Next
                End If
                If chosenChannelOwners(2) <> String.Empty Then
                    For r = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(r) = chosenChannelOwners(2) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(r), StringDecoder.GetString(1203355591), chosenChannelCosts(2), BatchProcessor.AccountTypes(r), StringDecoder.GetString(1203337004) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person))
                            Exit For
                        End If
                    Next
                End If
                If chosenChannelOwners(3) <> String.Empty Then
                    For r = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(r) = chosenChannelOwners(3) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(r), StringDecoder.GetString(1203355591), chosenChannelCosts(3), BatchProcessor.AccountTypes(r), StringDecoder.GetString(1203337004) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person))
                            Exit For
                        End If
                    Next
                End If
                ' The person's owner gets one posting for the total of all four channel costs,
                ' including categories that had no owner and so got no matching posting.
                BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203355525), chosenChannelCosts(0) + chosenChannelCosts(1) + chosenChannelCosts(2) + chosenChannelCosts(3), String.Empty, StringDecoder.GetString(1203337429) & RecordStore.FirstName(person) & StringDecoder.GetString(1203339491) & RecordStore.LastName(person))
                ' Finds the owner's account starting from index 1, so account 0 is not considered
                ' here. If the account's primary or current name equals one of GeneratedNames 0 to
                ' 250, AddItemScore is called once, for the first match. The loop ends once the
                ' owner is found, whether or not a name matched.
                For n = 1 To RecordStore.MaxIndex
                    If BatchProcessor.AccountCodes(n) = RecordStore.OwnerCode(person) Then
                        If Not BatchProcessor.PrimaryNames(n) = String.Empty Or Not BatchProcessor.CurrentNames(n) = String.Empty Then
                            r = 0
                            Do
                                If BatchProcessor.PrimaryNames(n) = BatchProcessor.GeneratedNames(r) Or BatchProcessor.CurrentNames(n) = BatchProcessor.GeneratedNames(r) Then
                                    ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(r), StringDecoder.GetString(1203333861))
                                    Exit Do
                                End If
                                r = r + 1
                            Loop Until r > 250
                        End If
                        Exit For
                    End If
                Next
                ' Each supplier category posts its cost to the supplier owner's account when an
                ' account code matches, then posts the same cost to the person's owner. Both
                ' branches make the same posting to the owner, so it happens whether or not the
                ' supplier has an owner.
                If supplyOwners(0) <> String.Empty Then
                    For r = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(r) = supplyOwners(0) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(r), StringDecoder.GetString(1203354941), supplyCosts(0), String.Empty, StringDecoder.GetString(1203337469))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203347585), supplyCosts(0), String.Empty, StringDecoder.GetString(1203337398))
                Else
                    BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203347585), supplyCosts(0), String.Empty, StringDecoder.GetString(1203337398))
                End If
                If supplyOwners(1) <> String.Empty Then
                    For r = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(r) = supplyOwners(1) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(r), StringDecoder.GetString(1203354941), supplyCosts(1), String.Empty, StringDecoder.GetString(1203337321))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203347585), supplyCosts(1), String.Empty, StringDecoder.GetString(1203337247))
                Else
                    BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203347585), supplyCosts(1), String.Empty, StringDecoder.GetString(1203337247))
                End If
                If supplyOwners(2) <> String.Empty Then
                    For r = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(r) = supplyOwners(2) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(r), StringDecoder.GetString(1203354941), supplyCosts(2), String.Empty, StringDecoder.GetString(1203337679))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203347585), supplyCosts(2), String.Empty, StringDecoder.GetString(1203337721))
                Else
                    BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203347585), supplyCosts(2), String.Empty, StringDecoder.GetString(1203337721))
                End If
                If supplyOwners(3) <> String.Empty Then
                    For r = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(r) = supplyOwners(3) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(r), StringDecoder.GetString(1203354941), supplyCosts(3), String.Empty, StringDecoder.GetString(1203337653))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203347585), supplyCosts(3), String.Empty, StringDecoder.GetString(1203337573))
                Else
                    BatchProcessor.PostTransaction(RecordStore.OwnerCode(person), StringDecoder.GetString(1203347585), supplyCosts(3), String.Empty, StringDecoder.GetString(1203337573))
                End If
                ' ScheduleEntries runs only outside quick mode and reads the release date of slot
                ' i, the slot filled above.
                If Not quickMode Then
                    ScheduleEntries(person, 1, 2, 4, RecordStore.ProjectReleaseDate(i))
                End If
            End If
        Catch ex As Exception
            ' The exception message and full text are logged, and the method returns normally.
            ' Nothing is rethrown, so the caller cannot tell a failed turn from a completed one,
            ' and the thread culture set at the start stays in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub
End Module
