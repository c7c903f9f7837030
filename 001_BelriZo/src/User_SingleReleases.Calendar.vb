' Fills one 30-day page of a calendar on this WPF UserControl, starting from the date e shifted by
' the shared DayCount field. For each of the 30 slots it writes the formatted date into a label
' and stores the date in _releaseDates. It shows that slot's control only when the day's text in a
' second format matches one of two fixed values and the day is not earlier than DeadlineDate or
' ReviewDate, whichever applies. DayCount is the paging cursor: a call that completes moves it
' forward 30 days, so the next call with the same e shows the next page. ExamDate is left at the
' day just after the page. Any exception is written to the error log through
' ScoreHelpers.WriteErrorLog instead of being rethrown.
Imports System.Globalization
Imports System.Threading
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Windows
Imports System.Windows.Controls


Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl



    ''' <summary>
    ''' Renders one page in four phases: it hides every slot control, labels the 30 days, records
    ''' them in _releaseDates, then decides slot by slot whether to show the control. Slot i always
    ''' means day e + DayCount + i, and each label, array index and control is wired by hand to one
    ''' i. Changing the page length means editing every block and the final +30 together. The method
    ''' reads DayCount, DeadlineDate and ReviewDate and writes DayCount, ExamDate and _releaseDates,
    ''' so it depends on those fields being set before it runs.
    ''' </summary>
    Private Sub UpdateReleaseSchedule(ByVal e As Date)
        ' The thread culture is set before any ToString or CDate call. Date formatting and the
        ' later string-to-date parsing both depend on it, and they must agree so the round trip in
        ' each slot parses back correctly. The True argument lets user overrides of that culture
        ' apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same culture. Neither setting is restored when the method
        ' ends, so later code on this thread keeps using this culture.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim cc As Integer = 0
        ' ww holds the current slot's day after it has been formatted and parsed back. It is
        ' overwritten at the start of every slot block and compared with DeadlineDate or
        ' ReviewDate.
        Dim ww As Date = Nothing

        Try
            ' All 30 slot controls are hidden first because the later blocks only touch a control
            ' when the day text matches one of the two values. A day that matches neither keeps
            ' this Hidden state instead of showing whatever the previous page left behind. This
            ' group covers slots 0 to 6.
            ActionButton25.Visibility = Visibility.Hidden
            Row1a_2.Visibility = Visibility.Hidden
            Row1a_3.Visibility = Visibility.Hidden
            ActionButton34.Visibility = Visibility.Hidden
            ActionButton37.Visibility = Visibility.Hidden
            ActionButton40.Visibility = Visibility.Hidden
            ActionButton43.Visibility = Visibility.Hidden

            ' Slots 7 to 13. These controls are in the same order as their labels and
            ' _releaseDates entries below.
            ActionButton46.Visibility = Visibility.Hidden
            ActionButton49.Visibility = Visibility.Hidden
            ActionButton52.Visibility = Visibility.Hidden
            Row1b_4.Visibility = Visibility.Hidden
            ActionButton58.Visibility = Visibility.Hidden
            Row1b_6.Visibility = Visibility.Hidden
            ActionButton64.Visibility = Visibility.Hidden

            ' Slots 14 to 20. ActionButton2 through ActionButton5 belong to slots 17 to 20, not to
            ' low slot numbers.
            ActionButton67.Visibility = Visibility.Hidden
            Row1c_2.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            ActionButton5.Visibility = Visibility.Hidden

            ' Slots 21 to 29, the last and largest group with nine controls, so the page totals 7
            ' + 7 + 7 + 9 = 30 slots.
            ActionButton6.Visibility = Visibility.Hidden
            Row1d_2.Visibility = Visibility.Hidden
            ActionButton82.Visibility = Visibility.Hidden
            ActionButton9.Visibility = Visibility.Hidden
            ActionButton10.Visibility = Visibility.Hidden
            ActionButton11.Visibility = Visibility.Hidden
            ActionButton122.Visibility = Visibility.Hidden
            ActionButton13.Visibility = Visibility.Hidden
            ActionButton14.Visibility = Visibility.Hidden

            ' Each label gets e + DayCount + i, written with one shared format from StringDecoder.
            ' For example, with DayCount = 0 this label shows e itself and InfoLabel13 shows e +
            ' 29. After one completed call, DayCount = 30, so this label shows e + 30.
            InfoLabel242.Content = e.AddDays(DayCount + 0).ToString(StringDecoder.GetString(1203304352))
            InfoLabel27.Content = e.AddDays(DayCount + 1).ToString(StringDecoder.GetString(1203304352))
            InfoLabel30.Content = e.AddDays(DayCount + 2).ToString(StringDecoder.GetString(1203304352))
            InfoLabel332.Content = e.AddDays(DayCount + 3).ToString(StringDecoder.GetString(1203304352))
            InfoLabel36.Content = e.AddDays(DayCount + 4).ToString(StringDecoder.GetString(1203304352))
            InfoLabel39.Content = e.AddDays(DayCount + 5).ToString(StringDecoder.GetString(1203304352))
            InfoLabel42.Content = e.AddDays(DayCount + 6).ToString(StringDecoder.GetString(1203304352))

            ' Labels for slots 7 to 13. Row1b_3_d is the label for slot 9 even though its name
            ' differs from the others.
            InfoLabel45.Content = e.AddDays(DayCount + 7).ToString(StringDecoder.GetString(1203304352))
            InfoLabel48.Content = e.AddDays(DayCount + 8).ToString(StringDecoder.GetString(1203304352))
            Row1b_3_d.Content = e.AddDays(DayCount + 9).ToString(StringDecoder.GetString(1203304352))
            InfoLabel54.Content = e.AddDays(DayCount + 10).ToString(StringDecoder.GetString(1203304352))
            InfoLabel57.Content = e.AddDays(DayCount + 11).ToString(StringDecoder.GetString(1203304352))
            InfoLabel60.Content = e.AddDays(DayCount + 12).ToString(StringDecoder.GetString(1203304352))
            InfoLabel63.Content = e.AddDays(DayCount + 13).ToString(StringDecoder.GetString(1203304352))

            ' Labels for slots 14 to 20. Row1c_2_d holds slot 15 and goes with the Row1c_2
            ' control.
            InfoLabel66.Content = e.AddDays(DayCount + 14).ToString(StringDecoder.GetString(1203304352))
            Row1c_2_d.Content = e.AddDays(DayCount + 15).ToString(StringDecoder.GetString(1203304352))
            InfoLabel72.Content = e.AddDays(DayCount + 16).ToString(StringDecoder.GetString(1203304352))
            InfoLabel1.Content = e.AddDays(DayCount + 17).ToString(StringDecoder.GetString(1203304352))
            InfoLabel2.Content = e.AddDays(DayCount + 18).ToString(StringDecoder.GetString(1203304352))
            InfoLabel3.Content = e.AddDays(DayCount + 19).ToString(StringDecoder.GetString(1203304352))
            InfoLabel4.Content = e.AddDays(DayCount + 20).ToString(StringDecoder.GetString(1203304352))

            ' Labels for slots 21 to 29. Row1d_7_d holds slot 27, and InfoLabel13 ends the page at
            ' offset 29.
            InfoLabel5.Content = e.AddDays(DayCount + 21).ToString(StringDecoder.GetString(1203304352))
            InfoLabel6.Content = e.AddDays(DayCount + 22).ToString(StringDecoder.GetString(1203304352))
            InfoLabel7.Content = e.AddDays(DayCount + 23).ToString(StringDecoder.GetString(1203304352))
            InfoLabel8.Content = e.AddDays(DayCount + 24).ToString(StringDecoder.GetString(1203304352))
            InfoLabel9.Content = e.AddDays(DayCount + 25).ToString(StringDecoder.GetString(1203304352))
            InfoLabel10.Content = e.AddDays(DayCount + 26).ToString(StringDecoder.GetString(1203304352))
            Row1d_7_d.Content = e.AddDays(DayCount + 27).ToString(StringDecoder.GetString(1203304352))
            InfoLabel12.Content = e.AddDays(DayCount + 28).ToString(StringDecoder.GetString(1203304352))
            InfoLabel13.Content = e.AddDays(DayCount + 29).ToString(StringDecoder.GetString(1203304352))

            ' _releaseDates keeps the full Date value of each slot, with index i matching offset
            ' i, so other code can map a slot back to its day. The array needs at least 30
            ' elements. If it has fewer, the exception jumps to the Catch, DayCount is not
            ' advanced, and the slot controls stay hidden.
            _releaseDates(0) = e.AddDays(DayCount + 0)
            _releaseDates(1) = e.AddDays(DayCount + 1)
            _releaseDates(2) = e.AddDays(DayCount + 2)
            _releaseDates(3) = e.AddDays(DayCount + 3)
            _releaseDates(4) = e.AddDays(DayCount + 4)
            _releaseDates(5) = e.AddDays(DayCount + 5)
            _releaseDates(6) = e.AddDays(DayCount + 6)
            _releaseDates(7) = e.AddDays(DayCount + 7)
            _releaseDates(8) = e.AddDays(DayCount + 8)
            _releaseDates(9) = e.AddDays(DayCount + 9)
            _releaseDates(10) = e.AddDays(DayCount + 10)
            _releaseDates(11) = e.AddDays(DayCount + 11)
            _releaseDates(12) = e.AddDays(DayCount + 12)
            _releaseDates(13) = e.AddDays(DayCount + 13)
            _releaseDates(14) = e.AddDays(DayCount + 14)
            _releaseDates(15) = e.AddDays(DayCount + 15)
            _releaseDates(16) = e.AddDays(DayCount + 16)
            _releaseDates(17) = e.AddDays(DayCount + 17)
            _releaseDates(18) = e.AddDays(DayCount + 18)
            _releaseDates(19) = e.AddDays(DayCount + 19)
            _releaseDates(20) = e.AddDays(DayCount + 20)
            _releaseDates(21) = e.AddDays(DayCount + 21)
            _releaseDates(22) = e.AddDays(DayCount + 22)
            _releaseDates(23) = e.AddDays(DayCount + 23)
            _releaseDates(24) = e.AddDays(DayCount + 24)
            _releaseDates(25) = e.AddDays(DayCount + 25)
            _releaseDates(26) = e.AddDays(DayCount + 26)
            _releaseDates(27) = e.AddDays(DayCount + 27)
            _releaseDates(28) = e.AddDays(DayCount + 28)
            _releaseDates(29) = e.AddDays(DayCount + 29)

            ' The day is formatted with a separate format and parsed back with CDate under the
            ' culture set above. DeadlineDate and ReviewDate get the same treatment below, so both
            ' sides of the comparison keep only what that format keeps.
            ww = CDate(e.AddDays(DayCount + 0).ToString(StringDecoder.GetString(1203324372)))
            ' Each day's text in a second format is compared with two fixed values. The first
            ' match leads to a check against DeadlineDate. Because the second test is an ElseIf, a
            ' day that matches the first value is never checked against ReviewDate.
            If e.AddDays(DayCount + 0).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                ' The comparison is strict, so a day equal to DeadlineDate after the round trip
                ' counts as not earlier and is shown. For example, if DeadlineDate equals e and
                ' DayCount = 0, slot 0 becomes visible.
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton25.Visibility = Visibility.Hidden
                Else
                    ' When shown, the control's content is set to the text tied to the
                    ' DeadlineDate case. The ReviewDate case uses a different text.
                    ActionButton25.Visibility = Visibility.Visible
                    ActionButton25.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 0).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' ReviewDate goes through the same format-and-parse as the slot day, so the
                ' comparison is done at that format's precision.
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton25.Visibility = Visibility.Hidden
                Else
                    ActionButton25.Visibility = Visibility.Visible
                    ActionButton25.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 1: day e + DayCount + 1, control Row1a_2, label InfoLabel27. It follows the
            ' same match-then-compare logic as slot 0.
            ww = CDate(e.AddDays(DayCount + 1).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 1).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1a_2.Visibility = Visibility.Hidden
                Else
                    Row1a_2.Visibility = Visibility.Visible
                    Row1a_2.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 1).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1a_2.Visibility = Visibility.Hidden
                Else
                    Row1a_2.Visibility = Visibility.Visible
                    Row1a_2.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 2: offset 2, control Row1a_3, label InfoLabel30.
            ww = CDate(e.AddDays(DayCount + 2).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 2).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1a_3.Visibility = Visibility.Hidden
                Else
                    Row1a_3.Visibility = Visibility.Visible
                    Row1a_3.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 2).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1a_3.Visibility = Visibility.Hidden
                Else
                    Row1a_3.Visibility = Visibility.Visible
                    Row1a_3.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 3: offset 3, control ActionButton34, label InfoLabel332.
            ww = CDate(e.AddDays(DayCount + 3).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 3).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton34.Visibility = Visibility.Hidden
                Else
                    ActionButton34.Visibility = Visibility.Visible
                    ActionButton34.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 3).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton34.Visibility = Visibility.Hidden
                Else
                    ActionButton34.Visibility = Visibility.Visible
                    ActionButton34.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 4: offset 4, control ActionButton37, label InfoLabel36.
            ww = CDate(e.AddDays(DayCount + 4).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 4).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton37.Visibility = Visibility.Hidden
                Else
                    ActionButton37.Visibility = Visibility.Visible
                    ActionButton37.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 4).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton37.Visibility = Visibility.Hidden
                Else
                    ActionButton37.Visibility = Visibility.Visible
                    ActionButton37.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 5: offset 5, control ActionButton40, label InfoLabel39.
            ww = CDate(e.AddDays(DayCount + 5).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 5).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton40.Visibility = Visibility.Hidden
                Else
                    ActionButton40.Visibility = Visibility.Visible
                    ActionButton40.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 5).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton40.Visibility = Visibility.Hidden
                Else
                    ActionButton40.Visibility = Visibility.Visible
                    ActionButton40.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 6: offset 6, control ActionButton43, label InfoLabel42. This is the last slot
            ' of the first group of seven.
            ww = CDate(e.AddDays(DayCount + 6).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 6).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton43.Visibility = Visibility.Hidden
                Else
                    ActionButton43.Visibility = Visibility.Visible
                    ActionButton43.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 6).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton43.Visibility = Visibility.Hidden
                Else
                    ActionButton43.Visibility = Visibility.Visible
                    ActionButton43.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 7: offset 7, control ActionButton46, label InfoLabel45. The second group starts
            ' here.
            ww = CDate(e.AddDays(DayCount + 7).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 7).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton46.Visibility = Visibility.Hidden
                Else
                    ActionButton46.Visibility = Visibility.Visible
                    ActionButton46.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 7).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton46.Visibility = Visibility.Hidden
                Else
                    ActionButton46.Visibility = Visibility.Visible
                    ActionButton46.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 8: offset 8, control ActionButton49, label InfoLabel48.
            ww = CDate(e.AddDays(DayCount + 8).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 8).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton49.Visibility = Visibility.Hidden
                Else
                    ActionButton49.Visibility = Visibility.Visible
                    ActionButton49.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 8).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton49.Visibility = Visibility.Hidden
                Else
                    ActionButton49.Visibility = Visibility.Visible
                    ActionButton49.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 9: offset 9, control ActionButton52, whose date is shown in Row1b_3_d.
            ww = CDate(e.AddDays(DayCount + 9).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 9).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton52.Visibility = Visibility.Hidden
                Else
                    ActionButton52.Visibility = Visibility.Visible
                    ActionButton52.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 9).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton52.Visibility = Visibility.Hidden
                Else
                    ActionButton52.Visibility = Visibility.Visible
                    ActionButton52.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 10: offset 10, control Row1b_4, label InfoLabel54.
            ww = CDate(e.AddDays(DayCount + 10).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 10).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1b_4.Visibility = Visibility.Hidden
                Else
                    Row1b_4.Visibility = Visibility.Visible
                    Row1b_4.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 10).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1b_4.Visibility = Visibility.Hidden
                Else
                    Row1b_4.Visibility = Visibility.Visible
                    Row1b_4.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 11: offset 11, control ActionButton58, label InfoLabel57.
            ww = CDate(e.AddDays(DayCount + 11).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 11).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton58.Visibility = Visibility.Hidden
                Else
                    ActionButton58.Visibility = Visibility.Visible
                    ActionButton58.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 11).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton58.Visibility = Visibility.Hidden
                Else
                    ActionButton58.Visibility = Visibility.Visible
                    ActionButton58.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 12: offset 12, control Row1b_6, label InfoLabel60.
            ww = CDate(e.AddDays(DayCount + 12).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 12).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1b_6.Visibility = Visibility.Hidden
                Else
                    Row1b_6.Visibility = Visibility.Visible
                    Row1b_6.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 12).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1b_6.Visibility = Visibility.Hidden
                Else
                    Row1b_6.Visibility = Visibility.Visible
                    Row1b_6.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 13: offset 13, control ActionButton64, label InfoLabel63. This ends the second
            ' group.
            ww = CDate(e.AddDays(DayCount + 13).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 13).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton64.Visibility = Visibility.Hidden
                Else
                    ActionButton64.Visibility = Visibility.Visible
                    ActionButton64.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 13).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton64.Visibility = Visibility.Hidden
                Else
                    ActionButton64.Visibility = Visibility.Visible
                    ActionButton64.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 14: offset 14, control ActionButton67, label InfoLabel66. The third group
            ' starts here.
            ww = CDate(e.AddDays(DayCount + 14).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 14).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton67.Visibility = Visibility.Hidden
                Else
                    ActionButton67.Visibility = Visibility.Visible
                    ActionButton67.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 14).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton67.Visibility = Visibility.Hidden
                Else
                    ActionButton67.Visibility = Visibility.Visible
                    ActionButton67.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 15: offset 15, control Row1c_2, date shown in Row1c_2_d.
            ww = CDate(e.AddDays(DayCount + 15).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 15).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1c_2.Visibility = Visibility.Hidden
                Else
                    Row1c_2.Visibility = Visibility.Visible
                    Row1c_2.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 15).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1c_2.Visibility = Visibility.Hidden
                Else
                    Row1c_2.Visibility = Visibility.Visible
                    Row1c_2.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 16: offset 16, control ActionButton73, label InfoLabel72.
            ww = CDate(e.AddDays(DayCount + 16).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 16).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton73.Visibility = Visibility.Hidden
                Else
                    ActionButton73.Visibility = Visibility.Visible
                    ActionButton73.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 16).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton73.Visibility = Visibility.Hidden
                Else
                    ActionButton73.Visibility = Visibility.Visible
                    ActionButton73.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 17: offset 17, control ActionButton2, label InfoLabel1. From here the control
            ' and label numbers no longer follow the slot number, so check the offset when
            ' editing.
            ww = CDate(e.AddDays(DayCount + 17).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 17).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton2.Visibility = Visibility.Hidden
                Else
                    ActionButton2.Visibility = Visibility.Visible
                    ActionButton2.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 17).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton2.Visibility = Visibility.Hidden
                Else
                    ActionButton2.Visibility = Visibility.Visible
                    ActionButton2.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 18: offset 18, control ActionButton3, label InfoLabel2.
            ww = CDate(e.AddDays(DayCount + 18).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 18).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton3.Visibility = Visibility.Hidden
                Else
                    ActionButton3.Visibility = Visibility.Visible
                    ActionButton3.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 18).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton3.Visibility = Visibility.Hidden
                Else
                    ActionButton3.Visibility = Visibility.Visible
                    ActionButton3.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 19: offset 19, control ActionButton4, label InfoLabel3.
            ww = CDate(e.AddDays(DayCount + 19).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 19).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton4.Visibility = Visibility.Hidden
                Else
                    ActionButton4.Visibility = Visibility.Visible
                    ActionButton4.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 19).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton4.Visibility = Visibility.Hidden
                Else
                    ActionButton4.Visibility = Visibility.Visible
                    ActionButton4.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 20: offset 20, control ActionButton5, label InfoLabel4. This ends the third
            ' group.
            ww = CDate(e.AddDays(DayCount + 20).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 20).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton5.Visibility = Visibility.Hidden
                Else
                    ActionButton5.Visibility = Visibility.Visible
                    ActionButton5.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 20).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton5.Visibility = Visibility.Hidden
                Else
                    ActionButton5.Visibility = Visibility.Visible
                    ActionButton5.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 21: offset 21, control ActionButton6, label InfoLabel5. The last group of nine
            ' starts here.
            ww = CDate(e.AddDays(DayCount + 21).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 21).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton6.Visibility = Visibility.Hidden
                Else
                    ActionButton6.Visibility = Visibility.Visible
                    ActionButton6.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 21).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton6.Visibility = Visibility.Hidden
                Else
                    ActionButton6.Visibility = Visibility.Visible
                    ActionButton6.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 22: offset 22, control Row1d_2, label InfoLabel6.
            ww = CDate(e.AddDays(DayCount + 22).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 22).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1d_2.Visibility = Visibility.Hidden
                Else
                    Row1d_2.Visibility = Visibility.Visible
                    Row1d_2.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 22).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    Row1d_2.Visibility = Visibility.Hidden
                Else
                    Row1d_2.Visibility = Visibility.Visible
                    Row1d_2.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 23: offset 23, control ActionButton82, label InfoLabel7.
            ww = CDate(e.AddDays(DayCount + 23).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 23).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton82.Visibility = Visibility.Hidden
                Else
                    ActionButton82.Visibility = Visibility.Visible
                    ActionButton82.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 23).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton82.Visibility = Visibility.Hidden
                Else
                    ActionButton82.Visibility = Visibility.Visible
                    ActionButton82.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 24: offset 24, control ActionButton9, label InfoLabel8.
            ww = CDate(e.AddDays(DayCount + 24).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 24).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton9.Visibility = Visibility.Hidden
                Else
                    ActionButton9.Visibility = Visibility.Visible
                    ActionButton9.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 24).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton9.Visibility = Visibility.Hidden
                Else
                    ActionButton9.Visibility = Visibility.Visible
                    ActionButton9.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 25: offset 25, control ActionButton10, label InfoLabel9.
            ww = CDate(e.AddDays(DayCount + 25).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 25).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton10.Visibility = Visibility.Hidden
                Else
                    ActionButton10.Visibility = Visibility.Visible
                    ActionButton10.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 25).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton10.Visibility = Visibility.Hidden
                Else
                    ActionButton10.Visibility = Visibility.Visible
                    ActionButton10.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 26: offset 26, control ActionButton11, label InfoLabel10.
            ww = CDate(e.AddDays(DayCount + 26).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 26).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton11.Visibility = Visibility.Hidden
                Else
                    ActionButton11.Visibility = Visibility.Visible
                    ActionButton11.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 26).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton11.Visibility = Visibility.Hidden
                Else
                    ActionButton11.Visibility = Visibility.Visible
                    ActionButton11.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 27: offset 27, control ActionButton122, date shown in Row1d_7_d.
            ww = CDate(e.AddDays(DayCount + 27).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 27).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton122.Visibility = Visibility.Hidden
                Else
                    ActionButton122.Visibility = Visibility.Visible
                    ActionButton122.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 27).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton122.Visibility = Visibility.Hidden
                Else
                    ActionButton122.Visibility = Visibility.Visible
                    ActionButton122.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 28: offset 28, control ActionButton13, label InfoLabel12.
            ww = CDate(e.AddDays(DayCount + 28).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 28).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton13.Visibility = Visibility.Hidden
                Else
                    ActionButton13.Visibility = Visibility.Visible
                    ActionButton13.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 28).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton13.Visibility = Visibility.Hidden
                Else
                    ActionButton13.Visibility = Visibility.Visible
                    ActionButton13.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' Slot 29: offset 29, control ActionButton14, label InfoLabel13. This is the last
            ' slot, and it must stay at offset 29 to match the page step of 30 below.
            ww = CDate(e.AddDays(DayCount + 29).ToString(StringDecoder.GetString(1203324372)))
            If e.AddDays(DayCount + 29).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If ww < CDate(DeadlineDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton14.Visibility = Visibility.Hidden
                Else
                    ActionButton14.Visibility = Visibility.Visible
                    ActionButton14.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf e.AddDays(DayCount + 29).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If ww < CDate(ReviewDate.ToString(StringDecoder.GetString(1203324372))) Then
                    ActionButton14.Visibility = Visibility.Hidden
                Else
                    ActionButton14.Visibility = Visibility.Visible
                    ActionButton14.Content = StringDecoder.GetString(1203304279)
                End If
            End If

            ' ExamDate is set to the first day after the page and is computed with the DayCount
            ' value in effect before the increment. For example, with DayCount = 30 the page
            ' covers e + 30 to e + 59, and ExamDate becomes e + 60.
            ExamDate = e.AddDays(DayCount + 30)
            ' DayCount is advanced only after every slot has been filled, so a failure earlier in
            ' the Try leaves the cursor where it was. Calling again with the same e then shows the
            ' next 30 days, for example moving from 30 to 60.
            DayCount = DayCount + 30

            ' Normal exit after the page is fully drawn. The Finally block still runs before
            ' control leaves the method.
            Exit Sub
        Catch ex As Exception
            ' The error is logged with a fixed prefix, the exception message, a fixed separator
            ' and the full exception text including its stack trace. Nothing is rethrown, so the
            ' caller cannot tell the page was only partly updated.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
            ' After an error the method returns without advancing DayCount or setting ExamDate.
            ' Labels and controls updated before the failure keep their new values.
            Exit Sub
        Finally
            ' Runs on both the normal and the error path and resets cc to zero.
            cc = 0
        End Try
    End Sub
End Class
