' These Click handlers belong to a tour-booking control and work on shared state: a 20-slot array
' of chosen dates (_selectedDates), a running BookingCount capped by Level, and a BaseDate from
' which every day button's date is computed. The day toggles add or remove BaseDate plus 5 to 9
' days and update the remaining-count display. The week buttons move BaseDate by 8 days and redraw
' through FillBookingWeek. The summary, options and cancel handlers switch between views by
' showing one of nine shared controls and hiding the rest. Every handler first sets the thread
' culture, and most send caught exceptions to ScoreHelpers.WriteErrorLog.
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Threading
Imports System.Threading
Imports System.Globalization

Partial Public Class User_BookTour
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Toggles the day at BaseDate plus 5, using the text of GetCardBorder4 as its state. The text
    ''' from StringDecoder.GetString(1203242100) means the day can be added, and the text from
    ''' StringDecoder.GetString(1203242000) means it can be removed. Any other text makes the click
    ''' do nothing. The handlers for days 6 to 9 below repeat this logic with their own control and
    ''' offset.
    ''' </summary>
    Private Sub ToggleDay5Booking(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook6.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            ' The control's current text decides the branch, so the toggle keeps its state on
            ' screen rather than in a field.
            If GetCardBorder4.Content Is StringDecoder.GetString(1203242100) Then
                ' Adding is allowed only while BookingCount is below Level. For example, with
                ' Level 3 and BookingCount 3, the click shows the limit message and changes
                ' nothing.
                If BookingCount < Level Then
                    ' The date goes into the first slot that still holds DateTime.MinValue, the
                    ' value that marks a slot as free.
                    For i = 0 To 19
                        If _selectedDates(i) = DateTime.MinValue Then
                            _selectedDates(i) = BaseDate.AddDays(5)
                            Exit For
                        End If
                    Next
                    BookingCount = BookingCount + 1
                    ' The remaining allowance is shown as Level minus BookingCount. For example,
                    ' Level 5 and BookingCount 2 become 3 after this add, so the display shows 2.
                    GetPanelCanvas13.Content = Level - BookingCount
                    GetCardBorder4.Content = StringDecoder.GetString(1203242000)
                Else
                    MsgBox(StringDecoder.GetString(1203242016))
                End If
            ElseIf GetCardBorder4.Content Is StringDecoder.GetString(1203242000) Then
                ' Removal searches for the date computed from the current BaseDate, so it clears
                ' the first slot holding exactly that date.
                For i = 0 To 19
                    If _selectedDates(i) = BaseDate.AddDays(5) Then
                        ' Assigning Nothing to a DateTime slot stores DateTime.MinValue. This
                        ' makes the slot count as free for the next add and as empty for
                        ' ShowBookingSummary.
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next
                ' The count goes down and the remaining display goes up by one. This mirrors the
                ' add branch, so the display stays equal to Level minus BookingCount.
                BookingCount = BookingCount - 1
                GetPanelCanvas13.Content = Level - BookingCount
                GetCardBorder4.Content = StringDecoder.GetString(1203242100)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the day at BaseDate plus 6, using GetCardBorder5 as its state. The logic matches the
    ''' day 5 toggle.
    ''' </summary>
    Private Sub ToggleDay6Booking(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook7.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            If GetCardBorder5.Content Is StringDecoder.GetString(1203242100) Then
                If BookingCount < Level Then
                    For i = 0 To 19
                        If _selectedDates(i) = DateTime.MinValue Then
                            _selectedDates(i) = BaseDate.AddDays(6)
                            Exit For
                        End If
                    Next
                    BookingCount = BookingCount + 1
                    GetPanelCanvas13.Content = Level - BookingCount
                    GetCardBorder5.Content = StringDecoder.GetString(1203242000)
                Else
                    MsgBox(StringDecoder.GetString(1203242016))
                End If
            ElseIf GetCardBorder5.Content Is StringDecoder.GetString(1203242000) Then
                For i = 0 To 19
                    If _selectedDates(i) = BaseDate.AddDays(6) Then
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next
                BookingCount = BookingCount - 1
                GetPanelCanvas13.Content = Level - BookingCount
                GetCardBorder5.Content = StringDecoder.GetString(1203242100)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the day at BaseDate plus 7, using GetCardBorder6 as its state. The logic matches the
    ''' day 5 toggle.
    ''' </summary>
    Private Sub ToggleDay7Booking(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook8.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            If GetCardBorder6.Content Is StringDecoder.GetString(1203242100) Then
                If BookingCount < Level Then
                    For i = 0 To 19
                        If _selectedDates(i) = DateTime.MinValue Then
                            _selectedDates(i) = BaseDate.AddDays(7)
                            Exit For
                        End If
                    Next
                    BookingCount = BookingCount + 1
                    GetPanelCanvas13.Content = Level - BookingCount
                    GetCardBorder6.Content = StringDecoder.GetString(1203242000)
                Else
                    MsgBox(StringDecoder.GetString(1203242016))
                End If
            ElseIf GetCardBorder6.Content Is StringDecoder.GetString(1203242000) Then
                For i = 0 To 19
                    If _selectedDates(i) = BaseDate.AddDays(7) Then
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next
                BookingCount = BookingCount - 1
                GetPanelCanvas13.Content = Level - BookingCount
                GetCardBorder6.Content = StringDecoder.GetString(1203242100)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the day at BaseDate plus 8. Its state is held in GetDay8Toggle rather than a
    ''' GetCardBorder control. The logic matches the day 5 toggle.
    ''' </summary>
    Private Sub ToggleDay8Booking(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook9.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            If GetDay8Toggle.Content Is StringDecoder.GetString(1203242100) Then
                If BookingCount < Level Then
                    For i = 0 To 19
                        If _selectedDates(i) = DateTime.MinValue Then
                            _selectedDates(i) = BaseDate.AddDays(8)
                            Exit For
                        End If
                    Next
                    BookingCount = BookingCount + 1
                    GetPanelCanvas13.Content = Level - BookingCount
                    GetDay8Toggle.Content = StringDecoder.GetString(1203242000)
                Else
                    MsgBox(StringDecoder.GetString(1203242016))
                End If
            ElseIf GetDay8Toggle.Content Is StringDecoder.GetString(1203242000) Then
                For i = 0 To 19
                    If _selectedDates(i) = BaseDate.AddDays(8) Then
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next
                BookingCount = BookingCount - 1
                GetPanelCanvas13.Content = Level - BookingCount
                GetDay8Toggle.Content = StringDecoder.GetString(1203242100)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the day at BaseDate plus 9, using GetCanvas04 as its state. GetCanvas04 is also
    ''' among the controls that the view-switching handlers hide.
    ''' </summary>
    Private Sub ToggleDay9Booking(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook10.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            If GetCanvas04.Content Is StringDecoder.GetString(1203242100) Then
                If BookingCount < Level Then
                    For i = 0 To 19
                        If _selectedDates(i) = DateTime.MinValue Then
                            _selectedDates(i) = BaseDate.AddDays(9)
                            Exit For
                        End If
                    Next
                    BookingCount = BookingCount + 1
                    GetPanelCanvas13.Content = Level - BookingCount
                    GetCanvas04.Content = StringDecoder.GetString(1203242000)
                Else
                    MsgBox(StringDecoder.GetString(1203242016))
                End If
            ElseIf GetCanvas04.Content Is StringDecoder.GetString(1203242000) Then
                For i = 0 To 19
                    If _selectedDates(i) = BaseDate.AddDays(9) Then
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next
                BookingCount = BookingCount - 1
                GetPanelCanvas13.Content = Level - BookingCount
                GetCanvas04.Content = StringDecoder.GetString(1203242100)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Hands the page to go on to to the main window, as the Back and Home buttons do. SubmitTourSelectionRetry
    ''' sets the same two values, and neither handler reads _selectedDates.
    ''' </summary>
    Private Sub SubmitTourSelection(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bComplete.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' The target is written before the pending flag is raised, so whatever acts on the
            ' flag finds the target already set.
            RecordStore.NavigationTarget = StringDecoder.GetString(1203310405)
            RecordStore.NavigationPending = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds the schedule from the first JDate slots. A non-numeric GetCardBorder1.Content counts
    ''' as 0 and shows nothing. A JDate above 20 checks only the 20 slots and writes no schedule.
    ''' </summary>
    Private Sub ShowBookingSummary(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bNextArrangedates.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer
        Dim JDate As Integer
        Try
            ' JDate comes from the text of GetCardBorder1 and is the number of slots that must be
            ' filled before the schedule is shown.
            JDate = CType(GetCardBorder1.Content, Integer)
        Catch ex As InvalidCastException
        Catch ex As OverflowException
        End Try
        i = 0
        ' The upper bound is capped at the array length of 20. For example, JDate 3 checks slots 0
        ' to 2. JDate 0 or below gives a negative bound, so the loop does not run.
        For i = 0 To Math.Min(JDate, _selectedDates.Length) - 1
            ' A message box is shown for each empty slot found among the first JDate slots. The
            ' loop then goes on to the next slot, so several empty slots mean several messages.
            If _selectedDates(i) = DateTime.MinValue Then
                MsgBox(StringDecoder.GetString(1203242047))
            ElseIf i = JDate - 1 Then
                ' All 20 labels are written, not just the first JDate. A slot still at
                ' DateTime.MinValue is formatted like any other date. Format strings are applied
                ' under the thread culture set at the top of the handler.
                GetButton68.Content = StringDecoder.GetString(1203242466) + _selectedDates(0).ToString(StringDecoder.GetString(1203242487))
                GetButton69.Content = StringDecoder.GetString(1203242466) + _selectedDates(1).ToString(StringDecoder.GetString(1203242487))
                TourLabel28.Content = StringDecoder.GetString(1203242466) + _selectedDates(2).ToString(StringDecoder.GetString(1203242487))
                TourLabel29.Content = StringDecoder.GetString(1203242466) + _selectedDates(3).ToString(StringDecoder.GetString(1203242487))
                TourLabel30.Content = StringDecoder.GetString(1203242466) + _selectedDates(4).ToString(StringDecoder.GetString(1203242487))
                TourLabel31.Content = StringDecoder.GetString(1203242466) + _selectedDates(5).ToString(StringDecoder.GetString(1203242487))
                TourLabel32.Content = StringDecoder.GetString(1203242466) + _selectedDates(6).ToString(StringDecoder.GetString(1203242487))
                TourLabel33.Content = StringDecoder.GetString(1203242466) + _selectedDates(7).ToString(StringDecoder.GetString(1203242487))
                TourLabel34.Content = StringDecoder.GetString(1203242466) + _selectedDates(8).ToString(StringDecoder.GetString(1203242487))
                TourLabel35.Content = StringDecoder.GetString(1203242466) + _selectedDates(9).ToString(StringDecoder.GetString(1203242487))
                TourLabel36.Content = StringDecoder.GetString(1203242466) + _selectedDates(10).ToString(StringDecoder.GetString(1203242487))
                TourLabel37.Content = StringDecoder.GetString(1203242466) + _selectedDates(11).ToString(StringDecoder.GetString(1203242487))
                TourLabel38.Content = StringDecoder.GetString(1203242466) + _selectedDates(12).ToString(StringDecoder.GetString(1203242487))
                TourLabel39.Content = StringDecoder.GetString(1203242466) + _selectedDates(13).ToString(StringDecoder.GetString(1203242487))
                TourLabel40.Content = StringDecoder.GetString(1203242466) + _selectedDates(14).ToString(StringDecoder.GetString(1203242487))
                GetWebBudgetUp.Content = StringDecoder.GetString(1203242466) + _selectedDates(15).ToString(StringDecoder.GetString(1203242487))
                TourLabel42.Content = StringDecoder.GetString(1203242466) + _selectedDates(16).ToString(StringDecoder.GetString(1203242487))
                GetNewsBudgetUp.Content = StringDecoder.GetString(1203242466) + _selectedDates(17).ToString(StringDecoder.GetString(1203242487))
                GetCloseButton8.Content = StringDecoder.GetString(1203242466) + _selectedDates(18).ToString(StringDecoder.GetString(1203242487))
                GetMoveToCompleteButton.Content = StringDecoder.GetString(1203242466) + _selectedDates(19).ToString(StringDecoder.GetString(1203242487))
                ' This switches to the schedule view: only GetPanelCanvas14 is made visible out of
                ' the nine shared view controls.
                GetCanvas53.Visibility = Windows.Visibility.Hidden
                GetCanvas67.Visibility = Windows.Visibility.Hidden
                GetCardBorder3.Visibility = Windows.Visibility.Hidden
                GetPanelCanvas14.Visibility = Windows.Visibility.Visible
                GetCanvas04.Visibility = Windows.Visibility.Hidden
                GetPriceLabel20.Visibility = Windows.Visibility.Hidden
                GetPriceLabel21.Visibility = Windows.Visibility.Hidden
                GetPriceLabel22.Visibility = Windows.Visibility.Hidden
                GetCanvas33.Visibility = Windows.Visibility.Hidden
                ' Leaving the loop here keeps the schedule from being written more than once.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks for confirmation and, on Yes, drops every chosen date and returns to the view led by
    ''' GetCanvas67. A No answer, or closing the dialog, leaves all state as it was.
    ''' </summary>
    Private Sub ConfirmCancelBooking(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bClose2.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Dim x As String = String.Empty
        Dim nButtonPressed As MsgBoxResult
        Dim nStyle As MsgBoxStyle
        Dim sResponse As String = String.Empty
        Try
            ' The flags combine a Yes/No button pair, a critical icon and No as the default
            ' button, so pressing Enter does not clear the selection.
            nStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2
            nButtonPressed = MsgBox(StringDecoder.GetString(1203242369), nStyle, StringDecoder.GetString(1203309703))
            If nButtonPressed = MsgBoxResult.Yes Then
                ' All 20 slots are set back to DateTime.MinValue, so later adds start again from
                ' slot 0.
                For i = 0 To 19
                    _selectedDates(i) = Nothing
                Next
                BookingCount = 0
                ' FillBookingWeek runs after the slots and count are reset, with the unchanged
                ' BaseDate, so the week is redrawn for the same dates.
                FillBookingWeek(BaseDate)
                ' This is the same nine-control view switch used elsewhere, this time leaving only
                ' GetCanvas67 visible.
                GetCanvas53.Visibility = Windows.Visibility.Hidden
                GetCanvas67.Visibility = Windows.Visibility.Visible
                GetCardBorder3.Visibility = Windows.Visibility.Hidden
                GetPanelCanvas14.Visibility = Windows.Visibility.Hidden
                GetCanvas04.Visibility = Windows.Visibility.Hidden
                GetPriceLabel20.Visibility = Windows.Visibility.Hidden
                GetPriceLabel21.Visibility = Windows.Visibility.Hidden
                GetPriceLabel22.Visibility = Windows.Visibility.Hidden
                GetCanvas33.Visibility = Windows.Visibility.Hidden
            ElseIf nButtonPressed = MsgBoxResult.No Then
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203242426) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = Nothing
            x = Nothing
            sResponse = Nothing
            nStyle = Nothing
            nButtonPressed = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the shown range 8 days later with no upper limit. It leaves _selectedDates and
    ''' BookingCount untouched, so dates chosen in earlier ranges stay booked.
    ''' </summary>
    Private Sub ShiftStartDateForward(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourForward.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Eight day controls get the same text and bold weight. GetCardBorder4, 5 and 6 are
            ' also the state controls of the day 5 to 7 toggles, so this text decides what those
            ' toggles do on their next click.
            GetCardBorder2.Content = StringDecoder.GetString(1203242364)
            GetCardBorder3.Content = StringDecoder.GetString(1203242364)
            GetCardBorder1.Content = StringDecoder.GetString(1203242364)
            GetCardBorder7.Content = StringDecoder.GetString(1203242364)
            GetCardBorder8.Content = StringDecoder.GetString(1203242364)
            GetCardBorder4.Content = StringDecoder.GetString(1203242364)
            GetCardBorder5.Content = StringDecoder.GetString(1203242364)
            GetCardBorder6.Content = StringDecoder.GetString(1203242364)
            GetCardBorder2.FontWeight = FontWeights.Bold
            GetCardBorder3.FontWeight = FontWeights.Bold
            GetCardBorder1.FontWeight = FontWeights.Bold
            GetCardBorder7.FontWeight = FontWeights.Bold
            GetCardBorder8.FontWeight = FontWeights.Bold
            GetCardBorder4.FontWeight = FontWeights.Bold
            GetCardBorder5.FontWeight = FontWeights.Bold
            GetCardBorder6.FontWeight = FontWeights.Bold
            ' BaseDate is moved before FillBookingWeek is called, so the redraw and later toggle
            ' clicks use the new start. For example, a start on day D becomes day D + 8.
            BaseDate = BaseDate.AddDays(8)
            FillBookingWeek(BaseDate)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Moves the shown range 8 days earlier, but only while BaseDate is far enough past
    ''' RecordStore.Now2. Otherwise the click does nothing.
    ''' </summary>
    Private Sub ShiftStartDateBack(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBack.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' The test is equivalent to BaseDate being more than 8 days after Now2, with time of
            ' day included. For example, with Now2 on day 0, a BaseDate on day 9 passes (day 8 >
            ' day 7) and moves to day 1. A BaseDate on day 8 fails (day 7 is not > day 7).
            If BaseDate.AddDays(-1) > RecordStore.Now2.AddDays(7) Then
                GetCardBorder2.Content = StringDecoder.GetString(1203242364)
                GetCardBorder3.Content = StringDecoder.GetString(1203242364)
                GetCardBorder1.Content = StringDecoder.GetString(1203242364)
                GetCardBorder7.Content = StringDecoder.GetString(1203242364)
                GetCardBorder8.Content = StringDecoder.GetString(1203242364)
                GetCardBorder4.Content = StringDecoder.GetString(1203242364)
                GetCardBorder5.Content = StringDecoder.GetString(1203242364)
                GetCardBorder6.Content = StringDecoder.GetString(1203242364)
                GetCardBorder2.FontWeight = FontWeights.Bold
                GetCardBorder3.FontWeight = FontWeights.Bold
                GetCardBorder1.FontWeight = FontWeights.Bold
                GetCardBorder7.FontWeight = FontWeights.Bold
                GetCardBorder8.FontWeight = FontWeights.Bold
                GetCardBorder4.FontWeight = FontWeights.Bold
                GetCardBorder5.FontWeight = FontWeights.Bold
                GetCardBorder6.FontWeight = FontWeights.Bold
                ' As in the forward handler, BaseDate is updated before FillBookingWeek so the
                ' redraw uses the new start. The selected dates are left as they are.
                BaseDate = BaseDate.AddDays(-8)
                FillBookingWeek(BaseDate)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sets the same navigation target and flag as SubmitTourSelection, for the bMovetoComplete
    ''' button.
    ''' </summary>
    Private Sub SubmitTourSelectionRetry(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bMovetoComplete.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' The same write order applies here: the target first, then the pending flag.
            RecordStore.NavigationTarget = StringDecoder.GetString(1203310405)
            RecordStore.NavigationPending = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the options view by making GetCardBorder3 the only visible control of the nine
    ''' that the summary and cancel handlers also toggle.
    ''' </summary>
    Private Sub ShowBookingOptions(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bNext1.Click
        'culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Each of the nine visibilities is set explicitly, so the result does not depend on
            ' which view was showing before.
            GetCanvas53.Visibility = Windows.Visibility.Hidden
            GetCanvas67.Visibility = Windows.Visibility.Hidden
            GetCardBorder3.Visibility = Windows.Visibility.Visible
            GetPanelCanvas14.Visibility = Windows.Visibility.Hidden
            GetCanvas04.Visibility = Windows.Visibility.Hidden
            GetPriceLabel20.Visibility = Windows.Visibility.Hidden
            GetPriceLabel21.Visibility = Windows.Visibility.Hidden
            GetPriceLabel22.Visibility = Windows.Visibility.Hidden
            GetCanvas33.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

End Class
