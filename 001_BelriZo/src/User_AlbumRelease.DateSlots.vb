' Handles clicks on the date slot buttons DateSlot02Button to DateSlot22Button, each reading the
' _dateOptions entry whose index equals its slot number. Every handler sets the thread's culture
' first, then formats the entry with one format string and compares the text with two fixed values
' to choose which selection it feeds. The first match fills _startDate, _digitalDate and
' _deadlineDate and shows the date on the control from GetActionButton172. The second match sets
' EndDate and shows the date on TextBlock_Date_Picker_Direct_Trips. Errors inside the Try are
' passed to ScoreHelpers.WriteErrorLog and stay inside the handler.
Imports System.Globalization
Imports System.Threading
Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl


    ''' <summary>
    ''' Runs on DateSlot02Button's Click and reads _dateOptions(2). The handlers in this file start
    ''' at slot 02, so they never read indices 0 and 1.
    ''' </summary>
    Private Sub OnDateSlot02Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot02Button.Click
        ' This line must come before any formatting. ToString with a format string uses the
        ' thread's CurrentCulture, so the text compared below depends on it. The setting also
        ' stays on the UI thread after the handler returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Sets CurrentUICulture to the same culture name. The True argument lets the user's
        ' regional overrides apply when that culture is the user's own.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Both culture lines sit outside this Try. If building the CultureInfo throws, the
        ' exception leaves the handler without reaching the log below.
        Try
            ' If the formatted text matches neither this value nor the ElseIf value, the click
            ' changes nothing and logs nothing.
            If _dateOptions(2).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                ' All three of _startDate, _digitalDate and _deadlineDate take the same date. Any
                ' earlier values that differed from each other are overwritten together.
                _startDate = _dateOptions(2)
                _digitalDate = _dateOptions(2)
                _deadlineDate = _dateOptions(2)
                ' The display uses a second format string, separate from the one used for the
                ' comparison. Changing how the date is shown therefore does not change which
                ' branch runs.
                GetActionButton172().Content = _dateOptions(2).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(2).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' EndDate is assigned before the label is updated. If the display line throws, the
                ' new end date is still kept.
                EndDate = _dateOptions(2)
                ' The end date appears on a different control from the start date, so each
                ' selection has its own visible text.
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(2).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ' The logged text is a fixed prefix, then ex.Message, a fixed separator and
            ' ex.ToString. After logging, the handler returns normally, and any assignments
            ' already made stay in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' DateSlot03Button maps to _dateOptions(3). This body differs from the slot 02 handler only in
    ''' that index, so a change to the selection rules has to be copied into every handler.
    ''' </summary>
    Private Sub OnDateSlot03Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot03Button.Click
        ' Example: with this culture set, formatting _dateOptions(3) on the lines below gives the
        ' day and month names and separators of this culture. Without it, the comparison would use
        ' whatever culture the thread already had.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' ToString runs here and runs again in the ElseIf when this test fails, so the entry
            ' can be formatted twice per click.
            If _dateOptions(3).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(3)
                _digitalDate = _dateOptions(3)
                ' _deadlineDate is the last of the three fields set. If the display line below
                ' throws, all three have already changed.
                _deadlineDate = _dateOptions(3)
                ' GetActionButton172() is called at click time and not stored here, so the text
                ' goes to whatever control it returns at that moment.
                GetActionButton172().Content = _dateOptions(3).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(3).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(3)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(3).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ' The Catch takes Exception, so every exception raised inside the Try ends here,
            ' including one from GetActionButton172 or from the label.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot04Button and reads index 4 of _dateOptions.
    ''' </summary>
    Private Sub OnDateSlot04Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot04Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' The If is tested before the ElseIf against the same formatted text. At most one
            ' branch runs per click, and if the two fixed values were ever equal, only this first
            ' branch would run.
            If _dateOptions(4).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(4)
                _digitalDate = _dateOptions(4)
                _deadlineDate = _dateOptions(4)
                GetActionButton172().Content = _dateOptions(4).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(4).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' This branch touches none of _startDate, _digitalDate and _deadlineDate. Choosing
                ' an end date leaves the start selection as it was.
                EndDate = _dateOptions(4)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(4).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ' A logged failure does not roll back anything the branch has already set.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot05Button with index 5.
    ''' </summary>
    Private Sub OnDateSlot05Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot05Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Example: a click on slot 05 formats _dateOptions(5). If the text equals the first
            ' fixed value, the next lines copy the entry into the three fields and show it on the
            ' GetActionButton172 control. If it equals the second, the entry becomes EndDate.
            If _dateOptions(5).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(5)
                _digitalDate = _dateOptions(5)
                _deadlineDate = _dateOptions(5)
                GetActionButton172().Content = _dateOptions(5).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(5).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' A later click on another slot that takes this branch replaces EndDate again, so
                ' the most recent click wins.
                EndDate = _dateOptions(5)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(5).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot06Button and reads _dateOptions(6).
    ''' </summary>
    Private Sub OnDateSlot06Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot06Button.Click
        ' Both cultures are set again on every click. Any culture change made elsewhere on this
        ' thread between clicks is overridden before the comparison.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(6).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(6)
                _digitalDate = _dateOptions(6)
                _deadlineDate = _dateOptions(6)
                ' Only the Content of the returned control is written. Other properties of that
                ' control keep their values.
                GetActionButton172().Content = _dateOptions(6).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(6).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(6)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(6).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot07Button with index 7.
    ''' </summary>
    Private Sub OnDateSlot07Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot07Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' The test uses ordinary string equality under the project's Option Compare setting.
            ' The formatted text must match the fixed value exactly for the branch to run.
            If _dateOptions(7).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(7)
                _digitalDate = _dateOptions(7)
                _deadlineDate = _dateOptions(7)
                GetActionButton172().Content = _dateOptions(7).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(7).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(7)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(7).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot08Button and reads _dateOptions(8).
    ''' </summary>
    Private Sub OnDateSlot08Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot08Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(8).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(8)
                _digitalDate = _dateOptions(8)
                _deadlineDate = _dateOptions(8)
                GetActionButton172().Content = _dateOptions(8).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(8).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' Sets EndDate from slot 08. The start fields keep whatever an earlier
                ' first-branch click gave them.
                EndDate = _dateOptions(8)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(8).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot09Button with index 9.
    ''' </summary>
    Private Sub OnDateSlot09Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot09Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(9).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(9)
                _digitalDate = _dateOptions(9)
                _deadlineDate = _dateOptions(9)
                GetActionButton172().Content = _dateOptions(9).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(9).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(9)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(9).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ' WriteErrorLog is called inside the Catch itself. An exception thrown by the logging
            ' call is not caught here and leaves the handler.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot10Button and reads _dateOptions(10).
    ''' </summary>
    Private Sub OnDateSlot10Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot10Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(10).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(10)
                _digitalDate = _dateOptions(10)
                _deadlineDate = _dateOptions(10)
                ' The button text is rebuilt from the entry on each click, so it always shows the
                ' slot chosen last in this branch.
                GetActionButton172().Content = _dateOptions(10).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(10).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(10)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(10).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot11Button with index 11.
    ''' </summary>
    Private Sub OnDateSlot11Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot11Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(11).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(11)
                _digitalDate = _dateOptions(11)
                _deadlineDate = _dateOptions(11)
                GetActionButton172().Content = _dateOptions(11).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(11).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' The slot 11 entry becomes EndDate here, and the label below is then updated to
                ' match it.
                EndDate = _dateOptions(11)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(11).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot12Button and reads _dateOptions(12).
    ''' </summary>
    Private Sub OnDateSlot12Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot12Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(12).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(12)
                _digitalDate = _dateOptions(12)
                _deadlineDate = _dateOptions(12)
                ' The three fields are already set to _dateOptions(12) before this call, so the
                ' displayed text and the stored dates come from the same entry.
                GetActionButton172().Content = _dateOptions(12).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(12).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(12)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(12).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot13Button with index 13.
    ''' </summary>
    Private Sub OnDateSlot13Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot13Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(13).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                ' _startDate is set first. The three assignments run in a fixed order, and none of
                ' them checks the others.
                _startDate = _dateOptions(13)
                _digitalDate = _dateOptions(13)
                _deadlineDate = _dateOptions(13)
                GetActionButton172().Content = _dateOptions(13).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(13).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(13)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(13).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot14Button and reads _dateOptions(14).
    ''' </summary>
    Private Sub OnDateSlot14Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot14Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(14).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(14)
                _digitalDate = _dateOptions(14)
                _deadlineDate = _dateOptions(14)
                GetActionButton172().Content = _dateOptions(14).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(14).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(14)
                ' The label shows the slot 14 entry in the display format, not in the format used
                ' for the comparison.
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(14).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot15Button with index 15.
    ''' </summary>
    Private Sub OnDateSlot15Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot15Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' If reading or formatting _dateOptions(15) throws, control goes straight to the
            ' Catch, and no field is changed.
            If _dateOptions(15).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(15)
                _digitalDate = _dateOptions(15)
                _deadlineDate = _dateOptions(15)
                GetActionButton172().Content = _dateOptions(15).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(15).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(15)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(15).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot16Button and reads _dateOptions(16).
    ''' </summary>
    Private Sub OnDateSlot16Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot16Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(16).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(16)
                _digitalDate = _dateOptions(16)
                _deadlineDate = _dateOptions(16)
                GetActionButton172().Content = _dateOptions(16).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(16).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(16)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(16).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ' Logging here covers both branches. The message does not record which slot or branch
            ' failed, only the exception's own text.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot17Button with index 17.
    ''' </summary>
    Private Sub OnDateSlot17Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot17Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(17).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(17)
                _digitalDate = _dateOptions(17)
                _deadlineDate = _dateOptions(17)
                ' The display update comes last in this branch, after all three stored dates.
                GetActionButton172().Content = _dateOptions(17).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(17).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(17)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(17).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot18Button and reads _dateOptions(18).
    ''' </summary>
    Private Sub OnDateSlot18Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot18Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(18).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(18)
                _digitalDate = _dateOptions(18)
                _deadlineDate = _dateOptions(18)
                GetActionButton172().Content = _dateOptions(18).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(18).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' EndDate takes the slot 18 entry only when the formatted text equals the second
                ' fixed value.
                EndDate = _dateOptions(18)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(18).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot19Button with index 19.
    ''' </summary>
    Private Sub OnDateSlot19Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot19Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(19).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(19)
                _digitalDate = _dateOptions(19)
                ' _digitalDate always receives the same value as _startDate and _deadlineDate in
                ' these handlers.
                _deadlineDate = _dateOptions(19)
                GetActionButton172().Content = _dateOptions(19).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(19).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(19)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(19).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot20Button and reads _dateOptions(20).
    ''' </summary>
    Private Sub OnDateSlot20Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot20Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _dateOptions(20).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(20)
                _digitalDate = _dateOptions(20)
                _deadlineDate = _dateOptions(20)
                GetActionButton172().Content = _dateOptions(20).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(20).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(20)
                ' The label text follows the culture set at the top of this handler, because
                ' ToString formats with CurrentCulture.
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(20).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot21Button with index 21.
    ''' </summary>
    Private Sub OnDateSlot21Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot21Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Same selection test as the other slots, applied to _dateOptions(21).
            If _dateOptions(21).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(21)
                _digitalDate = _dateOptions(21)
                _deadlineDate = _dateOptions(21)
                GetActionButton172().Content = _dateOptions(21).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(21).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(21)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(21).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles DateSlot22Button and reads _dateOptions(22), the highest index used in this file. A
    ''' zero-based collection must hold at least 23 entries for this slot to reach its branches.
    ''' </summary>
    Private Sub OnDateSlot22Clicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles DateSlot22Button.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' With fewer entries, reading index 22 fails inside the Try, and the click only
            ' produces a log entry.
            If _dateOptions(22).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                _startDate = _dateOptions(22)
                _digitalDate = _dateOptions(22)
                _deadlineDate = _dateOptions(22)
                GetActionButton172().Content = _dateOptions(22).ToString(StringDecoder.GetString(1203304352))
            ElseIf _dateOptions(22).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _dateOptions(22)
                TextBlock_Date_Picker_Direct_Trips.Content = _dateOptions(22).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception

            ' This is the last handler. Any failure for slot 22 is logged like the others, and the
            ' control keeps its previous selection for any field not yet assigned.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)


        Finally

        End Try
    End Sub

End Class
