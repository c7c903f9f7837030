' Click handlers for a WPF user control that switch which one of a fixed group of panels and
' buttons is visible, and that work out a price from stored ratings. CalculateDiscount first turns
' four ratings of the record at index DataFileImporter.IntValueTwo into band percents and cuts
' them by a stat level. It then spreads a fixed budget over four equal quarters by those percents,
' applies an optional minimum, and stores the result in BasePrice2 and GrandTotal. RefreshSummary
' reads BasePrice2 together with FeeB, Fee and other class fields set elsewhere to fill the
' summary labels, then shows CoverImage14, so it must run after CalculateDiscount for the price it
' shows to be current. Every handler first switches the thread culture to en-US and sends
' exceptions raised inside its Try block to ScoreHelpers.WriteErrorLog instead of showing them to
' the user.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Media
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Controls.Primitives
Imports System.Windows.Effects
Imports System.Windows.Media.Animation
Imports MySql.Data.MySqlClient
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Of the ten controls these handlers toggle, only ActionButton67 is left visible and the other
    ''' nine are Hidden. HideThirdPanel writes exactly the same ten states, so both buttons lead to
    ''' the same view.
    ''' </summary>
    Private Sub ResetPanelsVisibility(e As Object, qw As RoutedEventArgs) Handles ResetPanelsVisibilityButton.Click
        ' The culture is set on the current thread, which for a click handler is the UI thread, so
        ' en-US stays in force for all later formatting and parsing on that thread after this
        ' handler returns. The True argument lets user overrides from the system settings apply
        ' when en-US is also the user's own culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            ' Hidden, unlike Collapsed, keeps each element's layout space, so the surrounding
            ' layout does not move when the visible panel changes.
            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Hidden
            Txt26.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Visible
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Excepção: " + ex.Message + "." + Environment.NewLine + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Leaves ActionButton73 as the only visible control of the ten and hides the rest, including
    ''' ActionButton67, which the reset handler shows.
    ''' </summary>
    Private Sub ShowFirstGroup(e As Object, qw As RoutedEventArgs) Handles ShowFirstGroupButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Hidden
            Txt26.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Visible
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Excepção: " + ex.Message + "." + Environment.NewLine + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Only eight of the ten controls are written. ItemList1 and ActionButton3 keep whatever
    ''' visibility an earlier handler gave them, and ActionButton2 becomes visible.
    ''' </summary>
    Private Sub HideFinalPanel(e As Object, qw As RoutedEventArgs) Handles HideFinalPanelButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Hidden
            Txt26.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Visible
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Excepção: " + ex.Message + "." + Environment.NewLine + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Everything shown here is read from class fields filled by other code: BasePrice2 from
    ''' CalculateDiscount, and FeeB, Fee, the Cost, Score, Extra and AmountSlots values from
    ''' elsewhere. Nothing is recomputed, so stale fields show stale numbers.
    ''' </summary>
    Private Sub RefreshSummary(e As Object, qw As RoutedEventArgs) Handles RefreshSummaryButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            ' BasePrice2, FeeB and Fee are copied into ExtraJ, ExtraK and ExtraL before use.
            ' ActionButton40 then shows the same sum that CalculateDiscount stored in GrandTotal,
            ' as long as none of the three changed in between.
            ExtraJ = BasePrice2
            ExtraK = FeeB
            ExtraL = Fee

            SlotCanvas23.Text = DataFileImporter.TextValueFour
            PlanLabel.Content = SelectedPlan
            ' Both dates are formatted with the same pattern string from StringDecoder.GetString,
            ' so changing that one pattern changes both labels together.
            StartDateLabel.Content = StartDate.ToString(StringDecoder.GetString(1203324372))
            SlotCanvas41.Content = EndDate.ToString(StringDecoder.GetString(1203324372))
            PriceLabel.Content = ScoreHelpers.FormatNumber(BasePrice)
            ' Each of these four lines joins a combo box selection, a cost and two decoded strings
            ' placed around the cost. CStr throws InvalidCastException when SelectedItem is an
            ' object with no string conversion. That is caught below, and because it happens
            ' before the visibility changes, the summary panel is then not shown.
            SlotCanvas53.Content = CStr(GroupMaterialBox.SelectedItem) & StringDecoder.GetString(1203305911) & CStr(CostA) & StringDecoder.GetString(1203305912)
            ActionButton8.Content = CStr(SlotCanvas32.SelectedItem) & StringDecoder.GetString(1203305911) & CStr(CostB) & StringDecoder.GetString(1203305912)
            ActionButton12.Content = CStr(SlotCanvas35.SelectedItem) & StringDecoder.GetString(1203305911) & CStr(CostC) & StringDecoder.GetString(1203305912)
            ActionButton25.Content = CStr(SlotCanvas38.SelectedItem) & StringDecoder.GetString(1203305911) & CStr(CostD) & StringDecoder.GetString(1203305912)

            ' Adds the three copied values, so with BasePrice2 = 150,000, FeeB = 20,000 and Fee =
            ' 5,000 the label shows the formatted 175,000.
            ActionButton40.Content = ScoreHelpers.FormatNumber(ExtraJ + ExtraK + ExtraL)
            ' AmountSlots must have at least four elements or the indexing throws. Only indexes 0
            ' to 3 are summed, so any later elements do not count.
            ActionButton46.Content = ScoreHelpers.FormatNumber(AmountSlots(0) + AmountSlots(1) + AmountSlots(2) + AmountSlots(3))
            ' Sums nine fields; ExtraJ, ExtraK and ExtraL set above are not part of this total.
            ActionButton34.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + ExtraE + ExtraF + ExtraG + ExtraH + ExtraI)
            ' The panel switch comes after all label updates, so an exception in any of them
            ' leaves the previous panel on screen.
            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Hidden
            Txt26.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            ' CoverImage14 is the only one of the ten left visible, which is the view that shows
            ' the labels filled above.
            CoverImage14.Visibility = Visibility.Visible
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Excepção: " + ex.Message + "." + Environment.NewLine + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Produces the same ten states as ResetPanelsVisibility, with ActionButton67 as the only
    ''' visible control.
    ''' </summary>
    Private Sub HideThirdPanel(e As Object, qw As RoutedEventArgs) Handles HideThirdPanelButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Hidden
            Txt26.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Visible
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Excepção: " + ex.Message + "." + Environment.NewLine + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Works in four steps: rating to band percent, band percent cut by the stat level, budget
    ''' quarters scaled by the cut percents, then an optional minimum. The result goes to
    ''' BasePrice2, SetTextBox13, GrandTotal and SetLabel02.
    ''' </summary>
    Private Sub CalculateDiscount(e As Object, qw As RoutedEventArgs) Handles CalculateDiscountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        ' This call sits outside the Try block, so an exception from GetStatLevel is not logged by
        ' this handler and goes on to the caller.
        Dim level As Integer = BatchProcessor.GetStatLevel(0, StringDecoder.GetString(1203324663))
        Dim extra As Int64 = 0
        Dim counter As Integer = 0
        ' VB array bounds are upper indexes, so shares and percents each hold four elements, 0 to
        ' 3, one for each rating column read below.
        Dim shares(3) As Int64
        Dim percents(3) As Integer
        ' The fixed budget is split into four quarters of 250,000. Each share ends up as 2,500
        ' times its cut percent, so before the minimum is applied BasePrice2 lies between 0 and
        ' 1,000,000.
        Dim budget As Int64 = 1000000

        Try
            ' IntValueThree selects the rating set: 1 uses RatingsA, B, D and C, and 2 uses
            ' RatingsE, F, H and G. Any other value skips both branches and leaves BasePrice2,
            ' SetTextBox13, GrandTotal and SetLabel02 unchanged.
            If DataFileImporter.IntValueThree = 1 Then

                ' Bands: 0 to 20 gives 5, 21 to 40 gives 10, 41 to 60 gives 25, 61 to 70 gives 50,
                ' 71 to 80 gives 65, 81 to 90 gives 85, and 91 or more gives 100. A negative
                ' rating matches no branch, so the percent stays 0 and that share becomes 0.
                ' IntValueTwo must be a valid index into every rating array used.
                If RecordStore.RatingsA(DataFileImporter.IntValueTwo) >= 0 And RecordStore.RatingsA(DataFileImporter.IntValueTwo) <= 20 Then
                    percents(0) = 5
                ElseIf RecordStore.RatingsA(DataFileImporter.IntValueTwo) >= 21 And RecordStore.RatingsA(DataFileImporter.IntValueTwo) <= 40 Then
                    percents(0) = 10
                ElseIf RecordStore.RatingsA(DataFileImporter.IntValueTwo) >= 41 And RecordStore.RatingsA(DataFileImporter.IntValueTwo) <= 60 Then
                    percents(0) = 25
                ElseIf RecordStore.RatingsA(DataFileImporter.IntValueTwo) >= 61 And RecordStore.RatingsA(DataFileImporter.IntValueTwo) <= 70 Then
                    percents(0) = 50
                ElseIf RecordStore.RatingsA(DataFileImporter.IntValueTwo) >= 71 And RecordStore.RatingsA(DataFileImporter.IntValueTwo) <= 80 Then
                    percents(0) = 65
                ElseIf RecordStore.RatingsA(DataFileImporter.IntValueTwo) >= 81 And RecordStore.RatingsA(DataFileImporter.IntValueTwo) <= 90 Then
                    percents(0) = 85
                ElseIf RecordStore.RatingsA(DataFileImporter.IntValueTwo) >= 91 Then
                    percents(0) = 100
                End If
                ' The second slot uses RatingsB with the same bands.
                If RecordStore.RatingsB(DataFileImporter.IntValueTwo) >= 0 And RecordStore.RatingsB(DataFileImporter.IntValueTwo) <= 20 Then
                    percents(1) = 5
                ElseIf RecordStore.RatingsB(DataFileImporter.IntValueTwo) >= 21 And RecordStore.RatingsB(DataFileImporter.IntValueTwo) <= 40 Then
                    percents(1) = 10
                ElseIf RecordStore.RatingsB(DataFileImporter.IntValueTwo) >= 41 And RecordStore.RatingsB(DataFileImporter.IntValueTwo) <= 60 Then
                    percents(1) = 25
                ElseIf RecordStore.RatingsB(DataFileImporter.IntValueTwo) >= 61 And RecordStore.RatingsB(DataFileImporter.IntValueTwo) <= 70 Then
                    percents(1) = 50
                ElseIf RecordStore.RatingsB(DataFileImporter.IntValueTwo) >= 71 And RecordStore.RatingsB(DataFileImporter.IntValueTwo) <= 80 Then
                    percents(1) = 65
                ElseIf RecordStore.RatingsB(DataFileImporter.IntValueTwo) >= 81 And RecordStore.RatingsB(DataFileImporter.IntValueTwo) <= 90 Then
                    percents(1) = 85
                ElseIf RecordStore.RatingsB(DataFileImporter.IntValueTwo) >= 91 Then
                    percents(1) = 100
                End If
                ' The third slot takes RatingsD, not RatingsC, so the column order is A, B, D, C.
                If RecordStore.RatingsD(DataFileImporter.IntValueTwo) >= 0 And RecordStore.RatingsD(DataFileImporter.IntValueTwo) <= 20 Then
                    percents(2) = 5
                ElseIf RecordStore.RatingsD(DataFileImporter.IntValueTwo) >= 21 And RecordStore.RatingsD(DataFileImporter.IntValueTwo) <= 40 Then
                    percents(2) = 10
                ElseIf RecordStore.RatingsD(DataFileImporter.IntValueTwo) >= 41 And RecordStore.RatingsD(DataFileImporter.IntValueTwo) <= 60 Then
                    percents(2) = 25
                ElseIf RecordStore.RatingsD(DataFileImporter.IntValueTwo) >= 61 And RecordStore.RatingsD(DataFileImporter.IntValueTwo) <= 70 Then
                    percents(2) = 50
                ElseIf RecordStore.RatingsD(DataFileImporter.IntValueTwo) >= 71 And RecordStore.RatingsD(DataFileImporter.IntValueTwo) <= 80 Then
                    percents(2) = 65
                ElseIf RecordStore.RatingsD(DataFileImporter.IntValueTwo) >= 81 And RecordStore.RatingsD(DataFileImporter.IntValueTwo) <= 90 Then
                    percents(2) = 85
                ElseIf RecordStore.RatingsD(DataFileImporter.IntValueTwo) >= 91 Then
                    percents(2) = 100
                End If
                ' The fourth slot takes RatingsC with the same bands.
                If RecordStore.RatingsC(DataFileImporter.IntValueTwo) >= 0 And RecordStore.RatingsC(DataFileImporter.IntValueTwo) <= 20 Then
                    percents(3) = 5
                ElseIf RecordStore.RatingsC(DataFileImporter.IntValueTwo) >= 21 And RecordStore.RatingsC(DataFileImporter.IntValueTwo) <= 40 Then
                    percents(3) = 10
                ElseIf RecordStore.RatingsC(DataFileImporter.IntValueTwo) >= 41 And RecordStore.RatingsC(DataFileImporter.IntValueTwo) <= 60 Then
                    percents(3) = 25
                ElseIf RecordStore.RatingsC(DataFileImporter.IntValueTwo) >= 61 And RecordStore.RatingsC(DataFileImporter.IntValueTwo) <= 70 Then
                    percents(3) = 50
                ElseIf RecordStore.RatingsC(DataFileImporter.IntValueTwo) >= 71 And RecordStore.RatingsC(DataFileImporter.IntValueTwo) <= 80 Then
                    percents(3) = 65
                ElseIf RecordStore.RatingsC(DataFileImporter.IntValueTwo) >= 81 And RecordStore.RatingsC(DataFileImporter.IntValueTwo) <= 90 Then
                    percents(3) = 85
                ElseIf RecordStore.RatingsC(DataFileImporter.IntValueTwo) >= 91 Then
                    percents(3) = 100
                End If

                ' After the level cut the kept part of each percent is 5 percent at levels 0 to
                ' 20, 10 at 21 to 30, 25 at 31 to 40, 35 at 41 to 50, 45 at 51 to 60, 60 at 61 to
                ' 70, 75 at 71 to 80 and 90 at 81 to 90. Levels of 91 and above keep the band
                ' percent unchanged.
                If level >= 0 And level <= 20 Then
                    ' Here / is floating-point division, so the fraction is kept until
                    ' Math.Ceiling rounds up, and any nonzero band percent keeps at least 1.
                    ' Example: band 5 at level 10 gives 5 − 4.75 = 0.25, which rounds up to 1.
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 95) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 95) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 95) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 95) / 100)

                ElseIf level >= 21 And level <= 30 Then
                    ' Example: band 10 at level 25 gives 10 − 9 = 1.
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 90) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 90) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 90) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 90) / 100)

                ElseIf level >= 31 And level <= 40 Then
                    ' Example: band 25 at level 35 gives 25 − 18.75 = 6.25, which rounds up to 7.
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 75) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 75) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 75) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 75) / 100)

                ElseIf level >= 41 And level <= 50 Then
                    ' Example: band 50 at level 45 gives 50 − 32.5 = 17.5, which rounds up to 18.
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 65) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 65) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 65) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 65) / 100)

                ElseIf level >= 51 And level <= 60 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 55) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 55) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 55) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 55) / 100)

                ElseIf level >= 61 And level <= 70 Then
                    ' Example: band 65 at level 65 gives 65 − 26 = 39, already whole, so it stays
                    ' 39.
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 40) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 40) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 40) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 40) / 100)

                ElseIf level >= 71 And level <= 80 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 25) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 25) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 25) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 25) / 100)

                ElseIf level >= 81 And level <= 90 Then
                    ' Example: band 85 at level 85 gives 85 − 8.5 = 76.5, which rounds up to 77.
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 10) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 10) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 10) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 10) / 100)

                ElseIf level >= 91 Then
                End If


                ' Levels of 91 or more, and negative levels, match no cut branch and reach this
                ' point with their band percents unchanged. budget / 4 is the Double 250000, which
                ' converts exactly to Int64.
                shares(0) = budget / 4
                shares(1) = budget / 4
                shares(2) = budget / 4
                shares(3) = budget / 4


                ' The product 250,000 × percent is always a multiple of 100, so the Double
                ' division is exact. Example: percent 7 gives 1,750,000 / 100 = 17,500.
                shares(0) = shares(0) * percents(0) / 100
                shares(1) = shares(1) * percents(1) / 100
                shares(2) = shares(2) * percents(2) / 100
                shares(3) = shares(3) * percents(3) / 100


                ' Example: four cut percents of 1 give 4 × 2,500 = 10,000, and four of 100 give
                ' the full 1,000,000.
                BasePrice2 = shares(0) + shares(1) + shares(2) + shares(3)

                ' When the record's MinimumShareA is positive, BasePrice2 is raised to the ceiling
                ' of 1,500,000 × share / 100. For example, share 10 sets a floor of 150,000, which
                ' lifts a sum of 10,000 to 150,000. Because 1,500,000 is larger than the budget, a
                ' share above about 66.7 pushes the price past 1,000,000, for example share 80
                ' gives 1,200,000. A zero or negative share skips the floor.
                If DataFileImporter.IntValueThree = 1 AndAlso RecordStore.MinimumShareA(DataFileImporter.IntValueTwo) > 0 Then
                    If BasePrice2 < Math.Ceiling(((1500000 * RecordStore.MinimumShareA(DataFileImporter.IntValueTwo)) / 100)) Then
                        BasePrice2 = CLng(Math.Ceiling(((1500000 * RecordStore.MinimumShareA(DataFileImporter.IntValueTwo)) / 100)))
                    End If
                End If

                ' The Long is converted to text implicitly, with no grouping, unlike SetLabel02,
                ' which goes through ScoreHelpers.FormatNumber.
                SetTextBox13.Text = BasePrice2
                ' FeeB and Fee are added as they stand now. They are not recomputed here, so after
                ' either one changes, this handler must run again for GrandTotal to follow.
                GrandTotal = BasePrice2 + FeeB + Fee
                SetLabel02.Content = ScoreHelpers.FormatNumber(GrandTotal)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                ' The first slot uses RatingsE with the same bands as above.
                If RecordStore.RatingsE(DataFileImporter.IntValueTwo) >= 0 And RecordStore.RatingsE(DataFileImporter.IntValueTwo) <= 20 Then
                    percents(0) = 5
                ElseIf RecordStore.RatingsE(DataFileImporter.IntValueTwo) >= 21 And RecordStore.RatingsE(DataFileImporter.IntValueTwo) <= 40 Then
                    percents(0) = 10
                ElseIf RecordStore.RatingsE(DataFileImporter.IntValueTwo) >= 41 And RecordStore.RatingsE(DataFileImporter.IntValueTwo) <= 60 Then
                    percents(0) = 25
                ElseIf RecordStore.RatingsE(DataFileImporter.IntValueTwo) >= 61 And RecordStore.RatingsE(DataFileImporter.IntValueTwo) <= 70 Then
                    percents(0) = 50
                ElseIf RecordStore.RatingsE(DataFileImporter.IntValueTwo) >= 71 And RecordStore.RatingsE(DataFileImporter.IntValueTwo) <= 80 Then
                    percents(0) = 65
                ElseIf RecordStore.RatingsE(DataFileImporter.IntValueTwo) >= 81 And RecordStore.RatingsE(DataFileImporter.IntValueTwo) <= 90 Then
                    percents(0) = 85
                ElseIf RecordStore.RatingsE(DataFileImporter.IntValueTwo) >= 91 Then
                    percents(0) = 100
                End If
                ' The second slot uses RatingsF.
                If RecordStore.RatingsF(DataFileImporter.IntValueTwo) >= 0 And RecordStore.RatingsF(DataFileImporter.IntValueTwo) <= 20 Then
                    percents(1) = 5
                ElseIf RecordStore.RatingsF(DataFileImporter.IntValueTwo) >= 21 And RecordStore.RatingsF(DataFileImporter.IntValueTwo) <= 40 Then
                    percents(1) = 10
                ElseIf RecordStore.RatingsF(DataFileImporter.IntValueTwo) >= 41 And RecordStore.RatingsF(DataFileImporter.IntValueTwo) <= 60 Then
                    percents(1) = 25
                ElseIf RecordStore.RatingsF(DataFileImporter.IntValueTwo) >= 61 And RecordStore.RatingsF(DataFileImporter.IntValueTwo) <= 70 Then
                    percents(1) = 50
                ElseIf RecordStore.RatingsF(DataFileImporter.IntValueTwo) >= 71 And RecordStore.RatingsF(DataFileImporter.IntValueTwo) <= 80 Then
                    percents(1) = 65
                ElseIf RecordStore.RatingsF(DataFileImporter.IntValueTwo) >= 81 And RecordStore.RatingsF(DataFileImporter.IntValueTwo) <= 90 Then
                    percents(1) = 85
                ElseIf RecordStore.RatingsF(DataFileImporter.IntValueTwo) >= 91 Then
                    percents(1) = 100
                End If
                ' The third slot takes RatingsH before RatingsG, matching the D-before-C order of
                ' branch 1.
                If RecordStore.RatingsH(DataFileImporter.IntValueTwo) >= 0 And RecordStore.RatingsH(DataFileImporter.IntValueTwo) <= 20 Then
                    percents(2) = 5
                ElseIf RecordStore.RatingsH(DataFileImporter.IntValueTwo) >= 21 And RecordStore.RatingsH(DataFileImporter.IntValueTwo) <= 40 Then
                    percents(2) = 10
                ElseIf RecordStore.RatingsH(DataFileImporter.IntValueTwo) >= 41 And RecordStore.RatingsH(DataFileImporter.IntValueTwo) <= 60 Then
                    percents(2) = 25
                ElseIf RecordStore.RatingsH(DataFileImporter.IntValueTwo) >= 61 And RecordStore.RatingsH(DataFileImporter.IntValueTwo) <= 70 Then
                    percents(2) = 50
                ElseIf RecordStore.RatingsH(DataFileImporter.IntValueTwo) >= 71 And RecordStore.RatingsH(DataFileImporter.IntValueTwo) <= 80 Then
                    percents(2) = 65
                ElseIf RecordStore.RatingsH(DataFileImporter.IntValueTwo) >= 81 And RecordStore.RatingsH(DataFileImporter.IntValueTwo) <= 90 Then
                    percents(2) = 85
                ElseIf RecordStore.RatingsH(DataFileImporter.IntValueTwo) >= 91 Then
                    percents(2) = 100
                End If
                ' The fourth slot uses RatingsG.
                If RecordStore.RatingsG(DataFileImporter.IntValueTwo) >= 0 And RecordStore.RatingsG(DataFileImporter.IntValueTwo) <= 20 Then
                    percents(3) = 5
                ElseIf RecordStore.RatingsG(DataFileImporter.IntValueTwo) >= 21 And RecordStore.RatingsG(DataFileImporter.IntValueTwo) <= 40 Then
                    percents(3) = 10
                ElseIf RecordStore.RatingsG(DataFileImporter.IntValueTwo) >= 41 And RecordStore.RatingsG(DataFileImporter.IntValueTwo) <= 60 Then
                    percents(3) = 25
                ElseIf RecordStore.RatingsG(DataFileImporter.IntValueTwo) >= 61 And RecordStore.RatingsG(DataFileImporter.IntValueTwo) <= 70 Then
                    percents(3) = 50
                ElseIf RecordStore.RatingsG(DataFileImporter.IntValueTwo) >= 71 And RecordStore.RatingsG(DataFileImporter.IntValueTwo) <= 80 Then
                    percents(3) = 65
                ElseIf RecordStore.RatingsG(DataFileImporter.IntValueTwo) >= 81 And RecordStore.RatingsG(DataFileImporter.IntValueTwo) <= 90 Then
                    percents(3) = 85
                ElseIf RecordStore.RatingsG(DataFileImporter.IntValueTwo) >= 91 Then
                    percents(3) = 100
                End If

                ' Same level cuts as branch 1; level 10 turns band 100 into 100 − 95 = 5.
                If level >= 0 And level <= 20 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 95) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 95) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 95) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 95) / 100)

                ElseIf level >= 21 And level <= 30 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 90) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 90) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 90) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 90) / 100)

                ElseIf level >= 31 And level <= 40 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 75) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 75) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 75) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 75) / 100)

                ElseIf level >= 41 And level <= 50 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 65) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 65) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 65) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 65) / 100)

                ElseIf level >= 51 And level <= 60 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 55) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 55) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 55) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 55) / 100)

                ElseIf level >= 61 And level <= 70 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 40) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 40) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 40) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 40) / 100)

                ElseIf level >= 71 And level <= 80 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 25) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 25) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 25) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 25) / 100)

                ElseIf level >= 81 And level <= 90 Then
                    percents(0) = Math.Ceiling(percents(0) - (percents(0) * 10) / 100)
                    percents(1) = Math.Ceiling(percents(1) - (percents(1) * 10) / 100)
                    percents(2) = Math.Ceiling(percents(2) - (percents(2) * 10) / 100)
                    percents(3) = Math.Ceiling(percents(3) - (percents(3) * 10) / 100)

                ElseIf level >= 91 Then
                End If

                ' Four equal quarters of 250,000, as in branch 1.
                shares(0) = budget / 4
                shares(1) = budget / 4
                shares(2) = budget / 4
                shares(3) = budget / 4

                ' Each share becomes 2,500 times its cut percent, so percent 18 gives 45,000.
                shares(0) = shares(0) * percents(0) / 100
                shares(1) = shares(1) * percents(1) / 100
                shares(2) = shares(2) * percents(2) / 100
                shares(3) = shares(3) * percents(3) / 100


                ' Unrounded sum of the four shares, capped at 1,000,000 by construction before the
                ' floor below.
                BasePrice2 = shares(0) + shares(1) + shares(2) + shares(3)

                ' Same floor rule as branch 1, but read from MinimumShareB; share 20 gives a floor
                ' of 300,000.
                If DataFileImporter.IntValueThree = 2 AndAlso RecordStore.MinimumShareB(DataFileImporter.IntValueTwo) > 0 Then
                    If BasePrice2 < Math.Ceiling(((1500000 * RecordStore.MinimumShareB(DataFileImporter.IntValueTwo)) / 100)) Then
                        BasePrice2 = CLng(Math.Ceiling(((1500000 * RecordStore.MinimumShareB(DataFileImporter.IntValueTwo)) / 100)))
                    End If
                End If


                ' The unformatted price goes to the text box and the formatted total goes to the
                ' label, as in branch 1.
                SetTextBox13.Text = BasePrice2
                GrandTotal = BasePrice2 + FeeB + Fee
                SetLabel02.Content = ScoreHelpers.FormatNumber(GrandTotal)
            End If
        Catch ex As Exception
            ' A failure after BasePrice2 is assigned leaves the new sum in BasePrice2 while
            ' SetTextBox13, GrandTotal and SetLabel02 keep their previous values, so
            ' RefreshSummary could then show a price that does not match the total label.
            ScoreHelpers.WriteErrorLog("Excepção: " + ex.Message + "." + Environment.NewLine + ex.ToString)
        Finally
            ' Runs on both the success and failure paths; the value-type locals become 0 and the
            ' two arrays become Nothing.
            level = Nothing
            extra = Nothing
            budget = Nothing
            counter = Nothing
            shares = Nothing
            percents = Nothing
        End Try
    End Sub

End Class
