' Fills and drives an awards-and-festivals screen from shared arrays that are filled before it
' runs: 21 award slots (A_*), 21 festival slots (F_*), 101 festival-entry slots (A_Fest*), 1001
' choice records (C_*) and 1001 festival-detail records (F_FI_*). Loading fills only this year's
' award list. Button clicks swap which panels are visible, and the festival and last-year award
' lists are filled only when their buttons are pressed. Selecting an award fills its detail labels
' and a sub-list of its festival entries. Selecting an entry from that sub-list looks up the
' matching choice record for the award name and year, and fills the nominee and winner labels.
' Every handler first sets the thread culture to en-US, so year and month formatting and the CInt
' year parses behave the same on any machine.
Imports System.Threading
Imports System.Globalization

Partial Public Class User_AwardsFestivals
    ''' <summary>
    ''' Empties both festival lists and all twenty festival detail labels, then lists every
    ''' non-empty F_name in both lists, this year's and last year's. The two lists share one name
    ''' list; the selection handlers tell the years apart through F_FI_year.
    ''' </summary>
    Private Sub fillFestivals()
        ' en-US makes ToString("MMMM") give English month names and keeps "yyyy" output parseable
        ' by CInt in the handlers.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim X As Integer = 0
        Try
            ' Clearing first lets repeated clicks on the festivals button refill the lists without
            ' duplicate entries.
            lFestivals_Thisyear.Items.Clear()
            lFestivals_Lastyear.Items.Clear()
            lblFestival_TY_name.Content = String.Empty
            lblFestival_TY_rating.Content = String.Empty
            lblFestival_TY_date.Content = String.Empty
            lblFestival_TY_days.Content = String.Empty
            lblFestival_TY_genre.Content = String.Empty
            lblFestival_TY_Continent.Content = String.Empty
            lblFestival_TY_performers.Content = String.Empty
            lblFestival_TY_type.Content = String.Empty
            lblFestival_TY_Artists.Content = String.Empty
            lblFestival_TY_Ratings.Content = String.Empty
            lblFestival_LY_name.Content = String.Empty
            lblFestival_LY_rating.Content = String.Empty
            lblFestival_LY_date.Content = String.Empty
            lblFestival_LY_days.Content = String.Empty
            lblFestival_LY_genre.Content = String.Empty
            lblFestival_LY_continent.Content = String.Empty
            lblFestival_LY_performers.Content = String.Empty
            lblFestival_LY_types.Content = String.Empty
            lblFestival_LY_artists.Content = String.Empty
            lblFestival_LY_ratings.Content = String.Empty

            X = 0
            ' Walks the 21 festival slots, 0 to 20.
            Do Until X = 21
                ' A VB string compare treats Nothing as equal to String.Empty, so unset slots are
                ' skipped as well as blank ones.
                If F_name(X) <> String.Empty Then
                    lFestivals_Thisyear.Items.Add(F_name(X))
                    lFestivals_Lastyear.Items.Add(F_name(X))
                End If
                X = X + 1
            Loop

            ' The header text is built from ThisYear minus one year, formatted as a four-digit
            ' year.
            lblFestyear.Content = "Festivals - " & ThisYear.AddYears(-1).ToString("yyyy")
        Catch ex As Exception
            ' On failure the error is logged and the lists keep whatever was added before the
            ' exception.
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
            Return
        Finally
            X = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Resets this year's award list, its festival sub-list and every this-year award label, then
    ''' lists each non-empty A_name. Me_Loaded is its only caller.
    ''' </summary>
    Private Sub fillThisYear()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim X As Integer = 0
        Try
            ' Clearing the sub-list before the main list means a stale selection in the sub-list
            ' cannot outlive the refill.
            lAward_TY_Awards.Items.Clear()
            lAwards_thisyear.Items.Clear()
            lblAward_TY_name.Content = String.Empty
            lblAward_TY_Continent.Content = String.Empty
            lblAward_TY_tv.Content = String.Empty
            lblAward_TY_Rating.Content = String.Empty
            lblAward_TY_date.Content = String.Empty
            lblAward_TY_AP_Title.Content = String.Empty
            lblAward_TY_AP_Nominee1.Content = String.Empty
            lblAward_TY_AP_Nominee2.Content = String.Empty
            lblAward_TY_AP_Nominee3.Content = String.Empty
            lblAward_TY_AP_Nominee4.Content = String.Empty
            lblAward_TY_AP_Nominee5.Content = String.Empty
            lblAward_TY_AP_List.Content = String.Empty
            lblAward_TY_AP_winner.Content = String.Empty

            X = 0
            ' Walks the 21 award slots. Blank and Nothing names are both skipped.
            Do Until X = 21
                If A_name(X) <> String.Empty Then
                    lAwards_thisyear.Items.Add(A_name(X))
                End If
                X = X + 1
            Loop
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
            X = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as fillThisYear, but for the last-year award list. It is called on every click
    ''' of the last-year button, so the Clear calls keep the list free of duplicates.
    ''' </summary>
    Private Sub fillLastYear()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim X As Integer = 0
        Try
            lAwards_lastyear.Items.Clear()
            lAward_LY_Awards.Items.Clear()
            lblAward_LY_name.Content = String.Empty
            lblAward_LY_Continent.Content = String.Empty
            lblAward_LY_tv.Content = String.Empty
            lblAward_LY_Rating.Content = String.Empty
            lblAward_LY_date.Content = String.Empty

            X = 0
            ' Both award lists come from the same A_name array; only the year used in later
            ' lookups differs.
            Do Until X = 21
                If A_name(X) <> String.Empty Then
                    lAwards_lastyear.Items.Add(A_name(X))
                End If
                X = X + 1
            Loop
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
            X = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the control is loaded. Calling fillThisYear clears the list first, so a second
    ''' Loaded event does not duplicate items. It then shows the awards panel with this year's
    ''' awards and hides both festival panels and last year's awards.
    ''' </summary>
    Private Sub Me_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            ' Only this year's award list is filled here; the festival and last-year lists wait
            ' for their button handlers.
            fillThisYear()
            CFestivals.Visibility = System.Windows.Visibility.Hidden
            cAwards.Visibility = System.Windows.Visibility.Visible
            cThisYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            cLastYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            cAwards_thisyear.Visibility = System.Windows.Visibility.Visible
            cAwards_lastyear.Visibility = System.Windows.Visibility.Hidden
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Fills this year's award details for the selected award, then rebuilds the festival sub-list
    ''' from the award's ten A_NA slots. Entries with A_Fest 1 are listed by name, and one "All
    ''' Other Fests" item is appended when any slot has A_Fest 2.
    ''' </summary>
    Private Sub AThisyears_selChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lAwards_thisyear.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim X As Integer = 0
        Dim Y As Integer = 0
        Try
            ' The sub-list is emptied before the selection guard, so deselecting an award also
            ' empties its festival list.
            lAward_TY_Awards.Items.Clear()
            ' SelectedIndex is -1 when the list has been cleared or nothing is chosen, for example
            ' while fillThisYear refills it.
            If lAwards_thisyear.SelectedIndex <> -1 Then
                X = 0
                Do Until X = 21
                    ' Is compares references, so the match depends on the list items being the
                    ' very string objects fillThisYear took from A_name.
                    If lAwards_thisyear.SelectedItem Is A_name(X) Then
                        lblAward_TY_name.Content = A_name(X) 'Award Name
                        lblAward_TY_Continent.Content = A_Continent(X) 'Award Continent
                        ' A_NA_III(X) True picks the panel wording; any other value shows the
                        ' public wording.
                        If A_NA_III(X) = True Then
                            lblAward_TY_tv.Content = "Decided by: Award Panel"
                        Else
                            lblAward_TY_tv.Content = "Decided by: Public"
                        End If

                        ' A_Count is shown as a plain number followed by the years text, for
                        ' example 12 gives "12 years broadcasted".
                        lblAward_TY_Rating.Content = A_Count(X) & " years broadcasted" 'Award number of occurences
                        ' Only the day and month of A_Day are used, and the year shown is always
                        ' ThisYear's. With A_Day on the 14th of March, the text is
                        ' FormatDayOrdinal(14), then " March ", then ThisYear's year.
                        lblAward_TY_date.Content = FormatDayOrdinal(CInt(A_Day(X).ToString("dd"))) & " " & A_Day(X).ToString("MMMM") & " " & ThisYear.ToString("yyyy") 'Current year Award Date
                        ' The nominee panel is blanked so details from a previously selected award
                        ' or festival entry are not left on screen.
                        lblAward_TY_AP_Title.Content = String.Empty
                        lblAward_TY_AP_Nominee1.Content = String.Empty 'Current year nominees
                        lblAward_TY_AP_Nominee2.Content = String.Empty 'Current year nominees
                        lblAward_TY_AP_Nominee3.Content = String.Empty 'Current year nominees
                        lblAward_TY_AP_Nominee4.Content = String.Empty 'Current year nominees
                        lblAward_TY_AP_Nominee5.Content = String.Empty 'Current year nominees
                        lblAward_TY_AP_List.Content = String.Empty
                        lblAward_TY_AP_winner.Content = String.Empty 'Current year winner
                        ' First pass over the ten slots: 999 marks an empty slot, and A_NA holds
                        ' an index into the A_Fest and A_Fest_name arrays.
                        Y = 0
                        Do Until Y = 10
                            ' Only entries marked 1 in A_Fest are listed by their own name here.
                            If A_NA(X, Y) <> 999 And A_Fest(A_NA(X, Y)) = 1 Then
                                lAward_TY_Awards.Items.Add(A_Fest_name(A_NA(X, Y)))
                            End If
                            Y = Y + 1
                        Loop

                        ' Second pass: the first slot whose entry is marked 2 adds the single
                        ' grouped item, and Exit Sub stops there, so it appears at most once and
                        ' always last.
                        Y = 0
                        Do Until Y = 10
                            If A_NA(X, Y) <> 999 And A_Fest(A_NA(X, Y)) = 2 Then
                                lAward_TY_Awards.Items.Add("All Other Fests")
                                Exit Sub
                            End If
                            Y = Y + 1
                        Loop
                        ' Award names are found at most once per selection; the outer scan stops
                        ' after the first match.
                        Exit Do
                    End If
                    X = X + 1
                Loop
            End If
        Catch ex As Exception

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Fills this year's nominee panel for the entry chosen in the festival sub-list. It depends on
    ''' AThisyears_selChanged having built that sub-list for the award selected in lAwards_thisyear.
    ''' Choice records are matched by award name and by a year equal to ThisYear's year.
    ''' </summary>
    Private Sub HereAwardTy(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lAward_TY_Awards.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim f As Integer = 0 'Festivals List Counter
        Dim C As Integer = 0 'Choices List Counter
        Dim A As Integer = 0 'Awards List Counter
        ' 9999 is the sentinel for "not found yet" for both the award index and the slot index.
        Dim Ac As Integer = 9999 'Best Choice Awards List Pointer Holder
        Dim Fc As Integer = 9999 'Best Choice Festivals List Pointer Holder
        Try
            ' Rebuilding the sub-list clears its selection and raises this handler with -1, which
            ' is ignored here.
            If lAward_TY_Awards.SelectedIndex <> -1 Then
                lblAward_TY_AP_Nominee1.Content = String.Empty
                lblAward_TY_AP_Nominee2.Content = String.Empty
                lblAward_TY_AP_Nominee3.Content = String.Empty
                lblAward_TY_AP_Nominee4.Content = String.Empty
                lblAward_TY_AP_Nominee5.Content = String.Empty
                lblAward_TY_AP_winner.Content = String.Empty

                A = 0
                ' Ac ends up as the index of the selected award in A_name, found by reference as
                ' in the list handler.
                Do Until A = 21 'Find Award_TY ID
                    If A_name(A) Is lAwards_thisyear.SelectedItem Then
                        Ac = A
                        Exit Do
                    End If
                    A = A + 1
                Loop

                ' The grouped item is a string literal, and .NET interns literals, so Is matches
                ' the same literal added by the list handler.
                If lAward_TY_Awards.SelectedItem Is "All Other Fests" Then
                    lblAward_TY_AP_Title.Content = "All Other Fests"
                    lblAward_TY_AP_List.Content = "Decided by: Public"
                    C = 0
                    ' Scans the 1001 choice records for the first one with this award's name and
                    ' this year's year number.
                    Do Until C = 1001 'Seek for this year in CHOICE
                        If C_A(C) = CStr(lAwards_thisyear.SelectedItem) And C_AY(C) = CInt(ThisYear.ToString("yyyy")) Then
                            A = 0
                            ' Puts the non-empty C_Other values of the record, in slot order, into
                            ' the first empty nominee label. Values after the fifth filled label
                            ' are dropped.
                            Do Until A = 10
                                If C_Other(C, A) <> String.Empty Then
                                    If CStr(lblAward_TY_AP_Nominee1.Content) = String.Empty Then
                                        lblAward_TY_AP_Nominee1.Content = C_Other(C, A)
                                    ElseIf CStr(lblAward_TY_AP_Nominee2.Content) = String.Empty Then
                                        lblAward_TY_AP_Nominee2.Content = C_Other(C, A)
                                    ElseIf CStr(lblAward_TY_AP_Nominee3.Content) = String.Empty Then
                                        lblAward_TY_AP_Nominee3.Content = C_Other(C, A)
                                    ElseIf CStr(lblAward_TY_AP_Nominee4.Content) = String.Empty Then
                                        lblAward_TY_AP_Nominee4.Content = C_Other(C, A)
                                    ElseIf CStr(lblAward_TY_AP_Nominee5.Content) = String.Empty Then
                                        lblAward_TY_AP_Nominee5.Content = C_Other(C, A)
                                    End If
                                End If
                                A = A + 1
                            Loop
                            A = 0
                            ' Fc becomes the first of the award's slots whose entry is marked 2 in
                            ' A_Fest.
                            Do Until A = 10 'Find first grouped category slot
                                If A_NA(Ac, A) <> 999 AndAlso A_Fest(A_NA(Ac, A)) = 2 Then
                                    Fc = A
                                    Exit Do
                                End If
                                A = A + 1
                            Loop
                            ' Nominee 1 is then set to the grouped slot's value, replacing
                            ' whatever the fill loop put there, but only when that value is not
                            ' empty.
                            If C_Other(C, Fc) <> String.Empty Then
                                lblAward_TY_AP_Nominee1.Content = C_Other(C, Fc)
                            End If
                            ' Only the first matching choice record is used.
                            Exit Do
                        End If
                        C = C + 1
                    Loop
                Else
                    f = 0
                    ' Finds the selected entry among the 101 festival entries by reference,
                    ' limited to entries marked 1, which are the only ones listed by name.
                    Do Until f = 101 'Award_TY IN CHOICE search
                        If A_Fest_name(f) Is lAward_TY_Awards.SelectedItem AndAlso A_Fest(f) = 1 Then
                            lblAward_TY_AP_Title.Content = A_Fest_name(f)
                            lblAward_TY_AP_List.Content = "Decided by: Public"
                            C = 0
                            Do Until C = 1001 'Find ACHOICE ID
                                ' Same record match as in the grouped branch: award name as a
                                ' string and year number from ThisYear.
                                If C_A(C) = CStr(lAwards_thisyear.SelectedItem) And C_AY(C) = CInt(ThisYear.ToString("yyyy")) Then
                                    A = 0
                                    ' Fc is the position, among the award's ten slots, of the
                                    ' entry being shown; the C_* arrays are indexed by that
                                    ' position.
                                    Do Until A = 10 'Find Festival_TY ID
                                        If A_Fest_name(A_NA(Ac, A)) Is lAward_TY_Awards.SelectedItem Then
                                            Fc = A
                                            Exit Do
                                        End If
                                        A = A + 1
                                    Loop

                                    ' Each of the five nominee labels and the winner label pairs a
                                    ' name array with a second array, joined by "(" and skipped
                                    ' when the name is empty.
                                    If C_NO(C, Fc) <> String.Empty Then
                                        lblAward_TY_AP_Nominee1.Content = C_NO(C, Fc) & "(" & C_NC(C, Fc)
                                    End If
                                    If C_NT(C, Fc) <> String.Empty Then
                                        lblAward_TY_AP_Nominee2.Content = C_NT(C, Fc) & "(" & C_NCT(C, Fc)
                                    End If
                                    If C_NTH(C, Fc) <> String.Empty Then
                                        lblAward_TY_AP_Nominee3.Content = C_NTH(C, Fc) & "(" & C_NCTH(C, Fc)
                                    End If
                                    If C_NF(C, Fc) <> String.Empty Then
                                        lblAward_TY_AP_Nominee4.Content = C_NF(C, Fc) & "(" & C_NCF(C, Fc)
                                    End If
                                    If C_NFI(C, Fc) <> String.Empty Then
                                        lblAward_TY_AP_Nominee5.Content = C_NFI(C, Fc) & "(" & C_NCFI(C, Fc)
                                    End If
                                    If C_w(C, Fc) <> String.Empty Then
                                        lblAward_TY_AP_winner.Content = C_w(C, Fc) & "(" & C_c(C, Fc) 'Winner Projection
                                    End If
                                    ' Leaves after the first matching record, so later records for
                                    ' the same award and year are never read.
                                    Exit Sub
                                End If
                                C = C + 1
                            Loop
                            Exit Do
                        End If
                        f = f + 1
                    Loop
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shows this year's awards and hides last year's awards and both festival panels. It does not
    ''' refill anything, so the list keeps its current selection.
    ''' </summary>
    Private Sub Award_TY_Thisyear(sender As Object, e As System.Windows.RoutedEventArgs) Handles bViewThisyears.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            cAwards_thisyear.Visibility = System.Windows.Visibility.Visible
            cAwards_lastyear.Visibility = System.Windows.Visibility.Hidden
            cThisYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            cLastYearsFestivals.Visibility = System.Windows.Visibility.Hidden
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows last year's awards panel and sets both titles to ThisYear minus one year.
    ''' </summary>
    Private Sub Award_LYears_Switch(sender As Object, e As System.Windows.RoutedEventArgs) Handles bViewLastyears.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            cAwards_thisyear.Visibility = System.Windows.Visibility.Hidden
            cAwards_lastyear.Visibility = System.Windows.Visibility.Visible
            cThisYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            cLastYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            lblYear.Content = "Festivals - " & ThisYear.AddYears(-1).ToString("yyyy")
            lblTitleAwards.Content = "Awards - " & ThisYear.AddYears(-1).ToString("yyyy")
            ' Refilling on every click clears last year's list, its sub-list and its labels, so
            ' any earlier selection is lost.
            fillLastYear()
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Last-year counterpart of HereAwardTy. It writes to the LY nominee labels and matches choice
    ''' records whose year is one less than ThisYear's.
    ''' </summary>
    Private Sub HereAwardLy(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lAward_LY_Awards.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim f As Integer = 0 'Festivals List Counter
        Dim C As Integer = 0 'Choices List Counter
        Dim A As Integer = 0 'Awards List Counter
        Dim Ac As Integer = 9999 'Best Choice Awards List Pointer Holder
        Dim Fc As Integer = 9999 'Best Choice Festivals List Pointer Holder
        Try
            If lAward_LY_Awards.SelectedIndex <> -1 Then
                lAward_LY_NomList1.Content = String.Empty
                lAward_LY_NomList2.Content = String.Empty
                lAward_LY_NomList3.Content = String.Empty
                lAward_LY_NomList4.Content = String.Empty
                lAward_LY_NomList5.Content = String.Empty
                lAward_LY_Winner.Content = String.Empty

                ' The grouped branch looks up the award index and the slot before scanning the
                ' choice records.
                If lAward_LY_Awards.SelectedItem Is "All Other Fests" Then
                    lAward_LY_Title.Content = "All Other Fests"
                    lblAward_LY_AP_List.Content = "Decided by: Public"
                    A = 0
                    Do Until A = 21 'Find Award_LY ID
                        If A_name(A) Is lAwards_lastyear.SelectedItem Then
                            Ac = A
                            Exit Do
                        End If
                        A = A + 1
                    Loop
                    A = 0
                    ' The slot is chosen by comparing each slot's festival name, by reference,
                    ' with the selected sub-list item.
                    Do Until A = 10 'Find Festival_LY ID
                        If A_Fest_name(A_NA(Ac, A)) Is lAward_LY_Awards.SelectedItem Then
                            Fc = A
                            Exit Do
                        End If
                        A = A + 1
                    Loop
                    C = 0
                    ' The first record whose award name matches and whose year is ThisYear minus
                    ' one is used.
                    Do Until C = 1001 'Seek for last year in CHOICE
                        If C_A(C) = CStr(lAwards_lastyear.SelectedItem) And C_AY(C) = CInt(ThisYear.AddYears(-1).ToString("yyyy")) Then
                            A = 0
                            ' Non-empty C_Other values, in slot order, go into the first empty
                            ' label among the five; any beyond five are dropped.
                            Do Until A = 10
                                If C_Other(C, A) <> String.Empty Then
                                    If CStr(lAward_LY_NomList1.Content) = String.Empty Then
                                        lAward_LY_NomList1.Content = C_Other(C, A)
                                    ElseIf CStr(lAward_LY_NomList2.Content) = String.Empty Then
                                        lAward_LY_NomList2.Content = C_Other(C, A)
                                    ElseIf CStr(lAward_LY_NomList3.Content) = String.Empty Then
                                        lAward_LY_NomList3.Content = C_Other(C, A)
                                    ElseIf CStr(lAward_LY_NomList4.Content) = String.Empty Then
                                        lAward_LY_NomList4.Content = C_Other(C, A)
                                    ElseIf CStr(lAward_LY_NomList5.Content) = String.Empty Then
                                        lAward_LY_NomList5.Content = C_Other(C, A)
                                    End If
                                End If
                                A = A + 1
                            Loop
                            ' Nominee 1 is then replaced by the value in slot Fc when that value
                            ' is not empty.
                            If C_Other(C, Fc) <> String.Empty Then
                                lAward_LY_NomList1.Content = C_Other(C, Fc)
                            End If
                            Exit Do
                        End If
                        C = C + 1
                    Loop
                Else
                    ' Here the award index and slot are searched only after the selected name is
                    ' confirmed as an entry marked 1.
                    f = 0
                    Do Until f = 101 'Award_LY IN CHOICE search
                        If A_Fest_name(f) Is lAward_LY_Awards.SelectedItem AndAlso A_Fest(f) = 1 Then
                            lAward_LY_Title.Content = A_Fest_name(f)
                            lblAward_LY_AP_List.Content = "Decided by: Public"
                            A = 0
                            Do Until A = 21 'Find Award_LY ID
                                If A_name(A) Is lAwards_lastyear.SelectedItem Then
                                    Ac = A
                                    Exit Do
                                End If
                                A = A + 1
                            Loop
                            A = 0
                            Do Until A = 10 'Find Festival_LY ID
                                If A_Fest_name(A_NA(Ac, A)) Is lAward_LY_Awards.SelectedItem Then
                                    Fc = A
                                    Exit Do
                                End If
                                A = A + 1
                            Loop

                            C = 0
                            Do Until C = 1001 'Find ACHOICE ID
                                ' The first matching record fills up to five nominee labels and
                                ' the winner label, each only when its name part is not empty.
                                If C_A(C) = CStr(lAwards_lastyear.SelectedItem) And C_AY(C) = CInt(ThisYear.AddYears(-1).ToString("yyyy")) Then
                                    If C_NO(C, Fc) <> String.Empty Then
                                        lAward_LY_NomList1.Content = C_NO(C, Fc) & "(" & C_NC(C, Fc)
                                    End If
                                    If C_NT(C, Fc) <> String.Empty Then
                                        lAward_LY_NomList2.Content = C_NT(C, Fc) & "(" & C_NCT(C, Fc)
                                    End If
                                    If C_NTH(C, Fc) <> String.Empty Then
                                        lAward_LY_NomList3.Content = C_NTH(C, Fc) & "(" & C_NCTH(C, Fc)
                                    End If
                                    If C_NF(C, Fc) <> String.Empty Then
                                        lAward_LY_NomList4.Content = C_NF(C, Fc) & "(" & C_NCF(C, Fc)
                                    End If
                                    If C_NFI(C, Fc) <> String.Empty Then
                                        lAward_LY_NomList5.Content = C_NFI(C, Fc) & "(" & C_NCFI(C, Fc)
                                    End If
                                    If C_w(C, Fc) <> String.Empty Then
                                        lAward_LY_Winner.Content = C_w(C, Fc) & "(" & C_c(C, Fc) 'Winner Projection
                                    End If
                                    ' Exit Sub returns after that first record, which also ends
                                    ' the outer festival-entry scan.
                                    Exit Sub
                                End If
                                C = C + 1
                            Loop
                            Exit Do
                        End If
                        f = f + 1
                    Loop
                End If

            End If
        Catch ex As Exception

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Last-year counterpart of AThisyears_selChanged. It fills the LY award labels, blanks the
    ''' nominee panel and rebuilds lAward_LY_Awards from the award's ten slots.
    ''' </summary>
    Private Sub ALastyears_sel_Changed(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lAwards_lastyear.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim X As Integer = 0
        Dim Y As Integer = 0
        Try
            ' Clearing before the guard empties the sub-list even when the award selection is
            ' removed.
            lAward_LY_Awards.Items.Clear()
            If lAwards_lastyear.SelectedIndex <> -1 Then
                X = 0
                Do Until X = 21
                    ' This reference match works because fillLastYear added the A_name strings
                    ' themselves.
                    If lAwards_lastyear.SelectedItem Is A_name(X) Then
                        lblAward_LY_name.Content = A_name(X) 'Award Name
                        lblAward_LY_Continent.Content = A_Continent(X) 'Award Continent
                        If A_NA_III(X) = True Then
                            lblAward_LY_tv.Content = "Decided by: Award Panel"
                        Else
                            lblAward_LY_tv.Content = "Decided by: Public"
                        End If

                        lblAward_LY_Rating.Content = A_Count(X) & " years broadcasted" 'Award number of occurences
                        ' Same date format as this year's label, but the year is ThisYear minus
                        ' one; only the day and month come from A_Day.
                        lblAward_LY_date.Content = FormatDayOrdinal(CInt(A_Day(X).ToString("dd"))) & " " & A_Day(X).ToString("MMMM") & " " & ThisYear.AddYears(-1).ToString("yyyy") 'Last year Award Date
                        lAward_LY_Title.Content = String.Empty
                        lAward_LY_NomList1.Content = String.Empty 'Last year nominees
                        lAward_LY_NomList2.Content = String.Empty 'Last year nominees
                        lAward_LY_NomList3.Content = String.Empty 'Last year nominees
                        lAward_LY_NomList4.Content = String.Empty 'Last year nominees
                        lAward_LY_NomList5.Content = String.Empty 'Last year nominees
                        lblAward_LY_AP_List.Content = String.Empty
                        lAward_LY_Winner.Content = String.Empty 'Last year winner
                        ' Entries marked 1 are listed by name, in slot order.
                        Y = 0
                        Do Until Y = 10
                            If A_NA(X, Y) <> 999 And A_Fest(A_NA(X, Y)) = 1 Then
                                lAward_LY_Awards.Items.Add(A_Fest_name(A_NA(X, Y)))
                            End If
                            Y = Y + 1
                        Loop

                        ' The first slot marked 2 adds the one grouped item, and Exit Sub leaves
                        ' at once.
                        Y = 0
                        Do Until Y = 10
                            If A_NA(X, Y) <> 999 And A_Fest(A_NA(X, Y)) = 2 Then
                                lAward_LY_Awards.Items.Add("All Other Fests")
                                Exit Sub
                            End If
                            Y = Y + 1
                        Loop
                        Exit Do
                    End If
                    X = X + 1
                Loop
            End If
        Catch ex As Exception

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Restores the same panel layout as Me_Loaded without calling fillThisYear, so the award list
    ''' and its selection are kept.
    ''' </summary>
    Private Sub Award_THisyear_switch(sender As Object, e As System.Windows.RoutedEventArgs) Handles bAwards.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            CFestivals.Visibility = System.Windows.Visibility.Hidden
            cAwards.Visibility = System.Windows.Visibility.Visible
            cThisYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            cLastYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            cAwards_thisyear.Visibility = System.Windows.Visibility.Visible
            cAwards_lastyear.Visibility = System.Windows.Visibility.Hidden
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows the festivals panel with this year's festivals and hides every awards panel, then
    ''' refills both festival lists. The refill also clears every festival detail label.
    ''' </summary>
    Private Sub Festival_LYears_Switch(sender As Object, e As System.Windows.RoutedEventArgs) Handles bFestivals.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            CFestivals.Visibility = System.Windows.Visibility.Visible
            cAwards.Visibility = System.Windows.Visibility.Hidden
            cThisYearsFestivals.Visibility = System.Windows.Visibility.Visible
            cLastYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            cAwards_thisyear.Visibility = System.Windows.Visibility.Hidden
            cAwards_lastyear.Visibility = System.Windows.Visibility.Hidden
            fillFestivals()
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Fills this year's festival labels for the selected name, then reads the first F_FI record
    ''' with that festival name and this year's year number. Its star-separated fields are turned
    ''' into three parallel star-separated label texts.
    ''' </summary>
    Private Sub FThisyears_selChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lFestivals_Thisyear.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim X As Integer = 0
        Dim ty As Integer = 0
        Dim Y As Integer = 0
        Dim I As Integer = 1
        Dim N As Integer = 1
        ' Z holds ThisYear as a four-digit year number, used to match F_FI_year.
        Dim Z As Integer = CInt(ThisYear.ToString("yyyy"))
        Try
            lblFestival_TY_name.Content = String.Empty
            lblFestival_TY_rating.Content = String.Empty
            lblFestival_TY_date.Content = String.Empty
            lblFestival_TY_days.Content = String.Empty
            lblFestival_TY_genre.Content = String.Empty
            lblFestival_TY_Continent.Content = String.Empty
            lblFestival_TY_performers.Content = String.Empty
            lblFestival_TY_type.Content = String.Empty
            lblFestival_TY_Artists.Content = String.Empty
            lblFestival_TY_Ratings.Content = String.Empty
            X = 0
            Do Until X = 21
                ' Reference match against F_name; the list items are those very strings, added by
                ' fillFestivals.
                If lFestivals_Thisyear.SelectedItem Is F_name(X) Then
                    lblFestival_TY_name.Content = F_name(X) 'Festival Name
                    lblFestival_TY_rating.Content = F_rating(X) 'Festival Rating
                    ' ToString("dd") gives two digits, for example "05", which CInt turns into 5
                    ' before FormatDayOrdinal. Unlike the award labels, this text has no year.
                    lblFestival_TY_date.Content = FormatDayOrdinal(CInt(F_day(X).ToString("dd"))) & " " & F_day(X).ToString("MMMM") 'Festival Date
                    lblFestival_TY_days.Content = F_days(X) 'Festival Duration in days
                    lblFestival_TY_genre.Content = F_genre(X) 'Festival Genre
                    lblFestival_TY_Continent.Content = F_Continent(X) 'Festival Continent
                    lblFestival_TY_performers.Content = F_perfomers(X) 'Festival Performers
                    Y = 0
                    ' Scans the 1001 festival-detail records for the first one with this festival
                    ' name and year.
                    Do Until Y = 1001
                        If F_FI_name(Y) = F_name(X) And F_FI_year(Y) = Z Then

                            ' Every non-empty piece of F_FI_type goes to the artists label, and a
                            ' running number starting at 1 goes to the type label. For "A*B" the
                            ' result is "A*B*" and "1*2*".
                            If F_FI_type(Y) <> String.Empty Then
                                Dim FI_ty() As String
                                FI_ty = F_FI_type(Y).Split("*"c)
                                For ty = 0 To FI_ty.Length - 1
                                    If FI_ty(ty) <> String.Empty Then
                                        lblFestival_TY_Artists.Content = lblFestival_TY_Artists.Content.ToString & FI_ty(ty) & "*"
                                        lblFestival_TY_type.Content = lblFestival_TY_type.Content.ToString & I & "*"
                                        I = I + 1
                                    End If
                                Next
                            End If

                            If F_FI_ratings(Y) <> String.Empty Then
                                Dim FI_ty() As String
                                FI_ty = F_FI_ratings(Y).Split("*"c)
                                ' Step 2 keeps only the even-position pieces. For "8*x*7*y" the
                                ' result is "8*7*".
                                For ty = 0 To FI_ty.Length - 1 Step 2
                                    If FI_ty(ty) <> String.Empty Then
                                        lblFestival_TY_Ratings.Content = lblFestival_TY_Ratings.Content.ToString & FI_ty(ty) & "*"
                                    End If
                                Next
                            End If

                            ' The extra star on all three labels marks the boundary between the
                            ' first group and the second, giving "**" in each.
                            lblFestival_TY_type.Content = lblFestival_TY_type.Content.ToString & "*"
                            lblFestival_TY_Artists.Content = lblFestival_TY_Artists.Content.ToString & "*"
                            lblFestival_TY_Ratings.Content = lblFestival_TY_Ratings.Content.ToString & "*"

                            ' The second group works like the first, with F_FI_festyears for names
                            ' and N as a new counter from 1. Continuing the example with "C*z",
                            ' the artists label becomes "A*B**C*" and the type label "1*2**1*".
                            If F_FI_festyears(Y) <> String.Empty Then
                                Dim FI_ty() As String
                                FI_ty = F_FI_festyears(Y).Split("*"c)
                                For ty = 0 To FI_ty.Length - 1 Step 2
                                    If FI_ty(ty) <> String.Empty Then
                                        lblFestival_TY_Artists.Content = lblFestival_TY_Artists.Content.ToString & FI_ty(ty) & "*"
                                        lblFestival_TY_type.Content = lblFestival_TY_type.Content.ToString & N & "*"
                                        N = N + 1
                                    End If
                                Next
                            End If

                            ' A VB compare with Nothing is also true for an empty string, so
                            ' either one skips the last ratings group.
                            If F_FI_years(Y) = Nothing Then
                                Exit Do
                            End If

                            ' Even-position pieces go to the ratings label. With "6*w" the example
                            ' ratings become "8*7**6*".
                            Dim FI_ty_ratingsy() As String = F_FI_years(Y).Split("*"c)

                            For ty = 0 To FI_ty_ratingsy.Length - 1 Step 2
                                If FI_ty_ratingsy(ty) <> String.Empty Then
                                    lblFestival_TY_Ratings.Content = lblFestival_TY_Ratings.Content.ToString & FI_ty_ratingsy(ty) & "*"
                                End If
                            Next

                            ' Only the first matching detail record is read. The outer Exit Do
                            ' below then stops the festival-name scan.
                            Exit Do
                        End If
                        Y = Y + 1
                    Loop
                    Exit Do
                End If
                X = X + 1
            Loop
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
            X = Nothing
            ty = Nothing
            Y = Nothing
            I = Nothing
            N = Nothing
            Z = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Shows this year's festivals and hides last year's festivals and both award sub-panels. It
    ''' does not change the outer festivals and awards panels.
    ''' </summary>
    Private Sub FThisyears_switch(sender As Object, e As System.Windows.RoutedEventArgs) Handles bThisyearFestivals.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            cThisYearsFestivals.Visibility = System.Windows.Visibility.Visible
            cLastYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            cAwards_thisyear.Visibility = System.Windows.Visibility.Hidden
            cAwards_lastyear.Visibility = System.Windows.Visibility.Hidden
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Last-year counterpart of FThisyears_selChanged. It writes the LY festival labels and matches
    ''' detail records whose year is one less than ThisYear's.
    ''' </summary>
    Private Sub FLastyears_selChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lFestivals_Lastyear.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim X As Integer = 0
        Dim ty As Integer = 0
        Dim Y As Integer = 0
        Dim I As Integer = 1
        Dim N As Integer = 1
        ' Z is ThisYear minus one year, as a four-digit year number.
        Dim Z As Integer = CInt(ThisYear.AddYears(-1).ToString("yyyy"))
        Try
            lblFestival_LY_name.Content = String.Empty
            lblFestival_LY_rating.Content = String.Empty
            lblFestival_LY_date.Content = String.Empty
            lblFestival_LY_days.Content = String.Empty
            lblFestival_LY_genre.Content = String.Empty
            lblFestival_LY_continent.Content = String.Empty
            lblFestival_LY_performers.Content = String.Empty
            lblFestival_LY_types.Content = String.Empty
            lblFestival_LY_artists.Content = String.Empty
            lblFestival_LY_ratings.Content = String.Empty
            X = 0
            Do Until X = 21
                ' Both festival lists hold the same F_name strings, so this reference match works
                ' the same way as for this year.
                If lFestivals_Lastyear.SelectedItem Is F_name(X) Then
                    lblFestival_LY_name.Content = F_name(X)
                    lblFestival_LY_rating.Content = F_rating(X)
                    lblFestival_LY_date.Content = FormatDayOrdinal(CInt(F_day(X).ToString("dd"))) & " " & F_day(X).ToString("MMMM") ' Festival_LY_Date
                    lblFestival_LY_days.Content = F_days(X)
                    lblFestival_LY_genre.Content = F_genre(X)
                    lblFestival_LY_continent.Content = F_Continent(X)
                    lblFestival_LY_performers.Content = F_perfomers(X)
                    Y = 0
                    Do Until Y = 1001
                        ' The first record with the same festival name and last year's year number
                        ' supplies the artists, type and ratings texts.
                        If F_FI_name(Y) = F_name(X) And F_FI_year(Y) = Z Then

                            If F_FI_type(Y) <> String.Empty Then
                                Dim FI_ty() As String
                                FI_ty = F_FI_type(Y).Split("*"c)
                                For ty = 0 To FI_ty.Length - 1
                                    If FI_ty(ty) <> String.Empty Then
                                        lblFestival_LY_artists.Content = lblFestival_LY_artists.Content.ToString & FI_ty(ty) & "*"
                                        lblFestival_LY_types.Content = lblFestival_LY_types.Content.ToString & I & "*"
                                        I = I + 1
                                    End If
                                Next
                            End If

                            If F_FI_ratings(Y) <> String.Empty Then
                                Dim FI_ty() As String
                                FI_ty = F_FI_ratings(Y).Split("*"c)
                                For ty = 0 To FI_ty.Length - 1 Step 2
                                    If FI_ty(ty) <> String.Empty Then
                                        lblFestival_LY_ratings.Content = lblFestival_LY_ratings.Content.ToString & FI_ty(ty) & "*"
                                    End If
                                Next
                            End If

                            ' As in the this-year handler, the stars added here separate the
                            ' type-based group from the festyears-based group in all three labels.
                            lblFestival_LY_types.Content = lblFestival_LY_types.Content.ToString & "*"
                            lblFestival_LY_artists.Content = lblFestival_LY_artists.Content.ToString & "*"
                            lblFestival_LY_ratings.Content = lblFestival_LY_ratings.Content.ToString & "*"

                            If F_FI_festyears(Y) <> String.Empty Then
                                Dim FI_ty() As String
                                FI_ty = F_FI_festyears(Y).Split("*"c)
                                For ty = 0 To FI_ty.Length - 1 Step 2
                                    If FI_ty(ty) <> String.Empty Then
                                        lblFestival_LY_artists.Content = lblFestival_LY_artists.Content.ToString & FI_ty(ty) & "*"
                                        lblFestival_LY_types.Content = lblFestival_LY_types.Content.ToString & N & "*"
                                        N = N + 1
                                    End If
                                Next
                            End If

                            ' Nothing or an empty F_F_years entry ends the scan without adding its
                            ' ratings group.
                            If F_FI_years(Y) = Nothing Then
                                Exit Do
                            End If

                            Dim FI_ty_ratingsy() As String = F_FI_years(Y).Split("*"c)

                            For ty = 0 To FI_ty_ratingsy.Length - 1 Step 2
                                If FI_ty_ratingsy(ty) <> String.Empty Then
                                    lblFestival_LY_ratings.Content = lblFestival_LY_ratings.Content.ToString & FI_ty_ratingsy(ty) & "*"
                                End If
                            Next

                            Exit Do

                        End If
                        Y = Y + 1
                    Loop
                    Exit Do
                End If
                X = X + 1
            Loop
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
            X = Nothing
            ty = Nothing
            Y = Nothing
            I = Nothing
            N = Nothing
            Z = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Shows last year's festivals and hides this year's festivals and both award sub-panels. It
    ''' does not refill the lists, so both festival lists must already have been filled by the
    ''' festivals button.
    ''' </summary>
    Private Sub FLastyears_switch(sender As Object, e As System.Windows.RoutedEventArgs) Handles bLastyearFestivals.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            cThisYearsFestivals.Visibility = System.Windows.Visibility.Hidden
            cLastYearsFestivals.Visibility = System.Windows.Visibility.Visible
            cAwards_thisyear.Visibility = System.Windows.Visibility.Hidden
            cAwards_lastyear.Visibility = System.Windows.Visibility.Hidden
        Catch ex As Exception
            Log("An error occurred in User_AwardsFestivals user control. Error message : " & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub
End Class
