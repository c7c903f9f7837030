' Works out and displays the money breakdown for a tour booking in a WPF user control.
' CalculateCommissions fills CommissionTotal, PriceTotal, DepositTotal and NetProfit.
' CalculateRewards fills the expense totals, and its grand total and pie chart also read
' DepositTotal and NetProfit from the last CalculateCommissions run. RefreshSummary reads all of
' these fields, so it shows current figures only after both calculations have run.
' CalculateCommissions also zeroes OtherChargesTotal, which CalculateRewards sets, so running it
' after CalculateRewards leaves that total at 0 until CalculateRewards runs again.
' LoadBookingDates and IsNameAvailable scan the SlotScheduler tables for dates and names.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls

Partial Public Class User_BookTour
    Inherits UserControl

    Dim MaxSelections As Integer = 6
    Dim BaseCost As Long = 0
    ''' <summary>
    ''' Holds 20 booked dates (indices 0 to 19), filled from index 0 onward. CalculateRewards treats
    ''' the first empty (default Date) entry as the end of the list.
    ''' </summary>
    Dim _selectedDates(19) As Date
    ''' <summary>
    ''' Parallel to _selectedDates: CalculateCommissions matches the name at each date's index
    ''' against RecordStore.aoh to find the hotel record for that date.
    ''' </summary>
    Dim BookingNames(19) As String
    ''' <summary>
    ''' Parallel to _selectedDates: CalculateRewards adds a transfer cost each time the group at one
    ''' index differs from the group at the index before it.
    ''' </summary>
    Dim BookingGroups(19) As String
    Dim BookingStatuses(19) As String
    ''' <summary>
    ''' Two entries, shown alone or joined with a separator on Label41 by RefreshSummary.
    ''' </summary>
    Dim PassengerNames(1) As String
    Dim SelectedTourIndex As Integer = 0
    Dim SelectedCountryIndex As Integer = 0
    Dim TourIndex As Integer = 0
    ''' <summary>
    ''' ExtraCharges, ServiceFees, InsuranceCost and TaxAmount are summed into OtherChargesTotal by
    ''' CalculateRewards.
    ''' </summary>
    Dim ExtraCharges As Long = 0
    Dim ServiceFees As Long = 0
    Dim InsuranceCost As Long = 0
    Dim TaxAmount As Long = 0
    Dim SelectedDestination As String = String.Empty
    Dim CustomerName As String = String.Empty
    Dim CustomerEmail As String = String.Empty
    Dim CommissionTotal As Long = 0
    Dim PriceTotal As Long = 0
    Dim DepositTotal As Long = 0
    Dim NetProfit As Long = 0
    Dim CategoryCostTotal As Long = 0
    Dim ServiceFeeTotal As Long = 0
    Dim TaxTotal As Long = 0
    Dim ExtrasTotal As Long = 0
    Dim OtherChargesTotal As Long = 0
    Dim DiscountTotal As Long = 0
    Dim DiscountAmount As Long = 0
    Dim PenaltyTotal As Long = 0
    Dim AdjustmentTotal As Long = 0
    Dim CountryNames(70) As String
    Dim CountryCodes(70) As String
    Dim Balance As Long = 0
    Dim ProductNames(2000) As String
    Dim ProductCodes(2000) As String
    Dim ProductTypes(2000) As String
    Dim ProductPrices(2000) As Long
    Dim ProductDetails(2000) As String
    ''' <summary>
    ''' 51 slots that LoadBookingDates fills in order, each new date going into the first slot still
    ''' at the default Date.
    ''' </summary>
    Dim AvailableDates(50) As Date

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Collects the schedule dates of every slot whose name equals SelectedTourName into
    ''' AvailableDates. AvailableDates is not cleared here, so dates from an earlier call stay and
    ''' new ones go after them. Once all 51 slots are full, further dates are dropped.
    ''' </summary>
    Private Sub LoadBookingDates()
        ' Sets the en-US culture on the whole current thread, not just for this method, so later
        ' number and date formatting on this thread follows it too. Each method here repeats this.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim FoundTrip As Integer = 0
        Dim Index As Integer = 0
        Try
            For FoundTrip = 0 To 1000 Step 1
                ' VB And evaluates both sides. An index past the end of either array throws, and
                ' the Catch logs it, keeping the dates copied so far.
                If SlotScheduler.SlotNames(FoundTrip) <> String.Empty And SlotScheduler.SlotStatuses(FoundTrip) <> String.Empty Then
                    If SlotScheduler.SlotNames(FoundTrip) = SelectedTourName Then
                        For Index = 0 To 19 Step 1
                            ' Comparing a Date with Nothing tests against the default Date, so
                            ' only schedule cells that were actually set are copied.
                            If SlotScheduler.SlotSchedule(FoundTrip, Index) <> Nothing Then
                                For Index1 As Integer = 0 To 50 Step 1
                                    ' If no slot is free, this inner loop ends without storing the
                                    ' date.
                                    If AvailableDates(Index1) = Nothing Then
                                        AvailableDates(Index1) = SlotScheduler.SlotSchedule(FoundTrip, Index)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors are logged and not rethrown, so callers see no failure and get whatever dates
            ' were stored before the error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            FoundTrip = 0
            Index = 0
        End Try
    End Sub
    ''' <summary>
    ''' Returns False when uname matches, ignoring case, any non-empty entry among the first 1001
    ''' SlotStatuses or the first 10001 HistoryStatuses; otherwise it returns True. CanSeeCustomer
    ''' becomes False only right before a loop exits, so any exception, including one from a null
    ''' uname, is logged and the method returns True.
    ''' </summary>
    Private Function IsNameAvailable(uname As String) As Boolean
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim FoundCustomer As Integer = 0
        Dim CanSeeCustomer As Boolean = True
        Try
            For FoundCustomer = 0 To 1000 Step 1
                If SlotScheduler.SlotStatuses(FoundCustomer) <> String.Empty Then
                    ' Both sides are upper-cased under the en-US culture set above, which makes
                    ' the match case-insensitive.
                    If SlotScheduler.SlotStatuses(FoundCustomer).ToString().ToUpper() = uname.ToUpper() Then
                        CanSeeCustomer = False
                        Exit For
                    End If
                End If
            Next
            ' The history table is scanned only when the active slots had no match.
            If CanSeeCustomer = True Then
                For FoundCustomer = 0 To 10000 Step 1
                    If SlotScheduler.HistoryStatuses(FoundCustomer) <> String.Empty Then
                        If SlotScheduler.HistoryStatuses(FoundCustomer).ToString().ToUpper() = uname.ToUpper() Then
                            CanSeeCustomer = False
                            Exit For
                        End If
                    End If
                Next
            End If
            Return CanSeeCustomer
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
            Return CanSeeCustomer
        Finally
            FoundCustomer = 0
            ' The return value is fixed before Finally runs, so resetting CanSeeCustomer here does
            ' not change what the caller receives.
            CanSeeCustomer = False
        End Try
    End Function
    ''' <summary>
    ''' Builds a five-slice percentage chart and fills the summary labels from the fields set by
    ''' CalculateCommissions and CalculateRewards. RemainingShare takes whatever is left of 100
    ''' after the other four shares.
    ''' </summary>
    Private Sub RefreshSummary()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim MatchedShare As Long = 0
        Dim RemainingShare As Long = 0
        ' This is the same percentage that CalculateCommissions applies to CommissionTotal when it
        ' computes NetProfit.
        Dim CommissionRate As Long = RecordStore.TourCommissionPercents(TourIndex)
        ' Deposit as a percent of total income, rounded up: a deposit of 300 against 200
        ' commission plus 800 sales gives 30. With no income yet (both at 0) it is 0. This method
        ' has no Try, so any error reaches the caller.
        Dim DepositPercent As Long = If(CommissionTotal + PriceTotal = 0, 0, Math.Ceiling(DepositTotal / (CommissionTotal + PriceTotal) * 100))
        Dim Index As Integer = 0
        Dim FixedShare As Long = 15
        ' IntValueThree chooses whether the key comes from RecordStore.ye or RecordStore.acr at
        ' IntValueTwo. The first apm entry in 0 to 1500 that equals the key supplies MatchedShare.
        ' With no match, or any other IntValueThree value, MatchedShare stays 0.
        If DataFileImporter.IntValueThree = 1 Then
            For Index = 0 To 1500 Step 1
                If RecordStore.apm(Index) = RecordStore.ye(DataFileImporter.IntValueTwo) Then
                    MatchedShare = RecordStore.CommissionPercents(Index)
                    Exit For
                End If
            Next
        ElseIf DataFileImporter.IntValueThree = 2 Then
            For Index = 0 To 1500 Step 1
                If RecordStore.apm(Index) = RecordStore.acr(DataFileImporter.IntValueTwo) Then
                    MatchedShare = RecordStore.CommissionPercents(Index)
                    Exit For
                End If
            Next
        End If
        ' Example: a fixed 15, CommissionRate 10, MatchedShare 20 and DepositPercent 30 leave 25.
        ' If the four add up to more than 100, the result is negative.
        RemainingShare = 100 - (FixedShare + CommissionRate + MatchedShare + DepositPercent)
        ' The slice order here is the order in which the chart receives them, and the labels come
        ' from StringDecoder.
        Dim values As List(Of KeyValuePair(Of String, Long)) = _
          New List(Of KeyValuePair(Of String, Long)) From { _
           New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203241914), RemainingShare), _
           New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203241812), MatchedShare), _
           New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203241837), CommissionRate), _
           New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203241732), DepositPercent), _
           New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203241749), FixedShare)}
        ' A new list is bound on every call and replaces the previous chart data.
        Chart50.DataContext = values
        Label52.Content = TextBox72.Text
        Label45.Content = ScoreHelpers.FormatNumber(DefaultQuantity)
        Label44.Content = Level
        ' Only indices 0 to 4 set the text. With no selection (-1), SeasonLabel keeps its previous
        ' content.
        If ComboBox74.SelectedIndex = 0 Then
            SeasonLabel.Content = StringDecoder.GetString(1203324620)
        ElseIf ComboBox74.SelectedIndex = 1 Then
            SeasonLabel.Content = StringDecoder.GetString(1203340776)
        ElseIf ComboBox74.SelectedIndex = 2 Then
            SeasonLabel.Content = StringDecoder.GetString(1203340676)
        ElseIf ComboBox74.SelectedIndex = 3 Then
            SeasonLabel.Content = StringDecoder.GetString(1203340685)
        ElseIf ComboBox74.SelectedIndex = 4 Then
            SeasonLabel.Content = StringDecoder.GetString(1203340690)
        End If
        Label42.Content = ScoreHelpers.FormatNumber(BaseCost)
        ' With only the first name set, Label41 shows it alone. With the second also set, the next
        ' branch overwrites it with both names joined. If both are empty, the label is left as it
        ' was.
        If PassengerNames(0) <> String.Empty Then
            Label41.Content = PassengerNames(0)
        End If
        If PassengerNames(1) <> String.Empty Then
            Label41.Content = PassengerNames(0) + StringDecoder.GetString(1203339491) + PassengerNames(1)
        End If
        ' Same sum as ExpTotalsLabel in CalculateRewards, so both labels agree when neither total
        ' has changed in between.
        Label35.Content = ScoreHelpers.FormatNumber(BaseCost + CategoryCostTotal + ServiceFeeTotal + TaxTotal + ExtrasTotal + DepositTotal + OtherChargesTotal)
    End Sub
    ''' <summary>
    ''' Prices a tour's expenses from group size, hotel choice, the span of the booked dates and
    ''' changes of booking group between dates. The results go to the expense labels and PieChart.
    ''' Any exception is logged and leaves the labels as they were.
    ''' </summary>
    Private Sub CalculateRewards()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim Index As Integer = 0
        Dim RemainingRows As Integer = 0
        Dim PrimaryUnits As Integer = 0
        Dim SecondaryUnits As Integer = 0
        Dim HotelRating As Integer = 0
        Dim TotalTourAdults As Integer = 0
        Dim JeepPrice As Long = 0
        Dim DriverPrice As Long = 0
        Dim CabPrice As Long = 0
        Dim DailyFee As Long = 0
        Dim TransportPercentage As Long = 0
        Dim UnitsPerRoom As Integer = 0
        Dim TierLevel As Integer = 0
        Dim TierIncome As Long = 0
        Dim ExtraRate As Long = 1
        Dim FirstDate As Date = Nothing
        Dim LastDate As Date = Nothing
        Dim DaysInTour As Integer = 0
        Dim TransferCost As Long = 0
        Dim TotalUnits As Integer = 0
        Dim TotalRooms As Integer = 0
        Try
            ' Totals are reset first so that a repeated call replaces the previous figures instead
            ' of adding to them.
            CategoryCostTotal = 0
            ServiceFeeTotal = 0
            CategoryCostTotal = 0
            ServiceFeeTotal = 0
            TaxTotal = 0
            ExtrasTotal = 0
            OtherChargesTotal = 0
            ' Season index 0 averages the four season counts; indices 1 to 4 take one count.
            ' IntValueThree 1 and 2 use the same prices except at index 0 (driver 90 against 85)
            ' and index 2 (driver 130 against 150).
            If DataFileImporter.IntValueThree = 1 Then
                If ComboBox74.SelectedIndex = 0 Then
                    TotalTourAdults = RecordStore.vi(DataFileImporter.IntValueTwo) + RecordStore.vj(DataFileImporter.IntValueTwo) + RecordStore.vl(DataFileImporter.IntValueTwo) + RecordStore.vk(DataFileImporter.IntValueTwo)
                    ' TotalTourAdults is an Integer, so the Double quotient is rounded half to
                    ' even: counts of 10, 11, 12 and 13 give 46 / 4 = 11.5, stored as 12.
                    TotalTourAdults = TotalTourAdults / 4
                    JeepPrice = 35
                    DriverPrice = 90
                    CabPrice = 40
                    TransportPercentage = 10
                ElseIf ComboBox74.SelectedIndex = 1 Then
                    TotalTourAdults = RecordStore.vi(DataFileImporter.IntValueTwo)
                    JeepPrice = 35
                    DriverPrice = 100
                    CabPrice = 40
                    TransportPercentage = 10
                ElseIf ComboBox74.SelectedIndex = 2 Then
                    TotalTourAdults = RecordStore.vj(DataFileImporter.IntValueTwo)
                    JeepPrice = 40
                    DriverPrice = 130
                    CabPrice = 55
                    TransportPercentage = 15
                ElseIf ComboBox74.SelectedIndex = 3 Then
                    TotalTourAdults = RecordStore.vl(DataFileImporter.IntValueTwo)
                    JeepPrice = 40
                    DriverPrice = 125
                    CabPrice = 50
                    TransportPercentage = 10
                ElseIf ComboBox74.SelectedIndex = 4 Then
                    TotalTourAdults = RecordStore.vk(DataFileImporter.IntValueTwo)
                    JeepPrice = 35
                    DriverPrice = 75
                    CabPrice = 40
                    TransportPercentage = 10
                End If
            ElseIf DataFileImporter.IntValueThree = 2 Then
                If ComboBox74.SelectedIndex = 0 Then
                    TotalTourAdults = RecordStore.aag(DataFileImporter.IntValueTwo) + RecordStore.aah(DataFileImporter.IntValueTwo) + RecordStore.aaj(DataFileImporter.IntValueTwo) + RecordStore.aai(DataFileImporter.IntValueTwo)
                    TotalTourAdults = TotalTourAdults / 4
                    JeepPrice = 35
                    DriverPrice = 85
                    CabPrice = 40
                    TransportPercentage = 10
                ElseIf ComboBox74.SelectedIndex = 1 Then
                    TotalTourAdults = RecordStore.aag(DataFileImporter.IntValueTwo)
                    JeepPrice = 35
                    DriverPrice = 100
                    CabPrice = 40
                    TransportPercentage = 10
                ElseIf ComboBox74.SelectedIndex = 2 Then
                    TotalTourAdults = RecordStore.aah(DataFileImporter.IntValueTwo)
                    JeepPrice = 40
                    DriverPrice = 150
                    CabPrice = 55
                    TransportPercentage = 15
                ElseIf ComboBox74.SelectedIndex = 3 Then
                    TotalTourAdults = RecordStore.aaj(DataFileImporter.IntValueTwo)
                    JeepPrice = 40
                    DriverPrice = 125
                    CabPrice = 50
                    TransportPercentage = 10
                ElseIf ComboBox74.SelectedIndex = 4 Then
                    TotalTourAdults = RecordStore.aai(DataFileImporter.IntValueTwo)
                    JeepPrice = 35
                    DriverPrice = 75
                    CabPrice = 40
                    TransportPercentage = 10
                End If
            End If
            ' Bands of ten from 0 to 100 set unit counts, rates and TierLevel. Above 100, or with
            ' no season selected and a resulting 0 still in range, only matching bands apply.
            ' Above 100, UnitsPerRoom stays 0, so the room count below divides by zero, the
            ' Integer conversion of Infinity throws, and the Catch logs it.
            If TotalTourAdults >= 0 And TotalTourAdults <= 10 Then
                PrimaryUnits = 2
                SecondaryUnits = 1
                DailyFee = 20
                UnitsPerRoom = 10
                TierLevel = 1
                ExtraRate = 20
            ElseIf TotalTourAdults >= 11 And TotalTourAdults <= 20 Then
                PrimaryUnits = 3
                SecondaryUnits = 1
                DailyFee = 20
                UnitsPerRoom = 10
                TierLevel = 1
                ExtraRate = 30
            ElseIf TotalTourAdults >= 21 And TotalTourAdults <= 30 Then
                PrimaryUnits = 5
                SecondaryUnits = 2
                DailyFee = 45
                UnitsPerRoom = 10
                TierLevel = 2
                ExtraRate = 40
            ElseIf TotalTourAdults >= 31 And TotalTourAdults <= 40 Then
                PrimaryUnits = 6
                SecondaryUnits = 3
                DailyFee = 50
                UnitsPerRoom = 10
                TierLevel = 3
                ExtraRate = 50
            ElseIf TotalTourAdults >= 41 And TotalTourAdults <= 50 Then
                PrimaryUnits = 7
                SecondaryUnits = 3
                DailyFee = 100
                UnitsPerRoom = 10
                TierLevel = 3
                ExtraRate = 50
            ElseIf TotalTourAdults >= 51 And TotalTourAdults <= 60 Then
                PrimaryUnits = 10
                SecondaryUnits = 3
                DailyFee = 200
                UnitsPerRoom = 15
                TierLevel = 4
                ExtraRate = 60
            ElseIf TotalTourAdults >= 61 And TotalTourAdults <= 70 Then
                PrimaryUnits = 18
                SecondaryUnits = 4
                DailyFee = 300
                UnitsPerRoom = 16
                TierLevel = 5
                ExtraRate = 60
            ElseIf TotalTourAdults >= 71 And TotalTourAdults <= 80 Then
                PrimaryUnits = 30
                SecondaryUnits = 5
                DailyFee = 400
                UnitsPerRoom = 15
                TierLevel = 6
                ExtraRate = 75
            ElseIf TotalTourAdults >= 81 And TotalTourAdults <= 90 Then
                PrimaryUnits = 40
                SecondaryUnits = 7
                DailyFee = 500
                UnitsPerRoom = 12
                TierLevel = 8
                ExtraRate = 90
            ElseIf TotalTourAdults >= 91 And TotalTourAdults <= 100 Then
                PrimaryUnits = 60
                SecondaryUnits = 10
                DailyFee = 700
                UnitsPerRoom = 10
                TierLevel = 10
                ExtraRate = 100
            End If
            ' Indices 0 to 4 map to 8, 10, 15, 20 or 30. With no selection, HotelRating stays 0.
            If ComboBoxControl01.SelectedIndex = 0 Then
                HotelRating = 8
            ElseIf ComboBoxControl01.SelectedIndex = 1 Then
                HotelRating = 10
            ElseIf ComboBoxControl01.SelectedIndex = 2 Then
                HotelRating = 15
            ElseIf ComboBoxControl01.SelectedIndex = 3 Then
                HotelRating = 20
            ElseIf ComboBoxControl01.SelectedIndex = 4 Then
                HotelRating = 30
            End If
            ' Walks the dates until the first empty entry. FirstDate is entry 0 and LastDate is
            ' the entry just before the gap, or entry 19 when all 20 are set. If entry 0 is empty,
            ' reading index -1 throws and the Catch logs it. Example: 1st, 2nd, 5th of a month
            ' gives a span from the 1st to the 5th.
            Index = 0
            Do
                If _selectedDates(Index) = Nothing Or _selectedDates(Index) = Nothing Then
                    LastDate = _selectedDates(Index - 1)
                    Exit Do
                Else
                    If Index = 19 Then
                        LastDate = _selectedDates(Index)
                        Exit Do
                    Else
                        If FirstDate = Nothing Then
                            FirstDate = _selectedDates(Index)
                        End If
                    End If
                End If
                Index = Index + 1
            Loop Until Index = 20
            ' Uses the last listed date minus the first, not the latest minus the earliest. Dates
            ' out of order can make this negative, and a single date gives 0.
            DaysInTour = (LastDate - FirstDate).Days
            ' Example: 45 adults give 7 primary and 3 secondary units; with HotelRating 10 that is
            ' 21 units. At 10 per room, Ceiling(2.1) + 1 = 4 rooms. TierLevel 3 with 4 days gives
            ' a TierIncome of 10 * 4 * 4 = 160.
            TotalUnits = PrimaryUnits + SecondaryUnits + HotelRating + 1
            TotalRooms = Math.Ceiling(TotalUnits / UnitsPerRoom) + 1
            Select Case TierLevel
                Case 1, 2, 3
                    TierIncome = 10 * DaysInTour * TotalRooms
                Case 4
                    TierIncome = 15 * DaysInTour * TotalRooms
                Case 5
                    TierIncome = 20 * DaysInTour * TotalRooms
                Case 6
                    TierIncome = 30 * DaysInTour * TotalRooms
                Case 7
                    TierIncome = 75 * DaysInTour * TotalRooms
                Case 8
                    TierIncome = 100 * DaysInTour * TotalRooms
                Case 9
                    TierIncome = 125 * DaysInTour * TotalRooms
                Case 10
                    TierIncome = 200 * DaysInTour * TotalRooms
            End Select
            ' Checks all 20 entries rather than stopping at the first empty one. Each set date
            ' after index 0 whose group differs from the previous index's group adds TotalUnits *
            ' 100, so 21 units with two group changes add 4200.
            Index = 0
            Do
                If _selectedDates(Index) <> Nothing Or _selectedDates(Index) <> Nothing Then
                    If Index <> 0 Then
                        If BookingGroups(Index) <> BookingGroups(Index - 1) Then
                            TransferCost = TransferCost + TotalUnits * 100
                        End If
                    End If
                End If
                Index = Index + 1
            Loop Until Index = 20
            ' Each unit kind times its daily price times the days. With the example above (jeep
            ' 35, driver 90, cab 40): 980 + 1080 + 1600 = 3660.
            CategoryCostTotal = CategoryCostTotal + PrimaryUnits * JeepPrice * DaysInTour
            CategoryCostTotal = CategoryCostTotal + SecondaryUnits * DriverPrice * DaysInTour
            CategoryCostTotal = CategoryCostTotal + HotelRating * CabPrice * DaysInTour
            ' Every unit pays TransportPercentage per day, plus DailyFee per day. For the example,
            ' (7 + 3 + 10) * 10 * 4 = 800, plus 100 * 4 = 400, giving 1200.
            ServiceFeeTotal = ServiceFeeTotal + PrimaryUnits * TransportPercentage * DaysInTour
            ServiceFeeTotal = ServiceFeeTotal + SecondaryUnits * TransportPercentage * DaysInTour
            ServiceFeeTotal = ServiceFeeTotal + HotelRating * TransportPercentage * DaysInTour
            ServiceFeeTotal = ServiceFeeTotal + DailyFee * DaysInTour
            ' DaysInTour / 2 is a Double, so odd day counts keep the half before the Long
            ' conversion. For the example, (4200 + 160) * 2 = 8720.
            TaxTotal = TaxTotal + (TransferCost + TierIncome) * (DaysInTour / 2)
            ' For the example, 50 * 21 * 4 = 4200.
            ExtrasTotal = ExtrasTotal + ExtraRate * TotalUnits * DaysInTour
            ' Assigned, not added, so this total is just the sum of the four charge fields.
            OtherChargesTotal = InsuranceCost + TaxAmount + ExtraCharges + ServiceFees
            ExpCategoryLabel.Content = ScoreHelpers.FormatNumber(CategoryCostTotal)
            ExpInsuranceLabel.Content = ScoreHelpers.FormatNumber(ServiceFeeTotal)
            ExpTravelLabel.Content = ScoreHelpers.FormatNumber(TaxTotal)
            ExpAccommodationLabel.Content = ScoreHelpers.FormatNumber(ExtrasTotal)
            ExpMarketingLabel.Content = ScoreHelpers.FormatNumber(OtherChargesTotal)
            ' DepositTotal here is the value left by the last CalculateCommissions run.
            ExpTotalsLabel.Content = ScoreHelpers.FormatNumber(BaseCost + CategoryCostTotal + ServiceFeeTotal + TaxTotal + ExtrasTotal + DepositTotal + OtherChargesTotal)
            ' NetProfit in this chart also comes from CalculateCommissions, which must run first
            ' for it to be current.
            Dim values As List(Of KeyValuePair(Of String, Long)) = _
              New List(Of KeyValuePair(Of String, Long)) From { _
               New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203241766), BaseCost), _
               New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203241779), NetProfit), _
               New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203242187), CategoryCostTotal), _
               New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203242213), ServiceFeeTotal), _
               New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203242227), TaxTotal), _
               New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203242125), ExtrasTotal), _
               New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203242151), OtherChargesTotal)}
            PieChart.DataContext = values
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            Index = 0
            RemainingRows = 0
            PrimaryUnits = 0
            SecondaryUnits = 0
            HotelRating = 0
            TotalTourAdults = 0
            JeepPrice = 0
            DriverPrice = 0
            CabPrice = 0
            DailyFee = 0
            TransportPercentage = 0
            UnitsPerRoom = 0
            TierLevel = 0
            TierIncome = 0
            ExtraRate = 0
            FirstDate = Nothing
            LastDate = Nothing
            DaysInTour = 0
            TransferCost = 0
            TotalUnits = 0
            TotalRooms = 0
        End Try
    End Sub
    ''' <summary>
    ''' For each set date, finds the first hotel record whose aoh equals that date's booking name.
    ''' It takes a BandProfit value from ScoreHelpers.RandomBetween using the band that aok falls
    ''' in, scales it by RatingPercent into CommissionTotal, and adds aok times DefaultQuantity to
    ''' PriceTotal plus its deposit share to DepositTotal. Errors are logged and leave the labels
    ''' unchanged.
    ''' </summary>
    Private Sub CalculateCommissions()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim Index As Integer = 0
        Dim FoundHotel As Integer = 0
        Dim ExtraCount As Integer = 0
        Dim BaseRating As Integer = 0
        Dim FirstSeasonCount As Integer = 0
        Dim SecondSeasonCount As Integer = 0
        Dim ThirdSeasonCount As Integer = 0
        Dim FourthSeasonCount As Integer = 0
        Dim RatingPercent As Integer = 0
        Dim BandProfit As Integer = 0
        Dim ProfitShare As Long = 0
        Dim SoldPrice As Long = 0
        Try
            ' Zeroes the income fields so a repeat call does not accumulate. OtherChargesTotal is
            ' cleared too, although CalculateRewards sets it.
            CommissionTotal = 0
            PriceTotal = 0
            DepositTotal = 0
            NetProfit = 0
            OtherChargesTotal = 0
            If DataFileImporter.IntValueThree = 1 Then
                FirstSeasonCount = RecordStore.vi(DataFileImporter.IntValueTwo)
                SecondSeasonCount = RecordStore.vj(DataFileImporter.IntValueTwo)
                ThirdSeasonCount = RecordStore.vl(DataFileImporter.IntValueTwo)
                FourthSeasonCount = RecordStore.vk(DataFileImporter.IntValueTwo)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                FirstSeasonCount = RecordStore.aag(DataFileImporter.IntValueTwo)
                SecondSeasonCount = RecordStore.aah(DataFileImporter.IntValueTwo)
                ThirdSeasonCount = RecordStore.aaj(DataFileImporter.IntValueTwo)
                FourthSeasonCount = RecordStore.aai(DataFileImporter.IntValueTwo)
            End If
            BaseRating = 100
            ' aou gives a base of 70, 50, 40 or 30, and aot adds 30, 20, 10 or 10, each checked
            ' against the same four strings in the same order. That makes RatingPercent at most
            ' 100, and 0 when neither field matches, which makes every ProfitShare 0.
            If RecordStore.aou(TourIndex) = StringDecoder.GetString(1203302526) Then
                RatingPercent = 70
            ElseIf RecordStore.aou(TourIndex) = StringDecoder.GetString(1203307354) Then
                RatingPercent = 50
            ElseIf RecordStore.aou(TourIndex) = StringDecoder.GetString(1203302401) Then
                RatingPercent = 40
            ElseIf RecordStore.aou(TourIndex) = StringDecoder.GetString(1203302411) Then
                RatingPercent = 30
            End If
            If RecordStore.aot(TourIndex) = StringDecoder.GetString(1203302526) Then
                RatingPercent = RatingPercent + 30
            ElseIf RecordStore.aot(TourIndex) = StringDecoder.GetString(1203307354) Then
                RatingPercent = RatingPercent + 20
            ElseIf RecordStore.aot(TourIndex) = StringDecoder.GetString(1203302401) Then
                RatingPercent = RatingPercent + 10
            ElseIf RecordStore.aot(TourIndex) = StringDecoder.GetString(1203302411) Then
                RatingPercent = RatingPercent + 10
            End If
            For Index = 0 To 19 Step 1
                ' Each set date counts once, so two dates at the same hotel add its amounts twice.
                If _selectedDates(Index) <> Nothing And _selectedDates(Index) <> Nothing Then
                    ' Only the first matching record in 0 to 2000 is used, because of the Exit For
                    ' below. A date with no match adds nothing.
                    For FoundHotel = 0 To 2000 Step 1
                        If RecordStore.aoh(FoundHotel) = BookingNames(Index) Then
                            ' Bands cover aok from 0 upward with no gaps. BandProfit is not reset
                            ' per date, so a negative aok reuses the value from the previous
                            ' matched date (0 for the first).
                            If RecordStore.aok(FoundHotel) >= 0 And RecordStore.aok(FoundHotel) <= 500 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(25, 100))
                            ElseIf RecordStore.aok(FoundHotel) >= 501 And RecordStore.aok(FoundHotel) <= 1000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(75, 150))
                            ElseIf RecordStore.aok(FoundHotel) >= 1001 And RecordStore.aok(FoundHotel) <= 1500 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(150, 350))
                            ElseIf RecordStore.aok(FoundHotel) >= 1501 And RecordStore.aok(FoundHotel) <= 2500 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(350, 750))
                            ElseIf RecordStore.aok(FoundHotel) >= 2501 And RecordStore.aok(FoundHotel) <= 4000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(750, 2500))
                            ElseIf RecordStore.aok(FoundHotel) >= 4001 And RecordStore.aok(FoundHotel) <= 6000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(2500, 3500))
                            ElseIf RecordStore.aok(FoundHotel) >= 6001 And RecordStore.aok(FoundHotel) <= 8000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(3500, 5000))
                            ElseIf RecordStore.aok(FoundHotel) >= 8001 And RecordStore.aok(FoundHotel) <= 10000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(5000, 10000))
                            ElseIf RecordStore.aok(FoundHotel) >= 10001 And RecordStore.aok(FoundHotel) <= 14000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(10000, 12000))
                            ElseIf RecordStore.aok(FoundHotel) >= 14001 And RecordStore.aok(FoundHotel) <= 16000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(12000, 15000))
                            ElseIf RecordStore.aok(FoundHotel) >= 16001 And RecordStore.aok(FoundHotel) <= 20000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(15000, 17000))
                            ElseIf RecordStore.aok(FoundHotel) >= 20001 And RecordStore.aok(FoundHotel) <= 25000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(17000, 20000))
                            ElseIf RecordStore.aok(FoundHotel) >= 25001 And RecordStore.aok(FoundHotel) <= 30000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(20000, 22000))
                            ElseIf RecordStore.aok(FoundHotel) >= 30001 And RecordStore.aok(FoundHotel) <= 35000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(22000, 27000))
                            ElseIf RecordStore.aok(FoundHotel) >= 35001 And RecordStore.aok(FoundHotel) <= 40000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(27000, 35000))
                            ElseIf RecordStore.aok(FoundHotel) >= 40001 And RecordStore.aok(FoundHotel) <= 45000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(35000, 45000))
                            ElseIf RecordStore.aok(FoundHotel) >= 45001 And RecordStore.aok(FoundHotel) <= 50000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(45000, 60000))
                            ElseIf RecordStore.aok(FoundHotel) >= 50001 And RecordStore.aok(FoundHotel) <= 55000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(60000, 65000))
                            ElseIf RecordStore.aok(FoundHotel) >= 55001 And RecordStore.aok(FoundHotel) <= 60000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(65000, 75000))
                            ElseIf RecordStore.aok(FoundHotel) >= 60001 And RecordStore.aok(FoundHotel) <= 65000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(75000, 85000))
                            ElseIf RecordStore.aok(FoundHotel) >= 65001 And RecordStore.aok(FoundHotel) <= 70000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(85000, 90000))
                            ElseIf RecordStore.aok(FoundHotel) >= 70001 And RecordStore.aok(FoundHotel) <= 75000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(90000, 95000))
                            ElseIf RecordStore.aok(FoundHotel) >= 75001 And RecordStore.aok(FoundHotel) <= 80000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(95000, 100000))
                            ElseIf RecordStore.aok(FoundHotel) >= 80001 And RecordStore.aok(FoundHotel) <= 85000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(100000, 120000))
                            ElseIf RecordStore.aok(FoundHotel) >= 85001 And RecordStore.aok(FoundHotel) <= 90000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(150000, 200000))
                            ElseIf RecordStore.aok(FoundHotel) >= 90001 And RecordStore.aok(FoundHotel) <= 100000 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(250000, 350000))
                            ElseIf RecordStore.aok(FoundHotel) >= 100001 Then
                                BandProfit = CInt(ScoreHelpers.RandomBetween(350000, 500000))
                            End If
                            ' Multiplying before dividing keeps precision. The Double from / 100
                            ' is rounded half to even into the Long. Example: BandProfit 100 at 70
                            ' percent gives 7000, then 70, then 350. BandProfit 33 at 50 percent
                            ' gives 16.5, rounded to 16, then 80.
                            ProfitShare = BandProfit * RatingPercent
                            ProfitShare = ProfitShare / 100
                            ProfitShare = ProfitShare * 5
                            CommissionTotal = CommissionTotal + ProfitShare
                            ' Example: a price of 1200 times a quantity of 50 gives 60000 of
                            ' sales; an HotelDepositPercents of 20 then puts 12000 into DepositTotal.
                            SoldPrice = RecordStore.aok(FoundHotel) * DefaultQuantity
                            PriceTotal = PriceTotal + SoldPrice
                            ' ProfitShare is reused here for the deposit amount, after its
                            ' commission value has already been added.
                            ProfitShare = SoldPrice * RecordStore.HotelDepositPercents(FoundHotel) / 100
                            DepositTotal = DepositTotal + ProfitShare
                            Exit For
                        End If
                    Next
                End If
            Next
            ' Example: 5000 of commission at an TourCommissionPercents of 10 gives 500, and aoq is then added as a
            ' flat amount.
            NetProfit = NetProfit + CommissionTotal * RecordStore.TourCommissionPercents(TourIndex) / 100
            NetProfit = NetProfit + RecordStore.aoq(TourIndex)
            ' IncTotalLabel shows sales plus commission, the same sum that RefreshSummary uses as
            ' the base for DepositPercent.
            IncSalesLabel.Content = ScoreHelpers.FormatNumber(PriceTotal)
            IncMerchandiseLabel.Content = ScoreHelpers.FormatNumber(CommissionTotal)
            IncTotalLabel.Content = ScoreHelpers.FormatNumber(PriceTotal + CommissionTotal)
            ExpArenaLabel.Content = ScoreHelpers.FormatNumber(DepositTotal)
            ExpMerchandiserLabel.Content = ScoreHelpers.FormatNumber(NetProfit)
            IncBaseLabel.Content = ScoreHelpers.FormatNumber(BaseCost)
            Dim values As List(Of KeyValuePair(Of String, Long)) = _
              New List(Of KeyValuePair(Of String, Long)) From { _
               New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203242173), PriceTotal), _
               New KeyValuePair(Of String, Long)(StringDecoder.GetString(1203242057), CommissionTotal)}
            PieChart2.DataContext = values
            ' Only the local reference is cleared; the chart keeps the list through its
            ' DataContext.
            values = Nothing
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            Index = 0
            FoundHotel = 0
            ExtraCount = 0
            BaseRating = 0
            FirstSeasonCount = 0
            SecondSeasonCount = 0
            ThirdSeasonCount = 0
            FourthSeasonCount = 0
            RatingPercent = 0
            BandProfit = 0
        End Try
    End Sub

End Class
