' Handles clicks for a row of release-date buttons and a filter-confirm button on a WPF user
' control. Each of the seventeen date handlers, numbered 13 to 29, reads its own slot of
' _releaseDates and formats it with one StringDecoder pattern. It compares the result with two
' StringDecoder strings to decide whether that date starts the range or ends it, and shows the
' chosen date in InfoLabel16 or InfoLabel172. ApplyFilter checks the selections in CoverImage14
' and ItemList1, then hides the selection controls and shows ActionButton4. Every handler first
' sets the thread's culture and UI culture, and sends any exception to ScoreHelpers.WriteErrorLog
' instead of letting it escape.
Imports System.Globalization
Imports System.Threading
Imports System.Windows

Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl


#Region "DateChanged"
    ''' <summary>
    ''' Click handler for SelectRelease13Button that works only on element 13 of _releaseDates, so
    ''' _releaseDates must hold at least 14 entries; otherwise the index throws and the catch below
    ''' only logs it. The parameters e and [as] carry the sender and the routed event data, and
    ''' neither is read.
    ''' </summary>
    Private Sub SelectRelease13(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease13Button.Click

        ' Both culture lines run before any formatting, so the ToString calls below use the
        ' culture named by StringDecoder and not whatever the thread had before. The change is not
        ' undone when the handler returns, so later code on this thread keeps it. The argument
        ' True lets the user's system overrides apply to that culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' The formatted date is compared as text, so a match depends on the exact string the
            ' pattern produces under the culture set above. The start test comes first: when it
            ' matches, the ElseIf is never evaluated. When neither value matches, no field or
            ' label changes.
            If _releaseDates(13).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                ' The start branch collapses the range to one date: StartDate, _dateEnd and
                ' _dateStart all take element 13, so any earlier value of _dateEnd is replaced.
                StartDate = _releaseDates(13)
                _dateEnd = _releaseDates(13)
                _dateStart = _releaseDates(13)
                ' InfoLabel16 shows the start date with a second StringDecoder pattern, which is
                ' separate from the pattern used for the comparison above.
                InfoLabel16.Content = _releaseDates(13).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(13).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' The end branch sets only EndDate. _dateEnd and _dateStart keep what the last
                ' start click wrote, so _dateEnd and EndDate can hold different dates until the
                ' next start click.
                EndDate = _releaseDates(13)
                ' InfoLabel172 gets the end date in the same display pattern that InfoLabel16
                ' uses.
                InfoLabel172.Content = _releaseDates(13).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ' Any exception, including an index past the end of _releaseDates, is logged as a
            ' StringDecoder prefix, the message, a StringDecoder separator and the full exception
            ' text. The click then ends, and any assignment made before the failing line stays in
            ' place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as SelectRelease13, bound to SelectRelease14Button and element 14. The index is
    ''' written out literally in all eight places it is used, so a copy made for another button must
    ''' change all eight together.
    ''' </summary>
    Private Sub SelectRelease14(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease14Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(14).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(14)
                _dateEnd = _releaseDates(14)
                _dateStart = _releaseDates(14)
                InfoLabel16.Content = _releaseDates(14).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(14).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(14)
                InfoLabel172.Content = _releaseDates(14).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub SelectRelease15(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease15Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' For element 15, ToString runs with the comparison pattern up to twice: once for the
            ' start test and, if that fails, again for the end test.
            If _releaseDates(15).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(15)
                _dateEnd = _releaseDates(15)
                _dateStart = _releaseDates(15)
                InfoLabel16.Content = _releaseDates(15).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(15).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(15)
                InfoLabel172.Content = _releaseDates(15).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Handles SelectRelease16Button for element 16. All these handlers share StartDate, EndDate,
    ''' _dateStart and _dateEnd, so the result of a run of clicks depends on their order. A start
    ''' click after an end click resets _dateEnd, while an end click after a start click leaves
    ''' _dateStart and _dateEnd unchanged.
    ''' </summary>
    Private Sub SelectRelease16(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease16Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(16).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(16)
                _dateEnd = _releaseDates(16)
                _dateStart = _releaseDates(16)
                InfoLabel16.Content = _releaseDates(16).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(16).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(16)
                InfoLabel172.Content = _releaseDates(16).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub SelectRelease17(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease17Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(17).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(17)
                _dateEnd = _releaseDates(17)
                _dateStart = _releaseDates(17)
                ' Only the label for the chosen side is updated. Picking element 17 as a start
                ' leaves InfoLabel172 showing whatever end was chosen before.
                InfoLabel16.Content = _releaseDates(17).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(17).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(17)
                InfoLabel172.Content = _releaseDates(17).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Handles SelectRelease18Button for element 18. Clicking it twice in a row repeats the same
    ''' assignments and leaves the same state as a single click.
    ''' </summary>
    Private Sub SelectRelease18(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease18Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(18).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(18)
                _dateEnd = _releaseDates(18)
                _dateStart = _releaseDates(18)
                InfoLabel16.Content = _releaseDates(18).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(18).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(18)
                InfoLabel172.Content = _releaseDates(18).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub SelectRelease19(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease19Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Within this handler only CurrentCulture affects the ToString calls. CurrentUICulture is
        ' set here and stays in effect for other code that later runs on the same thread.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(19).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(19)
                _dateEnd = _releaseDates(19)
                _dateStart = _releaseDates(19)
                InfoLabel16.Content = _releaseDates(19).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(19).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(19)
                InfoLabel172.Content = _releaseDates(19).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub SelectRelease20(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease20Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Element 20: if its date formats to the start value, the three start fields take it.
            ' A date that matches neither value makes this click change nothing.
            If _releaseDates(20).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(20)
                _dateEnd = _releaseDates(20)
                _dateStart = _releaseDates(20)
                InfoLabel16.Content = _releaseDates(20).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(20).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(20)
                InfoLabel172.Content = _releaseDates(20).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Handles SelectRelease21Button for element 21, with the same start-before-end test order as
    ''' the other handlers.
    ''' </summary>
    Private Sub SelectRelease21(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease21Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(21).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(21)
                _dateEnd = _releaseDates(21)
                _dateStart = _releaseDates(21)
                InfoLabel16.Content = _releaseDates(21).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(21).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(21)
                InfoLabel172.Content = _releaseDates(21).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ' Failures for element 21 go to the same log with the same prefix as every other
            ' handler, so the message text does not name the button. Only the stack trace in
            ' ex.ToString shows SelectRelease21.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Handles SelectRelease22Button for element 22. The label Content receives a formatted String,
    ''' not the date value itself.
    ''' </summary>
    Private Sub SelectRelease22(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease22Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(22).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(22)
                _dateEnd = _releaseDates(22)
                _dateStart = _releaseDates(22)
                InfoLabel16.Content = _releaseDates(22).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(22).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(22)
                InfoLabel172.Content = _releaseDates(22).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub SelectRelease23(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease23Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(23).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(23)
                _dateEnd = _releaseDates(23)
                _dateStart = _releaseDates(23)
                InfoLabel16.Content = _releaseDates(23).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(23).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' EndDate for element 23 is set before the label. If formatting the label text
                ' throws, EndDate has already changed while InfoLabel172 still shows the old text.
                EndDate = _releaseDates(23)
                InfoLabel172.Content = _releaseDates(23).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub SelectRelease24(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease24Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(24).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                ' StartDate is assigned before the two private fields. If assigning StartDate
                ' throws, _dateEnd and _dateStart keep their old values and only the log records
                ' the click.
                StartDate = _releaseDates(24)
                _dateEnd = _releaseDates(24)
                _dateStart = _releaseDates(24)
                InfoLabel16.Content = _releaseDates(24).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(24).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(24)
                InfoLabel172.Content = _releaseDates(24).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub SelectRelease25(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease25Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Element 25 drives both tests. When the comparison pattern yields a string equal to
            ' the first StringDecoder value, the click sets the range to that single date and
            ' shows it in InfoLabel16.
            If _releaseDates(25).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(25)
                _dateEnd = _releaseDates(25)
                _dateStart = _releaseDates(25)
                InfoLabel16.Content = _releaseDates(25).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(25).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(25)
                InfoLabel172.Content = _releaseDates(25).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The Handles clause wires this method to SelectRelease26Button.Click, so no separate
    ''' AddHandler call is needed for element 26.
    ''' </summary>
    Private Sub SelectRelease26(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease26Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(26).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(26)
                _dateEnd = _releaseDates(26)
                _dateStart = _releaseDates(26)
                InfoLabel16.Content = _releaseDates(26).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(26).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(26)
                InfoLabel172.Content = _releaseDates(26).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub SelectRelease27(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease27Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(27).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(27)
                _dateEnd = _releaseDates(27)
                _dateStart = _releaseDates(27)
                InfoLabel16.Content = _releaseDates(27).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(27).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' Element 27 as an end: _dateEnd is not touched here, so code that reads _dateEnd
                ' instead of EndDate still sees the date from the last start click.
                EndDate = _releaseDates(27)
                InfoLabel172.Content = _releaseDates(27).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Handles SelectRelease28Button for element 28. The empty Finally block does nothing, so the
    ''' outcome depends only on the Try body and the catch.
    ''' </summary>
    Private Sub SelectRelease28(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease28Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(28).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(28)
                _dateEnd = _releaseDates(28)
                _dateStart = _releaseDates(28)
                InfoLabel16.Content = _releaseDates(28).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(28).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(28)
                InfoLabel172.Content = _releaseDates(28).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The highest index handled in this strip: _releaseDates needs at least 30 entries for this
    ''' click to do more than log an exception.
    ''' </summary>
    Private Sub SelectRelease29(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SelectRelease29Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(29).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(29)
                _dateEnd = _releaseDates(29)
                _dateStart = _releaseDates(29)
                InfoLabel16.Content = _releaseDates(29).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(29).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(29)
                InfoLabel172.Content = _releaseDates(29).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub
#End Region

#Region "CreateRelease"
    ''' <summary>
    ''' Validates the selections and, on success, moves the control to its next layout, where
    ''' ActionButton4 is the only control made visible. On failure it shows a StringDecoder message
    ''' box and changes nothing. Cases: nothing chosen in CoverImage14 fails; a choice there with
    ''' DurationCheckBox unchecked passes; with the box checked, ItemList1 also needs a selection.
    ''' </summary>
    Private Sub ApplyFilter(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles ApplyFilterButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' isValid starts True. The checks below either set it to False when a selection is missing
        ' or set it to True again.
        Dim isValid As Boolean = True
        Try
            ' AndAlso stops SelectedItem from being read when SelectedIndex is -1, where it would
            ' be Nothing and ToString would throw. An item whose text is empty fails the same way
            ' as no selection.
            If CoverImage14.SelectedIndex <> -1 AndAlso CoverImage14.SelectedItem.ToString <> String.Empty Then
                ' IsChecked is a nullable Boolean. Comparing it with True gives Nothing when the
                ' box is indeterminate, and If treats that as False, so an indeterminate box takes
                ' the Else path and passes as if unchecked.
                If DurationCheckBox.IsChecked = True Then
                    ' CoverImage14's index was already checked above, so in practice only
                    ' ItemList1's index decides this test. And evaluates both comparisons, which
                    ' has no side effects here.
                    If (CoverImage14.SelectedIndex <> -1) And (ItemList1.SelectedIndex <> -1) Then
                        ' Only reached when both indices are set. If either item's text is empty,
                        ' isValid keeps its initial True, so empty text here does not block
                        ' confirmation.
                        If (CoverImage14.SelectedItem.ToString <> String.Empty) And (ItemList1.SelectedItem.ToString <> String.Empty) Then
                            isValid = True
                        End If
                    Else
                        ' The box is checked but ItemList1 has nothing selected, so validation
                        ' fails and the message box is shown.
                        isValid = False
                    End If
                Else
                    isValid = True
                End If
            Else
                isValid = False
            End If
            ' When validation fails, the StringDecoder message is shown through MsgBox and no
            ' visibility changes.
            If isValid Then
                ' Note is cleared only when CoverImage14's Text is empty. This reads Text, not
                ' SelectedItem, so it is a separate test from the selected-item check above.
                If CoverImage14.Text = String.Empty Then : Note = Nothing : End If
                ' The selection controls become Hidden, not Collapsed, so they keep their layout
                ' space and the surrounding layout does not shift.
                ItemList1.Visibility = Visibility.Hidden
                ItemList2.Visibility = Visibility.Hidden
                ActionButton4.Visibility = Visibility.Visible
                SlotCanvas16.Visibility = Visibility.Hidden
                UsernameSingleRelease.Visibility = Visibility.Hidden
                ActionButton67.Visibility = Visibility.Hidden
                ActionButton73.Visibility = Visibility.Hidden
                CoverImage14.Visibility = Visibility.Hidden
                ActionButton2.Visibility = Visibility.Hidden
                ActionButton3.Visibility = Visibility.Hidden
            Else : MsgBox(StringDecoder.GetString(1203259084))
            End If
        Catch ex As Exception
            ' If a property set throws partway through the visibility block, the changes made
            ' before it stay in effect and the error is only logged.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            isValid = False
        End Try
    End Sub
#End Region


End Class
