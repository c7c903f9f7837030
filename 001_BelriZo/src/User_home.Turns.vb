Imports System.Windows
Imports System.Windows.Threading

''' <summary>
''' The turn buttons of the home screen. A turn is one day: TurnProcessor.RunSync on today's date,
''' then the game date moves on a day; each button runs the turns its name says, then the home
''' screen shows the new state.
''' </summary>
Partial Public NotInheritable Class User_home

    Dim WithEvents ContinuousTurns As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}

    ''' <summary>
    ''' Runs one turn per day in the given number of days, then refreshes the mails and the item
    ''' slots from the new state.
    ''' </summary>
    Private Sub RunTurns(ByVal days As Integer)
        Try
            For day As Integer = 1 To days
                TurnProcessor.RunSync()
                RecordStore.Now2 = RecordStore.Now2.AddDays(1)
            Next
            LoadItems(False)
            RefreshItemSlots()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & " ** " & ex.ToString)
        End Try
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
    ''' Continuous play: a turn each second until the button is pressed again or the screen goes.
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
