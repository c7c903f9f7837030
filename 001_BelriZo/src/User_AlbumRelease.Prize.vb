' Computes a base reward for the record at _selectedIndex when CalculatePrizeButton is clicked,
' then shows it beside a grand total. DataFileImporter.IntValueThree picks one of two score sets
' in RecordStore. Each of the four scores is banded into a percentage, and every percentage is
' then cut by a factor chosen from the point total that BatchProcessor.GetStatPoints returns. Each
' reduced percentage is applied to a quarter of a 1,500,000 pool, and the sum may be raised to a
' per-record minimum share. The result goes to InputTextBox02 and into GrandTotal with BonusReward
' and PrizeTotal, and any exception is written to the error log instead.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls


Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl

#Region "Variables"


#End Region

    ''' <summary>
    ''' Reads _selectedIndex without checking it, so an index outside the RecordStore arrays raises
    ''' an exception that the Catch below logs. When IntValueThree is neither 1 nor 2, neither
    ''' branch runs and nothing on screen changes.
    ''' </summary>
    Private Sub CalculatePrize(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CalculatePrizeButton.Click

        ' Both culture properties of the calling thread are set from the same name string, with
        ' user overrides allowed. The setting stays on this thread after the handler returns, and
        ' it governs how BaseReward is turned into text for InputTextBox02 further down.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' _actual_points holds the point total that drives the reduction step. actual_points and
        ' total_losses are only set to zero, here and in Finally.
        Dim _actual_points As Integer
        Dim actual_points As Integer
        Dim total_losses As Long
        Dim target_reward As Long
        Dim target_gains() As Long
        Dim affect_perc() As Integer

        ' The point total read here selects one band in the reduction ladder below, so it decides
        ' how much of each banded percentage survives.
        _actual_points = BatchProcessor.GetStatPoints(0, StringDecoder.GetString(1203324663))
        actual_points = 0
        total_losses = 0
        ' Four slots, indices 0 to 3, one per score. The Integer array starts at zero, so a score
        ' below 0 matches no band and its slot contributes nothing.
        target_gains = New Long(3) {}
        affect_perc = New Integer(3) {}

        ' The pool is split evenly across the four slots, 375,000 each.
        target_reward = 1500000

        Try

            ' Mode 1 reads the ScoreA set and the A minimum share. Mode 2 mirrors it with the
            ' ScoreB set and a slightly different top of the band ladder.
            If DataFileImporter.IntValueThree = 1 Then

                ' Band ladder for the first score: 0–20 gives 5, 21–40 gives 10, 41–60 gives 25,
                ' 61–70 gives 50, 71–80 gives 65, 81–90 gives 85, 91–95 gives 95, and 96 or more
                ' gives 100. A negative score falls through every test and leaves the slot at 0.
                If RecordStore.ScoreA1(_selectedIndex) >= 0 And RecordStore.ScoreA1(_selectedIndex) <= 20 Then
                    affect_perc(0) = 5
                ElseIf RecordStore.ScoreA1(_selectedIndex) >= 21 And RecordStore.ScoreA1(_selectedIndex) <= 40 Then
                    affect_perc(0) = 10
                ElseIf RecordStore.ScoreA1(_selectedIndex) >= 41 And RecordStore.ScoreA1(_selectedIndex) <= 60 Then
                    affect_perc(0) = 25
                ElseIf RecordStore.ScoreA1(_selectedIndex) >= 61 And RecordStore.ScoreA1(_selectedIndex) <= 70 Then
                    affect_perc(0) = 50
                ElseIf RecordStore.ScoreA1(_selectedIndex) >= 71 And RecordStore.ScoreA1(_selectedIndex) <= 80 Then
                    affect_perc(0) = 65
                ElseIf RecordStore.ScoreA1(_selectedIndex) >= 81 And RecordStore.ScoreA1(_selectedIndex) <= 90 Then
                    affect_perc(0) = 85
                ElseIf RecordStore.ScoreA1(_selectedIndex) >= 91 And RecordStore.ScoreA1(_selectedIndex) <= 95 Then
                    affect_perc(0) = 95
                ElseIf RecordStore.ScoreA1(_selectedIndex) >= 96 Then
                    affect_perc(0) = 100
                End If

                ' The same ladder for the second score, stored in slot 1.
                If RecordStore.ScoreA2(_selectedIndex) >= 0 And RecordStore.ScoreA2(_selectedIndex) <= 20 Then
                    affect_perc(1) = 5
                ElseIf RecordStore.ScoreA2(_selectedIndex) >= 21 And RecordStore.ScoreA2(_selectedIndex) <= 40 Then
                    affect_perc(1) = 10
                ElseIf RecordStore.ScoreA2(_selectedIndex) >= 41 And RecordStore.ScoreA2(_selectedIndex) <= 60 Then
                    affect_perc(1) = 25
                ElseIf RecordStore.ScoreA2(_selectedIndex) >= 61 And RecordStore.ScoreA2(_selectedIndex) <= 70 Then
                    affect_perc(1) = 50
                ElseIf RecordStore.ScoreA2(_selectedIndex) >= 71 And RecordStore.ScoreA2(_selectedIndex) <= 80 Then
                    affect_perc(1) = 65
                ElseIf RecordStore.ScoreA2(_selectedIndex) >= 81 And RecordStore.ScoreA2(_selectedIndex) <= 90 Then
                    affect_perc(1) = 85
                ElseIf RecordStore.ScoreA2(_selectedIndex) >= 91 And RecordStore.ScoreA2(_selectedIndex) <= 95 Then
                    affect_perc(1) = 95
                ElseIf RecordStore.ScoreA2(_selectedIndex) >= 96 Then
                    affect_perc(1) = 100
                End If

                ' ScoreA4 fills slot 2 and ScoreA3 fills slot 3. Every slot gets the same quarter
                ' of the pool, so the slot order does not change the sum.
                If RecordStore.ScoreA4(_selectedIndex) >= 0 And RecordStore.ScoreA4(_selectedIndex) <= 20 Then
                    affect_perc(2) = 5
                ElseIf RecordStore.ScoreA4(_selectedIndex) >= 21 And RecordStore.ScoreA4(_selectedIndex) <= 40 Then
                    affect_perc(2) = 10
                ElseIf RecordStore.ScoreA4(_selectedIndex) >= 41 And RecordStore.ScoreA4(_selectedIndex) <= 60 Then
                    affect_perc(2) = 25
                ElseIf RecordStore.ScoreA4(_selectedIndex) >= 61 And RecordStore.ScoreA4(_selectedIndex) <= 70 Then
                    affect_perc(2) = 50
                ElseIf RecordStore.ScoreA4(_selectedIndex) >= 71 And RecordStore.ScoreA4(_selectedIndex) <= 80 Then
                    affect_perc(2) = 65
                ElseIf RecordStore.ScoreA4(_selectedIndex) >= 81 And RecordStore.ScoreA4(_selectedIndex) <= 90 Then
                    affect_perc(2) = 85
                ElseIf RecordStore.ScoreA4(_selectedIndex) >= 91 And RecordStore.ScoreA4(_selectedIndex) <= 95 Then
                    affect_perc(2) = 95
                ElseIf RecordStore.ScoreA4(_selectedIndex) >= 96 Then
                    affect_perc(2) = 100
                End If

                If RecordStore.ScoreA3(_selectedIndex) >= 0 And RecordStore.ScoreA3(_selectedIndex) <= 20 Then
                    affect_perc(3) = 5
                ElseIf RecordStore.ScoreA3(_selectedIndex) >= 21 And RecordStore.ScoreA3(_selectedIndex) <= 40 Then
                    affect_perc(3) = 10
                ElseIf RecordStore.ScoreA3(_selectedIndex) >= 41 And RecordStore.ScoreA3(_selectedIndex) <= 60 Then
                    affect_perc(3) = 25
                ElseIf RecordStore.ScoreA3(_selectedIndex) >= 61 And RecordStore.ScoreA3(_selectedIndex) <= 70 Then
                    affect_perc(3) = 50
                ElseIf RecordStore.ScoreA3(_selectedIndex) >= 71 And RecordStore.ScoreA3(_selectedIndex) <= 80 Then
                    affect_perc(3) = 65
                ElseIf RecordStore.ScoreA3(_selectedIndex) >= 81 And RecordStore.ScoreA3(_selectedIndex) <= 90 Then
                    affect_perc(3) = 85
                ElseIf RecordStore.ScoreA3(_selectedIndex) >= 91 And RecordStore.ScoreA3(_selectedIndex) <= 95 Then
                    affect_perc(3) = 95
                ElseIf RecordStore.ScoreA3(_selectedIndex) >= 96 Then
                    affect_perc(3) = 100
                End If

                ' Reduction ladder from the point total: 0–20 removes 95% of each percentage,
                ' 21–30 removes 90%, 31–40 removes 75%, 41–50 removes 65%, 51–60 removes 55%,
                ' 61–70 removes 40%, 71–80 removes 25%, and 81–90 removes 10%. A total of 91 or
                ' more, or a negative total, leaves the percentages whole. The same cut is applied
                ' to all four slots.
                If _actual_points >= 0 And _actual_points <= 20 Then
                    ' The division is floating-point and the result is stored back into an
                    ' Integer, so it rounds to the nearest whole number, with ties going to the
                    ' even one. A percentage of 25 with 35 points gives 25 - 18.75 = 6.25, stored
                    ' as 6. A percentage of 5 with 10 points gives 0.25, stored as 0, and 10 with
                    ' 10 points gives 0.5, also stored as 0.
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 95) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 95) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 95) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 95) / 100)
                ElseIf _actual_points >= 21 And _actual_points <= 30 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 90) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 90) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 90) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 90) / 100)
                ElseIf _actual_points >= 31 And _actual_points <= 40 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 75) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 75) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 75) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 75) / 100)
                ElseIf _actual_points >= 41 And _actual_points <= 50 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 65) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 65) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 65) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 65) / 100)
                ElseIf _actual_points >= 51 And _actual_points <= 60 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 55) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 55) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 55) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 55) / 100)
                ElseIf _actual_points >= 61 And _actual_points <= 70 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 40) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 40) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 40) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 40) / 100)
                ElseIf _actual_points >= 71 And _actual_points <= 80 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 25) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 25) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 25) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 25) / 100)
                ElseIf _actual_points >= 81 And _actual_points <= 90 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 10) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 10) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 10) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 10) / 100)
                ElseIf _actual_points >= 91 Then
                End If

                ' Each quarter is 1,500,000 / 4 = 375,000, which is exact, so no rounding happens
                ' here.
                target_gains(0) = target_reward / 4
                target_gains(1) = target_reward / 4
                target_gains(2) = target_reward / 4
                target_gains(3) = target_reward / 4

                ' Each quarter is scaled by its reduced percentage. Continuing the example, a slot
                ' at 6 yields 375,000 * 6 / 100 = 22,500. A slot at 100 keeps the full 375,000, so
                ' the sum can reach 1,500,000 at most.
                target_gains(0) = (target_gains(0) * affect_perc(0)) / 100
                target_gains(1) = (target_gains(1) * affect_perc(1)) / 100
                target_gains(2) = (target_gains(2) * affect_perc(2)) / 100
                target_gains(3) = (target_gains(3) * affect_perc(3)) / 100

                ' BaseReward is written here and read again by the floor check and by GrandTotal,
                ' so every later step sees the summed value.
                BaseReward = target_gains(0) + target_gains(1) + target_gains(2) + target_gains(3)

                ' Repeats the mode test already made by the enclosing branch, so in this path the
                ' floor applies whenever the share is positive.
                If DataFileImporter.IntValueThree = 1 Then
                    If RecordStore.MinSharePercentA(_selectedIndex) > 0 Then
                        ' Raises BaseReward to at least the record's minimum share of the
                        ' 1,500,000 pool, rounded up when the product is not whole. A
                        ' MinSharePercentA of 3 gives 45,000: a summed reward of 22,500 becomes
                        ' 45,000, while a sum of 60,000 is left as it is. A share of 0 or less
                        ' skips the floor entirely.
                        If BaseReward < Math.Ceiling((1500000 * RecordStore.MinSharePercentA(_selectedIndex)) / 100) Then
                            BaseReward = Math.Ceiling((1500000 * RecordStore.MinSharePercentA(_selectedIndex)) / 100)
                        End If
                    End If
                End If

                ' The number is assigned to Text through implicit conversion, which formats it
                ' with the culture set at the start of the handler.
                InputTextBox02.Text = BaseReward

                ' Uses the current values of BonusReward and PrizeTotal, so they must already hold
                ' what should be included when this handler runs. The total is reassigned on each
                ' click, not added to.
                GrandTotal = BaseReward + BonusReward + PrizeTotal

                ' The caption shows GrandTotal through ScoreHelpers.FormatNumber, while the text
                ' box above shows the unformatted BaseReward.
                CaptionLabel32.Content = ScoreHelpers.FormatNumber(GrandTotal)


            ElseIf DataFileImporter.IntValueThree = 2 Then

                ' Mode 2 ladder for the ScoreB set: the same bands up to 90, but 91 or more gives
                ' 100 directly, with no 95 band.
                If RecordStore.ScoreB1(_selectedIndex) >= 0 And RecordStore.ScoreB1(_selectedIndex) <= 20 Then
                    affect_perc(0) = 5
                ElseIf RecordStore.ScoreB1(_selectedIndex) >= 21 And RecordStore.ScoreB1(_selectedIndex) <= 40 Then
                    affect_perc(0) = 10
                ElseIf RecordStore.ScoreB1(_selectedIndex) >= 41 And RecordStore.ScoreB1(_selectedIndex) <= 60 Then
                    affect_perc(0) = 25
                ElseIf RecordStore.ScoreB1(_selectedIndex) >= 61 And RecordStore.ScoreB1(_selectedIndex) <= 70 Then
                    affect_perc(0) = 50
                ElseIf RecordStore.ScoreB1(_selectedIndex) >= 71 And RecordStore.ScoreB1(_selectedIndex) <= 80 Then
                    affect_perc(0) = 65
                ElseIf RecordStore.ScoreB1(_selectedIndex) >= 81 And RecordStore.ScoreB1(_selectedIndex) <= 90 Then
                    affect_perc(0) = 85
                ElseIf RecordStore.ScoreB1(_selectedIndex) >= 91 Then
                    affect_perc(0) = 100
                End If

                If RecordStore.ScoreB2(_selectedIndex) >= 0 And RecordStore.ScoreB2(_selectedIndex) <= 20 Then
                    affect_perc(1) = 5
                ElseIf RecordStore.ScoreB2(_selectedIndex) >= 21 And RecordStore.ScoreB2(_selectedIndex) <= 40 Then
                    affect_perc(1) = 10
                ElseIf RecordStore.ScoreB2(_selectedIndex) >= 41 And RecordStore.ScoreB2(_selectedIndex) <= 60 Then
                    affect_perc(1) = 25
                ElseIf RecordStore.ScoreB2(_selectedIndex) >= 61 And RecordStore.ScoreB2(_selectedIndex) <= 70 Then
                    affect_perc(1) = 50
                ElseIf RecordStore.ScoreB2(_selectedIndex) >= 71 And RecordStore.ScoreB2(_selectedIndex) <= 80 Then
                    affect_perc(1) = 65
                ElseIf RecordStore.ScoreB2(_selectedIndex) >= 81 And RecordStore.ScoreB2(_selectedIndex) <= 90 Then
                    affect_perc(1) = 85
                ElseIf RecordStore.ScoreB2(_selectedIndex) >= 91 Then
                    affect_perc(1) = 100
                End If

                ' ScoreB4 fills slot 2 and ScoreB3 fills slot 3, the same slot layout as mode 1.
                If RecordStore.ScoreB4(_selectedIndex) >= 0 And RecordStore.ScoreB4(_selectedIndex) <= 20 Then
                    affect_perc(2) = 5
                ElseIf RecordStore.ScoreB4(_selectedIndex) >= 21 And RecordStore.ScoreB4(_selectedIndex) <= 40 Then
                    affect_perc(2) = 10
                ElseIf RecordStore.ScoreB4(_selectedIndex) >= 41 And RecordStore.ScoreB4(_selectedIndex) <= 60 Then
                    affect_perc(2) = 25
                ElseIf RecordStore.ScoreB4(_selectedIndex) >= 61 And RecordStore.ScoreB4(_selectedIndex) <= 70 Then
                    affect_perc(2) = 50
                ElseIf RecordStore.ScoreB4(_selectedIndex) >= 71 And RecordStore.ScoreB4(_selectedIndex) <= 80 Then
                    affect_perc(2) = 65
                ElseIf RecordStore.ScoreB4(_selectedIndex) >= 81 And RecordStore.ScoreB4(_selectedIndex) <= 90 Then
                    affect_perc(2) = 85
                ElseIf RecordStore.ScoreB4(_selectedIndex) >= 91 Then
                    affect_perc(2) = 100
                End If

                If RecordStore.ScoreB3(_selectedIndex) >= 0 And RecordStore.ScoreB3(_selectedIndex) <= 20 Then
                    affect_perc(3) = 5
                ElseIf RecordStore.ScoreB3(_selectedIndex) >= 21 And RecordStore.ScoreB3(_selectedIndex) <= 40 Then
                    affect_perc(3) = 10
                ElseIf RecordStore.ScoreB3(_selectedIndex) >= 41 And RecordStore.ScoreB3(_selectedIndex) <= 60 Then
                    affect_perc(3) = 25
                ElseIf RecordStore.ScoreB3(_selectedIndex) >= 61 And RecordStore.ScoreB3(_selectedIndex) <= 70 Then
                    affect_perc(3) = 50
                ElseIf RecordStore.ScoreB3(_selectedIndex) >= 71 And RecordStore.ScoreB3(_selectedIndex) <= 80 Then
                    affect_perc(3) = 65
                ElseIf RecordStore.ScoreB3(_selectedIndex) >= 81 And RecordStore.ScoreB3(_selectedIndex) <= 90 Then
                    affect_perc(3) = 85
                ElseIf RecordStore.ScoreB3(_selectedIndex) >= 91 Then
                    affect_perc(3) = 100
                End If

                ' The same reduction ladder as mode 1, with the same rounding each time a value is
                ' stored back into the Integer array.
                If _actual_points >= 0 And _actual_points <= 20 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 95) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 95) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 95) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 95) / 100)
                ElseIf _actual_points >= 21 And _actual_points <= 30 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 90) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 90) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 90) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 90) / 100)
                ElseIf _actual_points >= 31 And _actual_points <= 40 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 75) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 75) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 75) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 75) / 100)
                ElseIf _actual_points >= 41 And _actual_points <= 50 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 65) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 65) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 65) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 65) / 100)
                ElseIf _actual_points >= 51 And _actual_points <= 60 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 55) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 55) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 55) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 55) / 100)
                ElseIf _actual_points >= 61 And _actual_points <= 70 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 40) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 40) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 40) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 40) / 100)
                ElseIf _actual_points >= 71 And _actual_points <= 80 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 25) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 25) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 25) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 25) / 100)
                ElseIf _actual_points >= 81 And _actual_points <= 90 Then
                    affect_perc(0) = affect_perc(0) - ((affect_perc(0) * 10) / 100)
                    affect_perc(1) = affect_perc(1) - ((affect_perc(1) * 10) / 100)
                    affect_perc(2) = affect_perc(2) - ((affect_perc(2) * 10) / 100)
                    affect_perc(3) = affect_perc(3) - ((affect_perc(3) * 10) / 100)
                ElseIf _actual_points >= 91 Then
                End If

                ' From here the steps match mode 1: quarter the pool, scale each quarter, sum,
                ' then apply the B minimum share.
                target_gains(0) = target_reward / 4
                target_gains(1) = target_reward / 4
                target_gains(2) = target_reward / 4
                target_gains(3) = target_reward / 4

                target_gains(0) = (target_gains(0) * affect_perc(0)) / 100
                target_gains(1) = (target_gains(1) * affect_perc(1)) / 100
                target_gains(2) = (target_gains(2) * affect_perc(2)) / 100
                target_gains(3) = (target_gains(3) * affect_perc(3)) / 100

                BaseReward = target_gains(0) + target_gains(1) + target_gains(2) + target_gains(3)

                If DataFileImporter.IntValueThree = 2 Then
                    If RecordStore.MinSharePercentB(_selectedIndex) > 0 Then
                        ' The same floor as mode 1, read from MinSharePercentB. A share of 4
                        ' guarantees 1,500,000 * 4 / 100 = 60,000.
                        If BaseReward < Math.Ceiling((1500000 * RecordStore.MinSharePercentB(_selectedIndex)) / 100) Then
                            BaseReward = Math.Ceiling((1500000 * RecordStore.MinSharePercentB(_selectedIndex)) / 100)
                        End If
                    End If
                End If

                ' The same display steps as mode 1.
                InputTextBox02.Text = BaseReward

                GrandTotal = BaseReward + BonusReward + PrizeTotal

                CaptionLabel32.Content = ScoreHelpers.FormatNumber(GrandTotal)

            End If

        Catch ex As Exception
            ' Logs the exception's message and its full ToString text, joined by two strings from
            ' StringDecoder. If the failure comes after BaseReward is assigned, BaseReward is
            ' already changed while the text box and caption keep their earlier values.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Runs on both the normal and the failing path. Only locals are reset; BaseReward,
            ' GrandTotal and the controls keep what the Try block set.
            _actual_points = 0
            actual_points = 0
            total_losses = 0
            target_reward = 0
            target_gains = Nothing
            affect_perc = Nothing
        End Try

    End Sub

End Class
