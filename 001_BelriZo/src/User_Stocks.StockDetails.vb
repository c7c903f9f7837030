' Drives a WPF stock-detail panel. Choosing a code in StockSelector finds its row in the
' BatchProcessor arrays, sorts that row's ten headline/figure pairs and fills the labels and the
' news slider. The buy, sell, edit and order handlers all work on row 0 of those arrays, pricing a
' percentage of a fixed 2,000,000 base by UnitSlot5(0). RefreshButton.Content acts as a mode flag:
' it is compared against two StringDecoder strings, and SellStake switches it from one to the
' other. BuyStake must run first, because it sets UnitSlot3/UnitSlot4 and
' EconomyUpdater.HeldQuantities(0), which the later handlers read.
Imports System.IO.Pipes
Imports System.Windows.Threading
Imports System.Net.Mail
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Security.Permissions

Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls
Imports System.Windows.Markup

Imports System.Threading
Imports System.Threading.Thread
Imports System.Net.WebClient
Imports System.Net.Dns


Imports System.Runtime.InteropServices

Imports Ionic
Imports Ionic.Zip
Imports System.Net.Mail.MailMessage
Imports Xceed.Wpf.Toolkit


Imports System.Windows.Controls.DataVisualization
Imports System.Windows.Controls.DataVisualization.Charting

Imports System.Globalization

