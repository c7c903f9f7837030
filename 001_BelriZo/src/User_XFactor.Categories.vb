' Fills a category view from the shared RecordBuilder tables whenever ComboBox11 changes, then
' fills a detail area when an entry in PromoteArtistsCombo is picked. RefreshSelection clears
' every output control and picks panels and a list source from the selected index: per-category
' cell arrays for indices 0 to 7, page and history arrays for 8, and mirror and draft arrays for
' 9. It also stores two owner choices in the class fields. LoadItemDetails looks up the picked
' entry by its text in the same tables the list came from, so both handlers must agree on which
' source belongs to each index. The checkbox handlers read the stored fields and the button
' handlers only switch canvas visibility.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_XFactor
    Inherits UserControl

    ''' <summary>
    ''' Owner choices for the current category, written by RefreshSelection for indices 0 to 7 and
    ''' read by ApplyFirstChoice and ApplySecondChoice. Before the first such refresh the strings
    ''' are Nothing and the amounts 0, and selecting index 8 or 9 leaves the previous category's
    ''' values in place.
    ''' </summary>
    Private _firstAnswer As String
    Private _secondAnswer As String
    Private _firstLabel As String
    Private _secondNote As String
    Private _firstAmount As Integer
    Private _secondAmount As Integer

    ''' <summary>
    ''' Runs on every ComboBox11 change. The clearing below happens whenever no exception is thrown
    ''' first, but panels and lists are filled only once IsLoaded is True. Every lookup indexes the
    ''' RecordBuilder arrays with SelectedIndex directly, so indices 0 to 7 must lie within the
    ''' first dimension of the per-category arrays.
    ''' </summary>
    Private Sub RefreshSelection(sender As Object, e As SelectionChangedEventArgs) Handles ComboBox11.SelectionChanged

        'Set the System Output Language
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'Set the GUI Language
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim K As Integer = 0
        ' bIsSet becomes True once any entry of the chosen source has a count or width above zero.
        ' If it stays False, the list and owner labels are blanked at the end of that branch.
        Dim bIsSet As Boolean = False
        Dim iAdd As Integer = 0
        Dim sNewLvl As String = String.Empty
        ' Collects names already flagged in earlier categories so they can be left out of this
        ' category's list. Each earlier category adds at most one name, so for indices 1 to 7 at
        ' most seven of the twelve slots are used. Unfilled slots hold Nothing, which VB string
        ' comparison treats as equal to String.Empty.
        Dim sNameRef(11) As String
        ' Defaults to True so that indices -1, 8 and 9 take the populated branch; only indices 0
        ' to 7 consult PageFlagsA.
        Dim bIsUX As Boolean = True

        Try

            'Clear controls
            PromoteArtistsCombo.Items.Clear()
            ' Clear all detail fields first so nothing from the previous category stays visible
            ' when the new one has no data or no item is picked.
            Label75.Content = String.Empty
            Label64.Content = String.Empty
            Label68.Content = String.Empty
            Label66.Content = String.Empty
            Label702.Content = String.Empty
            Label202.Content = String.Empty
            Label222.Content = String.Empty
            Label28.Content = String.Empty
            ProgressBar25.Value = 0
            ProgressBar91.Value = 0
            TextBlock91.Text = String.Empty
            TextBlock32.Text = String.Empty
            TextBlock34.Text = String.Empty
            TextBlock36.Text = String.Empty
            Label393.Content = String.Empty
            Label412.Content = String.Empty
            Label472.Content = String.Empty
            ProgressBar44.Value = 0
            ProgressBar45.Value = 0
            TextBlock49.Text = String.Empty
            TextBlock51.Text = String.Empty
            TextBlock53.Text = String.Empty
            TextBlock55.Text = String.Empty

            sNewLvl = String.Empty

            Label95.Content = String.Empty
            Label62.Content = String.Empty
            Label96.Content = String.Empty
            Label662.Content = String.Empty

            ' Show Canvas07 and hide the other three top-level canvases on every refresh;
            ' ResetPanels does the reverse and shows Canvas92.
            Canvas91.Visibility = Visibility.Collapsed
            Canvas07.Visibility = Visibility.Visible
            Canvas044.Visibility = Visibility.Collapsed
            Canvas92.Visibility = Visibility.Collapsed

            TextBlock77.Text = StringDecoder.GetString(1203265883)

            ' PageFlagsA decides per category whether the populated view or the alternative
            ' Canvas74 view is shown. For example, with index 3 and PageFlagsA(3) False, the Not
            ' bIsUX branch runs.
            Select Case ComboBox11.SelectedIndex
                Case -1
                Case 0, 1, 2, 3, 4, 5, 6, 7
                    If RecordBuilder.PageFlagsA(ComboBox11.SelectedIndex) Then
                        bIsUX = True
                    Else
                        bIsUX = False
                    End If
            End Select

            ' Population waits until the control is loaded; before that, only the clearing above
            ' has any effect.
            If IsLoaded Then
                If bIsUX Then
                    Select Case ComboBox11.SelectedIndex
                        Case -1
                        Case 0, 1, 2, 3, 4, 5, 6, 7
                            ' Categories 0 to 7 share one layout: the Button56 toggle and Canvas03
                            ' are hidden and Canvas182 is shown.
                            Label12.Content = RecordBuilder.ChosenCategories(ComboBox11.SelectedIndex)
                            Button56.Visibility = Visibility.Collapsed
                            Canvas03.Visibility = Visibility.Collapsed
                            Canvas182.Visibility = Visibility.Visible
                            Canvas37.Visibility = Visibility.Collapsed
                            Canvas14.Visibility = Visibility.Visible
                            Canvas78.Visibility = Visibility.Collapsed
                            Canvas74.Visibility = Visibility.Collapsed

                            Select Case ComboBox11.SelectedIndex
                                Case 0, 1, 2, 3, 4, 5, 6, 7
                                    ' Label75 shows the first flagged cell of the category with
                                    ' its weight; any later flagged cells are ignored.
                                    For I = 0 To 11
                                        If RecordBuilder.CellFlags(ComboBox11.SelectedIndex, I) Then
                                            Label75.Content = RecordBuilder.Cells(ComboBox11.SelectedIndex, I) & StringDecoder.GetString(1203305911) & RecordBuilder.CellWeights(ComboBox11.SelectedIndex, I).ToString(StringDecoder.GetString(1203265914)) & StringDecoder.GetString(1203265806)
                                            sNewLvl = RecordBuilder.Cells(ComboBox11.SelectedIndex, I)
                                            Exit For
                                        End If
                                    Next

                                    ' Prefer the slot 0 page slug and owner. Only when slot 0 is
                                    ' empty does it fall back to slot 1, even if slot 1 is empty
                                    ' too.
                                    If RecordBuilder.PageSlugs(ComboBox11.SelectedIndex, 0) <> String.Empty Then
                                        Label64.Content = RecordBuilder.PageSlugs(ComboBox11.SelectedIndex, 0)
                                        Label66.Content = RecordBuilder.PageOwnersA(ComboBox11.SelectedIndex, 0)
                                    Else
                                        Label64.Content = RecordBuilder.PageSlugs(ComboBox11.SelectedIndex, 1)
                                        Label66.Content = RecordBuilder.PageOwnersA(ComboBox11.SelectedIndex, 1)
                                    End If
                                    ' Store the first owner name, then find its priority and title
                                    ' by matching it against the category's cell names, so the
                                    ' checkbox handlers can show them later.
                                    _firstAnswer = RecordBuilder.PageOwnersB(ComboBox11.SelectedIndex, 0)
                                    _firstAmount = 0
                                    _firstLabel = Nothing
                                    ' If no cell matches the owner name, _firstAmount and
                                    ' _firstLabel keep the 0 and Nothing set just above.
                                    For I = 0 To 11
                                        If RecordBuilder.Cells(ComboBox11.SelectedIndex, I) = _firstAnswer Then
                                            _firstAmount = RecordBuilder.CellPriorities(ComboBox11.SelectedIndex, I)
                                            _firstLabel = RecordBuilder.CellTitles(ComboBox11.SelectedIndex, I)
                                            Exit For
                                        End If
                                    Next
                                    _secondAnswer = RecordBuilder.PageOwnersB(ComboBox11.SelectedIndex, 1)
                                    _secondAmount = 0
                                    _secondNote = Nothing
                                    ' This is the same lookup for the second option; without a
                                    ' match the amount and note stay 0 and Nothing.
                                    For I = 0 To 11
                                        If RecordBuilder.Cells(ComboBox11.SelectedIndex, I) = _secondAnswer Then
                                            _secondAmount = RecordBuilder.CellPriorities(ComboBox11.SelectedIndex, I)
                                            _secondNote = RecordBuilder.CellTitles(ComboBox11.SelectedIndex, I)
                                            Exit For
                                        End If
                                    Next

                                    ' For categories after the first, gather into sNameRef the
                                    ' first flagged cell of every earlier category. For example,
                                    ' at index 2 with category 0 flagging X and category 1
                                    ' flagging Y, sNameRef becomes X, Y and then empty slots.
                                    ' Category 0 has no earlier categories, so nothing is
                                    ' gathered.
                                    Select Case ComboBox11.SelectedIndex

                                        Case 1, 2, 3, 4, 5, 6, 7
                                            For I = 0 To ComboBox11.SelectedIndex - 1
                                                For K = 0 To 11
                                                    If RecordBuilder.CellFlags(I, K) = True Then
                                                        ' Append to the first empty slot. The outer Exit For
                                                        ' then moves on to the next earlier category, so
                                                        ' each contributes at most one name.
                                                        For iAdd = 0 To 11
                                                            If sNameRef(iAdd) = String.Empty Then
                                                                sNameRef(iAdd) = RecordBuilder.Cells(I, K)
                                                                Exit For
                                                            End If
                                                        Next
                                                        Exit For
                                                    End If
                                                Next
                                            Next

                                    End Select

                                    ' Build the list of this category's non-empty cell names.
                                    ' Index 0 adds every non-empty name directly; indices 1 to 7
                                    ' add only names not found in sNameRef.
                                    For J = 0 To 11
                                        If RecordBuilder.Cells(ComboBox11.SelectedIndex, J) <> String.Empty Then
                                            Select Case ComboBox11.SelectedIndex
                                                Case 0
                                                    PromoteArtistsCombo.Items.Add(RecordBuilder.Cells(ComboBox11.SelectedIndex, J))
                                                Case 1, 2, 3, 4, 5, 6, 7
                                                    ' This inner rebuild starts with Clear and runs once
                                                    ' for each non-empty cell J, so the list ends with a
                                                    ' single filtered copy. If the category has no
                                                    ' non-empty cells, the list stays empty from the
                                                    ' clearing above.
                                                    PromoteArtistsCombo.Items.Clear()
                                                    For I = 0 To 11
                                                        If RecordBuilder.Cells(ComboBox11.SelectedIndex, I) <> String.Empty Then
                                                            ' A name is added only when the scan reaches slot 11
                                                            ' without a match, so all twelve slots are checked.
                                                            ' With sNameRef = X, Y, a cell named Y exits at slot
                                                            ' 1 and is skipped, while Z reaches slot 11 and is
                                                            ' added.
                                                            For iAdd = 0 To 11
                                                                If sNameRef(iAdd) = RecordBuilder.Cells(ComboBox11.SelectedIndex, I) Then
                                                                    Exit For
                                                                Else
                                                                    If iAdd = 11 Then
                                                                        PromoteArtistsCombo.Items.Add(RecordBuilder.Cells(ComboBox11.SelectedIndex, I))
                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                    Next
                                            End Select

                                        End If
                                    Next
                            End Select

                            ' If no cell in the category has a count above zero, blank the list
                            ' and owner labels so a category whose counts are all zero shows
                            ' nothing to pick.
                            For J = 0 To 11
                                If RecordBuilder.CellCounts(ComboBox11.SelectedIndex, J) > 0 Then
                                    bIsSet = True
                                    Exit For
                                End If
                            Next

                            If bIsSet = False Then
                                PromoteArtistsCombo.Items.Clear()
                                Label64.Content = String.Empty
                                Label66.Content = String.Empty
                                Label68.Content = String.Empty
                                Label702.Content = String.Empty
                            End If
                        ' Index 8 uses the four-entry page arrays instead of the cell arrays. It
                        ' shows Button56 and Canvas03 so the user can switch between Canvas182 and
                        ' Canvas37.
                        Case 8
                            Label12.Content = StringDecoder.GetString(1203265808)
                            Label12.ToolTip = RecordBuilder.PageNames(0) & StringDecoder.GetString(1203336514) & RecordBuilder.PageNames(1)
                            Button56.Visibility = Visibility.Visible
                            Canvas03.Visibility = Visibility.Visible
                            Canvas182.Visibility = Visibility.Visible
                            Canvas37.Visibility = Visibility.Collapsed
                            Canvas14.Visibility = Visibility.Visible
                            Canvas78.Visibility = Visibility.Collapsed
                            Canvas74.Visibility = Visibility.Collapsed

                            ' As in the cell case, only the first flagged of the four pages is
                            ' shown, with its weight in the same format.
                            For I = 0 To 3
                                If RecordBuilder.PageFlagsB(I) Then
                                    Label75.Content = RecordBuilder.PageNameList(I) & StringDecoder.GetString(1203305911) & RecordBuilder.QuarterWeights(I).ToString(StringDecoder.GetString(1203265914)) & StringDecoder.GetString(1203265806)
                                    Exit For
                                End If
                            Next

                            ' Two owner pairs are shown. Slot 0 or 1 feeds Label64 and Label66,
                            ' and slot 2 or 3 feeds Label68 and Label702, each preferring the even
                            ' slot when its name is non-empty.
                            If RecordBuilder.HistoryNames(0) <> String.Empty Then
                                Label64.Content = RecordBuilder.HistoryNames(0)
                                Label66.Content = RecordBuilder.HistoryLabels(0)
                            Else
                                Label64.Content = RecordBuilder.HistoryNames(1)
                                Label66.Content = RecordBuilder.HistoryLabels(1)
                            End If

                            If RecordBuilder.HistoryNames(2) <> String.Empty Then
                                Label68.Content = RecordBuilder.HistoryNames(2)
                                Label702.Content = RecordBuilder.HistoryLabels(2)
                            Else
                                Label68.Content = RecordBuilder.HistoryNames(3)
                                Label702.Content = RecordBuilder.HistoryLabels(3)
                            End If

                            For J = 0 To 3
                                If RecordBuilder.PageNameList(J) <> String.Empty Then
                                    PromoteArtistsCombo.Items.Add(RecordBuilder.PageNameList(J))
                                End If
                            Next

                            ' Only the first count column, QuarterCounts(J, 0), decides whether
                            ' the list is kept; the second column shown by LoadItemDetails plays
                            ' no part here.
                            For J = 0 To 3
                                If RecordBuilder.QuarterCounts(J, 0) > 0 Then
                                    bIsSet = True
                                    Exit For
                                End If
                            Next

                            If bIsSet = False Then
                                PromoteArtistsCombo.Items.Clear()
                                Label64.Content = String.Empty
                                Label66.Content = String.Empty
                                Label68.Content = String.Empty
                                Label702.Content = String.Empty
                            End If
                        ' Index 9 writes header texts to Label72 and Label74 rather than Label12
                        ' and shows the character key in Label75. It hides both Canvas182 and
                        ' Canvas37 until Button56 or Button57 shows one.
                        Case 9
                            Label72.Content = StringDecoder.GetString(1203265832)
                            Label74.Content = StringDecoder.GetString(1203266252)
                            Button56.Visibility = Visibility.Visible
                            Canvas03.Visibility = Visibility.Visible
                            Canvas182.Visibility = Visibility.Collapsed
                            Canvas37.Visibility = Visibility.Collapsed

                            Label75.Content = RecordBuilder.CurrentCharacterKey

                            Canvas14.Visibility = Visibility.Visible
                            Canvas78.Visibility = Visibility.Collapsed
                            Canvas74.Visibility = Visibility.Collapsed

                            ' Owner labels follow the same even-slot-first rule as index 8, using
                            ' the mirror arrays.
                            If RecordBuilder.MirrorNames(0) <> String.Empty Then
                                Label64.Content = RecordBuilder.MirrorNames(0)
                                Label66.Content = RecordBuilder.MirrorLabels(0)
                            Else
                                Label64.Content = RecordBuilder.MirrorNames(1)
                                Label66.Content = RecordBuilder.MirrorLabels(1)
                            End If

                            If RecordBuilder.MirrorNames(2) <> String.Empty Then
                                Label68.Content = RecordBuilder.MirrorNames(2)
                                Label702.Content = RecordBuilder.MirrorLabels(2)
                            Else
                                Label68.Content = RecordBuilder.MirrorNames(3)
                                Label702.Content = RecordBuilder.MirrorLabels(3)
                            End If

                            ' Only three draft names feed the list, and any positive
                            ' DraftWidths(J, 0) keeps it.
                            For J = 0 To 2
                                If RecordBuilder.DraftNames(J) <> String.Empty Then
                                    PromoteArtistsCombo.Items.Add(RecordBuilder.DraftNames(J))
                                End If
                            Next

                            For J = 0 To 2
                                If RecordBuilder.DraftWidths(J, 0) > 0 Then
                                    bIsSet = True
                                    Exit For
                                End If
                            Next

                            If bIsSet = False Then
                                PromoteArtistsCombo.Items.Clear()
                                Label64.Content = String.Empty
                                Label66.Content = String.Empty
                                Label68.Content = String.Empty
                                Label702.Content = String.Empty
                            End If
                    End Select
                ElseIf Not bIsUX Then
                    ' When PageFlagsA is False for the category, show Canvas74 in place of
                    ' Canvas14 and leave every label cleared.
                    Button56.Visibility = Visibility.Collapsed
                    Canvas03.Visibility = Visibility.Collapsed
                    Canvas182.Visibility = Visibility.Visible
                    Canvas37.Visibility = Visibility.Collapsed
                    Canvas74.Visibility = Visibility.Visible
                    Canvas14.Visibility = Visibility.Collapsed
                    Canvas78.Visibility = Visibility.Collapsed
                End If
            End If

        Catch ex As Exception
            ' Any exception is logged with its message and full text. Controls keep whatever state
            ' they had reached when it was thrown.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            J = Nothing
            I = Nothing
            sNewLvl = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Button56, Button57 and Button76 switch between the two detail canvases, and each of these
    ''' handlers leaves at most one of Canvas182 and Canvas37 visible.
    ''' </summary>
    Private Sub ShowDetailPanel(sender As Object, e As RoutedEventArgs) Handles Button56.Click
        Canvas182.Visibility = Visibility.Visible
        Canvas37.Visibility = Visibility.Collapsed
    End Sub

    Private Sub ShowSummaryPanel(sender As Object, e As RoutedEventArgs) Handles Button57.Click
        Canvas182.Visibility = Visibility.Collapsed
        Canvas37.Visibility = Visibility.Visible
    End Sub

    Private Sub HideDetailPanels(sender As Object, e As RoutedEventArgs) Handles Button76.Click
        Canvas182.Visibility = Visibility.Collapsed
        Canvas37.Visibility = Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Finds the picked entry by its text in the same source RefreshSelection used for the current
    ''' ComboBox11 index, then copies its fields into the detail controls. The first match wins, so
    ''' duplicate names show the first entry's data. Indices -1 and 9 match no case, so the fields
    ''' keep their current values.
    ''' </summary>
    Private Sub LoadItemDetails(sender As Object, e As SelectionChangedEventArgs) Handles PromoteArtistsCombo.SelectionChanged

        'Set the System Output Language
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        'Set the GUI Language
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim I As Integer = 0

        Try

            Select Case ComboBox11.SelectedIndex
                Case -1
                Case 0, 1, 2, 3, 4, 5, 6, 7
                    For I = 0 To 11
                        ' When nothing is selected, CStr returns Nothing, and VB string equality
                        ' treats Nothing as equal to an empty string, so an empty cell name would
                        ' match here.
                        If RecordBuilder.Cells(ComboBox11.SelectedIndex, I) = CStr(PromoteArtistsCombo.SelectedItem) Then
                            Label202.Content = RecordBuilder.Cells(ComboBox11.SelectedIndex, I)
                            Label222.Content = RecordBuilder.CellLabels(ComboBox11.SelectedIndex, I)
                            Label28.Content = RecordBuilder.CellCodes(ComboBox11.SelectedIndex, I)
                            ProgressBar25.Value = RecordBuilder.CellCounts(ComboBox11.SelectedIndex, I)
                            ProgressBar91.Value = RecordBuilder.CellLevels(ComboBox11.SelectedIndex, I)
                            TextBlock91.Text = RecordBuilder.CellDetails(ComboBox11.SelectedIndex, I, 0)
                            TextBlock32.Text = RecordBuilder.CellDetails(ComboBox11.SelectedIndex, I, 1)
                            TextBlock34.Text = RecordBuilder.CellDetails(ComboBox11.SelectedIndex, I, 2)
                            TextBlock36.Text = RecordBuilder.CellDetails(ComboBox11.SelectedIndex, I, 3)
                            Exit For
                        End If
                    Next
                ' Index 8 entries carry two sets of values per page, slot 0 and slot 1, shown in
                ' the first and second detail groups with the same page name on both.
                Case 8
                    For I = 0 To 3
                        If RecordBuilder.PageNameList(I) = CStr(PromoteArtistsCombo.SelectedItem) Then
                            Label202.Content = RecordBuilder.PageNameList(I)
                            Label222.Content = RecordBuilder.Picks(I, 0)
                            Label28.Content = RecordBuilder.PickCodes(I, 0)
                            ProgressBar25.Value = RecordBuilder.QuarterCounts(I, 0)
                            ProgressBar91.Value = RecordBuilder.QuarterRanks(I, 0)
                            TextBlock91.Text = RecordBuilder.QuarterDetails(I, 0, 0)
                            TextBlock32.Text = RecordBuilder.QuarterDetails(I, 0, 1)
                            TextBlock34.Text = RecordBuilder.QuarterDetails(I, 0, 2)
                            TextBlock36.Text = RecordBuilder.QuarterDetails(I, 0, 3)

                            Label393.Content = RecordBuilder.PageNameList(I)
                            Label412.Content = RecordBuilder.Picks(I, 1)
                            Label472.Content = RecordBuilder.PickCodes(I, 1)
                            ProgressBar44.Value = RecordBuilder.QuarterCounts(I, 1)
                            ProgressBar45.Value = RecordBuilder.QuarterRanks(I, 1)
                            TextBlock49.Text = RecordBuilder.QuarterDetails(I, 1, 0)
                            TextBlock51.Text = RecordBuilder.QuarterDetails(I, 1, 1)
                            TextBlock53.Text = RecordBuilder.QuarterDetails(I, 1, 2)
                            TextBlock55.Text = RecordBuilder.QuarterDetails(I, 1, 3)
                            Exit For
                        End If
                    Next

            End Select
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Switches to the Canvas92 view and hides the others. CPromoteArtist uses Hidden, which keeps
    ''' its layout space, unlike Collapsed.
    ''' </summary>
    Private Sub ResetPanels(sender As Object, e As RoutedEventArgs) Handles fourthButton.Click
        Canvas91.Visibility = Visibility.Collapsed
        Canvas07.Visibility = Visibility.Collapsed
        Canvas044.Visibility = Visibility.Collapsed
        Canvas92.Visibility = Visibility.Visible
        Canvas18.Visibility = Visibility.Collapsed
        Canvas93.Visibility = Visibility.Collapsed
        Canvas94.Visibility = Visibility.Collapsed
        CPromoteArtist.Visibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Checking CheckBox67 unchecks CheckBox91 and shows the first owner stored by
    ''' RefreshSelection. Only the Checked event is handled, so that uncheck does not call back into
    ''' ApplySecondChoice.
    ''' </summary>
    Private Sub ApplyFirstChoice(sender As Object, e As RoutedEventArgs) Handles CheckBox67.Checked
        Label51.Content = StringDecoder.GetString(1203266270)
        CheckBox91.IsChecked = False
        Label572.Content = _firstAnswer
        Label543.Content = _firstLabel
        ProgressBar56.Value = _firstAmount
    End Sub

    ''' <summary>
    ''' Counterpart of ApplyFirstChoice for the second owner; checking either box clears the other.
    ''' The values shown are those RefreshSelection last stored.
    ''' </summary>
    Private Sub ApplySecondChoice(sender As Object, e As RoutedEventArgs) Handles CheckBox91.Checked
        Label51.Content = StringDecoder.GetString(1203266293)
        CheckBox67.IsChecked = False
        Label572.Content = _secondAnswer
        Label543.Content = _secondNote
        ProgressBar56.Value = _secondAmount
    End Sub
End Class
