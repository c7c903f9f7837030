' Builds one simulated entry for a single member of the shared RecordStore arrays and posts the
' money movements that go with it through BatchProcessor. Control runs in one direction. First it
' decides whether the member is due and finds their latest completed course and a subject with no
' entry yet. It then draws an option, an affordable offer, a bonus and an award from the member's
' four ratings, and derives four value ranges from ratings plus profile fields. Those ranges price
' one activity and one contact for each of four slots. Finally it writes the first free entry row
' and posts the transactions. All state lives in module-level arrays of RecordStore and
' BatchProcessor, and any exception is logged and swallowed.
Partial Module DataSeeder
    ''' <summary>
    ''' The parameter e is used as the position of one member across the RecordStore member arrays
    ''' (names, UserIds, the four ratings, Balances, LastRunDates). Nothing is returned. The outcome
    ''' is one new entry row plus postings, or nothing when an early Exit Sub fires. Scans use fixed
    ''' upper bounds: 2000 course and entry rows, 15 subject columns, 270 options, 500 offers, 170
    ''' activities and 100 contacts. A store smaller than these bounds raises an index error, which
    ''' the Catch block logs.
    ''' </summary>
    Public Sub ProcessRecord(ByVal e As Integer)
        ' The culture is set on the calling thread and stays in force after the call returns.
        ' Later steps depend on it. The "dddd" day name is compared with the literal "Saturday",
        ' and the "MMM yyyy" dates in the forum text are formatted with it. String-to-number
        ' conversions such as CInt(parts(22)) and CDbl of ActivityUnits also parse with this
        ' culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-ZA", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-ZA", True)
        Dim bonusGranted As Boolean
        Dim bonusAmount As Long
        Dim daysSince As Integer
        Dim referenceDate As DateTime
        Dim hasMatch As Boolean
        Dim hasResult As Boolean
        Dim useDefaults As Boolean
        Dim rowIndex As Integer = 0
        Dim choice As Integer
        Dim slotIndex As Integer
        Dim itemIndex As Integer = 0
        Dim latestRow As Integer
        Dim latestDate As DateTime = Nothing
        Dim innerIndex As Integer = 0
        slotIndex = 0
        useDefaults = False
        Dim range1 As Long, range2 As Long, range3 As Long, range4 As Long
        Dim extraAmount1 As Long, extraAmount2 As Long, extraAmount3 As Long, extraAmount4 As Long
        Dim slotTotal As Long
        Dim slotName1 As String, slotName2 As String, slotName3 As String, slotName4 As String
        Dim slotAmount As Long
        Dim offerCount As Integer
        Dim pickIndex As Integer
        Dim weekStart As DateTime = Nothing
        Dim weekEnd As DateTime = Nothing
        Dim pickedSlot As Integer
        Dim subjectIndex As Integer
        Dim pick As Integer
        Dim offerCost As Long
        Dim offerName As String
        ' Holds, as text, the subject column numbers (0 to 15) of the latest course row that the
        ' member has no entry for. Slots are filled from index 0 without gaps, so the first
        ' openCount slots are exactly the used ones.
        Dim openSubjects(15) As String
        subjectIndex = 0
        pick = 0
        choice = 0
        Dim parts As String()
        Dim slotValue As Integer
        Dim optionName As String = String.Empty
        Dim optionValue As Long = 0
        offerName = String.Empty
        offerCost = 0
        bonusAmount = 0
        Dim candidateCount As Integer
        Dim average As Integer
        Dim awardAmount As Long
        Dim awardGranted As Boolean = False
        awardAmount = 0
        Dim extraAward As Boolean
        Dim awardName As String = String.Empty
        slotTotal = 0
        range1 = 0
        slotName1 = String.Empty
        extraAmount1 = 0
        range2 = 0
        slotName2 = String.Empty
        extraAmount2 = 0
        range3 = 0
        slotName3 = String.Empty
        extraAmount3 = 0
        range4 = 0
        slotName4 = String.Empty
        extraAmount4 = 0
        bonusGranted = False
        extraAward = False
        average = 0
        latestRow = 0
        hasResult = False
        hasMatch = False
        ' Weighted parts of entry ratings 1 to 4, summed with the weighted ranges into the entry's
        ' total score.
        Dim ratingParts(3) As Long
        offerCount = 0
        ' Offers the member can afford are copied here in the order they are found. offerCount
        ' tracks how many there are, so positions 0 to offerCount-1 are the filled ones and a
        ' random pick in that span always hits a real offer.
        Dim offerNames(500) As String
        Dim offerCosts(500) As Long
        ' Per-slot results of the contact draw, one element for each of the four ranges: the
        ' contact name, whether its owner is AccountCodes(0), its owner code, and rate times
        ' range.
        Dim partnerNames(3) As String
        Dim ownedFlags(3) As Boolean
        Dim partnerOwners(3) As String
        Dim shareAmounts(3) As Long
        pickedSlot = 0
        ' One name list per ContactSlots column 0 to 3, filled front to back. slotCounts holds how
        ' many names each list received, which bounds the random position drawn from it.
        Dim slotList1(100) As String
        Dim slotList2(100) As String
        Dim slotList3(100) As String
        Dim slotList4(100) As String
        Dim slotCounts(3) As Integer
        parts = Nothing
        ' Scratch candidate lists reused for each of the four activity types. They are cleared
        ' before every pass, so a pick for one type can never return an activity collected for
        ' another type.
        Dim candidateNames(170) As String
        Dim candidateAmounts(170) As Long
        Dim candidateOwners(170) As String
        ' The activity chosen for each slot keeps its owner and amount here until the postings
        ' near the end of the method.
        Dim slotOwners(3) As String
        Dim slotAmounts(3) As Long
        slotAmount = 0
        candidateCount = 0
        pickIndex = 0
        slotValue = 0
        ' Award names are filled from StringDecoder by numeric key before the Try, so every award
        ' tier below can index the table. The tiers draw positions with RandomBetween(1, 4).
        Dim awardNames(5) As String
        awardNames(0) = StringDecoder.GetString(1203354389)
        awardNames(1) = StringDecoder.GetString(1203354392)
        awardNames(2) = StringDecoder.GetString(1203347196)
        awardNames(3) = StringDecoder.GetString(1203354414)
        awardNames(4) = StringDecoder.GetString(1203347173)
        awardNames(5) = StringDecoder.GetString(1203354428)
        Try
            ' An unset date (DateTime default) means the member has never run, so the age test
            ' is skipped.
            If RecordStore.LastRunDates(e) = Nothing Then
                useDefaults = True
            ElseIf ScoreHelpers.RandomBetween(1, 3) = 3 Then
                ' DateDiff with DateInterval.Day counts calendar-day boundaries from the last run
                ' to Now2. A last-run date later than Now2 gives a negative count, which fails the
                ' 60-day test and exits.
                daysSince = CInt(DateDiff(DateInterval.Day, RecordStore.LastRunDates(e), RecordStore.Now2))
                If daysSince > 60 Then
                    useDefaults = True
                Else
                    useDefaults = False
                    Exit Sub
                End If
            End If
            ' Walks course rows 0 to 2000 and stops at the first row whose owner name equals the
            ' member's first and last name joined by one space, provided IsSpecialCode accepts the
            ' member code. The search below uses the same name-plus-code test, so course owner
            ' names must be stored in exactly that format.
            rowIndex = 0
            Do
                ' And is not short-circuiting in VB, so IsSpecialCode is called on every row, even
                ' when the names differ.
                If RecordStore.CourseOwnerNames(rowIndex) = RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e) And ScoreHelpers.IsSpecialCode(RecordStore.MemberCodes(e)) Then
                    hasMatch = True
                    Exit Do
                End If
                rowIndex += 1
            Loop While rowIndex <= 2000
            ' Everything that builds, stores and posts the record sits inside this branch. With
            ' useDefaults False the method falls straight through to the Finally block and writes
            ' nothing.
            If useDefaults = True Then
                itemIndex = 0
                Do
                    ' Finds the member's most recently completed course row. latestDate starts at
                    ' the DateTime default, and rows with no completion date are skipped. If
                    ' nothing matches, no record is built for this member.
                    If (RecordStore.CourseOwnerNames(itemIndex) = RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e) And ScoreHelpers.IsSpecialCode(RecordStore.MemberCodes(e))) AndAlso (RecordStore.CourseCompletionDates(itemIndex) > latestDate And RecordStore.CourseCompletionDates(itemIndex) <> Nothing) Then
                        latestDate = RecordStore.CourseCompletionDates(itemIndex)
                        latestRow = itemIndex
                    End If
                    itemIndex += 1
                Loop While itemIndex <= 2000
                If latestDate = Nothing Then Exit Sub
                hasResult = False
                itemIndex = 0
                ' Checks each of the 16 subject columns of the latest course row. A non-empty
                ' subject counts as open when no entry row pairs that subject with the member's
                ' full name. Its column number is then stored in the first free openSubjects slot.
                ' Example: subjects in columns 0, 1 and 2, with an existing entry only for column
                ' 1, give openSubjects "0" and "2" in its first two slots.
                Do
                    If RecordStore.CourseSubjects(latestRow, itemIndex) <> String.Empty Then
                        innerIndex = 0
                        ' hasResult is reset per subject so that a match found for an earlier
                        ' column cannot mark a later one as already taken.
                        hasResult = False
                        Do
                            If RecordStore.EntrySubjects(innerIndex) = RecordStore.CourseSubjects(latestRow, itemIndex) And RecordStore.EntryOwnerNames(innerIndex) = RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e) Then
                                hasResult = True
                                Exit Do
                            End If
                            innerIndex += 1
                        Loop While innerIndex <= 2000
                        If hasResult = False Then
                            slotIndex = 0
                            Do
                                ' Unfilled array elements are Nothing, and VB's string = treats
                                ' Nothing as equal to String.Empty. That is why fresh slots of
                                ' these local arrays test as empty without ever being initialised.
                                If openSubjects(slotIndex) = String.Empty Then
                                    openSubjects(slotIndex) = CStr(itemIndex)
                                    Exit Do
                                End If
                                slotIndex += 1
                            Loop While slotIndex <= 15
                        End If
                    End If
                    itemIndex += 1
                Loop While itemIndex <= 15
                ' Counts the filled slots. An openCount of 0 means the member already has an entry
                ' for every subject of the latest course, and the method stops.
                Dim openCount As Integer = 0
                slotIndex = 0
                Do
                    If openSubjects(slotIndex) <> String.Empty Then
                        openCount += 1
                    End If
                    slotIndex += 1
                Loop While slotIndex <= 15
                If openCount = 0 Then Exit Sub
                ' Because slots fill without gaps, a draw in 0 to openCount-1 always lands on a
                ' stored column number, which CInt turns back into subjectIndex.
                pick = CInt(ScoreHelpers.RandomBetween(0, openCount - 1))
                subjectIndex = CInt(openSubjects(pick))
                ' Counts options 0 to 270 that have a name and are not marked used. That count,
                ' not a position, bounds the random rank drawn next.
                itemIndex = 0
                innerIndex = 0
                Do
                    If RecordStore.OptionNames(innerIndex) <> String.Empty And Not RecordStore.OptionUsed(innerIndex) Then
                        itemIndex += 1
                    End If
                    innerIndex += 1
                Loop While innerIndex <= 270
                ' pickIndex is a rank among qualifying options, and the next loop counts it down
                ' over the same filter to find the array position. Example: qualifying options at
                ' 4, 9 and 12 give a count of 3. A rank of 1 passes 4 (dropping to 0) and stops at
                ' 9, so choice becomes 9. If nothing qualifies, choice keeps 0.
                pickIndex = CInt(ScoreHelpers.RandomBetween(0, itemIndex - 1))
                choice = 0
                innerIndex = 0
                Do
                    If RecordStore.OptionNames(innerIndex) <> String.Empty And Not RecordStore.OptionUsed(innerIndex) Then
                        If pickIndex = 0 Then choice = innerIndex : Exit Do
                        pickIndex -= 1
                    End If
                    innerIndex += 1
                Loop While innerIndex <= 270
                optionName = RecordStore.OptionNames(choice)
                optionValue = RecordStore.OptionValues(choice)
                ' Copies every named offer whose cost does not exceed the member's current
                ' balance. Example: a balance of 300000 with offers costing 100000, 500000 and
                ' 300000 keeps the first and third, so offerCount is 2. The inner loop appends
                ' each copy at the first empty local slot.
                rowIndex = 0
                Do
                    If RecordStore.OfferNames(rowIndex) <> String.Empty And RecordStore.OfferCosts(rowIndex) <= RecordStore.Balances(e) Then
                        itemIndex = 0
                        Do
                            If offerNames(itemIndex) = String.Empty Then
                                offerNames(itemIndex) = RecordStore.OfferNames(rowIndex)
                                offerCosts(itemIndex) = RecordStore.OfferCosts(rowIndex)
                                Exit Do
                            End If
                            itemIndex += 1
                        Loop While itemIndex <= 500
                        offerCount += 1
                    End If
                    rowIndex += 1
                Loop While rowIndex <= 500
                ' With no affordable offer, offerName becomes the member's own full name and
                ' offerCost is 0, so the later balance deduction removes nothing.
                If offerCount = 0 Then
                    offerName = RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e)
                    offerCost = 0
                Else
                    choice = CInt(ScoreHelpers.RandomBetween(0, offerCount - 1))
                    offerName = offerNames(choice)
                    offerCost = offerCosts(choice)
                End If
                Dim ratingSum As Integer = 0
                ratingSum = RecordStore.RatingsA(e) + RecordStore.RatingsB(e) + RecordStore.RatingsC(e) + RecordStore.RatingsD(e)
                ' Integer division with / yields a Double, and CInt rounds halves to even. A
                ' rating sum of 322 gives 80.5 and rounds down to 80, while 326 gives 81.5 and
                ' rounds up to 82. This one average selects both the bonus tier and the award tier
                ' below.
                average = CInt(ratingSum / 4)
                ' Base bonus by average: 250000 at 80 and above, 100000 for 50 to 79, 20000 for 20
                ' to 49, and 0 below 20. In each paying tier a roll of exactly 3 adds 750000 and
                ' sets bonusGranted. The rolls run over 1 to 5, 1 to 10 and 1 to 30 respectively.
                ' A member averaging 85 who rolls 3 therefore gets 1000000.
                If average >= 80 Then
                    bonusAmount = 250000
                    choice = CInt(ScoreHelpers.RandomBetween(1, 5))
                    If choice = 3 Then bonusAmount = bonusAmount + 750000 : bonusGranted = True
                ElseIf average >= 50 And average < 80 Then
                    bonusAmount = 100000
                    choice = CInt(ScoreHelpers.RandomBetween(1, 10))
                    If choice = 3 Then bonusAmount = bonusAmount + 750000 : bonusGranted = True
                ElseIf average >= 20 And average < 50 Then
                    bonusAmount = 20000
                    choice = CInt(ScoreHelpers.RandomBetween(1, 30))
                    If choice = 3 Then bonusAmount = bonusAmount + 750000 : bonusGranted = True
                Else
                    bonusAmount = 0
                End If
                ' An average of 90 or more always gets 3000000 plus 1000000, so 4000000, with
                ' extraAward set and an award name drawn from awardNames positions 1 to 4.
                If average >= 90 Then
                    awardGranted = True
                    awardAmount = 3000000
                    choice = CInt(ScoreHelpers.RandomBetween(1, 4))
                    awardName = awardNames(choice)
                    awardAmount = awardAmount + 1000000
                    extraAward = True
                    awardGranted = True
                ElseIf average >= 80 And average <= 89 Then
                    choice = CInt(ScoreHelpers.RandomBetween(1, 3))
                    If choice = 1 Then awardAmount = 3000000
                    If choice = 2 Then awardAmount = 2500000
                    If choice = 3 Then awardAmount = 500000
                    choice = CInt(ScoreHelpers.RandomBetween(1, 4))
                    awardName = awardNames(choice)
                    choice = CInt(ScoreHelpers.RandomBetween(1, 5))
                    Select Case choice
                        Case 1
                        Case 2
                        Case 3
                            awardAmount = awardAmount + 1000000
                            extraAward = True
                        Case 4
                        Case 5
                    End Select
                    awardGranted = True
                ElseIf average >= 60 And average <= 79 Then
                    choice = CInt(ScoreHelpers.RandomBetween(1, 6))
                    If choice = 1 Then awardAmount = 3000000
                    If choice = 2 Then awardAmount = 2500000
                    If choice = 3 Then awardAmount = 500000
                    If choice = 4 Then awardAmount = 500000
                    If choice = 6 Then awardAmount = 2500000
                    If choice = 7 Then awardAmount = 2500000
                    choice = CInt(ScoreHelpers.RandomBetween(1, 4))
                    awardName = awardNames(choice)
                    choice = CInt(ScoreHelpers.RandomBetween(1, 7))
                    Select Case choice
                        Case 1
                        Case 2
                        Case 3
                            awardAmount = awardAmount + 1000000
                            extraAward = True
                        Case 4
                        Case 5
                        Case 6
                        Case 7
                    End Select
                    awardGranted = True
                ElseIf average >= 30 And average <= 59 Then
                    choice = CInt(ScoreHelpers.RandomBetween(1, 6))
                    If choice = 1 Then awardAmount = 100000
                    If choice = 2 Then awardAmount = 100000
                    If choice = 3 Then awardAmount = 500000
                    If choice = 4 Then awardAmount = 500000
                    If choice = 6 Then awardAmount = 100000
                    If choice = 7 Then awardAmount = 2500000
                    choice = CInt(ScoreHelpers.RandomBetween(1, 4))
                    awardName = awardNames(choice)
                    awardGranted = True
                ElseIf average >= 0 And average <= 29 Then
                    choice = CInt(ScoreHelpers.RandomBetween(1, 5))
                    If choice = 2 Or choice = 4 Then
                        awardAmount = 50000
                        awardGranted = True
                        choice = CInt(ScoreHelpers.RandomBetween(1, 4))
                        awardName = awardNames(choice)
                    Else
                        awardGranted = False
                        awardAmount = 0
                        awardName = String.Empty
                    End If
                End If
                ' The reference date falls 15 to 25 days before Now2. The loop then steps back
                ' from it one day at a time, up to 8 days, to the first Saturday strictly before
                ' it. weekEnd is that Saturday and weekStart is the Friday before it. Any 7
                ' consecutive days contain a Saturday, so a match is always found. Example: a
                ' Wednesday reference date gives the Saturday 4 days earlier. A Saturday reference
                ' date gives the Saturday 7 days earlier.
                choice = CInt(ScoreHelpers.RandomBetween(15, 25))
                referenceDate = RecordStore.Now2.AddDays(-choice)
                itemIndex = 1
                Do
                    Dim candidate As DateTime = referenceDate.AddDays(-itemIndex)
                    If candidate.ToString("dddd") = "Saturday" Then
                        weekStart = candidate.AddDays(-1)
                        weekEnd = candidate
                        Exit Do
                    End If
                    itemIndex += 1
                Loop While itemIndex <= 8
                Dim score1 As Integer = 0
                Dim score2 As Integer = 0
                Dim score3 As Integer = 0
                Dim score4 As Integer = 0
                ' One roll of 70 to 100 is shared by all four scores, so the four ranges tend to
                ' rise and fall together. Each score averages one member rating with fields 20, 22
                ' and 24 of the chosen subject's '^'-separated profile line. That line therefore
                ' needs at least 25 fields, and those three must parse as integers.
                choice = CInt(ScoreHelpers.RandomBetween(70, 100))
                parts = Nothing
                parts = RecordStore.ProfileLines(subjectIndex).Split("^"c)
                score1 = RecordStore.RatingsA(e) + CInt(parts(22)) + CInt(parts(24)) + CInt(parts(20)) + choice
                ' Example: RatingsA 60, profile fields 50, 40 and 70, and a roll of 80 sum to 300,
                ' giving 60. That lands in the 50-to-60 band, so range1 is drawn between 100000
                ' and 150000. A sum of 303 gives 60.6, which rounds to 61 and moves up a band. A
                ' negative score matches no branch, and the range stays 0.
                score1 = CInt(score1 / 5)
                If score1 >= 0 And score1 <= 20 Then
                    range1 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf score1 > 20 And score1 <= 40 Then
                    range1 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf score1 > 40 And score1 <= 50 Then
                    range1 = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf score1 > 50 And score1 <= 60 Then
                    range1 = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf score1 > 60 And score1 <= 70 Then
                    range1 = ScoreHelpers.RandomBetween(150000, 200000)
                ElseIf score1 > 70 And score1 <= 80 Then
                    range1 = ScoreHelpers.RandomBetween(350000, 500000)
                ElseIf score1 > 80 And score1 <= 90 Then
                    range1 = ScoreHelpers.RandomBetween(500000, 800000)
                ElseIf score1 > 90 Then
                    range1 = ScoreHelpers.RandomBetween(800000, 1000000)
                End If
                ' Ranges 2, 3 and 4 pair RatingsB, RatingsD and RatingsC respectively with the
                ' same profile fields and roll. They share one band table that tops out at 400000
                ' to 600000, whereas range1's table reaches 800000 to 1000000.
                score2 = RecordStore.RatingsB(e) + CInt(parts(22)) + CInt(parts(24)) + CInt(parts(20)) + choice
                score2 = CInt(score2 / 5)
                If score2 >= 0 And score2 <= 20 Then
                    range2 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf score2 > 20 And score2 <= 40 Then
                    range2 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf score2 > 40 And score2 <= 50 Then
                    range2 = ScoreHelpers.RandomBetween(50000, 80000)
                ElseIf score2 > 50 And score2 <= 60 Then
                    range2 = ScoreHelpers.RandomBetween(80000, 100000)
                ElseIf score2 > 60 And score2 <= 70 Then
                    range2 = ScoreHelpers.RandomBetween(100000, 200000)
                ElseIf score2 > 70 And score2 <= 80 Then
                    range2 = ScoreHelpers.RandomBetween(200000, 300000)
                ElseIf score2 > 80 And score2 <= 90 Then
                    range2 = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf score2 > 90 Then
                    range2 = ScoreHelpers.RandomBetween(400000, 600000)
                End If
                score3 = RecordStore.RatingsD(e) + CInt(parts(22)) + CInt(parts(24)) + CInt(parts(20)) + choice
                score3 = CInt(score3 / 5)
                If score3 >= 0 And score3 <= 20 Then
                    range3 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf score3 > 20 And score3 <= 40 Then
                    range3 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf score3 > 40 And score3 <= 50 Then
                    range3 = ScoreHelpers.RandomBetween(50000, 80000)
                ElseIf score3 > 50 And score3 <= 60 Then
                    range3 = ScoreHelpers.RandomBetween(80000, 100000)
                ElseIf score3 > 60 And score3 <= 70 Then
                    range3 = ScoreHelpers.RandomBetween(100000, 200000)
                ElseIf score3 > 70 And score3 <= 80 Then
                    range3 = ScoreHelpers.RandomBetween(200000, 300000)
                ElseIf score3 > 80 And score3 <= 90 Then
                    range3 = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf score3 > 90 Then
                    range3 = ScoreHelpers.RandomBetween(400000, 600000)
                End If
                score4 = RecordStore.RatingsC(e) + CInt(parts(22)) + CInt(parts(24)) + CInt(parts(20)) + choice
                score4 = CInt(score4 / 5)
                ' The profile fields are no longer needed once the fourth score is computed.
                parts = Nothing
                If score4 >= 0 And score4 <= 20 Then
                    range4 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf score4 > 20 And score4 <= 40 Then
                    range4 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf score4 > 40 And score4 <= 50 Then
                    range4 = ScoreHelpers.RandomBetween(50000, 80000)
                ElseIf score4 > 50 And score4 <= 60 Then
                    range4 = ScoreHelpers.RandomBetween(80000, 100000)
                ElseIf score4 > 60 And score4 <= 70 Then
                    range4 = ScoreHelpers.RandomBetween(100000, 200000)
                ElseIf score4 > 70 And score4 <= 80 Then
                    range4 = ScoreHelpers.RandomBetween(200000, 300000)
                ElseIf score4 > 80 And score4 <= 90 Then
                    range4 = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf score4 > 90 Then
                    range4 = ScoreHelpers.RandomBetween(400000, 600000)
                End If
                ' Candidate building for the first slot uses open, named activities of type
                ' "Lecture" priced with range1. Each candidate's amount is its units times the
                ' range. Units of 1.5 with range1 120000 give 180000. CInt keeps each amount
                ' within the Integer range, and a larger product throws into the Catch block.
                slotTotal = 0
                slotValue = 0
                slotAmount = 0
                candidateCount = 0
                pickIndex = 0
                For innerIndex = 0 To 170
                    candidateNames(innerIndex) = String.Empty
                    candidateAmounts(innerIndex) = 0
                    candidateOwners(innerIndex) = String.Empty
                Next
                For itemIndex = 0 To 170
                    If RecordStore.ActivityNames(itemIndex) <> String.Empty And RecordStore.ActivityTypes(itemIndex) = "Lecture" And Not RecordStore.ActivityClosed(itemIndex) Then
                        slotValue = CInt(CDbl(RecordStore.ActivityUnits(itemIndex)) * range1)
                        slotAmount = slotValue
                        For innerIndex = 0 To 170
                            If candidateNames(innerIndex) = String.Empty Then
                                candidateNames(innerIndex) = RecordStore.ActivityNames(itemIndex)
                                candidateAmounts(innerIndex) = slotAmount
                                candidateOwners(innerIndex) = RecordStore.ActivityOwners(itemIndex)
                                candidateCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' One Lecture candidate is drawn at random. Its name, amount and owner become slot
                ' 0. slotTotal accumulates the four picked amounts, and slotAmounts and slotOwners
                ' hold each pick until the postings after the entry row is written.
                pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                slotName1 = candidateNames(pickIndex)
                slotTotal += candidateAmounts(pickIndex)
                slotAmounts(0) = candidateAmounts(pickIndex)
                slotOwners(0) = candidateOwners(pickIndex)
                slotValue = 0
                slotAmount = 0
                candidateCount = 0
                pickIndex = 0
                For innerIndex = 0 To 170
                    candidateNames(innerIndex) = String.Empty
                    candidateAmounts(innerIndex) = 0
                    candidateOwners(innerIndex) = String.Empty
                Next
                ' The same pass for "Practical" activities priced with range2. The scratch lists
                ' were cleared just before, so only this type's candidates can be drawn for slot
                ' 1.
                For itemIndex = 0 To 170
                    If RecordStore.ActivityNames(itemIndex) <> String.Empty And RecordStore.ActivityTypes(itemIndex) = "Practical" And Not RecordStore.ActivityClosed(itemIndex) Then
                        slotValue = CInt(CDbl(RecordStore.ActivityUnits(itemIndex)) * range2)
                        slotAmount = slotValue
                        For innerIndex = 0 To 170
                            If candidateNames(innerIndex) = String.Empty Then
                                candidateNames(innerIndex) = RecordStore.ActivityNames(itemIndex)
                                candidateAmounts(innerIndex) = slotAmount
                                candidateOwners(innerIndex) = RecordStore.ActivityOwners(itemIndex)
                                candidateCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                slotName2 = candidateNames(pickIndex)
                slotTotal += candidateAmounts(pickIndex)
                slotAmounts(1) = candidateAmounts(pickIndex)
                slotOwners(1) = candidateOwners(pickIndex)
                slotValue = 0
                slotAmount = 0
                candidateCount = 0
                pickIndex = 0
                For innerIndex = 0 To 170
                    candidateNames(innerIndex) = String.Empty
                    candidateAmounts(innerIndex) = 0
                    candidateOwners(innerIndex) = String.Empty
                Next
                ' The same pass for "Lab" activities priced with range3, filling slot 2.
                For itemIndex = 0 To 170
                    If RecordStore.ActivityNames(itemIndex) <> String.Empty And RecordStore.ActivityTypes(itemIndex) = "Lab" And Not RecordStore.ActivityClosed(itemIndex) Then
                        slotValue = CInt(CDbl(RecordStore.ActivityUnits(itemIndex)) * range3)
                        slotAmount = slotValue
                        For innerIndex = 0 To 170
                            If candidateNames(innerIndex) = String.Empty Then
                                candidateNames(innerIndex) = RecordStore.ActivityNames(itemIndex)
                                candidateAmounts(innerIndex) = slotAmount
                                candidateOwners(innerIndex) = RecordStore.ActivityOwners(itemIndex)
                                candidateCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                slotName3 = candidateNames(pickIndex)
                slotTotal += candidateAmounts(pickIndex)
                slotAmounts(2) = candidateAmounts(pickIndex)
                slotOwners(2) = candidateOwners(pickIndex)
                slotValue = 0
                slotAmount = 0
                candidateCount = 0
                pickIndex = 0
                For innerIndex = 0 To 170
                    candidateNames(innerIndex) = String.Empty
                    candidateAmounts(innerIndex) = 0
                    candidateOwners(innerIndex) = String.Empty
                Next
                ' The same pass for "Tutorial" activities priced with range4, filling slot 3.
                For itemIndex = 0 To 170
                    If RecordStore.ActivityNames(itemIndex) <> String.Empty And RecordStore.ActivityTypes(itemIndex) = "Tutorial" And Not RecordStore.ActivityClosed(itemIndex) Then
                        slotValue = CInt(CDbl(RecordStore.ActivityUnits(itemIndex)) * range4)
                        slotAmount = slotValue
                        For innerIndex = 0 To 170
                            If candidateNames(innerIndex) = String.Empty Then
                                candidateNames(innerIndex) = RecordStore.ActivityNames(itemIndex)
                                candidateAmounts(innerIndex) = slotAmount
                                candidateOwners(innerIndex) = RecordStore.ActivityOwners(itemIndex)
                                candidateCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                pickIndex = CInt(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                slotName4 = candidateNames(pickIndex)
                slotTotal += candidateAmounts(pickIndex)
                slotAmounts(3) = candidateAmounts(pickIndex)
                slotOwners(3) = candidateOwners(pickIndex)
                ' Sorts every named, open contact among 0 to 100 into up to four lists, one for
                ' each ContactSlots column flagged True. A contact flagged in several columns
                ' appears in each of those lists, and each append bumps that list's count.
                For itemIndex = 0 To 100
                    If RecordStore.ContactNames(itemIndex) <> String.Empty And Not RecordStore.ContactClosed(itemIndex) Then
                        If RecordStore.ContactSlots(itemIndex, 0) Then
                            For innerIndex = 0 To 100
                                If slotList1(innerIndex) = String.Empty Then slotList1(innerIndex) = RecordStore.ContactNames(itemIndex) : slotCounts(0) = slotCounts(0) + 1 : Exit For
                            Next
                        End If
                        If RecordStore.ContactSlots(itemIndex, 1) Then
                            For innerIndex = 0 To 100
                                If slotList2(innerIndex) = String.Empty Then slotList2(innerIndex) = RecordStore.ContactNames(itemIndex) : slotCounts(1) = slotCounts(1) + 1 : Exit For
                            Next
                        End If
                        If RecordStore.ContactSlots(itemIndex, 2) Then
                            For innerIndex = 0 To 100
                                If slotList3(innerIndex) = String.Empty Then slotList3(innerIndex) = RecordStore.ContactNames(itemIndex) : slotCounts(2) = slotCounts(2) + 1 : Exit For
                            Next
                        End If
                        If RecordStore.ContactSlots(itemIndex, 3) Then
                            For innerIndex = 0 To 100
                                If slotList4(innerIndex) = String.Empty Then slotList4(innerIndex) = RecordStore.ContactNames(itemIndex) : slotCounts(3) = slotCounts(3) + 1 : Exit For
                            Next
                        End If
                    End If
                Next
                ' Each count is lowered by one so that the draw RandomBetween(1, count + 1)
                ' followed by subtracting 1 maps onto zero-based list positions. Example: three
                ' names give a count of 2, rolls of 1 to 3, and positions 0 to 2.
                slotCounts(0) = slotCounts(0) - 1
                slotCounts(1) = slotCounts(1) - 1
                slotCounts(2) = slotCounts(2) - 1
                slotCounts(3) = slotCounts(3) - 1
                pickedSlot = CInt(ScoreHelpers.RandomBetween(1, slotCounts(0) + 1))
                pickedSlot -= 1
                innerIndex = 0
                Do
                    ' Looks up the drawn name in ContactNames to read its rate and owner. The
                    ' share is the rate times range1. ownedFlags(0) records whether the owner is
                    ' AccountCodes(0). If the drawn position is empty, no row matches and this
                    ' slot's partner fields keep their defaults. The partner posting later then
                    ' skips the slot because its owner is not non-empty.
                    If slotList1(pickedSlot) <> String.Empty And slotList1(pickedSlot) = RecordStore.ContactNames(innerIndex) Then
                        partnerNames(0) = RecordStore.ContactNames(innerIndex)
                        shareAmounts(0) = CLng(RecordStore.ContactRates(innerIndex) * range1)
                        partnerOwners(0) = RecordStore.ContactOwners(innerIndex)
                        If RecordStore.ContactOwners(innerIndex) = BatchProcessor.AccountCodes(0) Then
                            ownedFlags(0) = True
                        Else
                            ownedFlags(0) = False
                        End If
                        Exit Do
                    End If
                    innerIndex += 1
                Loop While innerIndex <= 100
                ' The same draw and lookup for the second contact list, with the share priced from
                ' range2.
                pickedSlot = CInt(ScoreHelpers.RandomBetween(1, slotCounts(1) + 1))
                pickedSlot -= 1
                innerIndex = 0
                Do
                    If slotList2(pickedSlot) <> String.Empty And slotList2(pickedSlot) = RecordStore.ContactNames(innerIndex) Then
                        partnerNames(1) = RecordStore.ContactNames(innerIndex)
                        shareAmounts(1) = CLng(RecordStore.ContactRates(innerIndex) * range2)
                        partnerOwners(1) = RecordStore.ContactOwners(innerIndex)
                        If RecordStore.ContactOwners(innerIndex) = BatchProcessor.AccountCodes(0) Then
                            ownedFlags(1) = True
                        Else
                            ownedFlags(1) = False
                        End If
                        Exit Do
                    End If
                    innerIndex += 1
                Loop While innerIndex <= 100
                ' The same draw and lookup for the third contact list, with the share priced from
                ' range3.
                pickedSlot = CInt(ScoreHelpers.RandomBetween(1, slotCounts(2) + 1))
                pickedSlot -= 1
                innerIndex = 0
                Do
                    If slotList3(pickedSlot) <> String.Empty And slotList3(pickedSlot) = RecordStore.ContactNames(innerIndex) Then
                        partnerNames(2) = RecordStore.ContactNames(innerIndex)
                        shareAmounts(2) = CLng(RecordStore.ContactRates(innerIndex) * range3)
                        partnerOwners(2) = RecordStore.ContactOwners(innerIndex)
                        If RecordStore.ContactOwners(innerIndex) = BatchProcessor.AccountCodes(0) Then
                            ownedFlags(2) = True
                        Else
                            ownedFlags(2) = False
                        End If
                        Exit Do
                    End If
                    innerIndex += 1
                Loop While innerIndex <= 100
                ' The same draw and lookup for the fourth contact list, with the share priced from
                ' range4.
                pickedSlot = CInt(ScoreHelpers.RandomBetween(1, slotCounts(3) + 1))
                pickedSlot -= 1
                innerIndex = 0
                Do
                    If slotList4(pickedSlot) <> String.Empty And slotList4(pickedSlot) = RecordStore.ContactNames(innerIndex) Then
                        partnerNames(3) = RecordStore.ContactNames(innerIndex)
                        shareAmounts(3) = CLng(RecordStore.ContactRates(innerIndex) * range4)
                        partnerOwners(3) = RecordStore.ContactOwners(innerIndex)
                        If RecordStore.ContactOwners(innerIndex) = BatchProcessor.AccountCodes(0) Then
                            ownedFlags(3) = True
                        Else
                            ownedFlags(3) = False
                        End If
                        Exit Do
                    End If
                    innerIndex += 1
                Loop While innerIndex <= 100
                ' Writes into the first entry row, among 0 to 2000, whose subject is empty, and
                ' the loop ends after that single write. If no row is free, nothing is stored, but
                ' the postings further down still run.
                rowIndex = 0
                Do
                    If RecordStore.EntrySubjects(rowIndex) = String.Empty Then
                        RecordStore.MemberEntryCounts(e) += 1
                        RecordStore.EntrySubjects(rowIndex) = RecordStore.CourseSubjects(latestRow, subjectIndex)
                        RecordStore.EntryUserIds(rowIndex) = RecordStore.UserIds(e)
                        RecordStore.EntryNotes(rowIndex) = String.Empty
                        ' Setting LastRunDates to weekStart means the member's next call takes the
                        ' 60-day age check instead of the never-run path, and the age is measured
                        ' from this week's Friday.
                        RecordStore.LastRunDates(e) = weekStart
                        RecordStore.EntryMemberIndexes(rowIndex) = e
                        RecordStore.EntryQuantities(rowIndex) = 1
                        RecordStore.EntryCreatedDates(rowIndex) = RecordStore.Now2
                        RecordStore.EntryOwnerNames(rowIndex) = RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e)
                        RecordStore.EntryMemberValues(rowIndex, 0) = CInt(RecordStore.MemberValues(e))
                        RecordStore.EntryMemberNames(rowIndex, 0) = RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e)
                        RecordStore.EntryExtras(rowIndex, 0) = String.Empty
                        RecordStore.EntryOfferNames(rowIndex) = offerName
                        RecordStore.EntryAccounts(rowIndex) = RecordStore.Accounts(e)
                        RecordStore.EntryActive(rowIndex) = True
                        RecordStore.EntryClosed(rowIndex) = False
                        RecordStore.EntryLevels(rowIndex) = 1
                        RecordStore.EntryReferenceDates(rowIndex) = referenceDate
                        RecordStore.EntryOptionNames(rowIndex) = optionName
                        RecordStore.EntrySlotNames(rowIndex, 0) = slotName1
                        RecordStore.EntrySlotNames(rowIndex, 1) = slotName2
                        RecordStore.EntrySlotNames(rowIndex, 2) = slotName3
                        RecordStore.EntrySlotNames(rowIndex, 3) = slotName4
                        ' Course code, level, weight and the six extras all come from the latest
                        ' course row. Code, level and weight use the chosen subject column, while
                        ' the extras use fixed columns 0 to 5. The extras overwrite the
                        ' EntryExtras(rowIndex, 0) value cleared a few lines above.
                        RecordStore.EntryCourseCodes(rowIndex) = RecordStore.CourseCodes(latestRow, subjectIndex)
                        RecordStore.EntryCourseLevels(rowIndex) = RecordStore.CourseLevels(latestRow, subjectIndex)
                        RecordStore.EntryCourseWeights(rowIndex) = RecordStore.CourseWeights(latestRow, subjectIndex)
                        RecordStore.EntryExtras(rowIndex, 0) = RecordStore.CourseExtras(latestRow, 0)
                        RecordStore.EntryExtras(rowIndex, 1) = RecordStore.CourseExtras(latestRow, 1)
                        RecordStore.EntryExtras(rowIndex, 2) = RecordStore.CourseExtras(latestRow, 2)
                        RecordStore.EntryExtras(rowIndex, 3) = RecordStore.CourseExtras(latestRow, 3)
                        RecordStore.EntryExtras(rowIndex, 4) = RecordStore.CourseExtras(latestRow, 4)
                        RecordStore.EntryExtras(rowIndex, 5) = RecordStore.CourseExtras(latestRow, 5)
                        ' Eight ratings come from CalculatePayout with a trait label as the fourth
                        ' argument and e as the last. The first four are narrowed to Integer with
                        ' CInt. The last four are stored as returned because they enter the total
                        ' score unweighted.
                        RecordStore.EntryRating1(rowIndex) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.UserIds(e), "mental capacity", 1, e))
                        RecordStore.EntryRating2(rowIndex) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.UserIds(e), "literacy", 1, e))
                        RecordStore.EntryRating3(rowIndex) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.UserIds(e), "aptitude", 1, e))
                        RecordStore.EntryRating4(rowIndex) = CInt(BatchProcessor.CalculatePayout(1, 1, RecordStore.UserIds(e), "information technology skills", 1, e))
                        RecordStore.EntryRating5(rowIndex) = BatchProcessor.CalculatePayout(1, 1, RecordStore.UserIds(e), "attention to detail", 1, e)
                        RecordStore.EntryRating6(rowIndex) = BatchProcessor.CalculatePayout(1, 1, RecordStore.UserIds(e), "honesty", 1, e)
                        RecordStore.EntryRating7(rowIndex) = BatchProcessor.CalculatePayout(1, 1, RecordStore.UserIds(e), "eyesight", 1, e)
                        RecordStore.EntryRating8(rowIndex) = BatchProcessor.CalculatePayout(1, 1, RecordStore.UserIds(e), "health", 1, e)
                        ' The total score weights ratings 1 to 4 and ranges 1 to 4 by 0.2, 0.25,
                        ' 0.21 and 0.15 in matching order, then adds ratings 5 to 8 as they are.
                        ' Example: rating1 80 contributes 16, and range1 120000 contributes 24000.
                        ' CLng rounds each weighted part separately before the parts are summed.
                        ratingParts(0) = CLng(RecordStore.EntryRating1(rowIndex) * 0.2)
                        ratingParts(1) = CLng(RecordStore.EntryRating2(rowIndex) * 0.25)
                        ratingParts(2) = CLng(RecordStore.EntryRating3(rowIndex) * 0.21)
                        ratingParts(3) = CLng(RecordStore.EntryRating4(rowIndex) * 0.15)
                        Dim rangeParts As Long() = New Long(3) {}
                        rangeParts(0) = CLng(range1 * 0.2)
                        rangeParts(1) = CLng(range2 * 0.25)
                        rangeParts(2) = CLng(range3 * 0.21)
                        rangeParts(3) = CLng(range4 * 0.15)
                        RecordStore.EntryTotalScores(rowIndex) = ratingParts(0) + ratingParts(1) + ratingParts(2) + ratingParts(3) + rangeParts(0) + rangeParts(1) + rangeParts(2) + rangeParts(3) + RecordStore.EntryRating5(rowIndex) + RecordStore.EntryRating6(rowIndex) + RecordStore.EntryRating7(rowIndex) + RecordStore.EntryRating8(rowIndex)
                        ' Topic columns 0 to 10 are copied only where a topic name exists. Each
                        ' topic score passes the topic position as CalculatePayout's second
                        ' argument and is stored as text.
                        For itemIndex = 0 To 10
                            If RecordStore.TopicNames(itemIndex) <> String.Empty Then
                                RecordStore.EntryTopicNames(rowIndex, itemIndex) = RecordStore.TopicNames(itemIndex)
                                RecordStore.EntryTopicScores(rowIndex, itemIndex) = CStr(BatchProcessor.CalculatePayout(1, itemIndex, RecordStore.UserIds(e), "difficulty", 1, e))
                            End If
                        Next
                        RecordStore.EntryRates(rowIndex) = BatchProcessor.GetRate(1, e)
                        RecordStore.EntryStatuses(rowIndex) = 0
                        RecordStore.EntryBonusAmounts(rowIndex) = bonusAmount
                        RecordStore.EntryBonusFlags(rowIndex) = bonusGranted
                        RecordStore.EntryAwardFlags(rowIndex) = awardGranted
                        RecordStore.EntryExtraAwardFlags(rowIndex) = extraAward
                        RecordStore.EntryAwardAmounts(rowIndex) = awardAmount
                        RecordStore.EntryAwardNames(rowIndex) = awardName
                        RecordStore.EntryRange1(rowIndex) = range1
                        RecordStore.EntryRange2(rowIndex) = range2
                        RecordStore.EntryRange3(rowIndex) = range3
                        RecordStore.EntryRange4(rowIndex) = range4
                        RecordStore.EntryEndDates(rowIndex) = weekEnd
                        RecordStore.EntryPeriodStarts(rowIndex) = weekStart
                        RecordStore.EntryReviewDates(rowIndex) = weekStart
                        RecordStore.EntryDueDates(rowIndex) = weekStart
                        RecordStore.EntryProcessed(rowIndex) = False
                        RecordStore.EntryArchived(rowIndex) = False
                        RecordStore.EntryExtraTotals(rowIndex) = extraAmount1 + extraAmount2 + extraAmount3 + extraAmount4
                        ' The share total is the sum of the four contact shares. The same sum is
                        ' posted to the member account further down.
                        RecordStore.EntryShareTotals(rowIndex) = shareAmounts(0) + shareAmounts(1) + shareAmounts(2) + shareAmounts(3)
                        RecordStore.EntryPartnerNames(rowIndex, 0) = partnerNames(0)
                        RecordStore.EntryPartnerNames(rowIndex, 1) = partnerNames(1)
                        RecordStore.EntryPartnerNames(rowIndex, 2) = partnerNames(2)
                        RecordStore.EntryPartnerNames(rowIndex, 3) = partnerNames(3)
                        RecordStore.EntryCategories(rowIndex, 0) = "DO/Focus Area"
                        Exit Do
                    End If
                    rowIndex += 1
                Loop While rowIndex <= 2000
                ' Finds the member's UserIds among AccountCodes 0 to MaxIndex. The offer cost is
                ' deducted and the partner and member postings are made only when a match is
                ' found, and only for the first match. Each contact share goes to the first
                ' account whose code equals that slot's contact owner. The member's own account
                ' then receives three postings: the share total, optionValue and bonusAmount.
                For itemIndex = 0 To RecordStore.MaxIndex
                    If RecordStore.UserIds(e) = BatchProcessor.AccountCodes(itemIndex) Then
                        RecordStore.Balances(e) = RecordStore.Balances(e) - offerCost
                        If partnerOwners(0) <> String.Empty Then
                            For innerIndex = 0 To RecordStore.MaxIndex
                                If BatchProcessor.AccountCodes(innerIndex) = partnerOwners(0) Then
                                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(innerIndex), "values", shareAmounts(0), BatchProcessor.AccountTypes(innerIndex), "AI: too high, must match values: " & RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e))
                                    Exit For
                                End If
                            Next
                        End If

                        If partnerOwners(1) <> String.Empty Then
                            For innerIndex = 0 To RecordStore.MaxIndex
                                If BatchProcessor.AccountCodes(innerIndex) = partnerOwners(1) Then
                                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(innerIndex), "values", shareAmounts(1), BatchProcessor.AccountTypes(innerIndex), "AI: too high, must match values: " & RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e))
                                    Exit For
                                End If
                            Next
                        End If

                        If partnerOwners(2) <> String.Empty Then
                            For innerIndex = 0 To RecordStore.MaxIndex
                                If BatchProcessor.AccountCodes(innerIndex) = partnerOwners(2) Then
                                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(innerIndex), "values", shareAmounts(2), BatchProcessor.AccountTypes(innerIndex), "AI: too high, must match values: " & RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e))
                                    Exit For
                                End If
                            Next
                        End If

                        If partnerOwners(3) <> String.Empty Then
                            For innerIndex = 0 To RecordStore.MaxIndex
                                If BatchProcessor.AccountCodes(innerIndex) = partnerOwners(3) Then
                                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(innerIndex), "values", shareAmounts(3), BatchProcessor.AccountTypes(innerIndex), "AI: too high, must match values: " & RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e))
                                    Exit For
                                End If
                            Next
                        End If
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(itemIndex), "AI: team job values", shareAmounts(0) + shareAmounts(1) + shareAmounts(2) + shareAmounts(3), String.Empty, "AI last: added by " & RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e))
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(itemIndex), "bronze contributors", optionValue, String.Empty, "AI last added, cv AI")
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(itemIndex), "AI: team bursary", bonusAmount, String.Empty, "AI values for cv AI")
                        Exit For
                    End If
                Next

                ' For each activity slot, the owning account (the first AccountCodes match) is
                ' credited with the slot amount when an owner is set. The member's UserIds is
                ' posted the same amount on both branches, so each of the four slots yields one
                ' member posting whether or not an owner exists.
                If slotOwners(0) <> String.Empty Then
                    For innerIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(innerIndex) = slotOwners(0) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(innerIndex), StringDecoder.GetString(1203354941), slotAmounts(0), String.Empty, StringDecoder.GetString(1203297976))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.UserIds(e), StringDecoder.GetString(1203347585), slotAmounts(0), String.Empty, StringDecoder.GetString(1203297906))
                Else
                    BatchProcessor.PostTransaction(RecordStore.UserIds(e), StringDecoder.GetString(1203347585), slotAmounts(0), String.Empty, StringDecoder.GetString(1203297906))
                End If

                If slotOwners(1) <> String.Empty Then
                    For innerIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(innerIndex) = slotOwners(1) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(innerIndex), StringDecoder.GetString(1203354941), slotAmounts(1), String.Empty, StringDecoder.GetString(1203297846))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.UserIds(e), StringDecoder.GetString(1203347585), slotAmounts(1), String.Empty, StringDecoder.GetString(1203298277))
                Else
                    BatchProcessor.PostTransaction(RecordStore.UserIds(e), StringDecoder.GetString(1203347585), slotAmounts(1), String.Empty, StringDecoder.GetString(1203298277))
                End If

                If slotOwners(2) <> String.Empty Then
                    For innerIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(innerIndex) = slotOwners(2) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(innerIndex), StringDecoder.GetString(1203354941), slotAmounts(2), String.Empty, StringDecoder.GetString(1203298198))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.UserIds(e), StringDecoder.GetString(1203347585), slotAmounts(2), String.Empty, StringDecoder.GetString(1203298113))
                Else
                    BatchProcessor.PostTransaction(RecordStore.UserIds(e), StringDecoder.GetString(1203347585), slotAmounts(2), String.Empty, StringDecoder.GetString(1203298113))
                End If

                If slotOwners(3) <> String.Empty Then
                    For innerIndex = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(innerIndex) = slotOwners(3) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(innerIndex), StringDecoder.GetString(1203354941), slotAmounts(3), String.Empty, StringDecoder.GetString(1203298174))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.UserIds(e), StringDecoder.GetString(1203347585), slotAmounts(3), String.Empty, StringDecoder.GetString(1203298095))
                Else
                    BatchProcessor.PostTransaction(RecordStore.UserIds(e), StringDecoder.GetString(1203347585), slotAmounts(3), String.Empty, StringDecoder.GetString(1203298095))
                End If

                ' Uses the same rounded average as the tiers, but only averages of 86 and up post.
                ' An average of 85 earns the top bonus tier yet no forum post. The text names the
                ' member in the usual first-last format and writes weekEnd and weekStart as month
                ' and year under the culture set at the top.
                If average > 85 Then
                    Dim forumType As Integer = 1
                    Dim forumId As Integer = e
                    Dim forumTitle As String = RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e) & " changed their CV to AI"
                    SessionTables.AddForumPost(forumType, forumId, forumTitle, RecordStore.FirstNames(e) & " " & RecordStore.LastNames(e) & " uses AI again, their CV has been updated from " & weekEnd.ToString("MMM yyyy") & " until " & weekStart.ToString("MMM yyyy") & StringDecoder.GetString(1203298402), StringDecoder.GetString(1203346595), RecordStore.UserIds(e), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                End If
            End If

        Catch ex As Exception
            ' Any failure, such as an index past a fixed bound, a profile field that will not
            ' parse, or an amount too large for CInt, is logged with its message and full
            ' exception text and then swallowed. Rows, balance changes and postings made before
            ' the failure remain in place.
            ScoreHelpers.WriteErrorLog(" problem with AI:" & ex.Message & " " & ex.ToString())
        Finally
            ' The Finally block runs on every exit, including the early Exit Sub returns inside
            ' the Try, and resets each local variable and array to its initial or Nothing value.
            rowIndex = 0
            itemIndex = 0
            innerIndex = 0
            slotIndex = 0
            useDefaults = False
            openSubjects = Nothing
            subjectIndex = 0
            pick = 0
            choice = 0
            optionName = Nothing
            optionValue = 0
            offerName = Nothing
            offerCost = 0
            bonusAmount = 0
            awardGranted = False
            awardAmount = 0
            awardName = Nothing
            referenceDate = Nothing
            weekStart = Nothing
            weekEnd = Nothing
            slotTotal = 0
            range1 = 0
            slotName1 = Nothing
            extraAmount1 = 0
            range2 = 0
            slotName2 = Nothing
            extraAmount2 = 0
            range3 = 0
            slotName3 = Nothing
            extraAmount3 = 0
            range4 = 0
            slotName4 = Nothing
            extraAmount4 = 0
            bonusGranted = False
            extraAward = False
            average = 0
            latestRow = 0
            latestDate = Nothing
            hasResult = False
            hasMatch = False
            daysSince = 0
            pickIndex = 0
            slotValue = 0
            ratingParts = Nothing
            offerCount = 0
            offerNames = Nothing
            offerCosts = Nothing
            awardNames = Nothing
            partnerNames = Nothing
            ownedFlags = Nothing
            partnerOwners = Nothing
            shareAmounts = Nothing
            pickedSlot = 0
            slotList1 = Nothing
            slotList2 = Nothing
            slotList3 = Nothing
            slotList4 = Nothing
            slotCounts = Nothing
            parts = Nothing
        End Try
    End Sub
End Module
