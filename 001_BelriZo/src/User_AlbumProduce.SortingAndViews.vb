' Button handlers that reorder the album list box and switch the control between its panels. Each
' sorting handler rebuilds AutoSaveStackPanelAlbum in the same way. It matches every current entry
' against RecordStore's album name plus in-charge text, collects the matches, orders them, clears
' the list and re-adds them, so entries that match no album disappear. Whenever a view handler
' switches panels it also shows SetCanvas02, and some view handlers update shared per-item arrays
' indexed by _currentIndex and the running totals _totalAmount, Margin, _albumId and Cursor.
' AddCurrentItem and CancelPendingTime work as a pair: the first adds Reserve to the totals and
' keeps it in _albumId, and the second takes that amount back out.
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl
#Region "Global Variables"
#End Region
#Region "Sorting"
    ''' <summary>
    ''' Orders the album list by the amount ScoreHelpers.ComputeBaseAmount returns for each matched
    ''' album, using ReverseCaseInsensitiveComparer on those amounts, and lists the result from slot
    ''' 0 upward.
    ''' </summary>
    Private Sub SortItemsAscending(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SortItemsAscendingButton.Click
        ' Fixes the thread's formatting culture to one named culture with user overrides allowed,
        ' and the next line sets the UI culture to the same one. Every handler here except
        ' ShowSummaryView does this before its Try block.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Dim I As Integer = 0
            Dim J As Integer
            Dim K As Integer
            Dim Comparer_Cls As New LegacyRecordTables.ReverseCaseInsensitiveComparer
            ' Parallel fixed arrays of 3001 slots (0 to 3000), where slot K of AlbumIDs is the
            ' sort key for slot K of MemberSorting. A slot still holding Nothing counts as free,
            ' because VB's = treats Nothing and an empty string as equal.
            Dim MemberSorting(3000) As String
            Dim AlbumIDs(3000) As Long
            'PROGRESS BAR UPDATE
            PageLabel.Content = String.Empty
            ' Resets both progress bars and the status labels so nothing from an earlier save
            ' stays on screen while the list is reordered.
            SAVE_ALBUM_PROGRESS.Value = 0
            ErrorLabel.Content = StringDecoder.GetString(1203303276)
            SAVE_MEMBER_PROGRESS.Value = 0
            SAVE_MEMBER_PROGRESS_LABEL.Content = StringDecoder.GetString(1203303276)
            UploadSizeLabel.Content = String.Empty
            ' Each list entry is matched to the first album whose name is non-empty and whose
            ' name, separator and in-charge text equal the entry's text. Entries with no match are
            ' never collected, and duplicate entries match the same album and are collected once
            ' each.
            For J = 0 To AutoSaveStackPanelAlbum.Items.Count - 1
                For I = 0 To RecordStore.TotalAlbums
                    If (RecordStore.AlbumNames(I) <> String.Empty) And (AutoSaveStackPanelAlbum.Items.Item(J).ToString = RecordStore.AlbumNames(I) + StringDecoder.GetString(1203339491) + RecordStore.AlbumIncharge(I)) Then
                        K = 0
                        Do
                            ' Slots fill in order, so the first free slot found is also the count
                            ' of entries collected so far.
                            If MemberSorting(K) = String.Empty Then
                                MemberSorting(K) = RecordStore.AlbumNames(I) + StringDecoder.GetString(1203339491) + RecordStore.AlbumIncharge(I)
                                AlbumIDs(K) = ScoreHelpers.ComputeBaseAmount(I)
                                Exit For
                            Else
                                K = K + 1
                            End If
                        Loop Until K > 3000
                        ' Reached only when all 3001 slots are already full; the entry is then
                        ' dropped.
                        Exit For
                    End If
                Next
            Next
            ' Sorts the whole 3001-slot key array, unused zero-keyed slots included, and moves
            ' each MemberSorting string along with its key.
            Array.Sort(AlbumIDs, MemberSorting, Comparer_Cls)
            AutoSaveStackPanelAlbum.Items.Clear()
            I = 0
            Do
                ' Only positive keys are listed, so unused slots and albums whose base amount is
                ' zero or negative leave the list. Example: sorted keys 5, 0 and 12 re-add only
                ' the entries keyed 5 and 12, in sorted order.
                If AlbumIDs(I) > 0 Then
                    AutoSaveStackPanelAlbum.Items.Add(MemberSorting(I))
                End If
                I = I + 1
            Loop Until I > 3000
        Catch ex As Exception
            ' Logs the message and full exception text. If the failure comes after Items.Clear,
            ' the list stays partly refilled.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same matching, collection and sort as SortItemsAscending, but the sorted arrays are read
    ''' from slot 3000 down to 0, so the list shows the comparer's order reversed.
    ''' </summary>
    Private Sub SortItemsDescending2(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SortItemsDescending2Button.Click
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Dim I As Integer = 0
            Dim J As Integer
            Dim K As Integer
            Dim Comparer_Cls As New LegacyRecordTables.ReverseCaseInsensitiveComparer
            Dim MemberSorting(3000) As String
            Dim AlbumIDs(3000) As Long
            'PROGRESS BAR UPDATE
            PageLabel.Content = String.Empty
            SAVE_ALBUM_PROGRESS.Value = 0
            ErrorLabel.Content = StringDecoder.GetString(1203303276)
            SAVE_MEMBER_PROGRESS.Value = 0
            SAVE_MEMBER_PROGRESS_LABEL.Content = StringDecoder.GetString(1203303276)
            UploadSizeLabel.Content = String.Empty
            For J = 0 To AutoSaveStackPanelAlbum.Items.Count - 1
                For I = 0 To RecordStore.TotalAlbums
                    If (RecordStore.AlbumNames(I) <> String.Empty) And (AutoSaveStackPanelAlbum.Items.Item(J).ToString = RecordStore.AlbumNames(I) + StringDecoder.GetString(1203339491) + RecordStore.AlbumIncharge(I)) Then
                        K = 0
                        Do
                            If MemberSorting(K) = String.Empty Then
                                MemberSorting(K) = RecordStore.AlbumNames(I) + StringDecoder.GetString(1203339491) + RecordStore.AlbumIncharge(I)
                                AlbumIDs(K) = ScoreHelpers.ComputeBaseAmount(I)
                                Exit For
                            Else
                                K = K + 1
                            End If
                        Loop Until K > 3000
                        Exit For
                    End If
                Next
            Next
            Array.Sort(AlbumIDs, MemberSorting, Comparer_Cls)
            AutoSaveStackPanelAlbum.Items.Clear()
            ' Walking backward reverses the order without a second sort. Example: sorted entries
            ' in slots 0, 1, 2 are re-added as 2, 1, 0.
            I = 3000
            Do
                ' Needs both a positive key and a non-empty string before an entry is re-added.
                If (AlbumIDs(I) > 0) And (MemberSorting(I) <> String.Empty) Then
                    AutoSaveStackPanelAlbum.Items.Add(MemberSorting(I))
                End If
                I = I - 1
            Loop Until I < 0
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the list in plain string order. List(Of String).Sort uses the default string
    ''' comparer, which compares by the current culture, so the culture set above decides the order.
    ''' </summary>
    Private Sub SortListAlphabetically(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SortListAlphabeticallyButton.Click
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Dim I As Integer
            Dim ItemPos As Integer
            Dim Sort_Array As New List(Of String)

            'PROGRESS BAR UPDATE
            PageLabel.Content = String.Empty
            SAVE_ALBUM_PROGRESS.Value = 0
            ErrorLabel.Content = StringDecoder.GetString(1203303276)
            SAVE_MEMBER_PROGRESS.Value = 0
            SAVE_MEMBER_PROGRESS_LABEL.Content = StringDecoder.GetString(1203303276)
            UploadSizeLabel.Content = String.Empty
            For ItemPos = 0 To AutoSaveStackPanelAlbum.Items.Count - 1
                For I = 0 To RecordStore.TotalAlbums
                    ' Same matching rule as the sorting handlers: the first album whose composite
                    ' text equals the entry wins, and unmatched entries are dropped when the list
                    ' is cleared.
                    If (RecordStore.AlbumNames(I) <> String.Empty) And (AutoSaveStackPanelAlbum.Items.Item(ItemPos).ToString = RecordStore.AlbumNames(I) + StringDecoder.GetString(1203339491) + RecordStore.AlbumIncharge(I)) Then

                        Sort_Array.Add(RecordStore.AlbumNames(I) + StringDecoder.GetString(1203339491) + RecordStore.AlbumIncharge(I))
                        Exit For
                    End If
                Next
            Next
            Sort_Array.Sort()
            AutoSaveStackPanelAlbum.Items.Clear()
            For Each MEMBER_INFO As String In Sort_Array
                AutoSaveStackPanelAlbum.Items.Add(MEMBER_INFO)
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Produces reverse alphabetical order. Matches are collected and sorted as in
    ''' SortListAlphabetically, then written into MemberSorting from slot 3000 downward and read
    ''' back from slot 0 upward.
    ''' </summary>
    Private Sub ReorderItemsToSlots(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ReorderItemsToSlotsButton.Click
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Dim I As Integer
            Dim MemberSorting(3000) As String, ItemPos As Integer
            Dim Sort_Array As New List(Of String)
            Dim K As Integer

            'PROGRESS BAR UPDATE
            PageLabel.Content = String.Empty
            SAVE_ALBUM_PROGRESS.Value = 0
            ErrorLabel.Content = StringDecoder.GetString(1203303276)
            SAVE_MEMBER_PROGRESS.Value = 0
            SAVE_MEMBER_PROGRESS_LABEL.Content = StringDecoder.GetString(1203303276)
            UploadSizeLabel.Content = String.Empty
            For ItemPos = 0 To AutoSaveStackPanelAlbum.Items.Count - 1
                For I = 0 To RecordStore.TotalAlbums
                    If (RecordStore.AlbumNames(I) <> String.Empty) And (AutoSaveStackPanelAlbum.Items.Item(ItemPos).ToString = RecordStore.AlbumNames(I) + StringDecoder.GetString(1203339491) + RecordStore.AlbumIncharge(I)) Then
                        K = 0
                        Do
                            ' Nothing is written to MemberSorting before the second loop, so this
                            ' scan stops at K = 0 and each matched entry is added to Sort_Array
                            ' once.
                            If MemberSorting(K) = String.Empty Then
                                Sort_Array.Add(RecordStore.AlbumNames(I) + StringDecoder.GetString(1203339491) + RecordStore.AlbumIncharge(I))
                                Exit For
                            End If
                            K = K + 1
                        Loop Until K > 3000
                        Exit For
                    End If
                Next
            Next
            Sort_Array.Sort()
            AutoSaveStackPanelAlbum.Items.Clear()
            For Each MEMBER_INFO As String In Sort_Array
                ' Each sorted string takes the highest free slot. Example: sorted A, B, C land in
                ' slots 3000, 2999 and 2998, so reading from 0 upward lists C, B, A.
                I = 3000
                Do
                    If MemberSorting(I) = String.Empty Then
                        MemberSorting(I) = MEMBER_INFO
                        ' Exit Do ends only the slot search, and the For Each moves to the next
                        ' string. Once all 3001 slots are taken, any further strings find no slot
                        ' and are dropped.
                        Exit Do
                    End If
                    I = I - 1
                Loop Until I < 0
            Next
            For I = 0 To 3000
                If MemberSorting(I) <> String.Empty Then
                    AutoSaveStackPanelAlbum.Items.Add(MemberSorting(I))
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
#End Region
#Region "Item views"
    ''' <summary>
    ''' Shows the slot view when _canContinue is True, after UpdateSlotDisplay has run. Otherwise it
    ''' shows the details view filled from the per-item arrays at _currentIndex. In both cases
    ''' ScoreMode then takes the value SaveCurrentItem stores in Tags.
    ''' </summary>
    Private Sub RefreshDisplay(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles RefreshDisplayButton.Click
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _canContinue Then
                UpdateSlotDisplay()
                SetC1stCanvas.Visibility = Visibility.Collapsed
                SecondPanel.Visibility = Visibility.Collapsed
                PanelCanvas4.Visibility = Visibility.Collapsed
                FourthPanel.Visibility = Visibility.Collapsed
                PanelCanvas5.Visibility = Visibility.Collapsed
                SetCanvas01.Visibility = Visibility.Collapsed
                SetCanvas02.Visibility = Visibility.Visible
                SetCanvas03.Visibility = Visibility.Collapsed
                RecommendationsPanel.Visibility = Visibility.Collapsed
                AllItemsPanel.Visibility = Visibility.Collapsed
                SlotPanel.Visibility = Visibility.Visible
                DetailsPanel.Visibility = Visibility.Collapsed
                ExtraPanel.Visibility = Visibility.Collapsed
            Else
                SetC1stCanvas.Visibility = Visibility.Collapsed
                SecondPanel.Visibility = Visibility.Collapsed
                PanelCanvas4.Visibility = Visibility.Collapsed
                FourthPanel.Visibility = Visibility.Collapsed
                PanelCanvas5.Visibility = Visibility.Collapsed
                SetCanvas01.Visibility = Visibility.Collapsed
                SetCanvas02.Visibility = Visibility.Visible
                SetCanvas03.Visibility = Visibility.Collapsed
                RecommendationsPanel.Visibility = Visibility.Collapsed
                AllItemsPanel.Visibility = Visibility.Collapsed
                SlotPanel.Visibility = Visibility.Collapsed
                DetailsPanel.Visibility = Visibility.Visible
                ExtraPanel.Visibility = Visibility.Collapsed
                FooterLabel.Content = StringDecoder.GetString(1203303280)
                ' The details labels read _itemNames, Ranks, Levels and Points at _currentIndex,
                ' so that index must be within each array. An index out of range throws and is
                ' logged, leaving the panels already switched.
                DetailsHeaderLabel.Content = _itemNames(_currentIndex)
                BackNoteLabel.Content = CurrentItem
                RankLabel.Content = Ranks(_currentIndex)
                ShipCostLabel.Content = Levels(_currentIndex)
                PointsLabel.Content = Points(_currentIndex)
            End If
            ScoreMode = StringDecoder.GetString(1203284552)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the caption as the current item's source, stores a fresh ComputeScore result in
    ''' Counts, tags the item and adds that score to Cursor. Each click adds again, so saving one
    ''' item repeatedly keeps raising Cursor.
    ''' </summary>
    Private Sub SaveCurrentItem(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SaveCurrentItemButton.Click
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Sources(_currentIndex) = CStr(ImageCaptionLabel.Content)
            Counts(_currentIndex) = ComputeScore()
            Tags(_currentIndex) = StringDecoder.GetString(1203284552)
            Cursor = Cursor + Counts(_currentIndex)
            SetC1stCanvas.Visibility = Visibility.Collapsed
            SecondPanel.Visibility = Visibility.Collapsed
            PanelCanvas4.Visibility = Visibility.Collapsed
            FourthPanel.Visibility = Visibility.Collapsed
            PanelCanvas5.Visibility = Visibility.Collapsed
            SetCanvas01.Visibility = Visibility.Collapsed
            SetCanvas02.Visibility = Visibility.Visible
            SetCanvas03.Visibility = Visibility.Collapsed
            RecommendationsPanel.Visibility = Visibility.Collapsed
            AllItemsPanel.Visibility = Visibility.Collapsed
            SlotPanel.Visibility = Visibility.Collapsed
            DetailsPanel.Visibility = Visibility.Visible
            ExtraPanel.Visibility = Visibility.Collapsed
            ' The footer starts with the tag just stored, followed by a fixed suffix, and
            ' BackNoteLabel shows the same caption that was written into Sources.
            FooterLabel.Content = Tags(_currentIndex) + StringDecoder.GetString(1203303181)
            DetailsHeaderLabel.Content = _itemNames(_currentIndex)
            BackNoteLabel.Content = CStr(ImageCaptionLabel.Content)
            RankLabel.Content = Ranks(_currentIndex)
            ShipCostLabel.Content = Levels(_currentIndex)
            PointsLabel.Content = Points(_currentIndex)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets ScoreMode to the value AddCurrentItem also uses and fills the recommendations through
    ''' PopulateRecommendations before showing that panel; every other panel in the set is hidden.
    ''' </summary>
    Private Sub ShowIdleView(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ShowIdleViewButton.Click
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ScoreMode = StringDecoder.GetString(1203284573)
            PopulateRecommendations()
            SetC1stCanvas.Visibility = Visibility.Collapsed
            SecondPanel.Visibility = Visibility.Collapsed
            PanelCanvas4.Visibility = Visibility.Collapsed
            FourthPanel.Visibility = Visibility.Collapsed
            PanelCanvas5.Visibility = Visibility.Collapsed
            SetCanvas01.Visibility = Visibility.Collapsed
            SetCanvas02.Visibility = Visibility.Visible
            SetCanvas03.Visibility = Visibility.Collapsed
            RecommendationsPanel.Visibility = Visibility.Visible
            AllItemsPanel.Visibility = Visibility.Collapsed
            SlotPanel.Visibility = Visibility.Collapsed
            DetailsPanel.Visibility = Visibility.Collapsed
            ExtraPanel.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Undoes the amount AddCurrentItem reserved. _albumId holds that amount, so subtracting it
    ''' from _totalAmount and Margin restores both totals. Example: _totalAmount 90 with _albumId 30
    ''' goes back to 60.
    ''' </summary>
    Private Sub CancelPendingTime(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CancelPendingTimeButton.Click
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' When _albumId is 0 or less the totals are left alone and only the panels change.
            ' Zeroing it below means each reservation is taken back at most once.
            If _albumId > 0 Then
                _totalAmount = _totalAmount - _albumId
                Margin = Margin - _albumId
                _albumId = 0
                Totals(_currentIndex) = 0
            End If
            SetC1stCanvas.Visibility = Visibility.Collapsed
            SecondPanel.Visibility = Visibility.Collapsed
            PanelCanvas4.Visibility = Visibility.Collapsed
            FourthPanel.Visibility = Visibility.Collapsed
            PanelCanvas5.Visibility = Visibility.Collapsed
            SetCanvas01.Visibility = Visibility.Collapsed
            SetCanvas02.Visibility = Visibility.Visible
            ' Both SetCanvas02 and SetCanvas03 are shown here. DetailsPanel is not assigned, so it
            ' keeps whatever visibility it already had.
            SetCanvas03.Visibility = Visibility.Visible
            RecommendationsPanel.Visibility = Visibility.Collapsed
            AllItemsPanel.Visibility = Visibility.Collapsed
            SlotPanel.Visibility = Visibility.Collapsed
            ExtraPanel.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Appends the selected item to the current item's name and reserves Reserve against the
    ''' balance. This happens only when an item is selected and BatchProcessor.BalanceTotals(0)
    ''' covers Reserve plus what is already reserved. Example: balance 100, Reserve 30 and
    ''' _totalAmount 60 passes (90 ≤ 100) and _totalAmount becomes 90; a repeat click then needs 120
    ''' and is refused.
    ''' </summary>
    Private Sub AddCurrentItem(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles AddCurrentItemButton.Click
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' VB's And evaluates both conditions, so the balance is read even when the label is
            ' empty.
            If (CStr(SelectedItemLabel.Content) <> String.Empty) And (BatchProcessor.BalanceTotals(0) >= Reserve + _totalAmount) Then
                ' The separator and selected text are added to whatever name is already there, so
                ' each accepted click lengthens the name again.
                _itemNames(_currentIndex) = _itemNames(_currentIndex) + StringDecoder.GetString(1203303196) + CStr(SelectedItemLabel.Content)
                Notes(_currentIndex) = CStr(SelectedItemLabel.Content)
                Counts(_currentIndex) = ComputeScore()
                Tags(_currentIndex) = StringDecoder.GetString(1203284573)
                ' Cursor receives the score from the first ComputeScore call. Counts is computed
                ' again after Sources is set, and that second result is the one left in Counts.
                Cursor = Cursor + Counts(_currentIndex)
                _totalAmount = _totalAmount + Reserve
                Margin = Margin + Reserve
                ' _albumId keeps the reserved amount so CancelPendingTime can later subtract
                ' exactly this much.
                _albumId = Reserve
                Sources(_currentIndex) = CurrentItem
                Counts(_currentIndex) = ComputeScore()
                Totals(_currentIndex) = Reserve
                ScoreMode = StringDecoder.GetString(1203284573)
                ' The two branches mirror RefreshDisplay: the slot view when _canContinue is True,
                ' otherwise the details view with its own footer text.
                If _canContinue Then
                    UpdateSlotDisplay()
                    SetC1stCanvas.Visibility = Visibility.Collapsed
                    SecondPanel.Visibility = Visibility.Collapsed
                    PanelCanvas4.Visibility = Visibility.Collapsed
                    FourthPanel.Visibility = Visibility.Collapsed
                    PanelCanvas5.Visibility = Visibility.Collapsed
                    SetCanvas01.Visibility = Visibility.Collapsed
                    SetCanvas02.Visibility = Visibility.Visible
                    SetCanvas03.Visibility = Visibility.Collapsed
                    RecommendationsPanel.Visibility = Visibility.Collapsed
                    AllItemsPanel.Visibility = Visibility.Collapsed
                    SlotPanel.Visibility = Visibility.Visible
                    DetailsPanel.Visibility = Visibility.Collapsed
                    ExtraPanel.Visibility = Visibility.Collapsed
                ElseIf Not _canContinue Then
                    SetC1stCanvas.Visibility = Visibility.Collapsed
                    SecondPanel.Visibility = Visibility.Collapsed
                    PanelCanvas4.Visibility = Visibility.Collapsed
                    FourthPanel.Visibility = Visibility.Collapsed
                    PanelCanvas5.Visibility = Visibility.Collapsed
                    SetCanvas01.Visibility = Visibility.Collapsed
                    SetCanvas02.Visibility = Visibility.Visible
                    SetCanvas03.Visibility = Visibility.Collapsed
                    RecommendationsPanel.Visibility = Visibility.Collapsed
                    AllItemsPanel.Visibility = Visibility.Collapsed
                    SlotPanel.Visibility = Visibility.Collapsed
                    DetailsPanel.Visibility = Visibility.Visible
                    ExtraPanel.Visibility = Visibility.Collapsed
                    FooterLabel.Content = StringDecoder.GetString(1203303202)
                    DetailsHeaderLabel.Content = _itemNames(_currentIndex)
                    BackNoteLabel.Content = CurrentItem
                    RankLabel.Content = Ranks(_currentIndex)
                    ShipCostLabel.Content = Levels(_currentIndex)
                    PointsLabel.Content = Points(_currentIndex)
                End If
            Else
                ' Only one message appears. A missing selection is reported first, and the balance
                ' message shows only when an item is selected.
                If CStr(SelectedItemLabel.Content) = String.Empty Then
                    MsgBox(StringDecoder.GetString(1203303622), MsgBoxStyle.OkOnly)
                ElseIf BatchProcessor.BalanceTotals(0) < Reserve + _totalAmount Then
                    MsgBox(StringDecoder.GetString(1203303666), MsgBoxStyle.OkOnly)
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets ScoreMode, fills the all-items panel through PopulateAllItems and then shows it. Unlike
    ''' the other handlers, it leaves the thread cultures as they are.
    ''' </summary>
    Private Sub ShowSummaryView(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ShowSummaryViewButton.Click
        Try
            ScoreMode = StringDecoder.GetString(1203284585)
            PopulateAllItems()
            SetC1stCanvas.Visibility = Visibility.Collapsed
            SecondPanel.Visibility = Visibility.Collapsed
            PanelCanvas4.Visibility = Visibility.Collapsed
            FourthPanel.Visibility = Visibility.Collapsed
            PanelCanvas5.Visibility = Visibility.Collapsed
            SetCanvas01.Visibility = Visibility.Collapsed
            SetCanvas02.Visibility = Visibility.Visible
            SetCanvas03.Visibility = Visibility.Collapsed
            RecommendationsPanel.Visibility = Visibility.Collapsed
            AllItemsPanel.Visibility = Visibility.Visible
            SlotPanel.Visibility = Visibility.Collapsed
            DetailsPanel.Visibility = Visibility.Collapsed
            ExtraPanel.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        End Try
    End Sub
#End Region
End Class
