Imports System.Globalization
Imports System.Threading

Partial Module TurnProcessor
    ''' <summary>
    ''' The day's turn is counted. The date stays as it is through the whole run (RunSync's checks
    ''' all format the same Now2); the caller moves it on after the run.
    ''' </summary>
    Private Sub RunTurn()
        RunCount = RunCount + 1
    End Sub

    ''' <summary>
    ''' The current game date is copied into the stores that keep it besides Now2: CurrentDate and
    ''' td, the date that ages and month counts are taken to.
    ''' </summary>
    Public Sub CopySnapshots()
        RecordStore.CurrentDate = RecordStore.Now2
        RecordStore.td = RecordStore.Now2
    End Sub

    ''' <summary>
    ''' Before the rankings (RunEvaluation with the same flag). No file shows a counter that this
    ''' step changes, so it changes none: MakeValuesUnique is another program's id step, whose
    ''' aID is, by VB's case-blind names, the aid table that the payouts read as 1 or 2.
    ''' </summary>
    Public Sub RefreshCounters(ByVal forceAll As Boolean)
    End Sub

    ''' <summary>
    ''' The player is told of each of his own active items whose check date is missing or past;
    ''' CheckExpiredItems handles the other owners' items itself.
    ''' </summary>
    Private Sub RaiseUnitAlerts()
        RaiseAlerts(RecordStore.ItemMaxIndex, RecordStore.ItemNames, RecordStore.ItemActive, RecordStore.ItemOwners, RecordStore.ItemCheckDates)
    End Sub

    ''' <summary>
    ''' The same for the player's own active groups.
    ''' </summary>
    Private Sub RaiseGroupAlerts()
        RaiseAlerts(RecordStore.GroupMaxIndex, RecordStore.GroupNames, RecordStore.GroupActive, RecordStore.GroupOwners, RecordStore.GroupCheckDates)
    End Sub

    Private Sub RaiseAlerts(ByVal maxIndex As Integer, ByVal names As String(), ByVal active As Boolean(), ByVal owners As String(), ByVal checkDates As Date())
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            For i = 0 To maxIndex
                If names(i) <> String.Empty And active(i) = True And owners(i) = BatchProcessor.AccountCodes(0) Then
                    If checkDates(i) = Nothing Or checkDates(i) < RecordStore.Now2 Then
                        SessionTables.AddNotice(1, 1, names(i), String.Empty, String.Empty, BatchProcessor.AccountCodes(0), String.Empty, False, String.Empty, String.Empty)
                    End If
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Books count follow-up entries for the person (mode 1) or group (mode 2) at index, every
    ''' gapDays days after fromDate, on days that HasDatedEntry finds free. Each goes into the first
    ''' empty entry slot (0 to 6000) under the name HasDatedEntry looks for. At most a year of days
    ''' is tried.
    ''' </summary>
    Private Sub ScheduleEntries(ByVal index As Integer, ByVal mode As Integer, ByVal gapDays As Integer, ByVal count As Integer, ByVal fromDate As Date)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim entryName As String = String.Empty
        Dim entryDate As Date = fromDate
        Dim placed As Integer = 0
        Dim tries As Integer = 0
        Dim slot As Integer = 0
        Try
            If mode = 1 Then
                entryName = RecordStore.FirstNames(index) & StringDecoder.GetString(1203339491) & RecordStore.LastNames(index)
            ElseIf mode = 2 Then
                entryName = RecordStore.GroupNames(index)
            Else
                Exit Sub
            End If
            Do While placed < count And tries < 365
                entryDate = entryDate.AddDays(gapDays)
                tries = tries + gapDays
                If Not HasDatedEntry(entryDate, mode, index) Then
                    For slot = 0 To 6000
                        If RecordStore.EntryNames(slot) = String.Empty Then
                            RecordStore.EntryNames(slot) = entryName
                            RecordStore.EntryDates(slot) = entryDate
                            Exit For
                        End If
                    Next
                    If slot > 6000 Then Exit Do
                    placed = placed + 1
                End If
            Loop
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            entryName = Nothing
            placed = 0
            tries = 0
        End Try
    End Sub

    ''' <summary>
    ''' The account's bonus out of a payout: level percent tenths of amount (level 0 to 100 gives
    ''' 0 to 10 percent), posted to the account at index accountIndex under category and returned,
    ''' so the caller takes it off the payout.
    ''' </summary>
    Private Function CalculateBonus(ByVal level As Integer, ByVal amount As Long, ByVal accountIndex As Integer, ByVal category As String) As Long
        Dim bonus As Long = 0
        If level > 0 And amount > 0 Then
            bonus = CLng(amount * level / 1000)
            If bonus > 0 Then
                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(accountIndex), category, bonus, String.Empty, String.Empty)
            End If
        End If
        Return bonus
    End Function

    ''' <summary>
    ''' A record's share scaled by the rate of its staff (Commitment 1) or freelancer (Commitment
    ''' 2) ratings at its department, as BatchProcessor.GetRate gives it: 0.79, 0.99 or 1.29.
    ''' </summary>
    Private Function ApplyDiscount(ByVal i As Integer, ByVal amount As Long) As Long
        Return CLng(amount * BatchProcessor.GetRate(RecordStore.Commitment(i), RecordStore.DepartmentIndex(i)))
    End Function

    ''' <summary>
    ''' An entry's cut scaled by the rate of the skill table (aid) and row (aic) it is scored on.
    ''' </summary>
    Private Function ApplyRateDiscount(ByVal entryIndex As Integer, ByVal amount As Long) As Long
        Return CLng(amount * BatchProcessor.GetRate(RecordStore.aid(entryIndex), RecordStore.aic(entryIndex)))
    End Function

    ''' <summary>
    ''' The score of a matched source. kind 1 is an employee list: the mean of the row's four
    ''' ratings in the first (list 1) or second (list 2) rating table. kind 2 is an outlet: agency
    ''' (list 1, tier 1), partner (1, 2), paper (2, 1) or magazine (2, 2), one point per 10000 paid
    ''' to it so far in the category, at most 100. Anything else scores 0.
    ''' </summary>
    Private Function LookupScore(ByVal kind As Integer, ByVal list As Integer, ByVal tier As Integer, ByVal index As Integer, ByVal category As String) As Integer
        Dim paid As Long = 0
        If kind = 1 Then
            If list = 1 Then
                Return CInt((RecordStore.vi(index) + RecordStore.vj(index) + RecordStore.vl(index) + RecordStore.vk(index)) / 4)
            ElseIf list = 2 Then
                Return CInt((RecordStore.aag(index) + RecordStore.aah(index) + RecordStore.aaj(index) + RecordStore.aai(index)) / 4)
            End If
        ElseIf kind = 2 Then
            If list = 1 And tier = 1 Then
                Select Case category
                    Case StringDecoder.GetString(1203340776) : paid = RecordStore.AgencyRatingBase(index) + RecordStore.AgencyRatingExtra(index)
                    Case StringDecoder.GetString(1203340676) : paid = RecordStore.AgencyServiceBase(index) + RecordStore.AgencyServiceExtra(index)
                    Case StringDecoder.GetString(1203340685) : paid = RecordStore.AgencyTimeBase(index) + RecordStore.AgencyTimeExtra(index)
                    Case StringDecoder.GetString(1203340690) : paid = RecordStore.AgencyBudgetBase(index) + RecordStore.AgencyBudgetExtra(index)
                End Select
            ElseIf list = 1 And tier = 2 Then
                Select Case category
                    Case StringDecoder.GetString(1203340776) : paid = RecordStore.PartnerRatingBase(index) + RecordStore.PartnerRatingExtra(index)
                    Case StringDecoder.GetString(1203340676) : paid = RecordStore.PartnerServiceBase(index) + RecordStore.PartnerServiceExtra(index)
                    Case StringDecoder.GetString(1203340685) : paid = RecordStore.PartnerTimeBase(index) + RecordStore.PartnerTimeExtra(index)
                    Case StringDecoder.GetString(1203340690) : paid = RecordStore.PartnerBudgetBase(index) + RecordStore.PartnerBudgetExtra(index)
                End Select
            ElseIf list = 2 And tier = 1 Then
                Select Case category
                    Case StringDecoder.GetString(1203340776) : paid = RecordStore.PaperRatingBase(index) + RecordStore.PaperRatingExtra(index)
                    Case StringDecoder.GetString(1203340676) : paid = RecordStore.PaperServiceBase(index) + RecordStore.PaperServiceExtra(index)
                    Case StringDecoder.GetString(1203340685) : paid = RecordStore.PaperTimeBase(index) + RecordStore.PaperTimeExtra(index)
                    Case StringDecoder.GetString(1203340690) : paid = RecordStore.PaperBudgetBase(index) + RecordStore.PaperBudgetExtra(index)
                End Select
            ElseIf list = 2 And tier = 2 Then
                Select Case category
                    Case StringDecoder.GetString(1203340776) : paid = RecordStore.MagazineRatingBase(index) + RecordStore.MagazineRatingExtra(index)
                    Case StringDecoder.GetString(1203340676) : paid = RecordStore.MagazineServiceBase(index) + RecordStore.MagazineServiceExtra(index)
                    Case StringDecoder.GetString(1203340685) : paid = RecordStore.MagazineTimeBase(index) + RecordStore.MagazineTimeExtra(index)
                    Case StringDecoder.GetString(1203340690) : paid = RecordStore.MagazineBudgetBase(index) + RecordStore.MagazineBudgetExtra(index)
                End Select
            End If
            If paid > 1000000 Then paid = 1000000
            If paid < 0 Then paid = 0
            Return CInt(paid \ 10000)
        End If
        Return 0
    End Function
End Module
