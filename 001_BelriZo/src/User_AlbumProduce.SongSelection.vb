' Event handlers for an album-production screen: they move songs into a capped selection, filter
' record lists by a typed name, show and confirm a producer, reset the screen layout and undo a
' pending "Prolong" payment. The handlers share the control's fields: _itemCount counts the chosen
' songs, _totalAmount is the running cost, ElapsedTicks holds the producer fee currently applied
' to it, and _albumId is an amount that the reset handlers take back out of the totals. Most
' handlers first set the thread culture to de-DE and then work inside Try/Catch, writing any
' exception to ScoreHelpers.WriteErrorLog instead of rethrowing it. Confirming a producer must
' come after ShowSelectedAlbumDetails has filled ProducerNameLabel, because the fee is looked up
' by that label's text.
Imports System.Threading
Imports System.Globalization
Imports System.Text
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Data
Imports Ionic.Zip
Imports MySql.Data.MySqlClient
Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl


    ''' <summary>
    ''' Moves songs from SongsList into ItemListBox3 until _itemCount reaches 16, then rebuilds
    ''' SongsList from Queue without the songs already chosen. Example: with _itemCount at 14 and
    ''' five songs listed, two are moved (14 to 16), the third shows the limit message and stops the
    ''' loop, and the three unmoved songs come back when SongsList is refilled from Queue.
    ''' </summary>
    Private Sub OnMakeSongSelectionClick(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles MakeSongSelectionButton.Click
        ' The culture is set on each call because later string work in these handlers, such as
        ' ToUpper, uses the current thread culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE", True)
        ' Holds only the songs moved in this call, in 21 slots (0 to 20); at most 16 songs can
        ' move per call, so a free slot is always found.
        Dim Song() As String = New String(20) {}
        Dim slot As Integer = 0
        Dim index As Integer = 0
        Dim Exists As Boolean = False
        Try
            ' If _itemCount is already above 16, neither branch runs and the items are skipped
            ' without a message.
            For item As Integer = 0 To SongsList.Items.Count - 1 Step 1
                If _itemCount < 16 Then
                    ItemListBox3.Items.Add(SongsList.Items.Item(item))
                    _itemCount += 1
                    slot = 0
                    ' A new array slot holds Nothing, and the VB string = operator treats Nothing
                    ' as equal to String.Empty, so the first untouched slot matches.
                    Do Until slot > 20
                        If Song(slot) = String.Empty Then
                            Song(slot) = CType(SongsList.Items.Item(item), String)
                            Exit Do
                        End If
                        slot += 1
                    Loop
                ElseIf _itemCount = 16 Then
                    MsgBox(My.Resources.Lab_OnlyTwentySongs)
                    Exit For
                End If
            Next item
            ' SongsList is cleared and rebuilt from Queue rather than edited in place, so Queue
            ' must hold at least 1001 entries (indexes 0 to 1000).
            SongsList.Items.Clear()
            index = 0
            Do Until index > 1000
                If Not Queue(index) = String.Empty Then
                    Exists = False
                    Dim songIndex As Integer = 0
                    Do Until songIndex > 20
                        If Song(songIndex) = Queue(index) Then
                            Exists = True
                            Exit Do
                        End If
                        songIndex += 1
                    Loop
                    ' The Song check excludes songs moved in this call, and the ItemListBox3 check
                    ' excludes songs chosen in earlier calls.
                    If Not Exists AndAlso Not ItemListBox3.Items.Contains(Queue(index)) Then
                        SongsList.Items.Add(Queue(index))
                    End If
                End If
                index += 1
            Loop
            ' The counter label is updated only after the rebuild, so an exception above leaves it
            ' showing the old count.
            InfoLabel4.Content = _itemCount
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(My.Resources.Mod_ErrMsgTitle & ex.Message & My.Resources.Mod_ErrMsgMsg & ex.ToString)
        Finally
            index = 0
            Song = Nothing
            Exists = False
        End Try
    End Sub

    ''' <summary>
    ''' ShowMainPanel2 and ShowDetailPanel are opposite toggles: each shows one of ActionButton2 and
    ''' AlbumTitleBox and collapses the other.
    ''' </summary>
    Private Sub ShowMainPanel2(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ShowMainPanel2Button.Click
        ActionButton2.Visibility = Visibility.Visible
        AlbumTitleBox.Visibility = Visibility.Collapsed
    End Sub

    Private Sub ShowDetailPanel(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ShowDetailPanelButton.Click
        ActionButton2.Visibility = Visibility.Collapsed
        AlbumTitleBox.Visibility = Visibility.Visible
    End Sub

    Private Sub ClearSelection(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ClearSelectionButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE", True)
        Dim Count_Playlist As Integer = 0
        Try
            ' PopulateListBoxes runs first; if it throws, the Catch skips the counter and list
            ' reset below, so the old selection stays.
            PopulateListBoxes()

            _itemCount = 0
            InfoLabel4.Content = _itemCount
            ItemListBox3.Items.Clear()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(My.Resources.Mod_ErrMsgTitle & ex.Message & My.Resources.Mod_ErrMsgMsg & ex.ToString)
        Finally
            Count_Playlist = 0
        End Try
    End Sub

    ''' <summary>
    ''' Fills SetListBox02 with the records whose full name equals GenreComboBox's text and whose
    ''' top rating is not within 0 to 9 points above that of the reference record chosen by
    ''' IntValueThree and IntValueTwo.
    ''' </summary>
    Private Sub FilterSongsByAlbum(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles FilterSongsByAlbumButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE", True)

        Dim Hit As Integer = 0
        Dim Miss As Integer = 0
        Dim Try_count As Integer = 0
        Dim Count_List As Integer = 0
        ' SearchColumn and Order are parallel arrays: Array.Sort orders the four ratings with the
        ' comparer and moves the Order labels into the same positions.
        Dim SearchColumn(3) As Integer
        Dim Order(3) As String
        Dim ColumnsComp1 As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim ColumnsComp2 As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim SearchKeyWord As String = String.Empty

        Try
            SetListBox02.Items.Clear()
            ' IntValueThree 1 takes the reference ratings from the individual record at
            ' IntValueTwo, and 2 takes them from the group record; any other value leaves Miss at
            ' 0.
            If DataFileImporter.IntValueThree = 1 Then
                SearchKeyWord = RecordStore.Names(DataFileImporter.IntValueTwo) & My.Resources.Mod_vbDoubleLine & RecordStore.Surnames(DataFileImporter.IntValueTwo)
                'Algorithmus um nur die ganz exakten Treffer in der Suchliste anzuzeigen
                SearchColumn(0) = RecordStore.Rating1(DataFileImporter.IntValueTwo)
                SearchColumn(1) = RecordStore.Rating2(DataFileImporter.IntValueTwo)
                SearchColumn(2) = RecordStore.Rating4(DataFileImporter.IntValueTwo)
                SearchColumn(3) = RecordStore.Rating3(DataFileImporter.IntValueTwo)
                Order(0) = "value"
                Order(1) = "column"
                Order(2) = "data"
                Order(3) = "id"
                Array.Sort(SearchColumn, Order, ColumnsComp1)
                ' Miss becomes whichever of the four ratings the comparer places first.
                Miss = SearchColumn(0)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                SearchKeyWord = RecordStore.GroupNames(DataFileImporter.IntValueTwo)
                'Algorithmus um nur die ganz exakten Treffer in der Suchliste anzuzeigen
                SearchColumn(0) = RecordStore.GroupRating1(DataFileImporter.IntValueTwo)
                SearchColumn(1) = RecordStore.GroupRating2(DataFileImporter.IntValueTwo)
                SearchColumn(2) = RecordStore.GroupRating4(DataFileImporter.IntValueTwo)
                SearchColumn(3) = RecordStore.GroupRating3(DataFileImporter.IntValueTwo)
                Order(0) = "value"
                Order(1) = "column"
                Order(2) = "data"
                Order(3) = "id"
                Array.Sort(SearchColumn, Order, ColumnsComp1)
                Miss = SearchColumn(0)
            End If

            ' The loop bound is inclusive, so the per-record arrays must have an index iAmount.
            For Count_List = 0 To RecordStore.iAmount Step 1
                If Not RecordStore.Names(Count_List) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.StatusCodes(Count_List)) And RecordStore.Levels(Count_List) <= 10 AndAlso (RecordStore.IsAvailable(Count_List) Or Not RecordStore.FilterEnabled) Then
                    'Hier wird die Punktzahl berechnet für die Sortierung

                    SearchColumn(0) = RecordStore.Rating1(Count_List)
                    SearchColumn(1) = RecordStore.Rating2(Count_List)
                    SearchColumn(2) = RecordStore.Rating4(Count_List)
                    SearchColumn(3) = RecordStore.Rating3(Count_List)
                    ' Order is reset on every pass because the previous sort rearranged it.
                    Order(0) = "value"
                    Order(1) = "column"
                    Order(2) = "data"
                    Order(3) = "id"
                    Array.Sort(SearchColumn, Order, ColumnsComp2)
                    ' Together with the ElseIf, this admits values at least 10 above Miss or below
                    ' Miss and rejects Miss to Miss+9. With Miss 50, ratings of 60 and 45 are kept
                    ' and 55 is not.
                    If SearchColumn(0) - 10 >= Miss Then
                        ' The match is case-insensitive: both sides are uppercased, and the
                        ' separator resource sits between name and surname exactly as in the added
                        ' entry.
                        If GenreComboBox.Text.ToUpper = RecordStore.Names(Count_List).ToUpper & My.Resources.Mod_vbDoubleLine & RecordStore.Surnames(Count_List).ToUpper Then
                            SetListBox02.Items.Add(RecordStore.Names(Count_List) & My.Resources.Mod_vbDoubleLine & RecordStore.Surnames(Count_List))
                        End If
                    ElseIf Miss > SearchColumn(0) Then
                        If GenreComboBox.Text.ToUpper = RecordStore.Names(Count_List).ToUpper & My.Resources.Mod_vbDoubleLine & RecordStore.Surnames(Count_List).ToUpper Then
                            SetListBox02.Items.Add(RecordStore.Names(Count_List) & My.Resources.Mod_vbDoubleLine & RecordStore.Surnames(Count_List))
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(My.Resources.Mod_ErrMsgTitle & ex.Message & My.Resources.Mod_ErrMsgMsg & ex.ToString)
        Finally
            Count_List = 0
            Try_count = 0
            Hit = 0
            Miss = 0
            SearchColumn = Nothing
            Order = Nothing
            ColumnsComp1 = Nothing
            ColumnsComp2 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills Prefs with the records whose full name equals SongsList's text, whose status equals
    ''' the combined Lab_Produce and Lab_NeedsUser text, and whose stage is at most 19. Records that
    ''' share a name are each added, so the list can hold duplicates.
    ''' </summary>
    Private Sub FilterItemsByText(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles FilterItemsByTextButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE", True)
        Dim Wk2 As Integer = 0

        Try
            Prefs.Items.Clear()

            For count As Integer = 0 To RecordStore.iAmount Step 1

                ' The availability test applies only while RecordStore.FilterEnabled is True; with
                ' the filter off, every record passing the other tests qualifies.
                If Not RecordStore.Names(count) = String.Empty And RecordStore.StatusCodes(count) = My.Resources.Lab_Produce & My.Resources.Mod_vbDoubleLine & My.Resources.Lab_NeedsUser And RecordStore.Stages(count) <= 19 AndAlso (RecordStore.IsAvailable(count) Or Not RecordStore.FilterEnabled) Then

                    If SongsList.Text.ToUpper = RecordStore.Names(count).ToUpper & My.Resources.Mod_vbDoubleLine & RecordStore.Surnames(count).ToUpper Then
                        Prefs.Items.Add(RecordStore.Names(count) & My.Resources.Mod_vbDoubleLine & RecordStore.Surnames(count))
                    End If
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(My.Resources.Mod_ErrMsgTitle & ex.Message & My.Resources.Mod_ErrMsgMsg & ex.ToString)
        Finally
            Wk2 = 0
        End Try
    End Sub

    ''' <summary>
    ''' Takes a positive _albumId back out of _totalAmount and _runningTotal, clears the total
    ''' stored at _currentIndex, then switches the screen to the layout where only ActionButton6 and
    ''' ActionButton7 of these controls stay visible.
    ''' </summary>
    Private Sub ResetAlbumView(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ResetAlbumViewButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE", True)

        Try
            ' The check means a second reset does nothing to the totals, because _albumId is
            ' already 0.
            If _albumId > 0 Then
                _totalAmount -= _albumId
                _runningTotal -= _albumId
                _albumId = 0
                Totals(_currentIndex) = 0
            End If

            GenreComboBox.Visibility = Visibility.Collapsed
            SongsList.Visibility = Visibility.Collapsed
            ActionButton3.Visibility = Visibility.Collapsed
            SearchOrder.Visibility = Visibility.Collapsed
            ActionButton4.Visibility = Visibility.Collapsed
            ActionButton5.Visibility = Visibility.Collapsed
            ActionButton6.Visibility = Visibility.Visible
            ActionButton7.Visibility = Visibility.Visible
            ActionButton8.Visibility = Visibility.Collapsed
            ActionButton9.Visibility = Visibility.Collapsed
            ActionButton10.Visibility = Visibility.Collapsed
            ActionButton12.Visibility = Visibility.Collapsed

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(My.Resources.Mod_ErrMsgTitle & ex.Message & My.Resources.Mod_ErrMsgMsg & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' All eight checkbox handlers route both Checked and Unchecked to FillFilteredList, so every
    ''' toggle of a region box rebuilds the list.
    ''' </summary>
    Private Sub OnMenuItemOneClick(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ProducerNACheckBox.Checked
        FillFilteredList()
    End Sub

    Private Sub OnMenuItemTwoClick(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ProducerNACheckBox.Unchecked
        FillFilteredList()
    End Sub

    Private Sub OnMenuItemThreeClick(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ProducerUKCheckBox.Checked
        FillFilteredList()
    End Sub

    Private Sub OnMenuItemFourClick(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ProducerUKCheckBox.Unchecked
        FillFilteredList()
    End Sub

    Private Sub OnMenuItemFiveClick(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ProducerEuropeCheckBox.Checked
        FillFilteredList()
    End Sub

    Private Sub OnMenuItemSixClick(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ProducerEuropeCheckBox.Unchecked
        FillFilteredList()
    End Sub

    Private Sub OnMenuItemSevenClick(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ProducerAsiaCheckBox.Checked
        FillFilteredList()
    End Sub

    Private Sub OnMenuItemEightClick(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ProducerAsiaCheckBox.Unchecked
        FillFilteredList()
    End Sub

    ''' <summary>
    ''' Finds the selected producer among slots 0 to 500 and copies that slot's values into the
    ''' detail labels. The first matching slot wins, and when nothing matches, or nothing is
    ''' selected, the labels keep their previous values.
    ''' </summary>
    Private Sub ShowSelectedAlbumDetails(ByVal e As Object, ByVal ss As SelectionChangedEventArgs) Handles ProducersListBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE", True)
        Dim Count As Integer = 0
        Try
            Count = 0
            Do Until Count > 500
                ' CStr of no selection gives an empty string, and the non-empty name test stops it
                ' from matching empty slots.
                If RecordStore.ProducerNames(Count) <> String.Empty And CStr(ProducersListBox.SelectedItem) = RecordStore.ProducerNames(Count) Then
                    ProducerNameLabel.Content = RecordStore.ProducerNames(Count)
                    ProducerQualityLabel.Content = RecordStore.ProducerQualities(Count)
                    ProducerCommercialLabel.Content = RecordStore.ProducerCommercialValues(Count)
                    ProducerMarketingLabel.Content = RecordStore.ProducerMarketingValues(Count)
                    ProducerFeeLabel.Content = ScoreHelpers.FormatNumber(RecordStore.ProducerFees(Count))
                    ' The royalty is shown as text followed by the string that StringDecoder
                    ' returns.
                    ProducerRoyaltyLabel.Content = CStr(RecordStore.ProducerRoyalties(Count)) & StringDecoder.GetString(1203361971)
                    ProducerPlatLabel.Content = RecordStore.ProducerPlats(Count)
                    ProducerNotesLabel.Content = RecordStore.ProducerNotes(Count)
                    Exit Do
                End If
                Count += 1
            Loop
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(My.Resources.Mod_ErrMsgTitle & ex.Message & My.Resources.Mod_ErrMsgMsg & ex.ToString)
        Finally
            Count = 0
        End Try
    End Sub

    ''' <summary>
    ''' Asks the user to confirm the producer shown in ProducerNameLabel and, on Yes, replaces the
    ''' previously applied fee in _totalAmount with this producer's fee. It then picks a candidate
    ''' if none is set and hides the selection controls.
    ''' </summary>
    Private Sub ConfirmSaveSelection(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ConfirmSaveSelectionButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE", True)
        Dim Count As Integer = 0
        Dim Add As String = String.Empty
        Dim Result As MsgBoxResult
        Dim btn As MsgBoxStyle
        Dim Msg As String = String.Empty
        btn = MsgBoxStyle.OkOnly
        Result = Nothing
        Dim Find As Long = 0
        Try
            If Not CStr(ProducerNameLabel.Content) = String.Empty Then
                ' Only the first slot whose name matches gives the fee.
                For Count = 0 To 500 Step 1
                    If Not RecordStore.ProducerNames(Count) = String.Empty And RecordStore.ProducerNames(Count) = CStr(ProducerNameLabel.Content) Then
                        Find = RecordStore.ProducerFees(Count)
                        Exit For
                    End If
                Next Count

                ' The fee plus the pending total, less any producer fee it replaces, may equal the
                ' first balance but not exceed it, so 20000 + 50000 passes against 70000. A name
                ' not found in slots 0 to 500 leaves Find at 0.
                If Find - ElapsedTicks + _totalAmount <= BatchProcessor.BalanceTotals(0) Then
                    btn = MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
                    Result = MsgBox(My.Resources.Lab_Aim & CStr(ProducerNameLabel.Content) & My.Resources.Lab_Weight, btn, My.Resources.Mod_MsgTitle_Info)
                    If Result = MsgBoxResult.Yes Then
                        CurrentItem = CStr(ProducerNameLabel.Content)
                        ' Both branches leave ElapsedTicks equal to the new fee; the first also
                        ' removes the old one. Example: with _totalAmount 50000 including an old
                        ' fee of 10000 and a new fee of 20000, the total becomes 60000, the same
                        ' sum the balance test checked.
                        If ElapsedTicks > 0 Then
                            _totalAmount -= ElapsedTicks
                            ElapsedTicks = Find
                            _totalAmount += ElapsedTicks
                        Else
                            ElapsedTicks = Find
                            _totalAmount += ElapsedTicks
                        End If
                        ' PickCandidate runs only while SetLabel04 is empty, so a candidate picked
                        ' earlier is kept.
                        If CStr(SetLabel04.Content) = String.Empty Then
                            PickCandidate()
                        End If

                        ' ShowAll picks which of ActionButton4 and ActionButton5 stays visible;
                        ' the other is collapsed.
                        If ShowAll = False Then
                            ActionButton4.Visibility = Visibility.Visible
                            ActionButton5.Visibility = Visibility.Collapsed
                        ElseIf ShowAll = True Then
                            ActionButton4.Visibility = Visibility.Collapsed
                            ActionButton5.Visibility = Visibility.Visible
                        End If

                        ' Marks the control as changed only on the Yes path; answering No leaves
                        ' the totals and the layout untouched.
                        _hasChanges = True

                        GenreComboBox.Visibility = Visibility.Collapsed
                        SongsList.Visibility = Visibility.Collapsed
                        ActionButton3.Visibility = Visibility.Collapsed
                        SearchOrder.Visibility = Visibility.Collapsed
                        ActionButton6.Visibility = Visibility.Collapsed
                        ActionButton7.Visibility = Visibility.Collapsed
                        ActionButton8.Visibility = Visibility.Collapsed
                        ActionButton9.Visibility = Visibility.Collapsed
                        ActionButton10.Visibility = Visibility.Collapsed
                        ActionButton11.Visibility = Visibility.Collapsed
                        ActionButton12.Visibility = Visibility.Collapsed
                    ElseIf Result = MsgBoxResult.No Then

                    End If
                Else
                    ' Shown when the new fee would push the pending total past
                    ' BatchProcessor.BalanceTotals(0).
                    MsgBox(My.Resources.Lab_MaxEx)
                End If

            Else
                ' Shown when no producer has been displayed yet, because the fee lookup needs
                ' ProducerNameLabel's name.
                MsgBox(My.Resources.Lab_BitCad, MsgBoxStyle.OkOnly)
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(My.Resources.Mod_ErrMsgTitle & ex.Message & My.Resources.Mod_ErrMsgMsg & ex.ToString)
        Finally
            Msg = Nothing
            Add = Nothing
            btn = MsgBoxStyle.OkOnly
            Result = Nothing
            Count = 0
            Find = 0
        End Try
    End Sub

    ''' <summary>
    ''' Confirms _currentKey as the chosen item and removes any producer fee held in ElapsedTicks
    ''' from _totalAmount. Unlike ConfirmSaveSelection it makes no balance test, since it only takes
    ''' an amount away from the total.
    ''' </summary>
    Private Sub PromptSaveSongList(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles PromptSaveSongListButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE", True)
        Dim Msg As String = String.Empty
        Dim Result As MsgBoxResult
        Dim btn As MsgBoxStyle
        Dim Add As String = String.Empty
        btn = MsgBoxStyle.OkOnly
        Result = Nothing
        Try
            btn = MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
            Result = MsgBox(My.Resources.Lab_Aim & _currentKey & My.Resources.Mod_Price_300, btn, My.Resources.Mod_MsgTitle_Info)
            If Result = MsgBoxResult.Yes Then
                CurrentItem = _currentKey
                ' ElapsedTicks is zeroed so that a later ConfirmSaveSelection does not subtract
                ' this fee a second time.
                _totalAmount -= ElapsedTicks
                ElapsedTicks = 0

                If CStr(SetLabel04.Content) = String.Empty Then
                    PickCandidate()
                End If

                If ShowAll = False Then
                    ActionButton4.Visibility = Visibility.Visible
                    ActionButton5.Visibility = Visibility.Collapsed
                ElseIf ShowAll = True Then
                    ActionButton4.Visibility = Visibility.Collapsed
                    ActionButton5.Visibility = Visibility.Visible
                End If

                _hasChanges = True

                GenreComboBox.Visibility = Visibility.Collapsed
                SongsList.Visibility = Visibility.Collapsed
                ActionButton3.Visibility = Visibility.Collapsed
                SearchOrder.Visibility = Visibility.Collapsed
                ActionButton6.Visibility = Visibility.Collapsed
                ActionButton7.Visibility = Visibility.Collapsed
                ActionButton8.Visibility = Visibility.Collapsed
                ActionButton9.Visibility = Visibility.Collapsed
                ActionButton10.Visibility = Visibility.Collapsed
                ActionButton11.Visibility = Visibility.Collapsed
                ActionButton12.Visibility = Visibility.Collapsed
            ElseIf Result = MsgBoxResult.No Then

            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(My.Resources.Mod_ErrMsgTitle & ex.Message & My.Resources.Mod_ErrMsgMsg & ex.ToString)
        Finally
            Msg = Nothing
            Add = Nothing
            btn = MsgBoxStyle.OkOnly
            Result = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Works like ResetAlbumView but, with a positive _albumId, clears Reserve and Anchor and
    ''' leaves _runningTotal and Totals unchanged. It also leaves SongsList visible with every
    ''' listed action button collapsed.
    ''' </summary>
    Private Sub ResetToAlbumList(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles ResetToAlbumListButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE", True)

        Try
            ' Only _totalAmount is reduced here; a later ResetAlbumView finds _albumId at 0 and
            ' does not subtract it again.
            If _albumId > 0 Then
                _totalAmount -= _albumId
                Reserve = 0
                Anchor = 0
                _albumId = 0
            End If

            GenreComboBox.Visibility = Visibility.Collapsed
            SongsList.Visibility = Visibility.Visible
            ActionButton3.Visibility = Visibility.Collapsed
            SearchOrder.Visibility = Visibility.Collapsed
            SearchOrder.Visibility = Visibility.Collapsed
            ActionButton4.Visibility = Visibility.Collapsed
            ActionButton5.Visibility = Visibility.Collapsed
            ActionButton6.Visibility = Visibility.Collapsed
            ActionButton7.Visibility = Visibility.Collapsed
            ActionButton8.Visibility = Visibility.Collapsed
            ActionButton9.Visibility = Visibility.Collapsed
            ActionButton10.Visibility = Visibility.Collapsed
            ActionButton11.Visibility = Visibility.Collapsed
            ActionButton12.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(My.Resources.Mod_ErrMsgTitle & ex.Message & My.Resources.Mod_ErrMsgMsg & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Undoes the last payment of a pending "Prolong" action, for the individual (IntValueThree 1)
    ''' or the group (2) record at IntValueTwo. It has no Try block, so an index error here reaches
    ''' the caller.
    ''' </summary>
    Private Sub RevertPendingChanges(ByVal e As Object, ByVal ss As RoutedEventArgs) Handles RevertPendingChangesButton.Click
        If RecordStore.PendingAction = "Prolong" Then
            If DataFileImporter.IntValueThree = 1 Then
                RecordStore.Balances(DataFileImporter.IntValueTwo) -= RecordStore.LastPayments(DataFileImporter.IntValueTwo)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                RecordStore.GroupBalances(DataFileImporter.IntValueTwo) -= RecordStore.GroupLastPayments(DataFileImporter.IntValueTwo)

                ' For a group, each member record whose GroupKeys entry equals the group's name
                ' also loses its share of the payment.
                For count As Integer = 0 To RecordStore.iAmount
                    If Not RecordStore.Names(count) = String.Empty And RecordStore.GroupKeys(count) = RecordStore.GroupNames(DataFileImporter.IntValueTwo) Then
                        ' The member's share is the payment times SharePercents / 100; with a
                        ' payment of 1000 and a share of 25, the member's balance drops by 250.
                        RecordStore.Balances(count) -= RecordStore.GroupLastPayments(DataFileImporter.IntValueTwo) * RecordStore.SharePercents(count) / 100
                    End If
                Next
            End If

            ' PendingAction is replaced with the deleted label and flagged done, whichever of the
            ' branches above ran.
            RecordStore.PendingAction = My.Resources.Lab_Deleted
            RecordStore.PendingActionDone = True
        End If
    End Sub
End Class
