' Picks up to 181 random qualifying entries and passes each to the entry and record processors,
' loads the lines of a text file into the host name table, and fills and reads ten rating tiers
' with three numeric ranges each. InitializeTiers must run before ComputeTierValue, because
' ComputeTierValue only reads the range arrays that InitializeTiers fills. Every method switches
' the current thread to en-US culture on entry and leaves it set after returning. Errors are
' caught and written to the error log rather than raised, so callers get partial work or a zero
' result instead of an exception.
Imports System.Globalization
Imports System.Threading
Imports System.IO


Partial Module DataSeeder

    ''' <summary>
    ''' Works in two passes: a random fill of slot keys, then a lookup that runs ProcessEntry and
    ''' ProcessRecord for each filled key, followed by one counter refresh and evaluation.
    ''' </summary>
    Private Sub ProcessEntries()
        'changing to en-US culture, so everything will work fine regardless of the client's current culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        'NOTE: SET TO ENGLISH CULTURE

        'VARIABLE INIT
        Dim u = 0
        Dim v = 0
        ' Indexes 0 to 180 give 181 slots. Each slot holds a field and subfield joined by "%%",
        ' and a slot left empty is skipped in the second pass.
        Dim slots(180) As String
        Dim picked = 0
        ' Attempt budget for the current slot. Together with lastSlot, it is reset to 80 only when
        ' the loop reaches a new slot, so repeated tries of the same slot keep counting down.
        Dim retryCount = 80
        Dim lastSlot = -1

        'FILL RANDOMLY ALL AVAILABLE SLOTS
        Try
            For u = 0 To 180
                If slots(u) = "" Then 'if nothing is assigned to this slot yet
                    If u <> lastSlot Then retryCount = 80
                    lastSlot = u
                    ' Each attempt costs one, so a slot gets at most 80 attempts: a retry happens
                    ' only while the count is still above zero after this decrement.
                    retryCount = retryCount - 1
                    picked = CInt(ScoreHelpers.RandomBetween(0, RecordStore.EntryCount))
                    If RecordStore.EntryStatus(picked) <> BatchProcessor.AccountCodes(0) And RecordStore.EntryStatus(picked) <> String.Empty Then
                        ' A candidate that passes the status test but is not a special code, or is
                        ' excluded, leaves the slot empty with no retry, unlike a status failure
                        ' below.
                        If ScoreHelpers.IsSpecialCode(RecordStore.EntryCode(picked)) And (Not RecordStore.EntryExcluded(picked)) Then
                            ' The key pairs field and subfield with a separator, so the duplicate
                            ' check and the later lookup compare both values together.
                            slots(u) = RecordStore.EntryField(picked) & "%%" & RecordStore.EntrySubField(picked)
                            'checking against all previous slots
                            For v = 0 To u - 1
                                ' A slot matching an earlier one is cleared only when the picked
                                ' entry is restricted. An unrestricted duplicate is kept, so the
                                ' same key can fill several slots and be processed once per slot.
                                If (slots(v) = slots(u) Or (Not ScoreHelpers.IsSpecialCode(RecordStore.EntryCode(picked)))) AndAlso RecordStore.EntryRestricted(picked) Then
                                    slots(u) = String.Empty
                                    ' Decrementing the For variable makes Next land on the same
                                    ' slot again. Once the budget is spent, the slot stays empty
                                    ' and filling moves on.
                                    If retryCount > 0 Then u = u - 1
                                    Exit For
                                End If
                            Next v
                        End If
                    Else
                        ' For u above zero, stepping back retries this slot while retries remain;
                        ' at zero, slot 0 is left empty and filling moves on to slot 1.
                        If u = 0 Then
                            u = 0
                        ElseIf retryCount > 0 Then
                            u = u - 1
                        End If
                    End If
                    picked = 0
                End If
            Next u
            For u = 0 To 180
                If slots(u) <> "" Then
                    ' Scans from index 0 and stops at the first entry whose key matches. When
                    ' several entries share a key, the lowest index is processed, which is not
                    ' necessarily the one that was picked.
                    For v = 0 To RecordStore.EntryCount
                        If (RecordStore.EntryField(v) & "%%" & RecordStore.EntrySubField(v)) = slots(u) Then
                            ProcessEntry(v)
                            ProcessRecord(v)
                            Exit For
                        End If
                    Next v
                End If
            Next u
            ' Runs once after all slots are processed, not after each entry.
            TurnProcessor.RefreshCounters(True)
            TurnProcessor.RunEvaluation(True)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Question sys err (pz) - " & ex.Message & "%%" & ex.ToString)
        Finally
            u = 0
            v = 0
            Erase slots
            picked = 0
            retryCount = 0
        End Try

    End Sub

    ''' <summary>
    ''' Reads the file as plain text, one line at a time, and stores each line in the first free
    ''' position of HostNames between 0 and 9988.
    ''' </summary>
    Public Sub LoadLines()
        'changing to en-US culture, so everything will work fine regardless of the client's current culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        'NOTE: SET TO ENGLISH CULTURE

        Try
            Using reader As StreamReader = New StreamReader(AppDomain.CurrentDomain.BaseDirectory & "IT\IT_for_HS.dll")
                Dim line As String
                Do
                    line = reader.ReadLine
                    If Not line Is Nothing Then
                        For index = 0 To 9988
                            ' In Visual Basic, a Nothing string compares equal to String.Empty, so
                            ' unset positions count as free. An empty line is written into a free
                            ' slot but leaves it free, so the next line overwrites it. Once all
                            ' 9989 positions hold text, further lines are dropped.
                            If HostNameTables.HostNames(index) = String.Empty Then
                                HostNameTables.HostNames(index) = line
                                Exit For
                            End If
                        Next
                    End If
                Loop While Not line Is Nothing
            End Using
        Catch ex As Exception
            ' A missing or unreadable file is logged, and any lines already stored stay in the
            ' table.
            ScoreHelpers.WriteErrorLog("Question sys err (pz) - " & ex.Message & "%%" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Rating bands are ten wide and meet without gaps (0 to 10, 11 to 20, up to 91 to 100). They
    ''' must match the If chains in ComputeTierValue, which test the same bounds directly instead of
    ''' reading these arrays.
    ''' </summary>
    Public Sub InitializeTiers()
        'changing to en-US culture, so everything will work fine regardless of the client's current culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        'NOTE: SET TO ENGLISH CULTURE

        RecordStore.TierMinRatings(0) = 0
        RecordStore.TierMaxRatings(0) = 10
        RecordStore.TierMinRatings(1) = 11
        RecordStore.TierMaxRatings(1) = 20
        RecordStore.TierMinRatings(2) = 21
        RecordStore.TierMaxRatings(2) = 30
        RecordStore.TierMinRatings(3) = 31
        RecordStore.TierMaxRatings(3) = 40
        RecordStore.TierMinRatings(4) = 41
        RecordStore.TierMaxRatings(4) = 50
        RecordStore.TierMinRatings(5) = 51
        RecordStore.TierMaxRatings(5) = 60
        RecordStore.TierMinRatings(6) = 61
        RecordStore.TierMaxRatings(6) = 70
        RecordStore.TierMinRatings(7) = 71
        RecordStore.TierMaxRatings(7) = 80
        RecordStore.TierMinRatings(8) = 81
        RecordStore.TierMaxRatings(8) = 90
        RecordStore.TierMinRatings(9) = 91
        RecordStore.TierMaxRatings(9) = 100

        ' For each tier, the First, Second and Third min/max pairs are the bounds that
        ' ComputeTierValue draws from for "Moderate", "Very Long" and "Long" respectively.
        RecordStore.FirstRangeMin(0) = 5000
        RecordStore.FirstRangeMax(0) = 50000
        RecordStore.SecondRangeMin(0) = 25000
        RecordStore.SecondRangeMax(0) = 100000
        RecordStore.ThirdRangeMin(0) = 4
        RecordStore.ThirdRangeMax(0) = 12

        RecordStore.FirstRangeMin(1) = 60000
        RecordStore.FirstRangeMax(1) = 120000
        RecordStore.SecondRangeMin(1) = 100000
        RecordStore.SecondRangeMax(1) = 250000
        RecordStore.ThirdRangeMin(1) = 6
        RecordStore.ThirdRangeMax(1) = 14

        RecordStore.FirstRangeMin(2) = 250000
        RecordStore.FirstRangeMax(2) = 700000
        RecordStore.SecondRangeMin(2) = 250000
        RecordStore.SecondRangeMax(2) = 450000
        RecordStore.ThirdRangeMin(2) = 8
        RecordStore.ThirdRangeMax(2) = 16

        RecordStore.FirstRangeMin(3) = 700000
        RecordStore.FirstRangeMax(3) = 1500000
        RecordStore.SecondRangeMin(3) = 450000
        RecordStore.SecondRangeMax(3) = 650000
        RecordStore.ThirdRangeMin(3) = 10
        RecordStore.ThirdRangeMax(3) = 18

        RecordStore.FirstRangeMin(4) = 1500000
        RecordStore.FirstRangeMax(4) = 3000000
        RecordStore.SecondRangeMin(4) = 650000
        RecordStore.SecondRangeMax(4) = 1000000
        RecordStore.ThirdRangeMin(4) = 14
        RecordStore.ThirdRangeMax(4) = 20

        RecordStore.FirstRangeMin(5) = 3000000
        RecordStore.FirstRangeMax(5) = 4000000
        RecordStore.SecondRangeMin(5) = 1000000
        RecordStore.SecondRangeMax(5) = 1500000
        RecordStore.ThirdRangeMin(5) = 15
        RecordStore.ThirdRangeMax(5) = 22

        RecordStore.FirstRangeMin(6) = 4000000
        RecordStore.FirstRangeMax(6) = 5000000
        RecordStore.SecondRangeMin(6) = 1500000
        RecordStore.SecondRangeMax(6) = 2000000
        RecordStore.ThirdRangeMin(6) = 17
        RecordStore.ThirdRangeMax(6) = 25

        RecordStore.FirstRangeMin(7) = 5000000
        RecordStore.FirstRangeMax(7) = 7000000
        RecordStore.SecondRangeMin(7) = 2000000
        RecordStore.SecondRangeMax(7) = 3000000
        RecordStore.ThirdRangeMin(7) = 18
        RecordStore.ThirdRangeMax(7) = 28

        RecordStore.FirstRangeMin(8) = 7000000
        RecordStore.FirstRangeMax(8) = 9000000
        RecordStore.SecondRangeMin(8) = 3000000
        RecordStore.SecondRangeMax(8) = 5000000
        RecordStore.ThirdRangeMin(8) = 20
        RecordStore.ThirdRangeMax(8) = 30

        RecordStore.FirstRangeMin(9) = 8000000
        RecordStore.FirstRangeMax(9) = 20000000
        RecordStore.SecondRangeMin(9) = 5000000
        RecordStore.SecondRangeMax(9) = 7000000
        RecordStore.ThirdRangeMin(9) = 25
        RecordStore.ThirdRangeMax(9) = 35
    End Sub

    ''' <summary>
    ''' Averages four ratings into a tier, then returns a random value from one of that tier's
    ''' ranges, chosen by loan_duration.
    ''' </summary>
    Public Function ComputeTierValue(ByVal mode As Integer, ByVal index As Integer, ByVal loan_duration As String, _
                       ByVal ratingA As Integer, ByVal ratingB As Integer, ByVal ratingC As Integer, ByVal ratingD As Integer) As Long
        'changing to en-US culture, so everything will work fine regardless of the client's current culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        'NOTE: SET TO ENGLISH CULTURE

        'VARIABLE INIT
        Dim firstValue = 0
        Dim secondValue = 0
        Dim result As Long = 0
        Dim tier = 0
        Dim stat_sum = 0
        Dim stat_rating = 0

        Try
            ' Mode 1 reads the four ratings of the record at index and ignores the rating
            ' arguments, while mode 2 uses the arguments and ignores index. Any other mode, or an
            ' average outside 0 to 100, leaves tier at 0.
            If mode = 1 Then
                stat_sum = RecordStore.Rating1(index) + RecordStore.Rating2(index) + RecordStore.Rating4(index) + RecordStore.Rating3(index)
                ' The / operator divides as Double and CInt rounds half to even: a sum of 42 gives
                ' 10.5, which rounds to 10 (tier 0), while 46 gives 11.5, which rounds to 12 (tier
                ' 1).
                stat_rating = CInt(stat_sum / 4)

                If stat_rating >= 0 And stat_rating <= 10 Then
                    tier = 0
                ElseIf stat_rating >= 11 And stat_rating <= 20 Then
                    tier = 1
                ElseIf stat_rating >= 21 And stat_rating <= 30 Then
                    tier = 2
                ElseIf stat_rating >= 31 And stat_rating <= 40 Then
                    tier = 3
                ElseIf stat_rating >= 41 And stat_rating <= 50 Then
                    tier = 4
                ElseIf stat_rating >= 51 And stat_rating <= 60 Then
                    tier = 5
                ElseIf stat_rating >= 61 And stat_rating <= 70 Then
                    tier = 6
                ElseIf stat_rating >= 71 And stat_rating <= 80 Then
                    tier = 7
                ElseIf stat_rating >= 81 And stat_rating <= 90 Then
                    tier = 8
                ElseIf stat_rating >= 91 And stat_rating <= 100 Then
                    tier = 9
                End If
            ElseIf mode = 2 Then
                stat_sum = ratingA + ratingB + ratingC + ratingD
                stat_rating = CInt(stat_sum / 4)

                If stat_rating >= 0 And stat_rating <= 10 Then
                    tier = 0
                ElseIf stat_rating >= 11 And stat_rating <= 20 Then
                    tier = 1
                ElseIf stat_rating >= 21 And stat_rating <= 30 Then
                    tier = 2
                ElseIf stat_rating >= 31 And stat_rating <= 40 Then
                    tier = 3
                ElseIf stat_rating >= 41 And stat_rating <= 50 Then
                    tier = 4
                ElseIf stat_rating >= 51 And stat_rating <= 60 Then
                    tier = 5
                ElseIf stat_rating >= 61 And stat_rating <= 70 Then
                    tier = 6
                ElseIf stat_rating >= 71 And stat_rating <= 80 Then
                    tier = 7
                ElseIf stat_rating >= 81 And stat_rating <= 90 Then
                    tier = 8
                ElseIf stat_rating >= 91 And stat_rating <= 100 Then
                    tier = 9
                End If
            End If

            ' For example, ratings 30, 35, 40 and 45 sum to 150; the average 37.5 rounds to 38,
            ' tier 3, so "Moderate" draws between 700000 and 1500000. The text must match exactly,
            ' and any other duration returns 0.
            If loan_duration = "Moderate" Then
                result = ScoreHelpers.RandomBetween(RecordStore.FirstRangeMin(tier), RecordStore.FirstRangeMax(tier))
                Return result
            ElseIf loan_duration = "Very Long" Then
                result = ScoreHelpers.RandomBetween(RecordStore.SecondRangeMin(tier), RecordStore.SecondRangeMax(tier))
                Return result
            ElseIf loan_duration = "Long" Then
                result = ScoreHelpers.RandomBetween(RecordStore.ThirdRangeMin(tier), RecordStore.ThirdRangeMax(tier))
                Return result
            Else
                Return result
            End If

        Catch ex As Exception
            ' An error, such as an index outside the RecordStore arrays, is logged and result is
            ' returned, which is still 0 at this point.
            ScoreHelpers.WriteErrorLog("Question sys err (pz) - " & ex.Message & "%%" & ex.ToString)
            Return result
        Finally
            ' Return has already fixed the value handed back, so clearing result here does not
            ' change what the caller receives.
            firstValue = 0
            secondValue = 0
            result = 0
            stat_rating = 0
            stat_sum = 0
            tier = 0
        End Try

    End Function

End Module
