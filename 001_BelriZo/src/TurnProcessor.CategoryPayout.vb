' Computes one turn's payout for one record in one of four categories, then credits it across the
' shared RecordStore, BatchProcessor and HostNameTables data. CalculatePayout first builds an
' integer score, total, from the record's usage metrics, surveys, flags and account scores, plus
' an agency bonus and random points. The level argument then picks a percentage cut, st, and at
' high levels may retire the record instead of paying it. The category picks the source lists,
' account rating, band table and per-category arrays. Each band splits a random amount into a pool
' part, t1, and a direct part, bxt, which date, department and agency raises grow before
' settlement.
Imports System.Threading

Partial Module TurnProcessor
    ''' <summary>
    ''' i indexes RecordStore's per-record arrays. category must equal one of four StringDecoder
    ''' strings exactly to be paid. level is an integer that only selects the cut band. Nothing is
    ''' returned: every result is written into shared arrays, and an exception is logged rather than
    ''' passed to the caller. The steps run in a fixed order: rating average, metric tables, fixed
    ''' buckets, account weighting, agency bonus, random points, level cut, then the category
    ''' payout. The band step reads total and st as the earlier steps left them, so moving a step
    ''' changes what is paid.
    ''' </summary>
    Public Sub CalculatePayout(ByVal i As Integer, ByVal category As String, ByVal level As Integer)
        ' Sets the current thread's culture to the culture named by the decoded string, and the
        ' True argument lets user overrides apply. The later date tests format RecordStore.Now2
        ' under this culture and compare the result with decoded strings, so another culture could
        ' make every date test miss. The setting is not restored and stays on the calling thread
        ' after the method returns.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same name, so both culture settings on the thread agree.
        ' Like the line above, this change outlives the call.
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' pos, cta and stream record where the source search found the record: pos is the index in
        ' the matching list, cta is 1 or 2, and stream is one of two decoded strings. Together
        ' they choose which Agency, Partner, Paper or Magazine arrays receive t1 and bxt near the
        ' end of each category block. categoryRating holds the one department rating that the
        ' level test compares with 90.
        Dim pos, categoryRating As Integer
        Dim stream As String
        ' st1 is the pool share of the raw amount before WithdrawFromPool turns it into t1. It is
        ' Long, like bxu, t1, bxt and l, so the percentage products in the top bands, whose raw
        ' draws reach a million, stay in Long or floating-point arithmetic until CLng rounds them.
        Dim st1 As Long
        Dim mk As Integer = 0
        ' j is only the lower bound for the second random draw. randomPoints is the value that is
        ' added to total.
        Dim j, randomPoints As Integer
        Dim p As Integer = 0
        ' xv is the account weight passed to every CalculateBonus call. weightedScore is the
        ' rounded category score used once for an award. unit is the percent of the raw amount
        ' paid directly, drawn from 35 to 45 in every band. cta is 0 until a source list matches.
        Dim xv, weightedScore, cta, unit, averageRating As Integer
        Dim l As Long
        ' nc is the account index from the first search. It stays 0 when no account code matches,
        ' so CalculateBonus, TrackPeakValues and the per-category unit stat then all use index 0.
        Dim nc As Integer
        ' total collects every score point for the turn. Only its final value is read, to choose
        ' the payout band, and a value outside 0 to 2100 matches no band and pays nothing.
        Dim total As Integer = 0
        ' The locals are zeroed explicitly, although VB already starts them at 0 on each call. No
        ' score, stream or amount carries over from one call to the next; any state that lasts
        ' between calls lives in the module arrays that the method writes.
        j = 0
        randomPoints = 0
        ' turnPayout is Long and starts at 0. That 0 is written to PeriodTotal and added to
        ' RunningTotal whenever the category or score band matches nothing.
        Dim turnPayout As Long = 0
        stream = String.Empty
        pos = 0
        nc = 0
        ' bxu holds the raw amount drawn for the band. After CalculateBonus it holds the reduced
        ' amount that is split between the pool share and the direct share.
        Dim bxu As Long = 0
        unit = 0
        ' t1 is the pool part returned by WithdrawFromPool and bxt the direct part. Both can be
        ' raised later and are credited separately: t1 to the Last and Base arrays, bxt to the
        ' Current and Extra arrays.
        Dim t1 As Long = 0
        Dim bxt As Long = 0
        l = 0
        weightedScore = 0
        cta = 0
        averageRating = 0
        Dim ic As Integer = 0
        st1 = 0
        categoryRating = 0
        xv = 0
        ' The whole scoring and crediting sequence sits inside one Try with no recovery per step.
        ' The first failure, such as an index beyond an array's bound, abandons every later step
        ' for this record.
        Try
            ' A record whose EntryName is empty is skipped entirely. It gets no score and no
            ' payout, and its period totals do not change.
            If RecordStore.EntryName(i) <> String.Empty Then
                ' The account table in BatchProcessor is searched with RecordStore.MaxIndex as its
                ' bound, the same bound the later account loops use with mk. AccountCodes
                ' therefore needs at least MaxIndex + 1 entries. The first equal code wins, and a
                ' duplicate code further down is never reached.
                For p = 0 To RecordStore.MaxIndex
                    If BatchProcessor.AccountCodes(p) = RecordStore.AccountCode(i) Then
                        ' nc keeps the account's index for CalculateBonus, TrackPeakValues and the
                        ' per-category unit stat credited at the end of each category block.
                        nc = p
                        ' xv is BatchProcessor's weight for that account under a fixed decoded
                        ' key. It is read once here and stays 0 when no code matches.
                        xv = BatchProcessor.GetCodeWeight(p, StringDecoder.GetString(1203324566))
                        Exit For
                    End If
                Next

                ' Commitment 1 reads the staff rating arrays and Commitment 2 the freelancer ones,
                ' both at the record's department index. Any other Commitment leaves averageRating and categoryRating at
                ' 0. That sends the record into the 0-60 metric table, and categoryRating stays 0.
                If RecordStore.Commitment(i) = 1 Then
                    ' averageRating is the mean of the four department ratings. The division is
                    ' floating-point and CInt rounds half to even. Ratings 70, 81, 90 and 62 give
                    ' 303 / 4 = 75.75, which becomes 76 and falls in the 61-80 table. Four ratings
                    ' summing to 250 give 62.5, which becomes 62, not 63.
                    averageRating = CInt((RecordStore.Rating(RecordStore.DepartmentIndex(i)) + RecordStore.ServiceRating(RecordStore.DepartmentIndex(i)) + RecordStore.TimeRating(RecordStore.DepartmentIndex(i)) + RecordStore.BudgetRating(RecordStore.DepartmentIndex(i))) / 4)
                    ' categoryRating keeps only the rating that matches the category. It is read once, in the
                    ' level test further down. An unknown category leaves categoryRating at 0.
                    Select Case category
                        ' Select Case compares category with each decoded string in turn, and the
                        ' first equal one wins. The same four StringDecoder values come back in
                        ' every later category test and in the final Select, and each branch
                        ' passes its own string to the calls it makes.
                        Case StringDecoder.GetString(1203340776)
                            categoryRating = RecordStore.Rating(RecordStore.DepartmentIndex(i))
                        Case StringDecoder.GetString(1203340676)
                            categoryRating = RecordStore.ServiceRating(RecordStore.DepartmentIndex(i))
                        Case StringDecoder.GetString(1203340685)
                            categoryRating = RecordStore.TimeRating(RecordStore.DepartmentIndex(i))
                        Case StringDecoder.GetString(1203340690)
                            categoryRating = RecordStore.BudgetRating(RecordStore.DepartmentIndex(i))
                    End Select
                ElseIf RecordStore.Commitment(i) = 2 Then
                    ' Commitment 2 takes the same four-way mean from the Freelancer arrays, with
                    ' the same CInt rounding. Ratings 80, 80, 80 and 81 give 80.25, which becomes
                    ' 80 and stays in the 61-80 table. Ratings 81, 81, 81 and 82 give 81.25, which
                    ' becomes 81 and selects the 81-100 table.
                    averageRating = CInt((RecordStore.FreelancerRating(RecordStore.DepartmentIndex(i)) + RecordStore.FreelancerServiceRating(RecordStore.DepartmentIndex(i)) + RecordStore.FreelancerTimeRating(RecordStore.DepartmentIndex(i)) + RecordStore.FreelancerBudgetRating(RecordStore.DepartmentIndex(i))) / 4)
                    ' The freelancer category rating again comes from the array that matches the
                    ' category, read at the department index and not at the record index i.
                    Select Case category
                        Case StringDecoder.GetString(1203340776)
                            categoryRating = RecordStore.FreelancerRating(RecordStore.DepartmentIndex(i))
                        Case StringDecoder.GetString(1203340676)
                            categoryRating = RecordStore.FreelancerServiceRating(RecordStore.DepartmentIndex(i))
                        Case StringDecoder.GetString(1203340685)
                            categoryRating = RecordStore.FreelancerTimeRating(RecordStore.DepartmentIndex(i))
                        Case StringDecoder.GetString(1203340690)
                            categoryRating = RecordStore.FreelancerBudgetRating(RecordStore.DepartmentIndex(i))
                    End Select
                End If
                ' The eight usage metrics are scored from one of three tables chosen by averageRating. The
                ' 0-60 table pays more at low metric values and the 81-100 table least. All three
                ' pay the same in their top bucket: 50, 50, 20, 75, 15, 15, 12 and 10 points, at
                ' most 247 together. An averageRating below 0 or above 100 adds nothing from these eight
                ' metrics.
                If averageRating >= 0 And averageRating <= 60 Then
                    'Mileage
                    If RecordStore.Mileage(i) >= 0 And RecordStore.Mileage(i) <= 50000 Then
                        ' Each metric chain tests ranges with no gaps from 0 up to an open top
                        ' bucket, so any non-negative value earns exactly one award and a negative
                        ' value earns none. In this table a Mileage of 120000 falls in
                        ' 100001-250000 and adds 47, while 50000 is still in the first bucket and
                        ' adds 35.
                        total = total + 35
                    ElseIf RecordStore.Mileage(i) >= 50001 And RecordStore.Mileage(i) <= 100000 Then
                        total = total + 46
                    ElseIf RecordStore.Mileage(i) >= 100001 And RecordStore.Mileage(i) <= 250000 Then
                        total = total + 47
                    ElseIf RecordStore.Mileage(i) >= 250001 And RecordStore.Mileage(i) <= 500000 Then
                        total = total + 47
                    ElseIf RecordStore.Mileage(i) >= 500001 And RecordStore.Mileage(i) <= 700000 Then
                        total = total + 48
                    ElseIf RecordStore.Mileage(i) >= 700001 And RecordStore.Mileage(i) <= 900000 Then
                        total = total + 48
                    ElseIf RecordStore.Mileage(i) >= 900001 Then
                        total = total + 50
                    End If
                    'Usage
                    If RecordStore.Usage(i) >= 0 And RecordStore.Usage(i) <= 50000 Then
                        ' Usage in its lowest bucket adds 20 here, but 35 in the 61-80 table and
                        ' 10 in the 81-100 table. From 50001 upward the awards here climb from 46
                        ' to the top award of 50 that all three tables share.
                        total = total + 20
                    ElseIf RecordStore.Usage(i) >= 50001 And RecordStore.Usage(i) <= 100000 Then
                        total = total + 46
                    ElseIf RecordStore.Usage(i) >= 100001 And RecordStore.Usage(i) <= 250000 Then
                        total = total + 47
                    ElseIf RecordStore.Usage(i) >= 250001 And RecordStore.Usage(i) <= 500000 Then
                        total = total + 47
                    ElseIf RecordStore.Usage(i) >= 500001 And RecordStore.Usage(i) <= 700000 Then
                        total = total + 48
                    ElseIf RecordStore.Usage(i) >= 700001 And RecordStore.Usage(i) <= 900000 Then
                        total = total + 48
                    ElseIf RecordStore.Usage(i) >= 900001 Then
                        total = total + 50
                    End If
                    ' Wear uses its own thresholds, with buckets that stop at 220000, and awards
                    ' from 16 to 20. A Wear of 150000 falls in 140001-170000 and adds 18.
                    If RecordStore.Wear(i) >= 0 And RecordStore.Wear(i) <= 50000 Then
                        total = total + 16
                    ElseIf RecordStore.Wear(i) >= 50001 And RecordStore.Wear(i) <= 90000 Then
                        total = total + 17
                    ElseIf RecordStore.Wear(i) >= 90001 And RecordStore.Wear(i) <= 140000 Then
                        total = total + 17
                    ElseIf RecordStore.Wear(i) >= 140001 And RecordStore.Wear(i) <= 170000 Then
                        total = total + 18
                    ElseIf RecordStore.Wear(i) >= 170001 And RecordStore.Wear(i) <= 200000 Then
                        total = total + 18
                    ElseIf RecordStore.Wear(i) >= 200001 And RecordStore.Wear(i) <= 220000 Then
                        total = total + 19
                    ElseIf RecordStore.Wear(i) >= 220001 Then
                        total = total + 20
                    End If
                    ' Revenue carries the largest metric award, 75 in its top bucket. Here even
                    ' the lowest bucket pays 50, so a record with Revenue 0 already gets two
                    ' thirds of the top award. The same record gets 10 in the 81-100 table.
                    If RecordStore.Revenue(i) >= 0 And RecordStore.Revenue(i) <= 50000 Then
                        total = total + 50
                    ElseIf RecordStore.Revenue(i) >= 50001 And RecordStore.Revenue(i) <= 100000 Then
                        total = total + 70
                    ElseIf RecordStore.Revenue(i) >= 100001 And RecordStore.Revenue(i) <= 200000 Then
                        total = total + 73
                    ElseIf RecordStore.Revenue(i) >= 200001 And RecordStore.Revenue(i) <= 300000 Then
                        total = total + 73
                    ElseIf RecordStore.Revenue(i) >= 300001 And RecordStore.Revenue(i) <= 400000 Then
                        total = total + 74
                    ElseIf RecordStore.Revenue(i) >= 400001 And RecordStore.Revenue(i) <= 450000 Then
                        total = total + 74
                    ElseIf RecordStore.Revenue(i) >= 450001 Then
                        total = total + 75
                    End If
                    ' VehHours, Drivers, Fuel and Maintenance use thresholds in the hundreds or
                    ' thousands, not the hundreds of thousands the first four metrics use. Here a
                    ' VehHours of 6500 falls in 6001-7000 and adds 14.
                    If RecordStore.VehHours(i) >= 0 And RecordStore.VehHours(i) <= 1000 Then
                        total = total + 12
                    ElseIf RecordStore.VehHours(i) >= 1001 And RecordStore.VehHours(i) <= 2000 Then
                        total = total + 13
                    ElseIf RecordStore.VehHours(i) >= 2001 And RecordStore.VehHours(i) <= 4000 Then
                        total = total + 13
                    ElseIf RecordStore.VehHours(i) >= 4001 And RecordStore.VehHours(i) <= 6000 Then
                        total = total + 14
                    ElseIf RecordStore.VehHours(i) >= 6001 And RecordStore.VehHours(i) <= 7000 Then
                        total = total + 14
                    ElseIf RecordStore.VehHours(i) >= 7001 And RecordStore.VehHours(i) <= 9000 Then
                        total = total + 14
                    ElseIf RecordStore.VehHours(i) >= 9001 Then
                        total = total + 15
                    End If
                    ' Drivers is bucketed in hundreds. A value of 1500 lies in 1401-1600 and adds
                    ' 14 here, 14 in the 61-80 table and 11 in the 81-100 table.
                    If RecordStore.Drivers(i) >= 0 And RecordStore.Drivers(i) <= 400 Then
                        total = total + 12
                    ElseIf RecordStore.Drivers(i) >= 401 And RecordStore.Drivers(i) <= 750 Then
                        total = total + 13
                    ElseIf RecordStore.Drivers(i) >= 751 And RecordStore.Drivers(i) <= 1000 Then
                        total = total + 13
                    ElseIf RecordStore.Drivers(i) >= 1001 And RecordStore.Drivers(i) <= 1400 Then
                        total = total + 14
                    ElseIf RecordStore.Drivers(i) >= 1401 And RecordStore.Drivers(i) <= 1600 Then
                        total = total + 14
                    ElseIf RecordStore.Drivers(i) >= 1601 And RecordStore.Drivers(i) <= 1800 Then
                        total = total + 14
                    ElseIf RecordStore.Drivers(i) >= 1801 Then
                        total = total + 15
                    End If
                    ' A Fuel of 3000 falls in 2501-3200 and adds 11 here, 9 in the 61-80 table and
                    ' 6 in the 81-100 table. The top bucket, from 5001, pays 12 in all three
                    ' tables.
                    If RecordStore.Fuel(i) >= 0 And RecordStore.Fuel(i) <= 1000 Then
                        total = total + 9
                    ElseIf RecordStore.Fuel(i) >= 1001 And RecordStore.Fuel(i) <= 1800 Then
                        total = total + 10
                    ElseIf RecordStore.Fuel(i) >= 1801 And RecordStore.Fuel(i) <= 2500 Then
                        total = total + 10
                    ElseIf RecordStore.Fuel(i) >= 2501 And RecordStore.Fuel(i) <= 3200 Then
                        total = total + 11
                    ElseIf RecordStore.Fuel(i) >= 3201 And RecordStore.Fuel(i) <= 4000 Then
                        total = total + 11
                    ElseIf RecordStore.Fuel(i) >= 4001 And RecordStore.Fuel(i) <= 5000 Then
                        total = total + 11
                    ElseIf RecordStore.Fuel(i) >= 5001 Then
                        total = total + 12
                    End If
                    ' Maintenance is the smallest metric in this table, at 7 to 10. The lowest
                    ' buckets of all eight metrics here sum to 35 + 20 + 16 + 50 + 12 + 12 + 9 + 7
                    ' = 161 points before any other score is added.
                    If RecordStore.Maintenance(i) >= 0 And RecordStore.Maintenance(i) <= 1000 Then
                        total = total + 7
                    ElseIf RecordStore.Maintenance(i) >= 1001 And RecordStore.Maintenance(i) <= 1500 Then
                        total = total + 8
                    ElseIf RecordStore.Maintenance(i) >= 1501 And RecordStore.Maintenance(i) <= 2200 Then
                        total = total + 8
                    ElseIf RecordStore.Maintenance(i) >= 2201 And RecordStore.Maintenance(i) <= 3000 Then
                        total = total + 9
                    ElseIf RecordStore.Maintenance(i) >= 3001 And RecordStore.Maintenance(i) <= 3800 Then
                        total = total + 9
                    ElseIf RecordStore.Maintenance(i) >= 3801 And RecordStore.Maintenance(i) <= 4500 Then
                        total = total + 9
                    ElseIf RecordStore.Maintenance(i) >= 4501 Then
                        total = total + 10
                    End If
                ElseIf averageRating >= 61 And averageRating <= 80 Then
                    'Mileage
                    If RecordStore.Mileage(i) >= 0 And RecordStore.Mileage(i) <= 50000 Then
                        ' The 61-80 table starts lower: its lowest buckets sum to 10 + 35 + 14 +
                        ' 30 + 8 + 5 + 4 + 2 = 108. Mileage here rises 10, 25, 30 and 35, then
                        ' jumps to 48 at 500001.
                        total = total + 10
                    ElseIf RecordStore.Mileage(i) >= 50001 And RecordStore.Mileage(i) <= 100000 Then
                        total = total + 25
                    ElseIf RecordStore.Mileage(i) >= 100001 And RecordStore.Mileage(i) <= 250000 Then
                        total = total + 30
                    ElseIf RecordStore.Mileage(i) >= 250001 And RecordStore.Mileage(i) <= 500000 Then
                        total = total + 35
                    ElseIf RecordStore.Mileage(i) >= 500001 And RecordStore.Mileage(i) <= 700000 Then
                        total = total + 48
                    ElseIf RecordStore.Mileage(i) >= 700001 And RecordStore.Mileage(i) <= 900000 Then
                        total = total + 48
                    ElseIf RecordStore.Mileage(i) >= 900001 Then
                        total = total + 50
                    End If
                    'Usage
                    If RecordStore.Usage(i) >= 0 And RecordStore.Usage(i) <= 50000 Then
                        ' Usage climbs more evenly in this table, from 35 to 50. A Usage of 600000
                        ' falls in 500001-700000 and adds 45.
                        total = total + 35
                    ElseIf RecordStore.Usage(i) >= 50001 And RecordStore.Usage(i) <= 100000 Then
                        total = total + 36
                    ElseIf RecordStore.Usage(i) >= 100001 And RecordStore.Usage(i) <= 250000 Then
                        total = total + 38
                    ElseIf RecordStore.Usage(i) >= 250001 And RecordStore.Usage(i) <= 500000 Then
                        total = total + 42
                    ElseIf RecordStore.Usage(i) >= 500001 And RecordStore.Usage(i) <= 700000 Then
                        total = total + 45
                    ElseIf RecordStore.Usage(i) >= 700001 And RecordStore.Usage(i) <= 900000 Then
                        total = total + 48
                    ElseIf RecordStore.Usage(i) >= 900001 Then
                        total = total + 50
                    End If
                    ' Wear awards here come in pairs, 14, 14, 16, 16, 18, 18, then 20. Moving
                    ' between the two buckets of a pair, such as from 60000 to 120000, changes
                    ' nothing.
                    If RecordStore.Wear(i) >= 0 And RecordStore.Wear(i) <= 50000 Then
                        total = total + 14
                    ElseIf RecordStore.Wear(i) >= 50001 And RecordStore.Wear(i) <= 90000 Then
                        total = total + 14
                    ElseIf RecordStore.Wear(i) >= 90001 And RecordStore.Wear(i) <= 140000 Then
                        total = total + 16
                    ElseIf RecordStore.Wear(i) >= 140001 And RecordStore.Wear(i) <= 170000 Then
                        total = total + 16
                    ElseIf RecordStore.Wear(i) >= 170001 And RecordStore.Wear(i) <= 200000 Then
                        total = total + 18
                    ElseIf RecordStore.Wear(i) >= 200001 And RecordStore.Wear(i) <= 220000 Then
                        total = total + 18
                    ElseIf RecordStore.Wear(i) >= 220001 Then
                        total = total + 20
                    End If
                    ' A Revenue of 250000 falls in 200001-300000 and adds 60 here, against 73 in
                    ' the 0-60 table and 50 in the 81-100 table.
                    If RecordStore.Revenue(i) >= 0 And RecordStore.Revenue(i) <= 50000 Then
                        total = total + 30
                    ElseIf RecordStore.Revenue(i) >= 50001 And RecordStore.Revenue(i) <= 100000 Then
                        total = total + 45
                    ElseIf RecordStore.Revenue(i) >= 100001 And RecordStore.Revenue(i) <= 200000 Then
                        total = total + 55
                    ElseIf RecordStore.Revenue(i) >= 200001 And RecordStore.Revenue(i) <= 300000 Then
                        total = total + 60
                    ElseIf RecordStore.Revenue(i) >= 300001 And RecordStore.Revenue(i) <= 400000 Then
                        total = total + 70
                    ElseIf RecordStore.Revenue(i) >= 400001 And RecordStore.Revenue(i) <= 450000 Then
                        total = total + 70
                    ElseIf RecordStore.Revenue(i) >= 450001 Then
                        total = total + 75
                    End If
                    ' VehHours pays 8 up to 1000 and 10 from 1001 to 4000, so the first 4000 hours
                    ' earn only two distinct awards in this table.
                    If RecordStore.VehHours(i) >= 0 And RecordStore.VehHours(i) <= 1000 Then
                        total = total + 8
                    ElseIf RecordStore.VehHours(i) >= 1001 And RecordStore.VehHours(i) <= 2000 Then
                        total = total + 10
                    ElseIf RecordStore.VehHours(i) >= 2001 And RecordStore.VehHours(i) <= 4000 Then
                        total = total + 10
                    ElseIf RecordStore.VehHours(i) >= 4001 And RecordStore.VehHours(i) <= 6000 Then
                        total = total + 13
                    ElseIf RecordStore.VehHours(i) >= 6001 And RecordStore.VehHours(i) <= 7000 Then
                        total = total + 14
                    ElseIf RecordStore.VehHours(i) >= 7001 And RecordStore.VehHours(i) <= 9000 Then
                        total = total + 14
                    ElseIf RecordStore.VehHours(i) >= 9001 Then
                        total = total + 15
                    End If
                    ' Drivers here run from 5 to 15. A value of 800 falls in 751-1000 and adds 10,
                    ' against 13 in the 0-60 table.
                    If RecordStore.Drivers(i) >= 0 And RecordStore.Drivers(i) <= 400 Then
                        total = total + 5
                    ElseIf RecordStore.Drivers(i) >= 401 And RecordStore.Drivers(i) <= 750 Then
                        total = total + 8
                    ElseIf RecordStore.Drivers(i) >= 751 And RecordStore.Drivers(i) <= 1000 Then
                        total = total + 10
                    ElseIf RecordStore.Drivers(i) >= 1001 And RecordStore.Drivers(i) <= 1400 Then
                        total = total + 12
                    ElseIf RecordStore.Drivers(i) >= 1401 And RecordStore.Drivers(i) <= 1600 Then
                        total = total + 14
                    ElseIf RecordStore.Drivers(i) >= 1601 And RecordStore.Drivers(i) <= 1800 Then
                        total = total + 14
                    ElseIf RecordStore.Drivers(i) >= 1801 Then
                        total = total + 15
                    End If
                    ' Fuel here rises 4, 5, 7, 9, then holds at 11 for 3201 to 5000 before
                    ' reaching 12.
                    If RecordStore.Fuel(i) >= 0 And RecordStore.Fuel(i) <= 1000 Then
                        total = total + 4
                    ElseIf RecordStore.Fuel(i) >= 1001 And RecordStore.Fuel(i) <= 1800 Then
                        total = total + 5
                    ElseIf RecordStore.Fuel(i) >= 1801 And RecordStore.Fuel(i) <= 2500 Then
                        total = total + 7
                    ElseIf RecordStore.Fuel(i) >= 2501 And RecordStore.Fuel(i) <= 3200 Then
                        total = total + 9
                    ElseIf RecordStore.Fuel(i) >= 3201 And RecordStore.Fuel(i) <= 4000 Then
                        total = total + 11
                    ElseIf RecordStore.Fuel(i) >= 4001 And RecordStore.Fuel(i) <= 5000 Then
                        total = total + 11
                    ElseIf RecordStore.Fuel(i) >= 5001 Then
                        total = total + 12
                    End If
                    ' Maintenance of 500 adds only 2 here, against 7 in the 0-60 table, so low
                    ' maintenance is worth less at a higher average rating.
                    If RecordStore.Maintenance(i) >= 0 And RecordStore.Maintenance(i) <= 1000 Then
                        total = total + 2
                    ElseIf RecordStore.Maintenance(i) >= 1001 And RecordStore.Maintenance(i) <= 1500 Then
                        total = total + 5
                    ElseIf RecordStore.Maintenance(i) >= 1501 And RecordStore.Maintenance(i) <= 2200 Then
                        total = total + 6
                    ElseIf RecordStore.Maintenance(i) >= 2201 And RecordStore.Maintenance(i) <= 3000 Then
                        total = total + 7
                    ElseIf RecordStore.Maintenance(i) >= 3001 And RecordStore.Maintenance(i) <= 3800 Then
                        total = total + 9
                    ElseIf RecordStore.Maintenance(i) >= 3801 And RecordStore.Maintenance(i) <= 4500 Then
                        total = total + 9
                    ElseIf RecordStore.Maintenance(i) >= 4501 Then
                        total = total + 10
                    End If
                ElseIf averageRating >= 81 And averageRating <= 100 Then
                    'Mileage
                    If RecordStore.Mileage(i) >= 0 And RecordStore.Mileage(i) <= 50000 Then
                        ' The 81-100 table scales most with the metrics. Its lowest buckets sum to
                        ' 20 + 10 + 7 + 10 + 2 + 2 + 1 + 0 = 52, about a third of the 161 the 0-60
                        ' table gives the same values, while the top buckets sum to 247 in every
                        ' table. Mileage here climbs in steps of 5 from 20 to 50.
                        total = total + 20
                    ElseIf RecordStore.Mileage(i) >= 50001 And RecordStore.Mileage(i) <= 100000 Then
                        total = total + 25
                    ElseIf RecordStore.Mileage(i) >= 100001 And RecordStore.Mileage(i) <= 250000 Then
                        total = total + 30
                    ElseIf RecordStore.Mileage(i) >= 250001 And RecordStore.Mileage(i) <= 500000 Then
                        total = total + 35
                    ElseIf RecordStore.Mileage(i) >= 500001 And RecordStore.Mileage(i) <= 700000 Then
                        total = total + 40
                    ElseIf RecordStore.Mileage(i) >= 700001 And RecordStore.Mileage(i) <= 900000 Then
                        total = total + 45
                    ElseIf RecordStore.Mileage(i) >= 900001 Then
                        total = total + 50
                    End If
                    'Usage
                    If RecordStore.Usage(i) >= 0 And RecordStore.Usage(i) <= 50000 Then
                        ' Usage here climbs 10, 18, 25, 35, 42, 48 and 50. A Usage of 300000 falls
                        ' in 250001-500000 and adds 35.
                        total = total + 10
                    ElseIf RecordStore.Usage(i) >= 50001 And RecordStore.Usage(i) <= 100000 Then
                        total = total + 18
                    ElseIf RecordStore.Usage(i) >= 100001 And RecordStore.Usage(i) <= 250000 Then
                        total = total + 25
                    ElseIf RecordStore.Usage(i) >= 250001 And RecordStore.Usage(i) <= 500000 Then
                        total = total + 35
                    ElseIf RecordStore.Usage(i) >= 500001 And RecordStore.Usage(i) <= 700000 Then
                        total = total + 42
                    ElseIf RecordStore.Usage(i) >= 700001 And RecordStore.Usage(i) <= 900000 Then
                        total = total + 48
                    ElseIf RecordStore.Usage(i) >= 900001 Then
                        total = total + 50
                    End If
                    ' Wear here rises in steps of about 2 from 7. A Wear of 100000 falls in
                    ' 90001-140000 and adds 12.
                    If RecordStore.Wear(i) >= 0 And RecordStore.Wear(i) <= 50000 Then
                        total = total + 7
                    ElseIf RecordStore.Wear(i) >= 50001 And RecordStore.Wear(i) <= 90000 Then
                        total = total + 10
                    ElseIf RecordStore.Wear(i) >= 90001 And RecordStore.Wear(i) <= 140000 Then
                        total = total + 12
                    ElseIf RecordStore.Wear(i) >= 140001 And RecordStore.Wear(i) <= 170000 Then
                        total = total + 14
                    ElseIf RecordStore.Wear(i) >= 170001 And RecordStore.Wear(i) <= 200000 Then
                        total = total + 16
                    ElseIf RecordStore.Wear(i) >= 200001 And RecordStore.Wear(i) <= 220000 Then
                        total = total + 18
                    ElseIf RecordStore.Wear(i) >= 220001 Then
                        total = total + 20
                    End If
                    ' Revenue here runs 10, 25, 40, 50, 60, 70 and 75. A Revenue of 420000 falls
                    ' in 400001-450000 and adds 70.
                    If RecordStore.Revenue(i) >= 0 And RecordStore.Revenue(i) <= 50000 Then
                        total = total + 10
                    ElseIf RecordStore.Revenue(i) >= 50001 And RecordStore.Revenue(i) <= 100000 Then
                        total = total + 25
                    ElseIf RecordStore.Revenue(i) >= 100001 And RecordStore.Revenue(i) <= 200000 Then
                        total = total + 40
                    ElseIf RecordStore.Revenue(i) >= 200001 And RecordStore.Revenue(i) <= 300000 Then
                        total = total + 50
                    ElseIf RecordStore.Revenue(i) >= 300001 And RecordStore.Revenue(i) <= 400000 Then
                        total = total + 60
                    ElseIf RecordStore.Revenue(i) >= 400001 And RecordStore.Revenue(i) <= 450000 Then
                        total = total + 70
                    ElseIf RecordStore.Revenue(i) >= 450001 Then
                        total = total + 75
                    End If
                    ' VehHours here starts at 2 and reaches 15 only from 9001, so a record with
                    ' 500 hours gets 2 where the 0-60 table would give 12.
                    If RecordStore.VehHours(i) >= 0 And RecordStore.VehHours(i) <= 1000 Then
                        total = total + 2
                    ElseIf RecordStore.VehHours(i) >= 1001 And RecordStore.VehHours(i) <= 2000 Then
                        total = total + 5
                    ElseIf RecordStore.VehHours(i) >= 2001 And RecordStore.VehHours(i) <= 4000 Then
                        total = total + 8
                    ElseIf RecordStore.VehHours(i) >= 4001 And RecordStore.VehHours(i) <= 6000 Then
                        total = total + 10
                    ElseIf RecordStore.VehHours(i) >= 6001 And RecordStore.VehHours(i) <= 7000 Then
                        total = total + 12
                    ElseIf RecordStore.VehHours(i) >= 7001 And RecordStore.VehHours(i) <= 9000 Then
                        total = total + 13
                    ElseIf RecordStore.VehHours(i) >= 9001 Then
                        total = total + 15
                    End If
                    ' Drivers here run 2, 5, 7, 9, 11, 13 and 15, one step for each bucket.
                    If RecordStore.Drivers(i) >= 0 And RecordStore.Drivers(i) <= 400 Then
                        total = total + 2
                    ElseIf RecordStore.Drivers(i) >= 401 And RecordStore.Drivers(i) <= 750 Then
                        total = total + 5
                    ElseIf RecordStore.Drivers(i) >= 751 And RecordStore.Drivers(i) <= 1000 Then
                        total = total + 7
                    ElseIf RecordStore.Drivers(i) >= 1001 And RecordStore.Drivers(i) <= 1400 Then
                        total = total + 9
                    ElseIf RecordStore.Drivers(i) >= 1401 And RecordStore.Drivers(i) <= 1600 Then
                        total = total + 11
                    ElseIf RecordStore.Drivers(i) >= 1601 And RecordStore.Drivers(i) <= 1800 Then
                        total = total + 13
                    ElseIf RecordStore.Drivers(i) >= 1801 Then
                        total = total + 15
                    End If
                    ' Fuel here starts at 1 and adds about 2 per bucket up to 12.
                    If RecordStore.Fuel(i) >= 0 And RecordStore.Fuel(i) <= 1000 Then
                        total = total + 1
                    ElseIf RecordStore.Fuel(i) >= 1001 And RecordStore.Fuel(i) <= 1800 Then
                        total = total + 2
                    ElseIf RecordStore.Fuel(i) >= 1801 And RecordStore.Fuel(i) <= 2500 Then
                        total = total + 4
                    ElseIf RecordStore.Fuel(i) >= 2501 And RecordStore.Fuel(i) <= 3200 Then
                        total = total + 6
                    ElseIf RecordStore.Fuel(i) >= 3201 And RecordStore.Fuel(i) <= 4000 Then
                        total = total + 8
                    ElseIf RecordStore.Fuel(i) >= 4001 And RecordStore.Fuel(i) <= 5000 Then
                        total = total + 10
                    ElseIf RecordStore.Fuel(i) >= 5001 Then
                        total = total + 12
                    End If
                    If RecordStore.Maintenance(i) >= 0 And RecordStore.Maintenance(i) <= 1000 Then
                        ' Maintenance up to 1000 adds 0 in this table, so a record at the bottom
                        ' of this metric gains nothing from it.
                        total = total + 0
                    ElseIf RecordStore.Maintenance(i) >= 1001 And RecordStore.Maintenance(i) <= 1500 Then
                        total = total + 1
                    ElseIf RecordStore.Maintenance(i) >= 1501 And RecordStore.Maintenance(i) <= 2200 Then
                        total = total + 3
                    ElseIf RecordStore.Maintenance(i) >= 2201 And RecordStore.Maintenance(i) <= 3000 Then
                        total = total + 5
                    ElseIf RecordStore.Maintenance(i) >= 3001 And RecordStore.Maintenance(i) <= 3800 Then
                        total = total + 7
                    ElseIf RecordStore.Maintenance(i) >= 3801 And RecordStore.Maintenance(i) <= 4500 Then
                        total = total + 9
                    ElseIf RecordStore.Maintenance(i) >= 4501 Then
                        total = total + 10
                    End If
                End If
                ' The scores from here on apply to every averageRating value, whichever metric table was
                ' used. Survey is bucketed on 0-100. A value outside that range adds nothing, and
                ' the top bucket adds 225.
                If RecordStore.Survey(i) >= 0 And RecordStore.Survey(i) <= 10 Then
                    total = total + 40
                ElseIf RecordStore.Survey(i) >= 11 And RecordStore.Survey(i) <= 20 Then
                    total = total + 50
                ElseIf RecordStore.Survey(i) >= 21 And RecordStore.Survey(i) <= 30 Then
                    total = total + 60
                ElseIf RecordStore.Survey(i) >= 31 And RecordStore.Survey(i) <= 40 Then
                    total = total + 75
                ElseIf RecordStore.Survey(i) >= 41 And RecordStore.Survey(i) <= 50 Then
                    total = total + 100
                ElseIf RecordStore.Survey(i) >= 51 And RecordStore.Survey(i) <= 60 Then
                    total = total + 130
                ElseIf RecordStore.Survey(i) >= 61 And RecordStore.Survey(i) <= 70 Then
                    total = total + 150
                ElseIf RecordStore.Survey(i) >= 71 And RecordStore.Survey(i) <= 80 Then
                    total = total + 180
                ElseIf RecordStore.Survey(i) >= 81 And RecordStore.Survey(i) <= 90 Then
                    total = total + 200
                ElseIf RecordStore.Survey(i) >= 91 And RecordStore.Survey(i) <= 95 Then
                    total = total + 218
                ElseIf RecordStore.Survey(i) >= 96 And RecordStore.Survey(i) <= 100 Then
                    total = total + 225
                End If
                ' Safety rises by 10 per bucket, from 20 to 120. A value of 73 falls in 71-80 and
                ' adds 90. As with Survey, a value outside 0-100 adds nothing.
                If RecordStore.Safety(i) >= 0 And RecordStore.Safety(i) <= 10 Then
                    total = total + 20
                ElseIf RecordStore.Safety(i) >= 11 And RecordStore.Safety(i) <= 20 Then
                    total = total + 30
                ElseIf RecordStore.Safety(i) >= 21 And RecordStore.Safety(i) <= 30 Then
                    total = total + 40
                ElseIf RecordStore.Safety(i) >= 31 And RecordStore.Safety(i) <= 40 Then
                    total = total + 50
                ElseIf RecordStore.Safety(i) >= 41 And RecordStore.Safety(i) <= 50 Then
                    total = total + 60
                ElseIf RecordStore.Safety(i) >= 51 And RecordStore.Safety(i) <= 60 Then
                    total = total + 70
                ElseIf RecordStore.Safety(i) >= 61 And RecordStore.Safety(i) <= 70 Then
                    total = total + 80
                ElseIf RecordStore.Safety(i) >= 71 And RecordStore.Safety(i) <= 80 Then
                    total = total + 90
                ElseIf RecordStore.Safety(i) >= 81 And RecordStore.Safety(i) <= 90 Then
                    total = total + 100
                ElseIf RecordStore.Safety(i) >= 91 And RecordStore.Safety(i) <= 95 Then
                    total = total + 110
                ElseIf RecordStore.Safety(i) >= 96 And RecordStore.Safety(i) <= 100 Then
                    total = total + 120
                End If
                ' Quality grows faster at the top: 80 for 61-70, then 100, 120, 150 and 175. A
                ' Quality of 92 adds 150.
                If RecordStore.Quality(i) >= 0 And RecordStore.Quality(i) <= 10 Then
                    total = total + 20
                ElseIf RecordStore.Quality(i) >= 11 And RecordStore.Quality(i) <= 20 Then
                    total = total + 30
                ElseIf RecordStore.Quality(i) >= 21 And RecordStore.Quality(i) <= 30 Then
                    total = total + 40
                ElseIf RecordStore.Quality(i) >= 31 And RecordStore.Quality(i) <= 40 Then
                    total = total + 50
                ElseIf RecordStore.Quality(i) >= 41 And RecordStore.Quality(i) <= 50 Then
                    total = total + 60
                ElseIf RecordStore.Quality(i) >= 51 And RecordStore.Quality(i) <= 60 Then
                    total = total + 70
                ElseIf RecordStore.Quality(i) >= 61 And RecordStore.Quality(i) <= 70 Then
                    total = total + 80
                ElseIf RecordStore.Quality(i) >= 71 And RecordStore.Quality(i) <= 80 Then
                    total = total + 100
                ElseIf RecordStore.Quality(i) >= 81 And RecordStore.Quality(i) <= 90 Then
                    total = total + 120
                ElseIf RecordStore.Quality(i) >= 91 And RecordStore.Quality(i) <= 95 Then
                    total = total + 150
                ElseIf RecordStore.Quality(i) >= 96 And RecordStore.Quality(i) <= 100 Then
                    total = total + 175
                End If
                ' A True Guaranteed flag adds a flat 225 and skips the Response chain entirely, so
                ' Response is read only when Guaranteed is False. 225 is more than Response's top
                ' award of 200. The level test further down clears Guaranteed for any record it
                ' retires.
                If RecordStore.Guaranteed(i) = True Then
                    total = total + 225
                ElseIf RecordStore.Response(i) >= 0 And RecordStore.Response(i) <= 10 Then
                    total = total + 20
                ElseIf RecordStore.Response(i) >= 11 And RecordStore.Response(i) <= 20 Then
                    total = total + 40
                ElseIf RecordStore.Response(i) >= 21 And RecordStore.Response(i) <= 30 Then
                    total = total + 60
                ElseIf RecordStore.Response(i) >= 31 And RecordStore.Response(i) <= 40 Then
                    total = total + 80
                ElseIf RecordStore.Response(i) >= 41 And RecordStore.Response(i) <= 50 Then
                    total = total + 90
                ElseIf RecordStore.Response(i) >= 51 And RecordStore.Response(i) <= 60 Then
                    total = total + 100
                ElseIf RecordStore.Response(i) >= 61 And RecordStore.Response(i) <= 70 Then
                    total = total + 120
                ElseIf RecordStore.Response(i) >= 71 And RecordStore.Response(i) <= 80 Then
                    total = total + 140
                ElseIf RecordStore.Response(i) >= 81 And RecordStore.Response(i) <= 90 Then
                    total = total + 160
                ElseIf RecordStore.Response(i) >= 91 And RecordStore.Response(i) <= 95 Then
                    total = total + 180
                ElseIf RecordStore.Response(i) >= 96 And RecordStore.Response(i) <= 100 Then
                    total = total + 200
                End If
                ' A True Support flag adds a flat 12 and then scores Funding against a list of
                ' four exact amounts. A False flag scores Funding against a different list.
                ' Funding must equal a listed value to earn more, so 900000 with Support True
                ' earns only the 12.
                If RecordStore.Support(i) = True Then
                    total = total + 12
                    ' Select Case on Funding matches exact values, not ranges. 1000000 adds 20 on
                    ' top of the 12, but 999999 adds nothing more.
                    Select Case RecordStore.Funding(i)
                        Case 1000000
                            total = total + 20
                        Case 850000
                            total = total + 15
                        Case 770000
                            total = total + 12
                        Case 750000
                            total = total + 5
                    End Select
                ElseIf RecordStore.Support(i) = False Then
                    ' With Support False only the four listed amounts score, 0 included: Funding
                    ' of 0 adds 5 and 250000 adds 25. The most this branch can add is 25, against
                    ' 32 with Support True.
                    Select Case RecordStore.Funding(i)
                        Case 250000
                            total = total + 25
                        Case 100000
                            total = total + 20
                        Case 20000
                            total = total + 12
                        Case 0
                            total = total + 5
                    End Select
                End If
                ' With Contract True, Signatures True adds 13. The Price scores that follow are
                ' the same five awards as in the False branch.
                If RecordStore.Contract(i) = True Then
                    If RecordStore.Signatures(i) = True Then
                        total = total + 13
                    End If
                    ' Price is matched exactly, like Funding. 500000 adds 25, while 600000 adds
                    ' nothing.
                    Select Case RecordStore.Price(i)
                        Case 4000000
                            total = total + 50
                        Case 2500000
                            total = total + 40
                        Case 500000
                            total = total + 25
                        Case 100000
                            total = total + 20
                        Case 50000
                            total = total + 10
                    End Select
                ElseIf RecordStore.Contract(i) = False Then
                    ' With Contract False the same five Price awards apply, so only the 13 for
                    ' Signatures separates the two branches. A record with Contract True,
                    ' Signatures True and Price 4000000 gets 63.
                    Select Case RecordStore.Price(i)
                        Case 4000000
                            total = total + 50
                        Case 2500000
                            total = total + 40
                        Case 500000
                            total = total + 25
                        Case 100000
                            total = total + 20
                        Case 50000
                            total = total + 10
                    End Select
                End If
                ' The account is searched again with mk instead of reusing nc, and every outcome
                ' of the bucket chain ends the loop, so at most one account is scored.
                ' weightedScore starts at 0 and is set only inside this loop, so a record with no
                ' matching account code gets no award here.
                For mk = 0 To RecordStore.MaxIndex
                    If RecordStore.AccountCode(i) = BatchProcessor.AccountCodes(mk) Then
                        ' weightedScore adds up 3 + 2 + 1 + 0.5 = 6.5 times the category score. Only the
                        ' final step is rounded by CInt, half to even. A score of 10 gives 30 + 20
                        ' + 10 = 60, then 60 + 5 = 65, which earns 25 points. A score of 15 gives
                        ' 90 + 7.5 = 97.5, which rounds to 98 and earns 40.
                        weightedScore = weightedScore + BatchProcessor.CategoryScoresA(mk, 0) * 3
                        weightedScore = weightedScore + BatchProcessor.CategoryScoresA(mk, 0) * 2
                        weightedScore = weightedScore + BatchProcessor.CategoryScoresA(mk, 0) * 1
                        weightedScore = CInt(weightedScore + BatchProcessor.CategoryScoresA(mk, 0) * 0.5)
                        ' weightedScore is bucketed by tens up to 100. Anything above 100 earns the same 40
                        ' as 96-100.
                        If weightedScore >= 0 And weightedScore <= 10 Then
                            ' A category score of 1 gives 6 + 0.5 = 6.5, which CInt rounds half to
                            ' even to 6, so scores 0 and 1 both land in this bucket and add 5. A
                            ' score of 2 gives 13 and moves to the next bucket.
                            total = total + 5
                            Exit For
                        ElseIf weightedScore >= 11 And weightedScore <= 20 Then
                            total = total + 10
                            Exit For
                        ElseIf weightedScore >= 21 And weightedScore <= 30 Then
                            total = total + 14
                            Exit For
                        ElseIf weightedScore >= 31 And weightedScore <= 40 Then
                            total = total + 16
                            Exit For
                        ElseIf weightedScore >= 41 And weightedScore <= 50 Then
                            total = total + 20
                            Exit For
                        ElseIf weightedScore >= 51 And weightedScore <= 60 Then
                            total = total + 22
                            Exit For
                        ElseIf weightedScore >= 61 And weightedScore <= 70 Then
                            total = total + 25
                            Exit For
                        ElseIf weightedScore >= 71 And weightedScore <= 80 Then
                            total = total + 28
                            Exit For
                        ElseIf weightedScore >= 81 And weightedScore <= 90 Then
                            total = total + 30
                            Exit For
                        ElseIf weightedScore >= 91 And weightedScore <= 95 Then
                            total = total + 35
                            Exit For
                        ElseIf weightedScore >= 96 And weightedScore <= 100 Then
                            total = total + 40
                            Exit For
                        ElseIf weightedScore <= 100 Then
                            ' This branch is reached only by a negative weightedScore. It adds nothing but
                            ' still stops the search.
                            Exit For
                        Else
                            ' A weightedScore above 100 gets the top award of 40.
                            total = total + 40
                            Exit For
                        End If
                    End If
                Next
                ' The agency bonus applies only when ActionBy is not empty. The loop builds each
                ' agency's label from AgencyName, the decoded separator and AgencyInitial, and
                ' compares it with ActionBy. Entries with an empty AgencyName are skipped. The
                ' first match decides the bonus and ends the search, and no match adds nothing.
                If RecordStore.ActionBy(i) <> String.Empty Then
                    p = 0
                    For p = 0 To RecordStore.AgencyMaxIndex
                        If RecordStore.AgencyName(p) <> String.Empty Then
                            If RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) = RecordStore.ActionBy(i) Then
                                ' Here the rating arrays are read at the agency index p, not at
                                ' the department index used for averageRating. Ratings below 70 add nothing.
                                ' An unknown category adds nothing either, but still ends the
                                ' search.
                                Select Case category
                                    ' For the first category the bonus follows Rating(p): 70-80
                                    ' draws 7 to 15, 81-90 draws 15 to 25, 91-95 draws 30 to 40
                                    ' and 96 or more draws 50 to 60, each passed through CInt. A
                                    ' rise from 90 to 91 moves the draw from at most 25 to at
                                    ' least 30.
                                    Case StringDecoder.GetString(1203340776)
                                        If RecordStore.Rating(p) >= 70 And RecordStore.Rating(p) <= 80 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(7, 15))
                                        ElseIf RecordStore.Rating(p) >= 81 And RecordStore.Rating(p) <= 90 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(15, 25))
                                        ElseIf RecordStore.Rating(p) >= 91 And RecordStore.Rating(p) <= 95 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(30, 40))
                                        ElseIf RecordStore.Rating(p) >= 96 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(50, 60))
                                        End If
                                    ' The second category applies the same four bands to
                                    ' ServiceRating(p), and the third and fourth below use
                                    ' TimeRating(p) and BudgetRating(p). Each reads the agency
                                    ' index p, not the department index.
                                    Case StringDecoder.GetString(1203340676)
                                        If RecordStore.ServiceRating(p) >= 70 And RecordStore.ServiceRating(p) <= 80 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(7, 15))
                                        ElseIf RecordStore.ServiceRating(p) >= 81 And RecordStore.ServiceRating(p) <= 90 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(15, 25))
                                        ElseIf RecordStore.ServiceRating(p) >= 91 And RecordStore.ServiceRating(p) <= 95 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(30, 40))
                                        ElseIf RecordStore.ServiceRating(p) >= 96 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(50, 60))
                                        End If
                                    Case StringDecoder.GetString(1203340685)
                                        If RecordStore.TimeRating(p) >= 70 And RecordStore.TimeRating(p) <= 80 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(7, 15))
                                        ElseIf RecordStore.TimeRating(p) >= 81 And RecordStore.TimeRating(p) <= 90 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(15, 25))
                                        ElseIf RecordStore.TimeRating(p) >= 91 And RecordStore.TimeRating(p) <= 95 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(30, 40))
                                        ElseIf RecordStore.TimeRating(p) >= 96 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(50, 60))
                                        End If
                                    Case StringDecoder.GetString(1203340690)
                                        If RecordStore.BudgetRating(p) >= 70 And RecordStore.BudgetRating(p) <= 80 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(7, 15))
                                        ElseIf RecordStore.BudgetRating(p) >= 81 And RecordStore.BudgetRating(p) <= 90 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(15, 25))
                                        ElseIf RecordStore.BudgetRating(p) >= 91 And RecordStore.BudgetRating(p) <= 95 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(30, 40))
                                        ElseIf RecordStore.BudgetRating(p) >= 96 Then
                                            total = total + CInt(ScoreHelpers.RandomBetween(50, 60))
                                        End If
                                End Select
                                ' Exit For runs after the Select whether or not a bonus was added,
                                ' so a matched agency rated below 70 still ends the search.
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' The random points come from two chained draws. j is drawn from 25 to 150 and
                ' becomes the lower bound of the second draw, so randomPoints lies between j and
                ' 150. A j of 140 leaves only 140 to 150, while a j of 25 allows the full range,
                ' which pulls randomPoints toward 150.
                j = CInt(ScoreHelpers.RandomBetween(25, 150))
                randomPoints = CInt(ScoreHelpers.RandomBetween(j, 150))
                ' randomPoints is the last addition before the level step. Before it, the fixed
                ' buckets can add at most 247 + 225 + 120 + 175 + 225 + 32 + 63 + 40 = 1127
                ' points, plus the agency bonus. The category block later adds lookup and account
                ' scores on top.
                total = total + randomPoints

                ' st is the percentage taken off the direct share in every payout band, and it is
                ' also passed to WithdrawFromPool and HostNameTables.AddEntry. It stays 0 for a
                ' level of 2 or less, which is then paid with no cut.
                Dim st As Integer = 0
                Dim topRated As Boolean = False
                ' Each level test is a pair such as > 2 And <= 3, which for an Integer covers one
                ' or two exact values: 3 draws 8 to 12, 4 draws 12 to 16, and 5 and 6 draw 16 to
                ' 25. The draws rise with level, but 55-65 for levels 11-12 jumps to 78-85 for
                ' 13-14.
                If level > 2 And level <= 3 Then
                    st = CInt(ScoreHelpers.RandomBetween(8, 12))
                ElseIf level > 3 And level <= 4 Then
                    st = CInt(ScoreHelpers.RandomBetween(12, 16))
                ElseIf level > 4 And level <= 6 Then
                    st = CInt(ScoreHelpers.RandomBetween(16, 25))
                ElseIf level > 6 And level <= 7 Then
                    st = CInt(ScoreHelpers.RandomBetween(25, 35))
                ElseIf level > 7 And level <= 9 Then
                    st = CInt(ScoreHelpers.RandomBetween(35, 40))
                ElseIf level > 9 And level <= 10 Then
                    st = CInt(ScoreHelpers.RandomBetween(40, 55))
                ElseIf level > 10 And level <= 12 Then
                    st = CInt(ScoreHelpers.RandomBetween(55, 65))
                ElseIf level > 12 And level <= 14 Then
                    st = CInt(ScoreHelpers.RandomBetween(78, 85))
                ElseIf level > 14 And level <= 16 Then
                    ' Levels 15 and 16 draw 85 to 95, so the cut can take most of bxt. With st 90,
                    ' a direct share of 400 becomes 400 - 360 = 40.
                    st = CInt(ScoreHelpers.RandomBetween(85, 95))
                ElseIf level > 16 Then
                    ' The share test compares categoryRating, the category rating chosen above, against 90.
                    If categoryRating >= 90 Then
                        ' topRated is True only at 90 or above. A categoryRating of 0, which an
                        ' unknown Commitment or category leaves, takes the False path below.
                        topRated = True
                    Else
                        topRated = False
                    End If
                    ' Above level 16, records that are not top rated get no random cut.
                    ' ScoreHelpers.ApplyScoreTotals runs first, and then Active and RemainingTerms
                    ' decide whether the record is retired or uses up one remaining term.
                    If topRated = False Then
                        ' ApplyScoreTotals(i, 1) runs before the Active test, so it also applies
                        ' to a record that the next lines retire.
                        ScoreHelpers.ApplyScoreTotals(i, 1)
                        ' An inactive record is retired at once. RemainingTerms, Guaranteed and
                        ' LossWork are set, HostNameTables.AddEntry(i) is called, and Exit Sub
                        ' leaves before any category payout. The period totals at the end are not
                        ' touched, so PeriodTotal keeps its previous value. The Finally block
                        ' still runs.
                        If RecordStore.Active(i) = False Then
                            st = 100
                            RecordStore.Active(i) = False
                            RecordStore.RemainingTerms(i) = 0
                            RecordStore.Guaranteed(i) = False
                            RecordStore.LossWork(i) = True
                            HostNameTables.AddEntry(i)
                            Exit Sub
                        Else
                            ' An active record with no terms left is retired the same way, but
                            ' without Exit Sub. Execution goes on with st still 0, so this turn is
                            ' paid in full.
                            If RecordStore.RemainingTerms(i) <= 0 Then
                                RecordStore.Active(i) = False
                                RecordStore.RemainingTerms(i) = 0
                                RecordStore.Guaranteed(i) = False
                                RecordStore.LossWork(i) = True
                                HostNameTables.AddEntry(i)
                            ElseIf RecordStore.RemainingTerms(i) > 0 Then
                                ' An active record with terms left uses up one and is paid this
                                ' turn with st 0. A record at 1 reaches 0 here and is retired by
                                ' the branch above if a later call takes this path again.
                                RecordStore.RemainingTerms(i) = RecordStore.RemainingTerms(i) - 1
                            End If
                        End If
                    ElseIf topRated = True Then
                        ' Top-rated records draw a cut of 90 to 98 only when level is 17 to 20.
                        ' Above 20, st stays 0 and the payout has no cut.
                        If level > 16 And level <= 20 Then
                            st = CInt(ScoreHelpers.RandomBetween(90, 98))
                        End If
                    End If
                End If

                ' Each category block finds the record's source, adds source and account scores to
                ' total, turns total into a payout and credits it. An unknown category pays
                ' nothing. The period totals at the end still run, with turnPayout at 0, so PeriodTotal
                ' becomes 0.
                Select Case category
                    ' The four source lists are searched one after another, and no loop skips the
                    ' ones after it. If Source matches entries in more than one list, each match
                    ' adds its LookupScore and LookupTableValue, and the last match sets stream,
                    ' pos and cta. With no match, cta stays 0 and no source array is credited
                    ' later.
                    Case StringDecoder.GetString(1203340776)
                        For p = 0 To RecordStore.AgencyMaxIndex
                            ' An agency matches when Source equals AgencyName joined with the
                            ' decoded separator and AgencyInitial. The second test checks that
                            ' same joined label, not AgencyName alone, against String.Empty.
                            If RecordStore.Source(i) = RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) And RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203345976)
                                pos = p
                                cta = 1
                                ' LookupScore's second argument follows the stream: 1 for agencies
                                ' and partners, 2 for papers and magazines. Its third argument
                                ' equals the cta just set. Together they tell the call which of
                                ' the four lists p indexes.
                                total = total + LookupScore(2, 1, 1, p, StringDecoder.GetString(1203340776))
                                ' LookupTableValue is read with the agency's key, and CInt wraps
                                ' the whole sum, so a fractional value is rounded together with
                                ' total. For example, 300 + 12.5 gives 312 under half-to-even
                                ' rounding.
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.AgencyKey(p), StringDecoder.GetString(1203340776)))
                                Exit For
                            End If
                        Next
                        ' The partner search runs to a fixed 1000 rather than a MaxIndex property,
                        ' so PartnerName and PartnerInitial need at least 1001 entries. A shorter
                        ' array throws, the Catch logs the error, and the rest of the payout is
                        ' skipped.
                        For p = 0 To 1000
                            If RecordStore.Source(i) = RecordStore.PartnerName(p) & StringDecoder.GetString(1203339491) & RecordStore.PartnerInitial(p) And RecordStore.PartnerName(p) & StringDecoder.GetString(1203339491) & RecordStore.PartnerInitial(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203345976)
                                pos = p
                                cta = 2
                                total = total + LookupScore(2, 1, 2, p, StringDecoder.GetString(1203340776))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.PartnerKey(p), StringDecoder.GetString(1203340776)))
                                Exit For
                            End If
                        Next
                        For p = 0 To RecordStore.PaperMaxIndex
                            ' Papers and magazines match on their name alone, with no separator or
                            ' initial, and set the second stream string.
                            If RecordStore.Source(i) = RecordStore.PaperName(p) And RecordStore.PaperName(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203341519)
                                pos = p
                                cta = 1
                                total = total + LookupScore(2, 2, 1, p, StringDecoder.GetString(1203340776))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.PaperKey(p), StringDecoder.GetString(1203340776)))
                                Exit For
                            End If
                        Next
                        ' The magazine search runs to a fixed 250, so MagazineName and MagazineKey
                        ' need at least 251 entries.
                        For p = 0 To 250
                            If RecordStore.Source(i) = RecordStore.MagazineName(p) And RecordStore.MagazineName(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203341519)
                                pos = p
                                cta = 2
                                total = total + LookupScore(2, 2, 2, p, StringDecoder.GetString(1203340776))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.MagazineKey(p), StringDecoder.GetString(1203340776)))
                                Exit For
                            End If
                        Next
                        ' The account is searched once more, here to score IncomeRatings for the
                        ' first category. Eleven buckets pay from 5 to 100, and a rating of 72
                        ' adds 60. A rating outside 0-100 adds nothing, and the Exit For after the
                        ' chain still ends the search.
                        For mk = 0 To RecordStore.MaxIndex
                            If RecordStore.AccountCode(i) = BatchProcessor.AccountCodes(mk) Then
                                If BatchProcessor.IncomeRatings(mk) >= 0 And BatchProcessor.IncomeRatings(mk) <= 10 Then
                                    total = total + 5
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 11 And BatchProcessor.IncomeRatings(mk) <= 20 Then
                                    total = total + 10
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 21 And BatchProcessor.IncomeRatings(mk) <= 30 Then
                                    total = total + 20
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 31 And BatchProcessor.IncomeRatings(mk) <= 40 Then
                                    total = total + 30
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 41 And BatchProcessor.IncomeRatings(mk) <= 50 Then
                                    total = total + 35
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 51 And BatchProcessor.IncomeRatings(mk) <= 60 Then
                                    total = total + 45
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 61 And BatchProcessor.IncomeRatings(mk) <= 70 Then
                                    total = total + 50
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 71 And BatchProcessor.IncomeRatings(mk) <= 80 Then
                                    total = total + 60
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 81 And BatchProcessor.IncomeRatings(mk) <= 90 Then
                                    total = total + 70
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 91 And BatchProcessor.IncomeRatings(mk) <= 95 Then
                                    total = total + 85
                                    Exit For
                                ElseIf BatchProcessor.IncomeRatings(mk) >= 96 And BatchProcessor.IncomeRatings(mk) <= 100 Then
                                    total = total + 100
                                    Exit For
                                End If
                                Exit For
                            End If
                        Next
                        ' The first category's bands are 0-100, then steps of 50 up to 2100, 41
                        ' bands in all. A total below 0 or above 2100 matches none: t1 and bxt
                        ' stay 0, HostNameTables.AddEntry is skipped, and settlement below still
                        ' runs with zero amounts.
                        If total >= 0 And total <= 100 Then
                            ' unit is the percentage of the raw amount paid directly, and the
                            ' remaining 100 - unit goes through the pool. A unit of 40 sends 60
                            ' percent to WithdrawFromPool and keeps 40 percent as bxt.
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            ' bxu is drawn between the band's two limits. In this category the
                            ' ranges run end to end, 200-1000, 1000-2000, 2000-4000 and so on, so
                            ' each band starts where the one below ends.
                            bxu = ScoreHelpers.RandomBetween(200, 1000)
                            ' CalculateBonus receives the account weight xv, the raw amount, the
                            ' account index nc and a fixed decoded string. Its result is
                            ' subtracted, and the split below works on what remains. If it
                            ' returned 150 on a draw of 900, the split would use 750.
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            ' st1 is the pool share, rounded by CLng after floating-point
                            ' division. A bxu of 750 with unit 40 gives 750 * 60 / 100 = 450.
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            ' WithdrawFromPool receives the pool share, the category and the cut
                            ' st. Its result, not st1, becomes t1, and only t1 later reaches the
                            ' Last and Base arrays.
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            ' bxt is computed from bxu on its own, not as bxu - st1, so each share
                            ' is rounded separately and the two can sum to less than bxu. A bxu of
                            ' 1025 with unit 42 gives 430.5, rounded to 430, and 594.5, rounded to
                            ' 594, which sum to 1024.
                            bxt = CLng((bxu * unit) / 100)
                            ' The cut takes st percent off bxt and rounds again. bxt 400 with st
                            ' 10 becomes 400 - 40 = 360, and st 0 leaves it unchanged.
                            bxt = CLng(bxt - (bxt * st) / 100)
                            ' ApplyDiscount receives the record index and the cut direct share,
                            ' and its result replaces bxt, so every later raise works on the
                            ' discounted value.
                            bxt = ApplyDiscount(i, bxt)
                            ' HostNameTables.AddEntry records the source type cta, the position
                            ' pos, the stream, a bucket number and the cut st for the category. In
                            ' the first category the bucket argument is 1 in every band. With no
                            ' source match it is called with cta 0, pos 0 and an empty stream.
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 101 And total <= 150 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            ' Each band changes only its pair of limits. The split, cut, discount
                            ' and AddEntry steps are the same in every band. A total of 120 draws
                            ' between 1000 and 2000 here.
                            bxu = ScoreHelpers.RandomBetween(1000, 2000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 151 And total <= 200 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2000, 4000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 201 And total <= 250 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(4000, 5000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 251 And total <= 300 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(5000, 7000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 301 And total <= 350 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(7000, 9000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 351 And total <= 400 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(9000, 11000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 401 And total <= 450 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(11000, 14000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 451 And total <= 500 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(14000, 16000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 501 And total <= 550 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(16000, 19000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 551 And total <= 600 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(19000, 22000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 601 And total <= 650 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(22000, 24000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 651 And total <= 700 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(24000, 27000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 701 And total <= 750 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(27000, 30000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 751 And total <= 800 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(30000, 35000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 801 And total <= 850 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(35000, 38000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 851 And total <= 900 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(38000, 40000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 901 And total <= 950 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(40000, 45000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 951 And total <= 1000 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(45000, 51000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1001 And total <= 1050 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(51000, 55000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1051 And total <= 1100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(55000, 61000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1101 And total <= 1150 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(61000, 71000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1151 And total <= 1200 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(71000, 82000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1201 And total <= 1250 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(82000, 91000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1251 And total <= 1300 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            ' In the middle bands the ranges widen as total grows: 1251-1300 draws
                            ' 91000 to 105000, a span of 14000, while 451-500 spans only 2000.
                            bxu = ScoreHelpers.RandomBetween(91000, 105000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1301 And total <= 1350 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(105000, 125000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1351 And total <= 1400 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(125000, 135000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1401 And total <= 1450 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(135000, 142000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1451 And total <= 1500 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(142000, 155000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1501 And total <= 1550 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(155000, 175000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1551 And total <= 1600 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(175000, 185000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1601 And total <= 1650 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(185000, 198000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1651 And total <= 1700 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(198000, 225000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1701 And total <= 1750 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(225000, 250000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1751 And total <= 1800 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(250000, 300000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1801 And total <= 1850 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            ' Near the top the ranges widen quickly. 1751-1800 draws 250000 to
                            ' 300000 and this band draws 300000 to 400000, so 50 more points of
                            ' total can add up to 150000 to the raw amount.
                            bxu = ScoreHelpers.RandomBetween(300000, 400000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1851 And total <= 1900 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(400000, 450000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1901 And total <= 1950 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(450000, 500000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 1951 And total <= 2000 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            ' Passing 2000 moves the lowest possible draw from 500000 in this band
                            ' to 700000 in the next, a jump of 100000 past this band's upper limit
                            ' of 600000.
                            bxu = ScoreHelpers.RandomBetween(500000, 600000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 2001 And total <= 2050 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            ' The 2001-2050 band draws 700000 to 1000000 and the 2051-2100 band
                            ' 800000 to 1000000. The top two bands overlap, so a total of 2030 can
                            ' be paid more than a total of 2080.
                            bxu = ScoreHelpers.RandomBetween(700000, 1000000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        ElseIf total >= 2051 And total <= 2100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(800000, 1000000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340776), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340776))
                        End If
                        ' After the band, only bxt gets a date raise, and t1 is untouched.
                        ' RecordStore.Now2 is formatted with a decoded format under the culture
                        ' set at the top and compared with four decoded strings in turn, so at
                        ' most one branch runs. The first adds 15 percent for every record: bxt
                        ' 360 gets l = 54 and becomes 414.
                        If RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339191) Then
                            l = CLng((bxt * 15) / 100)
                            bxt = bxt + l
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339078) Then
                            ' The other three date matches add 5 percent only when DepartmentCode
                            ' equals one of the five listed codes, and other departments get
                            ' nothing. CLng rounds half to even, so bxt 410 gets 20.5, which
                            ' becomes 20, and ends at 430.
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344394)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344412)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339080) Then
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344394)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344412)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339091) Then
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344394)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344412)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        End If
                        ' ActionBy and ActionTo each credit at most one agency, found by its
                        ' joined label. ByTotals is credited before the raise, so it holds the
                        ' amounts as they stood after the date raise: t1 600 and bxt 400 add 1000.
                        If Not RecordStore.ActionBy(i) = String.Empty Then
                            For p = 0 To RecordStore.AgencyMaxIndex
                                If RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) = RecordStore.ActionBy(i) Then
                                    RecordStore.ByTotals(p) = RecordStore.ByTotals(p) + t1 + bxt
                                    ' In the first category the raise follows the agency's Rating:
                                    ' 70-80 adds 5 percent, 81-90 adds 10, and 91 to 1000 adds 20,
                                    ' to both t1 and bxt. With Rating 85, t1 600 becomes 660 and
                                    ' bxt 400 becomes 440. Below 70 nothing changes, and the Exit
                                    ' For after the chain still ends the search.
                                    If RecordStore.Rating(p) >= 70 And RecordStore.Rating(p) <= 80 Then
                                        t1 = t1 + CLng(t1 * 5 / 100)
                                        bxt = bxt + CLng(bxt * 5 / 100)
                                        Exit For
                                    ElseIf RecordStore.Rating(p) >= 81 And RecordStore.Rating(p) <= 90 Then
                                        t1 = t1 + CLng(t1 * 10 / 100)
                                        bxt = bxt + CLng(bxt * 10 / 100)
                                        Exit For
                                    ElseIf RecordStore.Rating(p) >= 91 And RecordStore.Rating(p) <= 1000 Then
                                        t1 = t1 + CLng(t1 * 20 / 100)
                                        bxt = bxt + CLng(bxt * 20 / 100)
                                        Exit For
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        ' ActionTo is credited with the amounts after any ActionBy raise, then
                        ' raises them by smaller steps of 2, 5 or 10 percent. Continuing the
                        ' example, ToTotals gains 660 + 440 = 1100, and a Rating of 92 brings t1
                        ' to 726 and bxt to 484. If both name the same agency, both raises apply
                        ' in turn.
                        If Not RecordStore.ActionTo(i) = String.Empty Then
                            For p = 0 To RecordStore.AgencyMaxIndex
                                If RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) = RecordStore.ActionTo(i) Then
                                    RecordStore.ToTotals(p) = RecordStore.ToTotals(p) + t1 + bxt
                                    If RecordStore.Rating(p) >= 70 And RecordStore.Rating(p) <= 80 Then
                                        t1 = t1 + CLng(t1 * 2 / 100)
                                        bxt = bxt + CLng(bxt * 2 / 100)
                                        Exit For
                                    ElseIf RecordStore.Rating(p) >= 81 And RecordStore.Rating(p) <= 90 Then
                                        t1 = t1 + CLng(t1 * 5 / 100)
                                        bxt = bxt + CLng(bxt * 5 / 100)
                                        Exit For
                                    ElseIf RecordStore.Rating(p) >= 91 And RecordStore.Rating(p) <= 1000 Then
                                        t1 = t1 + CLng(t1 * 10 / 100)
                                        bxt = bxt + CLng(bxt * 10 / 100)
                                        Exit For
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        ' SettleRewards receives only bxt, after every raise, and t1 is not passed
                        ' to it.
                        SettleRewards(1, i, bxt, StringDecoder.GetString(1203340776))
                        ' RatingCurrent and RatingLast accumulate across calls, bxt into the first
                        ' and t1 into the second. RatingTotal is overwritten with this turn's sum,
                        ' so a turn that pays 0 sets it to 0 and leaves the other two unchanged.
                        RecordStore.RatingCurrent(i) = RecordStore.RatingCurrent(i) + bxt
                        RecordStore.RatingLast(i) = RecordStore.RatingLast(i) + t1
                        RecordStore.RatingTotal(i) = t1 + bxt
                        ' turnPayout carries this turn's payout to the unit stat here and to the period
                        ' totals after the Select.
                        turnPayout = bxt + t1
                        ' TrackPeakValues runs after this record's three Rating totals are updated
                        ' and before the source arrays are credited. It receives nc from the first
                        ' account search and the record's Commitment.
                        BatchProcessor.TrackPeakValues(1, i, nc, RecordStore.Commitment(i))
                        ' cta and stream together pick the credited list, matching how the source
                        ' loops set them. cta 1 with the first stream string is an agency, cta 1
                        ' with the second is a paper, cta 2 with the first is a partner, and cta 2
                        ' with the second is a magazine. pos indexes that list, and cta 0 credits
                        ' none.
                        If cta = 1 Then
                            If stream = StringDecoder.GetString(1203345976) Then
                                RecordStore.AgencyRatingBase(pos) = RecordStore.AgencyRatingBase(pos) + t1
                                RecordStore.AgencyRatingExtra(pos) = RecordStore.AgencyRatingExtra(pos) + bxt
                            ElseIf stream = StringDecoder.GetString(1203341519) Then
                                RecordStore.PaperRatingBase(pos) = RecordStore.PaperRatingBase(pos) + t1
                                RecordStore.PaperRatingExtra(pos) = RecordStore.PaperRatingExtra(pos) + bxt
                            End If
                        ElseIf cta = 2 Then
                            If stream = StringDecoder.GetString(1203345976) Then
                                RecordStore.PartnerRatingBase(pos) = RecordStore.PartnerRatingBase(pos) + t1
                                RecordStore.PartnerRatingExtra(pos) = RecordStore.PartnerRatingExtra(pos) + bxt
                            ElseIf stream = StringDecoder.GetString(1203341519) Then
                                RecordStore.MagazineRatingBase(pos) = RecordStore.MagazineRatingBase(pos) + t1
                                RecordStore.MagazineRatingExtra(pos) = RecordStore.MagazineRatingExtra(pos) + bxt
                            End If
                        End If
                        BatchProcessor.UnitMaxHealth(nc) = BatchProcessor.UnitMaxHealth(nc) + turnPayout
                    ' The second category repeats the first one's source search, settlement and
                    ' crediting, passing its own category string to each call. It differs in its
                    ' account rating, band table, department list and arrays: CreditRatings, 24
                    ' numbered bands, ServiceRating raises, the Service arrays, and UnitHealth at
                    ' index nc.
                    Case StringDecoder.GetString(1203340676)
                        For p = 0 To RecordStore.AgencyMaxIndex
                            If RecordStore.Source(i) = RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) And RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203345976)
                                pos = p
                                cta = 1
                                total = total + LookupScore(2, 1, 1, p, StringDecoder.GetString(1203340676))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.AgencyKey(p), StringDecoder.GetString(1203340676)))
                                Exit For
                            End If
                        Next
                        For p = 0 To 1000
                            If RecordStore.Source(i) = RecordStore.PartnerName(p) & StringDecoder.GetString(1203339491) & RecordStore.PartnerInitial(p) And RecordStore.PartnerName(p) & StringDecoder.GetString(1203339491) & RecordStore.PartnerInitial(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203345976)
                                pos = p
                                cta = 2
                                total = total + LookupScore(2, 1, 2, p, StringDecoder.GetString(1203340676))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.PartnerKey(p), StringDecoder.GetString(1203340676)))
                                Exit For
                            End If
                        Next
                        For p = 0 To RecordStore.PaperMaxIndex
                            If RecordStore.Source(i) = RecordStore.PaperName(p) And RecordStore.PaperName(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203341519)
                                pos = p
                                cta = 1
                                total = total + LookupScore(2, 2, 1, p, StringDecoder.GetString(1203340676))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.PaperKey(p), StringDecoder.GetString(1203340676)))
                                Exit For
                            End If
                        Next
                        For p = 0 To 250
                            If RecordStore.Source(i) = RecordStore.MagazineName(p) And RecordStore.MagazineName(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203341519)
                                pos = p
                                cta = 2
                                total = total + LookupScore(2, 2, 2, p, StringDecoder.GetString(1203340676))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.MagazineKey(p), StringDecoder.GetString(1203340676)))
                                Exit For
                            End If
                        Next
                        ' CreditRatings scores the account with the same eleven buckets and awards
                        ' that IncomeRatings uses in the first category. A rating of 93 adds 85.
                        For mk = 0 To RecordStore.MaxIndex
                            If RecordStore.AccountCode(i) = BatchProcessor.AccountCodes(mk) Then
                                If BatchProcessor.CreditRatings(mk) >= 0 And BatchProcessor.CreditRatings(mk) <= 10 Then
                                    total = total + 5
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 11 And BatchProcessor.CreditRatings(mk) <= 20 Then
                                    total = total + 10
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 21 And BatchProcessor.CreditRatings(mk) <= 30 Then
                                    total = total + 20
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 31 And BatchProcessor.CreditRatings(mk) <= 40 Then
                                    total = total + 30
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 41 And BatchProcessor.CreditRatings(mk) <= 50 Then
                                    total = total + 35
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 51 And BatchProcessor.CreditRatings(mk) <= 60 Then
                                    total = total + 45
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 61 And BatchProcessor.CreditRatings(mk) <= 70 Then
                                    total = total + 50
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 71 And BatchProcessor.CreditRatings(mk) <= 80 Then
                                    total = total + 60
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 81 And BatchProcessor.CreditRatings(mk) <= 90 Then
                                    total = total + 70
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 91 And BatchProcessor.CreditRatings(mk) <= 95 Then
                                    total = total + 85
                                    Exit For
                                ElseIf BatchProcessor.CreditRatings(mk) >= 96 And BatchProcessor.CreditRatings(mk) <= 100 Then
                                    total = total + 100
                                    Exit For
                                End If
                                Exit For
                            End If
                        Next
                        ' The second category's bands are 0-50 and 51-100, then steps of 100 up to
                        ' 1700, steps of 50 up to 2000, and a last band of 2001-2100. A total of
                        ' 120 draws 1000 to 2200 here, against 1000 to 2000 in the first category.
                        If total >= 0 And total <= 50 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(200, 500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            ' The fifth argument to HostNameTables.AddEntry counts the bands here:
                            ' 1 for 0-50, 2 for 51-100, and so on up to 24.
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 51 And total <= 100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(500, 1500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 2, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 101 And total <= 200 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            ' The ranges here overlap: 101-200 draws 1000 to 2200 and 201-300
                            ' draws 2000 to 2700. A higher total does not guarantee a larger raw
                            ' amount, and 301-400 at 2500 to 3500 overlaps 201-300 again.
                            bxu = ScoreHelpers.RandomBetween(1000, 2200)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 3, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 201 And total <= 300 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2000, 2700)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 4, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 301 And total <= 400 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2500, 3500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 5, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 401 And total <= 500 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2800, 5500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 6, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 501 And total <= 600 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(3500, 6500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 7, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 601 And total <= 700 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(6000, 7800)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 8, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 701 And total <= 800 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(7000, 9200)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 9, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 801 And total <= 900 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(9000, 11500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 10, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 901 And total <= 1000 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(10000, 13500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 11, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1001 And total <= 1100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(12000, 15500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 12, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1101 And total <= 1200 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(13500, 17500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 13, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1201 And total <= 1300 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(14500, 19000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 14, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1301 And total <= 1400 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(15500, 21000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 15, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1401 And total <= 1500 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(17000, 24000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 16, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1501 And total <= 1600 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(22000, 35000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 17, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1601 And total <= 1700 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(30000, 40000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 18, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1701 And total <= 1750 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(40000, 70000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 19, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1751 And total <= 1800 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(70000, 100000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 20, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1801 And total <= 1850 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(100000, 150000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 21, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1851 And total <= 1900 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(150000, 250000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 22, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1901 And total <= 1950 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(250000, 350000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 23, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 1951 And total <= 2000 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(350000, 400000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 24, st, StringDecoder.GetString(1203340676))
                        ElseIf total >= 2001 And total <= 2100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(400000, 500000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340676), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            ' The 2001-2100 band passes 24 to AddEntry, the same number as
                            ' 1951-2000, so HostNameTables receives the same bucket number for
                            ' both bands.
                            HostNameTables.AddEntry(cta, 1, pos, stream, 24, st, StringDecoder.GetString(1203340676))
                        End If
                        If RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339191) Then
                            l = CLng((bxt * 15) / 100)
                            bxt = bxt + l
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339078) Then
                            ' The second category's department list has five codes like the first,
                            ' but its second code differs. A department raised 5 percent in one
                            ' category may therefore get nothing in the other.
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344879)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344412)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339080) Then
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344879)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344412)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339091) Then
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344879)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344412)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        End If
                        ' The agency raises here follow ServiceRating(p), with the same steps and
                        ' order as the first category's Rating test: ByTotals first, then 5, 10 or
                        ' 20 percent.
                        If Not RecordStore.ActionBy(i) = String.Empty Then
                            For p = 0 To RecordStore.AgencyMaxIndex
                                If RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) = RecordStore.ActionBy(i) Then
                                    RecordStore.ByTotals(p) = RecordStore.ByTotals(p) + t1 + bxt
                                    If RecordStore.ServiceRating(p) >= 70 And RecordStore.ServiceRating(p) <= 80 Then
                                        t1 = t1 + CLng(t1 * 5 / 100)
                                        bxt = bxt + CLng(bxt * 5 / 100)
                                        Exit For
                                    ElseIf RecordStore.ServiceRating(p) >= 81 And RecordStore.ServiceRating(p) <= 90 Then
                                        t1 = t1 + CLng(t1 * 10 / 100)
                                        bxt = bxt + CLng(bxt * 10 / 100)
                                        Exit For
                                    ElseIf RecordStore.ServiceRating(p) >= 91 And RecordStore.ServiceRating(p) <= 1000 Then
                                        t1 = t1 + CLng(t1 * 20 / 100)
                                        bxt = bxt + CLng(bxt * 20 / 100)
                                        Exit For
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        If Not RecordStore.ActionTo(i) = String.Empty Then
                            For p = 0 To RecordStore.AgencyMaxIndex
                                If RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) = RecordStore.ActionTo(i) Then
                                    RecordStore.ToTotals(p) = RecordStore.ToTotals(p) + t1 + bxt
                                    If RecordStore.ServiceRating(p) >= 70 And RecordStore.ServiceRating(p) <= 80 Then
                                        t1 = t1 + CLng(t1 * 2 / 100)
                                        bxt = bxt + CLng(bxt * 2 / 100)
                                        Exit For
                                    ElseIf RecordStore.ServiceRating(p) >= 81 And RecordStore.ServiceRating(p) <= 90 Then
                                        t1 = t1 + CLng(t1 * 5 / 100)
                                        bxt = bxt + CLng(bxt * 5 / 100)
                                        Exit For
                                    ElseIf RecordStore.ServiceRating(p) >= 91 And RecordStore.ServiceRating(p) <= 1000 Then
                                        t1 = t1 + CLng(t1 * 10 / 100)
                                        bxt = bxt + CLng(bxt * 10 / 100)
                                        Exit For
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        ' SettleRewards, the three Service totals, TrackPeakValues and the source
                        ' arrays receive the amounts in the same order as in the first category,
                        ' so ServiceTotal is overwritten and ServiceCurrent and ServiceLast
                        ' accumulate.
                        SettleRewards(1, i, bxt, StringDecoder.GetString(1203340676))
                        RecordStore.ServiceCurrent(i) = RecordStore.ServiceCurrent(i) + bxt
                        RecordStore.ServiceLast(i) = RecordStore.ServiceLast(i) + t1
                        RecordStore.ServiceTotal(i) = t1 + bxt
                        turnPayout = t1 + bxt
                        BatchProcessor.TrackPeakValues(1, i, nc, RecordStore.Commitment(i))
                        If cta = 1 Then
                            If stream = StringDecoder.GetString(1203345976) Then
                                RecordStore.AgencyServiceBase(pos) = RecordStore.AgencyServiceBase(pos) + t1
                                RecordStore.AgencyServiceExtra(pos) = RecordStore.AgencyServiceExtra(pos) + bxt
                            ElseIf stream = StringDecoder.GetString(1203341519) Then
                                RecordStore.PaperServiceBase(pos) = RecordStore.PaperServiceBase(pos) + t1
                                RecordStore.PaperServiceExtra(pos) = RecordStore.PaperServiceExtra(pos) + bxt
                            End If
                        ElseIf cta = 2 Then
                            If stream = StringDecoder.GetString(1203345976) Then
                                RecordStore.PartnerServiceBase(pos) = RecordStore.PartnerServiceBase(pos) + t1
                                RecordStore.PartnerServiceExtra(pos) = RecordStore.PartnerServiceExtra(pos) + bxt
                            ElseIf stream = StringDecoder.GetString(1203341519) Then
                                RecordStore.MagazineServiceBase(pos) = RecordStore.MagazineServiceBase(pos) + t1
                                RecordStore.MagazineServiceExtra(pos) = RecordStore.MagazineServiceExtra(pos) + bxt
                            End If
                        End If
                        BatchProcessor.UnitHealth(nc) = BatchProcessor.UnitHealth(nc) + turnPayout
                    ' The third category follows the same pattern, passing its own category string
                    ' to each call. It scores Agility for the account, raises by TimeRating for
                    ' agencies, and credits the Time arrays and UnitDefense.
                    Case StringDecoder.GetString(1203340685)
                        For p = 0 To RecordStore.AgencyMaxIndex
                            If RecordStore.Source(i) = RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) And RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203345976)
                                pos = p
                                cta = 1
                                total = total + LookupScore(2, 1, 1, p, StringDecoder.GetString(1203340685))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.AgencyKey(p), StringDecoder.GetString(1203340685)))
                                Exit For
                            End If
                        Next
                        For p = 0 To 1000
                            If RecordStore.Source(i) = RecordStore.PartnerName(p) & StringDecoder.GetString(1203339491) & RecordStore.PartnerInitial(p) And RecordStore.PartnerName(p) & StringDecoder.GetString(1203339491) & RecordStore.PartnerInitial(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203345976)
                                pos = p
                                cta = 2
                                total = total + LookupScore(2, 1, 2, p, StringDecoder.GetString(1203340685))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.PartnerKey(p), StringDecoder.GetString(1203340685)))
                                Exit For
                            End If
                        Next
                        For p = 0 To RecordStore.PaperMaxIndex
                            If RecordStore.Source(i) = RecordStore.PaperName(p) And RecordStore.PaperName(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203341519)
                                pos = p
                                cta = 1
                                total = total + LookupScore(2, 2, 1, p, StringDecoder.GetString(1203340685))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.PaperKey(p), StringDecoder.GetString(1203340685)))
                                Exit For
                            End If
                        Next
                        For p = 0 To 250
                            If RecordStore.Source(i) = RecordStore.MagazineName(p) And RecordStore.MagazineName(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203341519)
                                pos = p
                                cta = 2
                                total = total + LookupScore(2, 2, 2, p, StringDecoder.GetString(1203340685))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.MagazineKey(p), StringDecoder.GetString(1203340685)))
                                Exit For
                            End If
                        Next
                        For mk = 0 To RecordStore.MaxIndex
                            If RecordStore.AccountCode(i) = BatchProcessor.AccountCodes(mk) Then
                                ' Agility uses the eleven-bucket scale from 5 to 100. A value of
                                ' 45 falls in 41-50 and adds 35, and a value outside 0-100 adds
                                ' nothing.
                                If BatchProcessor.Agility(mk) >= 0 And BatchProcessor.Agility(mk) <= 10 Then
                                    total = total + 5
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 11 And BatchProcessor.Agility(mk) <= 20 Then
                                    total = total + 10
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 21 And BatchProcessor.Agility(mk) <= 30 Then
                                    total = total + 20
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 31 And BatchProcessor.Agility(mk) <= 40 Then
                                    total = total + 30
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 41 And BatchProcessor.Agility(mk) <= 50 Then
                                    total = total + 35
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 51 And BatchProcessor.Agility(mk) <= 60 Then
                                    total = total + 45
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 61 And BatchProcessor.Agility(mk) <= 70 Then
                                    total = total + 50
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 71 And BatchProcessor.Agility(mk) <= 80 Then
                                    total = total + 60
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 81 And BatchProcessor.Agility(mk) <= 90 Then
                                    total = total + 70
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 91 And BatchProcessor.Agility(mk) <= 95 Then
                                    total = total + 85
                                    Exit For
                                ElseIf BatchProcessor.Agility(mk) >= 96 And BatchProcessor.Agility(mk) <= 100 Then
                                    total = total + 100
                                    Exit For
                                End If
                                Exit For
                            End If
                        Next
                        ' The third category uses the second category's total boundaries and
                        ' bucket numbers, and the same raw ranges up to the 1201-1300 band.
                        If total >= 0 And total <= 50 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(200, 500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 51 And total <= 100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(500, 1500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 2, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 101 And total <= 200 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(1000, 2200)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 3, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 201 And total <= 300 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2000, 2700)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 4, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 301 And total <= 400 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2500, 3500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 5, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 401 And total <= 500 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2800, 5500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 6, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 501 And total <= 600 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(3500, 6500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 7, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 601 And total <= 700 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(6000, 7800)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 8, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 701 And total <= 800 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(7000, 9200)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 9, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 801 And total <= 900 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(9000, 11500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 10, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 901 And total <= 1000 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(10000, 13500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 11, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1001 And total <= 1100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(12000, 15500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 12, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1101 And total <= 1200 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(13500, 17500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 13, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1201 And total <= 1300 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(14500, 19000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 14, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1301 And total <= 1400 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            ' From 1301-1400 upward some raw ranges differ from the second
                            ' category: this band draws 15500 to 24000 instead of 15500 to 21000,
                            ' and the next draws 19000 to 28000 instead of 17000 to 24000.
                            bxu = ScoreHelpers.RandomBetween(15500, 24000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 15, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1401 And total <= 1500 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(19000, 28000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 16, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1501 And total <= 1600 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(35000, 40000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 17, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1601 And total <= 1700 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(40000, 47000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 18, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1701 And total <= 1750 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(47000, 70000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 19, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1751 And total <= 1800 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(70000, 105000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 20, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1801 And total <= 1850 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(105000, 155000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 21, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1851 And total <= 1900 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(150000, 250000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 22, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1901 And total <= 1950 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(300000, 350000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 23, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 1951 And total <= 2000 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(350000, 400000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 24, st, StringDecoder.GetString(1203340685))
                        ElseIf total >= 2001 And total <= 2100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(400000, 500000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340685), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 24, st, StringDecoder.GetString(1203340685))
                        End If
                        If RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339191) Then
                            l = CLng((bxt * 15) / 100)
                            bxt = bxt + l
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339078) Then
                            ' For the 5 percent date raise the third category lists four
                            ' department codes, one fewer than the first two categories, and its
                            ' second code again differs from both.
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344436)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339080) Then
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344436)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339091) Then
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344436)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        End If
                        ' The agency raises here follow TimeRating(p), with the same 5, 10 and 20
                        ' percent steps for ActionBy and 2, 5 and 10 for ActionTo.
                        If Not RecordStore.ActionBy(i) = String.Empty Then
                            For p = 0 To RecordStore.AgencyMaxIndex
                                If RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) = RecordStore.ActionBy(i) Then
                                    RecordStore.ByTotals(p) = RecordStore.ByTotals(p) + t1 + bxt
                                    If RecordStore.TimeRating(p) >= 70 And RecordStore.TimeRating(p) <= 80 Then
                                        t1 = t1 + CLng(t1 * 5 / 100)
                                        bxt = bxt + CLng(bxt * 5 / 100)
                                        Exit For
                                    ElseIf RecordStore.TimeRating(p) >= 81 And RecordStore.TimeRating(p) <= 90 Then
                                        t1 = t1 + CLng(t1 * 10 / 100)
                                        bxt = bxt + CLng(bxt * 10 / 100)
                                        Exit For
                                    ElseIf RecordStore.TimeRating(p) >= 91 And RecordStore.TimeRating(p) <= 1000 Then
                                        t1 = t1 + CLng(t1 * 20 / 100)
                                        bxt = bxt + CLng(bxt * 20 / 100)
                                        Exit For
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        If Not RecordStore.ActionTo(i) = String.Empty Then
                            For p = 0 To RecordStore.AgencyMaxIndex
                                If RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) = RecordStore.ActionTo(i) Then
                                    RecordStore.ToTotals(p) = RecordStore.ToTotals(p) + t1 + bxt
                                    If RecordStore.TimeRating(p) >= 70 And RecordStore.TimeRating(p) <= 80 Then
                                        t1 = t1 + CLng(t1 * 2 / 100)
                                        bxt = bxt + CLng(bxt * 2 / 100)
                                        Exit For
                                    ElseIf RecordStore.TimeRating(p) >= 81 And RecordStore.TimeRating(p) <= 90 Then
                                        t1 = t1 + CLng(t1 * 5 / 100)
                                        bxt = bxt + CLng(bxt * 5 / 100)
                                        Exit For
                                    ElseIf RecordStore.TimeRating(p) >= 91 And RecordStore.TimeRating(p) <= 1000 Then
                                        t1 = t1 + CLng(t1 * 10 / 100)
                                        bxt = bxt + CLng(bxt * 10 / 100)
                                        Exit For
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        SettleRewards(1, i, bxt, StringDecoder.GetString(1203340685))
                        RecordStore.TimeCurrent(i) = RecordStore.TimeCurrent(i) + bxt
                        RecordStore.TimeLast(i) = RecordStore.TimeLast(i) + t1
                        RecordStore.TimeTotal(i) = t1 + bxt
                        turnPayout = t1 + bxt
                        BatchProcessor.TrackPeakValues(1, i, nc, RecordStore.Commitment(i))
                        If cta = 1 Then
                            If stream = StringDecoder.GetString(1203345976) Then
                                RecordStore.AgencyTimeBase(pos) = RecordStore.AgencyTimeBase(pos) + t1
                                RecordStore.AgencyTimeExtra(pos) = RecordStore.AgencyTimeExtra(pos) + bxt
                            ElseIf stream = StringDecoder.GetString(1203341519) Then
                                RecordStore.PaperTimeBase(pos) = RecordStore.PaperTimeBase(pos) + t1
                                RecordStore.PaperTimeExtra(pos) = RecordStore.PaperTimeExtra(pos) + bxt
                            End If
                        ElseIf cta = 2 Then
                            If stream = StringDecoder.GetString(1203345976) Then
                                RecordStore.PartnerTimeBase(pos) = RecordStore.PartnerTimeBase(pos) + t1
                                RecordStore.PartnerTimeExtra(pos) = RecordStore.PartnerTimeExtra(pos) + bxt
                            ElseIf stream = StringDecoder.GetString(1203341519) Then
                                RecordStore.MagazineTimeBase(pos) = RecordStore.MagazineTimeBase(pos) + t1
                                RecordStore.MagazineTimeExtra(pos) = RecordStore.MagazineTimeExtra(pos) + bxt
                            End If
                        End If
                        BatchProcessor.UnitDefense(nc) = BatchProcessor.UnitDefense(nc) + turnPayout
                    ' The fourth category scores ExpenseRatings for the account, raises by
                    ' BudgetRating for agencies, and credits the Budget arrays and UnitAttack. It
                    ' alone adds a department raise before the date raises.
                    Case StringDecoder.GetString(1203340690)
                        For p = 0 To RecordStore.AgencyMaxIndex
                            If RecordStore.Source(i) = RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) And RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203345976)
                                pos = p
                                cta = 1
                                total = total + LookupScore(2, 1, 1, p, StringDecoder.GetString(1203340690))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.AgencyKey(p), StringDecoder.GetString(1203340690)))
                                Exit For
                            End If
                        Next
                        For p = 0 To 1000
                            If RecordStore.Source(i) = RecordStore.PartnerName(p) & StringDecoder.GetString(1203339491) & RecordStore.PartnerInitial(p) And RecordStore.PartnerName(p) & StringDecoder.GetString(1203339491) & RecordStore.PartnerInitial(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203345976)
                                pos = p
                                cta = 2
                                total = total + LookupScore(2, 1, 2, p, StringDecoder.GetString(1203340690))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.PartnerKey(p), StringDecoder.GetString(1203340690)))
                                Exit For
                            End If
                        Next
                        For p = 0 To RecordStore.PaperMaxIndex
                            If RecordStore.Source(i) = RecordStore.PaperName(p) And RecordStore.PaperName(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203341519)
                                pos = p
                                cta = 1
                                total = total + LookupScore(2, 2, 1, p, StringDecoder.GetString(1203340690))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.PaperKey(p), StringDecoder.GetString(1203340690)))
                                Exit For
                            End If
                        Next
                        For p = 0 To 250
                            If RecordStore.Source(i) = RecordStore.MagazineName(p) And RecordStore.MagazineName(p) <> String.Empty Then
                                stream = StringDecoder.GetString(1203341519)
                                pos = p
                                cta = 2
                                total = total + LookupScore(2, 2, 2, p, StringDecoder.GetString(1203340690))
                                total = CInt(total + ScoreHelpers.LookupTableValue(RecordStore.MagazineKey(p), StringDecoder.GetString(1203340690)))
                                Exit For
                            End If
                        Next
                        For mk = 0 To RecordStore.MaxIndex
                            If RecordStore.AccountCode(i) = BatchProcessor.AccountCodes(mk) Then
                                ' ExpenseRatings uses the same eleven buckets as the other account
                                ' ratings. A rating of 8 adds 5 and a rating of 100 adds 100.
                                If BatchProcessor.ExpenseRatings(mk) >= 0 And BatchProcessor.ExpenseRatings(mk) <= 10 Then
                                    total = total + 5
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 11 And BatchProcessor.ExpenseRatings(mk) <= 20 Then
                                    total = total + 10
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 21 And BatchProcessor.ExpenseRatings(mk) <= 30 Then
                                    total = total + 20
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 31 And BatchProcessor.ExpenseRatings(mk) <= 40 Then
                                    total = total + 30
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 41 And BatchProcessor.ExpenseRatings(mk) <= 50 Then
                                    total = total + 35
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 51 And BatchProcessor.ExpenseRatings(mk) <= 60 Then
                                    total = total + 45
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 61 And BatchProcessor.ExpenseRatings(mk) <= 70 Then
                                    total = total + 50
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 71 And BatchProcessor.ExpenseRatings(mk) <= 80 Then
                                    total = total + 60
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 81 And BatchProcessor.ExpenseRatings(mk) <= 90 Then
                                    total = total + 70
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 91 And BatchProcessor.ExpenseRatings(mk) <= 95 Then
                                    total = total + 85
                                    Exit For
                                ElseIf BatchProcessor.ExpenseRatings(mk) >= 96 And BatchProcessor.ExpenseRatings(mk) <= 100 Then
                                    total = total + 100
                                    Exit For
                                End If
                                Exit For
                            End If
                        Next
                        ' Band boundaries and bucket numbers match the second category, but
                        ' several raw ranges differ, most of all between 801 and 1300.
                        If total >= 0 And total <= 50 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(200, 500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 1, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 51 And total <= 100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(500, 1500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 2, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 101 And total <= 200 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(1000, 2200)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 3, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 201 And total <= 300 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2000, 2700)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 4, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 301 And total <= 400 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2500, 3500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 5, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 401 And total <= 500 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(2800, 5500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 6, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 501 And total <= 600 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(3500, 6500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 7, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 601 And total <= 700 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(6000, 7800)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 8, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 701 And total <= 800 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(7000, 9200)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 9, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 801 And total <= 900 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(9000, 10500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 10, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 901 And total <= 1000 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(10000, 11500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 11, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1001 And total <= 1100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            ' The 1001-1100 band draws only 12000 to 12500, the narrowest range in
                            ' this table, and 1101-1200 starts at 13200, so the two do not touch.
                            bxu = ScoreHelpers.RandomBetween(12000, 12500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 12, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1101 And total <= 1200 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(13200, 15500)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 13, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1201 And total <= 1300 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(13500, 17000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 14, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1301 And total <= 1400 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(14500, 21000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 15, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1401 And total <= 1500 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(18000, 25000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 16, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1501 And total <= 1600 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(29000, 38000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 17, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1601 And total <= 1700 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(35000, 50000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 18, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1701 And total <= 1750 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(42000, 65000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 19, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1751 And total <= 1800 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(61000, 75000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 20, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1801 And total <= 1850 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(75000, 105000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 21, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1851 And total <= 1900 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(100000, 150000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 22, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1901 And total <= 1950 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(200000, 250000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 23, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 1951 And total <= 2000 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(250000, 300000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 24, st, StringDecoder.GetString(1203340690))
                        ElseIf total >= 2001 And total <= 2100 Then
                            unit = CInt(ScoreHelpers.RandomBetween(35, 45))
                            bxu = ScoreHelpers.RandomBetween(300000, 400000)
                            bxu = bxu - CalculateBonus(xv, bxu, nc, StringDecoder.GetString(1203323440))
                            st1 = CLng((bxu * (100 - unit)) / 100)
                            t1 = WithdrawFromPool(i, st1, StringDecoder.GetString(1203340690), st)
                            bxt = CLng((bxu * unit) / 100)
                            bxt = CLng(bxt - (bxt * st) / 100)
                            bxt = ApplyDiscount(i, bxt)
                            HostNameTables.AddEntry(cta, 1, pos, stream, 24, st, StringDecoder.GetString(1203340690))
                        End If
                        ' One department gets a 20 percent raise on bxt before any date test. The
                        ' same code also appears in the 5 percent lists below, so on a matching
                        ' date that department gets both raises: bxt 1000 becomes 1200, then 1260.
                        If RecordStore.DepartmentCode(i) = StringDecoder.GetString(1203344849) Then
                            l = CLng((bxt * 20) / 100)
                            bxt = bxt + l
                        End If
                        ' This category compares Now2 with a different set of strings. The 15
                        ' percent string is the same as in the other categories, but of the three
                        ' 5 percent strings only the last one here appears in their tests.
                        If RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339191) Then
                            l = CLng((bxt * 15) / 100)
                            bxt = bxt + l
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339110) Then
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344849)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339114) Then
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344849)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203338292)) = StringDecoder.GetString(1203339078) Then
                            Select Case RecordStore.DepartmentCode(i)
                                Case StringDecoder.GetString(1203344493)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344849)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344390)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                                Case StringDecoder.GetString(1203344503)
                                    l = CLng((bxt * 5) / 100)
                                    bxt = bxt + l
                            End Select
                        End If
                        ' The agency raises here follow BudgetRating(p) and are applied after both
                        ' the department and date raises, so they work on the largest bxt of any
                        ' category step.
                        If Not RecordStore.ActionBy(i) = String.Empty Then
                            For p = 0 To RecordStore.AgencyMaxIndex
                                If RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) = RecordStore.ActionBy(i) Then
                                    RecordStore.ByTotals(p) = RecordStore.ByTotals(p) + t1 + bxt
                                    If RecordStore.BudgetRating(p) >= 70 And RecordStore.BudgetRating(p) <= 80 Then
                                        t1 = t1 + CLng(t1 * 5 / 100)
                                        bxt = bxt + CLng(bxt * 5 / 100)
                                        Exit For
                                    ElseIf RecordStore.BudgetRating(p) >= 81 And RecordStore.BudgetRating(p) <= 90 Then
                                        t1 = t1 + CLng(t1 * 10 / 100)
                                        bxt = bxt + CLng(bxt * 10 / 100)
                                        Exit For
                                    ElseIf RecordStore.BudgetRating(p) >= 91 And RecordStore.BudgetRating(p) <= 1000 Then
                                        t1 = t1 + CLng(t1 * 20 / 100)
                                        bxt = bxt + CLng(bxt * 20 / 100)
                                        Exit For
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        If Not RecordStore.ActionTo(i) = String.Empty Then
                            For p = 0 To RecordStore.AgencyMaxIndex
                                If RecordStore.AgencyName(p) & StringDecoder.GetString(1203339491) & RecordStore.AgencyInitial(p) = RecordStore.ActionTo(i) Then
                                    RecordStore.ToTotals(p) = RecordStore.ToTotals(p) + t1 + bxt
                                    If RecordStore.BudgetRating(p) >= 70 And RecordStore.BudgetRating(p) <= 80 Then
                                        t1 = t1 + CLng(t1 * 2 / 100)
                                        bxt = bxt + CLng(bxt * 2 / 100)
                                        Exit For
                                    ElseIf RecordStore.BudgetRating(p) >= 81 And RecordStore.BudgetRating(p) <= 90 Then
                                        t1 = t1 + CLng(t1 * 5 / 100)
                                        bxt = bxt + CLng(bxt * 5 / 100)
                                        Exit For
                                    ElseIf RecordStore.BudgetRating(p) >= 91 And RecordStore.BudgetRating(p) <= 1000 Then
                                        t1 = t1 + CLng(t1 * 10 / 100)
                                        bxt = bxt + CLng(bxt * 10 / 100)
                                        Exit For
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        SettleRewards(1, i, bxt, StringDecoder.GetString(1203340690))
                        RecordStore.BudgetCurrent(i) = RecordStore.BudgetCurrent(i) + bxt
                        RecordStore.BudgetLast(i) = RecordStore.BudgetLast(i) + t1
                        RecordStore.BudgetTotal(i) = t1 + bxt
                        turnPayout = t1 + bxt
                        BatchProcessor.TrackPeakValues(1, i, nc, RecordStore.Commitment(i))
                        If cta = 1 Then
                            If stream = StringDecoder.GetString(1203345976) Then
                                RecordStore.AgencyBudgetBase(pos) = RecordStore.AgencyBudgetBase(pos) + t1
                                RecordStore.AgencyBudgetExtra(pos) = RecordStore.AgencyBudgetExtra(pos) + bxt
                            ElseIf stream = StringDecoder.GetString(1203341519) Then
                                RecordStore.PaperBudgetBase(pos) = RecordStore.PaperBudgetBase(pos) + t1
                                RecordStore.PaperBudgetExtra(pos) = RecordStore.PaperBudgetExtra(pos) + bxt
                            End If
                        ElseIf cta = 2 Then
                            If stream = StringDecoder.GetString(1203345976) Then
                                RecordStore.PartnerBudgetBase(pos) = RecordStore.PartnerBudgetBase(pos) + t1
                                RecordStore.PartnerBudgetExtra(pos) = RecordStore.PartnerBudgetExtra(pos) + bxt
                            ElseIf stream = StringDecoder.GetString(1203341519) Then
                                RecordStore.MagazineBudgetBase(pos) = RecordStore.MagazineBudgetBase(pos) + t1
                                RecordStore.MagazineBudgetExtra(pos) = RecordStore.MagazineBudgetExtra(pos) + bxt
                            End If
                        End If
                        BatchProcessor.UnitAttack(nc) = BatchProcessor.UnitAttack(nc) + turnPayout
                End Select

                ' LastPeriodTotal keeps the old PeriodTotal before it is replaced, so the two hold
                ' this turn's amount and that of the previous call that reached this point.
                ' Retirement through Exit Sub skips all three lines.
                RecordStore.LastPeriodTotal(i) = RecordStore.PeriodTotal(i)
                ' PeriodTotal always gets this turn's turnPayout. That is 0 when the category or score
                ' band matched nothing.
                RecordStore.PeriodTotal(i) = turnPayout
                ' RunningTotal accumulates turnPayout across calls, and a turn with no matching
                ' category or band adds 0.
                RecordStore.RunningTotal(i) = RecordStore.RunningTotal(i) + turnPayout
            End If
        Catch ex As Exception
            ' Any exception inside the Try is logged through ScoreHelpers.WriteErrorLog with its
            ' message and full text, and the method then returns normally. Updates made before the
            ' failure, such as a ByTotals credit or a changed RemainingTerms, are not rolled back.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203339134) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            ' Finally runs on every exit from the Try, including the Exit Sub retirement path and
            ' after a logged exception.
            mk = 0
            p = 0
            total = 0
            j = 0
            randomPoints = 0
            turnPayout = 0
            stream = Nothing
            pos = 0
            nc = 0
            bxu = 0
            unit = 0
            t1 = 0
            bxt = 0
            l = 0
            weightedScore = 0
            cta = 0
            averageRating = 0
            ic = 0
            st1 = 0
            xv = 0
        End Try
    End Sub
End Module
