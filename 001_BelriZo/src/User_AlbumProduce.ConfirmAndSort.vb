' Drives a WPF user control's confirmation step, its record list SetListBox02 and a detail panel.
' The list and detail handlers read the shared RecordStore arrays. They match an entry when Names
' & separator & SubNames equals the list text. The confirm handler walks the control's _itemNames
' and Flags arrays and either opens a pending panel for the first flagged item or shows a cost
' summary, adding to _totalAmount across clicks. Item selection stores a premium in Reserve,
' detail selection stores a base amount in Anchor and zeroes _runningTotal, and the four ordering
' buttons rebuild SetListBox02 from its own current contents.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl

#Region "---------------------------------------- Album produce ------------------------------------------"

#End Region

    ''' <summary>
    ''' Each click recounts the flagged items and adds any change in SelectedValue to _totalAmount.
    ''' It then either opens the pending panel for the lowest-indexed flagged item or, if none is
    ''' left, switches to the summary with ActionButton12 shown. Only a nonzero SelectedValue gets
    ''' past the message box.
    ''' </summary>
    Private Sub OnConfirmClick2(sender As Object, e As RoutedEventArgs) Handles ConfirmClick2Button.Click
        ' Every handler in this class starts by setting both the formatting culture and the UI
        ' culture of the calling thread to the same decoded culture name. Number formatting and
        ' the culture-sensitive string sort further down therefore do not depend on the machine's
        ' regional settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim allDone As Boolean
        Dim i As Integer
        ' allDone starts True and only the pending branch clears it, so the summary screen appears
        ' exactly when no named, flagged item exists.
        allDone = True
        Try
            [Step] = 0
            For i = 0 To _itemCount - 1
                If Not _itemNames(i) = "" And Flags(i) Then
                    ' The count restarts at 0 above, so clicking twice with two flagged items
                    ' still shows 2.
                    [Step] += 1
                End If
            Next
            If SelectedValue <> 0 Then
                ' The amount is added before the pending check. Only the change since the last
                ' click is added, so clicking again keeps SelectedValue in the total just once.
                _totalAmount += SelectedValue - ConfirmedValue
                ' Worked example: with ConfirmedValue 0, a SelectedValue of 500 adds 500. A second
                ' click adds 500 − 500 = 0. Changing the selection to 800 and clicking adds 300,
                ' so the selection contributes 800 overall.
                ConfirmedValue = SelectedValue
                ' Scans in index order and stops at the first item that has a name and is flagged,
                ' so with several flagged items only the lowest index is shown per click. The
                ' empty-name test keeps unused array slots from being picked even if their flag is
                ' set.
                For i = 0 To _itemCount - 1
                    If Not _itemNames(i) = "" And Flags(i) Then
                        ' _currentIndex and IsPending stay set after the handler returns and
                        ' identify the item the pending panel was opened for.
                        _currentIndex = i
                        allDone = False
                        IsPending = True
                        GetLabel38.Content = _itemNames(i)
                        ' GetLabel36 shows Step, the count of all flagged items computed above,
                        ' not the position of this item among them.
                        GetLabel36.Content = [Step]
                        ' Of the canvases and buttons touched here, only SetCanvas02 and
                        ' SetCanvas03 are made visible; ActionButton11 is not changed in this
                        ' branch.
                        SetC1stCanvas.Visibility = Visibility.Collapsed
                        StepCanvas2.Visibility = Visibility.Collapsed
                        PanelCanvas4.Visibility = Visibility.Collapsed
                        StepCanvas4.Visibility = Visibility.Collapsed
                        PanelCanvas5.Visibility = Visibility.Collapsed
                        SetCanvas01.Visibility = Visibility.Collapsed
                        SetCanvas02.Visibility = Visibility.Visible
                        SetCanvas03.Visibility = Visibility.Visible
                        StepCanvas9.Visibility = Visibility.Collapsed
                        ActionButton9.Visibility = Visibility.Collapsed
                        ActionButton10.Visibility = Visibility.Collapsed
                        ActionButton12.Visibility = Visibility.Collapsed
                        Exit For
                    End If
                Next
                ' Reached only when the scan found no item that is both named and flagged, which
                ' includes the case where _itemCount is zero or less.
                If allDone Then
                    ' The text form of this value, 7, becomes the start of ConfirmTimeLabel,
                    ' followed by a decoded suffix.
                    Cursor = 7
                    ConfirmTimeLabel.Content = CStr(Cursor) & StringDecoder.GetString(1203302971)
                    ConfirmProducerLabel.Content = CurrentItem
                    ConfirmCodeLabel.Content = SelectedCode
                    ' _totalAmount already includes this click's change in SelectedValue, because
                    ' the addition happens before the scan.
                    ConfirmCostLabel.Content = ScoreHelpers.FormatNumber(_totalAmount)
                    ConfirmArtistCostLabel.Content = ScoreHelpers.FormatNumber(TotalScore)
                    SetC1stCanvas.Visibility = Visibility.Collapsed
                    StepCanvas2.Visibility = Visibility.Collapsed
                    PanelCanvas4.Visibility = Visibility.Collapsed
                    StepCanvas4.Visibility = Visibility.Collapsed
                    PanelCanvas5.Visibility = Visibility.Collapsed
                    SetCanvas01.Visibility = Visibility.Collapsed
                    SetCanvas02.Visibility = Visibility.Collapsed
                    SetCanvas03.Visibility = Visibility.Collapsed
                    StepCanvas9.Visibility = Visibility.Collapsed
                    ActionButton9.Visibility = Visibility.Collapsed
                    ActionButton10.Visibility = Visibility.Collapsed
                    ActionButton11.Visibility = Visibility.Collapsed
                    ' In the summary state every listed canvas is collapsed and ActionButton12 is
                    ' the only control made visible. This is the reverse of the pending branch,
                    ' where it is collapsed.
                    ActionButton12.Visibility = Visibility.Visible
                End If
            Else
                ' With SelectedValue zero nothing is added to _totalAmount and no panel changes,
                ' but Step has already been recomputed.
                MsgBox(StringDecoder.GetString(1203303247), MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            ' Exceptions are logged with the message and full exception text and then swallowed,
            ' so a failure partway through leaves whatever labels and visibilities were already
            ' set. The same pattern closes every handler here, with one of two decoded prefixes.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Shows the stats of the record matching the selected list text and stores its premium in
    ''' Reserve. The premium comes from ScoreHelpers.ComputePremium, given the record index and the
    ''' stat value ranked first among Stat1 to Stat4.
    ''' </summary>
    Private Sub OnItemSelected(sender As Object, e As SelectionChangedEventArgs) Handles SetListBox02.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer
        Dim comparer As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim statNames() As String
        Dim statValues(3) As Integer
        statNames = New String(3) {}
        comparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        Try
            ' Display fields are cleared first. When no record matches, or nothing is selected,
            ' the panel stays blank or shows the placeholder text and Reserve is left unchanged.
            SelectedItemLabel.Content = ""
            TotalLabel.Content = ""
            SetProgressBar01.Value = 0
            StatBar2.Value = 0
            StatBar3.Value = 0
            StatBar4.Value = 0
            GetLabel42.Content = StringDecoder.GetString(1203303276)
            StockLabel.Content = StringDecoder.GetString(1203303276)
            StatValueLabel3.Content = StringDecoder.GetString(1203303276)
            RatingLabel.Content = StringDecoder.GetString(1203303276)
            TrackPriceLabel.Content = ""
            ' Linear scan over 0 to RecordStore.LastIndex. The first record whose composite text
            ' equals the selection wins, so duplicate names resolve to the lowest index.
            For i = 0 To RecordStore.LastIndex
                If Not RecordStore.Names(i) = "" And CStr(SetListBox02.SelectedItem) = RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i) Then
                    SelectedItemLabel.Content = RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i)
                    SetProgressBar01.Value = RecordStore.Stat1(i)
                    StatBar2.Value = RecordStore.Stat2(i)
                    StatBar3.Value = RecordStore.Stat3(i)
                    StatBar4.Value = RecordStore.Stat4(i)
                    StatBar5.Value = RecordStore.Stat5(i)
                    GetLabel42.Content = CStr(RecordStore.Stat1(i)) & StringDecoder.GetString(1203282612)
                    StockLabel.Content = CStr(RecordStore.Stat2(i)) & StringDecoder.GetString(1203282612)
                    StatValueLabel3.Content = CStr(RecordStore.Stat3(i)) & StringDecoder.GetString(1203282612)
                    RatingLabel.Content = CStr(RecordStore.Stat4(i)) & StringDecoder.GetString(1203282612)
                    TrackTitleLabel.Content = CStr(RecordStore.Stat5(i)) & StringDecoder.GetString(1203282612)
                    TotalLabel.Content = RecordStore.Totals(i)
                    ' Only Stat1 to Stat4 enter the ranking; Stat5 is displayed but cannot affect
                    ' the premium.
                    statValues(0) = RecordStore.Stat1(i)
                    statValues(1) = RecordStore.Stat2(i)
                    statValues(2) = RecordStore.Stat3(i)
                    statValues(3) = RecordStore.Stat4(i)
                    statNames(0) = StringDecoder.GetString(1203340776)
                    statNames(1) = StringDecoder.GetString(1203340676)
                    statNames(2) = StringDecoder.GetString(1203340685)
                    statNames(3) = StringDecoder.GetString(1203340690)
                    ' Array.Sort with a keys array and an items array reorders both together, so
                    ' each name stays paired with its value. The order comes from
                    ' ReverseCaseInsensitiveComparer, and statValues(0) is whichever value it
                    ' places first.
                    Array.Sort(statValues, statNames, comparer)
                    ' ComputePremium is called twice with the same arguments, once for the label
                    ' text and once for Reserve, so both calls must be kept in step if either is
                    ' changed.
                    TrackPriceLabel.Content = ScoreHelpers.FormatNumber(ScoreHelpers.ComputePremium(i, statValues(0)))
                    Reserve = ScoreHelpers.ComputePremium(i, statValues(0))
                    Exit For
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            i = 0
            statValues = Nothing
            statNames = Nothing
            comparer = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reorders SetListBox02 by each item's premium, using the same ranking rule as OnItemSelected.
    ''' Items are copied into fixed 3001-slot arrays and the names are sorted with their premiums as
    ''' keys. The list is then refilled in sorted slot order, keeping only positive premiums.
    ''' </summary>
    Private Sub SortItemsByValue(sender As Object, e As RoutedEventArgs) Handles SortItemsByValueButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim stat4Values(), stat3Values() As Integer
        Dim premiums() As Long
        Dim stat1Values() As Integer
        Dim itemNames() As String
        Dim stat5Values(), stat2Values() As Integer
        Dim i As Integer
        Dim j As Integer
        Dim statComparer, premiumComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim statNames() As String
        Dim statValues() As Integer
        Dim slot As Integer
        statValues = New Integer(3) {}
        statNames = New String(3) {}
        statComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        premiumComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        ' Indexes run 0 to 3000, so at most 3001 list items can be placed. Once every slot is
        ' used, further matches find no empty slot and are silently left out of the rebuilt list.
        itemNames = New String(3000) {}
        stat1Values = New Integer(3000) {}
        stat2Values = New Integer(3000) {}
        stat3Values = New Integer(3000) {}
        stat4Values = New Integer(3000) {}
        stat5Values = New Integer(3000) {}
        premiums = New Long(3000) {}
        Try
            SelectedItemLabel.Content = ""
            SetProgressBar01.Value = 0
            StatBar2.Value = 0
            StatBar3.Value = 0
            StatBar4.Value = 0
            GetLabel42.Content = StringDecoder.GetString(1203303276)
            StockLabel.Content = StringDecoder.GetString(1203303276)
            StatValueLabel3.Content = StringDecoder.GetString(1203303276)
            RatingLabel.Content = StringDecoder.GetString(1203303276)
            TrackPriceLabel.Content = ""
            ' Each list entry is looked up in RecordStore. An entry with no matching record gets
            ' no slot and disappears from the list after the rebuild.
            For j = 0 To SetListBox02.Items.Count - 1
                For i = 0 To RecordStore.LastIndex
                    If Not RecordStore.Names(i) = "" And SetListBox02.Items(j).ToString() = RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i) Then
                        ' An unassigned String element is Nothing, which VB's = treats as equal to
                        ' empty text, so new slots count as free. Because slots fill in order, the
                        ' n-th matched item goes to slot n − 1, and each search takes longer as
                        ' more slots are filled.
                        For slot = 0 To 3000
                            If itemNames(slot) = "" Then
                                itemNames(slot) = RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i)
                                stat1Values(slot) = RecordStore.Stat1(i)
                                stat2Values(slot) = RecordStore.Stat2(i)
                                stat3Values(slot) = RecordStore.Stat3(i)
                                stat4Values(slot) = RecordStore.Stat4(i)
                                stat5Values(slot) = RecordStore.Stat5(i)
                                ' Repeats the ranking from OnItemSelected, so the premium used for
                                ' ordering is the same figure that handler shows for the item.
                                statValues(0) = RecordStore.Stat1(i)
                                statValues(1) = RecordStore.Stat2(i)
                                statValues(2) = RecordStore.Stat3(i)
                                statValues(3) = RecordStore.Stat4(i)
                                statNames(0) = StringDecoder.GetString(1203340776)
                                statNames(1) = StringDecoder.GetString(1203340676)
                                statNames(2) = StringDecoder.GetString(1203340685)
                                statNames(3) = StringDecoder.GetString(1203340690)
                                Array.Sort(statValues, statNames, statComparer)
                                premiums(slot) = ScoreHelpers.ComputePremium(i, statValues(0))
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            Next
            ' The empty slots take part in the sort too, each carrying premium 0 and no name.
            Array.Sort(premiums, itemNames, premiumComparer)
            SetListBox02.Items.Clear()
            For i = 0 To 3000
                ' Filtering on premium > 0 drops the empty slots, but it also drops any real item
                ' whose premium is zero or negative. Example: premiums 300, 0 and 120 for A, B and
                ' C leave only A and C in the list.
                If premiums(i) > 0 Then
                    SetListBox02.Items.Add(itemNames(i))
                End If
            Next
        Catch ex As Exception
            ' If the exception comes before Items.Clear, SetListBox02 keeps its previous contents.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            i = 0
            j = 0
            slot = 0
            statValues = Nothing
            statNames = Nothing
            statComparer = Nothing
            premiumComparer = Nothing
            itemNames = Nothing
            stat1Values = Nothing
            stat2Values = Nothing
            stat3Values = Nothing
            stat4Values = Nothing
            stat5Values = Nothing
            premiums = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same premium-keyed arrays as SortItemsByValue and sorts them with the same
    ''' comparer. It then refills the list by reading the slots from 3000 down to 0, so the final
    ''' order is the reverse of that handler's.
    ''' </summary>
    Private Sub SortItemsDescending(sender As Object, e As RoutedEventArgs) Handles SortItemsDescendingButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim stat4Values(), stat3Values() As Integer
        Dim premiums() As Long
        Dim stat1Values() As Integer
        Dim itemNames() As String
        Dim stat5Values(), stat2Values() As Integer
        Dim i As Integer
        Dim j As Integer
        Dim statComparer, premiumComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim statNames() As String
        Dim statValues() As Integer
        Dim slot As Integer
        statValues = New Integer(3) {}
        statNames = New String(3) {}
        statComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        premiumComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        itemNames = New String(3000) {}
        stat1Values = New Integer(3000) {}
        stat2Values = New Integer(3000) {}
        stat3Values = New Integer(3000) {}
        stat4Values = New Integer(3000) {}
        stat5Values = New Integer(3000) {}
        premiums = New Long(3000) {}
        Try
            SelectedItemLabel.Content = ""
            SetProgressBar01.Value = 0
            StatBar2.Value = 0
            StatBar3.Value = 0
            StatBar4.Value = 0
            GetLabel42.Content = StringDecoder.GetString(1203303276)
            StockLabel.Content = StringDecoder.GetString(1203303276)
            StatValueLabel3.Content = StringDecoder.GetString(1203303276)
            RatingLabel.Content = StringDecoder.GetString(1203303276)
            TrackPriceLabel.Content = ""
            For j = 0 To SetListBox02.Items.Count - 1
                For i = 0 To RecordStore.LastIndex
                    If Not RecordStore.Names(i) = "" And SetListBox02.Items(j).ToString() = RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i) Then
                        For slot = 0 To 3000
                            If itemNames(slot) = "" Then
                                itemNames(slot) = RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i)
                                stat1Values(slot) = RecordStore.Stat1(i)
                                stat2Values(slot) = RecordStore.Stat2(i)
                                stat3Values(slot) = RecordStore.Stat3(i)
                                stat4Values(slot) = RecordStore.Stat4(i)
                                stat5Values(slot) = RecordStore.Stat5(i)
                                statValues(0) = RecordStore.Stat1(i)
                                statValues(1) = RecordStore.Stat2(i)
                                statValues(2) = RecordStore.Stat3(i)
                                statValues(3) = RecordStore.Stat4(i)
                                statNames(0) = StringDecoder.GetString(1203340776)
                                statNames(1) = StringDecoder.GetString(1203340676)
                                statNames(2) = StringDecoder.GetString(1203340685)
                                statNames(3) = StringDecoder.GetString(1203340690)
                                Array.Sort(statValues, statNames, statComparer)
                                premiums(slot) = ScoreHelpers.ComputePremium(i, statValues(0))
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            Next
            Array.Sort(premiums, itemNames, premiumComparer)
            SetListBox02.Items.Clear()
            ' Example: if the sort leaves A at a lower slot than C, reading downward adds C first,
            ' then A.
            For i = 3000 To 0 Step -1
                ' The name test is a second filter beside the premium; it excludes any slot whose
                ' premium is positive but whose name is empty.
                If premiums(i) > 0 And Not itemNames(i) = "" Then
                    SetListBox02.Items.Add(itemNames(i))
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            i = 0
            j = 0
            slot = 0
            statValues = Nothing
            statNames = Nothing
            statComparer = Nothing
            premiumComparer = Nothing
            itemNames = Nothing
            stat1Values = Nothing
            stat2Values = Nothing
            stat3Values = Nothing
            stat4Values = Nothing
            stat5Values = Nothing
            premiums = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds SetListBox02 in ascending string order, using the composite names of the entries
    ''' that still match a RecordStore record.
    ''' </summary>
    Private Sub RebuildSortedList(sender As Object, e As RoutedEventArgs) Handles RebuildSortedListButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer
        Dim j As Integer
        Dim sortedNames As New List(Of String)
        Dim item As String
        Try
            SelectedItemLabel.Content = ""
            SetProgressBar01.Value = 0
            StatBar2.Value = 0
            StatBar3.Value = 0
            StatBar4.Value = 0
            GetLabel42.Content = StringDecoder.GetString(1203303276)
            StockLabel.Content = StringDecoder.GetString(1203303276)
            StatValueLabel3.Content = StringDecoder.GetString(1203303276)
            RatingLabel.Content = StringDecoder.GetString(1203303276)
            TrackPriceLabel.Content = ""
            For j = 0 To SetListBox02.Items.Count - 1
                For i = 0 To RecordStore.LastIndex
                    ' A list entry with no matching record is dropped, and an entry listed twice
                    ' is added twice, since nothing removes duplicates.
                    If Not RecordStore.Names(i) = "" And SetListBox02.Items(j).ToString() = RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i) Then
                        sortedNames.Add(RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i))
                        Exit For
                    End If
                Next
            Next
            ' List(Of String).Sort with no comparer uses the default string comparer. That
            ' comparer is culture-sensitive, so the order follows the culture set at the top of
            ' this handler.
            sortedNames.Sort()
            SetListBox02.Items.Clear()
            For Each item In sortedNames
                SetListBox02.Items.Add(item)
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            i = 0
            j = 0
            sortedNames = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Produces the reverse of RebuildSortedList's order. Matched names are collected and sorted
    ''' ascending, then written into slots from the end and read back from the start.
    ''' </summary>
    Private Sub RebuildAlphabeticalList(sender As Object, e As RoutedEventArgs) Handles RebuildAlphabeticalListButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim slots() As String
        Dim i As Integer
        Dim j As Integer
        slots = New String(3000) {}
        Dim sortedNames As New List(Of String)
        Dim slot As Integer
        Dim item As String
        Try
            SelectedItemLabel.Content = ""
            SetProgressBar01.Value = 0
            StatBar2.Value = 0
            StatBar3.Value = 0
            StatBar4.Value = 0
            GetLabel42.Content = StringDecoder.GetString(1203303276)
            StockLabel.Content = StringDecoder.GetString(1203303276)
            StatValueLabel3.Content = StringDecoder.GetString(1203303276)
            RatingLabel.Content = StringDecoder.GetString(1203303276)
            TrackPriceLabel.Content = ""
            For j = 0 To SetListBox02.Items.Count - 1
                For i = 0 To RecordStore.LastIndex
                    If Not RecordStore.Names(i) = "" And SetListBox02.Items(j).ToString() = RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i) Then
                        ' slots is still all empty during collection, so this test passes at slot
                        ' 0 every time and each matched entry is added exactly once. The inner
                        ' loop does not itself limit the count.
                        For slot = 0 To 3000
                            If slots(slot) = "" Then
                                sortedNames.Add(RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i))
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            Next
            sortedNames.Sort()
            SetListBox02.Items.Clear()
            For Each item In sortedNames
                ' Each sorted name takes the highest free slot. Example: sorted A, B and C land in
                ' slots 3000, 2999 and 2998.
                For i = 3000 To 0 Step -1
                    If slots(i) = "" Then
                        slots(i) = item
                        Exit For
                    End If
                Next
            Next
            ' Reading upward from slot 0 then yields C, B, A. Names beyond the 3001st find no free
            ' slot and are left out.
            For i = 0 To 3000
                If slots(i) <> "" Then
                    SetListBox02.Items.Add(slots(i))
                End If
            Next
        Catch ex As Exception
            ' A failure after Items.Clear leaves the list empty or only partly refilled.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            i = 0
            j = 0
            slots = Nothing
            sortedNames = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows two stats and the base amount of the record matching the DetailListBox selection. It
    ''' then stores that amount in Anchor and zeroes _runningTotal.
    ''' </summary>
    Private Sub OnDetailSelected(sender As Object, e As SelectionChangedEventArgs) Handles DetailListBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer
        Try
            ' Unlike the other handlers, nothing is cleared before the scan. When no record
            ' matches, the previous labels, Anchor and _runningTotal stay as they were.
            For i = 0 To RecordStore.LastIndex
                ' A record qualifies only if its Kinds entry equals one specific decoded value, in
                ' addition to the non-empty name and composite-text match used elsewhere.
                If Not RecordStore.Names(i) = "" And RecordStore.Kinds(i) = StringDecoder.GetString(1203324177) And RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i) = CStr(DetailListBox.SelectedItem) Then
                    PageLabel.Content = RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.SubNames(i)
                    DetailBar1.Value = RecordStore.Stat6(i)
                    ErrorLabel.Content = CStr(RecordStore.Stat6(i)) & StringDecoder.GetString(1203282612)
                    DetailBar2.Value = RecordStore.Stat5(i)
                    DetailValueLabel.Content = CStr(RecordStore.Stat5(i)) & StringDecoder.GetString(1203282612)
                    ' ComputeBaseAmount is evaluated twice, once for the label and once for
                    ' Anchor, as with the premium in OnItemSelected.
                    UploadSizeLabel.Content = ScoreHelpers.FormatNumber(ScoreHelpers.ComputeBaseAmount(i))
                    Anchor = ScoreHelpers.ComputeBaseAmount(i)
                    ' Selecting a new detail record restarts _runningTotal from zero, so anything
                    ' added up for the previous record is discarded.
                    _runningTotal = 0
                    Exit For
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            i = 0
        End Try
    End Sub

End Class
