Imports System.Windows
Imports System.Windows.Threading

''' <summary>
''' The turn buttons of the home screen. A turn is one day: TurnProcessor.RunSync on today's date,
''' then the game date moves on a day; each button runs the turns its name says on a worker thread,
''' one run at a time, then the home screen shows the new state.
''' </summary>
Partial Public NotInheritable Class User_home

    Dim WithEvents ContinuousTurns As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}
    ' Set while a run's worker is going; a press or a tick meanwhile starts no other run.
    Dim TurnsRunning As Boolean

    ''' <summary>
    ''' Starts a worker thread that runs one turn per day in the given number of days, unless a
    ''' run is still going.
    ''' </summary>
    Private Sub RunTurns(ByVal days As Integer)
        If TurnsRunning Then Return
        TurnsRunning = True
        Dim worker As New System.Threading.Thread(Sub() RunDays(days))
        worker.Start()
    End Sub

    ''' <summary>
    ''' The worker's run (RunSync sleeps 800 ms a day), then the mails and the item slots are
    ''' refreshed from the new state on the screen's dispatcher.
    ''' </summary>
    Private Sub RunDays(ByVal days As Integer)
        Try
            For day As Integer = 1 To days
                TurnProcessor.RunSync()
                RecordStore.Now2 = RecordStore.Now2.AddDays(1)
            Next
            Dispatcher.Invoke(New Action(Sub()
                                             LoadItems(False)
                                             RefreshItemSlots()
                                         End Sub))
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & " ** " & ex.ToString)
        End Try
        TurnsRunning = False
    End Sub

    ''' <summary>
    ''' The days from today to the same day the given number of months on.
    ''' </summary>
    Private Function DaysInMonths(ByVal months As Integer) As Integer
        Return CInt(DateDiff(DateInterval.Day, RecordStore.Now2, RecordStore.Now2.AddMonths(months)))
    End Function

    Private Sub bSimDay_Click(sender As Object, e As RoutedEventArgs) Handles bSimDay.Click
        RunTurns(1)
    End Sub

    Private Sub bSimWeek_Click(sender As Object, e As RoutedEventArgs) Handles bSimWeek.Click
        RunTurns(7)
    End Sub

    Private Sub bSimMonth_Click(sender As Object, e As RoutedEventArgs) Handles bSimMonth.Click
        RunTurns(DaysInMonths(1))
    End Sub

    Private Sub bSim3Month_Click(sender As Object, e As RoutedEventArgs) Handles bSim3Month.Click
        RunTurns(DaysInMonths(3))
    End Sub

    Private Sub bSim6_Click(sender As Object, e As RoutedEventArgs) Handles bSim6.Click
        RunTurns(DaysInMonths(6))
    End Sub

    ''' <summary>
    ''' Continuous play: a turn each second until the button is pressed again or the screen goes;
    ''' a tick while a run is going is skipped.
    ''' </summary>
    Private Sub bSimContinious_Click(sender As Object, e As RoutedEventArgs) Handles bSimContinious.Click
        If ContinuousTurns.IsEnabled Then
            ContinuousTurns.Stop()
        Else
            ContinuousTurns.Start()
        End If
    End Sub

    Private Sub ContinuousTurns_Tick(sender As Object, e As EventArgs) Handles ContinuousTurns.Tick
        RunTurns(1)
    End Sub

    Private Sub StopContinuousTurns(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        ContinuousTurns.Stop()
    End Sub

End Class
