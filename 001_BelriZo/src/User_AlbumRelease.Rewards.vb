' Drives a multi-panel reward and summary screen through button click handlers. The reward
' calculation maps four ratings of the selected record to percentage columns, cuts every column by
' a band chosen from a remainder percentage, and applies the columns to four equal quarters of a
' fixed pool. The result is then raised to a satisfaction-based minimum, stored in PrizeTotal, and
' added to BaseReward and BonusReward to give GrandTotal. The other handlers switch which canvas,
' selector or label is visible, and the summary handler copies the three reward fields into saved
' fields before it displays them. Every handler first sets the thread's culture, then runs its
' body inside a Try that logs any exception through ScoreHelpers.WriteErrorLog instead of
' rethrowing it.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl

    ' Calculate Rewards
    Private Sub CalculateRewards(ByVal e As Object, ByVal ek As RoutedEventArgs) Handles CalculateRewardsButton.Click
        ' Sets the thread's formatting culture from a decoded name with user overrides on, so
        ' culture-sensitive formatting later in this handler uses that culture. Because click
        ' handlers run on the UI thread, the setting stays in force after the handler returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same name in its own call because CurrentCulture and
        ' CurrentUICulture are independent settings.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Treated as a percentage that selects one reduction band further down. Values from 0 to
        ' 90 cut every rating column, 91 and above leave the columns as they are, and a negative
        ' value matches no band and also leaves them unchanged.
        Dim Remainder As Integer = BatchProcessor.GetPercentValue(0, StringDecoder.GetString(1203324663))
        Dim Result As Long = 0
        Dim Counter As Integer = 0
        ' One amount per rating category, indexed 0 to 3. A VB upper bound of 3 gives four slots.
        Dim PreProduction(3) As Long
        ' One percentage column per category. The columns start at 0, so a category whose rating
        ' is negative matches no band and adds nothing to the prize.
        Dim PreProductionCol(3) As Integer
        ' The pool that is split evenly across the four categories. When every column is 100 and
        ' no cut applies, the prize before the satisfaction minimum equals this value.
        Dim calculate As Long = 750000
        Try
            ' IntValueThree picks the rating source: 1 uses the Service ratings and
            ' ServiceSatisfaction, and 2 uses the Audio ratings and AudioSatisfaction. Any other
            ' value computes nothing and leaves PrizeTotal, GrandTotal and the labels as they
            ' were. If _selectedIndex is out of range for the rating arrays, the first rating read
            ' throws, the exception is logged and no total is written.
            If DataFileImporter.IntValueThree = 1 Then
                '1st Category -------------------------------------------------------------------------------------------------------------------------------------------------------
                If RecordStore.ServiceRating1(_selectedIndex) >= 0 And RecordStore.ServiceRating1(_selectedIndex) <= 20 Then
                    ' Band table for whole-number ratings: 0-20 gives 5, 21-40 gives 10, 41-60
                    ' gives 25, 61-70 gives 50, 71-80 gives 65, 81-90 gives 85, and 91 or more
                    ' gives 100. For example, a rating of 65 gives 50, and a rating of 150 still
                    ' gives 100.
                    PreProductionCol(0) = 5
                ElseIf RecordStore.ServiceRating1(_selectedIndex) >= 21 And RecordStore.ServiceRating1(_selectedIndex) <= 40 Then
                    PreProductionCol(0) = 10
                ElseIf RecordStore.ServiceRating1(_selectedIndex) >= 41 And RecordStore.ServiceRating1(_selectedIndex) <= 60 Then
                    PreProductionCol(0) = 25
                ElseIf RecordStore.ServiceRating1(_selectedIndex) >= 61 And RecordStore.ServiceRating1(_selectedIndex) <= 70 Then
                    PreProductionCol(0) = 50
                ElseIf RecordStore.ServiceRating1(_selectedIndex) >= 71 And RecordStore.ServiceRating1(_selectedIndex) <= 80 Then
                    PreProductionCol(0) = 65
                ElseIf RecordStore.ServiceRating1(_selectedIndex) >= 81 And RecordStore.ServiceRating1(_selectedIndex) <= 90 Then
                    PreProductionCol(0) = 85
                ElseIf RecordStore.ServiceRating1(_selectedIndex) >= 91 Then
                    PreProductionCol(0) = 100
                End If

                '2nd Category -------------------------------------------------------------------------------------------------------------------------------------------------------
                If RecordStore.ServiceRating2(_selectedIndex) >= 0 And RecordStore.ServiceRating2(_selectedIndex) <= 20 Then
                    ' The same band table applied to the second rating. Each category is banded on
                    ' its own, so one low rating lowers only its own quarter of the pool.
                    PreProductionCol(1) = 5
                ElseIf RecordStore.ServiceRating2(_selectedIndex) >= 21 And RecordStore.ServiceRating2(_selectedIndex) <= 40 Then
                    PreProductionCol(1) = 10
                ElseIf RecordStore.ServiceRating2(_selectedIndex) >= 41 And RecordStore.ServiceRating2(_selectedIndex) <= 60 Then
                    PreProductionCol(1) = 25
                ElseIf RecordStore.ServiceRating2(_selectedIndex) >= 61 And RecordStore.ServiceRating2(_selectedIndex) <= 70 Then
                    PreProductionCol(1) = 50
                ElseIf RecordStore.ServiceRating2(_selectedIndex) >= 71 And RecordStore.ServiceRating2(_selectedIndex) <= 80 Then
                    PreProductionCol(1) = 65
                ElseIf RecordStore.ServiceRating2(_selectedIndex) >= 81 And RecordStore.ServiceRating2(_selectedIndex) <= 90 Then
                    PreProductionCol(1) = 85
                ElseIf RecordStore.ServiceRating2(_selectedIndex) >= 91 Then
                    PreProductionCol(1) = 100
                End If

                '3rd Category -------------------------------------------------------------------------------------------------------------------------------------------------------
                If RecordStore.ServiceRating3(_selectedIndex) >= 0 And RecordStore.ServiceRating3(_selectedIndex) <= 20 Then
                    ' The third rating goes into column 2 using the same bands. For example, a
                    ' rating of 45 gives 25.
                    PreProductionCol(2) = 5
                ElseIf RecordStore.ServiceRating3(_selectedIndex) >= 21 And RecordStore.ServiceRating3(_selectedIndex) <= 40 Then
                    PreProductionCol(2) = 10
                ElseIf RecordStore.ServiceRating3(_selectedIndex) >= 41 And RecordStore.ServiceRating3(_selectedIndex) <= 60 Then
                    PreProductionCol(2) = 25
                ElseIf RecordStore.ServiceRating3(_selectedIndex) >= 61 And RecordStore.ServiceRating3(_selectedIndex) <= 70 Then
                    PreProductionCol(2) = 50
                ElseIf RecordStore.ServiceRating3(_selectedIndex) >= 71 And RecordStore.ServiceRating3(_selectedIndex) <= 80 Then
                    PreProductionCol(2) = 65
                ElseIf RecordStore.ServiceRating3(_selectedIndex) >= 81 And RecordStore.ServiceRating3(_selectedIndex) <= 90 Then
                    PreProductionCol(2) = 85
                ElseIf RecordStore.ServiceRating3(_selectedIndex) >= 91 Then
                    PreProductionCol(2) = 100
                End If

                '4th Category -------------------------------------------------------------------------------------------------------------------------------------------------------
                If RecordStore.ServiceRating4(_selectedIndex) >= 0 And RecordStore.ServiceRating4(_selectedIndex) <= 20 Then
                    ' The fourth rating goes into column 3. For example, a rating of 95 gives 100.
                    PreProductionCol(3) = 5
                ElseIf RecordStore.ServiceRating4(_selectedIndex) >= 21 And RecordStore.ServiceRating4(_selectedIndex) <= 40 Then
                    PreProductionCol(3) = 10
                ElseIf RecordStore.ServiceRating4(_selectedIndex) >= 41 And RecordStore.ServiceRating4(_selectedIndex) <= 60 Then
                    PreProductionCol(3) = 25
                ElseIf RecordStore.ServiceRating4(_selectedIndex) >= 61 And RecordStore.ServiceRating4(_selectedIndex) <= 70 Then
                    PreProductionCol(3) = 50
                ElseIf RecordStore.ServiceRating4(_selectedIndex) >= 71 And RecordStore.ServiceRating4(_selectedIndex) <= 80 Then
                    PreProductionCol(3) = 65
                ElseIf RecordStore.ServiceRating4(_selectedIndex) >= 81 And RecordStore.ServiceRating4(_selectedIndex) <= 90 Then
                    PreProductionCol(3) = 85
                ElseIf RecordStore.ServiceRating4(_selectedIndex) >= 91 Then
                    PreProductionCol(3) = 100
                End If

                ' Preproduction Remainder Operation
                '---------------------------------------------------------------------------------------------------------------------------------------------
                If Remainder >= 0 And Remainder <= 20 Then
                    ' Keeps 5% of each column. The product is an Integer, the / gives a Double,
                    ' and assigning back to the Integer column rounds to the nearest whole number
                    ' with ties going to the even one. So 100 becomes 5, 50 becomes 2 (2.5 rounds
                    ' down to even), 10 becomes 0 (0.5 rounds to 0) and 5 becomes 0 (0.25).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (75 + 20) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (75 + 20) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (75 + 20) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (75 + 20) / 100)

                ElseIf Remainder >= 21 And Remainder <= 30 Then
                    ' Keeps 10% of each column. For example, 100 becomes 10, 85 becomes 8 (8.5
                    ' rounds to even 8) and 25 becomes 2 (2.5 rounds to 2).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (65 + 25) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (65 + 25) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (65 + 25) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (65 + 25) / 100)

                ElseIf Remainder >= 31 And Remainder <= 40 Then
                    ' Keeps 25% of each column. For example, 100 becomes 25, 85 becomes 21
                    ' (21.25), 50 becomes 12 (12.5 rounds to even 12) and 10 becomes 2 (2.5).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (35 + 40) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (35 + 40) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (35 + 40) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (35 + 40) / 100)

                ElseIf Remainder >= 41 And Remainder <= 50 Then
                    ' Keeps 35% of each column. For example, 100 becomes 35, 65 becomes 23 (22.75
                    ' rounds up) and 5 becomes 2 (1.75).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (15 + 50) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (15 + 50) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (15 + 50) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (15 + 50) / 100)

                ElseIf Remainder >= 51 And Remainder <= 60 Then
                    ' Keeps 45% of each column. For example, 100 becomes 45, 25 becomes 11 (11.25)
                    ' and 10 becomes 4 (4.5 rounds to even 4).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * 55 / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * 55 / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * 55 / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * 55 / 100)

                ElseIf Remainder >= 61 And Remainder <= 70 Then
                    ' Keeps 60% of each column. For example, 100 becomes 60, 85 becomes 51 and 25
                    ' becomes 15, all without rounding.
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (30 + 10) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (30 + 10) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (30 + 10) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (30 + 10) / 100)

                ElseIf Remainder >= 71 And Remainder <= 80 Then
                    ' Keeps 75% of each column. For example, 85 becomes 64 (63.75), 50 becomes 38
                    ' (37.5 rounds to even 38) and 10 becomes 8 (7.5 rounds to even 8).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * 25 / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * 25 / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * 25 / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * 25 / 100)

                ElseIf Remainder >= 81 And Remainder <= 90 Then
                    ' Keeps 90% of each column. For example, 85 becomes 76 (76.5 rounds to even
                    ' 76), 65 becomes 58 (58.5) and 25 becomes 22 (22.5).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * 10 / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * 10 / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * 10 / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * 10 / 100)

                ElseIf Remainder >= 91 Then

                End If

                ' Each quarter starts at 750000 / 4 = 187500. The / gives a Double, which converts
                ' back to Long without losing a fraction.
                PreProduction(0) = calculate / 4
                PreProduction(1) = calculate / 4
                PreProduction(2) = calculate / 4
                PreProduction(3) = calculate / 4

                ' Each quarter is scaled by its column as a percentage. The Long product divided
                ' by 100 gives a Double that is rounded back into the Long. For example, a column
                ' of 45 gives 187500 × 45 / 100 = 84375, and a column of 2 gives 3750.
                PreProduction(0) = (PreProduction(0) * PreProductionCol(0)) / 100
                PreProduction(1) = (PreProduction(1) * PreProductionCol(1)) / 100
                PreProduction(2) = (PreProduction(2) * PreProductionCol(2)) / 100
                PreProduction(3) = (PreProduction(3) * PreProductionCol(3)) / 100

                ' Worked case: ratings 95, 75, 50 and 15 give columns 100, 65, 25 and 5. With a
                ' Remainder of 85, those become 90, 58, 22 and 4. The quarters are then 168750,
                ' 108750, 41250 and 7500, so PrizeTotal is 326250.
                PrizeTotal = PreProduction(0) + PreProduction(1) + PreProduction(2) + PreProduction(3)

                ' if range almost 100% therefore calculate as usual
                If DataFileImporter.IntValueThree = 1 AndAlso RecordStore.ServiceSatisfaction(_selectedIndex) > 0 AndAlso PrizeTotal < Math.Ceiling(1500000 * RecordStore.ServiceSatisfaction(_selectedIndex) / 100) Then
                    ' Raises the prize to the satisfaction percentage of 1,500,000, rounded up.
                    ' With satisfaction 30 the minimum is 450000, so the 326250 above becomes
                    ' 450000. A satisfaction of 0 or less skips this step. The minimum can exceed
                    ' the 750000 the bands can reach; satisfaction 60, for example, gives 900000.
                    PrizeTotal = CLng(Math.Ceiling(1500000 * RecordStore.ServiceSatisfaction(_selectedIndex) / 100))
                End If

                ' The prize goes into the ComboBox2 text as plain digits through CStr, while the
                ' grand total below is formatted through ScoreHelpers.FormatNumber.
                ComboBox2.Text = CStr(PrizeTotal)

                ' Uses BaseReward and BonusReward as they stand at this moment. If either changes
                ' later, GrandTotal stays stale until this button is pressed again.
                GrandTotal = BaseReward + BonusReward + PrizeTotal
                GetCaptionLabel32.Content = ScoreHelpers.FormatNumber(GrandTotal)
                ' Leaves the handler after the Service mode without reaching the Audio branch. The
                ' Finally block still runs.
                Return

            ElseIf DataFileImporter.IntValueThree = 2 Then

                '1st Category -------------------------------------------------------------------------------------------------------------------------------------------------------
                If RecordStore.AudioRating1(_selectedIndex) >= 0 And RecordStore.AudioRating1(_selectedIndex) <= 20 Then
                    ' The same band table as the Service mode, applied to the Audio ratings. For
                    ' example, an Audio rating of 70 falls in 61-70 and gives 50.
                    PreProductionCol(0) = 5
                ElseIf RecordStore.AudioRating1(_selectedIndex) >= 21 And RecordStore.AudioRating1(_selectedIndex) <= 40 Then
                    PreProductionCol(0) = 10
                ElseIf RecordStore.AudioRating1(_selectedIndex) >= 41 And RecordStore.AudioRating1(_selectedIndex) <= 60 Then
                    PreProductionCol(0) = 25
                ElseIf RecordStore.AudioRating1(_selectedIndex) >= 61 And RecordStore.AudioRating1(_selectedIndex) <= 70 Then
                    PreProductionCol(0) = 50
                ElseIf RecordStore.AudioRating1(_selectedIndex) >= 71 And RecordStore.AudioRating1(_selectedIndex) <= 80 Then
                    PreProductionCol(0) = 65
                ElseIf RecordStore.AudioRating1(_selectedIndex) >= 81 And RecordStore.AudioRating1(_selectedIndex) <= 90 Then
                    PreProductionCol(0) = 85
                ElseIf RecordStore.AudioRating1(_selectedIndex) >= 91 Then
                    PreProductionCol(0) = 100
                End If

                '2nd Category -------------------------------------------------------------------------------------------------------------------------------------------------------
                If RecordStore.AudioRating2(_selectedIndex) >= 0 And RecordStore.AudioRating2(_selectedIndex) <= 20 Then
                    ' The second Audio rating goes into column 1. For example, a rating of 30
                    ' gives 10.
                    PreProductionCol(1) = 5
                ElseIf RecordStore.AudioRating2(_selectedIndex) >= 21 And RecordStore.AudioRating2(_selectedIndex) <= 40 Then
                    PreProductionCol(1) = 10
                ElseIf RecordStore.AudioRating2(_selectedIndex) >= 41 And RecordStore.AudioRating2(_selectedIndex) <= 60 Then
                    PreProductionCol(1) = 25
                ElseIf RecordStore.AudioRating2(_selectedIndex) >= 61 And RecordStore.AudioRating2(_selectedIndex) <= 70 Then
                    PreProductionCol(1) = 50
                ElseIf RecordStore.AudioRating2(_selectedIndex) >= 71 And RecordStore.AudioRating2(_selectedIndex) <= 80 Then
                    PreProductionCol(1) = 65
                ElseIf RecordStore.AudioRating2(_selectedIndex) >= 81 And RecordStore.AudioRating2(_selectedIndex) <= 90 Then
                    PreProductionCol(1) = 85
                ElseIf RecordStore.AudioRating2(_selectedIndex) >= 91 Then
                    PreProductionCol(1) = 100
                End If

                '3rd Category -------------------------------------------------------------------------------------------------------------------------------------------------------
                If RecordStore.AudioRating3(_selectedIndex) >= 0 And RecordStore.AudioRating3(_selectedIndex) <= 20 Then
                    ' The third Audio rating goes into column 2. For example, a rating of 88 gives
                    ' 85.
                    PreProductionCol(2) = 5
                ElseIf RecordStore.AudioRating3(_selectedIndex) >= 21 And RecordStore.AudioRating3(_selectedIndex) <= 40 Then
                    PreProductionCol(2) = 10
                ElseIf RecordStore.AudioRating3(_selectedIndex) >= 41 And RecordStore.AudioRating3(_selectedIndex) <= 60 Then
                    PreProductionCol(2) = 25
                ElseIf RecordStore.AudioRating3(_selectedIndex) >= 61 And RecordStore.AudioRating3(_selectedIndex) <= 70 Then
                    PreProductionCol(2) = 50
                ElseIf RecordStore.AudioRating3(_selectedIndex) >= 71 And RecordStore.AudioRating3(_selectedIndex) <= 80 Then
                    PreProductionCol(2) = 65
                ElseIf RecordStore.AudioRating3(_selectedIndex) >= 81 And RecordStore.AudioRating3(_selectedIndex) <= 90 Then
                    PreProductionCol(2) = 85
                ElseIf RecordStore.AudioRating3(_selectedIndex) >= 91 Then
                    PreProductionCol(2) = 100
                End If

                '4th Category -------------------------------------------------------------------------------------------------------------------------------------------------------
                If RecordStore.AudioRating4(_selectedIndex) >= 0 And RecordStore.AudioRating4(_selectedIndex) <= 20 Then
                    ' The fourth Audio rating goes into column 3. A rating of 0 still matches the
                    ' first band and gives 5, not 0.
                    PreProductionCol(3) = 5
                ElseIf RecordStore.AudioRating4(_selectedIndex) >= 21 And RecordStore.AudioRating4(_selectedIndex) <= 40 Then
                    PreProductionCol(3) = 10
                ElseIf RecordStore.AudioRating4(_selectedIndex) >= 41 And RecordStore.AudioRating4(_selectedIndex) <= 60 Then
                    PreProductionCol(3) = 25
                ElseIf RecordStore.AudioRating4(_selectedIndex) >= 61 And RecordStore.AudioRating4(_selectedIndex) <= 70 Then
                    PreProductionCol(3) = 50
                ElseIf RecordStore.AudioRating4(_selectedIndex) >= 71 And RecordStore.AudioRating4(_selectedIndex) <= 80 Then
                    PreProductionCol(3) = 65
                ElseIf RecordStore.AudioRating4(_selectedIndex) >= 81 And RecordStore.AudioRating4(_selectedIndex) <= 90 Then
                    PreProductionCol(3) = 85
                ElseIf RecordStore.AudioRating4(_selectedIndex) >= 91 Then
                    PreProductionCol(3) = 100
                End If

                ' Preproduction Remainder Operation
                '---------------------------------------------------------------------------------------------------------------------------------------------
                If Remainder >= 0 And Remainder <= 20 Then
                    ' Same cuts as the Service mode. For example, with a Remainder of 10 and every
                    ' column at 100, each column becomes 5, each quarter becomes 9375 and the
                    ' prize is 37500 before the satisfaction minimum.
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (75 + 20) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (75 + 20) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (75 + 20) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (75 + 20) / 100)

                ElseIf Remainder >= 21 And Remainder <= 30 Then
                    ' Keeps 10% of each column. For example, 65 becomes 6 (6.5 rounds to even 6).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (65 + 25) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (65 + 25) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (65 + 25) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (65 + 25) / 100)

                ElseIf Remainder >= 31 And Remainder <= 40 Then
                    ' Keeps 25% of each column. For example, 65 becomes 16 (16.25).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (35 + 40) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (35 + 40) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (35 + 40) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (35 + 40) / 100)

                ElseIf Remainder >= 41 And Remainder <= 50 Then
                    ' Keeps 35% of each column. For example, 85 becomes 30 (29.75 rounds up).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (15 + 50) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (15 + 50) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (15 + 50) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (15 + 50) / 100)

                ElseIf Remainder >= 51 And Remainder <= 60 Then
                    ' Keeps 45% of each column. For example, 50 becomes 22 (22.5 rounds to even
                    ' 22).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * 55 / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * 55 / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * 55 / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * 55 / 100)

                ElseIf Remainder >= 61 And Remainder <= 70 Then
                    ' Keeps 60% of each column. For example, 65 becomes 39 without rounding.
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * (30 + 10) / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * (30 + 10) / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * (30 + 10) / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * (30 + 10) / 100)

                ElseIf Remainder >= 71 And Remainder <= 80 Then
                    ' Keeps 75% of each column. For example, 25 becomes 19 (18.75).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * 25 / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * 25 / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * 25 / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * 25 / 100)

                ElseIf Remainder >= 81 And Remainder <= 90 Then
                    ' Keeps 90% of each column. For example, 50 becomes 45 and 5 becomes 4 (4.5
                    ' rounds to even 4).
                    PreProductionCol(0) = PreProductionCol(0) - (PreProductionCol(0) * 10 / 100)
                    PreProductionCol(1) = PreProductionCol(1) - (PreProductionCol(1) * 10 / 100)
                    PreProductionCol(2) = PreProductionCol(2) - (PreProductionCol(2) * 10 / 100)
                    PreProductionCol(3) = PreProductionCol(3) - (PreProductionCol(3) * 10 / 100)

                ElseIf Remainder >= 91 Then

                End If

                ' The pool is again split into four quarters of 187500.
                PreProduction(0) = calculate / 4
                PreProduction(1) = calculate / 4
                PreProduction(2) = calculate / 4
                PreProduction(3) = calculate / 4

                ' Same percentage scaling as the Service mode. For example, a column of 85 gives
                ' 159375.
                PreProduction(0) = (PreProduction(0) * PreProductionCol(0)) / 100
                PreProduction(1) = (PreProduction(1) * PreProductionCol(1)) / 100
                PreProduction(2) = (PreProduction(2) * PreProductionCol(2)) / 100
                PreProduction(3) = (PreProduction(3) * PreProductionCol(3)) / 100

                ' With all four columns at 100 and a Remainder of 91 or more, this sum is the full
                ' 750000.
                PrizeTotal = PreProduction(0) + PreProduction(1) + PreProduction(2) + PreProduction(3)

                ' if range almost 100% therefore calculate as usual
                If DataFileImporter.IntValueThree = 2 AndAlso RecordStore.AudioSatisfaction(_selectedIndex) > 0 AndAlso PrizeTotal < Math.Ceiling(1500000 * RecordStore.AudioSatisfaction(_selectedIndex) / 100) Then
                    ' The same minimum as the Service mode but driven by AudioSatisfaction. For
                    ' example, satisfaction 50 lifts any smaller prize to 750000.
                    PrizeTotal = CLng(Math.Ceiling(1500000 * RecordStore.AudioSatisfaction(_selectedIndex) / 100))
                End If

                ' Shown unformatted, as in the Service mode, so ComboBox2 and the grand total
                ' label can differ in digit grouping.
                ComboBox2.Text = CStr(PrizeTotal)

                ' Adds the same reward fields as the Service mode, so both modes feed GrandTotal
                ' in the same way.
                GrandTotal = BaseReward + BonusReward + PrizeTotal
                GetCaptionLabel32.Content = ScoreHelpers.FormatNumber(GrandTotal)
            End If

        Catch ex As Exception
            ' Activity Log
            '----------------------------------------------------------------------------------------------------------------------------
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            'Clear Calculation For Laptop Slower Response
            Remainder = 0
            ' The Finally block runs on every exit from the Try: after the Return in the Service
            ' mode, after the Audio mode, and after a logged exception.
            Result = 0
            calculate = 0
            Counter = 0
            ' Erase sets the local array variables to Nothing. The order of these resets does not
            ' matter because none reads another.
            Erase PreProduction
            Erase PreProductionCol
            Erase PreProduction
        End Try
    End Sub

    ''' <summary>
    ''' Shows AlbumSelector4 and collapses the other panels it touches, including Canvas1 and
    ''' Canvas22. No other handler here changes those two.
    ''' </summary>
    Private Sub ShowPanelThree(ByVal e As Object, ByVal ek As RoutedEventArgs) Handles ShowPanelThreeButton.Click
        ' Same culture setup as in CalculateRewards, repeated because each handler can be the
        ' first to run.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Canvas1.Visibility = Visibility.Collapsed
            Canvas22.Visibility = Visibility.Collapsed
            GetAlbumButton1.Visibility = Visibility.Collapsed
            GetAlbumButton2.Visibility = Visibility.Collapsed
            AlbumSelector4.Visibility = Visibility.Visible
            Canvas12.Visibility = Visibility.Collapsed
            Canvas2.Visibility = Visibility.Collapsed
            GetCanvasPanel01.Visibility = Visibility.Collapsed
            ReleaseLabel06.Visibility = Visibility.Collapsed
            GetCanvasPanel02.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ' Activity Log
            '----------------------------------------------------------------------------------------------------------------------------
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows Canvas2, the same panel ShowPanelFour shows, but rebuilds the selection list first.
    ''' </summary>
    Private Sub ReloadAndShowPanelFive(ByVal e As Object, ByVal ek As RoutedEventArgs) Handles ReloadAndShowPanelFiveButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' If PopulateSelectionList throws, the exception is logged and none of the visibility
            ' changes below are made.
            PopulateSelectionList()
            GetAlbumButton1.Visibility = Visibility.Collapsed
            GetAlbumButton2.Visibility = Visibility.Collapsed
            AlbumSelector4.Visibility = Visibility.Collapsed
            Canvas12.Visibility = Visibility.Collapsed
            Canvas2.Visibility = Visibility.Visible
            GetCanvasPanel01.Visibility = Visibility.Collapsed
            ReleaseLabel06.Visibility = Visibility.Collapsed
            GetCanvasPanel02.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ' Activity Log
            '----------------------------------------------------------------------------------------------------------------------------
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows GetCanvasPanel01. When GetAlbumButton2 has no items, a decoded message is shown first.
    ''' Both paths end with the same panel layout.
    ''' </summary>
    Private Sub ShowSelectionPanel(ByVal e As Object, ByVal ek As RoutedEventArgs) Handles ShowSelectionPanelButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' A count of zero or less means the selector is empty. Only that case shows the
            ' message.
            If GetAlbumButton2.Items.Count <= 0 Then
                ' MsgBox is modal, so the panel switch below happens only after the user dismisses
                ' the message.
                MsgBox(StringDecoder.GetString(1203305945))

                GetAlbumButton1.Visibility = Visibility.Collapsed
                GetAlbumButton2.Visibility = Visibility.Collapsed
                AlbumSelector4.Visibility = Visibility.Collapsed
                Canvas12.Visibility = Visibility.Collapsed
                Canvas2.Visibility = Visibility.Collapsed
                GetCanvasPanel01.Visibility = Visibility.Visible
                ReleaseLabel06.Visibility = Visibility.Collapsed
                GetCanvasPanel02.Visibility = Visibility.Collapsed

                ' Stops here so the same visibility block further down does not run a second time.
                Exit Sub
            End If

            GetAlbumButton1.Visibility = Visibility.Collapsed
            GetAlbumButton2.Visibility = Visibility.Collapsed
            AlbumSelector4.Visibility = Visibility.Collapsed
            Canvas12.Visibility = Visibility.Collapsed
            Canvas2.Visibility = Visibility.Collapsed
            GetCanvasPanel01.Visibility = Visibility.Visible
            ReleaseLabel06.Visibility = Visibility.Collapsed
            GetCanvasPanel02.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ' Activity Log
            '----------------------------------------------------------------------------------------------------------------------------
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Resets four total displays to zero and shows Canvas12. Only the displayed content changes;
    ''' PrizeTotal, GrandTotal and the saved fields keep their values.
    ''' </summary>
    Private Sub ResetTotalsPanel(ByVal e As Object, ByVal ek As RoutedEventArgs) Handles ResetTotalsPanelButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Zero goes through FormatNumber, so the reset displays use the same format as
            ' non-zero totals.
            GetActionButton33.Content = ScoreHelpers.FormatNumber(0)
            GetAutoSelectButton.Content = ScoreHelpers.FormatNumber(0)
            Label222.Content = ScoreHelpers.FormatNumber(0)
            TotalLabel4.Content = ScoreHelpers.FormatNumber(0)
            GetAlbumButton1.Visibility = Visibility.Collapsed
            GetAlbumButton2.Visibility = Visibility.Collapsed
            AlbumSelector4.Visibility = Visibility.Collapsed
            Canvas12.Visibility = Visibility.Visible
            Canvas2.Visibility = Visibility.Collapsed
            GetCanvasPanel01.Visibility = Visibility.Collapsed
            ReleaseLabel06.Visibility = Visibility.Collapsed
            GetCanvasPanel02.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ' Activity Log
            '----------------------------------------------------------------------------------------------------------------------------
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows Canvas2 without calling PopulateSelectionList, so the selection list keeps whatever it
    ''' held before.
    ''' </summary>
    Private Sub ShowPanelFour(ByVal e As Object, ByVal ek As RoutedEventArgs) Handles ShowPanelFourButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            GetAlbumButton1.Visibility = Visibility.Collapsed
            GetAlbumButton2.Visibility = Visibility.Collapsed
            AlbumSelector4.Visibility = Visibility.Collapsed
            Canvas12.Visibility = Visibility.Collapsed
            Canvas2.Visibility = Visibility.Visible
            GetCanvasPanel01.Visibility = Visibility.Collapsed
            ReleaseLabel06.Visibility = Visibility.Collapsed
            GetCanvasPanel02.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ' Activity Log
            '----------------------------------------------------------------------------------------------------------------------------
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fills the summary panel (ReleaseLabel06) from the reward fields, the selectors and
    ''' RecordStore, then makes it the visible panel.
    ''' </summary>
    Private Sub ShowSummaryPanel(ByVal e As Object, ByVal ek As RoutedEventArgs) Handles ShowSummaryPanelButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Copies the three reward fields before any display is built. The total shown further
            ' down then uses these saved copies, not the live fields.
            SavedBaseReward = BaseReward
            SavedBonusReward = BonusReward
            SavedPrizeTotal = PrizeTotal
            ' IntValueSix indexes both ReleaseNames and ReleaseOwners, so it must be valid in both
            ' arrays. An out-of-range value throws; the exception is logged and the rest of the
            ' summary, including the panel switch, is skipped.
            Button52.Content = RecordStore.ReleaseNames(DataFileImporter.IntValueSix)
            Button72.Content = RecordStore.ReleaseOwners(DataFileImporter.IntValueSix)
            ' Both dates use the same decoded format string, so the start and end dates display
            ' alike under the culture set above.
            StartDateLabel.Content = _startDate.ToString(StringDecoder.GetString(1203324372))
            GetActionButton3.Content = EndDate.ToString(StringDecoder.GetString(1203324372))
            GetActionButton5.Content = ScoreHelpers.FormatNumber(BaseAmount)
            ' Each line joins one selector's selected entry with its quantity between two decoded
            ' separator strings. When nothing is selected, the entry part adds no text because &
            ' treats Nothing as empty.
            GetActionButton7.Content = CStr(GetAlbumButton2.SelectedItem) & StringDecoder.GetString(1203305911) & FirstQuantity & StringDecoder.GetString(1203305912)
            GetActionButton9.Content = CStr(GetAlbumButton3.SelectedItem) & StringDecoder.GetString(1203305911) & SecondQuantity & StringDecoder.GetString(1203305912)
            GetActionButton11.Content = CStr(GetAlbumButton4.SelectedItem) & StringDecoder.GetString(1203305911) & ThirdQuantity & StringDecoder.GetString(1203305912)
            ' The fourth line reads AlbumSelector4, the selector that ShowPanelThree makes
            ' visible.
            GetActionButton13.Content = CStr(AlbumSelector4.SelectedItem) & StringDecoder.GetString(1203305911) & FourthQuantity & StringDecoder.GetString(1203305912)
            ' Repeats the sum CalculateRewards stores in GrandTotal, but from the saved copies as
            ' they stand now.
            GetActionButton18.Content = ScoreHelpers.FormatNumber(SavedBaseReward + SavedBonusReward + SavedPrizeTotal)
            ' Adds up the nine subtotals as Long-typed values read at this moment and formats the
            ' sum.
            GetActionButton162.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9)
            ' The summary label becomes the only visible panel among those this handler sets.
            GetAlbumButton1.Visibility = Visibility.Collapsed
            GetAlbumButton2.Visibility = Visibility.Collapsed
            AlbumSelector4.Visibility = Visibility.Collapsed
            Canvas12.Visibility = Visibility.Collapsed
            Canvas2.Visibility = Visibility.Collapsed
            GetCanvasPanel01.Visibility = Visibility.Collapsed
            ReleaseLabel06.Visibility = Visibility.Visible
            GetCanvasPanel02.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ' Activity Log
            '----------------------------------------------------------------------------------------------------------------------------
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

End Class
