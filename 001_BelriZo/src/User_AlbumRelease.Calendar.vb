Imports System.Threading
Imports MySql.Data.MySqlClient
Imports System.Globalization

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl
#Region "Calendar"
    ''' <summary>
    ''' Fills the thirty-day window that starts rangeCtrl days after dateCurr. Each day's date goes
    ''' on a button and into _dateOptions, and each day's marker is shown or hidden against
    ''' _distributionDate or _anchorDate. Example: with rangeCtrl 30 the buttons cover dateCurr+30
    ''' through dateCurr+59. Must run on the thread that owns these controls, since it sets their
    ''' properties directly.
    ''' </summary>
    Private Sub RefreshReleaseSchedule(ByVal dateCurr As DateTime, ByVal rangeCtrl As Integer)
        ' The culture must be set before any formatting. Every ToString below, every assignment of
        ' a string to dateFixValid and every < between a Date and a string uses the thread's
        ' current culture. These lines sit outside the Try, so an unknown culture name throws to
        ' the caller instead of being logged. The setting stays on this thread after the method
        ' returns. Passing True lets the user's own regional overrides apply when this culture is
        ' also the user's current one.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture follows the same name, so resource lookups on this thread match the
        ' formatting culture.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim num_Of_Days_Viewable As Integer = 0
        ' dateFixValid starts as DateTime.MinValue, but each day's block assigns it before reading
        ' it, so that starting value never reaches a comparison. It holds only the current day,
        ' because each block replaces the previous day's value.
        Dim dateFixValid As New DateTime
        Try
            ' All thirty markers are collapsed before any day is checked. Each day below only
            ' touches its marker in the two branches it can match. A day that matches neither
            ' keeps this collapsed state instead of whatever the previous window left on that
            ' control. If an exception stops the method partway, the markers not yet reached also
            ' stay hidden.
            txt_cal_1_Box.Visibility = Windows.Visibility.Collapsed
            ' The reset runs in offset order. txt_cal_1_Box above is offset 0, GetAlbumLabel14
            ' here is offset 1, and each following line is the next offset, up to GetAlbumLabel21
            ' at offset 29. A marker added to the calendar needs a line in this list as well as
            ' its own block below. Otherwise it can keep a state left by an earlier window.
            GetAlbumLabel14.Visibility = Windows.Visibility.Collapsed
            GetAlbumLabel15.Visibility = Windows.Visibility.Collapsed
            GetAlbumLabel16.Visibility = Windows.Visibility.Collapsed
            GetAlbumLabel17.Visibility = Windows.Visibility.Collapsed
            GetAlbumLabel22.Visibility = Windows.Visibility.Collapsed
            ' txt_cal_7_Box is the marker for offset 6. Each txt_cal_N_Box in this list sits at
            ' offset N minus one, so txt_cal_12_Box and txt_cal_13_Box below are offsets 11 and
            ' 12.
            txt_cal_7_Box.Visibility = Windows.Visibility.Collapsed
            GetAlbumLabel24.Visibility = Windows.Visibility.Collapsed
            GetAlbumLabel25.Visibility = Windows.Visibility.Collapsed
            ' ReleaseLabel02 and ReleaseLabel03 serve offsets 9 and 10, and ReleaseLabel05 and
            ' ReleaseLabel06 serve offsets 13 and 14. ReleaseLabel13 serves offset 22, and
            ' ReleaseLabel14 to ReleaseLabel18 serve offsets 24 to 28, with GetAlbumLabel20 at
            ' offset 23 between them.
            ReleaseLabel02.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel03.Visibility = Windows.Visibility.Collapsed
            txt_cal_12_Box.Visibility = Windows.Visibility.Collapsed
            txt_cal_13_Box.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel05.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
            ' Canvas12 and Canvas2 are the markers for offsets 15 and 16, and Canvas1 and Canvas22
            ' are offsets 20 and 21. All four get Content assigned further down, so their declared
            ' types expose a settable Content property, as the label markers do.
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            GetAlbumLabel19.Visibility = Windows.Visibility.Collapsed
            ' GetCanvasPanel01 and GetCanvasPanel02 are the markers for offsets 18 and 19, just
            ' after GetAlbumLabel19 at offset 17.
            GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel13.Visibility = Windows.Visibility.Collapsed
            GetAlbumLabel20.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel14.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel15.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel16.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel17.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel18.Visibility = Windows.Visibility.Collapsed
            ' After this line all thirty markers are collapsed. Collapsed, unlike Hidden, also
            ' gives up the marker's layout space, so a day whose marker is not shown lays out as
            ' if the marker were absent.
            GetAlbumLabel21.Visibility = Windows.Visibility.Collapsed
            ' The button at offset n and _dateOptions(n) always hold the same day, dateCurr +
            ' rangeCtrl + n. The button names do not follow the offset order, so these lines alone
            ' define which control shows which day. Change both lists together.
            DayButton01.Content = dateCurr.AddDays(rangeCtrl + 0).ToString(StringDecoder.GetString(1203304352))
            ' Button5 shows offset 1: dateCurr+1 with rangeCtrl 0 and dateCurr+31 with rangeCtrl
            ' 30. Every button text uses the same format string and the culture set at the top, so
            ' changing either one changes all thirty texts at once.
            Button5.Content = dateCurr.AddDays(rangeCtrl + 1).ToString(StringDecoder.GetString(1203304352))
            Button62.Content = dateCurr.AddDays(rangeCtrl + 2).ToString(StringDecoder.GetString(1203304352))
            Button7.Content = dateCurr.AddDays(rangeCtrl + 3).ToString(StringDecoder.GetString(1203304352))
            Button82.Content = dateCurr.AddDays(rangeCtrl + 4).ToString(StringDecoder.GetString(1203304352))
            ' Button13 holds offset 5. The names do not give the offset: Button14 to Button18 are
            ' offsets 6 to 10, and Button9 comes later at offset 11, followed by Button19 at
            ' offset 12.
            Button13.Content = dateCurr.AddDays(rangeCtrl + 5).ToString(StringDecoder.GetString(1203304352))
            Button14.Content = dateCurr.AddDays(rangeCtrl + 6).ToString(StringDecoder.GetString(1203304352))
            Button15.Content = dateCurr.AddDays(rangeCtrl + 7).ToString(StringDecoder.GetString(1203304352))
            Button16.Content = dateCurr.AddDays(rangeCtrl + 8).ToString(StringDecoder.GetString(1203304352))
            Button17.Content = dateCurr.AddDays(rangeCtrl + 9).ToString(StringDecoder.GetString(1203304352))
            ' If rangeCtrl pushes a day past DateTime.MaxValue, AddDays throws at the first such
            ' offset. Buttons for earlier offsets already show the new window, and later buttons
            ' keep their old text. Control then jumps to the Catch, so no _dateOptions slot is
            ' written and every marker stays collapsed from the reset.
            Button18.Content = dateCurr.AddDays(rangeCtrl + 10).ToString(StringDecoder.GetString(1203304352))
            Button9.Content = dateCurr.AddDays(rangeCtrl + 11).ToString(StringDecoder.GetString(1203304352))
            Button19.Content = dateCurr.AddDays(rangeCtrl + 12).ToString(StringDecoder.GetString(1203304352))
            ' GetActionButton01 to GetActionButton09 hold offsets 13 to 16 and 18 to 22, with
            ' Button10 at offset 17 between them. GetActionButton10 is offset 24,
            ' GetActionButton12 is offset 26 and GetActionButton142 is offset 28.
            GetActionButton01.Content = dateCurr.AddDays(rangeCtrl + 13).ToString(StringDecoder.GetString(1203304352))
            GetActionButton02.Content = dateCurr.AddDays(rangeCtrl + 14).ToString(StringDecoder.GetString(1203304352))
            GetActionButton03.Content = dateCurr.AddDays(rangeCtrl + 15).ToString(StringDecoder.GetString(1203304352))
            GetActionButton04.Content = dateCurr.AddDays(rangeCtrl + 16).ToString(StringDecoder.GetString(1203304352))
            Button10.Content = dateCurr.AddDays(rangeCtrl + 17).ToString(StringDecoder.GetString(1203304352))
            GetActionButton05.Content = dateCurr.AddDays(rangeCtrl + 18).ToString(StringDecoder.GetString(1203304352))
            GetActionButton06.Content = dateCurr.AddDays(rangeCtrl + 19).ToString(StringDecoder.GetString(1203304352))
            GetActionButton07.Content = dateCurr.AddDays(rangeCtrl + 20).ToString(StringDecoder.GetString(1203304352))
            GetActionButton08.Content = dateCurr.AddDays(rangeCtrl + 21).ToString(StringDecoder.GetString(1203304352))
            GetActionButton09.Content = dateCurr.AddDays(rangeCtrl + 22).ToString(StringDecoder.GetString(1203304352))
            Button11.Content = dateCurr.AddDays(rangeCtrl + 23).ToString(StringDecoder.GetString(1203304352))
            GetActionButton10.Content = dateCurr.AddDays(rangeCtrl + 24).ToString(StringDecoder.GetString(1203304352))
            ' DayButton26 is offset 25 and DayButton28 below is offset 27. Like DayButton01 at
            ' offset 0, each DayButton number is its offset plus one.
            DayButton26.Content = dateCurr.AddDays(rangeCtrl + 25).ToString(StringDecoder.GetString(1203304352))
            GetActionButton12.Content = dateCurr.AddDays(rangeCtrl + 26).ToString(StringDecoder.GetString(1203304352))
            DayButton28.Content = dateCurr.AddDays(rangeCtrl + 27).ToString(StringDecoder.GetString(1203304352))
            GetActionButton142.Content = dateCurr.AddDays(rangeCtrl + 28).ToString(StringDecoder.GetString(1203304352))
            ' Button12 shows the last day of the window, offset 29. With rangeCtrl 0 that is
            ' dateCurr+29, and a window built with rangeCtrl 30 starts at dateCurr+30, so
            ' consecutive windows meet with no gap and no overlap.
            Button12.Content = dateCurr.AddDays(rangeCtrl + 29).ToString(StringDecoder.GetString(1203304352))
            ' _dateOptions needs at least thirty slots, indices 0 to 29. A shorter array throws
            ' here after the buttons already show the new dates, and the Catch then leaves the
            ' buttons and _dateOptions out of step.
            _dateOptions(0) = dateCurr.AddDays(rangeCtrl + 0)
            ' Each slot keeps the full DateTime returned by AddDays, including dateCurr's time of
            ' day and Kind, while the matching button shows only formatted text. Example: a
            ' dateCurr at 14:00 with rangeCtrl 0 puts 14:00 on the following day into
            ' _dateOptions(1).
            _dateOptions(1) = dateCurr.AddDays(rangeCtrl + 1)
            _dateOptions(2) = dateCurr.AddDays(rangeCtrl + 2)
            _dateOptions(3) = dateCurr.AddDays(rangeCtrl + 3)
            _dateOptions(4) = dateCurr.AddDays(rangeCtrl + 4)
            _dateOptions(5) = dateCurr.AddDays(rangeCtrl + 5)
            _dateOptions(6) = dateCurr.AddDays(rangeCtrl + 6)
            _dateOptions(7) = dateCurr.AddDays(rangeCtrl + 7)
            _dateOptions(8) = dateCurr.AddDays(rangeCtrl + 8)
            _dateOptions(9) = dateCurr.AddDays(rangeCtrl + 9)
            _dateOptions(10) = dateCurr.AddDays(rangeCtrl + 10)
            _dateOptions(11) = dateCurr.AddDays(rangeCtrl + 11)
            _dateOptions(12) = dateCurr.AddDays(rangeCtrl + 12)
            _dateOptions(13) = dateCurr.AddDays(rangeCtrl + 13)
            ' _dateOptions(14) matches GetActionButton02. Each slot and each button recomputes
            ' AddDays from the same dateCurr and rangeCtrl, so the two lists agree only while they
            ' are edited together.
            _dateOptions(14) = dateCurr.AddDays(rangeCtrl + 14)
            _dateOptions(15) = dateCurr.AddDays(rangeCtrl + 15)
            _dateOptions(16) = dateCurr.AddDays(rangeCtrl + 16)
            _dateOptions(17) = dateCurr.AddDays(rangeCtrl + 17)
            _dateOptions(18) = dateCurr.AddDays(rangeCtrl + 18)
            _dateOptions(19) = dateCurr.AddDays(rangeCtrl + 19)
            _dateOptions(20) = dateCurr.AddDays(rangeCtrl + 20)
            _dateOptions(21) = dateCurr.AddDays(rangeCtrl + 21)
            _dateOptions(22) = dateCurr.AddDays(rangeCtrl + 22)
            _dateOptions(23) = dateCurr.AddDays(rangeCtrl + 23)
            _dateOptions(24) = dateCurr.AddDays(rangeCtrl + 24)
            _dateOptions(25) = dateCurr.AddDays(rangeCtrl + 25)
            _dateOptions(26) = dateCurr.AddDays(rangeCtrl + 26)
            _dateOptions(27) = dateCurr.AddDays(rangeCtrl + 27)
            _dateOptions(28) = dateCurr.AddDays(rangeCtrl + 28)
            ' Only indices 0 to 29 are written. If _dateOptions is longer, slots from 30 up keep
            ' whatever was stored there earlier.
            _dateOptions(29) = dateCurr.AddDays(rangeCtrl + 29)
            ' dateFixValid is a Date, so this formatted string is parsed back into a Date under
            ' the thread's current culture. Both sides of each comparison below go through the
            ' same format, so two days are compared only on what that format keeps, not on their
            ' full DateTime values. A string that does not parse back throws InvalidCastException,
            ' which the Catch below logs.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 0).ToString(StringDecoder.GetString(1203324372))
            ' Offset 0: DayButton01 and _dateOptions(0) hold this day, and txt_cal_1_Box is its
            ' marker. The day's text in a second format decides which reference date applies. One
            ' value is checked against _distributionDate, the other against _anchorDate. Any other
            ' value leaves the marker collapsed from the reset above.
            If dateCurr.AddDays(rangeCtrl + 0).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                ' Comparing a Date with a String converts the string to a Date, so this is a date
                ' comparison, not a text comparison. The marker stays hidden only when the day is
                ' strictly before _distributionDate. A day equal to it shows the marker.
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ' Worked example: with rangeCtrl 0 and _distributionDate on dateCurr+3, a day
                    ' at offset 0 that takes this branch is earlier than the reference, so its
                    ' marker stays hidden. A day at offset 3 or later that takes this branch shows
                    ' the marker.
                    txt_cal_1_Box.Visibility = Windows.Visibility.Collapsed
                Else
                    ' Content is set every time a marker is shown, because the same control can
                    ' get either of the two texts depending on which branch a later window takes.
                    txt_cal_1_Box.Visibility = Windows.Visibility.Visible
                    ' Hiding a marker never clears its Content. A collapsed marker still holds the
                    ' text from the last window that showed it, so Content alone does not tell
                    ' whether the marker is on screen.
                    txt_cal_1_Box.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 0).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' Same rule against _anchorDate: the marker is hidden only when the day is
                ' strictly earlier, and visible from that date on with the second text.
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ' The same rule with _anchorDate: with the anchor on dateCurr+10 and rangeCtrl
                    ' 0, this branch hides the offset 0 marker, and it shows markers from offset
                    ' 10 on.
                    txt_cal_1_Box.Visibility = Windows.Visibility.Collapsed
                Else
                    txt_cal_1_Box.Visibility = Windows.Visibility.Visible
                    ' The _anchorDate branch always writes this second text and the
                    ' _distributionDate branch always writes the first, so the text on a visible
                    ' marker tells which branch showed it.
                    txt_cal_1_Box.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 1: Button5 and _dateOptions(1) hold this day, and GetAlbumLabel14 is its
            ' marker. Same rule as offset 0.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 1).ToString(StringDecoder.GetString(1203324372))
            ' When the first test fails, the day is formatted again for the ElseIf. Both calls
            ' give the same text, since nothing between them changes the thread culture, so each
            ' day takes at most one branch. The first test wins, so a day whose text matched both
            ' literals would be checked only against _distributionDate.
            If dateCurr.AddDays(rangeCtrl + 1).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                ' Offset 1 with rangeCtrl 30 is dateCurr+31. If _distributionDate is dateCurr+31,
                ' the test is false and GetAlbumLabel14 shows. If it is dateCurr+32, the day is
                ' earlier and the marker stays collapsed.
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel14.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel14.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel14.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 1).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' This test is reached only after the first text test failed. GetAlbumLabel14 then
                ' either stays collapsed or shows the second text, never the first.
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel14.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel14.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel14.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 2: Button62 and _dateOptions(2), marker GetAlbumLabel15.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 2).ToString(StringDecoder.GetString(1203324372))
            ' Offset 2 is dateCurr+2 with rangeCtrl 0 and dateCurr+32 with rangeCtrl 30. This
            ' marker's visibility depends only on this day and the two reference dates, not on
            ' what the neighbouring offsets did.
            If dateCurr.AddDays(rangeCtrl + 2).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel15.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel15.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel15.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 2).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel15.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel15.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel15.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 3: Button7 and _dateOptions(3), marker GetAlbumLabel16.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 3).ToString(StringDecoder.GetString(1203324372))
            ' Offset 3: with rangeCtrl 0 and _distributionDate at dateCurr+3, this is the first
            ' offset whose distribution-branch marker shows. Offsets 0 to 2 in that branch stay
            ' collapsed.
            If dateCurr.AddDays(rangeCtrl + 3).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel16.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel16.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel16.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 3).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel16.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel16.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel16.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 4: Button82 and _dateOptions(4), marker GetAlbumLabel17.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 4).ToString(StringDecoder.GetString(1203324372))
            ' Offset 4: GetAlbumLabel17 is followed by GetAlbumLabel22 at offset 5, so label
            ' numbers do not locate a day's marker. The order of the reset list and the blocks
            ' does.
            If dateCurr.AddDays(rangeCtrl + 4).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel17.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel17.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel17.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 4).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel17.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel17.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel17.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 5: Button13 and _dateOptions(5), marker GetAlbumLabel22.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 5).ToString(StringDecoder.GetString(1203324372))
            ' Offset 5: a day whose text matches neither literal skips both branches.
            ' GetAlbumLabel22 then keeps the Collapsed state from the reset and whatever Content
            ' it held before.
            If dateCurr.AddDays(rangeCtrl + 5).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel22.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel22.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel22.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 5).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel22.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel22.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel22.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 6: Button14 and _dateOptions(6), marker txt_cal_7_Box.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 6).ToString(StringDecoder.GetString(1203324372))
            ' Offset 6 is dateCurr+6 with rangeCtrl 0 and dateCurr+36 with rangeCtrl 30. Its
            ' marker is txt_cal_7_Box, whose number is one above the offset.
            If dateCurr.AddDays(rangeCtrl + 6).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    txt_cal_7_Box.Visibility = Windows.Visibility.Collapsed
                Else
                    txt_cal_7_Box.Visibility = Windows.Visibility.Visible
                    txt_cal_7_Box.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 6).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' The reference date's formatted text is parsed back inside this test. If that
                ' text does not parse, the exception is raised at the first day that reaches this
                ' branch. Example: if that is offset 6, offsets 0 to 5 are complete and markers 6
                ' to 29 stay collapsed.
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    txt_cal_7_Box.Visibility = Windows.Visibility.Collapsed
                Else
                    txt_cal_7_Box.Visibility = Windows.Visibility.Visible
                    txt_cal_7_Box.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 7: Button15 and _dateOptions(7), marker GetAlbumLabel24.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 7).ToString(StringDecoder.GetString(1203324372))
            ' Offset 7 is dateCurr+7 with rangeCtrl 0 and dateCurr+37 with rangeCtrl 30.
            ' Visibility and Content are both set before the method returns, so the marker is not
            ' drawn on screen with its old text.
            If dateCurr.AddDays(rangeCtrl + 7).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel24.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel24.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel24.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 7).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel24.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel24.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel24.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 8: Button16 and _dateOptions(8), marker GetAlbumLabel25.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 8).ToString(StringDecoder.GetString(1203324372))
            ' Offset 8 is dateCurr+38 when rangeCtrl is 30. A marker shown here stays shown only
            ' until the next refresh, whose reset collapses it before this block decides again.
            If dateCurr.AddDays(rangeCtrl + 8).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel25.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel25.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel25.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 8).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel25.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel25.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel25.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 9: Button17 and _dateOptions(9), marker ReleaseLabel02.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 9).ToString(StringDecoder.GetString(1203324372))
            ' Offset 9: if _distributionDate and _anchorDate hold the same day, a day on or after
            ' it gets a visible marker in either branch. Only the text differs.
            If dateCurr.AddDays(rangeCtrl + 9).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel02.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel02.Visibility = Windows.Visibility.Visible
                    ReleaseLabel02.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 9).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel02.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel02.Visibility = Windows.Visibility.Visible
                    ReleaseLabel02.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 10: Button18 and _dateOptions(10), marker ReleaseLabel03.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 10).ToString(StringDecoder.GetString(1203324372))
            ' rangeCtrl may be negative. With -30, offset 10 is dateCurr-20, and the whole window,
            ' dateCurr-30 through dateCurr-1, lies before dateCurr.
            If dateCurr.AddDays(rangeCtrl + 10).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel03.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel03.Visibility = Windows.Visibility.Visible
                    ReleaseLabel03.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 10).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel03.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel03.Visibility = Windows.Visibility.Visible
                    ReleaseLabel03.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 11: Button9 and _dateOptions(11), marker txt_cal_12_Box.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 11).ToString(StringDecoder.GetString(1203324372))
            ' Offset 11, with txt_cal_12_Box as its marker: with rangeCtrl 30 this is dateCurr+41.
            ' Only the marker is touched here, because the button and slot for this offset were
            ' already written above.
            If dateCurr.AddDays(rangeCtrl + 11).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    txt_cal_12_Box.Visibility = Windows.Visibility.Collapsed
                Else
                    txt_cal_12_Box.Visibility = Windows.Visibility.Visible
                    txt_cal_12_Box.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 11).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    txt_cal_12_Box.Visibility = Windows.Visibility.Collapsed
                Else
                    txt_cal_12_Box.Visibility = Windows.Visibility.Visible
                    txt_cal_12_Box.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 12: Button19 and _dateOptions(12), marker txt_cal_13_Box.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 12).ToString(StringDecoder.GetString(1203324372))
            ' Offset 12 is dateCurr+12 with rangeCtrl 0 and dateCurr+42 with rangeCtrl 30. If
            ' _distributionDate lies before the window, every day that takes this branch shows its
            ' marker. If it lies after the window's last day, none does.
            If dateCurr.AddDays(rangeCtrl + 12).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    txt_cal_13_Box.Visibility = Windows.Visibility.Collapsed
                Else
                    txt_cal_13_Box.Visibility = Windows.Visibility.Visible
                    txt_cal_13_Box.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 12).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    txt_cal_13_Box.Visibility = Windows.Visibility.Collapsed
                Else
                    txt_cal_13_Box.Visibility = Windows.Visibility.Visible
                    txt_cal_13_Box.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 13: GetActionButton01 and _dateOptions(13), marker ReleaseLabel05.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 13).ToString(StringDecoder.GetString(1203324372))
            ' Offset 13 opens the run of GetActionButton controls: dateCurr+13 with rangeCtrl 0
            ' and dateCurr+43 with rangeCtrl 30.
            If dateCurr.AddDays(rangeCtrl + 13).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel05.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel05.Visibility = Windows.Visibility.Visible
                    ReleaseLabel05.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 13).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel05.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel05.Visibility = Windows.Visibility.Visible
                    ReleaseLabel05.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 14: GetActionButton02 and _dateOptions(14), marker ReleaseLabel06.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 14).ToString(StringDecoder.GetString(1203324372))
            ' Offset 14 is the fifteenth day of the window: dateCurr+14 with rangeCtrl 0, two
            ' weeks after dateCurr, or dateCurr+44 with rangeCtrl 30.
            If dateCurr.AddDays(rangeCtrl + 14).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel06.Visibility = Windows.Visibility.Visible
                    ReleaseLabel06.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 14).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel06.Visibility = Windows.Visibility.Visible
                    ReleaseLabel06.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 15: GetActionButton03 and _dateOptions(15), marker Canvas12.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 15).ToString(StringDecoder.GetString(1203324372))
            ' Offset 15 is dateCurr+15 with rangeCtrl 0 and dateCurr+45 with rangeCtrl 30. Its
            ' marker Canvas12 follows exactly the same rule and texts as the label markers.
            If dateCurr.AddDays(rangeCtrl + 15).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    Canvas12.Visibility = Windows.Visibility.Collapsed
                Else
                    Canvas12.Visibility = Windows.Visibility.Visible
                    ' Canvas12 takes the same Content assignment as the labels, so whatever its
                    ' declared type, it holds one of the two marker texts once shown.
                    Canvas12.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 15).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    Canvas12.Visibility = Windows.Visibility.Collapsed
                Else
                    Canvas12.Visibility = Windows.Visibility.Visible
                    Canvas12.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 16: GetActionButton04 and _dateOptions(16), marker Canvas2.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 16).ToString(StringDecoder.GetString(1203324372))
            ' Offset 16 is dateCurr+16 with rangeCtrl 0 and dateCurr+46 with rangeCtrl 30. It is
            ' the last offset before Button10 breaks the run of GetActionButton controls.
            If dateCurr.AddDays(rangeCtrl + 16).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    Canvas2.Visibility = Windows.Visibility.Collapsed
                Else
                    Canvas2.Visibility = Windows.Visibility.Visible
                    Canvas2.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 16).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    Canvas2.Visibility = Windows.Visibility.Collapsed
                Else
                    Canvas2.Visibility = Windows.Visibility.Visible
                    Canvas2.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 17: Button10 and _dateOptions(17), marker GetAlbumLabel19.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 17).ToString(StringDecoder.GetString(1203324372))
            ' Offset 17 is shown on Button10: dateCurr+17 with rangeCtrl 0 and dateCurr+47 with
            ' rangeCtrl 30. Its marker is GetAlbumLabel19.
            If dateCurr.AddDays(rangeCtrl + 17).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel19.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel19.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel19.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 17).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel19.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel19.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel19.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 18: GetActionButton05 and _dateOptions(18), marker GetCanvasPanel01.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 18).ToString(StringDecoder.GetString(1203324372))
            ' Offset 18 is dateCurr+18 with rangeCtrl 0 and dateCurr+48 with rangeCtrl 30.
            ' GetCanvasPanel01 is its marker and takes Content the same way as the labels.
            If dateCurr.AddDays(rangeCtrl + 18).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
                Else
                    GetCanvasPanel01.Visibility = Windows.Visibility.Visible
                    GetCanvasPanel01.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 18).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
                Else
                    GetCanvasPanel01.Visibility = Windows.Visibility.Visible
                    GetCanvasPanel01.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 19: GetActionButton06 and _dateOptions(19), marker GetCanvasPanel02.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 19).ToString(StringDecoder.GetString(1203324372))
            ' Offset 19 is dateCurr+19 with rangeCtrl 0 and dateCurr+49 with rangeCtrl 30. A
            ' reference date equal to this day shows GetCanvasPanel02, because only a strictly
            ' earlier day keeps it collapsed.
            If dateCurr.AddDays(rangeCtrl + 19).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
                Else
                    GetCanvasPanel02.Visibility = Windows.Visibility.Visible
                    GetCanvasPanel02.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 19).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
                Else
                    GetCanvasPanel02.Visibility = Windows.Visibility.Visible
                    GetCanvasPanel02.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 20: GetActionButton07 and _dateOptions(20), marker Canvas1.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 20).ToString(StringDecoder.GetString(1203324372))
            ' Offset 20 is dateCurr+20 with rangeCtrl 0 and dateCurr+50 with rangeCtrl 30. Canvas1
            ' is its marker, not to be confused with Canvas12 at offset 15 or Canvas22 at offset
            ' 21.
            If dateCurr.AddDays(rangeCtrl + 20).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    Canvas1.Visibility = Windows.Visibility.Collapsed
                Else
                    Canvas1.Visibility = Windows.Visibility.Visible
                    Canvas1.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 20).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    Canvas1.Visibility = Windows.Visibility.Collapsed
                Else
                    Canvas1.Visibility = Windows.Visibility.Visible
                    Canvas1.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 21: GetActionButton08 and _dateOptions(21), marker Canvas22.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 21).ToString(StringDecoder.GetString(1203324372))
            ' Offset 21 is dateCurr+21 with rangeCtrl 0, three weeks after dateCurr, and
            ' dateCurr+51 with rangeCtrl 30.
            If dateCurr.AddDays(rangeCtrl + 21).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    Canvas22.Visibility = Windows.Visibility.Collapsed
                Else
                    Canvas22.Visibility = Windows.Visibility.Visible
                    Canvas22.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 21).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    Canvas22.Visibility = Windows.Visibility.Collapsed
                Else
                    Canvas22.Visibility = Windows.Visibility.Visible
                    Canvas22.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 22: GetActionButton09 and _dateOptions(22), marker ReleaseLabel13.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 22).ToString(StringDecoder.GetString(1203324372))
            ' Offset 22 is dateCurr+22 with rangeCtrl 0 and dateCurr+52 with rangeCtrl 30. If an
            ' exception is raised in this block, markers for offsets 0 to 21 keep the state just
            ' set, while 22 to 29 stay collapsed.
            If dateCurr.AddDays(rangeCtrl + 22).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel13.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel13.Visibility = Windows.Visibility.Visible
                    ReleaseLabel13.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 22).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel13.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel13.Visibility = Windows.Visibility.Visible
                    ReleaseLabel13.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 23: Button11 and _dateOptions(23), marker GetAlbumLabel20.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 23).ToString(StringDecoder.GetString(1203324372))
            ' Offset 23 is shown on Button11: dateCurr+23 with rangeCtrl 0 and dateCurr+53 with
            ' rangeCtrl 30. Its marker, GetAlbumLabel20, sits between ReleaseLabel13 and
            ' ReleaseLabel14 in the reset list.
            If dateCurr.AddDays(rangeCtrl + 23).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel20.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel20.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel20.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 23).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel20.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel20.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel20.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 24: GetActionButton10 and _dateOptions(24), marker ReleaseLabel14.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 24).ToString(StringDecoder.GetString(1203324372))
            ' Offset 24 is dateCurr+24 with rangeCtrl 0 and dateCurr+54 with rangeCtrl 30. From
            ' here to offset 28, the markers are ReleaseLabel14 to ReleaseLabel18 in order.
            If dateCurr.AddDays(rangeCtrl + 24).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel14.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel14.Visibility = Windows.Visibility.Visible
                    ReleaseLabel14.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 24).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel14.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel14.Visibility = Windows.Visibility.Visible
                    ReleaseLabel14.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 25: DayButton26 and _dateOptions(25), marker ReleaseLabel15.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 25).ToString(StringDecoder.GetString(1203324372))
            ' Offset 25 is shown on DayButton26: dateCurr+25 with rangeCtrl 0 and dateCurr+55 with
            ' rangeCtrl 30.
            If dateCurr.AddDays(rangeCtrl + 25).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel15.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel15.Visibility = Windows.Visibility.Visible
                    ReleaseLabel15.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 25).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel15.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel15.Visibility = Windows.Visibility.Visible
                    ReleaseLabel15.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 26: GetActionButton12 and _dateOptions(26), marker ReleaseLabel16.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 26).ToString(StringDecoder.GetString(1203324372))
            ' Offset 26 is dateCurr+26 with rangeCtrl 0 and dateCurr+56 with rangeCtrl 30. Its
            ' button is GetActionButton12, since the GetActionButton numbers skip 11.
            If dateCurr.AddDays(rangeCtrl + 26).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel16.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel16.Visibility = Windows.Visibility.Visible
                    ReleaseLabel16.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 26).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel16.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel16.Visibility = Windows.Visibility.Visible
                    ReleaseLabel16.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 27: DayButton28 and _dateOptions(27), marker ReleaseLabel17.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 27).ToString(StringDecoder.GetString(1203324372))
            ' Offset 27 is shown on DayButton28: dateCurr+27 with rangeCtrl 0 and dateCurr+57 with
            ' rangeCtrl 30.
            If dateCurr.AddDays(rangeCtrl + 27).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel17.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel17.Visibility = Windows.Visibility.Visible
                    ReleaseLabel17.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 27).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel17.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel17.Visibility = Windows.Visibility.Visible
                    ReleaseLabel17.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 28: GetActionButton142 and _dateOptions(28), marker ReleaseLabel18.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 28).ToString(StringDecoder.GetString(1203324372))
            ' Offset 28 is dateCurr+28 with rangeCtrl 0, four weeks after dateCurr, and
            ' dateCurr+58 with rangeCtrl 30. Its button is GetActionButton142.
            If dateCurr.AddDays(rangeCtrl + 28).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel18.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel18.Visibility = Windows.Visibility.Visible
                    ReleaseLabel18.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 28).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    ReleaseLabel18.Visibility = Windows.Visibility.Collapsed
                Else
                    ReleaseLabel18.Visibility = Windows.Visibility.Visible
                    ReleaseLabel18.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' Offset 29, the last day of the window: Button12 and _dateOptions(29), marker
            ' GetAlbumLabel21.
            dateFixValid = dateCurr.AddDays(rangeCtrl + 29).ToString(StringDecoder.GetString(1203324372))
            ' Offset 29 is dateCurr+29 with rangeCtrl 0 and dateCurr+59 with rangeCtrl 30. The day
            ' after it is the value written to _minDate below.
            If dateCurr.AddDays(rangeCtrl + 29).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                If dateFixValid < _distributionDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel21.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel21.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel21.Content = StringDecoder.GetString(1203304383)
                End If
            ElseIf dateCurr.AddDays(rangeCtrl + 29).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                If dateFixValid < _anchorDate.ToString(StringDecoder.GetString(1203324372)) Then
                    GetAlbumLabel21.Visibility = Windows.Visibility.Collapsed
                Else
                    GetAlbumLabel21.Visibility = Windows.Visibility.Visible
                    GetAlbumLabel21.Content = StringDecoder.GetString(1203304279)
                End If
            End If
            ' _minDate is the first day after the window: with rangeCtrl 0 it is dateCurr+30, with
            ' rangeCtrl 30 it is dateCurr+60. It is set last. If anything above throws, _minDate
            ' keeps its previous value while the buttons and _dateOptions may already hold the new
            ' window.
            _minDate = dateCurr.AddDays(rangeCtrl + 30)
            rangeCtrl += 30
        Catch ex As Exception
            ' The log entry holds the message followed by the full exception text. Anything thrown
            ' inside the Try ends up here, including AddDays going past the DateTime range
            ' (ArgumentOutOfRangeException) and a formatted date that does not parse back. Nothing
            ' is rethrown, so the caller gets no sign that the refresh stopped early.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            num_Of_Days_Viewable = 0
        End Try
    End Sub
#End Region
End Class
