' Decides whether a stock order may go ahead and runs the order panel of the User_Stocks control.
' IsEligible compares a stock's averaged ratings with those of entry 0 in BatchProcessor. It then
' requires a holding ratio at or above a drawn threshold and a chart pattern that fits entry 0's.
' IsWithinLimits checks a reward-to-risk percentage against bands that depend on the symbol's
' RecordStore score. The selection handler fills the labels and the LongUpDown range from the
' chosen entry, and the buy and sell handlers read those controls back, update shared
' BatchProcessor and EconomyUpdater arrays (mostly at index 0), then refresh and clear the panel.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports MySql.Data.MySqlClient
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Controls.DataVisualization.Charting

Partial Public NotInheritable Class User_Stocks
    Inherits System.Windows.Controls.UserControl


    Private Function IsEligible(ByVal stockIndex As Integer) As Boolean
        ' Each method here sets the current thread to en-US culture before it parses anything,
        ' because CInt on control text and ToString formatting follow the thread culture. The
        ' setting stays on the thread after the method returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim counter As Integer = 0
        Dim isAllowed As Boolean = False
        Dim stockAverage As Integer
        Dim patternMatches As Boolean = False
        Dim threshold As Integer = 0
        Dim parentAverage As Integer
        Dim averageGap As Integer
        Dim requestedAmount As Long
        Dim heldAmount As Long
        Dim holdingRatio As Integer
        ' check parent trend...
        stockAverage = (BatchProcessor.IncomeRatings(stockIndex) + BatchProcessor.CreditRatings(stockIndex) + BatchProcessor.Agility(stockIndex) + BatchProcessor.ExpenseRatings(stockIndex)) / 4
        ' The four ratings are summed and divided with /, which gives a Double. Assigning that to
        ' an Integer rounds to even, so a sum of 250 gives 62 and a sum of 254 gives 64. Entry 0
        ' is the reference that every stock is compared against.
        parentAverage = (BatchProcessor.IncomeRatings(0) + BatchProcessor.CreditRatings(0) + BatchProcessor.Agility(0) + BatchProcessor.ExpenseRatings(0)) / 4
        ' A positive gap means the stock averages above entry 0. For example, 70 against 55 gives
        ' 15, which falls in the second band.
        averageGap = stockAverage - parentAverage
        Try
            heldAmount = 2000000 * BatchProcessor.UnitSlot5(stockIndex)
            ' Empty or non-numeric ChartBorder text makes CInt throw. A request of 0 gives an
            ' infinite or NaN Double whose conversion to Integer throws. Both cases end in the
            ' Catch and return False.
            requestedAmount = 2000000 * CInt(GetChartBorder().Text)
            ' The factor 2000000 cancels, so holdingRatio is effectively UnitSlot5(stockIndex) /
            ' requested * 100, rounded to even. With 3 held and 50 requested it is 6.
            holdingRatio = (heldAmount / requestedAmount) * 100
            ' The bands are strict. A gap of exactly 0 matches no branch, so isAllowed
            ' stays False. A negative gap needs only a small holding ratio, and a gap from 1 to 19
            ' needs a larger one; a gap of 20 or 21 needs the largest.
            If averageGap < 0 Then
                ' The threshold is whatever ScoreHelpers.RandomBetween returns for bounds 1 and 3,
                ' fetched again on every call. A ratio below it leaves isAllowed False without
                ' looking at patterns at all.
                threshold = ScoreHelpers.RandomBetween(1, 3)
                If holdingRatio >= threshold Then
                    ' A "Bullish Channel" stock matches whatever entry 0's title is. Every other
                    ' listed title matches only when entry 0's title falls in the same group. A
                    ' title in no group leaves patternMatches at its initial False.
                    If BatchProcessor.UnitTitles(stockIndex) = "Bullish Channel" Then
                        patternMatches = True
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Ascending Triangle" Or BatchProcessor.UnitTitles(stockIndex) = "Rounding Bottom" Then
                        If BatchProcessor.UnitTitles(0) = "Ascending Triangle" Or BatchProcessor.UnitTitles(0) = "Rounding Bottom" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Rising Wedge" Or BatchProcessor.UnitTitles(stockIndex) = "Bear Flag" Or BatchProcessor.UnitTitles(stockIndex) = "Complex Corrective Structure" Or BatchProcessor.UnitTitles(stockIndex) = "Head & Shoulder Top" Then
                        If BatchProcessor.UnitTitles(0) = "Rising Wedge" Or BatchProcessor.UnitTitles(0) = "Bear Flag" Or BatchProcessor.UnitTitles(0) = "Complex Corrective Structure" Or BatchProcessor.UnitTitles(0) = "Head & Shoulder Top" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Broadening Wedge" Or BatchProcessor.UnitTitles(stockIndex) = "Broadening Top" Or BatchProcessor.UnitTitles(stockIndex) = "Broadening Bottom" Then
                        If BatchProcessor.UnitTitles(0) = "Broadening Wedge" Or BatchProcessor.UnitTitles(0) = "Broadening Top" Or BatchProcessor.UnitTitles(0) = "Broadening Bottom" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Head & Shoulder Bottom" Then
                        If BatchProcessor.UnitTitles(0) = "Head & Shoulder Bottom" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Expanding Triangle" Then
                        If BatchProcessor.UnitTitles(0) = "Expanding Triangle" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Descending Triangle" Then
                        If BatchProcessor.UnitTitles(0) = "Descending Triangle" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Unnamed Pattern" Then
                        If BatchProcessor.UnitTitles(0) = "Unnamed Pattern" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Normal Variation" Or BatchProcessor.UnitTitles(stockIndex) = "Zigzag (Elliot)" Or BatchProcessor.UnitTitles(stockIndex) = "Symmetrical Triangle" Then
                        If BatchProcessor.UnitTitles(0) = "Normal Variation" Or BatchProcessor.UnitTitles(0) = "Zigzag (Elliot)" Or BatchProcessor.UnitTitles(0) = "Symmetrical Triangle" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    End If
                    ' Once the ratio test has passed, isAllowed simply mirrors patternMatches.
                    If patternMatches = True Then
                        isAllowed = True
                    ElseIf patternMatches = False Then
                        isAllowed = False
                    End If
                End If
            ElseIf averageGap > 0 And averageGap < 20 Then
                ' This band uses the same pattern groups as the negative band, with threshold
                ' bounds 7 and 10.
                threshold = ScoreHelpers.RandomBetween(7, 10)
                If holdingRatio >= threshold Then
                    If BatchProcessor.UnitTitles(stockIndex) = "Bullish Channel" Then
                        patternMatches = True
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Ascending Triangle" Or BatchProcessor.UnitTitles(stockIndex) = "Rounding Bottom" Then
                        If BatchProcessor.UnitTitles(0) = "Ascending Triangle" Or BatchProcessor.UnitTitles(0) = "Rounding Bottom" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Rising Wedge" Or BatchProcessor.UnitTitles(stockIndex) = "Bear Flag" Or BatchProcessor.UnitTitles(stockIndex) = "Complex Corrective Structure" Or BatchProcessor.UnitTitles(stockIndex) = "Head & Shoulder Top" Then
                        If BatchProcessor.UnitTitles(0) = "Rising Wedge" Or BatchProcessor.UnitTitles(0) = "Bear Flag" Or BatchProcessor.UnitTitles(0) = "Complex Corrective Structure" Or BatchProcessor.UnitTitles(0) = "Head & Shoulder Top" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Broadening Wedge" Or BatchProcessor.UnitTitles(stockIndex) = "Broadening Top" Or BatchProcessor.UnitTitles(stockIndex) = "Broadening Bottom" Then
                        If BatchProcessor.UnitTitles(0) = "Broadening Wedge" Or BatchProcessor.UnitTitles(0) = "Broadening Top" Or BatchProcessor.UnitTitles(0) = "Broadening Bottom" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Head & Shoulder Bottom" Then
                        If BatchProcessor.UnitTitles(0) = "Head & Shoulder Bottom" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Expanding Triangle" Then
                        If BatchProcessor.UnitTitles(0) = "Expanding Triangle" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Descending Triangle" Then
                        If BatchProcessor.UnitTitles(0) = "Descending Triangle" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Unnamed Pattern" Then
                        If BatchProcessor.UnitTitles(0) = "Unnamed Pattern" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Normal Variation" Or BatchProcessor.UnitTitles(stockIndex) = "Zigzag (Elliot)" Or BatchProcessor.UnitTitles(stockIndex) = "Symmetrical Triangle" Then
                        If BatchProcessor.UnitTitles(0) = "Normal Variation" Or BatchProcessor.UnitTitles(0) = "Zigzag (Elliot)" Or BatchProcessor.UnitTitles(0) = "Symmetrical Triangle" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    End If
                    If patternMatches = True Then
                        isAllowed = True
                    ElseIf patternMatches = False Then
                        isAllowed = False
                    End If
                End If
            ElseIf averageGap >= 20 And averageGap <= 21 Then
                ' The pattern groups are copied identically in all three bands, so a change to one
                ' group list must be made in all three places to keep the bands consistent.
                threshold = ScoreHelpers.RandomBetween(30, 35)
                If holdingRatio >= threshold Then
                    If BatchProcessor.UnitTitles(stockIndex) = "Bullish Channel" Then
                        patternMatches = True
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Ascending Triangle" Or BatchProcessor.UnitTitles(stockIndex) = "Rounding Bottom" Then
                        If BatchProcessor.UnitTitles(0) = "Ascending Triangle" Or BatchProcessor.UnitTitles(0) = "Rounding Bottom" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Rising Wedge" Or BatchProcessor.UnitTitles(stockIndex) = "Bear Flag" Or BatchProcessor.UnitTitles(stockIndex) = "Complex Corrective Structure" Or BatchProcessor.UnitTitles(stockIndex) = "Head & Shoulder Top" Then
                        If BatchProcessor.UnitTitles(0) = "Rising Wedge" Or BatchProcessor.UnitTitles(0) = "Bear Flag" Or BatchProcessor.UnitTitles(0) = "Complex Corrective Structure" Or BatchProcessor.UnitTitles(0) = "Head & Shoulder Top" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Broadening Wedge" Or BatchProcessor.UnitTitles(stockIndex) = "Broadening Top" Or BatchProcessor.UnitTitles(stockIndex) = "Broadening Bottom" Then
                        If BatchProcessor.UnitTitles(0) = "Broadening Wedge" Or BatchProcessor.UnitTitles(0) = "Broadening Top" Or BatchProcessor.UnitTitles(0) = "Broadening Bottom" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Head & Shoulder Bottom" Then
                        If BatchProcessor.UnitTitles(0) = "Head & Shoulder Bottom" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Expanding Triangle" Then
                        If BatchProcessor.UnitTitles(0) = "Expanding Triangle" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Descending Triangle" Then
                        If BatchProcessor.UnitTitles(0) = "Descending Triangle" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Unnamed Pattern" Then
                        If BatchProcessor.UnitTitles(0) = "Unnamed Pattern" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    ElseIf BatchProcessor.UnitTitles(stockIndex) = "Normal Variation" Or BatchProcessor.UnitTitles(stockIndex) = "Zigzag (Elliot)" Or BatchProcessor.UnitTitles(stockIndex) = "Symmetrical Triangle" Then
                        If BatchProcessor.UnitTitles(0) = "Normal Variation" Or BatchProcessor.UnitTitles(0) = "Zigzag (Elliot)" Or BatchProcessor.UnitTitles(0) = "Symmetrical Triangle" Then
                            patternMatches = True
                        Else
                            patternMatches = False
                        End If
                    End If
                    If patternMatches = True Then
                        isAllowed = True
                    ElseIf patternMatches = False Then
                        isAllowed = False
                    End If
                End If
            ElseIf averageGap > 21 Then
                ' do not allow...
                isAllowed = False
            End If
            ' Only a gap from 1 to 21, or below 0, can lead to True.
            Return isAllowed
        Catch ex As Exception
            ' Any exception, including the conversion failures above, is logged with its full
            ' text, and the stock is treated as not eligible.
            ScoreHelpers.WriteErrorLog("Error: " + ex.Message + vbNewLine + ex.ToString())
            Return False
        Finally
            counter = 0
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the reward-to-risk percentage for the symbol falls in an accepted band.
    ''' Because unitAmount multiplies both sides, ratio is effectively reward / risk * 100 rounded
    ''' to even. Reward 3 and risk 2 give 150; reward 21 and risk 20 give 105.
    ''' </summary>
    Private Function IsWithinLimits(ByVal symbol As String, ByVal reward As Integer, ByVal risk As Integer, ByVal interval As Integer) As Boolean
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        ' check orientation interval...
        ' check winning chances...
        ' check risk to reward ratio...
        Dim loopIndex As Integer = 0
        Dim isAllowed As Boolean = False
        Dim rewardAmount As Long
        Dim riskAmount As Long
        Dim unitAmount As Long
        Dim ratio As Integer
        Dim extraValue As Integer
        Dim totalDifference As Long
        Dim roll As Integer
        rewardAmount = 0
        riskAmount = 0
        unitAmount = 0
        ratio = 0
        extraValue = 0
        totalDifference = 0
        roll = 0
        Try
            If symbol <> String.Empty Then
                unitAmount = (2000000 * interval) / 100
                rewardAmount = unitAmount * reward
                riskAmount = unitAmount * risk
                ' If interval is 0, both amounts are 0, the division yields NaN, and its
                ' conversion throws. A risk of 0 with a nonzero reward gives Infinity and throws
                ' the same way. Either way the Catch returns False.
                ratio = (rewardAmount / riskAmount) * 100
                ' Only the first ten RecordStore symbols are searched, and the loop stops at the
                ' first match. An unlisted symbol, like an empty one, leaves isAllowed False.
                For loopIndex = 0 To 9
                    If RecordStore.StockSymbols(loopIndex) = symbol Then
                        ' Ratios from 120 up to 2000000 pass whatever the score, so 150 is
                        ' accepted at once.
                        If ratio >= 120 And ratio <= 2000000 Then
                            isAllowed = True
                        ElseIf ratio >= 100 And ratio <= 119 Then
                            If RecordStore.StockScores(loopIndex) >= 75 And RecordStore.StockScores(loopIndex) <= 100 Then
                                If ratio >= 110 Then
                                    isAllowed = True
                                End If
                            ElseIf RecordStore.StockScores(loopIndex) >= 50 And RecordStore.StockScores(loopIndex) <= 74 Then
                                If ratio >= 108 Then
                                    isAllowed = True
                                End If
                            ElseIf RecordStore.StockScores(loopIndex) >= 30 And RecordStore.StockScores(loopIndex) <= 51 Then
                                If ratio >= 107 Then
                                    isAllowed = True
                                End If
                            ElseIf RecordStore.StockScores(loopIndex) >= 0 And RecordStore.StockScores(loopIndex) <= 31 Then
                                If ratio >= 105 Then
                                    isAllowed = True
                                End If
                            End If
                        ElseIf ratio > 80 And ratio <= 99 Then
                            ' Ratios from 81 to 99 can pass only when three things hold:
                            ' RecordStore.Now2 in the short time pattern equals one of the four
                            ' listed strings, GrandTotals(0, 2) exceeds CostLedger(0, 2), and
                            ' RandomBetween(1, 4) returns 2.
                            If RecordStore.Now2.ToString("t") = "11:00" Or RecordStore.Now2.ToString("t") = "11:30" Or RecordStore.Now2.ToString("t") = "14:30" Or RecordStore.Now2.ToString("t") = "15:00" Then
                                If BatchProcessor.GrandTotals(0, 2) - BatchProcessor.CostLedger(0, 2) > 0 Then
                                    ' up...
                                    roll = ScoreHelpers.RandomBetween(1, 4)
                                    If roll = 2 Then
                                        isAllowed = True
                                    End If
                                End If
                            End If
                        Else
                            ' Ratios of 80 or less, and ratios above 2000000, are refused.
                            isAllowed = False
                        End If
                        Exit For
                    End If
                Next
            End If
            Return isAllowed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " + ex.Message + vbNewLine + ex.ToString())
            Return False
        Finally
            ' Return has already evaluated isAllowed before this Finally block runs, so resetting
            ' the locals here does not change the result.
            loopIndex = 0
            isAllowed = False
            rewardAmount = 0
            riskAmount = 0
            unitAmount = 0
            ratio = 0
            extraValue = 0
            totalDifference = 0
            roll = 0
        End Try
    End Function

    ''' <summary>
    ''' Fills the order panel for the account chosen in AccountSelector. The IsLoaded check keeps it
    ''' from acting while the control is still being built, and a cleared selection (index -1) does
    ''' nothing.
    ''' </summary>
    Private Sub OnItemSelectionChanged(ByVal sender As Object, ByVal e As Windows.Controls.SelectionChangedEventArgs) Handles AccountSelector.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim loopIndex As Integer = 0
        Dim quantityAmount As Long = 0
        Try
            If Me.IsLoaded Then
                If Not GetAccountSelector().SelectedIndex = -1 Then
                    ' For "ALL", the panel shows HeldQuantities(0) as the interval and a zero
                    ' balance, and pins the up-down to a 0..0 range with value 0.
                    If CStr(GetAccountSelector().SelectedItem) = "ALL" Then
                        ' all pairs...
                        GetTotalLabel().Content = "ALL"
                        ' get orientation interval...
                        GetTotalValueLabel().Content = EconomyUpdater.HeldQuantities(0)
                        ' get quantity amount...
                        quantityAmount = 2000000 * EconomyUpdater.HeldQuantities(0) / 100
                        ' get quantity value...
                        GetBalanceLabel().Content = ScoreHelpers.FormatNumber(0)
                        ' set up down quantity...
                        GetChartImage().Minimum = 0
                        GetChartImage().Maximum = 0
                        GetChartImage().Text = 0
                    Else
                        ' specific pair...
                        For loopIndex = 0 To 9
                            ' The selection is matched against row 0 of UnitTextGrid across ten
                            ' columns. The matching column supplies the label and interval, while
                            ' the held count always comes from UnitSlot5(0). Example: interval 5
                            ' gives quantityAmount 100000; with UnitSlot5(0) = 4, the balance
                            ' shows 400000 and the maximum is 100000 * (4 + 2) = 600000, with
                            ' minimum 1 and value 4.
                            If CStr(GetAccountSelector().SelectedItem) = BatchProcessor.UnitTextGrid(0, loopIndex) Then
                                ' get orientation...
                                GetTotalLabel().Content = BatchProcessor.UnitTextGrid(0, loopIndex)
                                ' get orientation interval...
                                GetTotalValueLabel().Content = BatchProcessor.UnitValueGrid(0, loopIndex)
                                ' get quantity amount...
                                quantityAmount = 2000000 * BatchProcessor.UnitValueGrid(0, loopIndex) / 100
                                ' get quantity value...
                                GetBalanceLabel().Content = ScoreHelpers.FormatNumber(quantityAmount * BatchProcessor.UnitSlot5(0))
                                ' set up down quantity...
                                GetChartImage().Maximum = quantityAmount * (BatchProcessor.UnitSlot5(0) + (BatchProcessor.UnitSlot5(0) * 50 / 100))
                                GetChartImage().Minimum = 1
                                GetChartImage().Text = BatchProcessor.UnitSlot5(0)
                                ' The loop stops at the first matching column. If none matches,
                                ' the labels and up-down keep whatever they showed before.
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            ' Failures are only logged, so the panel can be left partly updated.
            ScoreHelpers.WriteErrorLog("Error: " + ex.Message + vbNewLine + ex.ToString())
        Finally
            loopIndex = 0
            quantityAmount = 0
        End Try
    End Sub

    ''' <summary>
    ''' The cost is the interval label converted to unitAmount, times the up-down value. Interval 5
    ''' and value 4 give 100000 * 4 = 400000, which is then compared with BalanceTotals(0).
    ''' </summary>
    Private Sub OnBuyClicked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles BuyButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim loopIndex As Integer = 0
        Dim unused As Long = 0
        Dim unitAmount As Long = 0
        Dim tradeAmount As Long = 0
        Try
            ' check if shares are available...
            unitAmount = 2000000 * CInt(GetTotalValueLabel().Content) / 100
            tradeAmount = unitAmount * CInt(GetChartImage().Text)
            ' A trade exactly equal to BalanceTotals(0) is allowed; only a larger one is refused,
            ' and it is refused before any state changes.
            If tradeAmount > BatchProcessor.BalanceTotals(0) Then
                ' cancel trade...
                MsgBox("You do not have enough Virtual Cash to enable this trade.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            If Me.IsLoaded Then
                ' update database...
                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), "holdAccStatUpdated", CLng(GetChartImage().Text), String.Empty, "User Stock") ' important...
                ' update status...
                BatchProcessor.UnitSlot3(0) = BatchProcessor.UnitSlot3(0) + CInt(GetTotalValueLabel().Content)
                ' Above 100 the value is capped at 100.
                If BatchProcessor.UnitSlot3(0) > 100 Then
                    BatchProcessor.UnitSlot3(0) = 100
                End If
                ' UnitSlot3(0) and UnitSlot4(0) move in opposite directions by the interval and
                ' are kept within 0..100. With UnitSlot3 at 98 and interval 5 it is capped at 100,
                ' and UnitSlot4 at 3 drops to 0.
                BatchProcessor.UnitSlot4(0) = BatchProcessor.UnitSlot4(0) - CInt(GetTotalValueLabel().Content)
                If BatchProcessor.UnitSlot4(0) < 0 Then
                    BatchProcessor.UnitSlot4(0) = 0
                End If
                ' Both PostTransaction calls go to the same account with the same tag. The first
                ' one above carries the up-down quantity, and this one carries the computed trade
                ' amount.
                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), "holdAccStatUpdated", tradeAmount, String.Empty, "User Stock")
                ' reset to zero...
                For loopIndex = 0 To 9
                    ' The selected entry's interval in row 0 of UnitValueGrid is set to 0, and
                    ' only the first matching column is touched.
                    If BatchProcessor.UnitTextGrid(0, loopIndex) = CStr(GetAccountSelector().SelectedItem) Then
                        BatchProcessor.UnitValueGrid(0, loopIndex) = 0
                        Exit For
                    End If
                Next
                ' Both calls run only after the arrays and transactions above have been updated.
                RefreshSummary()
                ClearInputs()
                MsgBox("Share(s) have been sold.", MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            ' Any failure, such as CInt on a non-numeric label, is logged. Steps already done,
            ' including any PostTransaction call, are not undone.
            ScoreHelpers.WriteErrorLog("Error: " + ex.Message + vbNewLine + ex.ToString())
        Finally
            loopIndex = 0
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button; only a Yes answer changes any state.
    ''' </summary>
    Private Sub OnSellClicked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SellButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim firstText As String = String.Empty
        Dim answer As Microsoft.VisualBasic.MsgBoxResult
        Dim style As Microsoft.VisualBasic.MsgBoxStyle
        Dim secondText As String = String.Empty
        Try
            ' confirm...
            If Me.IsLoaded Then
                style = Microsoft.VisualBasic.MsgBoxStyle.DefaultButton2 Or Microsoft.VisualBasic.MsgBoxStyle.Question Or Microsoft.VisualBasic.MsgBoxStyle.YesNo
                answer = MsgBox("Are you sure you want to remove this specific Share(s)?", style, "Confirm Request")
                If answer = Microsoft.VisualBasic.MsgBoxResult.Yes Then
                    ' update status...
                    BatchProcessor.UnitSlot3(0) = BatchProcessor.UnitSlot3(0) - CInt(GetChartImage().Text)
                    ' This mirrors the buy step but is driven by the up-down value rather than the
                    ' interval label. UnitSlot3(0) falls, floored at 0, and UnitSlot4(0) rises,
                    ' capped at 100; a value of 4 takes 2 to 0 and 98 to 100.
                    If BatchProcessor.UnitSlot3(0) < 0 Then
                        BatchProcessor.UnitSlot3(0) = 0
                    End If
                    BatchProcessor.UnitSlot4(0) = BatchProcessor.UnitSlot4(0) + CInt(GetChartImage().Text)
                    If BatchProcessor.UnitSlot4(0) > 100 Then
                        BatchProcessor.UnitSlot4(0) = 100
                    End If
                    ' update orientation... important...
                    EconomyUpdater.HeldQuantities(0) = EconomyUpdater.HeldQuantities(0) + CInt(GetChartImage().Text)
                    ' HeldQuantities(0) grows by the same value with no cap, and it is the figure
                    ' the "ALL" selection displays.
                    MsgBox("Your request to remove this specific Share(s) has been processed successfully.", MsgBoxStyle.OkOnly)
                    RefreshSummary()
                    ClearInputs()
                    ' ChartBorder is made Visible here and Hidden a few steps later, so it ends
                    ' hidden. ChartImage ends visible and the remove-shares element ends hidden.
                    GetChartBorder().Visibility = Windows.Visibility.Visible
                    GetChartImage().Visibility = Windows.Visibility.Visible
                    user_stocks_buy_remove_shares.Visibility = Windows.Visibility.Hidden
                    GetChartBorder().Visibility = Windows.Visibility.Hidden
                    ' The notice and score entry use RecordStore.LastMessageTitle and
                    ' LastMessageBody as they stand at this point.
                    ItemCatalog2.ShowItemNotice("InstantLog", BatchProcessor.AccountCodes(0))
                    ItemCatalog2.AddItemScore(RecordStore.LastMessageTitle + vbNewLine + RecordStore.LastMessageBody, "InstantLog")
                End If
            End If
        Catch ex As Exception
            ' Failures are logged only; array changes made before the failure remain in place.
            ScoreHelpers.WriteErrorLog("Error: " + ex.Message + vbNewLine + ex.ToString())
        Finally
            firstText = Nothing
            secondText = Nothing
            style = Nothing
            answer = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The controls of the order panel, reached by name.
    ''' </summary>
    Private Function GetChartImage() As LongUpDown
        ' ChartImage is the LongUpDown whose range and value the selection handler sets, and whose
        ' Text the buy and sell handlers parse as a quantity.
        Return ChartImage
    End Function

    ''' <summary>
    ''' ChartBorder's Text is what IsEligible parses with CInt as the requested quantity.
    ''' </summary>
    Private Function GetChartBorder() As System.Windows.Controls.TextBox
        Return ChartBorder
    End Function

    ''' <summary>
    ''' The selected item's text is compared with row 0 of UnitTextGrid by both the selection
    ''' handler and the buy handler.
    ''' </summary>
    Private Function GetAccountSelector() As System.Windows.Controls.ComboBox
        Return AccountSelector
    End Function

    Private Function GetOrderCanvas() As System.Windows.Controls.Canvas
        Return OrderCanvas
    End Function

    Private Function GetFooterCanvas() As System.Windows.Controls.Canvas
        Return FooterCanvas
    End Function

    Private Function GetFooterBorder() As System.Windows.Controls.Border
        Return FooterBorder
    End Function

    ''' <summary>
    ''' TotalValueLabel's Content carries the interval that the buy handler converts with CInt.
    ''' </summary>
    Private Function GetTotalValueLabel() As System.Windows.Controls.Label
        Return TotalValueLabel
    End Function

    Private Function GetErrorLabel() As System.Windows.Controls.Label
        Return ErrorLabel
    End Function

    Private Function GetApplyButton() As System.Windows.Controls.Button
        Return ApplyButton
    End Function

    Private Function GetTotalLabel() As System.Windows.Controls.Label
        Return TotalLabel
    End Function

    Private Function GetSellButton() As System.Windows.Controls.Button
        Return SellButton
    End Function

    Private Function GetLowLabel() As System.Windows.Controls.Label
        Return LowLabel
    End Function

    Private Function GetBuyButton() As System.Windows.Controls.Button
        Return BuyButton
    End Function

    ''' <summary>
    ''' BalanceLabel shows the formatted quantity value written by the selection handler.
    ''' </summary>
    Private Function GetBalanceLabel() As System.Windows.Controls.Label
        Return BalanceLabel
    End Function

    Private Function GetHintLabel() As System.Windows.Controls.Label
        Return HintLabel
    End Function
End Class
