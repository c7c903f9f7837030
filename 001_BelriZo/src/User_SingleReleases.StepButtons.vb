' Click handlers for a WPF user control, each of which sets the thread's culture to en-GB and then
' validates input, runs a shared routine, or changes which controls are shown. Generate calls
' CalculateReleaseDates and reveals SlotCanvas16. The date-range submit calls LoadAllLists and
' reveals ActionButton2. Refresh and shift-back redraw through UpdateReleaseSchedule(StartDate2),
' which reads the shared DayCount field. Reset only toggles visibility. Every handler catches
' exceptions and passes them to ScoreHelpers.WriteErrorLog, so failures never reach the user.
Imports System.Runtime.InteropServices
Imports MySql.Data
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Data.SqlClient

Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl



    ''' <summary>
    ''' All four selection boxes must have a selection before anything is calculated. CStr of a
    ''' missing selection yields Nothing, and VB string comparison treats Nothing as equal to
    ''' String.Empty, so an unselected box fails the check.
    ''' </summary>
    Private Sub OnGenerateClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles GenerateButton.Click

        ' The culture is set before any work so that dates formatted or parsed further down on
        ' this thread follow en-GB day/month order.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-GB", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-GB", True)

        Try
            If CStr(GroupMaterialBox.SelectedItem) <> String.Empty And CStr(SlotCanvas32.SelectedItem) <> String.Empty Then

                If CStr(SlotCanvas35.SelectedItem) <> String.Empty And CStr(SlotCanvas38.SelectedItem) <> String.Empty Then


                    ' The visibility changes come after the calculation, so if
                    ' CalculateReleaseDates throws, the catch skips them and the view stays as it
                    ' was.
                    CalculateReleaseDates()
                    ItemList1.Visibility = Windows.Visibility.Hidden
                    ItemList2.Visibility = Windows.Visibility.Hidden
                    ActionButton4.Visibility = Windows.Visibility.Hidden
                    SlotCanvas16.Visibility = Windows.Visibility.Visible
                    DetailButton.Visibility = Windows.Visibility.Hidden
                    ActionButton67.Visibility = Windows.Visibility.Hidden
                    ActionButton73.Visibility = Windows.Visibility.Hidden
                    CoverImage14.Visibility = Windows.Visibility.Hidden
                    ActionButton2.Visibility = Windows.Visibility.Hidden
                    ActionButton3.Visibility = Windows.Visibility.Hidden

                Else

                    ' Both failed checks show the same message, so the user cannot tell which of
                    ' the boxes was left empty.
                    MsgBox("Please fill any one student class detail", MsgBoxStyle.OkOnly)

                End If
            Else
                MsgBox("Please fill any one student class detail", MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception

            ' The exception is only logged and no message is shown, so a failed calculation looks
            ' to the user like nothing happened.
            ScoreHelpers.WriteErrorLog(ex.Message & vbCrLf & ex.ToString)

        Finally

        End Try
    End Sub

    Private Sub OnDateRangeSubmitClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles DateRangeSubmitButton.Click

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-GB", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-GB", True)

        ' flag3 starts True and is cleared by any of the four date checks that fails, so
        ' LoadAllLists runs only when every date has been set.
        Dim flag3 As Boolean = True
        Try
            ' For a Date, Nothing is the default value (midnight, 1 January year 1), so a date
            ' that was never assigned counts as unfilled.
            If EndDate <> Nothing And EndDate <> Nothing Then
            Else
                flag3 = False
            End If
            If StartDate <> Nothing And StartDate <> Nothing Then
            Else
                flag3 = False
            End If
            If _dateStart <> Nothing And _dateStart <> Nothing Then
            Else
                flag3 = False
            End If
            If _dateEnd <> Nothing And _dateEnd <> Nothing Then
            Else
                flag3 = False
            End If
            If flag3 = True Then


                ' The lists are loaded before the controls are switched, so an exception in
                ' LoadAllLists leaves the current view unchanged.
                LoadAllLists()
                ItemList1.Visibility = Windows.Visibility.Hidden
                ItemList2.Visibility = Windows.Visibility.Hidden
                ActionButton4.Visibility = Windows.Visibility.Hidden
                SlotCanvas16.Visibility = Windows.Visibility.Hidden
                DetailButton.Visibility = Windows.Visibility.Hidden
                ActionButton2.Visibility = Windows.Visibility.Visible
                ActionButton67.Visibility = Windows.Visibility.Hidden
                ActionButton73.Visibility = Windows.Visibility.Hidden
                CoverImage14.Visibility = Windows.Visibility.Hidden
                ActionButton3.Visibility = Windows.Visibility.Hidden


            Else
                MsgBox("Please fill atleast 1 fix dates in constent", MsgBoxStyle.OkOnly)
            End If


        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(ex.Message & vbCrLf & ex.ToString)
        Finally
            flag3 = False
        End Try

    End Sub

    Private Sub OnRefreshClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RefreshButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-GB", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-GB", True)
        Try
            ' Redraws the schedule with the current StartDate2 and whatever DayCount holds,
            ' without changing the offset.
            UpdateReleaseSchedule(StartDate2)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(ex.Message & vbCrLf & ex.ToString())
        Finally

        End Try

    End Sub

    Private Sub OnShiftBackClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ShiftBackButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-GB", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-GB", True)
        Try
            ' Each click moves the offset back 60 before redrawing, e.g. 0 becomes -60 and then
            ' -120. No lower bound is checked here.
            DayCount = DayCount - 60
            UpdateReleaseSchedule(StartDate2)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(ex.Message & vbCrLf & ex.ToString())
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Returns the view to a state where ActionButton73 is the only control shown among those
    ''' listed. No data is reloaded and the date fields keep their values.
    ''' </summary>
    Private Sub OnResetViewClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ResetViewButton.Click

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-GB", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-GB", True)

        Try
            ' SlotCanvas16 and ActionButton2, shown by the other two handlers, are hidden here, so
            ' either step can be undone.
            ItemList1.Visibility = Windows.Visibility.Hidden
            ItemList2.Visibility = Windows.Visibility.Hidden
            ActionButton4.Visibility = Windows.Visibility.Hidden
            SlotCanvas16.Visibility = Windows.Visibility.Hidden
            DetailButton.Visibility = Windows.Visibility.Hidden
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Visible
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ActionButton2.Visibility = Windows.Visibility.Hidden
            ActionButton3.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(ex.Message & vbCrLf & ex.ToString)

        Finally

        End Try

    End Sub

End Class
