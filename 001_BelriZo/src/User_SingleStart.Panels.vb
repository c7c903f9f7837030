' Switches a WPF user control between its panels by setting the Visibility of a fixed set of
' canvases, and fills the lists and labels those panels show. Most handlers first set the thread's
' culture and UI culture from the same decoded name, then show one or two canvases and hide the
' rest. Exceptions are caught and passed to ScoreHelpers.WriteErrorLog, not rethrown.
' LoadSelectedDetails runs when the control loads and copies one caret-separated record into
' labels and into fields such as StatFirst, SelectedKey and ReadyStatus. ShowDetailPanel compares
' Category with ReadyStatus, and AccumulateTotal adds Increment into Deduction before showing the
' result canvas.
Imports System.Globalization
Imports System.Threading

Partial Public NotInheritable Class User_SingleStart
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Rebuilds ListBoxSlot60 from the arrays on o. ShowListPanel calls it before its canvas is
    ''' shown, so the list is current when it appears.
    ''' </summary>
    Private Sub PopulateItemList()

        ' Applies to the calling thread, so later conversions such as numbers joined into label
        ' text use this culture. The True argument lets the user's own settings for that culture
        ' override its defaults.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim td As Integer = Nothing

        Try

            ' Clearing first stops repeated calls from duplicating entries. If an exception occurs
            ' partway, the items added before it stay in the list.
            ListBoxSlot60.Items.Clear()

            ' The upper bound is inclusive: with o.ta = 5, the loop checks six indexes, 0 through
            ' 5.
            For td = 0 To o.ta Step 1

                ' An index is listed only when o.ud is non-empty, o.un equals a decoded string,
                ' o.yj is below 20 (19 passes, 20 fails), and either o.yf is True or o.sl is
                ' False. The And and Or operators evaluate every operand, so each array is read at
                ' td even when an earlier test already fails.
                If Not o.ud(td) = String.Empty And o.un(td) = StringDecoder.GetString(1203324177) And o.yj(td) < 20 AndAlso (o.yf(td) = True Or o.sl = False) Then

                    ' The list text joins o.ud and o.ue with a decoded separator.
                    ' LoadSelectedDetails and OnItemSelectionChanged build the same join, so their
                    ' strings compare equal to these entries.
                    ListBoxSlot60.Items.Add(o.ud(td) & StringDecoder.GetString(1203339491) & o.ue(td))

                End If

            Next

        Catch ex As Exception

            ' The log entry holds a decoded prefix, the message, a separator and the full
            ' exception text. The error is then dropped, and the caller goes on as if the list
            ' were filled.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            td = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Shows CanvasSlot04 together with SetCanvasSlot02 and hides every other canvas, including
    ''' MainCanvas. No data is loaded.
    ''' </summary>
    Private Sub ShowStartPanel(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ShowStartPanelButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            MainCanvas.Visibility = Windows.Visibility.Hidden

            CanvasSlot04.Visibility = Windows.Visibility.Visible

            SetCanvasSlot02.Visibility = Windows.Visibility.Visible

            CanvasSlot10.Visibility = Windows.Visibility.Hidden

            CanvasSlot45.Visibility = Windows.Visibility.Hidden

            ConfirmCanvas.Visibility = Windows.Visibility.Hidden

            PickProducerCanvas.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot01.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot04.Visibility = Windows.Visibility.Hidden

            ResultCanvas.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Sets StatusText and hides the navigation canvases. It then fills the details through
    ''' ShowItemDetails and chooses whether PickProducerCanvas or ConfirmCanvas is shown.
    ''' </summary>
    Private Sub ShowDetailPanel(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ShowDetailPanelButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            StatusText = StringDecoder.GetString(1203284552)

            MainCanvas.Visibility = Windows.Visibility.Hidden

            CanvasSlot04.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot02.Visibility = Windows.Visibility.Hidden

            CanvasSlot10.Visibility = Windows.Visibility.Hidden

            CanvasSlot45.Visibility = Windows.Visibility.Hidden

            ShowItemDetails()

            ' An empty Category, or one equal to the ReadyStatus set by LoadSelectedDetails, leads
            ' to the producer-picking canvas with IsLocked True. Any other value shows the confirm
            ' canvas with IsLocked False.
            If Category = String.Empty Or Category = ReadyStatus Then

                ' PopulateCheckedItems runs before the canvas becomes visible, so the canvas never
                ' appears with stale items.
                PopulateCheckedItems()

                PickProducerCanvas.Visibility = Windows.Visibility.Visible
                ConfirmCanvas.Visibility = Windows.Visibility.Hidden

                IsLocked = True

            Else

                ConfirmCanvas.Visibility = Windows.Visibility.Visible
                PickProducerCanvas.Visibility = Windows.Visibility.Hidden

                IsLocked = False

            End If

            ' These three canvases are hidden whichever branch ran above.
            SetCanvasSlot01.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot04.Visibility = Windows.Visibility.Hidden

            ResultCanvas.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Shows CanvasSlot04 with CanvasSlot10 after refreshing the candidates.
    ''' </summary>
    Private Sub ShowMainPanel(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ShowMainPanelButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            ' If ListCandidates throws, the Catch skips every visibility change below, and the
            ' panel shown before the click stays on screen.
            ListCandidates()

            MainCanvas.Visibility = Windows.Visibility.Hidden

            CanvasSlot04.Visibility = Windows.Visibility.Visible

            SetCanvasSlot02.Visibility = Windows.Visibility.Hidden

            CanvasSlot10.Visibility = Windows.Visibility.Visible

            CanvasSlot45.Visibility = Windows.Visibility.Hidden

            ConfirmCanvas.Visibility = Windows.Visibility.Hidden

            PickProducerCanvas.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot01.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot04.Visibility = Windows.Visibility.Hidden

            ResultCanvas.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Fills ListBoxSlot60 and then shows CanvasSlot04 with CanvasSlot45. PopulateItemList catches
    ''' its own errors, so the panel still appears when filling fails.
    ''' </summary>
    Private Sub ShowListPanel(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ShowListPanelButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            PopulateItemList()

            MainCanvas.Visibility = Windows.Visibility.Hidden

            CanvasSlot04.Visibility = Windows.Visibility.Visible

            SetCanvasSlot02.Visibility = Windows.Visibility.Hidden

            CanvasSlot10.Visibility = Windows.Visibility.Hidden

            CanvasSlot45.Visibility = Windows.Visibility.Visible

            ConfirmCanvas.Visibility = Windows.Visibility.Hidden

            PickProducerCanvas.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot01.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot04.Visibility = Windows.Visibility.Hidden

            ResultCanvas.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    Private Sub RefreshPanelState(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RefreshPanelStateButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            ' In Visual Basic, a Nothing string compares equal to String.Empty, so a label whose
            ' content was never set also triggers the reload.
            If CStr(GetLabelSlot17.Content) = String.Empty Then

                ' The visibility assignments below run after this call, so they decide what is on
                ' screen whatever canvases the call changed.
                LoadSelectedDetails()

            End If

            ' IsReversed False shows SetCanvasSlot01 and True shows SetCanvasSlot04, so exactly
            ' one of the two is visible afterwards.
            If IsReversed = False Then

                SetCanvasSlot01.Visibility = Windows.Visibility.Visible
                SetCanvasSlot04.Visibility = Windows.Visibility.Hidden

            ElseIf IsReversed = True Then

                SetCanvasSlot01.Visibility = Windows.Visibility.Hidden
                SetCanvasSlot04.Visibility = Windows.Visibility.Visible

            End If

            MainCanvas.Visibility = Windows.Visibility.Hidden

            CanvasSlot04.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot02.Visibility = Windows.Visibility.Hidden

            CanvasSlot10.Visibility = Windows.Visibility.Hidden

            CanvasSlot45.Visibility = Windows.Visibility.Hidden

            ConfirmCanvas.Visibility = Windows.Visibility.Hidden

            PickProducerCanvas.Visibility = Windows.Visibility.Hidden

            ResultCanvas.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Adds Increment into Deduction and shows ResultCanvas with a summary. A zero Increment shows
    ''' a message and reloads the details instead. Nothing here resets Deduction, so it keeps
    ''' growing: from 100, an Increment of 25 gives 125, and a second click gives 150.
    ''' </summary>
    Private Sub AccumulateTotal(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles AccumulateTotalButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            If Increment <> 0 Then

                Deduction += Increment

                ' ComputeScore runs after Deduction has been updated. Its result is wrapped
                ' between two decoded strings.
                SetLabelSlot32.Content = StringDecoder.GetString(1203259448) & ComputeScore() & StringDecoder.GetString(1203259864)

                SetLabelSlot34.Content = Category

                SetLabelSlot36.Content = CurrentDescription

                ' Both amounts go through ScoreHelpers.FormatNumber under the culture set at the
                ' top of the handler.
                SetLabelSlot38.Content = ScoreHelpers.FormatNumber(BaseAmount)

                SetLabelSlot40.Content = ScoreHelpers.FormatNumber(Deduction)


                MainCanvas.Visibility = Windows.Visibility.Hidden

                CanvasSlot04.Visibility = Windows.Visibility.Hidden

                SetCanvasSlot02.Visibility = Windows.Visibility.Hidden

                CanvasSlot10.Visibility = Windows.Visibility.Hidden

                CanvasSlot45.Visibility = Windows.Visibility.Hidden

                ConfirmCanvas.Visibility = Windows.Visibility.Hidden

                PickProducerCanvas.Visibility = Windows.Visibility.Hidden

                SetCanvasSlot01.Visibility = Windows.Visibility.Hidden

                SetCanvasSlot04.Visibility = Windows.Visibility.Hidden

                ResultCanvas.Visibility = Windows.Visibility.Visible

            Else

                ' No amount is added on this path. After the message box closes, the details are
                ' reloaded and Deduction is left unchanged.
                MsgBox(StringDecoder.GetString(1203259885))

                LoadSelectedDetails()

            End If

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Handles Loaded. Clears the five detail labels and sets ReadyStatus. It then scans one row of
    ''' records for a match, copies the match's fields into labels and class fields, and ends by
    ''' showing MainCanvas alone.
    ''' </summary>
    Private Sub LoadSelectedDetails(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim td As Integer = Nothing
        Dim it() As String = Nothing

        Try

            ' Clearing first means that when no record matches, the labels stay empty instead of
            ' keeping a previous record.
            DetailLabelD.Content = String.Empty

            DetailPanelC.Content = String.Empty

            DetailLabelE.Content = String.Empty

            DetailPanelB.Content = String.Empty

            DetailNameLabel.Content = String.Empty

            ' IntValueThree picks the source. With 1, ReadyStatus is o.ud and o.ue of row
            ' IntValueTwo, joined like the list entries. With 2, it is o.zf of that row. Any other
            ' value leaves ReadyStatus as it was, and the next Select runs no case.
            Select Case DataFileImporter.IntValueThree

                Case 1

                    ReadyStatus = o.ud(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & o.ue(DataFileImporter.IntValueTwo)

                Case 2

                    ReadyStatus = o.zf(DataFileImporter.IntValueTwo)

            End Select

            Select Case DataFileImporter.IntValueThree

                Case 1

                    ' Scans slots 0 through 1000 of row IntValueTwo in o.yl. Empty slots are
                    ' skipped rather than ending the scan.
                    For td = 0 To 1000 Step 1

                        If Not o.yl(DataFileImporter.IntValueTwo, td) = String.Empty Then

                            ' Fields 0, 2, 8, the even fields 10 through 24, and field 34 are
                            ' read, so a record needs at least 35 caret-separated fields. With
                            ' fewer, the test below throws. The Catch logs it, the scan stops, and
                            ' the visibility steps are skipped.
                            it = o.yl(DataFileImporter.IntValueTwo, td).Split("^"c)

                            ' A record matches when field 0 equals TextValueFour and field 2
                            ' equals TextValueThree. Field 34 must also convert to Boolean False,
                            ' such as "False". Text that cannot convert raises
                            ' InvalidCastException, which is caught below.
                            If it(0) = DataFileImporter.TextValueFour And it(2) = DataFileImporter.TextValueThree And it(34) = False Then

                                DetailLabelD.Content = DataFileImporter.TextValueFour

                                ' Fields 20, 22 and 24 go both to the labels and to StatFirst,
                                ' StatSecond and StatThird, so other code reads the same values
                                ' the user sees.
                                DetailPanelC.Content = it(20)

                                DetailLabelE.Content = it(22)

                                DetailPanelB.Content = it(24)

                                DetailNameLabel.Content = it(8)

                                StatFirst = it(20)

                                StatSecond = it(22)

                                StatThird = it(24)

                                SelectedKey = it(0)

                                ' Each non-empty field among 10, 12, 14, 16 and 18 is appended to
                                ' the name in that order, after a decoded separator. With field 8
                                ' "A", field 12 "B" and the rest empty, the label becomes "A", the
                                ' separator, then "B".
                                If Not it(10) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(10)

                                End If

                                If Not it(12) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(12)

                                End If

                                If Not it(14) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(14)

                                End If

                                If Not it(16) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(16)

                                End If

                                If Not it(18) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(18)

                                End If

                                ' Only the first matching record is used. Later slots in the row
                                ' are not examined.
                                Exit For

                            End If

                        End If

                    Next

                ' Repeats case 1 against o.acx with the same field positions, so any change to the
                ' record layout must be made in both branches.
                Case 2

                    For td = 0 To 1000 Step 1

                        If Not o.acx(DataFileImporter.IntValueTwo, td) = String.Empty Then

                            it = o.acx(DataFileImporter.IntValueTwo, td).Split("^"c)

                            If it(0) = DataFileImporter.TextValueFour And it(2) = DataFileImporter.TextValueThree And it(34) = False Then

                                DetailLabelD.Content = DataFileImporter.TextValueFour

                                DetailPanelC.Content = it(20)

                                DetailLabelE.Content = it(22)

                                DetailPanelB.Content = it(24)

                                DetailNameLabel.Content = it(8)

                                StatFirst = it(20)

                                StatSecond = it(22)

                                StatThird = it(24)

                                SelectedKey = it(0)

                                If Not it(10) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(10)

                                End If

                                If Not it(12) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(12)

                                End If

                                If Not it(14) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(14)

                                End If

                                If Not it(16) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(16)

                                End If

                                If Not it(18) = String.Empty Then

                                    DetailNameLabel.Content = CStr(DetailNameLabel.Content) & StringDecoder.GetString(1203258062) & it(18)

                                End If

                                Exit For

                            End If

                        End If

                    Next

            End Select

            ' Reached whether or not a record matched. Only MainCanvas ends up visible.
            MainCanvas.Visibility = Windows.Visibility.Visible

            CanvasSlot04.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot02.Visibility = Windows.Visibility.Hidden

            CanvasSlot10.Visibility = Windows.Visibility.Hidden

            CanvasSlot45.Visibility = Windows.Visibility.Hidden

            ConfirmCanvas.Visibility = Windows.Visibility.Hidden

            PickProducerCanvas.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot01.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot04.Visibility = Windows.Visibility.Hidden

            ResultCanvas.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            it = Nothing

            td = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Returns to MainCanvas without reloading details. Unlike the other handlers, it leaves the
    ''' thread culture as it is.
    ''' </summary>
    Private Sub ShowHomePanel(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ShowHomePanelButton.Click

        Try

            MainCanvas.Visibility = Windows.Visibility.Visible

            CanvasSlot04.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot02.Visibility = Windows.Visibility.Hidden

            CanvasSlot10.Visibility = Windows.Visibility.Hidden

            CanvasSlot45.Visibility = Windows.Visibility.Hidden

            ConfirmCanvas.Visibility = Windows.Visibility.Hidden

            PickProducerCanvas.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot01.Visibility = Windows.Visibility.Hidden

            SetCanvasSlot04.Visibility = Windows.Visibility.Hidden

            ResultCanvas.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Resets the rating display, then finds the index whose joined o.ud and o.ue equals the text
    ''' selected in ListBoxSlot12. It fills the bars and labels from that index and computes
    ''' PrimaryAmount from the rating the sort places in slot 0.
    ''' </summary>
    Private Sub OnItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ListBoxSlot12.SelectionChanged

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim td As Integer = Nothing

        ' Declared with upper bound 3, so each array has four elements, indexes 0 through 3, one
        ' per rating.
        Dim ratingValues(3) As Integer
        Dim ratingNames(3) As String

        Dim reverseComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

        Try

            Lbl_SessioneLessonINCorso.Content = String.Empty

            LabelSlot39.Content = String.Empty

            ' The reset means a selection that matches no index, or a cleared selection whose
            ' SelectedItem is Nothing, leaves these bars at zero and their labels at the decoded
            ' default.
            ProgressBarSlot20.Value = 0
            ProgressBarSlot32.Value = 0
            ProgressBarSlot25.Value = 0
            FourthProgressBar.Value = 0

            LabelSlot21.Content = StringDecoder.GetString(1203303276)
            LabelSlot33.Content = StringDecoder.GetString(1203303276)
            LabelSlot26.Content = StringDecoder.GetString(1203303276)
            FourthValueLabel.Content = StringDecoder.GetString(1203303276)

            PrimaryAmountLabel.Content = String.Empty

            ' Uses the same inclusive range, 0 through o.ta, as PopulateItemList.
            For td = 0 To o.ta Step 1

                ' Matching is by text, so if two indexes produce the same joined string, the first
                ' one wins because of the Exit For below.
                If Not o.ud(td) = String.Empty And CStr(ListBoxSlot12.SelectedItem) = o.ud(td) & StringDecoder.GetString(1203339491) & o.ue(td) Then

                    Lbl_SessioneLessonINCorso.Content = o.ud(td) & StringDecoder.GetString(1203339491) & o.ue(td)

                    ' The integer ratings widen to the Double that ProgressBar.Value takes. The
                    ' labels below show the same numbers followed by a decoded suffix.
                    ProgressBarSlot20.Value = o.vi(td)

                    ProgressBarSlot32.Value = o.vj(td)

                    ProgressBarSlot25.Value = o.vl(td)

                    FourthProgressBar.Value = o.vk(td)

                    ProgressBarSlot28.Value = o.uw(td)

                    LabelSlot21.Content = o.vi(td) & StringDecoder.GetString(1203282612)

                    LabelSlot33.Content = o.vj(td) & StringDecoder.GetString(1203282612)

                    LabelSlot26.Content = o.vl(td) & StringDecoder.GetString(1203282612)

                    FourthValueLabel.Content = o.vk(td) & StringDecoder.GetString(1203282612)

                    LabelSlot29.Content = o.uw(td) & StringDecoder.GetString(1203282612)

                    LabelSlot39.Content = o.uk(td)

                    ratingValues(0) = o.vi(td)

                    ratingValues(1) = o.vj(td)

                    ratingValues(2) = o.vl(td)

                    ratingValues(3) = o.vk(td)

                    ratingNames(0) = StringDecoder.GetString(1203340776)

                    ratingNames(1) = StringDecoder.GetString(1203340676)

                    ratingNames(2) = StringDecoder.GetString(1203340685)

                    ratingNames(3) = StringDecoder.GetString(1203340690)

                    ' Sorts the four ratings and moves their labels with them, so ratingNames(i) still
                    ' names the rating in ratingValues(i). The comparer decides which rating lands in slot
                    ' 0. With {70, 85, 60, 90}, if 90 is ordered first, the fourth label moves to
                    ' slot 0 with it.
                    Array.Sort(ratingValues, ratingNames, CType(reverseComparer, IComparer))

                    ' The label shows the formatted premium, and PrimaryAmount keeps the raw
                    ' value. Both come from ComputePremium with the index and the rating sorted
                    ' into slot 0.
                    PrimaryAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreHelpers.ComputePremium(td, ratingValues(0)))

                    PrimaryAmount = ScoreHelpers.ComputePremium(td, ratingValues(0))

                    ' Stored in the same joined format as the list text, so it can be compared
                    ' with list entries and with ReadyStatus built from case 1.
                    PrimaryKey = o.ud(td) & StringDecoder.GetString(1203339491) & o.ue(td)

                    Exit For

                End If

            Next

        Catch ex As Exception

            ' This handler logs under a different decoded prefix than the others, so its errors
            ' can be told apart in the log.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            td = Nothing

        End Try

    End Sub

End Class
