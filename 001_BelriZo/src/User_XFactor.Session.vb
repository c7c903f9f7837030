' Drives the session screens of a WPF user control. Button and selection handlers switch which
' canvases are visible, clear their labels, and fill them from shared tables in RecordBuilder,
' RecordStore and BatchProcessor. InitializeSession fills the draft and mirror lists, and the
' selection handlers of those lists then show details for the matching slot. ComboBox11 feeds two
' handlers: its index drives the answer comparison in SubmitAnswer, and its text drives the entry
' lookup in ShowMatchingDetails. RefreshNavigationState picks which promotion panel to show, and
' the key handler writes the help fields in RecordStore.
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_XFactor
    Inherits UserControl

    ''' <summary>
    ''' Runs only while TextBlock77 shows one of two decoded strings, and flips it to the other. In
    ''' the forward direction it compares how many of the selected row's four PageLanguages columns
    ''' hold _firstAnswer against how many hold _secondAnswer, then shows a verdict in Label712.
    ''' </summary>
    Private Sub SubmitAnswer(sender As Object, e As RoutedEventArgs) Handles SubmitAnswerButton.Click

        ' Counts the PageLanguages columns (0 to 3) in the selected row that equal _firstAnswer,
        ' so it ends between 0 and 4.
        Dim activeCount As Integer
        ' Same count as activeCount, but for _secondAnswer.
        Dim plan1Count As Integer
        Dim J As Integer
        Dim I As Integer = 0
        J = 0
        activeCount = 0
        plan1Count = 0

        Try

            ' Every result label is cleared before either toggle direction. So the reverse
            ' direction leaves them blank, and a tie with no flagged cell leaves Label712 empty.
            Label572.Content = String.Empty
            Label543.Content = String.Empty
            ProgressBar56.Value = 0
            Label592.Content = String.Empty
            SecondKeyLabel.Content = String.Empty
            Label63.Content = String.Empty
            Label652.Content = String.Empty
            Label712.Content = String.Empty
            MatchLabel1.Content = String.Empty
            Label62.Content = String.Empty
            MatchLabel3.Content = String.Empty
            Label662.Content = String.Empty

            'Checks to make sure that an item was selected from the ComboBox
            If ComboBox11.SelectedIndex <> -1 Then

                Select Case ComboBox11.SelectedIndex
                    ' Only row indices 0 to 7 are handled. A higher index falls through with the
                    ' labels cleared and nothing shown.
                    Case 0 To 7

                        ' TextBlock77 works as a two-state switch. Any text other than the two
                        ' decoded strings makes the click do nothing beyond the clearing above.
                        If TextBlock77.Text = StringDecoder.GetString(1203265883) Then

                            TextBlock77.Text = StringDecoder.GetString(1203266188)

                            ProgressBar56.Visibility = Windows.Visibility.Collapsed
                            Canvas78.Visibility = Windows.Visibility.Visible

                            StartCanvas.Visibility = Windows.Visibility.Collapsed
                            Canvas07.Visibility = Windows.Visibility.Visible
                            Canvas044.Visibility = Windows.Visibility.Collapsed
                            InfoCanvas.Visibility = Windows.Visibility.Collapsed
                            Canvas74.Visibility = Windows.Visibility.Collapsed
                            CheckBox67.IsChecked = True
                            Label572.Content = _firstAnswer
                            Label543.Content = _firstLabel
                            ProgressBar56.Value = _firstAmount
                            ' The four ActiveKeys slots head the four columns. They also prefix
                            ' the match lines written below.
                            Label592.Content = RecordBuilder.ActiveKeys(0)
                            SecondKeyLabel.Content = RecordBuilder.ActiveKeys(1)
                            Label63.Content = RecordBuilder.ActiveKeys(2)
                            Label652.Content = RecordBuilder.ActiveKeys(3)

                            ' Looks for _firstAnswer in columns 0 to 11 of Cells. The column scan
                            ' runs only if the answer appears there, and the Exit For stops at its
                            ' first occurrence, so duplicates in Cells never count twice.
                            For I = 0 To 11
                                If RecordBuilder.Cells(ComboBox11.SelectedIndex, I) = _firstAnswer Then
                                    For J = 0 To 3
                                        If RecordBuilder.PageLanguages(ComboBox11.SelectedIndex, J) = _firstAnswer Then
                                            activeCount = activeCount + 1
                                            ' The matching column J picks the label. Its text is
                                            ' key J, then a decoded separator, then the answer.
                                            Select Case J
                                                Case 0
                                                    MatchLabel1.Content = RecordBuilder.ActiveKeys(0) + StringDecoder.GetString(1203266211) + _firstAnswer
                                                Case 1
                                                    Label62.Content = RecordBuilder.ActiveKeys(1) + StringDecoder.GetString(1203266211) + _firstAnswer
                                                Case 2
                                                    MatchLabel3.Content = RecordBuilder.ActiveKeys(2) + StringDecoder.GetString(1203266211) + _firstAnswer
                                                Case 3
                                                    Label662.Content = RecordBuilder.ActiveKeys(3) + StringDecoder.GetString(1203266211) + _firstAnswer
                                            End Select
                                        End If
                                    Next J
                                    Exit For
                                End If
                            Next I

                            ' Runs after the first-answer pass. Where both answers match the same
                            ' column, the second answer's text overwrites that label.
                            For I = 0 To 11
                                If RecordBuilder.Cells(ComboBox11.SelectedIndex, I) = _secondAnswer Then
                                    For J = 0 To 3
                                        If RecordBuilder.PageLanguages(ComboBox11.SelectedIndex, J) = _secondAnswer Then
                                            plan1Count = plan1Count + 1
                                            Select Case J
                                                Case 0
                                                    MatchLabel1.Content = RecordBuilder.ActiveKeys(0) + StringDecoder.GetString(1203266211) + _secondAnswer
                                                Case 1
                                                    Label62.Content = RecordBuilder.ActiveKeys(1) + StringDecoder.GetString(1203266211) + _secondAnswer
                                                Case 2
                                                    MatchLabel3.Content = RecordBuilder.ActiveKeys(2) + StringDecoder.GetString(1203266211) + _secondAnswer
                                                Case 3
                                                    Label662.Content = RecordBuilder.ActiveKeys(3) + StringDecoder.GetString(1203266211) + _secondAnswer
                                            End Select
                                        End If
                                    Next J
                                    Exit For
                                End If
                            Next I

                            'Compares the match counts and shows the result
                            If activeCount > plan1Count Then
                                Label712.Content = RecordBuilder.PageOwnersB(ComboBox11.SelectedIndex, 1) + StringDecoder.GetString(1203266233)
                            ElseIf plan1Count > activeCount Then
                                Label712.Content = RecordBuilder.PageOwnersB(ComboBox11.SelectedIndex, 0) + StringDecoder.GetString(1203266233)
                            ElseIf activeCount = plan1Count Then
                                ' A tie, including 0 against 0, shows the first Cells entry in the
                                ' row whose CellFlags value is True.
                                For I = 0 To 11
                                    If RecordBuilder.CellFlags(ComboBox11.SelectedIndex, I) = True Then
                                        Label712.Content = RecordBuilder.Cells(ComboBox11.SelectedIndex, I) + StringDecoder.GetString(1203266140)
                                        Exit For
                                    End If
                                Next I
                            End If

                        ElseIf TextBlock77.Text = StringDecoder.GetString(1203266188) Then

                            ' The reverse direction only restores the progress bar and hides
                            ' Canvas78. The other canvases keep the state set by the forward
                            ' direction.
                            TextBlock77.Text = StringDecoder.GetString(1203265883)

                            ProgressBar56.Visibility = Windows.Visibility.Visible
                            Canvas78.Visibility = Windows.Visibility.Collapsed

                        End If

                End Select

            End If

            'Shows a message if nothing is selected
            If ComboBox11.SelectedIndex = -1 Then

                ' This check is separate from the one above, so the message appears only when no
                ' item is selected.
                MsgBox(StringDecoder.GetString(1203266057))

            End If

        Catch ex As Exception
            ' The log entry joins a decoded prefix, the exception message, a decoded separator and
            ' the full exception text. The exception is not rethrown, so the screen keeps whatever
            ' was set before the failure.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            I = 0
        End Try
    End Sub

    ''' <summary>
    ''' Resets every draft, ranking and mirror view. Then, when ArchiveFlags(0) is True, it fills
    ''' ListBox73 with the drafts, RankingList with the drafts ordered by their first score, and
    ''' ListBox80 with the mirror names.
    ''' </summary>
    Private Sub InitializeSession(sender As Object, e As RoutedEventArgs) Handles StartButton.Click
        ' Fixes the culture that the ToString format below uses. SubmitAnswer sets no culture, so
        ' it runs under whatever a previous handler left on the UI thread.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim I As Integer = 0
        Dim J As Integer = 0

        ' Array.Sort takes its ordering from this comparer.
        Dim arrayCompare As LegacyRecordTables.ReverseCaseInsensitiveComparer
        ' Parallel slots: schoolChoices(J) holds a draft name, and schoolChoicesValues(J) holds
        ' that draft's DraftScores column 0 value.
        Dim schoolChoices(2) As String
        Dim schoolChoicesValues(2) As Double
        arrayCompare = New LegacyRecordTables.ReverseCaseInsensitiveComparer

        StartCanvas.Visibility = Windows.Visibility.Collapsed
        Canvas07.Visibility = Windows.Visibility.Collapsed
        Canvas044.Visibility = Windows.Visibility.Collapsed
        InfoCanvas.Visibility = Windows.Visibility.Collapsed
        Canvas18.Visibility = Windows.Visibility.Visible
        DetailsCanvas.Visibility = Windows.Visibility.Collapsed
        PromoteCanvas.Visibility = Windows.Visibility.Collapsed
        CPromoteArtist.Visibility = Windows.Visibility.Hidden
        CharacterLabel.Content = String.Empty
        Label25.Content = String.Empty
        ListBox80.Items.Clear()
        Label792.Content = String.Empty
        RankingList.Items.Clear()
        ListBox73.Items.Clear()

        TextBlock66.Text = String.Empty
        TextBlock68.Text = String.Empty
        TextBlock70.Text = String.Empty
        TextBlock72.Text = String.Empty
        Label57.Content = String.Empty
        Label59.Content = String.Empty
        ProgressBar62.Value = 0
        ProgressBar63.Value = 0

        Label462.Content = String.Empty
        Label48.Content = String.Empty
        Label54.Content = String.Empty
        ProgressBar51.Value = 0
        ProgressBar52.Value = 0

        Label323.Content = String.Empty
        Label342.Content = String.Empty
        Label40.Content = String.Empty
        ProgressBar37.Value = 0
        ProgressBar38.Value = 0

        Try
            If RecordBuilder.ArchiveFlags(0) = True Then

                EmptyStateCanvas.Visibility = Windows.Visibility.Collapsed
                DraftsCanvas.Visibility = Windows.Visibility.Visible
                Canvas26.Visibility = Windows.Visibility.Visible
                Canvas752.Visibility = Windows.Visibility.Visible
                Canvas82.Visibility = Windows.Visibility.Visible
                CharacterLabel.Content = RecordBuilder.CurrentCharacterKey
                Label25.Content = RecordBuilder.ScratchKeyB

                ' Packs each non-empty draft into the next free slot. VB string equality treats
                ' Nothing as empty, so the fresh slots count as free. Example: drafts "", "X", "Y"
                ' give slots X, Y and Nothing, with values DraftScores(1,0), DraftScores(2,0) and
                ' 0.
                For I = 0 To 2
                    If RecordBuilder.DraftNames(I) <> String.Empty Then
                        ListBox73.Items.Add(RecordBuilder.DraftNames(I))
                        For J = 0 To 2
                            If schoolChoices(J) = String.Empty Then
                                schoolChoices(J) = RecordBuilder.DraftNames(I)
                                schoolChoicesValues(J) = RecordBuilder.DraftScores(I, 0)
                                Exit For
                            End If
                        Next
                    End If
                Next

                'Sorts the entries by score
                Array.Sort(schoolChoicesValues, schoolChoices, arrayCompare)

                ' Always adds three rows, numbered 1 to 3 by sorted position. Unused slots appear
                ' with no name and a value of 0.
                For I = 0 To 2
                    RankingList.Items.Add(schoolChoices(I) + StringDecoder.GetString(1203339491) + CStr(I + 1) + StringDecoder.GetString(1203266100) + schoolChoicesValues(I).ToString(StringDecoder.GetString(1203266110)) + StringDecoder.GetString(1203266498))
                Next I

                ' Adds the non-empty mirror names in index order. ShowSelectedDescription maps a
                ' selection back to its index by name.
                For I = 0 To 2
                    If RecordBuilder.MirrorNames(I) <> String.Empty Then ListBox80.Items.Add(RecordBuilder.MirrorNames(I))
                Next

            ElseIf RecordBuilder.ArchiveFlags(0) = False Then

                ' The empty-state canvas replaces all four draft panels.
                EmptyStateCanvas.Visibility = Windows.Visibility.Visible
                DraftsCanvas.Visibility = Windows.Visibility.Collapsed
                Canvas26.Visibility = Windows.Visibility.Collapsed
                Canvas752.Visibility = Windows.Visibility.Collapsed
                Canvas82.Visibility = Windows.Visibility.Collapsed

            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            I = 0
            J = 0
            schoolChoices = Nothing
            schoolChoicesValues = Nothing
            arrayCompare = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the selected mirror name and shows the label stored at the same index. Label792 is
    ''' not cleared here, so a selection with no match keeps the previous text; only
    ''' InitializeSession clears it.
    ''' </summary>
    Private Sub ShowSelectedDescription(sender As Object, e As SelectionChangedEventArgs) Handles ListBox80.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim I As Integer = 0

        Try
            For I = 0 To 2
                ' The first matching index wins, so duplicate mirror names always show the first
                ' slot's label.
                If CStr(ListBox80.SelectedItem) = RecordBuilder.MirrorNames(I) Then
                    Label792.Content = RecordBuilder.MirrorLabels(I)
                    Exit For
                End If
            Next I
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            I = 0
        End Try
    End Sub

    Private Sub ShowSelectedItemDetails(sender As Object, e As SelectionChangedEventArgs) Handles ListBox73.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim I As Integer = 0

        Try
            ' Clears the labels and bars of the three groups. The tag blocks TextBlock66 to
            ' TextBlock72 are only cleared by InitializeSession, so a selection with no match
            ' keeps the previous draft's tags.
            Label323.Content = String.Empty
            Label342.Content = String.Empty
            Label40.Content = String.Empty
            ProgressBar37.Value = 0
            ProgressBar38.Value = 0

            Label462.Content = String.Empty
            Label48.Content = String.Empty
            Label54.Content = String.Empty
            ProgressBar51.Value = 0
            ProgressBar52.Value = 0

            Label57.Content = String.Empty
            Label59.Content = String.Empty
            ProgressBar62.Value = 0
            ProgressBar63.Value = 0

            ' The selected text is matched against DraftNames, and the first match fills all
            ' groups. DraftTitles, DraftWidths and DraftHeights need at least three columns, and
            ' DraftTags needs four.
            For I = 0 To 2
                If CStr(ListBox73.SelectedItem) = RecordBuilder.DraftNames(I) Then
                    Label323.Content = RecordBuilder.DraftNames(I)
                    Label342.Content = RecordBuilder.DraftTitles(I, 0)
                    Label40.Content = RecordBuilder.DraftUrls(I, 0)
                    ProgressBar37.Value = RecordBuilder.DraftWidths(I, 0)
                    ProgressBar38.Value = RecordBuilder.DraftHeights(I, 0)
                    TextBlock66.Text = RecordBuilder.DraftTags(I, 0)
                    TextBlock68.Text = RecordBuilder.DraftTags(I, 1)
                    TextBlock70.Text = RecordBuilder.DraftTags(I, 2)
                    TextBlock72.Text = RecordBuilder.DraftTags(I, 3)

                    ' The second group takes its owner and name from ArchiveOwners and
                    ' ArchiveNames at the draft's own index, and its bars from column 1.
                    Label462.Content = RecordBuilder.DraftNames(I)
                    Label48.Content = RecordBuilder.ArchiveOwners(I)
                    Label54.Content = RecordBuilder.ArchiveNames(I)
                    ProgressBar51.Value = RecordBuilder.DraftWidths(I, 1)
                    ProgressBar52.Value = RecordBuilder.DraftHeights(I, 1)

                    ' The third group skips column 1 of DraftTitles and uses column 2.
                    Label57.Content = RecordBuilder.DraftNames(I)
                    Label59.Content = RecordBuilder.DraftTitles(I, 2)
                    ProgressBar62.Value = RecordBuilder.DraftWidths(I, 2)
                    ProgressBar63.Value = RecordBuilder.DraftHeights(I, 2)
                    Exit For
                End If
            Next I
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            I = 0
        End Try
    End Sub

    ''' <summary>
    ''' Resolves ComboBox11's text to a value and two stats. It tries RecordStore entries first,
    ''' then falls back to flagged persons matched by full name.
    ''' </summary>
    Private Sub ShowMatchingDetails(sender As Object, e As SelectionChangedEventArgs) Handles ComboBox11.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim found As Boolean
        Dim I As Integer = 0
        Dim selected As String = String.Empty
        found = False

        Try
            ValueLabel.Content = String.Empty
            StatALabel.Content = String.Empty
            StatBLabel.Content = String.Empty
            selected = CStr(ComboBox11.SelectedItem)

            ' Scans entries 0 to 250 with no Exit For, so when names repeat, the last match
            ' supplies the values. The non-empty guard keeps an empty selection from matching
            ' blank slots.
            For I = 0 To 250
                If RecordStore.EntryNames(I) <> String.Empty AndAlso RecordStore.EntryNames(I) = selected Then
                    ValueLabel.Content = ScoreHelpers.FormatNumber(RecordStore.EntryValues(I))
                    StatALabel.Content = CStr(RecordStore.EntryStatA(I)) + StringDecoder.GetString(1203266507)
                    StatBLabel.Content = CStr(RecordStore.EntryStatB(I)) + StringDecoder.GetString(1203266521)
                    found = True
                End If
            Next I

            ' Runs only when no entry name matched.
            If Not found Then
                ' PersonCount is inclusive here, and the first person that matches wins.
                For I = 0 To RecordStore.PersonCount
                    ' A person qualifies only with a non-empty first name and PersonFlags True.
                    ' For first name "A" and last name "B", the selection must equal "A", then the
                    ' same decoded separator used in the error log, then "B".
                    If RecordStore.PersonFirstNames(I) <> String.Empty And RecordStore.PersonFlags(I) AndAlso RecordStore.PersonFirstNames(I) + StringDecoder.GetString(1203339491) + RecordStore.PersonLastNames(I) = selected Then
                        ValueLabel.Content = ScoreHelpers.FormatNumber(RecordStore.PersonValues(I))
                        StatALabel.Content = CStr(RecordStore.PersonStatA(I)) + StringDecoder.GetString(1203266507)
                        StatBLabel.Content = CStr(RecordStore.PersonStatB(I)) + StringDecoder.GetString(1203266521)
                        found = True
                        Exit For
                    End If
                Next I
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            I = 0
        End Try
    End Sub

    ''' <summary>
    ''' Shows value, level and maximum level for the selected active key, matched against the four
    ''' ActiveKeys slots. The labels are cleared first, so a selection with no match leaves them
    ''' blank.
    ''' </summary>
    Private Sub ShowSelectedQuestion(sender As Object, e As SelectionChangedEventArgs) Handles CurrentJudges.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim I As Integer = 0

        Try
            CurrentJudgeNameLabel.Content = String.Empty
            CurrentJudgeSalaryLabel.Content = String.Empty
            CurrentJudgeContractedLabel.Content = String.Empty
            CurrentJudgeRemainingLabel.Content = String.Empty

            For I = 0 To 3
                If CStr(CurrentJudges.SelectedItem) = RecordBuilder.ActiveKeys(I) Then
                    CurrentJudgeNameLabel.Content = RecordBuilder.ActiveKeys(I)
                    CurrentJudgeSalaryLabel.Content = ScoreHelpers.FormatNumber(RecordBuilder.ActiveValues(I))
                    CurrentJudgeContractedLabel.Content = RecordBuilder.ActiveLevels(I)
                    CurrentJudgeRemainingLabel.Content = RecordBuilder.ActiveMaxLevels(I)
                    Exit For
                End If
            Next I
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            I = 0
        End Try
    End Sub

    ''' <summary>
    ''' Opens the promotion canvas and decides, from the four active slots, which of the artist,
    ''' offer and cannot-promote panels to show.
    ''' </summary>
    Private Sub RefreshNavigationState(sender As Object, e As RoutedEventArgs) Handles fifthButton.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' OnLoadedInit and the canvas changes below run outside the Try, so exceptions thrown
        ' there are not logged by this handler.
        OnLoadedInit()

        StartCanvas.Visibility = Windows.Visibility.Collapsed
        Canvas07.Visibility = Windows.Visibility.Collapsed
        Canvas044.Visibility = Windows.Visibility.Collapsed
        InfoCanvas.Visibility = Windows.Visibility.Collapsed
        Canvas18.Visibility = Windows.Visibility.Collapsed
        DetailsCanvas.Visibility = Windows.Visibility.Collapsed
        PromoteCanvas.Visibility = Windows.Visibility.Visible

        Dim I As Integer = 0
        ' Total is twice CategoryScoresA(0,0). Example: a value of 3 gives 6, which passes the
        ' check against 5 below; a value of 2 gives 4, which does not.
        Dim total As Integer = BatchProcessor.CategoryScoresA(0, 0) + BatchProcessor.CategoryScoresA(0, 0)
        Dim stopped As Boolean = False

        Try
            ' The first slot with an empty key or a maximum level of 0 decides the result, and
            ' every later slot is ignored.
            For I = 0 To 3
                If RecordBuilder.ActiveKeys(I) = String.Empty Or RecordBuilder.ActiveMaxLevels(I) = 0 Then
                    stopped = True

                    ' A non-empty PendingKey takes precedence over the artist-list and total
                    ' checks.
                    If RecordBuilder.PendingKey <> String.Empty Then
                        CPromoteArtist.Visibility = Windows.Visibility.Visible
                        CPromoteMakeOffer.Visibility = Windows.Visibility.Hidden
                        CPromoteCannot.Visibility = Windows.Visibility.Visible
                        PromoteWhyCannotLabel.Content = StringDecoder.GetString(1203266545)
                        Exit For
                    End If

                    ' An empty PromoteArtistsCombo blocks promotion with one decoded reason.
                    ' Otherwise, total above 5 opens the offer panel, and anything lower shows a
                    ' different reason.
                    If PromoteArtistsCombo.Items.Count = 0 Then
                        CPromoteArtist.Visibility = Windows.Visibility.Visible
                        CPromoteMakeOffer.Visibility = Windows.Visibility.Hidden
                        CPromoteCannot.Visibility = Windows.Visibility.Visible
                        PromoteWhyCannotLabel.Content = StringDecoder.GetString(1203266386)
                    ElseIf total > 5 Then
                        CPromoteArtist.Visibility = Windows.Visibility.Visible
                        CPromoteMakeOffer.Visibility = Windows.Visibility.Visible
                        CPromoteCannot.Visibility = Windows.Visibility.Hidden
                        PromoteWhyCannotLabel.Content = String.Empty
                        ' Gives the amount box a decoded starting text whenever the offer panel
                        ' opens.
                        PromoteAmountUpDown.Text = StringDecoder.GetString(1203363732)
                    Else
                        CPromoteArtist.Visibility = Windows.Visibility.Visible
                        CPromoteMakeOffer.Visibility = Windows.Visibility.Hidden
                        CPromoteCannot.Visibility = Windows.Visibility.Visible
                        PromoteWhyCannotLabel.Content = StringDecoder.GetString(1203266359)
                    End If
                    Exit For
                End If
            Next I

            ' Reached when all four slots have a key and a non-zero maximum level, so every
            ' promotion panel is hidden.
            If Not stopped Then
                CPromoteArtist.Visibility = Windows.Visibility.Hidden
                CPromoteMakeOffer.Visibility = Windows.Visibility.Hidden
                CPromoteCannot.Visibility = Windows.Visibility.Hidden
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            I = 0
            total = 0
            stopped = False
        End Try
    End Sub

    ''' <summary>
    ''' Handles every KeyDown on the control without checking which key was pressed. WPF key events
    ''' bubble, so presses in child controls also reach it unless a child marks them handled. It
    ''' sets the RecordStore help fields: a window number, decoded contents and the toggle.
    ''' </summary>
    Private Sub ResetShortcutState(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown
        RecordStore.CallHelpWindow = 17
        RecordStore.HelpWindowContents = StringDecoder.GetString(1203310482)
        RecordStore.HelpWindowToggle = True
    End Sub

End Class
