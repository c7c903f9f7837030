' Keeps a set of numbered booking slots and several stacked canvases of the tour-booking control
' in step with the user's clicks. Each slot button takes the city chosen in CourseList, or during
' a restore the name already held in BookingNames, and puts it on a slot label. It then looks that
' name up in RecordStore's city arrays and fills the same index of BookingGroups, BookingStatuses
' and BookingNames from the first matching row. The view buttons switch which of nine canvases is
' visible, the list buttons move cities between listBox05 and listBox07 with a cap of two, and the
' navigation buttons hand a target to RecordStore. Every handler first sets the thread culture to
' de-DE and sends exceptions raised inside its Try block to ScoreHelpers.WriteErrorLog instead of
' letting them escape.
Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Clicking BSel12 fills slot index 11 and shows the name on TourLabel12. The button, label and
    ''' index numbers differ from each other, so keep all three matched when copying this handler.
    ''' </summary>
    Private Sub SelectSlot11Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSel12.Click
        ' The culture set here stays on the UI thread after the handler returns, so it also
        ' governs formatting and comparisons done by later code on that thread. Passing True lets
        ' the user's own regional overrides apply.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)

        Dim i1 As Integer = 0

        ' SelectedItem is converted to String implicitly here, before the Try, so a failed
        ' conversion is not caught by this handler's Catch. With no selection, cityName is
        ' Nothing.
        Dim cityName As String = CourseList.SelectedItem

        Try

            ' While restoring, the slot's stored name replaces the list selection, so a saved
            ' booking can be redrawn without anything selected in CourseList.
            If _isRestoring = True Then
                cityName = BookingNames(11)
            End If

            ' The comparison binds first, so this reads as (cityName IsNot Nothing) Or
            ' _isRestoring. During a restore the label is therefore written even when the stored
            ' name is Nothing.
            If cityName Is Nothing = False Or _isRestoring = True Then
                ' The label takes the new name before the lookup. If no row matches, the label
                ' shows that name while the three arrays keep whatever this slot held before.
                TourLabel12.Content = cityName
                ' Scans rows 0 through 2000 inclusive, 2001 in all. VB string equality treats
                ' Nothing and the empty string as equal, so a restored Nothing name matches the
                ' first row whose city is empty or Nothing, if any. Example: if "Bonn" sits at
                ' rows 7 and 40, the slot is filled from row 7 only, because Exit For stops at the
                ' first hit.
                For i1 = 0 To 2000
                    If RecordStore.City_Array(i1) = cityName Then

                        ' _matchCount grows by one per successful lookup in any slot handler and
                        ' is never lowered here, so selecting the same slot again counts again.
                        _matchCount += 1
                        ' All three values are read at the same row index, so the slot's group,
                        ' status and name come from one row of RecordStore's parallel arrays.
                        BookingGroups(11) = RecordStore.Country_ID_Array(i1)
                        BookingStatuses(11) = RecordStore.City_History_ID_Array(i1)
                        ' Writes the name back from the matched row, so on a restore the stored
                        ' value is replaced by the store's copy.
                        BookingNames(11) = RecordStore.City_Array(i1)

                        Exit For
                    End If
                Next
            End If

            ' An empty label, or one whose content is Nothing, blanks all three entries of the
            ' slot.
            If CStr(TourLabel12.Content) = String.Empty Then
                BookingGroups(11) = String.Empty
                BookingStatuses(11) = String.Empty
                BookingNames(11) = String.Empty
            End If
        Catch ex As Exception
            ' The message and full ToString are logged and the exception is swallowed, leaving the
            ' slot arrays and label in whatever state they had reached.
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            ' Assigning Nothing resets the integer to 0 and the string to Nothing. Both are locals
            ' that end with the method, so no shared state changes.
            i1 = Nothing
            cityName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clicking BSel13 fills slot index 12 and shows the name on TourLabel13.
    ''' </summary>
    Private Sub SelectSlot12Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSel13.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)

        Dim i2 As Integer = 0

        Dim cityName As String = CourseList.SelectedItem

        Try
            If _isRestoring = True Then
                cityName = BookingNames(12)
            End If

            If cityName Is Nothing = False Or _isRestoring = True Then
                TourLabel13.Content = cityName
                For i2 = 0 To 2000
                    If RecordStore.City_Array(i2) = cityName Then

                        _matchCount += 1
                        BookingGroups(12) = RecordStore.Country_ID_Array(i2)
                        BookingStatuses(12) = RecordStore.City_History_ID_Array(i2)
                        BookingNames(12) = RecordStore.City_Array(i2)

                        Exit For
                    End If
                Next
            End If

            ' This tests the label rather than cityName. Clicking with nothing selected and no
            ' restore leaves the label as it was, and if that label is empty the slot is blanked
            ' again.
            If CStr(TourLabel13.Content) = String.Empty Then
                BookingGroups(12) = String.Empty
                BookingStatuses(12) = String.Empty
                BookingNames(12) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i2 = Nothing
            cityName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clicking BSel14 fills slot index 13 and shows the name on TourLabel14.
    ''' </summary>
    Private Sub SelectSlot13Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSel14.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)

        Dim i3 As Integer = 0

        Dim cityName As String = CourseList.SelectedItem

        Try
            If _isRestoring = True Then
                cityName = BookingNames(13)
            End If

            If cityName Is Nothing = False Or _isRestoring = True Then
                TourLabel14.Content = cityName
                For i3 = 0 To 2000
                    If RecordStore.City_Array(i3) = cityName Then

                        _matchCount += 1
                        BookingGroups(13) = RecordStore.Country_ID_Array(i3)
                        BookingStatuses(13) = RecordStore.City_History_ID_Array(i3)
                        BookingNames(13) = RecordStore.City_Array(i3)

                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel14.Content) = String.Empty Then
                BookingGroups(13) = String.Empty
                BookingStatuses(13) = String.Empty
                BookingNames(13) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i3 = Nothing
            cityName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clicking BSel15 fills slot index 14 and shows the name on TourLabel15.
    ''' </summary>
    Private Sub SelectSlot14Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSel15.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)

        Dim i4 As Integer = 0

        Dim cityName As String = CourseList.SelectedItem

        Try
            If _isRestoring = True Then
                cityName = BookingNames(14)
            End If

            If cityName Is Nothing = False Or _isRestoring = True Then
                TourLabel15.Content = cityName
                For i4 = 0 To 2000
                    If RecordStore.City_Array(i4) = cityName Then

                        _matchCount += 1
                        BookingGroups(14) = RecordStore.Country_ID_Array(i4)
                        BookingStatuses(14) = RecordStore.City_History_ID_Array(i4)
                        BookingNames(14) = RecordStore.City_Array(i4)

                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel15.Content) = String.Empty Then
                BookingGroups(14) = String.Empty
                BookingStatuses(14) = String.Empty
                BookingNames(14) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i4 = Nothing
            cityName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clicking BSel16 fills slot index 15 and shows the name on TourLabel16.
    ''' </summary>
    Private Sub SelectSlot15Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSel16.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)

        Dim i5 As Integer = 0

        Dim cityName As String = CourseList.SelectedItem

        Try
            If _isRestoring = True Then
                cityName = BookingNames(15)
            End If

            If cityName Is Nothing = False Or _isRestoring = True Then
                TourLabel16.Content = cityName
                For i5 = 0 To 2000
                    If RecordStore.City_Array(i5) = cityName Then

                        _matchCount += 1
                        BookingGroups(15) = RecordStore.Country_ID_Array(i5)
                        BookingStatuses(15) = RecordStore.City_History_ID_Array(i5)
                        BookingNames(15) = RecordStore.City_Array(i5)

                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel16.Content) = String.Empty Then
                BookingGroups(15) = String.Empty
                BookingStatuses(15) = String.Empty
                BookingNames(15) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i5 = Nothing
            cityName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clicking BSel17 fills slot index 16, but the name goes on TourLabel11, out of the numbering
    ''' used by the earlier handlers. Any change to the label must be made both here and in the
    ''' empty-label check below.
    ''' </summary>
    Private Sub SelectSlot16Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSel17.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)

        Dim i6 As Integer = 0

        Dim cityName As String = CourseList.SelectedItem

        Try
            If _isRestoring = True Then
                cityName = BookingNames(16)
            End If

            If cityName Is Nothing = False Or _isRestoring = True Then
                ' The write and the later empty-label check both use TourLabel11, so this slot is
                ' blanked according to that label.
                TourLabel11.Content = cityName
                For i6 = 0 To 2000
                    If RecordStore.City_Array(i6) = cityName Then

                        _matchCount += 1
                        BookingGroups(16) = RecordStore.Country_ID_Array(i6)
                        BookingStatuses(16) = RecordStore.City_History_ID_Array(i6)
                        BookingNames(16) = RecordStore.City_Array(i6)

                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel11.Content) = String.Empty Then
                BookingGroups(16) = String.Empty
                BookingStatuses(16) = String.Empty
                BookingNames(16) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i6 = Nothing
            cityName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clicking BSel18 fills slot index 17 and shows the name on TourLabel09.
    ''' </summary>
    Private Sub SelectSlot17Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSel18.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)

        Dim i7 As Integer = 0

        Dim cityName As String = CourseList.SelectedItem

        Try
            If _isRestoring = True Then
                cityName = BookingNames(17)
            End If

            If cityName Is Nothing = False Or _isRestoring = True Then
                ' The empty-label check below reads TourLabel09 too, so the label written here
                ' decides whether slot 17 is blanked.
                TourLabel09.Content = cityName
                For i7 = 0 To 2000
                    If RecordStore.City_Array(i7) = cityName Then

                        _matchCount += 1
                        BookingGroups(17) = RecordStore.Country_ID_Array(i7)
                        BookingStatuses(17) = RecordStore.City_History_ID_Array(i7)
                        BookingNames(17) = RecordStore.City_Array(i7)

                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel09.Content) = String.Empty Then
                BookingGroups(17) = String.Empty
                BookingStatuses(17) = String.Empty
                BookingNames(17) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i7 = Nothing
            cityName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clicking BSel19 fills slot index 18 and shows the name on TourLabel10.
    ''' </summary>
    Private Sub SelectSlot18Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSel19.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)

        Dim i8 As Integer = 0

        Dim cityName As String = CourseList.SelectedItem

        Try
            If _isRestoring = True Then
                cityName = BookingNames(18)
            End If

            If cityName Is Nothing = False Or _isRestoring = True Then
                TourLabel10.Content = cityName
                For i8 = 0 To 2000
                    If RecordStore.City_Array(i8) = cityName Then

                        _matchCount += 1
                        BookingGroups(18) = RecordStore.Country_ID_Array(i8)
                        BookingStatuses(18) = RecordStore.City_History_ID_Array(i8)
                        BookingNames(18) = RecordStore.City_Array(i8)

                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel10.Content) = String.Empty Then
                BookingGroups(18) = String.Empty
                BookingStatuses(18) = String.Empty
                BookingNames(18) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i8 = Nothing
            cityName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clicking BSel20 fills slot index 19 and shows the name on TourLabel08.
    ''' </summary>
    Private Sub SelectSlot19Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSel20.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)

        Dim i9 As Integer = 0

        Dim cityName As String = CourseList.SelectedItem

        Try
            If _isRestoring = True Then
                cityName = BookingNames(19)
            End If

            If cityName Is Nothing = False Or _isRestoring = True Then
                ' TourLabel08 is both written here and tested below, so slot 19's blanking follows
                ' this label.
                TourLabel08.Content = cityName
                For i9 = 0 To 2000
                    If RecordStore.City_Array(i9) = cityName Then

                        _matchCount += 1
                        BookingGroups(19) = RecordStore.Country_ID_Array(i9)
                        BookingStatuses(19) = RecordStore.City_History_ID_Array(i9)
                        BookingNames(19) = RecordStore.City_Array(i9)

                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel08.Content) = String.Empty Then
                BookingGroups(19) = String.Empty
                BookingStatuses(19) = String.Empty
                BookingNames(19) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i9 = Nothing
            cityName = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Requests navigation by setting a shared target and a pending flag on RecordStore, rather
    ''' than switching views inside this control.
    ''' </summary>
    Private Sub NavigateHomeClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bClose1.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        Try
            ' The target is whatever StringDecoder returns for this fixed number. It is written
            ' before NavigationPending is raised, so the target is already in place once the flag
            ' is True.
            RecordStore.NavigationTarget = StringDecoder.GetString(1203310405)
            RecordStore.NavigationPending = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Leaves only PanelCanvas14 visible among the nine canvases this control toggles.
    ''' ShowTourSummaryView and ShowTourDetailView set the same nine, so a canvas added to one must
    ''' be added to all three to keep exactly one of them visible.
    ''' </summary>
    Private Sub ShowTourSelectionView(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bGoBack5.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        Try
            canvas53.Visibility = System.Windows.Visibility.Hidden
            canvas67.Visibility = System.Windows.Visibility.Hidden
            PanelCanvas3.Visibility = System.Windows.Visibility.Hidden
            PanelCanvas14.Visibility = System.Windows.Visibility.Visible
            canvas04.Visibility = System.Windows.Visibility.Hidden
            CanvasControl12.Visibility = System.Windows.Visibility.Hidden
            CanvasControl31.Visibility = System.Windows.Visibility.Hidden
            TourDetailCanvas.Visibility = System.Windows.Visibility.Hidden
            canvas33.Visibility = System.Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' label412 is filled before the canvases switch, so the summary shows the current cities when
    ''' CanvasControl12 appears.
    ''' </summary>
    Private Sub ShowTourSummaryView(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bnext6.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        Try
            ' listBox07 holds at most two entries through AddTourToList. One entry is shown as is,
            ' and two are joined with the string StringDecoder returns for this number placed
            ' between them. With zero entries, label412 keeps its previous content.
            If listBox07.Items.Count = 1 Then
                label412.Content = listBox07.Items(0)
            ElseIf listBox07.Items.Count = 2 Then
                label412.Content = CStr(listBox07.Items(0)) & StringDecoder.GetString(1203336514) & CStr(listBox07.Items(1))
            End If
            canvas53.Visibility = System.Windows.Visibility.Hidden
            canvas67.Visibility = System.Windows.Visibility.Hidden
            PanelCanvas3.Visibility = System.Windows.Visibility.Hidden
            PanelCanvas14.Visibility = System.Windows.Visibility.Hidden
            canvas04.Visibility = System.Windows.Visibility.Hidden
            CanvasControl12.Visibility = System.Windows.Visibility.Visible
            CanvasControl31.Visibility = System.Windows.Visibility.Hidden
            TourDetailCanvas.Visibility = System.Windows.Visibility.Hidden
            canvas33.Visibility = System.Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Moves the city selected in listBox05 into listBox07, clears the eight detail labels, and
    ''' rebuilds PassengerNames from listBox07.
    ''' </summary>
    Private Sub AddTourToList(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bSupAdd.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        Dim i As Integer = 0
        Try
            ' The check runs before the add, so listBox07 never grows past two entries here. The
            ' copy loop below therefore writes at most indices 0 and 1.
            If listBox07.Items.Count >= 2 Then
                MsgBox("Please select maximum two (2) cities")
            Else
                listBox07.Items.Add(listBox05.SelectedItem)
                ' Remove takes out the first item equal to SelectedItem, which is the selected one
                ' unless listBox05 holds duplicates.
                listBox05.Items.Remove(listBox05.SelectedItem)

                'Cleans everything
                label182.Content = String.Empty
                label192.Content = String.Empty
                label262.Content = String.Empty
                label202.Content = String.Empty
                label212.Content = String.Empty
                label222.Content = String.Empty
                label232.Content = String.Empty
                label242.Content = String.Empty

                ' Both entries are cleared first so a list shorter than two leaves no old name
                ' behind. Example: listBox07 holding "A" and then "B" after this click gives
                ' PassengerNames(0) = "A" and PassengerNames(1) = "B".
                PassengerNames(0) = String.Empty
                PassengerNames(1) = String.Empty
                For i = 0 To listBox07.Items.Count - 1
                    ' Each item is an Object assigned to a String element by implicit conversion.
                    PassengerNames(i) = listBox07.Items(i)
                Next
            End If


        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Moves the item selected in listBox07 back to the end of listBox05.
    ''' </summary>
    Private Sub RemoveTourFromList(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bSupRemove.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        ' SelectedIndex is -1 when nothing is selected. Items.Item(-1) then throws, and the Catch
        ' logs it before either list changes.
        Dim i As Integer = listBox07.SelectedIndex
        Try

            listBox05.Items.Add(listBox07.Items.Item(i))
            ' Removal is by value, so with duplicate entries the first equal item goes, which need
            ' not be the one at index i.
            listBox07.Items.Remove(listBox07.Items.Item(i))
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
            i = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Does the same as NavigateHomeClick, so bBack2 and bClose1 lead to the same target.
    ''' </summary>
    Private Sub NavigateBackClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bBack2.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        Try
            RecordStore.NavigationTarget = StringDecoder.GetString(1203310405)
            ' The pending flag is raised only after the target is set, in the same order as
            ' NavigateHomeClick.
            RecordStore.NavigationPending = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Leaves TourDetailCanvas as the only visible one of the nine canvases, using the same set as
    ''' the other two view handlers.
    ''' </summary>
    Private Sub ShowTourDetailView(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bGoback6.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        Try
            canvas53.Visibility = System.Windows.Visibility.Hidden
            canvas67.Visibility = System.Windows.Visibility.Hidden
            PanelCanvas3.Visibility = System.Windows.Visibility.Hidden
            PanelCanvas14.Visibility = System.Windows.Visibility.Hidden
            canvas04.Visibility = System.Windows.Visibility.Hidden
            CanvasControl12.Visibility = System.Windows.Visibility.Hidden
            CanvasControl31.Visibility = System.Windows.Visibility.Hidden
            TourDetailCanvas.Visibility = System.Windows.Visibility.Visible
            canvas33.Visibility = System.Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Type Of Error Occured: " + ex.Message + vbNewLine + "More Info: " + ex.ToString)
        Finally
        End Try
    End Sub

End Class
