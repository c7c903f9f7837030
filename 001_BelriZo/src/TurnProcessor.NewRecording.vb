' Builds and stores a new record for one person during a turn, and moves the money and messages
' that go with it. ProcessRecord first decides whether a record is due and whether the person is
' signed. It then picks a studio, producer, advance, tour and release dates, and derives four
' sales targets from skill and quality. Those targets are multiplied into the partner and
' distributor shares, so the steps must run in this order. The result is written into the first
' free slot of the shared RecordStore arrays, and the charges and credits are posted through
' BatchProcessor. Any exception is logged without undoing changes already made.
Partial Module TurnProcessor

    ''' <summary>
    ''' Works on one person's row, identified by personIndex, across the parallel RecordStore
    ''' arrays. Nothing is returned: every result is a side effect on RecordStore, BatchProcessor
    ''' postings, SessionTables messages and ItemCatalog2 scores.
    ''' </summary>
    Public Sub ProcessRecord(ByVal personIndex As Integer)
        ' Setting the thread culture here fixes how the later date ToString calls, CInt
        ' conversions of formatted text and number formatting behave for the rest of the method.
        ' The True argument lets user overrides of that culture apply.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same decoded culture name, so any culture-dependent text
        ' lookups on this thread match the formatting culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' The locals below hold each stage's choices until the record is written and the postings
        ' are made near the end. Most start at zero or empty, so a stage that finds nothing leaves
        ' a zero amount or an empty name in the stored record.
        Dim advanceBonus As Boolean = False
        Dim advance As Long = 0
        Dim daysSinceLast As Integer
        Dim dueDate As Date
        Dim isSigned As Boolean = False
        Dim isDue As Boolean = False
        Dim recordIndex As Integer = 0
        Dim pick As Integer = 0
        Dim innerIndex As Integer = 0
        Dim scanIndex As Integer = 0

        Dim targetA As Long = 0
        Dim targetB As Long = 0
        Dim targetC As Long = 0
        Dim targetD As Long = 0
        Dim extraCostA As Long = 0
        Dim extraCostB As Long = 0
        Dim extraCostC As Long = 0
        Dim extraCostD As Long = 0

        Dim partnerA As String = String.Empty
        Dim partnerB As String = String.Empty
        Dim partnerC As String = String.Empty
        Dim partnerD As String = String.Empty
        Dim chosenPartnerCosts(3) As Long
        Dim chosenPartnerOwners(3) As String
        Dim partnerNames(170) As String
        Dim partnerShares(170) As Long
        Dim partnerOwnersList(170) As String
        Dim partnerShare As Long = 0
        Dim partnerShareInt As Integer = 0
        Dim partnerCount As Integer = 0
        Dim partnerPick As Integer = 0

        Dim releaseDate As Date
        Dim dayAfterRelease As Date
        Dim chance As Integer = 0
        Dim regionPick As Integer = 0

        Dim coverName As String = String.Empty
        Dim extraName As String = String.Empty
        Dim qualityA As Integer = 0
        Dim qualityB As Integer = 0
        Dim qualityC As Integer = 0
        Dim recordTitle As String = String.Empty
        Dim track1 As String = String.Empty
        Dim track2 As String = String.Empty
        Dim track3 As String = String.Empty
        Dim track4 As String = String.Empty
        Dim track5 As String = String.Empty
        Dim track6 As String = String.Empty

        Dim producerFee As Long = 0
        Dim producerName As String = String.Empty
        Dim titleData As String = String.Empty
        Dim offerParts As String() = Nothing
        Dim noticeText As String = String.Empty
        Dim studioName As String = String.Empty
        Dim studioPrice As Long = 0
        Dim skillAverage As Integer = 0

        Dim tourValue As Long = 0
        Dim hasTour As Boolean = False
        Dim tourBonus As Boolean = False
        Dim tourType As String = String.Empty

        Dim costShares(3) As Long
        Dim distributorNames(3) As String
        Dim distributorOwners(3) As String
        Dim distributorShares(3) As Long
        Dim regionNamesA(100) As String
        Dim regionNamesB(100) As String
        Dim regionNamesC(100) As String
        Dim regionNamesD(100) As String
        Dim regionCounts(3) As Integer

        Try
            ' Only a draw of 3 enters the due check. With any other draw isDue stays False, so the
            ' main block at the If isDue test is skipped and the method ends without creating a
            ' record.
            chance = CInt(ScoreHelpers.RandomBetween(1, 3))
            If chance = 3 Then
                ' DateDiff counts whole days from the person's last release date to
                ' RecordStore.Now2. This day count is compared against a threshold that depends on
                ' career length.
                daysSinceLast = CInt(DateDiff(DateInterval.Day, RecordStore.LastReleaseDates(personIndex), RecordStore.Now2))
                ' Careers of up to 28 months need more than 70 days since the last release. For
                ' example, 20 months and 75 days gives isDue True, while 20 months and 60 days
                ' returns at once.
                If CInt(ScoreHelpers.MonthsBetween(RecordStore.CareerStartDates(personIndex), RecordStore.Now2)) <= 28 Then
                    If daysSinceLast > 70 Then
                        isDue = True
                    Else
                        isDue = False
                        Exit Sub
                    End If
                ElseIf CInt(ScoreHelpers.MonthsBetween(RecordStore.CareerStartDates(personIndex), RecordStore.Now2)) >= 29 Then
                    ' From 29 months on, the gap must exceed 90 days. For example, 40 months and
                    ' 80 days returns here, and 40 months and 95 days continues.
                    If daysSinceLast > 90 Then
                        isDue = True
                    Else
                        isDue = False
                        Exit Sub
                    End If
                End If
            End If

            ' Six tour type texts are loaded. The later draws between 1 and 4 index into this
            ' array, so entries 0 and 5 are not picked by those draws.
            Dim tourTypes(5) As String
            tourTypes(0) = StringDecoder.GetString(1203354389)
            tourTypes(1) = StringDecoder.GetString(1203354392)
            tourTypes(2) = StringDecoder.GetString(1203347196)
            tourTypes(3) = StringDecoder.GetString(1203354414)
            tourTypes(4) = StringDecoder.GetString(1203347173)
            tourTypes(5) = StringDecoder.GetString(1203354428)

            ' The person counts as signed when the "First Last" name, joined with the decoded
            ' separator, appears in any of slots 0 to 2000 of SignedArtists. The person's status
            ' code must also pass IsSpecialCode.
            isSigned = False
            For recordIndex = 0 To 2000
                ' The IsSpecialCode test uses personIndex rather than recordIndex, so it gives the
                ' same answer on every pass. Only the name comparison changes from slot to slot.
                If RecordStore.SignedArtists(recordIndex) = RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex) And ScoreHelpers.IsSpecialCode(RecordStore.StatusCodes(personIndex)) Then
                    isSigned = True
                    Exit For
                End If
            Next

            ' An unsigned person ends the method here even when isDue was True, so nothing is
            ' stored or charged.
            If Not isSigned Then
                isDue = False
                Exit Sub
            End If

            If isDue Then
                ' BuildTitleString returns one '*'-separated string. The fields are read from even
                ' positions: title at 0, the three qualities at 2, 4 and 6, six tracks at 8 to 18,
                ' cover at 20 and extra at 22. Fewer than 23 parts, or non-numeric quality text,
                ' throws into the Catch below.
                titleData = ScoreHelpers.BuildTitleString(1, personIndex)
                Dim titleParts As String() = titleData.Split("*"c)
                recordTitle = titleParts(0)
                qualityA = CInt(titleParts(2))
                qualityB = CInt(titleParts(4))
                qualityC = CInt(titleParts(6))
                track1 = titleParts(8)
                track2 = titleParts(10)
                track3 = titleParts(12)
                track4 = titleParts(14)
                track5 = titleParts(16)
                track6 = titleParts(18)
                coverName = titleParts(20)
                extraName = titleParts(22)

                ' This loop removes the matching pending offer so it is not reused. Each entry is
                ' '^'-separated, with the title at field 0 and the artist name at field 2. Only
                ' the first entry matching both is cleared.
                For recordIndex = 0 To 30000
                    If RecordStore.PendingTitles(recordIndex) <> String.Empty Then
                        offerParts = RecordStore.PendingTitles(recordIndex).Split("^"c)
                        If offerParts(0) = recordTitle And offerParts(2) = RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex) Then
                            RecordStore.PendingTitles(recordIndex) = String.Empty
                            Exit For
                        End If
                    End If
                Next

                '********* Studio *********
                Dim studioNames(20) As String
                ' These 21-slot arrays are filled in order into their first empty slot. This keeps
                ' names, prices and owners at the same index for the random pick further down.
                Dim studioPrices(20) As Long
                Dim studioOwners(20) As String
                Dim averageSkill As Integer = 0
                Dim priceLimit As Long = 0
                Dim studioCount As Integer = 0
                Dim studioOwner As String = String.Empty

                ' The first pass lists open studios whose owner account equals the person's own
                ' account, storing names only.
                For scanIndex = 0 To 270
                    If RecordStore.StudioNames(scanIndex) <> String.Empty And RecordStore.StudioOwners(scanIndex) = RecordStore.PersonAccounts(personIndex) And Not RecordStore.StudioClosed(scanIndex) Then
                        For innerIndex = 0 To 20
                            If studioNames(innerIndex) = String.Empty Then
                                studioNames(innerIndex) = RecordStore.StudioNames(scanIndex)
                                Exit For
                            End If
                        Next
                    End If
                Next

                ' The studio search, the popularity boost and the studio pick all run only when
                ' the person owns no open studio. When the person has one, studioName and
                ' studioOwner stay empty and studioPrice stays 0, so no studio is charged below.
                If studioNames(0) = String.Empty Then
                    ' CInt of the four-skill mean uses banker's rounding. For example, a total of
                    ' 242 gives 60.5, which becomes 60 and falls in the 41–60 band with a 100000
                    ' limit.
                    averageSkill = CInt((RecordStore.SkillRatingA(personIndex) + RecordStore.SkillRatingB(personIndex) + RecordStore.SkillRatingC(personIndex) + RecordStore.SkillRatingD(personIndex)) / 4)
                    If averageSkill >= 0 And averageSkill <= 20 Then
                        priceLimit = 40000
                    ElseIf averageSkill >= 21 And averageSkill <= 40 Then
                        priceLimit = 80000
                    ElseIf averageSkill >= 41 And averageSkill <= 60 Then
                        priceLimit = 100000
                    ElseIf averageSkill >= 61 And averageSkill <= 70 Then
                        priceLimit = 120000
                    ElseIf averageSkill >= 71 And averageSkill <= 80 Then
                        priceLimit = 150000
                    ElseIf averageSkill >= 81 And averageSkill <= 90 Then
                        priceLimit = 250000
                    ElseIf averageSkill >= 90 And averageSkill <= 94 Then
                        ' Because the 81–90 test comes first, an average of exactly 90 gets the
                        ' 250000 limit. The 1000000 limit is reached only from 91 to 94.
                        priceLimit = 1000000
                    ElseIf averageSkill >= 95 Then
                        priceLimit = 5000000
                    End If

                    ' The second pass lists open studios at or below the skill-based price limit,
                    ' in RecordStore order. The price and owner are kept with each name, so the
                    ' chosen studio's price can be charged and credited.
                    For scanIndex = 0 To 270
                        If RecordStore.StudioNames(scanIndex) <> String.Empty And RecordStore.StudioPrices(scanIndex) <= priceLimit And Not RecordStore.StudioClosed(scanIndex) Then
                            For innerIndex = 0 To 20
                                If studioNames(innerIndex) = String.Empty Then
                                    studioNames(innerIndex) = RecordStore.StudioNames(scanIndex)
                                    studioPrices(innerIndex) = RecordStore.StudioPrices(scanIndex)
                                    studioOwners(innerIndex) = RecordStore.StudioOwners(scanIndex)
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                    ' Higher popularity adds a larger random boost to each of the three qualities.
                    ' For example, a popularity of 75 adds a draw between 3 and 5 to each. A
                    ' popularity below 0 matches no band and adds nothing.
                    If RecordStore.Popularity(personIndex) >= 0 And RecordStore.Popularity(personIndex) <= 50 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(1, 2))
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(1, 2))
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(1, 2))
                    ElseIf RecordStore.Popularity(personIndex) >= 51 And RecordStore.Popularity(personIndex) <= 60 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(1, 3))
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(1, 3))
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(1, 3))
                    ElseIf RecordStore.Popularity(personIndex) >= 61 And RecordStore.Popularity(personIndex) <= 70 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(2, 4))
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(2, 4))
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(2, 4))
                    ElseIf RecordStore.Popularity(personIndex) >= 71 And RecordStore.Popularity(personIndex) <= 80 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(3, 5))
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(3, 5))
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(3, 5))
                    ElseIf RecordStore.Popularity(personIndex) >= 81 And RecordStore.Popularity(personIndex) <= 90 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(3, 5))
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(3, 5))
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(3, 5))
                    ElseIf RecordStore.Popularity(personIndex) >= 91 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(4, 5))
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(4, 5))
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(4, 5))
                    End If

                    ' Comparing a String with Nothing in VB treats Nothing as empty, so this
                    ' counts the filled slots at the front of studioNames.
                    For scanIndex = 0 To 20
                        If studioNames(scanIndex) <> Nothing Then
                            studioCount += 1
                        End If
                    Next

                    ' The pick indexes the same slot in all three studio arrays, so name, price
                    ' and owner stay consistent.
                    pick = CInt(ScoreHelpers.RandomBetween(0, studioCount - 1))
                    studioName = studioNames(pick)
                    studioPrice = studioPrices(pick)
                    studioOwner = studioOwners(pick)
                End If

                '********* Producer *********
                Dim producerCount As Integer = 0
                ' These arrays gather producers whose fee does not exceed the person's current
                ' balance. Ratings are kept at matching indexes so the chosen producer's three
                ' ratings can be read after the pick.
                Dim producerNames(500) As String
                Dim producerFees(500) As Long
                Dim producerRatingsC(500) As Integer
                Dim producerRatingsA(500) As Integer
                Dim producerRatingsB(500) As Integer

                For recordIndex = 0 To 500
                    If RecordStore.ProducerNames(recordIndex) <> String.Empty And RecordStore.ProducerFees(recordIndex) <= RecordStore.Balances(personIndex) Then
                        For innerIndex = 0 To 500
                            If producerNames(innerIndex) = String.Empty Then
                                producerNames(innerIndex) = RecordStore.ProducerNames(recordIndex)
                                producerFees(innerIndex) = RecordStore.ProducerFees(recordIndex)
                                producerRatingsC(innerIndex) = RecordStore.ProducerRatingC(recordIndex)
                                producerRatingsA(innerIndex) = RecordStore.ProducerRatingA(recordIndex)
                                producerRatingsB(innerIndex) = RecordStore.ProducerRatingB(recordIndex)
                                Exit For
                            End If
                        Next
                        ' producerCount is counted per matching producer, and the pick below
                        ' ranges from 0 to producerCount - 1 over the filled slots.
                        producerCount += 1
                    End If
                Next

                ' With no affordable producer, the person is named as the producer and the fee is
                ' 0, so nothing is deducted for a producer.
                If producerCount = 0 Then
                    producerName = RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex)
                    producerFee = 0
                Else
                    pick = CInt(ScoreHelpers.RandomBetween(0, producerCount - 1))
                    producerName = producerNames(pick)
                    producerFee = producerFees(pick)

                    ' Each producer rating adds to its matching quality: 60–70 adds 0 to 1, 71–80
                    ' adds 1 to 2, 81–90 adds 2 to 3, and 91 or more adds 2 to 4. A rating below
                    ' 60 adds nothing.
                    If producerRatingsC(pick) >= 60 And producerRatingsC(pick) <= 70 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(0, 1))
                    ElseIf producerRatingsC(pick) >= 71 And producerRatingsC(pick) <= 80 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(1, 2))
                    ElseIf producerRatingsC(pick) >= 81 And producerRatingsC(pick) <= 90 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(2, 3))
                    ElseIf producerRatingsC(pick) >= 91 Then
                        qualityC = CInt(qualityC + ScoreHelpers.RandomBetween(2, 4))
                    End If
                    ' The cap of 100 applies only after a producer boost. The studio-stage
                    ' popularity boost can leave a quality above 100 when there is no producer.
                    If qualityC > 100 Then
                        qualityC = 100
                    End If

                    If producerRatingsA(pick) >= 60 And producerRatingsA(pick) <= 70 Then
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(0, 1))
                    ElseIf producerRatingsA(pick) >= 71 And producerRatingsA(pick) <= 80 Then
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(1, 2))
                    ElseIf producerRatingsA(pick) >= 81 And producerRatingsA(pick) <= 90 Then
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(2, 3))
                    ElseIf producerRatingsA(pick) >= 91 Then
                        qualityA = CInt(qualityA + ScoreHelpers.RandomBetween(2, 4))
                    End If
                    If qualityA > 100 Then
                        qualityA = 100
                    End If

                    If producerRatingsB(pick) >= 60 And producerRatingsB(pick) <= 70 Then
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(0, 1))
                    ElseIf producerRatingsB(pick) >= 71 And producerRatingsB(pick) <= 80 Then
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(1, 2))
                    ElseIf producerRatingsB(pick) >= 81 And producerRatingsB(pick) <= 90 Then
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(2, 3))
                    ElseIf producerRatingsB(pick) >= 91 Then
                        qualityB = CInt(qualityB + ScoreHelpers.RandomBetween(2, 4))
                    End If
                    If qualityB > 100 Then
                        qualityB = 100
                    End If
                End If

                '********* Advance *********
                Dim skillTotal As Integer = 0
                ' The same four skills are averaged again. Multiplying by 0.25 and applying CInt
                ' rounds the same way as the division used for the studio limit.
                skillTotal = RecordStore.SkillRatingA(personIndex) + RecordStore.SkillRatingB(personIndex) + RecordStore.SkillRatingD(personIndex) + RecordStore.SkillRatingC(personIndex)
                skillAverage = CInt(skillTotal * 0.25)

                ' The advance base rises with skill: 250000 from 80 up, 100000 from 50 to 79,
                ' 20000 from 20 to 49, and 0 below 20.
                If skillAverage >= 80 Then
                    advance = 250000
                    ' A draw of 3 adds 750000 and sets advanceBonus. The odds fall as skill drops:
                    ' 1 in 5, then 1 in 10, then 1 in 30. For example, an average of 85 with a
                    ' draw of 3 gives an advance of 1000000.
                    pick = CInt(ScoreHelpers.RandomBetween(1, 5))
                    If pick = 3 Then
                        advance = advance + 750000
                        advanceBonus = True
                    End If
                ElseIf skillAverage >= 50 And skillAverage < 80 Then
                    advance = 100000
                    pick = CInt(ScoreHelpers.RandomBetween(1, 10))
                    If pick = 3 Then
                        advance = advance + 750000
                        advanceBonus = True
                    End If
                ElseIf skillAverage >= 20 And skillAverage < 50 Then
                    advance = 20000
                    pick = CInt(ScoreHelpers.RandomBetween(1, 30))
                    If pick = 3 Then
                        advance = advance + 750000
                        advanceBonus = True
                    End If
                Else
                    advance = 0
                End If

                '********* Tour *********
                If skillAverage >= 90 Then
                    ' From 90 up, the tour is set to 3000000 and then always raised by 1000000,
                    ' giving 4000000 with tourBonus True. No draw decides the bonus in this band.
                    hasTour = True
                    tourValue = 3000000
                    pick = CInt(ScoreHelpers.RandomBetween(1, 4))
                    tourType = tourTypes(pick)
                    tourValue = tourValue + 1000000
                    tourBonus = True
                    hasTour = True
                ElseIf skillAverage >= 80 And skillAverage <= 89 Then
                    ' From 80 to 89, a draw of 1, 2 or 3 gives a base of 3000000, 2500000 or
                    ' 500000. A later draw of 3 out of 5 adds 1000000.
                    pick = CInt(ScoreHelpers.RandomBetween(1, 3))
                    If pick = 1 Then
                        tourValue = 3000000
                    ElseIf pick = 2 Then
                        tourValue = 2500000
                    ElseIf pick = 3 Then
                        tourValue = 500000
                    End If
                    pick = CInt(ScoreHelpers.RandomBetween(1, 4))
                    tourType = tourTypes(pick)
                    ' Select Case here acts like an If: only a draw of 3 adds the bonus and sets
                    ' tourBonus.
                    pick = CInt(ScoreHelpers.RandomBetween(1, 5))
                    Select Case pick
                        Case 3
                            tourValue = tourValue + 1000000
                            tourBonus = True
                    End Select
                    hasTour = True
                ElseIf skillAverage >= 60 And skillAverage <= 79 Then
                    ' From 60 to 79, a draw of 5 matches none of these branches, so the base stays
                    ' 0, but hasTour is still set True below. The bonus chance for this band is a
                    ' draw of 3 out of 7.
                    pick = CInt(ScoreHelpers.RandomBetween(1, 6))
                    If pick = 1 Then
                        tourValue = 3000000
                    ElseIf pick = 2 Then
                        tourValue = 2500000
                    ElseIf pick = 3 Then
                        tourValue = 500000
                    ElseIf pick = 4 Then
                        tourValue = 500000
                    ElseIf pick = 6 Then
                        tourValue = 2500000
                    ElseIf pick = 7 Then
                        tourValue = 2500000
                    End If
                    pick = CInt(ScoreHelpers.RandomBetween(1, 4))
                    tourType = tourTypes(pick)
                    pick = CInt(ScoreHelpers.RandomBetween(1, 7))
                    Select Case pick
                        Case 3
                            tourValue = tourValue + 1000000
                            tourBonus = True
                    End Select
                    hasTour = True
                ElseIf skillAverage >= 30 And skillAverage <= 59 Then
                    ' From 30 to 59, draws give a base of 100000 or 500000, and a draw of 5 leaves
                    ' 0. This band has no bonus draw and sets hasTour True.
                    pick = CInt(ScoreHelpers.RandomBetween(1, 6))
                    If pick = 1 Then
                        tourValue = 100000
                    ElseIf pick = 2 Then
                        tourValue = 100000
                    ElseIf pick = 3 Then
                        tourValue = 500000
                    ElseIf pick = 4 Then
                        tourValue = 500000
                    ElseIf pick = 6 Then
                        tourValue = 100000
                    ElseIf pick = 7 Then
                        tourValue = 2500000
                    End If
                    pick = CInt(ScoreHelpers.RandomBetween(1, 4))
                    tourType = tourTypes(pick)
                    hasTour = True
                ElseIf skillAverage >= 0 And skillAverage <= 29 Then
                    ' Below 30, only a draw of 2 or 4 gives a 50000 value and a tour type and sets
                    ' hasTour True; any other draw leaves the stored flag False. A negative
                    ' average matches no band and leaves the tour empty.
                    pick = CInt(ScoreHelpers.RandomBetween(1, 5))
                    If pick = 2 Or pick = 4 Then
                        tourValue = 50000
                        hasTour = True
                        pick = CInt(ScoreHelpers.RandomBetween(1, 4))
                        tourType = tourTypes(pick)
                    Else
                        hasTour = False
                        tourValue = 0
                        tourType = String.Empty
                    End If
                End If

                '********* Dates *********
                pick = CInt(ScoreHelpers.RandomBetween(15, 25))
                ' The due date falls 15 to 25 days from RecordStore.Now2. A gap of 30 to 70 days
                ' is then drawn for the release search.
                dueDate = RecordStore.Now2.AddDays(pick)
                pick = CInt(ScoreHelpers.RandomBetween(30, 70))
                Dim candidateDate As Date = dueDate.AddDays(pick)
                ' The release date is the first of the eight days after dueDate plus the gap whose
                ' text, in the decoded format, equals the decoded target text. If none of the
                ' eight matches, releaseDate and dayAfterRelease keep the default Date value.
                For innerIndex = 1 To 8
                    candidateDate = dueDate.AddDays(pick + innerIndex)
                    If candidateDate.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                        releaseDate = candidateDate
                        dayAfterRelease = candidateDate.AddDays(1)
                        Exit For
                    End If
                Next

                '********* Targets *********
                Dim scoreA As Integer = 0
                ' Each score is one skill plus all three qualities plus a shared draw of 70 to
                ' 100, divided by 5. For example, a skill of 60, qualities of 50, 55 and 65, and a
                ' draw of 80 give 310 / 5 = 62.
                Dim scoreB As Integer = 0
                Dim scoreC As Integer = 0
                Dim scoreD As Integer = 0

                ' A single draw is shared by all four scores, so a lucky or unlucky draw moves the
                ' four targets together.
                pick = CInt(ScoreHelpers.RandomBetween(70, 100))

                scoreA = RecordStore.SkillRatingA(personIndex) + qualityA + qualityB + qualityC + pick
                scoreA = CInt(scoreA / 5)
                ' Bands map the score to a random target range. Continuing the example, a score of
                ' 62 falls in the 60–70 band, giving targetA between 150000 and 200000. A negative
                ' score matches no band and leaves the target 0.
                If scoreA >= 0 And scoreA <= 20 Then
                    targetA = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf scoreA > 20 And scoreA <= 40 Then
                    targetA = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf scoreA > 40 And scoreA <= 50 Then
                    targetA = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf scoreA > 50 And scoreA <= 60 Then
                    targetA = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf scoreA > 60 And scoreA <= 70 Then
                    targetA = ScoreHelpers.RandomBetween(150000, 200000)
                ElseIf scoreA > 70 And scoreA <= 80 Then
                    targetA = ScoreHelpers.RandomBetween(350000, 500000)
                ElseIf scoreA > 80 And scoreA <= 90 Then
                    targetA = ScoreHelpers.RandomBetween(500000, 800000)
                ElseIf scoreA > 90 Then
                    targetA = ScoreHelpers.RandomBetween(800000, 1000000)
                End If

                ' Target B uses the same bands with smaller ranges above 40. For example, a score
                ' of 62 gives 100000 to 200000 here, against 150000 to 200000 for A.
                scoreB = RecordStore.SkillRatingB(personIndex) + qualityA + qualityB + qualityC + pick
                scoreB = CInt(scoreB / 5)
                If scoreB >= 0 And scoreB <= 20 Then
                    targetB = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf scoreB > 20 And scoreB <= 40 Then
                    targetB = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf scoreB > 40 And scoreB <= 50 Then
                    targetB = ScoreHelpers.RandomBetween(50000, 80000)
                ElseIf scoreB > 50 And scoreB <= 60 Then
                    targetB = ScoreHelpers.RandomBetween(80000, 100000)
                ElseIf scoreB > 60 And scoreB <= 70 Then
                    targetB = ScoreHelpers.RandomBetween(100000, 200000)
                ElseIf scoreB > 70 And scoreB <= 80 Then
                    targetB = ScoreHelpers.RandomBetween(200000, 300000)
                ElseIf scoreB > 80 And scoreB <= 90 Then
                    targetB = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf scoreB > 90 Then
                    targetB = ScoreHelpers.RandomBetween(400000, 600000)
                End If

                ' Target C repeats the B ranges and uses skill C.
                scoreC = RecordStore.SkillRatingC(personIndex) + qualityA + qualityB + qualityC + pick
                scoreC = CInt(scoreC / 5)
                If scoreC >= 0 And scoreC <= 20 Then
                    targetC = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf scoreC > 20 And scoreC <= 40 Then
                    targetC = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf scoreC > 40 And scoreC <= 50 Then
                    targetC = ScoreHelpers.RandomBetween(50000, 80000)
                ElseIf scoreC > 50 And scoreC <= 60 Then
                    targetC = ScoreHelpers.RandomBetween(80000, 100000)
                ElseIf scoreC > 60 And scoreC <= 70 Then
                    targetC = ScoreHelpers.RandomBetween(100000, 200000)
                ElseIf scoreC > 70 And scoreC <= 80 Then
                    targetC = ScoreHelpers.RandomBetween(200000, 300000)
                ElseIf scoreC > 80 And scoreC <= 90 Then
                    targetC = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf scoreC > 90 Then
                    targetC = ScoreHelpers.RandomBetween(400000, 600000)
                End If

                ' Target D repeats the B ranges and uses skill D.
                scoreD = RecordStore.SkillRatingD(personIndex) + qualityA + qualityB + qualityC + pick
                scoreD = CInt(scoreD / 5)
                If scoreD >= 0 And scoreD <= 20 Then
                    targetD = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf scoreD > 20 And scoreD <= 40 Then
                    targetD = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf scoreD > 40 And scoreD <= 50 Then
                    targetD = ScoreHelpers.RandomBetween(50000, 80000)
                ElseIf scoreD > 50 And scoreD <= 60 Then
                    targetD = ScoreHelpers.RandomBetween(80000, 100000)
                ElseIf scoreD > 60 And scoreD <= 70 Then
                    targetD = ScoreHelpers.RandomBetween(100000, 200000)
                ElseIf scoreD > 70 And scoreD <= 80 Then
                    targetD = ScoreHelpers.RandomBetween(200000, 300000)
                ElseIf scoreD > 80 And scoreD <= 90 Then
                    targetD = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf scoreD > 90 Then
                    targetD = ScoreHelpers.RandomBetween(400000, 600000)
                End If

                '********* Partners *********
                partnerShareInt = 0
                ' Four similar passes follow, one per target. Each clears the shared scratch
                ' arrays, collects active partners whose category equals one decoded value, prices
                ' each as factor × target, and draws one at random.
                partnerShare = 0
                partnerCount = 0
                partnerPick = 0
                ' Clearing all 171 slots first matters because the fill loop looks for the first
                ' empty name. Stale names from a previous pass would otherwise be kept.
                For scanIndex = 0 To 170
                    partnerNames(scanIndex) = String.Empty
                    partnerShares(scanIndex) = 0
                    partnerOwnersList(scanIndex) = String.Empty
                Next
                For innerIndex = 0 To 170
                    ' For example, a factor of 0.05 on a targetA of 120000 gives a share of 6000
                    ' for that partner.
                    If RecordStore.PartnerNames(innerIndex) <> String.Empty And RecordStore.PartnerCategories(innerIndex) = StringDecoder.GetString(1203340776) And Not RecordStore.PartnerInactive(innerIndex) Then
                        ' The factor multiplies the target and the product passes through CInt,
                        ' so it must fit in Integer before it is kept as Long.
                        partnerShareInt = CInt(RecordStore.PartnerFactors(innerIndex) * targetA)
                        partnerShare = partnerShareInt
                        For scanIndex = 0 To 170
                            If partnerNames(scanIndex) = String.Empty Then
                                partnerNames(scanIndex) = RecordStore.PartnerNames(innerIndex)
                                partnerShares(scanIndex) = partnerShare
                                partnerOwnersList(scanIndex) = RecordStore.PartnerOwners(innerIndex)
                                partnerCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                partnerPick = CInt(ScoreHelpers.RandomBetween(0, partnerCount - 1))
                ' The chosen name goes into the record's first partner slot. Its share and owner
                ' are kept at index 0 to match.
                partnerA = partnerNames(partnerPick)
                ' chosenPartnerCosts keeps each share and its owner for the separate postings at
                ' the end, which charge the person.
                chosenPartnerCosts(0) = partnerShares(partnerPick)
                chosenPartnerOwners(0) = partnerOwnersList(partnerPick)

                partnerShareInt = 0
                partnerShare = 0
                partnerCount = 0
                partnerPick = 0
                For scanIndex = 0 To 170
                    partnerNames(scanIndex) = String.Empty
                    partnerShares(scanIndex) = 0
                    partnerOwnersList(scanIndex) = String.Empty
                Next
                ' This second pass prices its partners against targetB and fills slot 1 of the
                ' chosen arrays.
                For innerIndex = 0 To 170
                    If RecordStore.PartnerNames(innerIndex) <> String.Empty And RecordStore.PartnerCategories(innerIndex) = StringDecoder.GetString(1203340676) And Not RecordStore.PartnerInactive(innerIndex) Then
                        partnerShareInt = CInt(RecordStore.PartnerFactors(innerIndex) * targetB)
                        partnerShare = partnerShareInt
                        For scanIndex = 0 To 170
                            If partnerNames(scanIndex) = String.Empty Then
                                partnerNames(scanIndex) = RecordStore.PartnerNames(innerIndex)
                                partnerShares(scanIndex) = partnerShare
                                partnerOwnersList(scanIndex) = RecordStore.PartnerOwners(innerIndex)
                                partnerCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                partnerPick = CInt(ScoreHelpers.RandomBetween(0, partnerCount - 1))
                partnerB = partnerNames(partnerPick)
                chosenPartnerCosts(1) = partnerShares(partnerPick)
                chosenPartnerOwners(1) = partnerOwnersList(partnerPick)

                partnerShareInt = 0
                partnerShare = 0
                partnerCount = 0
                partnerPick = 0
                For scanIndex = 0 To 170
                    partnerNames(scanIndex) = String.Empty
                    partnerShares(scanIndex) = 0
                    partnerOwnersList(scanIndex) = String.Empty
                Next
                ' This third pass uses targetC and fills slot 2.
                For innerIndex = 0 To 170
                    If RecordStore.PartnerNames(innerIndex) <> String.Empty And RecordStore.PartnerCategories(innerIndex) = StringDecoder.GetString(1203340685) And Not RecordStore.PartnerInactive(innerIndex) Then
                        partnerShareInt = CInt(RecordStore.PartnerFactors(innerIndex) * targetC)
                        partnerShare = partnerShareInt
                        For scanIndex = 0 To 170
                            If partnerNames(scanIndex) = String.Empty Then
                                partnerNames(scanIndex) = RecordStore.PartnerNames(innerIndex)
                                partnerShares(scanIndex) = partnerShare
                                partnerOwnersList(scanIndex) = RecordStore.PartnerOwners(innerIndex)
                                partnerCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                partnerPick = CInt(ScoreHelpers.RandomBetween(0, partnerCount - 1))
                partnerC = partnerNames(partnerPick)
                chosenPartnerCosts(2) = partnerShares(partnerPick)
                chosenPartnerOwners(2) = partnerOwnersList(partnerPick)

                partnerShareInt = 0
                partnerShare = 0
                partnerCount = 0
                partnerPick = 0
                For scanIndex = 0 To 170
                    partnerNames(scanIndex) = String.Empty
                    partnerShares(scanIndex) = 0
                    partnerOwnersList(scanIndex) = String.Empty
                Next
                ' This fourth pass uses targetD and fills slot 3.
                For innerIndex = 0 To 170
                    If RecordStore.PartnerNames(innerIndex) <> String.Empty And RecordStore.PartnerCategories(innerIndex) = StringDecoder.GetString(1203340690) And Not RecordStore.PartnerInactive(innerIndex) Then
                        partnerShareInt = CInt(RecordStore.PartnerFactors(innerIndex) * targetD)
                        partnerShare = partnerShareInt
                        For scanIndex = 0 To 170
                            If partnerNames(scanIndex) = String.Empty Then
                                partnerNames(scanIndex) = RecordStore.PartnerNames(innerIndex)
                                partnerShares(scanIndex) = partnerShare
                                partnerOwnersList(scanIndex) = RecordStore.PartnerOwners(innerIndex)
                                partnerCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                partnerPick = CInt(ScoreHelpers.RandomBetween(0, partnerCount - 1))
                partnerD = partnerNames(partnerPick)
                chosenPartnerCosts(3) = partnerShares(partnerPick)
                chosenPartnerOwners(3) = partnerOwnersList(partnerPick)

                '********* Distributors *********
                For innerIndex = 0 To 100
                    ' Each active distributor is listed once in every region whose flag it has
                    ' set, so one distributor can appear in several of the four lists.
                    If RecordStore.DistributorNames(innerIndex) <> String.Empty And Not RecordStore.DistributorInactive(innerIndex) Then
                        If RecordStore.DistributorRegions(innerIndex, 0) Then
                            For scanIndex = 0 To 100
                                If regionNamesA(scanIndex) = String.Empty Then
                                    regionNamesA(scanIndex) = RecordStore.DistributorNames(innerIndex)
                                    regionCounts(0) += 1
                                    Exit For
                                End If
                            Next
                        End If
                        If RecordStore.DistributorRegions(innerIndex, 1) Then
                            For scanIndex = 0 To 100
                                If regionNamesB(scanIndex) = String.Empty Then
                                    regionNamesB(scanIndex) = RecordStore.DistributorNames(innerIndex)
                                    regionCounts(1) += 1
                                    Exit For
                                End If
                            Next
                        End If
                        If RecordStore.DistributorRegions(innerIndex, 2) Then
                            For scanIndex = 0 To 100
                                If regionNamesC(scanIndex) = String.Empty Then
                                    regionNamesC(scanIndex) = RecordStore.DistributorNames(innerIndex)
                                    regionCounts(2) += 1
                                    Exit For
                                End If
                            Next
                        End If
                        If RecordStore.DistributorRegions(innerIndex, 3) Then
                            For scanIndex = 0 To 100
                                If regionNamesD(scanIndex) = String.Empty Then
                                    regionNamesD(scanIndex) = RecordStore.DistributorNames(innerIndex)
                                    regionCounts(3) += 1
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next

                ' Subtracting 1 turns each count into the last filled index. The draw below then
                ' adds it back: with 3 distributors the count becomes 2, the draw runs from 1 to
                ' 3, and minus 1 gives an index from 0 to 2.
                regionCounts(0) -= 1
                regionCounts(1) -= 1
                regionCounts(2) -= 1
                regionCounts(3) -= 1

                regionPick = CInt(ScoreHelpers.RandomBetween(1, regionCounts(0) + 1))
                regionPick -= 1
                For scanIndex = 0 To 100
                    ' The drawn name is looked up again in RecordStore to fetch its rate and
                    ' owner. Its share is the rate × targetA, passed through CLng, so a rate of
                    ' 0.1 on 150000 gives 15000.
                    If regionNamesA(regionPick) <> String.Empty And regionNamesA(regionPick) = RecordStore.DistributorNames(scanIndex) Then
                        distributorNames(0) = RecordStore.DistributorNames(scanIndex)
                        distributorShares(0) = CLng(RecordStore.DistributorRates(scanIndex) * targetA)
                        distributorOwners(0) = RecordStore.DistributorOwners(scanIndex)
                        Exit For
                    End If
                Next

                ' The same draw and lookup as for the first region are applied to the second
                ' region, priced on targetB.
                regionPick = CInt(ScoreHelpers.RandomBetween(1, regionCounts(1) + 1))
                regionPick -= 1
                For scanIndex = 0 To 100
                    If regionNamesB(regionPick) <> String.Empty And regionNamesB(regionPick) = RecordStore.DistributorNames(scanIndex) Then
                        distributorNames(1) = RecordStore.DistributorNames(scanIndex)
                        distributorShares(1) = CLng(RecordStore.DistributorRates(scanIndex) * targetB)
                        distributorOwners(1) = RecordStore.DistributorOwners(scanIndex)
                        Exit For
                    End If
                Next

                ' The third region is priced on targetC.
                regionPick = CInt(ScoreHelpers.RandomBetween(1, regionCounts(2) + 1))
                regionPick -= 1
                For scanIndex = 0 To 100
                    If regionNamesC(regionPick) <> String.Empty And regionNamesC(regionPick) = RecordStore.DistributorNames(scanIndex) Then
                        distributorNames(2) = RecordStore.DistributorNames(scanIndex)
                        distributorShares(2) = CLng(RecordStore.DistributorRates(scanIndex) * targetC)
                        distributorOwners(2) = RecordStore.DistributorOwners(scanIndex)
                        Exit For
                    End If
                Next

                ' The fourth region is priced on targetD.
                regionPick = CInt(ScoreHelpers.RandomBetween(1, regionCounts(3) + 1))
                regionPick -= 1
                For scanIndex = 0 To 100
                    If regionNamesD(regionPick) <> String.Empty And regionNamesD(regionPick) = RecordStore.DistributorNames(scanIndex) Then
                        distributorNames(3) = RecordStore.DistributorNames(scanIndex)
                        distributorShares(3) = CLng(RecordStore.DistributorRates(scanIndex) * targetD)
                        distributorOwners(3) = RecordStore.DistributorOwners(scanIndex)
                        Exit For
                    End If
                Next

                '********* New record *********
                For recordIndex = 1 To 2000
                    ' The search takes the first empty title from slot 1 to 2000, leaving slot 0
                    ' unused. After Exit For, recordIndex still holds this slot, and
                    ' ScheduleEntries reads it after the loop.
                    If RecordStore.RecordTitles(recordIndex) = String.Empty Then
                        ' The person's record count is increased only when a free slot is found.
                        ' If all slots are full, none of this block runs, but the payments below
                        ' still happen.
                        RecordStore.RecordCounts(personIndex) = RecordStore.RecordCounts(personIndex) + 1
                        RecordStore.RecordTitles(recordIndex) = recordTitle
                        RecordStore.RecordOwners(recordIndex) = RecordStore.PersonAccounts(personIndex)
                        RecordStore.RecordNotes(recordIndex) = String.Empty
                        ' The person's last release date is moved to the new release date, so the
                        ' next due check counts days from it.
                        RecordStore.LastReleaseDates(personIndex) = releaseDate
                        RecordStore.RecordPersons(recordIndex) = personIndex
                        RecordStore.RecordStages(recordIndex) = 1
                        RecordStore.RecordStartDates(recordIndex) = releaseDate
                        RecordStore.RecordArtists(recordIndex) = RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex)
                        ' CInt of the fan count throws on overflow, and the exception is caught by
                        ' the method's Catch.
                        RecordStore.RecordMemberScores(recordIndex, 0) = CInt(RecordStore.FanCounts(personIndex))
                        RecordStore.RecordMemberNames(recordIndex, 0) = RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex)
                        RecordStore.RecordTracks(recordIndex, 0) = String.Empty
                        RecordStore.RecordProducers(recordIndex) = producerName
                        RecordStore.RecordGenres(recordIndex) = RecordStore.Genres(personIndex)
                        RecordStore.RecordActive(recordIndex) = True
                        RecordStore.RecordFinished(recordIndex) = False
                        RecordStore.RecordPhases(recordIndex) = 1
                        ' The due date is stored on the record alongside the release-related dates
                        ' set further down.
                        RecordStore.RecordDueDates(recordIndex) = dueDate
                        RecordStore.RecordStudios(recordIndex) = studioName
                        RecordStore.RecordPartners(recordIndex, 0) = partnerA
                        RecordStore.RecordPartners(recordIndex, 1) = partnerB
                        RecordStore.RecordPartners(recordIndex, 2) = partnerC
                        RecordStore.RecordPartners(recordIndex, 3) = partnerD
                        RecordStore.RecordQualityA(recordIndex) = qualityA
                        RecordStore.RecordQualityC(recordIndex) = qualityC
                        RecordStore.RecordQualityB(recordIndex) = qualityB
                        RecordStore.RecordTracks(recordIndex, 0) = track1
                        RecordStore.RecordTracks(recordIndex, 1) = track2
                        RecordStore.RecordTracks(recordIndex, 2) = track3
                        RecordStore.RecordTracks(recordIndex, 3) = track4
                        RecordStore.RecordTracks(recordIndex, 4) = track5
                        RecordStore.RecordTracks(recordIndex, 5) = track6
                        ' Cover and extra fields are written only when non-empty, so an empty
                        ' title field does not overwrite those slots.
                        If coverName <> String.Empty Then
                            RecordStore.RecordCovers(recordIndex, 0) = coverName
                            RecordStore.RecordCoverNames(recordIndex) = coverName
                        End If
                        If extraName <> String.Empty Then
                            RecordStore.RecordExtras(recordIndex) = extraName
                        End If

                        ' Four cost figures and four fee figures come from CalculatePayout, each
                        ' with a different decoded key. The costs pass through CInt, while the
                        ' fees are stored as returned.
                        RecordStore.RecordCostA(recordIndex) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203354769), 1, personIndex))
                        RecordStore.RecordCostB(recordIndex) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203354806), 1, personIndex))
                        RecordStore.RecordCostC(recordIndex) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203354688), 1, personIndex))
                        RecordStore.RecordCostD(recordIndex) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203354718), 1, personIndex))
                        RecordStore.RecordFeeA(recordIndex) = BatchProcessor.CalculatePayout(1, 1, RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203354730), 1, personIndex)
                        RecordStore.RecordFeeB(recordIndex) = BatchProcessor.CalculatePayout(1, 1, RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203354629), 1, personIndex)
                        RecordStore.RecordFeeC(recordIndex) = BatchProcessor.CalculatePayout(1, 1, RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203354645), 1, personIndex)
                        RecordStore.RecordFeeD(recordIndex) = BatchProcessor.CalculatePayout(1, 1, RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203354668), 1, personIndex)

                        ' Each cost is scaled by its own fixed share: 20%, 25%, 21% and 15% for A
                        ' to D.
                        costShares(0) = CLng(RecordStore.RecordCostA(recordIndex) * 0.2)
                        costShares(1) = CLng(RecordStore.RecordCostB(recordIndex) * 0.25)
                        costShares(2) = CLng(RecordStore.RecordCostC(recordIndex) * 0.21)
                        costShares(3) = CLng(RecordStore.RecordCostD(recordIndex) * 0.15)

                        Dim targetShares(3) As Long
                        ' The targets use the same four percentages. For example, a targetA of
                        ' 150000 contributes 30000.
                        targetShares(0) = CLng(targetA * 0.2)
                        targetShares(1) = CLng(targetB * 0.25)
                        targetShares(2) = CLng(targetC * 0.21)
                        targetShares(3) = CLng(targetD * 0.15)

                        ' The budget is the sum of the eight scaled amounts plus the four unscaled
                        ' fees.
                        RecordStore.RecordBudgets(recordIndex) = costShares(0) + costShares(1) + costShares(2) + costShares(3) + targetShares(0) + targetShares(1) + targetShares(2) + targetShares(3) + RecordStore.RecordFeeA(recordIndex) + RecordStore.RecordFeeB(recordIndex) + RecordStore.RecordFeeC(recordIndex) + RecordStore.RecordFeeD(recordIndex)

                        ' Every non-empty expense name among slots 0 to 10 is copied with its
                        ' position kept. Each value is computed with the same decoded key and
                        ' stored as text.
                        For innerIndex = 0 To 10
                            If RecordStore.ExpenseNames(innerIndex) <> String.Empty Then
                                RecordStore.RecordExpenseNames(recordIndex, innerIndex) = RecordStore.ExpenseNames(innerIndex)
                                RecordStore.RecordExpenseValues(recordIndex, innerIndex) = CStr(BatchProcessor.CalculatePayout(1, 1, RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203354685), 1, personIndex))
                            End If
                        Next

                        RecordStore.RecordRates(recordIndex) = BatchProcessor.GetRate(1, personIndex)
                        RecordStore.RecordProgress(recordIndex) = 0
                        ' The advance and tour outcomes are stored along with their bonus flags,
                        ' so later stages can read them without redrawing.
                        RecordStore.RecordAdvances(recordIndex) = advance
                        RecordStore.RecordAdvanceBonus(recordIndex) = advanceBonus
                        RecordStore.RecordHasTour(recordIndex) = hasTour
                        RecordStore.RecordTourBonus(recordIndex) = tourBonus
                        RecordStore.RecordTourValues(recordIndex) = tourValue
                        RecordStore.RecordTourTypes(recordIndex) = tourType
                        RecordStore.RecordTargetA(recordIndex) = targetA
                        RecordStore.RecordTargetB(recordIndex) = targetB
                        RecordStore.RecordTargetC(recordIndex) = targetC
                        RecordStore.RecordTargetD(recordIndex) = targetD
                        ' The release date field receives the day after the release, while the
                        ' promo, review and chart dates get the release date itself.
                        RecordStore.RecordReleaseDates(recordIndex) = dayAfterRelease
                        RecordStore.RecordPromoDates(recordIndex) = releaseDate
                        RecordStore.RecordReviewDates(recordIndex) = releaseDate
                        RecordStore.RecordChartDates(recordIndex) = releaseDate
                        RecordStore.RecordSettled(recordIndex) = False
                        RecordStore.RecordExtraCosts(recordIndex) = extraCostA + extraCostB + extraCostC + extraCostD
                        ' The distribution total is the sum of the four region shares. The same
                        ' sum is posted to the person after the distributor credits below.
                        RecordStore.RecordDistributionTotals(recordIndex) = distributorShares(0) + distributorShares(1) + distributorShares(2) + distributorShares(3)
                        RecordStore.RecordDistributors(recordIndex, 0) = distributorNames(0)
                        RecordStore.RecordDistributors(recordIndex, 1) = distributorNames(1)
                        RecordStore.RecordDistributors(recordIndex, 2) = distributorNames(2)
                        RecordStore.RecordDistributors(recordIndex, 3) = distributorNames(3)
                        RecordStore.RecordLabels(recordIndex) = StringDecoder.GetString(1203353356)

                        ' The title is appended to the first empty slot of the person's list of
                        ' 501 titles. If the list is full, the title is not added.
                        For innerIndex = 0 To 500
                            If RecordStore.PersonRecords(personIndex, innerIndex) = String.Empty Then
                                RecordStore.PersonRecords(personIndex, innerIndex) = recordTitle
                                Exit For
                            End If
                        Next

                        ' The flag fields are reset so a reused slot carries no earlier flag
                        ' state.
                        RecordStore.RecordFlagged(recordIndex) = False
                        RecordStore.RecordFlagNotes(recordIndex) = String.Empty
                        RecordStore.RecordFlagCounts(recordIndex) = 0
                        Exit For
                    End If
                Next

                '********* Payments *********
                RecordStore.Balances(personIndex) = RecordStore.Balances(personIndex) - studioPrice
                ' The producer fee is taken directly from the balance, with no posting. A studio
                ' charge taken just above goes through a posting to the studio owner instead.
                RecordStore.Balances(personIndex) = RecordStore.Balances(personIndex) - producerFee

                ' Tour value and advance are posted to the person even when they are 0.
                BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203355090), tourValue, String.Empty, StringDecoder.GetString(1203337805) & RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex))
                ' Both postings take the person's account and a description built from a decoded
                ' prefix and the person's name.
                BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203355030), advance, String.Empty, StringDecoder.GetString(1203337845) & RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex))

                ' The studio owner is credited only when a studio was picked in the
                ' no-owned-studio branch. Otherwise studioOwner is empty.
                If studioOwner <> String.Empty Then
                    BatchProcessor.PostTransaction(studioOwner, StringDecoder.GetString(1203355002), studioPrice, String.Empty, StringDecoder.GetString(1203338180) & RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex))
                End If

                ' Each region's owner is credited only after their code is found in
                ' BatchProcessor.AccountCodes. The account type stored at that index is passed
                ' along with the posting.
                If distributorOwners(0) <> String.Empty Then
                    For scanIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(scanIndex) = distributorOwners(0) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(scanIndex), StringDecoder.GetString(1203355591), distributorShares(0), BatchProcessor.AccountTypes(scanIndex), StringDecoder.GetString(1203338215))
                            Exit For
                        End If
                    Next
                End If
                If distributorOwners(1) <> String.Empty Then
                    For scanIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(scanIndex) = distributorOwners(1) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(scanIndex), StringDecoder.GetString(1203355591), distributorShares(1), BatchProcessor.AccountTypes(scanIndex), StringDecoder.GetString(1203338215))
                            Exit For
                        End If
                    Next
                End If
                If distributorOwners(2) <> String.Empty Then
                    For scanIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(scanIndex) = distributorOwners(2) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(scanIndex), StringDecoder.GetString(1203355591), distributorShares(2), BatchProcessor.AccountTypes(scanIndex), StringDecoder.GetString(1203338215))
                            Exit For
                        End If
                    Next
                End If
                If distributorOwners(3) <> String.Empty Then
                    For scanIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(scanIndex) = distributorOwners(3) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(scanIndex), StringDecoder.GetString(1203355591), distributorShares(3), BatchProcessor.AccountTypes(scanIndex), StringDecoder.GetString(1203338215))
                            Exit For
                        End If
                    Next
                End If
                ' The combined distributor shares are posted to the person under a separate
                ' decoded code and description. This posting happens whether or not any owner was
                ' found.
                BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203355525), distributorShares(0) + distributorShares(1) + distributorShares(2) + distributorShares(3), String.Empty, StringDecoder.GetString(1203338125))

                '********* Notice *********
                If RecordStore.SkillRatingA(personIndex) > 90 Or RecordStore.SkillRatingB(personIndex) > 90 Or RecordStore.SkillRatingC(personIndex) > 90 Or RecordStore.SkillRatingD(personIndex) > 90 Then
                    ' The notice is built only when at least one skill exceeds 90. It starts with
                    ' the name, a decoded phrase, and the non-empty tracks, with a decoded
                    ' separator before each track after the first.
                    noticeText = noticeText & RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex) & StringDecoder.GetString(1203338153)
                    noticeText &= StringDecoder.GetString(1203337993)
                    If track1 <> String.Empty Then
                        noticeText &= track1
                    End If
                    If track2 <> String.Empty Then
                        noticeText = noticeText & StringDecoder.GetString(1203338031) & track2
                    End If
                    If track3 <> String.Empty Then
                        noticeText = noticeText & StringDecoder.GetString(1203338031) & track3
                    End If
                    If track4 <> String.Empty Then
                        noticeText = noticeText & StringDecoder.GetString(1203338031) & track4
                    End If
                    If track5 <> String.Empty Then
                        noticeText = noticeText & StringDecoder.GetString(1203338031) & track5
                    End If
                    If track6 <> String.Empty Then
                        noticeText = noticeText & StringDecoder.GetString(1203338031) & track6
                    End If

                    ' Each date is written as an ordinal day number, then two more formatted parts
                    ' of the same date. The release date is used for three slots and the day after
                    ' for one, followed by the four targets as plain numbers.
                    noticeText = noticeText & StringDecoder.GetString(1203338032) & qualityC & StringDecoder.GetString(1203338377) & qualityA & StringDecoder.GetString(1203338413) & qualityB & _
                        StringDecoder.GetString(1203338307) & ScoreHelpers.OrdinalSuffix(CInt(releaseDate.ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & releaseDate.ToString(StringDecoder.GetString(1203338292)) & StringDecoder.GetString(1203339491) & releaseDate.ToString(StringDecoder.GetString(1203341465)) & _
                        StringDecoder.GetString(1203338303) & ScoreHelpers.OrdinalSuffix(CInt(dayAfterRelease.ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & dayAfterRelease.ToString(StringDecoder.GetString(1203338292)) & StringDecoder.GetString(1203339491) & dayAfterRelease.ToString(StringDecoder.GetString(1203341465)) & _
                        StringDecoder.GetString(1203338699) & ScoreHelpers.OrdinalSuffix(CInt(releaseDate.ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & releaseDate.ToString(StringDecoder.GetString(1203338292)) & StringDecoder.GetString(1203339491) & releaseDate.ToString(StringDecoder.GetString(1203341465)) & _
                        StringDecoder.GetString(1203338733) & ScoreHelpers.OrdinalSuffix(CInt(releaseDate.ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & releaseDate.ToString(StringDecoder.GetString(1203338292)) & StringDecoder.GetString(1203339491) & releaseDate.ToString(StringDecoder.GetString(1203341465)) & _
                        StringDecoder.GetString(1203338628) & ScoreHelpers.FormatPlainNumber(targetA) & StringDecoder.GetString(1203338303) & ScoreHelpers.FormatPlainNumber(targetB) & StringDecoder.GetString(1203338699) & ScoreHelpers.FormatPlainNumber(targetC) & StringDecoder.GetString(1203338733) & ScoreHelpers.FormatPlainNumber(targetD)

                    ' The notice is sent as a message to the person's account, with the name and a
                    ' decoded suffix as its subject.
                    SessionTables.AddMessage(1, personIndex, RecordStore.FirstNames(personIndex) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(personIndex) & StringDecoder.GetString(1203338545), noticeText, StringDecoder.GetString(1203346595), RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                End If

                ' The person's account is looked up from index 1. If both of its names are empty
                ' the loop stops. Otherwise, the first generated name that equals either name gets
                ' an item score under a decoded key.
                For innerIndex = 1 To RecordStore.MaxIndex
                    If BatchProcessor.AccountCodes(innerIndex) = RecordStore.PersonAccounts(personIndex) Then
                        If BatchProcessor.PrimaryNames(innerIndex) = String.Empty And BatchProcessor.CurrentNames(innerIndex) = String.Empty Then
                            Exit For
                        End If
                        For scanIndex = 0 To 250
                            If BatchProcessor.PrimaryNames(innerIndex) = BatchProcessor.GeneratedNames(scanIndex) Or BatchProcessor.CurrentNames(innerIndex) = BatchProcessor.GeneratedNames(scanIndex) Then
                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(scanIndex), StringDecoder.GetString(1203333832))
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next

                ' ScheduleEntries is passed the stored release date, which is the day after the
                ' release.
                ScheduleEntries(personIndex, 1, 2, 4, RecordStore.RecordReleaseDates(recordIndex))

                ' Each partner slot credits its owner, if that owner's code is found. Both
                ' branches then post the same share to the person, so the person's posting happens
                ' whether or not an owner exists or is found.
                If chosenPartnerOwners(0) <> String.Empty Then
                    For scanIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(scanIndex) = chosenPartnerOwners(0) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(scanIndex), StringDecoder.GetString(1203354941), chosenPartnerCosts(0), String.Empty, StringDecoder.GetString(1203337469))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203347585), chosenPartnerCosts(0), String.Empty, StringDecoder.GetString(1203337398))
                Else
                    BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203347585), chosenPartnerCosts(0), String.Empty, StringDecoder.GetString(1203337398))
                End If

                If chosenPartnerOwners(1) <> String.Empty Then
                    For scanIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(scanIndex) = chosenPartnerOwners(1) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(scanIndex), StringDecoder.GetString(1203354941), chosenPartnerCosts(1), String.Empty, StringDecoder.GetString(1203337321))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203347585), chosenPartnerCosts(1), String.Empty, StringDecoder.GetString(1203337247))
                Else
                    BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203347585), chosenPartnerCosts(1), String.Empty, StringDecoder.GetString(1203337247))
                End If

                If chosenPartnerOwners(2) <> String.Empty Then
                    For scanIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(scanIndex) = chosenPartnerOwners(2) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(scanIndex), StringDecoder.GetString(1203354941), chosenPartnerCosts(2), String.Empty, StringDecoder.GetString(1203337679))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203347585), chosenPartnerCosts(2), String.Empty, StringDecoder.GetString(1203337721))
                Else
                    BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203347585), chosenPartnerCosts(2), String.Empty, StringDecoder.GetString(1203337721))
                End If

                If chosenPartnerOwners(3) <> String.Empty Then
                    For scanIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(scanIndex) = chosenPartnerOwners(3) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(scanIndex), StringDecoder.GetString(1203354941), chosenPartnerCosts(3), String.Empty, StringDecoder.GetString(1203337653))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203347585), chosenPartnerCosts(3), String.Empty, StringDecoder.GetString(1203337573))
                Else
                    BatchProcessor.PostTransaction(RecordStore.PersonAccounts(personIndex), StringDecoder.GetString(1203347585), chosenPartnerCosts(3), String.Empty, StringDecoder.GetString(1203337573))
                End If
            End If

        Catch ex As Exception
            ' Any exception ends processing at that point and is logged with its message and full
            ' text. Balances, postings and record fields already written stay as they are.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203338954) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub

End Module
