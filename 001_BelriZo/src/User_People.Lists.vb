' Fills and filters four combo boxes from parallel arrays held in RecordStore and BatchProcessor,
' and shows details for the entry picked in the first two. Each Fill method clears its combo box
' and detail labels, then walks a fixed index range. It adds each non-empty name, optionally only
' those whose category or unit column equals filterValue. The two selection handlers search the
' same arrays by name and copy the matching row's columns into labels and progress bars, and a
' pick in the first list also refills SecondComboBox with that row's members. Every method except
' the Loaded handler sets the thread culture first and logs any exception instead of rethrowing
' it.
Imports Xceed.Wpf.Toolkit
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Text
Imports System.Globalization

Partial Public NotInheritable Class User_People
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Rebuilds FirstComboBox from RecordStore's first-group arrays and clears everything tied to a
    ''' previous selection. filterKind picks the mode: empty lists every named row, one decoded
    ''' keyword filters on FirstGroupCategories, another on FirstGroupUnits, and any other non-empty
    ''' value leaves the list empty. filterValue is only read in the two filter modes.
    ''' </summary>
    Private Sub FillFirstList(ByVal filterKind As String, ByVal filterValue As String)
        ' The culture is set on each call because the later CStr conversions of dates and scores
        ' format with the current culture; the True argument lets user overrides of that culture
        ' apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim int As Integer = 0

        Try

            ' SecondComboBox holds members of the selected first-group row, so it is cleared too.
            ' If clearing FirstComboBox raises SelectionChanged, ShowFirstListDetails gets an
            ' empty selected name, finds no row and only resets the panel.
            FirstComboBox.Items.Clear()
            SecondComboBox.Items.Clear()

            SummaryLabelFive.Content = String.Empty
            SummaryLabelSeven.Content = String.Empty
            SetLabelSlot01.Content = String.Empty
            FirstGroupLocationLabel.Content = String.Empty
            SetLabelSlot05.Content = String.Empty

            ' Score labels get a decoded placeholder rather than an empty string, the same reset
            ' ShowFirstListDetails does, while their progress bars go back to 0.
            SetLabelSlot09.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot12.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot15.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot18.Content = StringDecoder.GetString(1203303276)

            SetProgressBarSlot08.Value = 0
            SetProgressBarSlot11.Value = 0
            SetProgressBarSlot14.Value = 0
            SetProgressBarSlot17.Value = 0


            SetLabelSlot25.Content = String.Empty
            SetLabelSlot23.Content = String.Empty
            SetLabelSlot27.Content = String.Empty
            SetLabelSlot29.Content = String.Empty
            SetLabelSlot31.Content = String.Empty
            FirstGroupValueLabel.Content = String.Empty


            If filterKind = String.Empty Then

                ' Indices 0 through 3000 inclusive are read, so each first-group array needs at
                ' least 3001 entries. An exception here is caught and logged, and items added
                ' before it stay in the list.
                For int = 0 To 3000

                    ' VB string comparison treats Nothing as an empty string, so unset slots are
                    ' skipped as well as blank ones.
                    If RecordStore.FirstGroupNames(int) <> String.Empty Then

                        FirstComboBox.Items.Add(RecordStore.FirstGroupNames(int))

                    End If

                Next int


            ElseIf filterKind <> String.Empty Then

                If filterKind = StringDecoder.GetString(1203256497) Then

                    For int = 0 To 3000

                        ' VB's And evaluates both sides, so the category is read even for blank
                        ' names, but only rows with a name and an exact category match are added.
                        ' Example: with filterValue "X", a row named "A" with category "X" is
                        ' added, while a row with an empty name and category "X" is not.
                        If RecordStore.FirstGroupNames(int) <> String.Empty And RecordStore.FirstGroupCategories(int) = filterValue Then

                            FirstComboBox.Items.Add(RecordStore.FirstGroupNames(int))
                        Else
                            'DO NOTHING
                        End If

                    Next int

                ElseIf filterKind = StringDecoder.GetString(1203256387) Then

                    For int = 0 To 3000

                        ' Same loop as the category filter, compared against FirstGroupUnits
                        ' instead.
                        If RecordStore.FirstGroupNames(int) <> String.Empty And RecordStore.FirstGroupUnits(int) = filterValue Then

                            FirstComboBox.Items.Add(RecordStore.FirstGroupNames(int))
                        Else
                            'DO NOTHING
                        End If

                    Next int

                End If

            End If

        Catch exe As Exception
            ' The log text joins a decoded prefix, the exception message, a decoded separator and
            ' exe.ToString, which carries the type and stack trace. Nothing is rethrown, so the
            ' control can stay partly reset.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & exe.Message & StringDecoder.GetString(1203339491) & exe.ToString)

        Finally

            int = 0

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as FillFirstList for the second group: SetComboBoxSlot38 is refilled from
    ''' RecordStore's second-group arrays and filtered by SecondGroupCategories or SecondGroupUnits.
    ''' This list has no dependent combo box, so only its own detail labels and four progress bars
    ''' are reset.
    ''' </summary>
    Private Sub FillSecondList(ByVal filterKind As String, ByVal filterValue As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim int As Integer = 0

        Try
            SetComboBoxSlot38.Items.Clear()

            SetLabelSlot43.Content = String.Empty
            SetLabelSlot45.Content = String.Empty
            SetLabelSlot47.Content = String.Empty
            SetLabelSlot49.Content = String.Empty
            SetLabelSlot51.Content = String.Empty

            SetLabelSlot55.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot61.Content = StringDecoder.GetString(1203303276)
            SecondGroupScoreLabelC.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot64.Content = StringDecoder.GetString(1203303276)

            SetProgressBarSlot54.Value = 0
            SetProgressBarSlot60.Value = 0
            SecondGroupProgressBarC.Value = 0
            SetProgressBarSlot63.Value = 0


            SetLabelSlot67.Content = String.Empty
            SetLabelSlot65.Content = String.Empty
            SetLabelSlot69.Content = String.Empty
            SetLabelSlot71.Content = String.Empty
            SetLabelSlot73.Content = String.Empty

            If filterKind = String.Empty Then

                ' 501 slots (0 to 500) are read here, against 3001 for the first group, so the
                ' second-group arrays need at least 501 entries.
                For int = 0 To 500

                    If RecordStore.SecondGroupNames(int) <> String.Empty Then

                        SetComboBoxSlot38.Items.Add(RecordStore.SecondGroupNames(int))

                    End If
                Next int


            ElseIf filterKind <> String.Empty Then

                If filterKind = StringDecoder.GetString(1203256497) Then

                    For int = 0 To 500

                        If RecordStore.SecondGroupNames(int) <> String.Empty And RecordStore.SecondGroupCategories(int) = filterValue Then

                            SetComboBoxSlot38.Items.Add(RecordStore.SecondGroupNames(int))
                        Else
                            'DO NOTHING
                        End If

                    Next int


                ElseIf filterKind = StringDecoder.GetString(1203256387) Then

                    For int = 0 To 500

                        If RecordStore.SecondGroupNames(int) <> String.Empty And RecordStore.SecondGroupUnits(int) = filterValue Then

                            SetComboBoxSlot38.Items.Add(RecordStore.SecondGroupNames(int))
                        Else
                            'DO NOTHING
                        End If
                    Next int

                End If

            End If


        Catch exe As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & exe.Message & StringDecoder.GetString(1203339491) & exe.ToString)

            Exit Sub

        Finally

            int = 0

        End Try
    End Sub

    ''' <summary>
    ''' Third-group version: SetComboBoxSlot40 is refilled from RecordStore's third-group arrays
    ''' over indices 0 through 500, filtered by ThirdGroupCategories or ThirdGroupUnits. Three score
    ''' labels and bars are reset here instead of four.
    ''' </summary>
    Private Sub FillThirdList(ByVal filterKind As String, ByVal filterValue As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim int As Integer = 0

        Try
            SetComboBoxSlot40.Items.Clear()

            SetLabel03.Content = String.Empty
            SetLabel05.Content = String.Empty
            ThirdGroupLabelC.Content = String.Empty
            ThirdGroupLabelD.Content = String.Empty
            SetLabel11.Content = String.Empty

            SetLabel16.Content = StringDecoder.GetString(1203303276)
            SetLabel14.Content = StringDecoder.GetString(1203303276)
            SetLabel18.Content = StringDecoder.GetString(1203303276)

            ThirdGroupProgressBarA.Value = 0
            SetProgressBar01.Value = 0
            ThirdGroupProgressBarC.Value = 0


            ThirdGroupDetailLabelA.Content = String.Empty
            SetLabel19.Content = String.Empty
            ThirdGroupDetailLabelC.Content = String.Empty
            SetLabel25.Content = String.Empty
            SetLabel27.Content = String.Empty
            ThirdGroupDetailLabelF.Content = String.Empty


            If filterKind = String.Empty Then

                For int = 0 To 500

                    If RecordStore.ThirdGroupNames(int) <> String.Empty Then

                        SetComboBoxSlot40.Items.Add(RecordStore.ThirdGroupNames(int))

                    End If

                Next int


            ElseIf filterKind <> String.Empty Then

                If filterKind = StringDecoder.GetString(1203256497) Then

                    For int = 0 To 500

                        If RecordStore.ThirdGroupNames(int) <> String.Empty And RecordStore.ThirdGroupCategories(int) = filterValue Then

                            SetComboBoxSlot40.Items.Add(RecordStore.ThirdGroupNames(int))
                        Else
                            'DO NOTHING
                        End If


                    Next int


                ElseIf filterKind = StringDecoder.GetString(1203256387) Then

                    For int = 0 To 500

                        If RecordStore.ThirdGroupNames(int) <> String.Empty And RecordStore.ThirdGroupUnits(int) = filterValue Then

                            SetComboBoxSlot40.Items.Add(RecordStore.ThirdGroupNames(int))
                        Else
                            'DO NOTHING
                        End If

                    Next int

                End If

            End If


        Catch exe As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & exe.Message & StringDecoder.GetString(1203339491) & exe.ToString)
            Exit Sub

        Finally

            int = 0
        End Try

    End Sub

    ''' <summary>
    ''' This list draws from BatchProcessor, not RecordStore, over indices 0 through 250 (251
    ''' slots). The same two filter keywords are used, but the first compares filterValue with
    ''' BatchProcessor.ItemDescriptions and the second with BatchProcessor.ItemCodes.
    ''' </summary>
    Private Sub FillFourthList(ByVal filterKind As String, ByVal filterValue As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim int As Integer = 0

        Try

            SetComboBoxSlot79.Items.Clear()

            SetLabel35.Content = String.Empty
            SetLabel37.Content = String.Empty
            SetLabel39.Content = String.Empty
            SetLabel41.Content = String.Empty
            SetLabel43.Content = String.Empty
            FourthGroupLabelF.Content = String.Empty
            FourthGroupLabelG.Content = String.Empty

            SetLabel48.Content = StringDecoder.GetString(1203303276)
            SetLabel46.Content = StringDecoder.GetString(1203303276)
            SetLabel50.Content = StringDecoder.GetString(1203303276)
            SetLabel58.Content = StringDecoder.GetString(1203303276)
            ' Five score labels and progress bars are reset for this group, one more than for the
            ' first two.
            FourthGroupScoreLabelE.Content = StringDecoder.GetString(1203303276)

            SetProgressBar05.Value = 0
            SetProgressBar04.Value = 0
            SetProgressBar06.Value = 0
            SetProgressBar08.Value = 0
            SetProgressBar07.Value = 0

            If filterKind = String.Empty Then

                For int = 0 To 250

                    ' Nothing and blank generated names are skipped alike.
                    If BatchProcessor.GeneratedNames(int) <> String.Empty Then

                        SetComboBoxSlot79.Items.Add(BatchProcessor.GeneratedNames(int))

                    End If

                Next int


            ElseIf filterKind <> String.Empty Then

                If filterKind = StringDecoder.GetString(1203256497) Then

                    For int = 0 To 250

                        If BatchProcessor.GeneratedNames(int) <> String.Empty And BatchProcessor.ItemDescriptions(int) = filterValue Then

                            SetComboBoxSlot79.Items.Add(BatchProcessor.GeneratedNames(int))
                        Else
                            'DO NOTHING
                        End If
                    Next int

                ElseIf filterKind = StringDecoder.GetString(1203256387) Then

                    For int = 0 To 250

                        If BatchProcessor.GeneratedNames(int) <> String.Empty And BatchProcessor.ItemCodes(int) = filterValue Then

                            SetComboBoxSlot79.Items.Add(BatchProcessor.GeneratedNames(int))
                        Else
                            'DO NOTHING
                        End If
                    Next int

                End If

            End If

        Catch exe As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & exe.Message & StringDecoder.GetString(1203339491) & exe.ToString)

            Exit Sub

        Finally

            int = 0

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the Loaded event, which WPF can raise again whenever the control is re-added to the
    ''' visual tree. Each time, it shows the main panel, hides the detail, extra and canvas panels,
    ''' and then calls PopulateComboBoxes.
    ''' </summary>
    Private Sub ResetPanelVisibility(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        MainPanel.Visibility = Windows.Visibility.Visible
        DetailPanel.Visibility = Windows.Visibility.Hidden
        SetCanvasSlot35.Visibility = Windows.Visibility.Hidden
        SetCanvasSlot76.Visibility = Windows.Visibility.Hidden
        SetCanvas01.Visibility = Windows.Visibility.Hidden
        ExtraPanel.Visibility = Windows.Visibility.Hidden


        PopulateComboBoxes()

    End Sub

    ''' <summary>
    ''' Handles a pick in FirstComboBox. It resets the first-group detail area and SecondComboBox,
    ''' then finds the row whose name equals the selected text and shows its columns, its
    ''' active-entry data if any, and its members.
    ''' </summary>
    Private Sub ShowFirstListDetails(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles FirstComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim int As Integer = 0
        Dim int2 As Integer = 0

        Try

            ' Members of the previous selection are removed before the lookup, so a selection with
            ' no matching row leaves SecondComboBox empty.
            SecondComboBox.Items.Clear()


            SummaryLabelFive.Content = String.Empty
            SummaryLabelSeven.Content = String.Empty
            SetLabelSlot01.Content = String.Empty
            FirstGroupLocationLabel.Content = String.Empty
            SetLabelSlot05.Content = String.Empty

            SetLabelSlot09.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot12.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot15.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot18.Content = StringDecoder.GetString(1203303276)

            SetProgressBarSlot08.Value = 0
            SetProgressBarSlot11.Value = 0
            SetProgressBarSlot14.Value = 0
            SetProgressBarSlot17.Value = 0

            SetLabelSlot25.Content = String.Empty
            SetLabelSlot23.Content = String.Empty
            SetLabelSlot27.Content = String.Empty
            SetLabelSlot29.Content = String.Empty
            SetLabelSlot31.Content = String.Empty
            FirstGroupValueLabel.Content = String.Empty

            ' The lowest matching index wins because of the Exit For below, so when two rows share
            ' a name, only the first is shown. A Nothing selection becomes an empty string through
            ' CStr and never matches, since blank names are excluded.
            For int = 0 To 3000
                If RecordStore.FirstGroupNames(int) <> String.Empty And CStr(FirstComboBox.SelectedItem) = RecordStore.FirstGroupNames(int) Then

                    SummaryLabelFive.Content = RecordStore.FirstGroupNames(int)
                    ' Shows the start date in current-culture form, a decoded text, the result of
                    ' ScoreHelpers.MonthsBetween for the start date and the fixed date 1 January
                    ' 1700, and a closing decoded text.
                    SummaryLabelSeven.Content = CStr(RecordStore.FirstGroupStartDates(int)) & StringDecoder.GetString(1203305911) & ScoreHelpers.MonthsBetween(RecordStore.FirstGroupStartDates(int), #1/1/1700#) & StringDecoder.GetString(1203249208)
                    SetLabelSlot01.Content = RecordStore.FirstGroupUnits(int)
                    FirstGroupLocationLabel.Content = RecordStore.FirstGroupLocations(int)
                    SetLabelSlot05.Content = RecordStore.FirstGroupCategories(int)

                    ' Label order differs from the array letters: slot 12 shows score C and slot
                    ' 15 shows score B, and the progress bars below use the same pairing.
                    SetLabelSlot09.Content = CStr(RecordStore.FirstGroupScoresA(int)) & StringDecoder.GetString(1203282612)
                    SetLabelSlot12.Content = CStr(RecordStore.FirstGroupScoresC(int)) & StringDecoder.GetString(1203282612)
                    SetLabelSlot15.Content = CStr(RecordStore.FirstGroupScoresB(int)) & StringDecoder.GetString(1203282612)
                    SetLabelSlot18.Content = CStr(RecordStore.FirstGroupScoresD(int)) & StringDecoder.GetString(1203282612)

                    ' ProgressBar coerces Value into its Minimum to Maximum range, so a score
                    ' outside that range shows a full or empty bar while the label still shows the
                    ' raw number.
                    SetProgressBarSlot08.Value = RecordStore.FirstGroupScoresA(int)
                    SetProgressBarSlot11.Value = RecordStore.FirstGroupScoresC(int)
                    SetProgressBarSlot14.Value = RecordStore.FirstGroupScoresB(int)
                    SetProgressBarSlot17.Value = RecordStore.FirstGroupScoresD(int)

                    SetLabelSlot25.Content = RecordStore.FirstGroupNotes(int)


                    SetLabelSlot23.Content = RecordStore.FirstGroupStatuses(int)


                    ' Only rows with this decoded status are looked up in RecordBuilder. For any
                    ' other row, the active-entry labels keep the empty text set above.
                    If RecordStore.FirstGroupStatuses(int) = StringDecoder.GetString(1203254525) Then

                        ' RecordBuilder is scanned at indices 0 to 3 for a key equal to this row's
                        ' name. The first hit fills the formatted value, level and maximum level;
                        ' no hit leaves them empty.
                        For int2 = 0 To 3
                            If RecordBuilder.ActiveKeys(int2) = RecordStore.FirstGroupNames(int) Then

                                SetLabelSlot27.Content = StringDecoder.GetString(1203299256)

                                FirstGroupValueLabel.Content = ScoreHelpers.FormatNumber(RecordBuilder.ActiveValues(int2))
                                SetLabelSlot29.Content = RecordBuilder.ActiveLevels(int2)
                                SetLabelSlot31.Content = RecordBuilder.ActiveMaxLevels(int2)
                                Exit For
                            End If
                        Next int2
                    End If

                    ' Members sit in a two-dimensional array with six columns per row (0 to 5).
                    ' Blank or Nothing columns are skipped, so SecondComboBox can end up with
                    ' fewer than six items.
                    For int2 = 0 To 5
                        If RecordStore.FirstGroupMembers(int, int2) <> String.Empty Then
                            SecondComboBox.Items.Add(RecordStore.FirstGroupMembers(int, int2))
                        End If

                    Next int2

                    Exit For
                End If
            Next int

        Catch exe As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & exe.Message & StringDecoder.GetString(1203339491) & exe.ToString)

            Exit Sub

        Finally

            int = 0
            int2 = 0

        End Try

    End Sub

    ''' <summary>
    ''' Handles a pick in SetComboBoxSlot38 the same way for the second group, with no dependent
    ''' list. It resets the detail labels and bars, then shows the first row whose name equals the
    ''' selection.
    ''' </summary>
    Private Sub ShowSecondListDetails(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles SetComboBoxSlot38.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim int As Integer = 0
        Try
            SetLabelSlot43.Content = String.Empty
            SetLabelSlot45.Content = String.Empty
            SetLabelSlot47.Content = String.Empty
            SetLabelSlot49.Content = String.Empty
            SetLabelSlot51.Content = String.Empty

            SetLabelSlot55.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot61.Content = StringDecoder.GetString(1203303276)
            SecondGroupScoreLabelC.Content = StringDecoder.GetString(1203303276)
            SetLabelSlot64.Content = StringDecoder.GetString(1203303276)

            SetProgressBarSlot54.Value = 0
            SetProgressBarSlot60.Value = 0
            SecondGroupProgressBarC.Value = 0
            SetProgressBarSlot63.Value = 0

            SetLabelSlot67.Content = String.Empty
            SetLabelSlot65.Content = String.Empty
            SetLabelSlot69.Content = String.Empty
            SetLabelSlot71.Content = String.Empty
            SetLabelSlot73.Content = String.Empty


            ' Scans indices 0 to 500. An emptied selection maps to an empty string through CStr
            ' and matches nothing, so only the reset shows.
            For int = 0 To 500
                If RecordStore.SecondGroupNames(int) <> String.Empty And CStr(SetComboBoxSlot38.SelectedItem) = RecordStore.SecondGroupNames(int) Then

                    SetLabelSlot43.Content = RecordStore.SecondGroupNames(int)
                    ' Built like the first group's date label, from SecondGroupStartDates and the
                    ' same fixed reference date.
                    SetLabelSlot45.Content = CStr(RecordStore.SecondGroupStartDates(int)) & StringDecoder.GetString(1203305911) & ScoreHelpers.MonthsBetween(RecordStore.SecondGroupStartDates(int), #1/1/1700#) & StringDecoder.GetString(1203249208)
                    SetLabelSlot47.Content = RecordStore.SecondGroupUnits(int)
                    SetLabelSlot49.Content = RecordStore.SecondGroupTeams(int)
                    SetLabelSlot51.Content = RecordStore.SecondGroupCategories(int)

                    ' Here slot 61 shows score D and slot 64 shows score B, and the bars below use
                    ' the same pairing.
                    SetLabelSlot55.Content = CStr(RecordStore.SecondGroupScoresA(int)) & StringDecoder.GetString(1203282612)
                    SetLabelSlot61.Content = CStr(RecordStore.SecondGroupScoresD(int)) & StringDecoder.GetString(1203282612)
                    SecondGroupScoreLabelC.Content = CStr(RecordStore.SecondGroupScoresC(int)) & StringDecoder.GetString(1203282612)
                    SetLabelSlot64.Content = CStr(RecordStore.SecondGroupScoresB(int)) & StringDecoder.GetString(1203282612)

                    SetProgressBarSlot54.Value = RecordStore.SecondGroupScoresA(int)
                    SetProgressBarSlot60.Value = RecordStore.SecondGroupScoresD(int)
                    SecondGroupProgressBarC.Value = RecordStore.SecondGroupScoresC(int)
                    SetProgressBarSlot63.Value = RecordStore.SecondGroupScoresB(int)

                    SetLabelSlot67.Content = RecordStore.SecondGroupTitles(int)
                    ' The age is converted with CStr under the culture set above and followed by a
                    ' decoded suffix.
                    SetLabelSlot65.Content = CStr(RecordStore.SecondGroupAges(int)) & StringDecoder.GetString(1203361971)
                    SetLabelSlot69.Content = RecordStore.SecondGroupTypes(int)
                    SetLabelSlot71.Content = RecordStore.SecondGroupStatuses(int)
                    SetLabelSlot73.Content = RecordStore.SecondGroupRemarks(int)

                    Exit For
                End If
            Next int

        Catch exe As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & exe.Message & StringDecoder.GetString(1203339491) & exe.ToString)

            Exit Sub

        Finally

            int = 0

        End Try

    End Sub


End Class