Partial Public NotInheritable Class User_Stocks
    Inherits System.Windows.Controls.UserControl

    Private Sub OnStockSelectionChanged(ByVal e As Object, ByVal as1 As System.Windows.Controls.SelectionChangedEventArgs) Handles StockSelector.SelectionChanged
        ' Every handler forces en-US for the thread, so CInt on user text and the ScoreHelpers
        ' formatting parse and print numbers with en-US separators whatever the machine's locale
        ' is.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim aa As Integer = 0
        Dim bb As Integer = 0

        ' Ten slots match grid columns 0 to 9 of UnitTextGrid and UnitValueGrid.
        Dim headlineFigures As Integer() = New Integer(9) {}
        Dim headlineTexts As String() = New String(9) {}
        Dim comparerr As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim headlineCount As Integer = 0
        Try

            ' Labels are cleared first, so an unmatched code or an exception leaves them blank
            ' rather than showing the previous stock.
            HeadlineLabel.Content = String.Empty
            CloseLabel.Content = String.Empty
            HighLabel.Content = String.Empty
            VolumeLabel.Content = String.Empty
            LowLabel.Content = String.Empty
            TurnoverLabel.Content = String.Empty
            OpenLabel.Content = String.Empty
            LotLabel.Content = String.Empty
            EpsLabel.Content = String.Empty
            SharesLabel.Content = String.Empty
            IndustryLabel.Content = String.Empty

            If StockSelector.SelectedIndex <> -1 Then
                ' The search starts at 1, so row 0, which the trade handlers use, is never matched
                ' here; Exit For stops at the first matching code.
                For aa = 1 To RecordStore.MaxIndex
                    If BatchProcessor.AccountCodes(aa) = StockSelector.SelectedItem.ToString Then

                        For bb = 0 To 9
                            headlineTexts(bb) = BatchProcessor.UnitTextGrid(aa, bb)
                            headlineFigures(bb) = BatchProcessor.UnitValueGrid(aa, bb)
                        Next

                        ' Array.Sort with a keys array and an items array moves each headline in
                        ' headlineTexts along with its value in headlineFigures, so a headline stays paired with its
                        ' figure whatever order the comparer gives.
                        Array.Sort(headlineFigures, headlineTexts, comparerr)
                        ' Only the first four sorted positions are shown, each as a text/figure
                        ' label pair. A pair is skipped if its figure is zero or negative, or if
                        ' its text is empty; in VB a Nothing string also compares equal to
                        ' String.Empty.
                        If headlineTexts(0) <> String.Empty And headlineFigures(0) > 0 Then
                            HeadlineLabel.Content = headlineTexts(0)
                            CloseLabel.Content = ScoreHelpers.FormatPlainNumber(headlineFigures(0))
                        End If
                        If headlineTexts(1) <> String.Empty And headlineFigures(1) > 0 Then
                            HighLabel.Content = headlineTexts(1)
                            VolumeLabel.Content = ScoreHelpers.FormatPlainNumber(headlineFigures(1))
                        End If
                        If headlineTexts(2) <> String.Empty And headlineFigures(2) > 0 Then
                            LowLabel.Content = headlineTexts(2)
                            TurnoverLabel.Content = ScoreHelpers.FormatPlainNumber(headlineFigures(2))
                        End If
                        If headlineTexts(3) <> String.Empty And headlineFigures(3) > 0 Then
                            OpenLabel.Content = headlineTexts(3)
                            LotLabel.Content = ScoreHelpers.FormatPlainNumber(headlineFigures(3))
                        End If
                        ' Both branches use the same two StringDecoder strings that
                        ' RefreshButton.Content is compared against in the trade handlers.
                        If BatchProcessor.UnitIsActive(aa) = True Then
                            DividendLabel.Content = StringDecoder.GetString(1203303098)
                        ElseIf BatchProcessor.UnitIsActive(aa) = False Then
                            DividendLabel.Content = StringDecoder.GetString(1203302988)
                        End If

                        ' After a buy of quantity q, UnitSlot3 is 100 − q and UnitSlot4 is q. For
                        ' example, q = 30 shows 70 % and 30 %.
                        EpsLabel.Content = BatchProcessor.UnitSlot3(aa) & " %"
                        SharesLabel.Content = BatchProcessor.UnitSlot4(aa) & " %"
                        IndustryLabel.Content = ScoreHelpers.FormatNumber(BatchProcessor.UnitSlot5(aa))
                        ' The count reads the unsorted grid, and Nothing entries count as empty.
                        headlineCount = 0
                        For bb = 0 To 9
                            If BatchProcessor.UnitTextGrid(aa, bb) <> String.Empty Then
                                headlineCount = headlineCount + 1
                            End If
                        Next
                        NewsSlider.Value = 1
                        ' The slider pages headlines four at a time, so seven headlines give
                        ' Ceiling(7/4) = 2 pages. With none, Maximum is set to 0 and then Minimum
                        ' to 1, and WPF's RangeBase coerces Maximum up to Minimum.
                        NewsSlider.Maximum = Math.Ceiling(headlineCount / 4)
                        NewsSlider.Minimum = 1

                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception inside the search, such as a null SelectedItem or an out-of-range
            ' index, is logged, and the labels stay as cleared above.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally
            aa = 0
            bb = 0
            headlineFigures(9) = Nothing
            headlineTexts(9) = Nothing
            comparerr = Nothing
            headlineCount = Nothing
        End Try
    End Sub

    'Buy Stock button click
    Private Sub BuyStake(ByVal e As Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles BuyStakeButton.Click
        ' The purchase only goes ahead for a quantity from 1 to 100 and when BalanceTotals(0) is
        ' at least _availableFunds. Outside that range nothing happens and no message is shown.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim st_new As Long = 0
        Try
            st_new = 2000000 * CInt(QuantityUpDown.Text) / 100

            If CInt(QuantityUpDown.Text) > 0 And CInt(QuantityUpDown.Text) <= 100 Then
                If BatchProcessor.BalanceTotals(0) >= _availableFunds Then
                    BatchProcessor.UnitIsActive(0) = True
                    ' The two slots split 100 between the unbought share (UnitSlot3) and the
                    ' bought share (UnitSlot4). HeldQuantities(0) keeps the bought amount so
                    ' SubmitOrder can fold it back.
                    BatchProcessor.UnitSlot3(0) = CInt(100 - CLng(QuantityUpDown.Text))
                    BatchProcessor.UnitSlot4(0) = CInt(QuantityUpDown.Text)
                    EconomyUpdater.HeldQuantities(0) = CInt(QuantityUpDown.Text)

                    ' The cost text passed here is whatever CostLabel holds, which OnValueChanged
                    ' computed from the current quantity.
                    SessionTables.Select_Buy_sourse(1, 1, BatchProcessor.AccountCodes(0) & " was bought.", BatchProcessor.AccountCodes(0) & StringDecoder.GetString(1203262409) & CType(CostLabel.Content, String), "Bought Stock", BatchProcessor.AccountCodes(0), "Central Bank", False, String.Empty, String.Empty)


                    ' This visibility swap is reversed by RefreshPanelVisibility.
                    ResetStockButton.Visibility = Visibility.Visible
                    SellAllButton.Visibility = Visibility.Visible
                    RefreshButton.Visibility = Visibility.Hidden
                    FooterBorder.Visibility = Visibility.Hidden

                    ' RefreshSummary runs before the transaction is posted and the notices are
                    ' raised.
                    RefreshSummary()
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), "Sell", _availableFunds, String.Empty, "Seller with resources")

                    ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333153), BatchProcessor.AccountCodes(0))
                    ItemCatalog2.AddItemScore(RecordStore.PlayerFirstName & " " & RecordStore.PlayerLastName, StringDecoder.GetString(1203333153))
                Else
                    MsgBox("Not enough cash. Try to sell something.")
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub RefreshPanelVisibility(ByVal e As Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles ResetStockButton.Click
        ' Acts only in the mode where RefreshButton.Content matches 1203302988 and some unbought
        ' share remains; the other mode's branch does nothing.
        If CType(RefreshButton.Content, String) = StringDecoder.GetString(1203302988) And BatchProcessor.UnitSlot3(0) > 0 Then
            ResetStockButton.Visibility = Visibility.Hidden
            SellAllButton.Visibility = Visibility.Hidden
            RefreshButton.Visibility = Visibility.Visible
            FooterBorder.Visibility = Visibility.Visible

        ElseIf CType(RefreshButton.Content, String) = StringDecoder.GetString(1203303098) Then

        End If
    End Sub

    Private Sub OnValueChanged(ByVal e As Object, ByVal as1 As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles QuantityUpDown.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim a As Integer = 0
        Dim st_new As Long = 0
        Try
            ' Cost = 2,000,000 × quantity / 100 × UnitSlot5(0); for example, quantity 25 gives
            ' 500,000 × UnitSlot5(0). Integer multiplication overflows above 1073, and the
            ' exception, like one from non-numeric text, is only logged, so CostLabel keeps its
            ' old value.
            st_new = 2000000 * CInt(QuantityUpDown.Text) / 100
            CostLabel.Content = ScoreHelpers.FormatNumber(st_new * BatchProcessor.UnitSlot5(0))
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally

        End Try
    End Sub

    'Close selling and buying stocks
    Private Sub SellStake(ByVal e As Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles RefreshButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim comp As String = String.Empty
        Dim message As MsgBoxResult
        Dim style As MsgBoxStyle
        Dim caption As String = String.Empty
        Try
            ' Cancelling needs the 1203303098 mode and UnitSlot3(0) at exactly 100, so nothing is
            ' bought. On Yes it posts 2,000,000, deactivates row 0 and flips the button to the
            ' other mode string.
            If CType(RefreshButton.Content, String) = StringDecoder.GetString(1203303098) And BatchProcessor.UnitSlot3(0) = 100 Then
                style = MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2
                message = MsgBox(StringDecoder.GetString(1203262468) & ScoreHelpers.FormatNumber(2000000) & ".Are you sure that you want to cancel selling of your resources?", style, "Cancel Selection")
                If message = MsgBoxResult.Yes Then
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), "Sell", 2000000, String.Empty, StringDecoder.GetString(1203262944))

                    BatchProcessor.UnitIsActive(0) = False
                    RefreshButton.Content = StringDecoder.GetString(1203302988)
                    MsgBox(StringDecoder.GetString(1203262886))
                End If
            ElseIf CType(RefreshButton.Content, String) = StringDecoder.GetString(1203302988) Then
                MsgBox(StringDecoder.GetString(1203262738))

            ElseIf BatchProcessor.UnitSlot3(0) < 100 Then
                MsgBox("Please choose a figure that in percent that you want to take.")
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally
            comp = Nothing
            caption = Nothing
            style = Nothing
            message = Nothing
        End Try
    End Sub

    Private Sub EnterEditMode(ByVal e As Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles SellAllButton.Click
        Dim k1 As Long = 0
        If CType(RefreshButton.Content, String) = StringDecoder.GetString(1203303098) And BatchProcessor.UnitSlot3(0) > 0 Then
            ResetStockButton.Visibility = Visibility.Hidden
            SellAllButton.Visibility = Visibility.Hidden
            EditPanel.Visibility = Visibility.Visible
            ResetStockButton.Visibility = Visibility.Visible

            ForecastLabel.Content = BatchProcessor.UnitSlot3(0) & " %"
            PeriodUpDown.Text = "100"
            PeriodUpDown.Maximum = BatchProcessor.UnitSlot3(0)
            PeriodUpDown.Minimum = 0

            ' Base amount = 2,000,000 × UnitSlot3(0) / 100; for example, 40 % gives 800,000, and
            ' NoteLabel shows 800,000 × UnitSlot5(0).
            k1 = 2000000 * BatchProcessor.UnitSlot3(0) / 100

            SupportLabel.Content = ScoreHelpers.FormatPlainNumber(k1)
            NoteLabel.Content = ScoreHelpers.FormatNumber(k1 * BatchProcessor.UnitSlot5(0))

        ElseIf CType(RefreshButton.Content, String) = StringDecoder.GetString(1203302988) Then
            MsgBox("Please buy from the stock exchange first.")
        ElseIf CType(RefreshButton.Content, String) = StringDecoder.GetString(1203303098) And BatchProcessor.UnitSlot3(0) = 0 Then
            MsgBox("Do not have resourses to sell. You have sold all of them.")
        End If
    End Sub

    Private Sub ShowPortfolio(ByVal e As Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles PortfolioButton.Click
        ' The order panel opens only when some bought share (UnitSlot4) exists; ClearInputs then
        ' resets its fields.
        If BatchProcessor.UnitSlot4(0) > 0 Then
            ResetStockButton.Visibility = Visibility.Hidden
            SellAllButton.Visibility = Visibility.Hidden
            EditPanel.Visibility = Visibility.Visible
            OrderCanvas.Visibility = Visibility.Visible
            ConfirmButton.Visibility = Visibility.Hidden

            ClearInputs()
        ElseIf BatchProcessor.UnitSlot4(0) = 0 Then
            MsgBox(StringDecoder.GetString(1203263085))
        End If
    End Sub

    Private Sub SubmitOrder(ByVal e As Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles ConfirmButton.Click
        Dim k4 As Long = 0

        Dim k5 As Long = 0

        Try
            ' Required balance = 2,000,000 × TotalValueLabel / 100 × PeriodUpDown; for example, 10
            ' and 3 give 200,000 × 3 = 600,000. The check runs before either branch below, so even
            ' the "%" path needs the balance.
            k4 = 2000000 * CInt(TotalValueLabel.Content) / 100
            k5 = k4 * CInt(PeriodUpDown.Text)
            If BatchProcessor.BalanceTotals(0) >= k5 Then

                ' Selecting "%" moves the held quantity back from UnitSlot4 to UnitSlot3, clamped
                ' to 0–100. For example, 70/30 with 30 held becomes 100/0, and HeldQuantities(0)
                ' is reset so a repeat does nothing.
                If CType(AccountSelector.SelectedItem, String) = "%" Then
                    BatchProcessor.UnitSlot3(0) = BatchProcessor.UnitSlot3(0) + EconomyUpdater.HeldQuantities(0)
                    If BatchProcessor.UnitSlot3(0) > 100 Then
                        BatchProcessor.UnitSlot3(0) = 100
                    End If

                    BatchProcessor.UnitSlot4(0) = BatchProcessor.UnitSlot4(0) - EconomyUpdater.HeldQuantities(0)
                    If BatchProcessor.UnitSlot4(0) < 0 Then
                        BatchProcessor.UnitSlot4(0) = 0
                    End If

                    EconomyUpdater.HeldQuantities(0) = 0
                    RefreshSummary()
                    ClearInputs()

                    MsgBox("Order selling changed.")
                Else
                    ' Any other selection requires non-empty TotalLabel, a positive
                    ' TotalValueLabel and a period of at least 1. The confirm button is hidden and
                    ' the yellow colour marks pending validation until ShowOrderValidation
                    ' decides.
                    If CType(TotalLabel.Content, String) <> String.Empty And CInt(TotalValueLabel.Content) > 0 And CDbl(PeriodUpDown.Text) >= 1 Then
                        ConfirmButton.Visibility = Visibility.Hidden
                        LotSizeValueLabel.Foreground = System.Windows.Media.Brushes.Yellow

                        ShowOrderValidation()
                    End If
                End If
            Else
                MsgBox("Not enough money for such operation.")
            End If
        Catch ex As Exception
            ' Non-numeric label or up-down text makes CInt or CDbl throw, and the exception is
            ' logged here, leaving the arrays untouched.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub ShowOrderValidation()
        Dim withinLimits As Boolean = False
        ' IsWithinLimits receives the label text, the period, the unit price and the percentage.
        ' Its result alone decides whether ConfirmButton comes back, with blue or red text marking
        ' the outcome.
        withinLimits = IsWithinLimits(CType(TotalLabel.Content, String), CInt(PeriodUpDown.Text), BatchProcessor.UnitSlot5(0), CInt(TotalValueLabel.Content))
        If withinLimits Then
            LotSizeValueLabel.Foreground = System.Windows.Media.Brushes.AliceBlue
            LotSizeValueLabel.Content = StringDecoder.GetString(1203263455)
            ConfirmButton.Visibility = Visibility.Visible
        ElseIf Not withinLimits Then
            LotSizeValueLabel.Foreground = System.Windows.Media.Brushes.Red
            LotSizeValueLabel.Content = StringDecoder.GetString(1203263477)
            ConfirmButton.Visibility = Visibility.Hidden
        End If
    End Sub

End Class
