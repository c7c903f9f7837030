' Computes and shows figures for a WPF panel from values held in shared BatchProcessor,
' RecordStore and EconomyUpdater arrays, reading the first entry of each BatchProcessor array. On
' load, ConfigureMaximum derives an amount ceiling and a term list from the average of four
' ratings. LoadRowDetails then shows the first of three "¬"-separated records that has a positive
' count, and the slider re-selects a record later. CalculateTotals turns a balance, the rating
' average and code-list matches into a score, then a rate and repayment figures. ShowResults fills
' nine value and percent labels from random draws, and ClearInputs resets the order inputs and
' rebuilds the selector list. Each of these worker methods sets the thread culture to en-US first
' and logs exceptions caught in its Try block instead of rethrowing them.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_Stocks
    Inherits System.Windows.Controls.UserControl

    Dim _enabledFlags(9) As Boolean
    ''' <summary>
    ''' Slots 1 to 9 of this array and the two below line up with the nine value and percent labels
    ''' that ShowResults fills; slot 0 is cleared but never written.
    ''' </summary>
    Dim HeldShares(9) As Integer
    Dim SaleShares(9) As Integer
    Dim StockCodes(9) As Long

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub ShowResults()
        ' Setting en-US here fixes the number format used by FormatNumber and the "%" strings for
        ' the rest of the call; the True argument lets user overrides of that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim index As Integer = 0
        Dim randomValue As Integer = 0
        Dim upper As Integer
        Dim lower As Integer = 0
        upper = 0

        Try
            ' Both arrays are zeroed first, so a slot whose band test matches nothing keeps 0
            ' rather than a value left from an earlier call.
            Array.Clear(HeldShares, HeldShares.GetLowerBound(0), HeldShares.Length)
            Array.Clear(SaleShares, SaleShares.GetLowerBound(0), SaleShares.Length)
            ' The flag is set before the gate below, so it becomes True even when the message box
            ' is shown instead of results.
            RecordStore.ResultsViewed = True
            If BatchProcessor.UnitSlot3(0) > 0 Then

                index = 1
                Do
                    ' The "/" gives a Double, and storing it in an Integer rounds to the nearest
                    ' whole number, ties to even. For UnitSlot5(0) = 100, lower = 100 - 65 = 35
                    ' and upper = 100 - 20 = 80. For UnitSlot5(0) = 1, lower = 0.35, which rounds
                    ' to 0.
                    lower = BatchProcessor.UnitSlot5(0) - (BatchProcessor.UnitSlot5(0) * 65 / 100)
                    upper = BatchProcessor.UnitSlot5(0) - (BatchProcessor.UnitSlot5(0) * 20 / 100)

                    ' When the lower bound rounds to 0, as it does for a source value of 1, both
                    ' bounds are forced to 1, so the draw below can only give 1.
                    If lower = 0 Then
                        lower = 1
                        upper = 1
                    End If

                    randomValue = ScoreHelpers.RandomBetween(lower, upper)
                    HeldShares(index) = randomValue

                    ' UnitSlot3(0) picks a band, and each band fixes the range of the draw. Values
                    ' 1 to 4 are copied as they are. A value above 100 matches no branch, so the
                    ' slot stays 0 from the clear above.
                    If BatchProcessor.UnitSlot3(0) >= 0 And BatchProcessor.UnitSlot3(0) <= 4 Then
                        SaleShares(index) = BatchProcessor.UnitSlot3(0)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 5 And BatchProcessor.UnitSlot3(0) <= 7 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(5, 7)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 8 And BatchProcessor.UnitSlot3(0) <= 10 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(8, 10)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 11 And BatchProcessor.UnitSlot3(0) <= 20 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(4, 10)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 21 And BatchProcessor.UnitSlot3(0) <= 30 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(4, 12)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 31 And BatchProcessor.UnitSlot3(0) <= 40 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(4, 13)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 41 And BatchProcessor.UnitSlot3(0) <= 50 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(4, 15)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 51 And BatchProcessor.UnitSlot3(0) <= 60 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(2, 13)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 61 And BatchProcessor.UnitSlot3(0) <= 70 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(2, 12)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 71 And BatchProcessor.UnitSlot3(0) <= 80 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(3, 10)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 81 And BatchProcessor.UnitSlot3(0) <= 90 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(4, 10)

                    ElseIf BatchProcessor.UnitSlot3(0) >= 91 And BatchProcessor.UnitSlot3(0) <= 100 Then
                        SaleShares(index) = ScoreHelpers.RandomBetween(5, 10)

                    End If

                    index = index + 1
                Loop Until index > 9

                ' Each product is worked out in Double and rounded into a Long. For SaleShares(1)
                ' = 5 and HeldShares(1) = 35, 2000000 * 5 = 10,000,000, divided by 100 is 100,000,
                ' and times 35 gives 3,500,000. Every row uses SaleShares(1) as its factor.
                StockCodes(1) = 2000000 * SaleShares(1) / 100 * HeldShares(1)
                StockCodes(2) = 2000000 * SaleShares(1) / 100 * HeldShares(2)
                StockCodes(3) = 2000000 * SaleShares(1) / 100 * HeldShares(3)
                StockCodes(4) = 2000000 * SaleShares(1) / 100 * HeldShares(4)
                StockCodes(5) = 2000000 * SaleShares(1) / 100 * HeldShares(5)
                StockCodes(6) = 2000000 * SaleShares(1) / 100 * HeldShares(6)
                StockCodes(7) = 2000000 * SaleShares(1) / 100 * HeldShares(7)
                StockCodes(8) = 2000000 * SaleShares(1) / 100 * HeldShares(8)
                StockCodes(9) = 2000000 * SaleShares(1) / 100 * HeldShares(9)
                ValueLabel1.Content = ScoreHelpers.FormatNumber(StockCodes(1))
                ValueLabel2.Content = ScoreHelpers.FormatNumber(StockCodes(2))
                ValueLabel3.Content = ScoreHelpers.FormatNumber(StockCodes(3))
                ValueLabel4.Content = ScoreHelpers.FormatNumber(StockCodes(4))
                ValueLabel5.Content = ScoreHelpers.FormatNumber(StockCodes(5))
                ValueLabel6.Content = ScoreHelpers.FormatNumber(StockCodes(6))
                ValueLabel7.Content = ScoreHelpers.FormatNumber(StockCodes(7))
                ValueLabel8.Content = ScoreHelpers.FormatNumber(StockCodes(8))
                ValueLabel9.Content = ScoreHelpers.FormatNumber(StockCodes(9))

                ' Each percent label shows the band draw for its own slot, unlike the value labels
                ' above, which all scale by slot 1.
                PercentLabel1.Content = CInt(SaleShares(1)) & "%"
                PercentLabel2.Content = CInt(SaleShares(2)) & "%"
                PercentLabel3.Content = CInt(SaleShares(3)) & "%"
                PercentLabel4.Content = CInt(SaleShares(4)) & "%"
                PercentLabel5.Content = CInt(SaleShares(5)) & "%"
                PercentLabel6.Content = CInt(SaleShares(6)) & "%"
                PercentLabel7.Content = CInt(SaleShares(7)) & "%"
                PercentLabel8.Content = CInt(SaleShares(8)) & "%"
                PercentLabel9.Content = CInt(SaleShares(9)) & "%"

            Else
                ' The gate needs UnitSlot3(0) above zero; with zero or a negative value, no label
                ' is touched and the arrays stay cleared.
                MsgBox("Please answer the questions first.")
            End If
        Catch ex As Exception

            ' The StringDecoder text is only a separator between the message and the full
            ' exception text in the log entry.
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally

            index = 0
            randomValue = 0
            lower = 0
            upper = 0
        End Try
    End Sub

    ''' <summary>
    ''' Clears the account list, the three labels and the volume spinner before rebuilding the list,
    ''' so entries never pile up across calls.
    ''' </summary>
    Private Sub ClearInputs()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim index As Integer

        Try
            AccountSelector.Items.Clear()
            LotSizeValueLabel.Content = String.Empty
            TotalLabel.Content = String.Empty
            BalanceLabel.Content = String.Empty
            VolumeUpDown.Maximum = 0
            VolumeUpDown.Minimum = 0
            VolumeUpDown.Text = 0

            ' The fixed "Earnouts" entry goes first, and only when the first held quantity is
            ' positive.
            If EconomyUpdater.HeldQuantities(0) > 0 Then
                AccountSelector.Items.Add("Earnouts")
            End If

            For index = 0 To 9
                ' Grid columns 0 to 9 of row 0 are scanned, and a name is listed only when its
                ' text is non-empty and its paired value is positive. Both tests are always
                ' evaluated, because "And" does not short-circuit.
                If BatchProcessor.UnitTextGrid(0, index) <> String.Empty And BatchProcessor.UnitValueGrid(0, index) > 0 Then
                    AccountSelector.Items.Add(BatchProcessor.UnitTextGrid(0, index))
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally


            index = 0
        End Try
    End Sub

    Private Sub CalculateTotals()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim index As Integer = 0
        Dim average As Integer
        Dim rate As Double = 0D
        Dim score As Integer = 0
        ' The average is computed before the Try, so an exception here reaches the caller instead
        ' of the log. CInt rounds ties to even, so 30 + 31 + 31 + 31 = 123, and 123 / 4 = 30.75,
        ' which becomes 31.
        average = CInt((BatchProcessor.IncomeRatings(0) + BatchProcessor.CreditRatings(0) + BatchProcessor.Agility(0) + BatchProcessor.ExpenseRatings(0)) / 4)
        Dim fee As Long = 0

        Try

            ' The result labels are blanked first, so if a later step throws, for example on
            ' non-numeric amount text, they stay empty instead of showing stale figures.
            AmountValueLabel.Content = String.Empty
            TermValueLabel.Content = String.Empty
            RateValueLabel.Content = String.Empty
            RepaymentValueLabel.Content = String.Empty

            ' The balance gives a base score of 0, 2, 10, 20, 30, 35 or 40. A balance of exactly
            ' 1,000,000 matches the earlier band and scores 35.
            If BatchProcessor.BalanceTotals(0) <= 0 Then
                score = 0

            ElseIf BatchProcessor.BalanceTotals(0) >= 1 And BatchProcessor.BalanceTotals(0) <= 25000 Then
                score = 2

            ElseIf BatchProcessor.BalanceTotals(0) >= 25001 And BatchProcessor.BalanceTotals(0) <= 100000 Then
                score = 10

            ElseIf BatchProcessor.BalanceTotals(0) >= 100001 And BatchProcessor.BalanceTotals(0) <= 250000 Then
                score = 20

            ElseIf BatchProcessor.BalanceTotals(0) >= 250001 And BatchProcessor.BalanceTotals(0) <= 500000 Then
                score = 30

            ElseIf BatchProcessor.BalanceTotals(0) >= 500001 And BatchProcessor.BalanceTotals(0) <= 1000000 Then
                score = 35

            ElseIf BatchProcessor.BalanceTotals(0) >= 1000000 Then
                score = 40

            End If

            ' The rating average adds up to 40 more. An average below 0 or above 100 adds nothing.
            If average >= 0 And average <= 30 Then
                score = score + 0

            ElseIf average >= 31 And average <= 40 Then
                score = score + 5

            ElseIf average >= 41 And average <= 50 Then
                score = score + 15

            ElseIf average >= 51 And average <= 60 Then
                score = score + 20

            ElseIf average >= 61 And average <= 70 Then
                score = score + 32

            ElseIf average >= 71 And average <= 80 Then
                score = score + 34

            ElseIf average >= 81 And average <= 90 Then
                score = score + 36

            ElseIf average >= 91 And average <= 100 Then
                score = score + 40

            End If

            index = 0
            Do
                ' A match of the account code anywhere in indices 0 to 170 adds 10 once, because
                ' Exit Do stops at the first hit. Empty entries are skipped, so an empty account
                ' code never matches. The list must have at least 171 entries, or the index error
                ' is logged and the labels stay blank.
                If RecordStore.PreferredCodes(index) <> String.Empty And RecordStore.PreferredCodes(index) = BatchProcessor.AccountCodes(0) Then
                    score = score + 10
                    Exit Do
                End If

                index = index + 1
            Loop Until index > 170

            index = 0
            Do
                ' The partner list works the same way over indices 0 to 270 and adds a further,
                ' independent 10. The highest reachable score is 40 + 40 + 10 + 10 = 100.
                If RecordStore.PartnerCodes(index) <> String.Empty And RecordStore.PartnerCodes(index) = BatchProcessor.AccountCodes(0) Then
                    score = score + 10
                    Exit Do
                End If

                index = index + 1
            Loop Until index > 270

            ' A higher score maps to a lower rate. For example, a balance of 300,000 scores 30, an
            ' average of 65 adds 32 to make 62, and a preferred match adds 10 to make 72, which
            ' gives a rate of 2.5.
            If score >= 0 And score <= 19 Then
                rate = 7.5D

            ElseIf score >= 20 And score <= 39 Then
                rate = 7D

            ElseIf score >= 40 And score <= 59 Then
                rate = 6D

            ElseIf score >= 60 And score <= 69 Then
                rate = 3.5D

            ElseIf score >= 70 And score <= 79 Then
                rate = 2.5D

            ElseIf score >= 80 And score <= 89 Then
                rate = 1.5D

            ElseIf score >= 90 And score <= 1000 Then
                rate = 1.25D

            End If

            ' The fee is the amount times the rate over 100, rounded into a Long. An amount of
            ' 100,000 at 2.5 gives 2,500.
            fee = CLng(AmountUpDown.Text) * rate / 100

            AmountValueLabel.Content = ScoreHelpers.FormatNumber(CLng(AmountUpDown.Text))
            TermValueLabel.Content = CInt(TermSelector.SelectedItem) & " years"
            RateValueLabel.Content = rate & "%"
            ' The two fields store the rate and the per-term repayment, (fee + amount) / term, for
            ' use outside this method.
            _lastPercent = rate
            _fee = (fee + CLng(AmountUpDown.Text)) / CInt(TermSelector.SelectedItem)
            ' The label shows the total repaid, then that total divided by the selected term.
            ' Continuing the example, 102,500 over a term of 12 is 8,541.67, which CLng rounds to
            ' 8,542.
            RepaymentValueLabel.Content = ScoreHelpers.FormatNumber(fee + CLng(AmountUpDown.Text)) & " " & ScoreHelpers.FormatNumber(CLng((fee + CLng(AmountUpDown.Text)) / CInt(TermSelector.SelectedItem))) & " per year"
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally

            index = 0
            score = 0
            average = 0
            rate = 0.0D
            fee = 0
        End Try
    End Sub

    ''' <summary>
    ''' Takes a row number from 1 to 3. Any other value blanks the four labels and changes nothing
    ''' else.
    ''' </summary>
    Private Sub LoadRowDetails(ByVal row As Integer)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim position As Integer
        Dim counter As Integer = 0
        position = 0
        Dim rowNames(2) As String
        Dim rowTotals(2) As Long
        Dim rowValues(2) As Long
        Dim rowCounts(2) As Integer
        Dim rowRates(2) As Double
        Dim rowShares(2) As Long
        Dim parts() As String

        Try
            ' The tag string holds three records, each of 12 "¬"-separated parts. The six fields
            ' of a record sit at its even offsets 0 to 10, and the odd parts are skipped. At least
            ' 35 parts are needed, since records 2 and 3 are read even when earlier names are
            ' empty; fewer parts throw, and the error is logged.
            parts = BatchProcessor.UnitTags(0).Split("¬"c)
            _itemCount = 0
            rowNames(0) = parts(0)
            If rowNames(0) <> String.Empty Then
                ' The string parts are converted implicitly to Long, Integer and Double.
                ' Non-numeric text throws here and lands in the log.
                rowTotals(0) = parts(2)
                rowValues(0) = parts(4)
                rowCounts(0) = parts(6)
                rowRates(0) = parts(8)
                rowShares(0) = parts(10)

                If rowCounts(0) > 0 Then
                    ' The item count counts only records that have a name and a count above zero,
                    ' the same test used to decide whether a row can be shown.
                    _itemCount = _itemCount + 1
                End If

            End If

            rowNames(1) = parts(12)
            If rowNames(1) <> String.Empty Then
                rowTotals(1) = parts(14)
                rowValues(1) = parts(16)
                rowCounts(1) = parts(18)
                rowRates(1) = parts(20)
                rowShares(1) = parts(22)

                If rowCounts(1) > 0 Then
                    _itemCount = _itemCount + 1
                End If

            End If

            rowNames(2) = parts(24)
            If rowNames(2) <> String.Empty Then
                rowTotals(2) = parts(26)
                rowValues(2) = parts(28)
                rowCounts(2) = parts(30)
                rowRates(2) = parts(32)
                rowShares(2) = parts(34)

                If rowCounts(2) > 0 Then
                    _itemCount = _itemCount + 1
                End If

            End If

            ' The labels are blanked before a row is chosen. OnLoaded depends on this: an empty
            ' total label means the requested row had nothing to show.
            RowTotalLabel.Content = String.Empty
            RowCountLabel.Content = String.Empty
            RowRateLabel.Content = String.Empty
            RowDetailLabel.Content = String.Empty

            parts = BatchProcessor.UnitTags(0).Split("¬"c)
            If row = 1 Then
                If rowNames(0) <> String.Empty And rowCounts(0) > 0 Then

                    ' The total is the per-participant amount times the participant count. For
                    ' example, 5,000 times 4 shows 20,000.
                    RowTotalLabel.Content = ScoreHelpers.FormatNumber(rowShares(0) * rowCounts(0))
                    RowCountLabel.Content = rowCounts(0) & " participants"
                    RowRateLabel.Content = rowRates(0) & "%"
                    RowDetailLabel.Content = ScoreHelpers.FormatNumber(rowTotals(0)) & " " & ScoreHelpers.FormatNumber(rowShares(0)) & " per participant"
                    ' Setting the slider only raises ValueChanged when the value actually changes,
                    ' so re-selecting the current row does not reload it.
                    RowSlider.Value = 1


                Else

                    RowTotalLabel.Content = String.Empty
                    RowCountLabel.Content = String.Empty
                    RowRateLabel.Content = String.Empty
                    RowDetailLabel.Content = String.Empty
                    ' An unusable row also disables TimeLabel, and nothing in this method sets it
                    ' back to enabled.
                    TimeLabel.IsEnabled = False

                End If

            ElseIf row = 2 Then
                If rowNames(1) <> String.Empty And rowCounts(1) > 0 Then

                    RowTotalLabel.Content = ScoreHelpers.FormatNumber(rowShares(1) * rowCounts(1))
                    RowCountLabel.Content = rowCounts(1) & " participants"
                    RowRateLabel.Content = rowRates(1) & "%"
                    RowDetailLabel.Content = ScoreHelpers.FormatNumber(rowTotals(1)) & " " & ScoreHelpers.FormatNumber(rowShares(1)) & " per participant"
                    RowSlider.Value = 2

                Else

                    RowTotalLabel.Content = String.Empty
                    RowCountLabel.Content = String.Empty
                    RowRateLabel.Content = String.Empty
                    RowDetailLabel.Content = String.Empty
                    TimeLabel.IsEnabled = False

                End If

            ElseIf row = 3 Then
                If rowNames(2) <> String.Empty And rowCounts(2) > 0 Then

                    RowTotalLabel.Content = ScoreHelpers.FormatNumber(rowShares(2) * rowCounts(2))
                    RowCountLabel.Content = rowCounts(2) & " participants"
                    RowRateLabel.Content = rowRates(2) & "%"
                    RowDetailLabel.Content = ScoreHelpers.FormatNumber(rowTotals(2)) & " " & ScoreHelpers.FormatNumber(rowShares(2)) & " per participant"
                    RowSlider.Value = 3

                Else

                    RowTotalLabel.Content = String.Empty
                    RowCountLabel.Content = String.Empty
                    RowRateLabel.Content = String.Empty
                    RowDetailLabel.Content = String.Empty
                    TimeLabel.IsEnabled = False
                End If

            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            counter = 0
            parts = Nothing
            rowNames = Nothing
            rowTotals = Nothing
            rowValues = Nothing
            rowCounts = Nothing
            rowRates = Nothing
            rowShares = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the term list with every integer from 12 up to maximum, inclusive. A maximum of 12
    ''' gives one entry, and anything below 12 leaves the list empty.
    ''' </summary>
    Private Sub FillQuantityOptions(ByVal maximum As Integer)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim optionValue As Integer = 0

        Try

            TermSelector.Items.Clear()
            For optionValue = 12 To maximum

                TermSelector.Items.Add(optionValue)

            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            optionValue = 0
        End Try
    End Sub

    Private Sub ConfigureMaximum()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim average As Integer = 0
        ' The division result is rounded into an Integer, ties to even. Like the average in
        ' CalculateTotals, it is computed outside the Try, so a failure here is not logged.
        average = (BatchProcessor.IncomeRatings(0) + BatchProcessor.CreditRatings(0) + BatchProcessor.Agility(0) + BatchProcessor.ExpenseRatings(0)) / 4
        Try
            ' Each average band sets both the amount ceiling and the longest term offered. An
            ' average outside 0 to 100 leaves the previous ceiling and term list unchanged.
            If average >= 0 And average <= 20 Then
                AmountUpDown.Maximum = 250000
                FillQuantityOptions(12)
            ElseIf average >= 21 And average <= 30 Then
                AmountUpDown.Maximum = 300000
                FillQuantityOptions(12)
            ElseIf average >= 31 And average <= 40 Then
                AmountUpDown.Maximum = 400000
                FillQuantityOptions(18)
            ElseIf average >= 41 And average <= 50 Then
                AmountUpDown.Maximum = 500000
                FillQuantityOptions(18)
            ElseIf average >= 51 And average <= 60 Then
                AmountUpDown.Maximum = 750000
                FillQuantityOptions(18)
            ElseIf average >= 61 And average <= 70 Then
                AmountUpDown.Maximum = 1000000
                FillQuantityOptions(24)
            ElseIf average >= 71 And average <= 80 Then
                AmountUpDown.Maximum = 1500000
                FillQuantityOptions(36)
            ElseIf average >= 81 And average <= 90 Then
                AmountUpDown.Maximum = 5000000
                FillQuantityOptions(48)
            ElseIf average >= 91 And average <= 100 Then
                AmountUpDown.Maximum = 10000000
                FillQuantityOptions(48)
            End If
            ' The label shows whatever ceiling is now in effect, including one left unchanged by
            ' an out-of-range average.
            MaximumLabel.Content = ScoreHelpers.FormatNumber(CLng(AmountUpDown.Maximum))
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            average = 0
        End Try
    End Sub

    Private Sub OnLoaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        ' The ceiling and term list are set up first, then rows are tried in order 1, 2, 3 until
        ' one fills the total label.
        ConfigureMaximum()
        LoadRowDetails(1)
        ' CStr of empty content compared with Nothing is True for both Nothing and "", because VB
        ' string equality treats Nothing as an empty string.
        If CStr(RowTotalLabel.Content) = Nothing Then
            LoadRowDetails(2)
            If CStr(RowTotalLabel.Content) = Nothing Then
                LoadRowDetails(3)
            End If
        End If
        ' After loading, only BuyButton is left visible. The amount, term and volume inputs, the
        ' details and history panels and the order and footer areas all start hidden.
        AmountUpDown.Visibility = Visibility.Hidden
        SellButton.Visibility = Visibility.Hidden
        BuyButton.Visibility = Visibility.Visible
        TermSelector.Visibility = Visibility.Hidden
        VolumeUpDown.Visibility = Visibility.Hidden
        FooterCanvas.Visibility = Visibility.Hidden
        FooterBorder.Visibility = Visibility.Hidden
        OrderCanvas.Visibility = Visibility.Hidden
        OrderCanvas.Visibility = Visibility.Hidden

        DetailsPanel.Visibility = Visibility.Hidden
        TermSelector.Visibility = Visibility.Hidden
        HistoryPanel.Visibility = Visibility.Hidden
        FooterCanvas.Visibility = Visibility.Hidden
        ApplyButton.Visibility = Visibility.Hidden
        OrderCanvas.Visibility = Visibility.Hidden
        FooterBorder.Visibility = Visibility.Hidden
        AmountUpDown.Visibility = Visibility.Hidden
    End Sub

    Private Sub OnValueChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Double)) Handles RowSlider.ValueChanged

        ' The guard ignores slider changes raised before the control has loaded, such as one set
        ' while InitializeComponent runs. The Double value is passed to an Integer parameter, so
        ' it is rounded, ties to even, before a row is chosen.
        If Me.IsLoaded Then
            LoadRowDetails(RowSlider.Value)

        End If

    End Sub

End Class
