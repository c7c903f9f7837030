' Fills the empty slots of the shared _selectedDates array with tour dates when the automate-dates
' button is clicked, then shows the dates on a results panel. Candidate dates start a week past
' GameState.CurrentDate and are checked against entries 0 through 50 of AvailableDates. A
' candidate found there is passed over, and the next day is tried until a candidate is not found.
' Slot 0 is placed first, and each later slot is stepped forward from the slot before it, whether
' that slot was filled here or was already set. The first twenty slots are then written into
' labels, and other canvases are hidden so the results panel shows.
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

#Region "Global Vars"
#End Region

#Region "Peruse Book Trips"

    ''' <summary>
    ''' Nothing is changed unless the user answers Yes to the prompt. The number of slots to fill
    ''' comes from the up-down control's text, converted implicitly to an Integer. Zero or a
    ''' negative value skips the fill loop, so only the labels and panels are updated.
    ''' </summary>
    Private Sub CalculateTourDates(ByVal sender As System.Object, ByVal e As RoutedEventArgs) Handles bAutomateDates.Click
        ' The en-US culture makes the "/" in the MM/dd/yy format below print as a slash. It stays
        ' set on this thread after the handler returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0
        Dim OrderArray(20) As DateTime
        Dim datesSet As Integer = IntegerUpDownControl07.Text
        ' Both cursors start seven days past the game's current date. Slot 0 is stepped from
        ' firstDate and later slots are stepped from newDate.
        Dim firstDate As Date = GameState.CurrentDate.AddDays(7)
        Dim newDate As Date = GameState.CurrentDate.AddDays(7)
        Dim selectQuery As String = String.Empty
        Dim display As String = String.Empty
        Dim style As MsgBoxStyle = MsgBoxStyle.OkOnly
        Dim result As MsgBoxResult = Nothing
        Dim err0r As Boolean = False
        Dim dateIsFree As Boolean = False
        Dim availableIndex As Integer = 0
        Dim count As Integer = 0
        Dim countWeek As Integer = 0
        Try
            ' DefaultButton2 makes No the default, so pressing Enter leaves every slot and label
            ' as it was.
            style = CInt(MsgBoxStyle.YesNo) + CInt(MsgBoxStyle.Question) + CInt(MsgBoxStyle.DefaultButton2)
            result = MsgBox("Would you like to see the trips since last trip?", style, "Display Trips")

            If (result = MsgBoxResult.Yes) Then

                ' count is the step from the previous slot to the next candidate. It is three days
                ' until the first clash in this run, then one day. countWeek is the step used
                ' while searching for slot 0.
                count = 3
                countWeek = 1

                For i = 0 To datesSet - 1
                    ' Only empty slots (the default Date value) are filled. Slots already set are
                    ' kept, and later dates are stepped from them.
                    If (_selectedDates(i) = #12:00:00 AM#) Then
                        If (i = 0) Then
                            dateIsFree = False

                            ' The first date is searched a day at a time, starting one day past
                            ' firstDate. With a current date of June 1, the first candidate is
                            ' June 9.
                            Do While Not dateIsFree
                                ' If June 9 is found in AvailableDates, the inner scan exits early
                                ' and dateIsFree stays False. The next pass then tries June 10.
                                firstDate = firstDate.AddDays(countWeek)
                                availableIndex = 0
                                ' The scan reads indices 0 through 50 inclusive, so AvailableDates
                                ' needs at least 51 entries. A date counts as free only when index
                                ' 50 is passed without a match.
                                Do
                                    If Not (AvailableDates(availableIndex) = firstDate) Then
                                        If availableIndex = 50 Then
                                            dateIsFree = True
                                        End If
                                    Else
                                        If (AvailableDates(availableIndex) = firstDate) Then
                                            countWeek = 1
                                            Exit Do
                                        End If
                                    End If
                                    availableIndex += 1
                                Loop While availableIndex <= 50
                            Loop
                            ' newDate takes slot 0's date so that slot 1 is stepped from it.
                            _selectedDates(i) = firstDate
                            newDate = firstDate
                        Else
                            dateIsFree = False

                            Do While Not dateIsFree
                                ' For example, slot 0 on June 9 gives June 12 for slot 1 and June
                                ' 15 for slot 2. If June 12 is in AvailableDates, count becomes 1,
                                ' so slot 1 lands on June 13 if that is free. Slot 2 then tries
                                ' June 14.
                                newDate = newDate.AddDays(count)
                                availableIndex = 0
                                Do
                                    If Not (AvailableDates(availableIndex) = newDate) Then
                                        If availableIndex = 50 Then
                                            dateIsFree = True
                                        End If
                                    Else
                                        If (AvailableDates(availableIndex) = newDate) Then
                                            ' count is not set back to 3 afterwards. Every later
                                            ' slot in this run is therefore placed one day after
                                            ' the previous one.
                                            count = 1
                                            Exit Do
                                        End If
                                    End If
                                    availableIndex += 1
                                Loop While availableIndex <= 50
                            Loop
                            _selectedDates(i) = newDate
                        End If
                    Else
                        ' A slot that is already set becomes the base for the next empty slot. The
                        ' next date is stepped from this date rather than from the computed chain.
                        newDate = _selectedDates(i)
                    End If
                Next


                ' Slots 0 to 19 map in order to TourLabel26 through TourLabel45. An empty slot
                ' leaves its label's earlier content untouched. Slots past datesSet are shown too
                ' if they already hold a date.
                If Not (_selectedDates(0) = #12:00:00 AM#) Then
                    TourLabel26.Content = "Trip on " + _selectedDates(0).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(1) = #12:00:00 AM#) Then
                    TourLabel27.Content = "Trip on " + _selectedDates(1).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(2) = #12:00:00 AM#) Then
                    TourLabel28.Content = "Trip on " + _selectedDates(2).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(3) = #12:00:00 AM#) Then
                    TourLabel29.Content = "Trip on " + _selectedDates(3).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(4) = #12:00:00 AM#) Then
                    TourLabel30.Content = "Trip on " + _selectedDates(4).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(5) = #12:00:00 AM#) Then
                    TourLabel31.Content = "Trip on " + _selectedDates(5).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(6) = #12:00:00 AM#) Then
                    TourLabel32.Content = "Trip on " + _selectedDates(6).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(7) = #12:00:00 AM#) Then
                    TourLabel33.Content = "Trip on " + _selectedDates(7).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(8) = #12:00:00 AM#) Then
                    TourLabel34.Content = "Trip on " + _selectedDates(8).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(9) = #12:00:00 AM#) Then
                    TourLabel35.Content = "Trip on " + _selectedDates(9).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(10) = #12:00:00 AM#) Then
                    TourLabel36.Content = "Trip on " + _selectedDates(10).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(11) = #12:00:00 AM#) Then
                    TourLabel37.Content = "Trip on " + _selectedDates(11).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(12) = #12:00:00 AM#) Then
                    TourLabel38.Content = "Trip on " + _selectedDates(12).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(13) = #12:00:00 AM#) Then
                    TourLabel39.Content = "Trip on " + _selectedDates(13).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(14) = #12:00:00 AM#) Then
                    TourLabel40.Content = "Trip on " + _selectedDates(14).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(15) = #12:00:00 AM#) Then
                    TourLabel41.Content = "Trip on " + _selectedDates(15).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(16) = #12:00:00 AM#) Then
                    TourLabel42.Content = "Trip on " + _selectedDates(16).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(17) = #12:00:00 AM#) Then
                    TourLabel43.Content = "Trip on " + _selectedDates(17).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(18) = #12:00:00 AM#) Then
                    TourLabel44.Content = "Trip on " + _selectedDates(18).ToString("MM/dd/yy")
                End If

                If Not (_selectedDates(19) = #12:00:00 AM#) Then
                    TourLabel45.Content = "Trip on " + _selectedDates(19).ToString("MM/dd/yy")
                End If

                ' Only SetPanelCanvas14 is made visible, so the list of trip dates replaces the
                ' booking view.
                SetCanvas53.Visibility = Visibility.Hidden
                SetCanvas67.Visibility = Visibility.Hidden
                SetPanelCanvas3.Visibility = Visibility.Hidden
                SetPanelCanvas14.Visibility = Visibility.Visible
                SetCanvas04.Visibility = Visibility.Hidden
                CanvasControl12.Visibility = Visibility.Hidden
                CanvasControl31.Visibility = Visibility.Hidden
                BookingCanvas.Visibility = Visibility.Hidden
                SetCanvas33.Visibility = Visibility.Hidden

            End If
        Catch ex As Exception
            ' Any exception, such as an index outside _selectedDates or AvailableDates, is logged
            ' and the handler returns. Slots filled before the error keep their dates, and the
            ' labels are not updated.
            ErrorLogger.WriteErrorLog("MSG: " + ex.Message + "Caught Exception -> Exception: " + ex.ToString)
            Exit Sub
        Finally
            i = Nothing
            OrderArray = Nothing
            datesSet = Nothing
            firstDate = Nothing
            newDate = Nothing
            selectQuery = Nothing
            display = Nothing
            style = Nothing
            result = Nothing
            err0r = Nothing
            dateIsFree = Nothing
            availableIndex = Nothing
            count = Nothing
            countWeek = Nothing
        End Try
    End Sub

#End Region

End Class
