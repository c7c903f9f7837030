' Event handlers for a WPF tour-booking control that switch which of the nine stacked panels
' stp_Row1 to stp_Row9 is visible, fill hotel detail labels from parallel arrays in RecordStore,
' and record combo box and check box choices in fields of the class. Each handler first sets the
' thread culture to vi-VN, and most wrap their work in Try with errors sent to
' ScoreHelpers.WriteErrorLog. Four close buttons request navigation by writing
' RecordStore.NavigationTarget and then NavigationPending. ValidateAndSubmitFilters checks
' selections against the service totals before copying those totals into cost fields and running
' two calculations. TourIndex, BaseCost and the option flags are shared with the rest of the
' class.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_BookTour
    Inherits UserControl

    ''' <summary>
    ''' Shows only stp_Row2 and hides the other eight. Each panel handler in this file sets all nine
    ''' rows, so exactly one is visible afterwards, whatever was showing before. Rows are set to
    ''' Hidden, not Collapsed, so hidden panels keep their layout space.
    ''' </summary>
    Private Sub ShowCoursePanel(sender As Object, e As RoutedEventArgs) Handles ShowCoursePanelButton.Click
        ' The culture is set on the current thread, which for a routed event is the UI thread, so
        ' it stays vi-VN after the handler returns and also affects later culture-sensitive
        ' formatting there. Passing True lets user overrides from the system settings apply. Every
        ' handler in the file repeats these two lines first.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            ' Stack Panel Master Size
            stp_Row1.Visibility = Windows.Visibility.Hidden
            stp_Row2.Visibility = Windows.Visibility.Visible
            stp_Row3.Visibility = Windows.Visibility.Hidden
            stp_Row4.Visibility = Windows.Visibility.Hidden
            stp_Row5.Visibility = Windows.Visibility.Hidden
            stp_Row6.Visibility = Windows.Visibility.Hidden
            stp_Row7.Visibility = Windows.Visibility.Hidden
            stp_Row8.Visibility = Windows.Visibility.Hidden
            stp_Row9.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ' The exception is logged and swallowed, so a failure partway through leaves the
            ' panels partly switched and the user sees no message. The same catch pattern recurs
            ' in most handlers below.
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Requests navigation instead of navigating itself: the key from StringDecoder.GetString goes
    ''' into RecordStore.NavigationTarget and the pending flag is raised for another part of the
    ''' program to act on.
    ''' </summary>
    Private Sub ResetSessionFirst(sender As Object, e As RoutedEventArgs) Handles bClose5.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            'Back
            RecordStore.NavigationTarget = StringDecoder.GetString(1203310405)
            ' The target is set before the flag the main window reads. The three other ResetSession handlers write
            ' the same key and flag, so change all four together.
            RecordStore.NavigationPending = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every cbx_Hotel1 selection change together with ApplyFirstSelection, which handles
    ''' the same event. The two handlers touch different state, so neither depends on the other
    ''' running first.
    ''' </summary>
    Private Sub ShowSelectedItemDetails(sender As Object, e As SelectionChangedEventArgs) Handles cbx_Hotel1.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Dim hotelIndex As Integer = 0

        Try
            'Clear data for label when change data in combobox
            lb_Hotel1.Content = String.Empty
            lb_Row1Hotel1.Content = String.Empty
            lb_Row1Hotel1SoLuong.Content = String.Empty
            lb_Row2Hotel1.Content = String.Empty
            lb_Row3Hotel1.Content = String.Empty
            lb_Row4Hotel1.Content = String.Empty

            'Load thong tin
            hotelIndex = 0
            ' The scan covers indices 0 to 25, so RecordStore.laHotel must have at least 26 slots,
            ' and the laR arrays are read at the matched index as parallel arrays. An index past
            ' an array's end throws inside the Try, and only the log records it.
            Do While hotelIndex <= 25
                ' Is compares references, not text, so the combo box items must be the very
                ' objects stored in laHotel; an equal string held in a different instance does not
                ' match. When the selection is cleared, SelectedItem is Nothing and matches the
                ' first laHotel slot that is also Nothing, if there is one.
                If cbx_Hotel1.SelectedItem Is RecordStore.laHotel(hotelIndex) Then
                    lb_Hotel1.Content = RecordStore.laHotel(hotelIndex)
                    lb_Row1Hotel1.Content = ScoreHelpers.FormatNumber(RecordStore.laR11(hotelIndex))
                    ' The room count is concatenated as text with the suffix " phòng", so a
                    ' laR11SL value of 3 shows as "3 phòng".
                    lb_Row1Hotel1SoLuong.Content = RecordStore.laR11SL(hotelIndex) & " phòng"
                    lb_Row2Hotel1.Content = ScoreHelpers.FormatNumber(RecordStore.laR21(hotelIndex))
                    lb_Row3Hotel1.Content = RecordStore.laR41(hotelIndex)
                    lb_Row4Hotel1.Content = RecordStore.laR31(hotelIndex)
                    ' Exit Sub leaves at the first match, so with duplicate references the lowest
                    ' index supplies the labels, and the Finally block still runs. When nothing
                    ' matches, the loop ends with hotelIndex at 26 and the labels stay empty from
                    ' the clearing above.
                    Exit Sub
                Else
                    hotelIndex = hotelIndex + 1
                End If
            Loop

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
            'Reset
            hotelIndex = 0

        End Try

    End Sub

    ''' <summary>
    ''' Maps the first three positions of cbx_Hotel1 to fixed strings in SelectedDestination. Any
    ''' other index, including -1 after clearing, leaves the previous value in place. It goes by
    ''' list position, not by the laHotel match that ShowSelectedItemDetails uses.
    ''' </summary>
    Private Sub ApplyFirstSelection(sender As Object, e As SelectionChangedEventArgs) Handles cbx_Hotel1.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)
        Try
            ' The IsLoaded check skips selection events raised while the control is still being
            ' built, such as a SelectedIndex set in markup. The field therefore keeps its initial
            ' value until the user changes the choice after load.
            If Me.IsLoaded Then
                If cbx_Hotel1.SelectedIndex = 0 Then
                    SelectedDestination = "Hotel 1 sao"
                ElseIf cbx_Hotel1.SelectedIndex = 1 Then
                    SelectedDestination = "Hotel 3 sao"
                ElseIf cbx_Hotel1.SelectedIndex = 2 Then
                    SelectedDestination = "Hotel 5 sao"
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same index-to-string mapping as ApplyFirstSelection, applied to cbx_RoomHotel1 and
    ''' stored in CustomerEmail. Index 1, for example, stores "Hotel 3 sao", and index -1 or 3
    ''' changes nothing.
    ''' </summary>
    Private Sub ApplySecondSelection(sender As Object, e As SelectionChangedEventArgs) Handles cbx_RoomHotel1.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                If cbx_RoomHotel1.SelectedIndex = 0 Then
                    CustomerEmail = "Hotel 1 sao"
                ElseIf cbx_RoomHotel1.SelectedIndex = 1 Then
                    CustomerEmail = "Hotel 3 sao"
                ElseIf cbx_RoomHotel1.SelectedIndex = 2 Then
                    CustomerEmail = "Hotel 5 sao"
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Maps cbx_MealHotel1 positions 0 to 2 to three meal texts in CustomerName; other indices keep
    ''' the earlier value.
    ''' </summary>
    Private Sub ApplyThirdSelection(sender As Object, e As SelectionChangedEventArgs) Handles cbx_MealHotel1.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                If cbx_MealHotel1.SelectedIndex = 0 Then
                    CustomerName = "An toan"
                ElseIf cbx_MealHotel1.SelectedIndex = 1 Then
                    CustomerName = "Buffet"
                ElseIf cbx_MealHotel1.SelectedIndex = 2 Then
                    CustomerName = "An sang, trua, toi"
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The Checked and Unchecked pairs for CheckBoxControl44, 45 and 46 keep _firstOptionOn,
    ''' _hasSupport and _hasMerchandisers in step with the boxes. Because of the IsLoaded guard, a
    ''' box checked in markup before load does not set its flag, so a flag and its box can differ
    ''' until the user toggles the box.
    ''' </summary>
    Private Sub EnableFirstOption(sender As Object, e As RoutedEventArgs) Handles CheckBoxControl44.Checked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                _firstOptionOn = True
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub DisableFirstOption(sender As Object, e As RoutedEventArgs) Handles CheckBoxControl44.Unchecked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                _firstOptionOn = False
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub EnableSecondOption(sender As Object, e As RoutedEventArgs) Handles CheckBoxControl45.Checked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                _hasSupport = True
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub DisableSecondOption(sender As Object, e As RoutedEventArgs) Handles CheckBoxControl45.Unchecked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                _hasSupport = False
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub EnableThirdOption(sender As Object, e As RoutedEventArgs) Handles CheckBoxControl46.Checked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                _hasMerchandisers = True
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub DisableThirdOption(sender As Object, e As RoutedEventArgs) Handles CheckBoxControl46.Unchecked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                _hasMerchandisers = False
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Switches to stp_Row5 alone, using the same all-nine pattern as ShowCoursePanel.
    ''' </summary>
    Private Sub ShowDefaultPanels(sender As Object, e As RoutedEventArgs) Handles ShowDefaultPanelsButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            ' Stack Panel Master Size
            stp_Row1.Visibility = Windows.Visibility.Hidden
            stp_Row2.Visibility = Windows.Visibility.Hidden
            stp_Row3.Visibility = Windows.Visibility.Hidden
            stp_Row4.Visibility = Windows.Visibility.Hidden
            stp_Row5.Visibility = Windows.Visibility.Visible
            stp_Row6.Visibility = Windows.Visibility.Hidden
            stp_Row7.Visibility = Windows.Visibility.Hidden
            stp_Row8.Visibility = Windows.Visibility.Hidden
            stp_Row9.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Writes the same navigation key and flag as ResetSessionFirst, wired to bClose6.
    ''' </summary>
    Private Sub ResetSessionSecond(sender As Object, e As RoutedEventArgs) Handles bClose6.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            RecordStore.NavigationTarget = StringDecoder.GetString(1203310405)
            RecordStore.NavigationPending = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Records the list position of the chosen tour in TourIndex and then shows only stp_Row7.
    ''' Without a selection it shows a message and leaves TourIndex and the panels unchanged.
    ''' </summary>
    Private Sub LocateSelectedPlan(sender As Object, e As RoutedEventArgs) Handles LocateSelectedPlanButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Dim hotelIndex As Integer = 9999

        Try
            ' SelectedIndex is -1 when nothing is chosen, which routes to the message box in the
            ' Else branch.
            If cbx_Hotel1.SelectedIndex <> -1 Then
                hotelIndex = 0
                Do While hotelIndex <= 25
                    ' The same reference rule applies here. The scan stops on the first match, so
                    ' the earliest duplicate wins. When nothing matches, hotelIndex ends at 26, TourIndex
                    ' keeps its earlier value and the panels stay as they are.
                    If cbx_Hotel1.SelectedItem Is RecordStore.laHotel(hotelIndex) Then
                        TourIndex = hotelIndex
                        Exit Do
                    Else
                        hotelIndex = hotelIndex + 1
                    End If
                Loop

                ' For example, if the selected item is the object in laHotel(4), the loop stops
                ' with hotelIndex 4, TourIndex becomes 4 and this test passes.
                If hotelIndex <= 25 Then
                    ' Stack Panel Master Size
                    stp_Row1.Visibility = Windows.Visibility.Hidden
                    stp_Row2.Visibility = Windows.Visibility.Hidden
                    stp_Row3.Visibility = Windows.Visibility.Hidden
                    stp_Row4.Visibility = Windows.Visibility.Hidden
                    stp_Row5.Visibility = Windows.Visibility.Hidden
                    stp_Row6.Visibility = Windows.Visibility.Hidden
                    stp_Row7.Visibility = Windows.Visibility.Visible
                    stp_Row8.Visibility = Windows.Visibility.Hidden
                    stp_Row9.Visibility = Windows.Visibility.Hidden
                End If
            Else
                ' The message tells the user that no tour has been chosen and asks them to choose
                ' a specific one.
                MsgBox("Bạn chưa chọn tour" + vbCrLf +
                   "Vui lòng chọn 1 tour cụ thể")
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
            'Reset
            hotelIndex = 0
        End Try
    End Sub

    ''' <summary>
    ''' Shows only stp_Row6.
    ''' </summary>
    Private Sub ShowSecondaryPanels(sender As Object, e As RoutedEventArgs) Handles ShowSecondaryPanelsButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            ' Stack Panel Master Size
            stp_Row1.Visibility = Windows.Visibility.Hidden
            stp_Row2.Visibility = Windows.Visibility.Hidden
            stp_Row3.Visibility = Windows.Visibility.Hidden
            stp_Row4.Visibility = Windows.Visibility.Hidden
            stp_Row5.Visibility = Windows.Visibility.Hidden
            stp_Row6.Visibility = Windows.Visibility.Visible
            stp_Row7.Visibility = Windows.Visibility.Hidden
            stp_Row8.Visibility = Windows.Visibility.Hidden
            stp_Row9.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same key and flag as ResetSessionFirst, wired to bClose7; bClose8 below does the same.
    ''' </summary>
    Private Sub ResetSessionThird(sender As Object, e As RoutedEventArgs) Handles bClose7.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)
        Try
            RecordStore.NavigationTarget = StringDecoder.GetString(1203310405)
            RecordStore.NavigationPending = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub ResetSessionFourth(sender As Object, e As RoutedEventArgs) Handles bClose8.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            RecordStore.NavigationTarget = StringDecoder.GetString(1203310405)
            RecordStore.NavigationPending = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows only stp_Row7, the panel LocateSelectedPlan opens, but without checking a selection or
    ''' setting TourIndex.
    ''' </summary>
    Private Sub ShowTertiaryPanels(sender As Object, e As RoutedEventArgs) Handles ShowTertiaryPanelsButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            ' Stack Panel Master Size
            stp_Row1.Visibility = Windows.Visibility.Hidden
            stp_Row2.Visibility = Windows.Visibility.Hidden
            stp_Row3.Visibility = Windows.Visibility.Hidden
            stp_Row4.Visibility = Windows.Visibility.Hidden
            stp_Row5.Visibility = Windows.Visibility.Hidden
            stp_Row6.Visibility = Windows.Visibility.Hidden
            stp_Row7.Visibility = Windows.Visibility.Visible
            stp_Row8.Visibility = Windows.Visibility.Hidden
            stp_Row9.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub ResetAndShowPanels(sender As Object, e As RoutedEventArgs) Handles ResetAndShowPanelsButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            ' RefreshSummary runs before the switch to stp_Row9, so the summary is updated before
            ' the panel appears. If it throws, the Catch skips the visibility changes and the
            ' current panel stays visible.
            RefreshSummary()
            ' Stack Panel Master Size
            stp_Row1.Visibility = Windows.Visibility.Hidden
            stp_Row2.Visibility = Windows.Visibility.Hidden
            stp_Row3.Visibility = Windows.Visibility.Hidden
            stp_Row4.Visibility = Windows.Visibility.Hidden
            stp_Row5.Visibility = Windows.Visibility.Hidden
            stp_Row6.Visibility = Windows.Visibility.Hidden
            stp_Row7.Visibility = Windows.Visibility.Hidden
            stp_Row8.Visibility = Windows.Visibility.Hidden
            stp_Row9.Visibility = Windows.Visibility.Visible
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Checks that every service with a positive total has a choice, then shows stp_Row8 and copies
    ''' the totals into the cost fields. This handler has no Try, so an exception here, for instance
    ''' from the calculation calls, is not logged by this code and goes to the event's caller.
    ''' </summary>
    Private Sub ValidateAndSubmitFilters(sender As Object, e As RoutedEventArgs) Handles bFilterCapacity.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)
        ' filtersValid starts True, and each failed check only sets it to False. One unmet
        ' requirement is therefore enough to block the submit, and the checks after it cannot undo
        ' that.
        Dim filtersValid As Boolean = True

        ' A PenaltyTotal of zero or less skips the meal check. Above zero, it needs a selected
        ' cbx_MealHotel1 item whose text is not empty. DiscountTotal pairs with cbx_Hotel1 and
        ' DiscountAmount with cbx_RoomHotel1 in the same way below.
        If PenaltyTotal > 0 Then
            If cbx_MealHotel1.SelectedIndex <> -1 Then
                If cbx_MealHotel1.SelectedItem.ToString = "" Then
                    filtersValid = False
                End If
            Else
                filtersValid = False
            End If
        End If
        If DiscountTotal > 0 Then
            If cbx_Hotel1.SelectedIndex <> -1 Then
                If cbx_Hotel1.SelectedItem.ToString = "" Then
                    filtersValid = False
                End If
            Else
                filtersValid = False
            End If
        End If
        If DiscountAmount > 0 Then
            If cbx_RoomHotel1.SelectedIndex <> -1 Then
                If cbx_RoomHotel1.SelectedItem.ToString = "" Then
                    filtersValid = False
                End If
            Else
                filtersValid = False
            End If
        End If

        ' IsChecked is a nullable Boolean: comparing Nothing with False yields Nothing, which If
        ' treats as false, so an indeterminate box passes here like a checked one. For example,
        ' AdjustmentTotal 2 with cbx_Hotel2, cbx_RoomHotel2 and cbx_MealHotel2 all unchecked
        ' fails, while checking any one of them passes.
        If AdjustmentTotal > 0 AndAlso cbx_Hotel2.IsChecked = False Then
            If cbx_RoomHotel2.IsChecked = False Then
                If cbx_MealHotel2.IsChecked = False Then
                    filtersValid = False
                End If
            End If
        End If

        If filtersValid Then
            stp_Row1.Visibility = Windows.Visibility.Hidden
            stp_Row2.Visibility = Windows.Visibility.Hidden
            stp_Row3.Visibility = Windows.Visibility.Hidden
            stp_Row4.Visibility = Windows.Visibility.Hidden
            stp_Row5.Visibility = Windows.Visibility.Hidden
            stp_Row6.Visibility = Windows.Visibility.Hidden
            stp_Row7.Visibility = Windows.Visibility.Hidden
            stp_Row8.Visibility = Windows.Visibility.Visible
            stp_Row9.Visibility = Windows.Visibility.Hidden

            ' The four fields are assigned before CalculateCommissions and then CalculateRewards
            ' run, so those calls see the totals just validated if they read these fields.
            InsuranceCost = PenaltyTotal
            ServiceFees = AdjustmentTotal
            ExtraCharges = DiscountTotal
            TaxAmount = DiscountAmount
            CalculateCommissions()
            CalculateRewards()
        Else
            ' The message tells the user that no service has been chosen and asks them to pick the
            ' service type to add.
            MsgBox("Bạn chưa chọn dịch vụ" + vbCrLf +
                   "Vui lòng chọn loại dịch vụ muốn thêm vào")
        End If

    End Sub

    ''' <summary>
    ''' Each click adds 500000 to BaseCost and redisplays it in lb_Row1Hotel1Kids06Price; starting
    ''' from 0, two clicks give 1000000.
    ''' </summary>
    Private Sub IncreaseAmount(sender As Object, e As RoutedEventArgs) Handles IncreaseAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                BaseCost += 500000
                lb_Row1Hotel1Kids06Price.Content = ScoreHelpers.FormatNumber(BaseCost)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub DecreaseAmount(sender As Object, e As RoutedEventArgs) Handles DecreaseAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("vi-VN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("vi-VN", True)

        Try
            If Me.IsLoaded Then
                ' The guard keeps BaseCost from going below zero when it starts at zero or above:
                ' 1000000 drops to 500000, while 300000 stays 300000 because it is less than one
                ' step. The label is refreshed either way.
                If BaseCost >= 500000 Then
                    BaseCost -= 500000
                End If
                lb_Row1Hotel1Kids06Price.Content = ScoreHelpers.FormatNumber(BaseCost)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & ", more detail: " & ex.ToString)
        Finally
        End Try
    End Sub
End Class
