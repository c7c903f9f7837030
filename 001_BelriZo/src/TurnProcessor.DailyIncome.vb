' Computes one entry's payout for a day and books it into shared record and branch arrays.
' CalculatePayout2 first finds the entry's branch in BatchProcessor.AccountCodes. It then builds
' an integer score in a fixed order: skill-weighted experience tables, four performance tables,
' budget and branch category. It also picks a rate from dayCount, and may close the entry once
' dayCount passes 28. The productStatus case adds points from the matched employee list, maps the
' full score to a band that sets a random base amount, and splits that amount into a cut and a net
' part, which CalculateBonus, ReturnToPool and ApplyRateDiscount adjust. Results go into
' per-status RecordStore totals at entryIndex, per-employee totals for the matched list, one
' BatchProcessor branch counter, and AlbumDaySales and AlbumSalesTotal.
Imports System.Text
Imports MySql.Data.MySqlClient
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.Globalization
Partial Module TurnProcessor
#Region "Daily_Income"
    ''' <summary>
    ''' entryIndex selects the same slot in every RecordStore entry array read or written here, so
    ''' it must be within all of them. productStatus is compared with four APIS constants, and
    ''' dayCount only changes the result above 5. The sub returns nothing; its whole effect lies in
    ''' the shared arrays it updates and in what the called helpers do with the values passed to
    ''' them.
    ''' </summary>
    Public Sub CalculatePayout2(ByVal entryIndex As Integer, ByVal productStatus As String, ByVal dayCount As Integer)
        ' Both cultures are set on the calling thread and never restored. En-US formatting and the
        ' en-US language of framework messages therefore stay in force for this thread after the
        ' call returns, including for the exception text logged in the Catch.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")

        Dim markerIndex As Integer = 0
        Dim i As Integer = 0
        Dim score As Integer = 0
        Dim lowRoll As Integer = 0
        Dim highRoll As Integer = 0
        ' Set only inside a matched productStatus case, as the sum of the final cut and net; on
        ' every other path it stays 0 until the album totals are written.
        Dim total As Long = 0
        ' Stays String.Empty unless one of the four name lookups matches. When it is empty and
        ' tierKind is 0, the per-employee booking after the band is skipped, while the chart,
        ' branch and album totals are still updated.
        Dim tableName As String = String.Empty
        ' Row in whichever name list matched last. It identifies an employee only together with
        ' tableName and tierKind, since the same number indexes four different list pairs.
        Dim employeeIndex As Integer = 0
        ' Stays 0 when no account code matches, so CalculateBonus and the branch counter at the
        ' end then use slot 0.
        Dim branchIndex As Integer = 0
        Dim amount As Long = 0
        Dim sharePercent As Integer = 0
        Dim netAmount As Long = 0
        Dim cutAmount As Long = 0
        ' 1 for the ud/ue and zf lists, 2 for the two retired lists, 0 when nothing matched;
        ' together with tableName it picks which pair of per-employee arrays receives the money.
        Dim tierKind As Integer = 0
        ' Integer, so the half-weighted term in the category step is rounded when stored.
        Dim categoryTotal As Integer = 0
        ' Integer, so the four-value average is rounded when stored and then compared against
        ' whole-number bands.
        Dim averageSkill As Integer = 0
        Dim levelValue As Integer = 0
        ' Has no initializer, but it is set to 0 before the day bands, so the payout always reads
        ' a defined value.
        Dim ratePercent As Integer
        Try
            'At first checking branch
            For i = 0 To RecordStore.MaxIndex
                ' AccountCodes must hold MaxIndex + 1 entries. The first code equal to the entry's
                ' aho wins and Exit For stops there; with no match, branchIndex and levelValue
                ' keep 0. The category step further down repeats this same comparison, so it stops
                ' on the same index.
                If BatchProcessor.AccountCodes(i) = RecordStore.aho(entryIndex) Then
                    branchIndex = i
                    ' Read once for the matched branch and passed unchanged to every
                    ' CalculateBonus call in the payout bands of all four status cases.
                    levelValue = BatchProcessor.GetLevelValue(i, "lp")
                    Exit For
                End If
            Next
            ' aid chooses which four arrays feed the average, and aic(entryIndex) is the row read
            ' from them. Any aid other than 1 or 2 leaves averageSkill at 0, which falls in the 0
            ' to 60 band below.
            If RecordStore.aid(entryIndex) = 1 Then
                ' The sum is divided with /, which gives a Double, and storing it in an Integer
                ' rounds to the nearest whole number with ties to even. For 70, 80, 65 and 75 the
                ' sum is 290, the average 72.5 is stored as 72, and the 61 to 80 band applies. For
                ' 61, 60, 60 and 61 the average 60.5 is stored as 60, and the 0 to 60 band
                ' applies.
                averageSkill = (RecordStore.vi(RecordStore.aic(entryIndex)) + RecordStore.vj(RecordStore.aic(entryIndex)) + RecordStore.vl(RecordStore.aic(entryIndex)) + RecordStore.vk(RecordStore.aic(entryIndex))) / 4
            ElseIf RecordStore.aid(entryIndex) = 2 Then
                averageSkill = (RecordStore.aag(RecordStore.aic(entryIndex)) + RecordStore.aah(RecordStore.aic(entryIndex)) + RecordStore.aaj(RecordStore.aic(entryIndex)) + RecordStore.aai(RecordStore.aic(entryIndex))) / 4
            End If
            ' The three averageSkill bands score the same eight fields with different point
            ' tables. An average above 100 or below 0 skips all eight, so the entry reaches the
            ' performance tables with no experience points. For low field values the points fall
            ' as the average rises: aix 60000 adds 69 here, 70 in the middle band and 20 in the
            ' top band.
            If averageSkill >= 0 And averageSkill <= 60 Then
                ' Each table is an ElseIf chain, so a field adds at most one value, and a value
                ' below 0 matches no range and adds nothing. In this band even the lowest aix
                ' range gives 69, and 950000 gives the full 75.
                If RecordStore.aix(entryIndex) >= 0 And RecordStore.aix(entryIndex) <= 50000 Then
                    score = score + 69
                ElseIf RecordStore.aix(entryIndex) >= 50001 And RecordStore.aix(entryIndex) <= 100000 Then
                    score = score + 69
                ElseIf RecordStore.aix(entryIndex) >= 100001 And RecordStore.aix(entryIndex) <= 250000 Then
                    score = score + 70
                ElseIf RecordStore.aix(entryIndex) >= 250001 And RecordStore.aix(entryIndex) <= 500000 Then
                    score = score + 70
                ElseIf RecordStore.aix(entryIndex) >= 500001 And RecordStore.aix(entryIndex) <= 700000 Then
                    score = score + 71
                ElseIf RecordStore.aix(entryIndex) >= 700001 And RecordStore.aix(entryIndex) <= 900000 Then
                    score = score + 72
                ElseIf RecordStore.aix(entryIndex) >= 900001 Then
                    score = score + 75
                End If
                '' kindergarten
                If RecordStore.aiy(entryIndex) >= 0 And RecordStore.aiy(entryIndex) <= 50000 Then
                    ' The aiy table in this band adds 70 to 75; a value of 300000 falls in 250001
                    ' to 500000 and adds 73.
                    score = score + 70
                ElseIf RecordStore.aiy(entryIndex) >= 50001 And RecordStore.aiy(entryIndex) <= 100000 Then
                    score = score + 72
                ElseIf RecordStore.aiy(entryIndex) >= 100001 And RecordStore.aiy(entryIndex) <= 250000 Then
                    score = score + 72
                ElseIf RecordStore.aiy(entryIndex) >= 250001 And RecordStore.aiy(entryIndex) <= 500000 Then
                    score = score + 73
                ElseIf RecordStore.aiy(entryIndex) >= 500001 And RecordStore.aiy(entryIndex) <= 700000 Then
                    score = score + 73
                ElseIf RecordStore.aiy(entryIndex) >= 700001 And RecordStore.aiy(entryIndex) <= 900000 Then
                    score = score + 74
                ElseIf RecordStore.aiy(entryIndex) >= 900001 Then
                    score = score + 75
                End If
                '' Healthcare
                If RecordStore.aiz(entryIndex) >= 0 And RecordStore.aiz(entryIndex) <= 50000 Then
                    ' aiz uses its own cut points (90000, 140000, 170000 and so on) and adds 40 to
                    ' 45 here; 180000 lands in 170001 to 200000 and adds 44.
                    score = score + 40
                ElseIf RecordStore.aiz(entryIndex) >= 50001 And RecordStore.aiz(entryIndex) <= 90000 Then
                    score = score + 42
                ElseIf RecordStore.aiz(entryIndex) >= 90001 And RecordStore.aiz(entryIndex) <= 140000 Then
                    score = score + 43
                ElseIf RecordStore.aiz(entryIndex) >= 140001 And RecordStore.aiz(entryIndex) <= 170000 Then
                    score = score + 43
                ElseIf RecordStore.aiz(entryIndex) >= 170001 And RecordStore.aiz(entryIndex) <= 200000 Then
                    score = score + 44
                ElseIf RecordStore.aiz(entryIndex) >= 200001 And RecordStore.aiz(entryIndex) <= 220000 Then
                    score = score + 44
                ElseIf RecordStore.aiz(entryIndex) >= 220001 Then
                    score = score + 45
                End If
                ' Hotels
                If RecordStore.aja(entryIndex) >= 0 And RecordStore.aja(entryIndex) <= 50000 Then
                    ' aja adds 72 to 75 in this band; 350000 falls in 300001 to 400000 and adds
                    ' 74, and anything above 450000 adds 75.
                    score = score + 72
                ElseIf RecordStore.aja(entryIndex) >= 50001 And RecordStore.aja(entryIndex) <= 100000 Then
                    score = score + 72
                ElseIf RecordStore.aja(entryIndex) >= 100001 And RecordStore.aja(entryIndex) <= 200000 Then
                    score = score + 73
                ElseIf RecordStore.aja(entryIndex) >= 200001 And RecordStore.aja(entryIndex) <= 300000 Then
                    score = score + 73
                ElseIf RecordStore.aja(entryIndex) >= 300001 And RecordStore.aja(entryIndex) <= 400000 Then
                    score = score + 74
                ElseIf RecordStore.aja(entryIndex) >= 400001 And RecordStore.aja(entryIndex) <= 450000 Then
                    score = score + 74
                ElseIf RecordStore.aja(entryIndex) >= 450001 Then
                    score = score + 75
                End If
                ' ait is scored on ranges that end at 9000 rather than in the hundreds of
                ' thousands; here it adds 12 to 15, and 5000 adds 14.
                If RecordStore.ait(entryIndex) >= 0 And RecordStore.ait(entryIndex) <= 1000 Then
                    score = score + 12
                ElseIf RecordStore.ait(entryIndex) >= 1001 And RecordStore.ait(entryIndex) <= 2000 Then
                    score = score + 13
                ElseIf RecordStore.ait(entryIndex) >= 2001 And RecordStore.ait(entryIndex) <= 4000 Then
                    score = score + 13
                ElseIf RecordStore.ait(entryIndex) >= 4001 And RecordStore.ait(entryIndex) <= 6000 Then
                    score = score + 14
                ElseIf RecordStore.ait(entryIndex) >= 6001 And RecordStore.ait(entryIndex) <= 7000 Then
                    score = score + 14
                ElseIf RecordStore.ait(entryIndex) >= 7001 And RecordStore.ait(entryIndex) <= 9000 Then
                    score = score + 14
                ElseIf RecordStore.ait(entryIndex) >= 9001 Then
                    score = score + 15
                End If
                '' primary care
                If RecordStore.aiu(entryIndex) >= 0 And RecordStore.aiu(entryIndex) <= 400 Then
                    ' aiu ranges stop at 1800 and add 5 to 8; a value of 1500 lands in 1401 to
                    ' 1600 and adds 7.
                    score = score + 5
                ElseIf RecordStore.aiu(entryIndex) >= 401 And RecordStore.aiu(entryIndex) <= 750 Then
                    score = score + 5
                ElseIf RecordStore.aiu(entryIndex) >= 751 And RecordStore.aiu(entryIndex) <= 1000 Then
                    score = score + 6
                ElseIf RecordStore.aiu(entryIndex) >= 1001 And RecordStore.aiu(entryIndex) <= 1400 Then
                    score = score + 6
                ElseIf RecordStore.aiu(entryIndex) >= 1401 And RecordStore.aiu(entryIndex) <= 1600 Then
                    score = score + 7
                ElseIf RecordStore.aiu(entryIndex) >= 1601 And RecordStore.aiu(entryIndex) <= 1800 Then
                    score = score + 7
                ElseIf RecordStore.aiu(entryIndex) >= 1801 Then
                    score = score + 8
                End If
                '' luxurious
                If RecordStore.aiv(entryIndex) >= 0 And RecordStore.aiv(entryIndex) <= 1000 Then
                    ' aiv adds 8 to 10 here; 4500 and 6000 both add 10, since the last two ranges
                    ' give the same points.
                    score = score + 8
                ElseIf RecordStore.aiv(entryIndex) >= 1001 And RecordStore.aiv(entryIndex) <= 1800 Then
                    score = score + 8
                ElseIf RecordStore.aiv(entryIndex) >= 1801 And RecordStore.aiv(entryIndex) <= 2500 Then
                    score = score + 9
                ElseIf RecordStore.aiv(entryIndex) >= 2501 And RecordStore.aiv(entryIndex) <= 3200 Then
                    score = score + 9
                ElseIf RecordStore.aiv(entryIndex) >= 3201 And RecordStore.aiv(entryIndex) <= 4000 Then
                    score = score + 9
                ElseIf RecordStore.aiv(entryIndex) >= 4001 And RecordStore.aiv(entryIndex) <= 5000 Then
                    score = score + 10
                ElseIf RecordStore.aiv(entryIndex) >= 5001 Then
                    score = score + 10
                End If
                '' star
                If RecordStore.aiw(entryIndex) >= 0 And RecordStore.aiw(entryIndex) <= 1000 Then
                    ' aiw adds 7 to 10; 2000 falls in 1501 to 2200 and adds 8.
                    score = score + 7
                ElseIf RecordStore.aiw(entryIndex) >= 1001 And RecordStore.aiw(entryIndex) <= 1500 Then
                    score = score + 8
                ElseIf RecordStore.aiw(entryIndex) >= 1501 And RecordStore.aiw(entryIndex) <= 2200 Then
                    score = score + 8
                ElseIf RecordStore.aiw(entryIndex) >= 2201 And RecordStore.aiw(entryIndex) <= 3000 Then
                    score = score + 9
                ElseIf RecordStore.aiw(entryIndex) >= 3001 And RecordStore.aiw(entryIndex) <= 3800 Then
                    score = score + 9
                ElseIf RecordStore.aiw(entryIndex) >= 3801 And RecordStore.aiw(entryIndex) <= 4500 Then
                    score = score + 9
                ElseIf RecordStore.aiw(entryIndex) >= 4501 Then
                    score = score + 10
                End If
            ElseIf averageSkill >= 61 And averageSkill <= 80 Then '''for 80 60 of eff level 

                '''RELEVANT WORK EXPERIENCE
                If RecordStore.aix(entryIndex) >= 0 And RecordStore.aix(entryIndex) <= 50000 Then
                    ' Middle band, averageSkill 61 to 80. The aix ranges are the same as in the
                    ' other bands, but the lowest range gives 65 instead of 69; 40000 adds 65 and
                    ' 600000 adds 72.
                    score = score + 65
                ElseIf RecordStore.aix(entryIndex) >= 50001 And RecordStore.aix(entryIndex) <= 100000 Then
                    score = score + 70
                ElseIf RecordStore.aix(entryIndex) >= 100001 And RecordStore.aix(entryIndex) <= 250000 Then
                    score = score + 71
                ElseIf RecordStore.aix(entryIndex) >= 250001 And RecordStore.aix(entryIndex) <= 500000 Then
                    score = score + 71
                ElseIf RecordStore.aix(entryIndex) >= 500001 And RecordStore.aix(entryIndex) <= 700000 Then
                    score = score + 72
                ElseIf RecordStore.aix(entryIndex) >= 700001 And RecordStore.aix(entryIndex) <= 900000 Then
                    score = score + 72
                ElseIf RecordStore.aix(entryIndex) >= 900001 Then
                    score = score + 75
                End If
                '' kindergarten
                If RecordStore.aiy(entryIndex) >= 0 And RecordStore.aiy(entryIndex) <= 50000 Then
                    ' aiy here climbs in steps of 10 from 20 to 70, then gives 75 above 900000;
                    ' 600000 adds 60, against 73 in the lowest band.
                    score = score + 20
                ElseIf RecordStore.aiy(entryIndex) >= 50001 And RecordStore.aiy(entryIndex) <= 100000 Then
                    score = score + 30
                ElseIf RecordStore.aiy(entryIndex) >= 100001 And RecordStore.aiy(entryIndex) <= 250000 Then
                    score = score + 40
                ElseIf RecordStore.aiy(entryIndex) >= 250001 And RecordStore.aiy(entryIndex) <= 500000 Then
                    score = score + 50
                ElseIf RecordStore.aiy(entryIndex) >= 500001 And RecordStore.aiy(entryIndex) <= 700000 Then
                    score = score + 60
                ElseIf RecordStore.aiy(entryIndex) >= 700001 And RecordStore.aiy(entryIndex) <= 900000 Then
                    score = score + 70
                ElseIf RecordStore.aiy(entryIndex) >= 900001 Then
                    score = score + 75
                End If
                '' Healthcare
                If RecordStore.aiz(entryIndex) >= 0 And RecordStore.aiz(entryIndex) <= 50000 Then
                    ' aiz here rises from 10 to 45 in steps of 5 or 10; 150000 lands in 140001 to
                    ' 170000 and adds 30.
                    score = score + 10
                ElseIf RecordStore.aiz(entryIndex) >= 50001 And RecordStore.aiz(entryIndex) <= 90000 Then
                    score = score + 20
                ElseIf RecordStore.aiz(entryIndex) >= 90001 And RecordStore.aiz(entryIndex) <= 140000 Then
                    score = score + 25
                ElseIf RecordStore.aiz(entryIndex) >= 140001 And RecordStore.aiz(entryIndex) <= 170000 Then
                    score = score + 30
                ElseIf RecordStore.aiz(entryIndex) >= 170001 And RecordStore.aiz(entryIndex) <= 200000 Then
                    score = score + 35
                ElseIf RecordStore.aiz(entryIndex) >= 200001 And RecordStore.aiz(entryIndex) <= 220000 Then
                    score = score + 40
                ElseIf RecordStore.aiz(entryIndex) >= 220001 Then
                    score = score + 45
                End If
                '' Hotels
                If RecordStore.aja(entryIndex) >= 0 And RecordStore.aja(entryIndex) <= 50000 Then
                    ' aja gives 50 up to 50000 and then 72 to 75; 75000 adds 72, so crossing 50000
                    ' is worth 22 points in this band.
                    score = score + 50
                ElseIf RecordStore.aja(entryIndex) >= 50001 And RecordStore.aja(entryIndex) <= 100000 Then
                    score = score + 72
                ElseIf RecordStore.aja(entryIndex) >= 100001 And RecordStore.aja(entryIndex) <= 200000 Then
                    score = score + 72
                ElseIf RecordStore.aja(entryIndex) >= 200001 And RecordStore.aja(entryIndex) <= 300000 Then
                    score = score + 73
                ElseIf RecordStore.aja(entryIndex) >= 300001 And RecordStore.aja(entryIndex) <= 400000 Then
                    score = score + 73
                ElseIf RecordStore.aja(entryIndex) >= 400001 And RecordStore.aja(entryIndex) <= 450000 Then
                    score = score + 74
                ElseIf RecordStore.aja(entryIndex) >= 450001 Then
                    score = score + 75
                End If
                ' ait adds 8 to 15 here; 6500 falls in 6001 to 7000 and adds 14.
                If RecordStore.ait(entryIndex) >= 0 And RecordStore.ait(entryIndex) <= 1000 Then
                    score = score + 8
                ElseIf RecordStore.ait(entryIndex) >= 1001 And RecordStore.ait(entryIndex) <= 2000 Then
                    score = score + 10
                ElseIf RecordStore.ait(entryIndex) >= 2001 And RecordStore.ait(entryIndex) <= 4000 Then
                    score = score + 10
                ElseIf RecordStore.ait(entryIndex) >= 4001 And RecordStore.ait(entryIndex) <= 6000 Then
                    score = score + 13
                ElseIf RecordStore.ait(entryIndex) >= 6001 And RecordStore.ait(entryIndex) <= 7000 Then
                    score = score + 14
                ElseIf RecordStore.ait(entryIndex) >= 7001 And RecordStore.ait(entryIndex) <= 9000 Then
                    score = score + 14
                ElseIf RecordStore.ait(entryIndex) >= 9001 Then
                    score = score + 15
                End If
                ''''primary care
                If RecordStore.aiu(entryIndex) >= 0 And RecordStore.aiu(entryIndex) <= 400 Then
                    ' aiu adds 2 to 8; 900 lands in 751 to 1000 and adds 5.
                    score = score + 2
                ElseIf RecordStore.aiu(entryIndex) >= 401 And RecordStore.aiu(entryIndex) <= 750 Then
                    score = score + 4
                ElseIf RecordStore.aiu(entryIndex) >= 751 And RecordStore.aiu(entryIndex) <= 1000 Then
                    score = score + 5
                ElseIf RecordStore.aiu(entryIndex) >= 1001 And RecordStore.aiu(entryIndex) <= 1400 Then
                    score = score + 6
                ElseIf RecordStore.aiu(entryIndex) >= 1401 And RecordStore.aiu(entryIndex) <= 1600 Then
                    score = score + 6
                ElseIf RecordStore.aiu(entryIndex) >= 1601 And RecordStore.aiu(entryIndex) <= 1800 Then
                    score = score + 7
                ElseIf RecordStore.aiu(entryIndex) >= 1801 Then
                    score = score + 8
                End If
                '' luxurious
                If RecordStore.aiv(entryIndex) >= 0 And RecordStore.aiv(entryIndex) <= 1000 Then
                    ' aiv adds 4 to 10; 2000 falls in 1801 to 2500 and adds 8.
                    score = score + 4
                ElseIf RecordStore.aiv(entryIndex) >= 1001 And RecordStore.aiv(entryIndex) <= 1800 Then
                    score = score + 5
                ElseIf RecordStore.aiv(entryIndex) >= 1801 And RecordStore.aiv(entryIndex) <= 2500 Then
                    score = score + 8
                ElseIf RecordStore.aiv(entryIndex) >= 2501 And RecordStore.aiv(entryIndex) <= 3200 Then
                    score = score + 8
                ElseIf RecordStore.aiv(entryIndex) >= 3201 And RecordStore.aiv(entryIndex) <= 4000 Then
                    score = score + 9
                ElseIf RecordStore.aiv(entryIndex) >= 4001 And RecordStore.aiv(entryIndex) <= 5000 Then
                    score = score + 10
                ElseIf RecordStore.aiv(entryIndex) >= 5001 Then
                    score = score + 10
                End If
                '' star
                If RecordStore.aiw(entryIndex) >= 0 And RecordStore.aiw(entryIndex) <= 1000 Then
                    ' aiw adds 2 to 10; 3500 falls in 3001 to 3800 and adds 9.
                    score = score + 2
                ElseIf RecordStore.aiw(entryIndex) >= 1001 And RecordStore.aiw(entryIndex) <= 1500 Then
                    score = score + 5
                ElseIf RecordStore.aiw(entryIndex) >= 1501 And RecordStore.aiw(entryIndex) <= 2200 Then
                    score = score + 6
                ElseIf RecordStore.aiw(entryIndex) >= 2201 And RecordStore.aiw(entryIndex) <= 3000 Then
                    score = score + 7
                ElseIf RecordStore.aiw(entryIndex) >= 3001 And RecordStore.aiw(entryIndex) <= 3800 Then
                    score = score + 9
                ElseIf RecordStore.aiw(entryIndex) >= 3801 And RecordStore.aiw(entryIndex) <= 4500 Then
                    score = score + 9
                ElseIf RecordStore.aiw(entryIndex) >= 4501 Then
                    score = score + 10
                End If
            ElseIf averageSkill >= 81 And averageSkill <= 100 Then
                '''RELEVANT WORK EXPERIENCE  
                If RecordStore.aix(entryIndex) >= 0 And RecordStore.aix(entryIndex) <= 50000 Then
                    ' Top band, averageSkill 81 to 100. Points start low and rise steeply: aix
                    ' 300000 adds 50 here, against 71 in the middle band and 70 in the lowest.
                    score = score + 10
                ElseIf RecordStore.aix(entryIndex) >= 50001 And RecordStore.aix(entryIndex) <= 100000 Then
                    score = score + 20
                ElseIf RecordStore.aix(entryIndex) >= 100001 And RecordStore.aix(entryIndex) <= 250000 Then
                    score = score + 40
                ElseIf RecordStore.aix(entryIndex) >= 250001 And RecordStore.aix(entryIndex) <= 500000 Then
                    score = score + 50
                ElseIf RecordStore.aix(entryIndex) >= 500001 And RecordStore.aix(entryIndex) <= 700000 Then
                    score = score + 60
                ElseIf RecordStore.aix(entryIndex) >= 700001 And RecordStore.aix(entryIndex) <= 900000 Then
                    score = score + 70
                ElseIf RecordStore.aix(entryIndex) >= 900001 Then
                    score = score + 75
                End If
                ''''kindergarten
                If RecordStore.aiy(entryIndex) >= 0 And RecordStore.aiy(entryIndex) <= 50000 Then
                    ' aiy adds 10 to 75; 600000 falls in 500001 to 700000 and adds 65.
                    score = score + 10
                ElseIf RecordStore.aiy(entryIndex) >= 50001 And RecordStore.aiy(entryIndex) <= 100000 Then
                    score = score + 20
                ElseIf RecordStore.aiy(entryIndex) >= 100001 And RecordStore.aiy(entryIndex) <= 250000 Then
                    score = score + 40
                ElseIf RecordStore.aiy(entryIndex) >= 250001 And RecordStore.aiy(entryIndex) <= 500000 Then
                    score = score + 50
                ElseIf RecordStore.aiy(entryIndex) >= 500001 And RecordStore.aiy(entryIndex) <= 700000 Then
                    score = score + 65
                ElseIf RecordStore.aiy(entryIndex) >= 700001 And RecordStore.aiy(entryIndex) <= 900000 Then
                    score = score + 70
                ElseIf RecordStore.aiy(entryIndex) >= 900001 Then
                    score = score + 75
                End If
                '''healthcare
                If RecordStore.aiz(entryIndex) >= 0 And RecordStore.aiz(entryIndex) <= 50000 Then
                    ' aiz adds 5 to 45; 100000 falls in 90001 to 140000 and adds 20.
                    score = score + 5
                ElseIf RecordStore.aiz(entryIndex) >= 50001 And RecordStore.aiz(entryIndex) <= 90000 Then
                    score = score + 10
                ElseIf RecordStore.aiz(entryIndex) >= 90001 And RecordStore.aiz(entryIndex) <= 140000 Then
                    score = score + 20
                ElseIf RecordStore.aiz(entryIndex) >= 140001 And RecordStore.aiz(entryIndex) <= 170000 Then
                    score = score + 30
                ElseIf RecordStore.aiz(entryIndex) >= 170001 And RecordStore.aiz(entryIndex) <= 200000 Then
                    score = score + 35
                ElseIf RecordStore.aiz(entryIndex) >= 200001 And RecordStore.aiz(entryIndex) <= 220000 Then
                    score = score + 40
                ElseIf RecordStore.aiz(entryIndex) >= 220001 Then
                    score = score + 45
                End If
                '' Hotels
                If RecordStore.aja(entryIndex) >= 0 And RecordStore.aja(entryIndex) <= 50000 Then
                    ' aja adds 10 to 75; 420000 falls in 400001 to 450000 and adds 65.
                    score = score + 10
                ElseIf RecordStore.aja(entryIndex) >= 50001 And RecordStore.aja(entryIndex) <= 100000 Then
                    score = score + 20
                ElseIf RecordStore.aja(entryIndex) >= 100001 And RecordStore.aja(entryIndex) <= 200000 Then
                    score = score + 30
                ElseIf RecordStore.aja(entryIndex) >= 200001 And RecordStore.aja(entryIndex) <= 300000 Then
                    score = score + 40
                ElseIf RecordStore.aja(entryIndex) >= 300001 And RecordStore.aja(entryIndex) <= 400000 Then
                    score = score + 50
                ElseIf RecordStore.aja(entryIndex) >= 400001 And RecordStore.aja(entryIndex) <= 450000 Then
                    score = score + 65
                ElseIf RecordStore.aja(entryIndex) >= 450001 Then
                    score = score + 75
                End If
                ' ait adds 2 to 15; 3000 falls in 2001 to 4000 and adds 8.
                If RecordStore.ait(entryIndex) >= 0 And RecordStore.ait(entryIndex) <= 1000 Then
                    score = score + 2
                ElseIf RecordStore.ait(entryIndex) >= 1001 And RecordStore.ait(entryIndex) <= 2000 Then
                    score = score + 5
                ElseIf RecordStore.ait(entryIndex) >= 2001 And RecordStore.ait(entryIndex) <= 4000 Then
                    score = score + 8
                ElseIf RecordStore.ait(entryIndex) >= 4001 And RecordStore.ait(entryIndex) <= 6000 Then
                    score = score + 10
                ElseIf RecordStore.ait(entryIndex) >= 6001 And RecordStore.ait(entryIndex) <= 7000 Then
                    score = score + 12
                ElseIf RecordStore.ait(entryIndex) >= 7001 And RecordStore.ait(entryIndex) <= 9000 Then
                    score = score + 13
                ElseIf RecordStore.ait(entryIndex) >= 9001 Then
                    score = score + 15
                End If
                ''''primary care
                If RecordStore.aiu(entryIndex) >= 0 And RecordStore.aiu(entryIndex) <= 400 Then
                    ' aiu adds 1 to 8; 1500 falls in 1401 to 1600 and adds 6.
                    score = score + 1
                ElseIf RecordStore.aiu(entryIndex) >= 401 And RecordStore.aiu(entryIndex) <= 750 Then
                    score = score + 2
                ElseIf RecordStore.aiu(entryIndex) >= 751 And RecordStore.aiu(entryIndex) <= 1000 Then
                    score = score + 4
                ElseIf RecordStore.aiu(entryIndex) >= 1001 And RecordStore.aiu(entryIndex) <= 1400 Then
                    score = score + 5
                ElseIf RecordStore.aiu(entryIndex) >= 1401 And RecordStore.aiu(entryIndex) <= 1600 Then
                    score = score + 6
                ElseIf RecordStore.aiu(entryIndex) >= 1601 And RecordStore.aiu(entryIndex) <= 1800 Then
                    score = score + 7
                ElseIf RecordStore.aiu(entryIndex) >= 1801 Then
                    score = score + 8
                End If
                '' luxurious
                If RecordStore.aiv(entryIndex) >= 0 And RecordStore.aiv(entryIndex) <= 1000 Then
                    ' aiv adds 1 to 10; 3000 falls in 2501 to 3200 and adds 6.
                    score = score + 1
                ElseIf RecordStore.aiv(entryIndex) >= 1001 And RecordStore.aiv(entryIndex) <= 1800 Then
                    score = score + 2
                ElseIf RecordStore.aiv(entryIndex) >= 1801 And RecordStore.aiv(entryIndex) <= 2500 Then
                    score = score + 4
                ElseIf RecordStore.aiv(entryIndex) >= 2501 And RecordStore.aiv(entryIndex) <= 3200 Then
                    score = score + 6
                ElseIf RecordStore.aiv(entryIndex) >= 3201 And RecordStore.aiv(entryIndex) <= 4000 Then
                    score = score + 7
                ElseIf RecordStore.aiv(entryIndex) >= 4001 And RecordStore.aiv(entryIndex) <= 5000 Then
                    score = score + 8
                ElseIf RecordStore.aiv(entryIndex) >= 5001 Then
                    score = score + 10
                End If
                ' star
                If RecordStore.aiw(entryIndex) >= 0 And RecordStore.aiw(entryIndex) <= 1000 Then
                    ' aiw gives 0 up to 1000, the only range in the eight skill tables that adds
                    ' nothing; 4000 falls in 3801 to 4500 and adds 9.
                    score = score + 0
                ElseIf RecordStore.aiw(entryIndex) >= 1001 And RecordStore.aiw(entryIndex) <= 1500 Then
                    score = score + 1
                ElseIf RecordStore.aiw(entryIndex) >= 1501 And RecordStore.aiw(entryIndex) <= 2200 Then
                    score = score + 3
                ElseIf RecordStore.aiw(entryIndex) >= 2201 And RecordStore.aiw(entryIndex) <= 3000 Then
                    score = score + 5
                ElseIf RecordStore.aiw(entryIndex) >= 3001 And RecordStore.aiw(entryIndex) <= 3800 Then
                    score = score + 7
                ElseIf RecordStore.aiw(entryIndex) >= 3801 And RecordStore.aiw(entryIndex) <= 4500 Then
                    score = score + 9
                ElseIf RecordStore.aiw(entryIndex) >= 4501 Then
                    score = score + 10
                End If
            End If
            '''' low cg
            If RecordStore.ajb(entryIndex) >= 0 And RecordStore.ajb(entryIndex) <= 20 Then
                ' The tables from here on run for every entry whatever averageSkill was, so an
                ' entry with no experience points still collects them. ajb carries the most weight
                ' of the four: 85 falls in 81 to 90 and adds 210, and 96 or more adds 245.
                score = score + 20
            ElseIf RecordStore.ajb(entryIndex) >= 21 And RecordStore.ajb(entryIndex) <= 40 Then
                score = score + 50
            ElseIf RecordStore.ajb(entryIndex) >= 41 And RecordStore.ajb(entryIndex) <= 60 Then
                score = score + 75
            ElseIf RecordStore.ajb(entryIndex) >= 61 And RecordStore.ajb(entryIndex) <= 80 Then
                score = score + 150
            ElseIf RecordStore.ajb(entryIndex) >= 81 And RecordStore.ajb(entryIndex) <= 90 Then
                score = score + 210
            ElseIf RecordStore.ajb(entryIndex) >= 91 And RecordStore.ajb(entryIndex) <= 95 Then
                score = score + 235
            ElseIf RecordStore.ajb(entryIndex) >= 96 Then
                score = score + 245
            End If
            ' ajc adds 45 to 200; 50 falls in 41 to 60 and adds 100.
            If RecordStore.ajc(entryIndex) >= 0 And RecordStore.ajc(entryIndex) <= 20 Then
                score = score + 45
            ElseIf RecordStore.ajc(entryIndex) >= 21 And RecordStore.ajc(entryIndex) <= 40 Then
                score = score + 65
            ElseIf RecordStore.ajc(entryIndex) >= 41 And RecordStore.ajc(entryIndex) <= 60 Then
                score = score + 100
            ElseIf RecordStore.ajc(entryIndex) >= 61 And RecordStore.ajc(entryIndex) <= 80 Then
                score = score + 140
            ElseIf RecordStore.ajc(entryIndex) >= 81 And RecordStore.ajc(entryIndex) <= 90 Then
                score = score + 165
            ElseIf RecordStore.ajc(entryIndex) >= 91 And RecordStore.ajc(entryIndex) <= 95 Then
                score = score + 180
            ElseIf RecordStore.ajc(entryIndex) >= 96 Then
                score = score + 200
            End If
            ' ajd adds 35 to 220; 93 falls in 91 to 95 and adds 200.
            If RecordStore.ajd(entryIndex) >= 0 And RecordStore.ajd(entryIndex) <= 20 Then
                score = score + 35
            ElseIf RecordStore.ajd(entryIndex) >= 21 And RecordStore.ajd(entryIndex) <= 40 Then
                score = score + 75
            ElseIf RecordStore.ajd(entryIndex) >= 41 And RecordStore.ajd(entryIndex) <= 60 Then
                score = score + 100
            ElseIf RecordStore.ajd(entryIndex) >= 61 And RecordStore.ajd(entryIndex) <= 80 Then
                score = score + 140
            ElseIf RecordStore.ajd(entryIndex) >= 81 And RecordStore.ajd(entryIndex) <= 90 Then
                score = score + 165
            ElseIf RecordStore.ajd(entryIndex) >= 91 And RecordStore.ajd(entryIndex) <= 95 Then
                score = score + 200
            ElseIf RecordStore.ajd(entryIndex) >= 96 Then
                score = score + 220
            End If
            '''IF SELECTED
            If RecordStore.ajf(entryIndex) = True Then
                ' A True ajf gives the same 180 as the top aje range, whatever aje holds. The
                ' day-28 close clears ajf, so after a close the aje table decides these points.
                score = score + 180
            Else
                ' aje adds 50 to 180 when ajf is False; 70 falls in 61 to 80 and adds 120, and a
                ' negative value adds nothing.
                If RecordStore.aje(entryIndex) >= 0 And RecordStore.aje(entryIndex) <= 20 Then
                    score = score + 50
                ElseIf RecordStore.aje(entryIndex) >= 21 And RecordStore.aje(entryIndex) <= 40 Then
                    score = score + 75
                ElseIf RecordStore.aje(entryIndex) >= 41 And RecordStore.aje(entryIndex) <= 60 Then
                    score = score + 100
                ElseIf RecordStore.aje(entryIndex) >= 61 And RecordStore.aje(entryIndex) <= 80 Then
                    score = score + 120
                ElseIf RecordStore.aje(entryIndex) >= 81 And RecordStore.aje(entryIndex) <= 90 Then
                    score = score + 140
                ElseIf RecordStore.aje(entryIndex) >= 91 And RecordStore.aje(entryIndex) <= 95 Then
                    score = score + 160
                ElseIf RecordStore.aje(entryIndex) >= 96 Then
                    score = score + 180
                End If
            End If

            ''' Budget
            Select Case RecordStore.aik(entryIndex)
                ' Only these four exact aik values score; 800000 or any other figure adds 0,
                ' because the values are matched exactly, not by range.
                Case 1000000
                    score = score + 50
                Case 850000
                    score = score + 40
                Case 770000
                    score = score + 20
                Case 750000
                    score = score + 15
            End Select
            ' With no matching code this loop ends without adding category points, just as the
            ' branch lookup left branchIndex at 0.
            For markerIndex = 0 To RecordStore.MaxIndex
                If RecordStore.aho(entryIndex) = BatchProcessor.AccountCodes(markerIndex) Then
                    ' The four lines read the same element, CategoryScoresA(markerIndex, 0), so
                    ' categoryTotal ends up as 6.5 times that value: 3 + 2 + 1 + 0.5.
                    categoryTotal = categoryTotal + BatchProcessor.CategoryScoresA(markerIndex, 0) * 3
                    categoryTotal = categoryTotal + BatchProcessor.CategoryScoresA(markerIndex, 0) * 2
                    categoryTotal = categoryTotal + BatchProcessor.CategoryScoresA(markerIndex, 0) * 1
                    ' For a whole-number value, the half-weighted term is a Double, and storing
                    ' the sum in the Integer rounds ties to even. With a value of 5 the total is
                    ' 30 + 2.5 = 32.5, stored as 32, which adds 23. With 3 it is 18 + 1.5 = 19.5,
                    ' stored as 20, which adds 15.
                    categoryTotal = categoryTotal + (BatchProcessor.CategoryScoresA(markerIndex, 0) * 0.5)
                    ' The bands cover 0 to 100. A value of 15 gives 97.5, stored as 98, and adds
                    ' 55; a value of 16 gives 104, which matches no band.
                    If categoryTotal >= 0 And categoryTotal <= 10 Then
                        score = score + 5
                        Exit For
                    ElseIf categoryTotal >= 11 And categoryTotal <= 20 Then
                        score = score + 15
                        Exit For
                    ElseIf categoryTotal >= 21 And categoryTotal <= 30 Then
                        score = score + 20
                        Exit For
                    ElseIf categoryTotal >= 31 And categoryTotal <= 40 Then
                        score = score + 23
                        Exit For
                    ElseIf categoryTotal >= 41 And categoryTotal <= 50 Then
                        score = score + 25
                        Exit For
                    ElseIf categoryTotal >= 51 And categoryTotal <= 60 Then
                        score = score + 28
                        Exit For
                    ElseIf categoryTotal >= 61 And categoryTotal <= 70 Then
                        score = score + 32
                        Exit For
                    ElseIf categoryTotal >= 71 And categoryTotal <= 80 Then
                        score = score + 35
                        Exit For
                    ElseIf categoryTotal >= 81 And categoryTotal <= 90 Then
                        score = score + 45
                        Exit For
                    ElseIf categoryTotal >= 91 And categoryTotal <= 95 Then
                        score = score + 52
                        Exit For
                    ElseIf categoryTotal >= 96 And categoryTotal <= 100 Then
                        score = score + 55
                        Exit For
                    End If
                    ' Reached only when categoryTotal is below 0 or above 100; it leaves the loop
                    ' without adding points.
                    Exit For
                End If
            Next
            lowRoll = ScoreHelpers.RandomBetween(40, 150)
            highRoll = ScoreHelpers.RandomBetween(lowRoll, 150)
            ' Reset before the day bands, so a dayCount of 5 or less, including 0 and negatives,
            ' gives a rate of 0.
            ratePercent = 0
            ' Each dayCount band draws the rate from its own range; for example, dayCount 13 draws
            ' between 25 and 35. The ranges rise with the day count and go from 55 to 65 at
            ' dayCount 24 straight to 78 to 85 at dayCount 25.
            If dayCount > 5 And dayCount <= 7 Then
                ratePercent = ScoreHelpers.RandomBetween(8, 12)
            ElseIf dayCount > 7 And dayCount <= 9 Then
                ratePercent = ScoreHelpers.RandomBetween(12, 16)
            ElseIf dayCount > 9 And dayCount <= 12 Then
                ratePercent = ScoreHelpers.RandomBetween(16, 25)
            ElseIf dayCount > 12 And dayCount <= 15 Then
                ratePercent = ScoreHelpers.RandomBetween(25, 35)
            ElseIf dayCount > 15 And dayCount <= 18 Then
                ratePercent = ScoreHelpers.RandomBetween(35, 40)
            ElseIf dayCount > 18 And dayCount <= 21 Then
                ratePercent = ScoreHelpers.RandomBetween(40, 55)
            ElseIf dayCount > 21 And dayCount <= 24 Then
                ratePercent = ScoreHelpers.RandomBetween(55, 65)
            ElseIf dayCount > 24 And dayCount <= 26 Then
                ratePercent = ScoreHelpers.RandomBetween(78, 85)
            ElseIf dayCount > 26 And dayCount <= 28 Then
                ratePercent = ScoreHelpers.RandomBetween(85, 95)
            ElseIf dayCount > 28 Then
                ' Every call with dayCount above 28 runs ApplyScoreTotals and the two-argument
                ' HostNameTables.dr before akg is tested, so both also run on the call that closes
                ' the entry and exits.
                ScoreHelpers.ApplyScoreTotals(entryIndex, 2)
                HostNameTables.dr(RecordStore.aid(entryIndex), RecordStore.aib(entryIndex))
                ' With akg False the entry is closed. alj is set True, ajf and akh are cleared, AddClosing
                ' is called, and Exit Sub leaves before any payout. No amount is booked and AlbumDaySales
                ' keeps the previous call's value. The Finally block still runs.
                If RecordStore.akg(entryIndex) = False Then
                    ratePercent = 100
                    RecordStore.akg(entryIndex) = False
                    RecordStore.akh(entryIndex) = 0
                    RecordStore.alj(entryIndex) = True
                    RecordStore.ajf(entryIndex) = False
                    HostNameTables.AddClosing(entryIndex)
                    Exit Sub
                Else
                    ' With akg True, akh counts down by one on each call past day 28. At 0 or
                    ' below the entry closes with the same flag changes as the akg False path, but
                    ' without Exit Sub, so this call still pays out. Neither sub-branch sets
                    ' ratePercent, so the payout uses 0. With akh at 2, the next call leaves 1,
                    ' the one after leaves 0, and the third closes.
                    If RecordStore.akh(entryIndex) <= 0 Then
                        RecordStore.akg(entryIndex) = False
                        RecordStore.akh(entryIndex) = 0
                        RecordStore.ajf(entryIndex) = False
                        RecordStore.alj(entryIndex) = True
                        HostNameTables.AddClosing(entryIndex)
                    ElseIf RecordStore.akh(entryIndex) > 0 Then
                        RecordStore.akh(entryIndex) = RecordStore.akh(entryIndex) - 1
                    End If
                End If
            End If
            ' productStatus must equal one of the four APIS constants. Any other value books
            ' nothing: total stays 0, so AlbumDaySales is set to 0 and AlbumSalesTotal is unchanged.
            Select Case productStatus
                Case APIS.Product_in_stock
                    '<- daily wage in ONLINE
                    For i = 0 To RecordStore.ta
                        ' The four lookup loops run in order (ud/ue, retired artists, zf, retired
                        ' bands), and a match in one loop does not stop the next. A later match
                        ' overwrites tableName, employeeIndex and tierKind and adds its points on
                        ' top, so a name found in two lists scores twice and books to the last
                        ' list. Here aib must equal ud and ue joined by one space.
                        If RecordStore.aib(entryIndex) = RecordStore.ud(i) + " " + RecordStore.ue(i) Then
                            tableName = DB.Emp
                            employeeIndex = i
                            tierKind = 1
                            ' LookupScore's second argument is 1 for the two DB.Emp lists and 2
                            ' for the two DB.OUEm lists, and its third equals the tierKind set
                            ' just above. The status constant is passed as well, and these lookups
                            ' are the only points in the score that depend on productStatus.
                            score = score + LookupScore(1, 1, 1, i, APIS.Product_in_stock)
                            ' LookupTableValue gets this list's uk value; the other three loops
                            ' pass RetiredArtistGenres, zg and atp from their matched row instead.
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.uk(i), APIS.Product_in_stock)
                            Exit For
                        End If
                    Next
                    ' The upper limit is a fixed 1000, not a stored count. RetiredArtistFirstNames and are must hold
                    ' at least 1001 entries; otherwise the IndexOutOfRangeException ends the whole
                    ' call in the Catch with no payout booked.
                    For i = 0 To 1000
                        If RecordStore.aib(entryIndex) = RecordStore.RetiredArtistFirstNames(i) + " " + RecordStore.are(i) Then
                            tableName = DB.Emp
                            employeeIndex = i
                            ' The retired-artist list sets tierKind 2 but keeps DB.Emp, so its
                            ' money lands in asw and ate rather than xb and xj.
                            tierKind = 2
                            score = score + LookupScore(1, 1, 2, i, APIS.Product_in_stock)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.RetiredArtistGenres(i), APIS.Product_in_stock)
                            Exit For
                        End If
                    Next
                    '<- daily wage in OFFLINE
                    For i = 0 To RecordStore.tb
                        ' zf is compared with aib as a whole, without the space-joined pair used
                        ' by the first two loops.
                        If RecordStore.aib(entryIndex) = RecordStore.zf(i) Then
                            tableName = DB.OUEm
                            employeeIndex = i
                            tierKind = 1
                            score = score + LookupScore(1, 2, 1, i, APIS.Product_in_stock)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.zg(i), APIS.Product_in_stock)
                            Exit For
                        End If
                    Next
                    ' Likewise RetiredBandNames has a fixed limit of 250 and must hold at least 251 entries.
                    For i = 0 To 250
                        ' RetiredBandNames is also compared directly; a match here sets DB.OUEm
                        ' with tierKind 2 and books to aus and ava.
                        If RecordStore.aib(entryIndex) = RecordStore.RetiredBandNames(i) Then
                            tableName = DB.OUEm
                            employeeIndex = i
                            tierKind = 2
                            score = score + LookupScore(1, 2, 2, i, APIS.Product_in_stock)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.atp(i), APIS.Product_in_stock)
                            Exit For
                        End If
                    Next
                    '''''''''''''BASE SALARY 
                    If score >= 0 And score <= 50 Then
                        ' Each band rolls a base amount and a share of 35 to 45 percent, then
                        ' splits it the same way. Before the employee lookups the score is at most
                        ' 1263 (313 experience + 845 performance + 50 budget + 55 category). Bands
                        ' above that are only reached through LookupScore and LookupTableValue. A
                        ' score below 0 or above 2100 matches no band: netAmount and cutAmount
                        ' stay 0, the running totals add nothing, and Chart5Figure is set to 0.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        ' Every band repeats the same steps in this order: draw a share, draw a
                        ' base amount, subtract CalculateBonus, split by the share, replace the
                        ' net with ReturnToPool, reduce the cut by ratePercent, pass it through
                        ' ApplyRateDiscount, and report the band to HostNameTables.dr. Each band
                        ' holds its own copy of these steps, so a change made in one band does not
                        ' reach the others or the other status cases.
                        amount = ScoreHelpers.RandomBetween(1000, 3000) 'Step_1 
                        ' CalculateBonus receives levelValue, the freshly drawn amount,
                        ' branchIndex and a string from StringDecoder.GetString. Whatever it
                        ' returns is subtracted, so a positive result lowers the base before the
                        ' split. The worked amounts in the bands take this result as 0.
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        ' A Long times an Integer divided with / gives a Double, which is stored
                        ' in the Long with ties rounded to even. With amount 2000 and share 40 the
                        ' cut is 800; with 1030 and share 35 it is 360.5, stored as 360.
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        ' ReturnToPool has just replaced netAmount, after receiving the whole
                        ' post-bonus amount and ratePercent. The cut is reduced here by the same
                        ' percent: a cut of 800 at rate 10 becomes 720. The highest upper bound
                        ' the day bands pass for the rate is 95, and the 100 set on the closing
                        ' path is followed by Exit Sub, so part of the cut always remains before
                        ' ApplyRateDiscount.
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        ' ApplyRateDiscount receives the entry and the already reduced cut; its
                        ' return value is the cut that is booked below and handed to
                        ' SettleRewards.
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        ' amount now equals the figure later stored as total; the booking code
                        ' reads netAmount and cutAmount, not amount.
                        amount = netAmount + cutAmount
                        ' The fifth argument is the band number, 1 here and higher in each later
                        ' band, followed by this call's ratePercent and the status constant; the 2
                        ' in second place matches the 2 passed to SettleRewards and
                        ' TrackPeakValues.
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 1, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 51 And score <= 100 Then
                        ' Score 51 to 100 draws the base between 2000 and 5000. With 4000 and
                        ' share 42 the cut is 1680; at rate 12 it becomes 1680 - 201.6 = 1478.4,
                        ' stored as 1478.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2000, 5000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 2, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 101 And score <= 200 Then
                        ' Score 101 to 200 draws 3500 to 6000. With 5000 and share 38 the cut is
                        ' 1900; at a dayCount of 5 or less the rate is 0, and ApplyRateDiscount
                        ' receives the full 1900.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(3500, 6000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 3, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 201 And score <= 300 Then
                        ' Score 201 to 300 draws 4500 to 7000. With 4510 and share 45 the cut is
                        ' 2029.5, which rounds to the even 2030.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(4500, 7000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 4, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 301 And score <= 400 Then
                        ' Score 301 to 400 draws 5500 to 8000. With 8000 and share 35 the cut is
                        ' 2800; at rate 25 it becomes 2100.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(5500, 8000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 5, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 401 And score <= 500 Then
                        ' Score 401 to 500 draws 5500 to 10000, the same floor as the band below,
                        ' so a higher score can still draw a smaller base. With 10000 and share 40
                        ' the cut is 4000; at rate 16 it becomes 3360.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(5500, 10000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 6, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 501 And score <= 600 Then
                        ' Score 501 to 600 draws 7500 to 11000. With 7500 and share 43 the cut is
                        ' 3225; at rate 55 it becomes 3225 - 1773.75 = 1451.25, stored as 1451.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(7500, 11000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 7, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 601 And score <= 700 Then
                        ' Score 601 to 700 draws 10000 to 18000. With 12345 and share 37 the cut
                        ' is 4567.65, stored as 4568.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(10000, 18000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 8, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 701 And score <= 800 Then
                        ' Score 701 to 800 draws 15000 to 25000. With 20000 and share 40 the cut
                        ' is 8000; at rate 85 only 1200 is kept.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(15000, 25000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 9, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 801 And score <= 900 Then
                        ' Score 801 to 900 draws 17500 to 25000, so its ceiling equals that of the
                        ' band below. With 17500 and share 36 the cut is 6300.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(17500, 25000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 10, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 901 And score <= 1000 Then
                        ' Score 901 to 1000 draws 20000 to 28000. With 25000 and share 44 the cut
                        ' is 11000; at rate 8 it becomes 10120.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(20000, 28000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 11, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1001 And score <= 1100 Then
                        ' Score 1001 to 1100 draws 26000 to 35000. With 30000 and share 35 the cut
                        ' is 10500; at rate 95 only 525 reaches ApplyRateDiscount.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(26000, 35000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 12, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1101 And score <= 1200 Then
                        ' Score 1101 to 1200 draws 35000 to 45000. With 40000 and share 45 the cut
                        ' is 18000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(35000, 45000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 13, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1201 And score <= 1300 Then
                        ' Score 1201 to 1300 draws 40000 to 65000; this band holds the highest
                        ' score possible before the employee lookups add points. With 50000 and
                        ' share 39 the cut is 19500; at rate 65 it becomes 6825.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(40000, 65000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 14, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1301 And score <= 1500 Then
                        ' Score 1301 to 1500 is one band, 200 points wide, and draws 100000 to
                        ' 200000, well above the 65000 ceiling below it. With 150000 and share 40
                        ' the cut is 60000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(100000, 200000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 15, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1501 And score <= 1600 Then
                        ' Score 1501 to 1600 draws 150000 to 350000, which overlaps the band
                        ' below. With 200000 and share 35 the cut is 70000; at rate 30 it becomes
                        ' 49000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(150000, 350000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 17, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1601 And score <= 1700 Then
                        ' Score 1601 to 1700 draws 250000 to 420000. With 300000 and share 42 the
                        ' cut is 126000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(250000, 420000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 18, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1701 And score <= 1750 Then
                        ' From here on the bands are 50 points wide. Score 1701 to 1750 draws
                        ' 270000 to 450000; with 400000 and share 38 the cut is 152000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(270000, 450000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 19, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1751 And score <= 1800 Then
                        ' Score 1751 to 1800 draws 350000 to 550000. With 500000 and share 45 the
                        ' cut is 225000; at rate 40 it becomes 135000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(350000, 550000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 20, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1801 And score <= 1850 Then
                        ' Score 1801 to 1850 draws 550000 to 750000. With 600000 and share 36 the
                        ' cut is 216000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(550000, 750000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 21, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1851 And score <= 1900 Then
                        ' Score 1851 to 1900 draws 750000 to 1000000. With 900000 and share 41 the
                        ' cut is 369000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(750000, 1000000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 22, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1901 And score <= 1950 Then
                        ' Score 1901 to 1950 draws 1250000 to 2000000, so its floor sits above the
                        ' whole range of the band below. With 1500000 and share 40 the cut is
                        ' 600000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(1250000, 2000000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 23, ratePercent, APIS.Product_in_stock)
                    ElseIf score >= 1951 And score <= 2100 Then
                        ' Score 1951 to 2100 is the top in-stock band, 150 points wide, and draws
                        ' 2000000 to 3000000. With 2500000 and share 37 the cut is 925000; at rate
                        ' 90 only 92500 is kept.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2000000, 3000000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_in_stock, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 24, ratePercent, APIS.Product_in_stock)
                    End If
                    ' Runs whether or not a band matched; with no band the cut passed is 0. It
                    ' receives the cut after ApplyRateDiscount, the same value that is added to
                    ' the chart and employee totals next.
                    SettleRewards(2, entryIndex, cutAmount, APIS.Product_in_stock)
                    ' In-stock running totals for the entry: Chart5CutTotal adds up cuts and Chart5NetTotal adds up net
                    ' amounts. Chart5Figure holds only this call's sum and is replaced on every call.
                    RecordStore.Chart5CutTotal(entryIndex) = RecordStore.Chart5CutTotal(entryIndex) + cutAmount
                    RecordStore.Chart5NetTotal(entryIndex) = RecordStore.Chart5NetTotal(entryIndex) + netAmount
                    RecordStore.Chart5Figure(entryIndex) = netAmount + cutAmount
                    ' total equals the Chart5Figure just stored. It is the amount the branch
                    ' counter below receives, and the amount AlbumDaySales and AlbumSalesTotal
                    ' take after the Select.
                    total = cutAmount + netAmount
                    ' Called after this call's chart totals are written and before the employee
                    ' and branch totals, with aid (the field that chose the skill arrays) and the
                    ' branch found at the start.
                    BatchProcessor.TrackPeakValues(2, entryIndex, branchIndex, RecordStore.aid(entryIndex))
                    ' tierKind and tableName choose one of four array pairs: the net goes into the
                    ' first array and the cut into the second, at employeeIndex. A match on zf row
                    ' 3, for example, adds the net to abh(3) and the cut to abp(3). With tierKind
                    ' 0 nothing is booked per employee.
                    If tierKind = 1 Then
                        If tableName = DB.Emp Then
                            RecordStore.xb(employeeIndex) = RecordStore.xb(employeeIndex) + netAmount
                            RecordStore.xj(employeeIndex) = RecordStore.xj(employeeIndex) + cutAmount
                        ElseIf tableName = DB.OUEm Then
                            RecordStore.abh(employeeIndex) = RecordStore.abh(employeeIndex) + netAmount
                            RecordStore.abp(employeeIndex) = RecordStore.abp(employeeIndex) + cutAmount
                        End If
                    ElseIf tierKind = 2 Then
                        If tableName = DB.Emp Then
                            RecordStore.asw(employeeIndex) = RecordStore.asw(employeeIndex) + netAmount
                            RecordStore.ate(employeeIndex) = RecordStore.ate(employeeIndex) + cutAmount
                        ElseIf tableName = DB.OUEm Then
                            RecordStore.aus(employeeIndex) = RecordStore.aus(employeeIndex) + netAmount
                            RecordStore.ava(employeeIndex) = RecordStore.ava(employeeIndex) + cutAmount
                        End If
                    End If
                    'Money Silver
                    BatchProcessor.UnitMagic(branchIndex) = BatchProcessor.UnitMagic(branchIndex) + total
                ' Cancelled uses the same score and split steps as in stock but a much lower
                ' amount table: 200 to 500 for a score of 0 to 50, against 1000 to 3000. It books
                ' into its own totals: Chart6CutTotal, Chart6NetTotal, Chart6Figure and UnitSpeed.
                Case APIS.Product_Cancelled
                    ' These lookups repeat the in-stock ones, passing APIS.Product_Cancelled to
                    ' LookupScore and LookupTableValue. score still holds everything added before
                    ' the Select, which is the same for all four cases.
                    For i = 0 To RecordStore.ta
                        If RecordStore.aib(entryIndex) = RecordStore.ud(i) + " " + RecordStore.ue(i) Then
                            tableName = DB.Emp
                            employeeIndex = i
                            tierKind = 1
                            score = score + LookupScore(1, 1, 1, i, APIS.Product_Cancelled)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.uk(i), APIS.Product_Cancelled)
                            Exit For
                        End If
                    Next
                    For i = 0 To 1000
                        If RecordStore.aib(entryIndex) = RecordStore.RetiredArtistFirstNames(i) + " " + RecordStore.are(i) Then
                            tableName = DB.Emp
                            employeeIndex = i
                            tierKind = 2
                            score = score + LookupScore(1, 1, 2, i, APIS.Product_Cancelled)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.RetiredArtistGenres(i), APIS.Product_Cancelled)
                            Exit For
                        End If
                    Next
                    '<- daily wage in OFFLINE
                    For i = 0 To RecordStore.tb
                        If RecordStore.aib(entryIndex) = RecordStore.zf(i) Then
                            tableName = DB.OUEm
                            employeeIndex = i
                            tierKind = 1
                            score = score + LookupScore(1, 2, 1, i, APIS.Product_Cancelled)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.zg(i), APIS.Product_Cancelled)
                            Exit For
                        End If
                    Next
                    For i = 0 To 250
                        If RecordStore.aib(entryIndex) = RecordStore.RetiredBandNames(i) Then
                            tableName = DB.OUEm
                            employeeIndex = i
                            tierKind = 2
                            score = score + LookupScore(1, 2, 2, i, APIS.Product_Cancelled)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.atp(i), APIS.Product_Cancelled)
                            Exit For
                        End If
                    Next
                    '''''''''''''BASE SALARY 
                    If score >= 0 And score <= 50 Then
                        ' Score 0 to 50 draws 200 to 500. With 300 and share 40 the cut is 120; at
                        ' rate 10 it becomes 108 before ApplyRateDiscount.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(200, 500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 1, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 51 And score <= 100 Then
                        ' Score 51 to 100 draws 500 to 1500. With 1500 and share 35 the cut is
                        ' 525.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(500, 1500) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 2, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 101 And score <= 200 Then
                        ' Score 101 to 200 draws 1000 to 2200. With 2200 and share 45 the cut is
                        ' 990.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(1000, 2200) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 3, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 201 And score <= 300 Then
                        ' Score 201 to 300 draws a narrow 2000 to 2700. With 2500 and share 38 the
                        ' cut is 950.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2000, 2700) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 4, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 301 And score <= 400 Then
                        ' Score 301 to 400 draws 2500 to 3500. With 3000 and share 42 the cut is
                        ' 1260; at rate 20 it becomes 1008.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2500, 3500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 5, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 401 And score <= 500 Then
                        ' Score 401 to 500 draws 2800 to 5500. With 5500 and share 44 the cut is
                        ' 2420.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2800, 5500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 6, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 501 And score <= 600 Then
                        ' Score 501 to 600 draws 3500 to 6500. With 4000 and share 35 the cut is
                        ' 1400.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(3500, 6500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 7, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 601 And score <= 700 Then
                        ' Score 601 to 700 draws 6000 to 7800. With 7000 and share 40 the cut is
                        ' 2800.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(6000, 7800) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 8, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 701 And score <= 800 Then
                        ' Score 701 to 800 draws 7000 to 9200. With 9000 and share 45 the cut is
                        ' 4050.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(7000, 9200) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 9, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 801 And score <= 900 Then
                        ' Score 801 to 900 draws 9000 to 11500. With 10000 and share 36 the cut is
                        ' 3600; at rate 50 it halves to 1800.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(9000, 11500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 10, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 901 And score <= 1000 Then
                        ' Score 901 to 1000 draws 10000 to 13500. With 13500 and share 40 the cut
                        ' is 5400.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(10000, 13500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 11, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1001 And score <= 1100 Then
                        ' Score 1001 to 1100 draws 12000 to 15500. With 15000 and share 37 the cut
                        ' is 5550.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(12000, 15500) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 12, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1101 And score <= 1200 Then
                        ' Score 1101 to 1200 draws 13500 to 17500. With 17500 and share 42 the cut
                        ' is 7350.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(13500, 17500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 13, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1201 And score <= 1300 Then
                        ' Score 1201 to 1300 draws 14500 to 19000. With 19000 and share 35 the cut
                        ' is 6650.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(14500, 19000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 14, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1301 And score <= 1400 Then
                        ' Unlike in stock, scores 1301 to 1500 are split into two bands here; 1301
                        ' to 1400 draws 15500 to 21000. With 20000 and share 41 the cut is 8200.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(15500, 21000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 15, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1401 And score <= 1500 Then
                        ' Score 1401 to 1500 draws 17000 to 24000 and reports band 16 to
                        ' HostNameTables.dr. With 24000 and share 45 the cut is 10800.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(17000, 24000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 16, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1501 And score <= 1600 Then
                        ' Score 1501 to 1600 draws 22000 to 35000. With 30000 and share 38 the cut
                        ' is 11400.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(22000, 35000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 17, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1601 And score <= 1700 Then
                        ' Score 1601 to 1700 draws 30000 to 47000. With 47000 and share 40 the cut
                        ' is 18800.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(30000, 47000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 18, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1701 And score <= 1750 Then
                        ' Score 1701 to 1750 draws 37000 to 65000. With 60000 and share 35 the cut
                        ' is 21000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(37000, 65000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 19, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1751 And score <= 1800 Then
                        ' Score 1751 to 1800 draws 50000 to 85000. With 80000 and share 43 the cut
                        ' is 34400.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(50000, 85000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 20, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1801 And score <= 1850 Then
                        ' Score 1801 to 1850 draws 65000 to 105000. With 100000 and share 39 the
                        ' cut is 39000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(65000, 105000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 21, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1851 And score <= 1900 Then
                        ' Score 1851 to 1900 draws 100000 to 150000. With 120000 and share 44 the
                        ' cut is 52800.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(100000, 150000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 22, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1901 And score <= 1950 Then
                        ' Score 1901 to 1950 draws 150000 to 250000. With 200000 and share 36 the
                        ' cut is 72000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(150000, 250000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 23, ratePercent, APIS.Product_Cancelled)
                    ElseIf score >= 1951 And score <= 2000 Then
                        ' The top cancelled band ends at 2000, so unlike in stock a score of 2001
                        ' or more books nothing here. Score 1951 to 2000 draws 350000 to 500000;
                        ' with 400000 and share 40 the cut is 160000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(350000, 500000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Cancelled, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 24, ratePercent, APIS.Product_Cancelled)
                    End If
                    ' As in stock, this runs even when no band matched, and then gets a cut of 0.
                    SettleRewards(2, entryIndex, cutAmount, APIS.Product_Cancelled)
                    ' Same bookkeeping as the in-stock case, into Chart6CutTotal, Chart6NetTotal and Chart6Figure. Chart6Figure is
                    ' replaced, not added to.
                    RecordStore.Chart6CutTotal(entryIndex) = RecordStore.Chart6CutTotal(entryIndex) + cutAmount
                    RecordStore.Chart6NetTotal(entryIndex) = RecordStore.Chart6NetTotal(entryIndex) + netAmount
                    RecordStore.Chart6Figure(entryIndex) = netAmount + cutAmount
                    ' total, the same as Chart6Figure, feeds UnitSpeed for the branch and the
                    ' album totals after the Select.
                    total = cutAmount + netAmount
                    ' Called with the same arguments as in stock, after the cancelled chart totals
                    ' are written.
                    BatchProcessor.TrackPeakValues(2, entryIndex, branchIndex, RecordStore.aid(entryIndex))
                    ' Cancelled money goes to xd and xl, abj and abr, asy and atg, or auu and avc,
                    ' net first and cut second, chosen by tierKind and tableName as in stock.
                    If tierKind = 1 Then
                        If tableName = DB.Emp Then
                            RecordStore.xd(employeeIndex) = RecordStore.xd(employeeIndex) + netAmount
                            RecordStore.xl(employeeIndex) = RecordStore.xl(employeeIndex) + cutAmount
                        ElseIf tableName = DB.OUEm Then
                            RecordStore.abj(employeeIndex) = RecordStore.abj(employeeIndex) + netAmount
                            RecordStore.abr(employeeIndex) = RecordStore.abr(employeeIndex) + cutAmount
                        End If
                    ElseIf tierKind = 2 Then
                        If tableName = DB.Emp Then
                            RecordStore.asy(employeeIndex) = RecordStore.asy(employeeIndex) + netAmount
                            RecordStore.atg(employeeIndex) = RecordStore.atg(employeeIndex) + cutAmount
                        ElseIf tableName = DB.OUEm Then
                            RecordStore.auu(employeeIndex) = RecordStore.auu(employeeIndex) + netAmount
                            RecordStore.avc(employeeIndex) = RecordStore.avc(employeeIndex) + cutAmount
                        End If
                    End If
                    'Money Freez
                    BatchProcessor.UnitSpeed(branchIndex) = BatchProcessor.UnitSpeed(branchIndex) + total
                ' Refund shares the cancelled amounts up to a score of 1300 and differs above
                ' that, e.g. 15500 to 24000 for 1301 to 1400. It books into Chart7CutTotal, Chart7NetTotal, Chart7Figure and
                ' UnitGold.
                Case APIS.Product_Refund
                    ' Lookups as in the other cases, now passing APIS.Product_Refund.
                    For i = 0 To RecordStore.ta
                        If RecordStore.aib(entryIndex) = RecordStore.ud(i) + " " + RecordStore.ue(i) Then
                            tableName = DB.Emp
                            employeeIndex = i
                            tierKind = 1
                            score = score + LookupScore(1, 1, 1, i, APIS.Product_Refund)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.uk(i), APIS.Product_Refund)
                            Exit For
                        End If
                    Next
                    For i = 0 To 1000
                        If RecordStore.aib(entryIndex) = RecordStore.RetiredArtistFirstNames(i) + " " + RecordStore.are(i) Then
                            tableName = DB.Emp
                            employeeIndex = i
                            tierKind = 2
                            score = score + LookupScore(1, 1, 2, i, APIS.Product_Refund)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.RetiredArtistGenres(i), APIS.Product_Refund)
                            Exit For
                        End If
                    Next
                    '<- daily wage in OFFLINE
                    For i = 0 To RecordStore.tb
                        If RecordStore.aib(entryIndex) = RecordStore.zf(i) Then
                            tableName = DB.OUEm
                            employeeIndex = i
                            tierKind = 1
                            score = score + LookupScore(1, 2, 1, i, APIS.Product_Refund)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.zg(i), APIS.Product_Refund)
                            Exit For
                        End If
                    Next
                    For i = 0 To 250
                        If RecordStore.aib(entryIndex) = RecordStore.RetiredBandNames(i) Then
                            tableName = DB.OUEm
                            employeeIndex = i
                            tierKind = 2
                            score = score + LookupScore(1, 2, 2, i, APIS.Product_Refund)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.atp(i), APIS.Product_Refund)
                            Exit For
                        End If
                    Next
                    '''''''''''''BASE SALARY 
                    If score >= 0 And score <= 50 Then
                        ' Bands up to a score of 1300 draw the same ranges as the cancelled case.
                        ' Score 0 to 50 draws 200 to 500; with 499 and share 37 the cut is 184.63,
                        ' stored as 185.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(200, 500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 1, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 51 And score <= 100 Then
                        ' Score 51 to 100 draws 500 to 1500. With 750 and share 42 the cut is 315.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(500, 1500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 2, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 101 And score <= 200 Then
                        ' Score 101 to 200 draws 1000 to 2200. With 1250 and share 38 the cut is
                        ' 475.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(1000, 2200) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 3, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 201 And score <= 300 Then
                        ' Score 201 to 300 draws 2000 to 2700. With 2700 and share 35 the cut is
                        ' 945.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2000, 2700) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 4, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 301 And score <= 400 Then
                        ' Score 301 to 400 draws 2500 to 3500. With 3500 and share 44 the cut is
                        ' 1540.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2500, 3500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 5, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 401 And score <= 500 Then
                        ' Score 401 to 500 draws 2800 to 5500. With 2800 and share 45 the cut is
                        ' 1260.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2800, 5500) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 6, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 501 And score <= 600 Then
                        ' Score 501 to 600 draws 3500 to 6500. With 6500 and share 40 the cut is
                        ' 2600.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(3500, 6500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 7, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 601 And score <= 700 Then
                        ' Score 601 to 700 draws 6000 to 7800. With 7800 and share 35 the cut is
                        ' 2730.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(6000, 7800) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 8, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 701 And score <= 800 Then
                        ' Score 701 to 800 draws 7000 to 9200. With 8000 and share 42 the cut is
                        ' 3360.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(7000, 9200) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 9, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 801 And score <= 900 Then
                        ' Score 801 to 900 draws 9000 to 11500. With 11500 and share 38 the cut is
                        ' 4370.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(9000, 11500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 10, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 901 And score <= 1000 Then
                        ' Score 901 to 1000 draws 10000 to 13500. With 12000 and share 45 the cut
                        ' is 5400.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(10000, 13500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 11, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1001 And score <= 1100 Then
                        ' Score 1001 to 1100 draws 12000 to 15500. With 14000 and share 36 the cut
                        ' is 5040.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(12000, 15500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 12, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1101 And score <= 1200 Then
                        ' Score 1101 to 1200 draws 13500 to 17500. With 16000 and share 40 the cut
                        ' is 6400.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(13500, 17500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 13, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1201 And score <= 1300 Then
                        ' Score 1201 to 1300 draws 14500 to 19000. With 18000 and share 43 the cut
                        ' is 7740.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(14500, 19000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 14, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1301 And score <= 1400 Then
                        ' The refund ceiling here is 24000, against 21000 for cancelled. With
                        ' 24000 and share 40 the cut is 9600.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(15500, 24000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 15, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1401 And score <= 1500 Then
                        ' Score 1401 to 1500 draws 19000 to 28000, above the cancelled range of
                        ' 17000 to 24000. With 28000 and share 35 the cut is 9800.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(19000, 28000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 16, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1501 And score <= 1600 Then
                        ' Score 1501 to 1600 draws a narrow 35000 to 40000. With 40000 and share
                        ' 45 the cut is 18000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(35000, 40000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 17, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1601 And score <= 1700 Then
                        ' Score 1601 to 1700 draws 40000 to 50000. With 45000 and share 38 the cut
                        ' is 17100.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(40000, 50000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 18, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1701 And score <= 1750 Then
                        ' Score 1701 to 1750 draws 47000 to 75000. With 75000 and share 40 the cut
                        ' is 30000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(47000, 75000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 19, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1751 And score <= 1800 Then
                        ' Score 1751 to 1800 draws 70000 to 105000. With 100000 and share 35 the
                        ' cut is 35000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(70000, 105000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 20, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1801 And score <= 1850 Then
                        ' Score 1801 to 1850 draws 105000 to 155000. With 150000 and share 42 the
                        ' cut is 63000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(105000, 155000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 21, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1851 And score <= 1900 Then
                        ' Score 1851 to 1900 draws 150000 to 250000. With 250000 and share 44 the
                        ' cut is 110000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(150000, 250000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 22, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1901 And score <= 1950 Then
                        ' Score 1901 to 1950 draws 300000 to 500000. With 500000 and share 36 the
                        ' cut is 180000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(300000, 500000)
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 23, ratePercent, APIS.Product_Refund)
                    ElseIf score >= 1951 And score <= 2000 Then
                        ' As in the cancelled case, the refund bands end at 2000. Score 1951 to
                        ' 2000 draws 500000 to 750000; with 750000 and share 40 the cut is 300000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(500000, 750000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 24, ratePercent, APIS.Product_Refund)
                    End If
                    ' Runs with a cut of 0 when no band matched, as in the other cases.
                    SettleRewards(2, entryIndex, cutAmount, APIS.Product_Refund)
                    ' Chart7CutTotal and Chart7NetTotal accumulate; Chart7Figure holds only this call's sum.
                    RecordStore.Chart7CutTotal(entryIndex) = RecordStore.Chart7CutTotal(entryIndex) + cutAmount
                    RecordStore.Chart7NetTotal(entryIndex) = RecordStore.Chart7NetTotal(entryIndex) + netAmount
                    RecordStore.Chart7Figure(entryIndex) = netAmount + cutAmount
                    ' total, equal to Chart7Figure, goes into UnitGold for the branch and into the
                    ' album totals after the Select.
                    total = cutAmount + netAmount
                    ' Called after the refund chart totals are written, with the same arguments as
                    ' in the other cases.
                    BatchProcessor.TrackPeakValues(2, entryIndex, branchIndex, RecordStore.aid(entryIndex))
                    ' Refund money goes to xh and xp, abn and abv, atc and atk, or auy and avg,
                    ' net first and cut second.
                    If tierKind = 1 Then
                        If tableName = DB.Emp Then
                            RecordStore.xh(employeeIndex) = RecordStore.xh(employeeIndex) + netAmount
                            RecordStore.xp(employeeIndex) = RecordStore.xp(employeeIndex) + cutAmount
                        ElseIf tableName = DB.OUEm Then
                            RecordStore.abn(employeeIndex) = RecordStore.abn(employeeIndex) + netAmount
                            RecordStore.abv(employeeIndex) = RecordStore.abv(employeeIndex) + cutAmount
                        End If
                    ElseIf tierKind = 2 Then
                        If tableName = DB.Emp Then
                            RecordStore.atc(employeeIndex) = RecordStore.atc(employeeIndex) + netAmount
                            RecordStore.atk(employeeIndex) = RecordStore.atk(employeeIndex) + cutAmount
                        ElseIf tableName = DB.OUEm Then
                            RecordStore.auy(employeeIndex) = RecordStore.auy(employeeIndex) + netAmount
                            RecordStore.avg(employeeIndex) = RecordStore.avg(employeeIndex) + cutAmount
                        End If
                    End If
                    BatchProcessor.UnitGold(branchIndex) = BatchProcessor.UnitGold(branchIndex) + total
                ' Return refund matches the cancelled and refund amounts up to a score of 800,
                ' then has its own ranges, e.g. 9000 to 10500 for 801 to 900 and 12000 to 12500
                ' for 1001 to 1100. It books into Chart8CutTotal, Chart8NetTotal, Chart8Figure and UnitLuck.
                Case APIS.Product_Return_Refund
                    ' Lookups as before, now passing APIS.Product_Return_Refund; the score built
                    ' before the Select is the same for all four cases.
                    For i = 0 To RecordStore.ta
                        If RecordStore.aib(entryIndex) = RecordStore.ud(i) + " " + RecordStore.ue(i) Then
                            tableName = DB.Emp
                            employeeIndex = i
                            tierKind = 1
                            score = score + LookupScore(1, 1, 1, i, APIS.Product_Return_Refund)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.uk(i), APIS.Product_Return_Refund)
                            Exit For
                        End If
                    Next
                    For i = 0 To 1000
                        If RecordStore.aib(entryIndex) = RecordStore.RetiredArtistFirstNames(i) + " " + RecordStore.are(i) Then
                            tableName = DB.Emp
                            employeeIndex = i
                            tierKind = 2
                            score = score + LookupScore(1, 1, 2, i, APIS.Product_Return_Refund)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.RetiredArtistGenres(i), APIS.Product_Return_Refund)
                            Exit For
                        End If
                    Next
                    '<- daily wage in OFFLINE
                    For i = 0 To RecordStore.tb
                        If RecordStore.aib(entryIndex) = RecordStore.zf(i) Then
                            tableName = DB.OUEm
                            employeeIndex = i
                            tierKind = 1
                            score = score + LookupScore(1, 2, 1, i, APIS.Product_Return_Refund)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.zg(i), APIS.Product_Return_Refund)
                            Exit For
                        End If
                    Next
                    For i = 0 To 250
                        If RecordStore.aib(entryIndex) = RecordStore.RetiredBandNames(i) Then
                            tableName = DB.OUEm
                            employeeIndex = i
                            tierKind = 2
                            score = score + LookupScore(1, 2, 2, i, APIS.Product_Return_Refund)
                            score = score + ScoreHelpers.LookupTableValue(RecordStore.atp(i), APIS.Product_Return_Refund)
                            Exit For
                        End If
                    Next
                    '''''''''''''BASE SALARY 
                    If score >= 0 And score <= 50 Then
                        ' Score 0 to 50 draws 200 to 500. With 201 and share 35 the cut is 70.35,
                        ' stored as 70.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(200, 500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 1, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 51 And score <= 100 Then
                        ' Score 51 to 100 draws 500 to 1500. With 1000 and share 45 the cut is
                        ' 450.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(500, 1500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 2, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 101 And score <= 200 Then
                        ' Score 101 to 200 draws 1000 to 2200. With 2000 and share 41 the cut is
                        ' 820.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(1000, 2200) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 3, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 201 And score <= 300 Then
                        ' Score 201 to 300 draws 2000 to 2700. With 2050 and share 38 the cut is
                        ' 779.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2000, 2700) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 4, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 301 And score <= 400 Then
                        ' Score 301 to 400 draws 2500 to 3500. With 2750 and share 40 the cut is
                        ' 1100.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2500, 3500) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 5, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 401 And score <= 500 Then
                        ' Score 401 to 500 draws 2800 to 5500. With 3300 and share 35 the cut is
                        ' 1155.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(2800, 5500) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 6, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 501 And score <= 600 Then
                        ' Score 501 to 600 draws 3500 to 6500. With 5000 and share 42 the cut is
                        ' 2100.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(3500, 6500) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 7, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 601 And score <= 700 Then
                        ' Score 601 to 700 draws 6000 to 7800. With 6500 and share 44 the cut is
                        ' 2860.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(6000, 7800) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 8, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 701 And score <= 800 Then
                        ' Score 701 to 800 draws 7000 to 9200, the last band that this case,
                        ' cancelled and refund all share. With 7500 and share 36 the cut is 2700.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(7000, 9200) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 9, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 801 And score <= 900 Then
                        ' The ceiling here is 10500, against 11500 in the cancelled and refund
                        ' cases. With 10500 and share 40 the cut is 4200.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(9000, 10500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 10, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 901 And score <= 1000 Then
                        ' Score 901 to 1000 draws 10000 to 11500. With 11000 and share 38 the cut
                        ' is 4180.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(10000, 11500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 11, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1001 And score <= 1100 Then
                        ' This range is only 500 wide, narrower than the bands on either side of
                        ' it. With 12500 and share 45 the cut is 5625.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(12000, 12500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 12, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1101 And score <= 1200 Then
                        ' Score 1101 to 1200 draws 13200 to 15500. With 15000 and share 35 the cut
                        ' is 5250.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(13200, 15500) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 13, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1201 And score <= 1300 Then
                        ' Score 1201 to 1300 draws 13500 to 17000. With 17000 and share 42 the cut
                        ' is 7140.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(13500, 17000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 14, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1301 And score <= 1400 Then
                        ' Score 1301 to 1400 draws 14500 to 21000. With 21000 and share 40 the cut
                        ' is 8400.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(14500, 21000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 15, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1401 And score <= 1500 Then
                        ' Score 1401 to 1500 draws 18000 to 25000. With 20000 and share 44 the cut
                        ' is 8800.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(18000, 25000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 16, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1501 And score <= 1600 Then
                        ' Score 1501 to 1600 draws 29000 to 38000. With 38000 and share 35 the cut
                        ' is 13300.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(29000, 38000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 17, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1601 And score <= 1700 Then
                        ' Score 1601 to 1700 draws 35000 to 50000. With 50000 and share 38 the cut
                        ' is 19000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(35000, 50000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 18, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1701 And score <= 1750 Then
                        ' Score 1701 to 1750 draws 42000 to 65000. With 65000 and share 40 the cut
                        ' is 26000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(42000, 65000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 19, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1751 And score <= 1800 Then
                        ' Score 1751 to 1800 draws 61000 to 75000. With 70000 and share 45 the cut
                        ' is 31500.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(61000, 75000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 20, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1801 And score <= 1850 Then
                        ' Score 1801 to 1850 draws 75000 to 105000. With 105000 and share 36 the
                        ' cut is 37800.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(75000, 105000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 21, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1851 And score <= 1900 Then
                        ' Score 1851 to 1900 draws 100000 to 150000. With 150000 and share 40 the
                        ' cut is 60000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(100000, 150000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 22, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1901 And score <= 1950 Then
                        ' Score 1901 to 1950 draws 200000 to 300000. With 300000 and share 42 the
                        ' cut is 126000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(200000, 300000) 'Step_1 
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 23, ratePercent, APIS.Product_Return_Refund)
                    ElseIf score >= 1951 And score <= 2000 Then
                        ' The top band ends at 2000 and draws 300000 to 400000, below the refund
                        ' range of 500000 to 750000. With 400000 and share 35 the cut is 140000.
                        sharePercent = ScoreHelpers.RandomBetween(35, 45)
                        amount = ScoreHelpers.RandomBetween(300000, 400000) 'Step_1
                        amount = amount - CalculateBonus(levelValue, amount, branchIndex, StringDecoder.GetString(1203323738))
                        cutAmount = amount * sharePercent / 100
                        netAmount = amount - cutAmount
                        ''''''''''''''''''''''Salary - Budget if level are Equals...
                        netAmount = ReturnToPool(entryIndex, amount, APIS.Product_Return_Refund, ratePercent)
                        cutAmount = cutAmount - cutAmount * ratePercent / 100
                        cutAmount = ApplyRateDiscount(entryIndex, cutAmount)
                        amount = netAmount + cutAmount
                        HostNameTables.dr(tierKind, 2, employeeIndex, tableName, 24, ratePercent, APIS.Product_Return_Refund)
                    End If
                    ' Runs with a cut of 0 when no band matched.
                    SettleRewards(2, entryIndex, cutAmount, APIS.Product_Return_Refund)
                    ' Chart8CutTotal and Chart8NetTotal accumulate; Chart8Figure holds only this call's sum.
                    RecordStore.Chart8CutTotal(entryIndex) = RecordStore.Chart8CutTotal(entryIndex) + cutAmount
                    RecordStore.Chart8NetTotal(entryIndex) = RecordStore.Chart8NetTotal(entryIndex) + netAmount
                    RecordStore.Chart8Figure(entryIndex) = netAmount + cutAmount
                    ' total, equal to Chart8Figure, goes into UnitLuck for the branch and into the
                    ' album totals.
                    total = cutAmount + netAmount
                    ' Called after the return-refund chart totals are written, with the same
                    ' arguments as in the other cases.
                    BatchProcessor.TrackPeakValues(2, entryIndex, branchIndex, RecordStore.aid(entryIndex))
                    ' Return-refund money goes to xf and xn, abl and abt, ata and ati, or auw and
                    ' ave, net first and cut second.
                    If tierKind = 1 Then
                        If tableName = DB.Emp Then
                            RecordStore.xf(employeeIndex) = RecordStore.xf(employeeIndex) + netAmount
                            RecordStore.xn(employeeIndex) = RecordStore.xn(employeeIndex) + cutAmount
                        ElseIf tableName = DB.OUEm Then
                            RecordStore.abl(employeeIndex) = RecordStore.abl(employeeIndex) + netAmount
                            RecordStore.abt(employeeIndex) = RecordStore.abt(employeeIndex) + cutAmount
                        End If
                    ElseIf tierKind = 2 Then
                        If tableName = DB.Emp Then
                            RecordStore.ata(employeeIndex) = RecordStore.ata(employeeIndex) + netAmount
                            RecordStore.ati(employeeIndex) = RecordStore.ati(employeeIndex) + cutAmount
                        ElseIf tableName = DB.OUEm Then
                            RecordStore.auw(employeeIndex) = RecordStore.auw(employeeIndex) + netAmount
                            RecordStore.ave(employeeIndex) = RecordStore.ave(employeeIndex) + cutAmount
                        End If
                    End If
                    BatchProcessor.UnitLuck(branchIndex) = BatchProcessor.UnitLuck(branchIndex) + total
            End Select
            RecordStore.akz(entryIndex) = RecordStore.akz(entryIndex)
            ' AlbumDaySales holds only this call's total, while AlbumSalesTotal keeps adding. The day-28 close with Exit
            ' Sub skips both lines, so AlbumDaySales then still shows the previous call's figure.
            RecordStore.AlbumDaySales(entryIndex) = total
            ' Two calls booking 5000 and then 3000 leave AlbumDaySales at 3000 and add 8000 in all
            ' to AlbumSalesTotal.
            RecordStore.AlbumSalesTotal(entryIndex) = RecordStore.AlbumSalesTotal(entryIndex) + total
        Catch ex As Exception
            ' Any exception in the lookups, the helpers or an array index ends the call here and
            ' is only logged. Nothing written before the throw is undone, so, for example,
            ' SettleRewards can have run while the chart totals after it were never updated.
            ScoreHelpers.WriteErrorLog(AR_Module.ErrorPrefix + ex.Message + " " + ex.ToString)
        Finally
            markerIndex = 0
            i = 0
            score = 0
            lowRoll = 0
            highRoll = 0
            total = 0
            tableName = Nothing
            employeeIndex = 0
            branchIndex = 0
            amount = 0
            sharePercent = 0
            netAmount = 0
            cutAmount = 0
            tierKind = 0
            categoryTotal = 0
            averageSkill = 0
            levelValue = 0
        End Try
    End Sub
#End Region
End Module
