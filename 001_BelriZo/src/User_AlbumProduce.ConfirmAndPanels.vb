' Drives a step-by-step WPF panel flow by showing one group of canvases and collapsing the others
' on each button or list event. The confirm handler clears the sixteen parallel slot arrays
' (_itemNames, Flags, Tags, Notes, Keys, Sources, Counts, Ranks, Levels, Points, Owners). It then
' refills them from '^'-separated song records of the selected artist or band, taking the titles
' listed in ItemListBox3. The check-selections handler walks those slots to open the question
' panels for the first flagged slot, or the confirmation summary when none is flagged. The
' list-selection handler copies a RecordStore entry into labels, and the verify handler later
' looks that entry up again by the name label to test the balance and store the selection. Most
' handlers first set the thread culture from a resource string, so the CInt conversions that
' follow parse under that culture.
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl

    ''' <summary>
    ''' Acts only when _itemCount is between 10 and 16 inclusive; above 16 it shows a message, and
    ''' below 10 nothing happens at all, with no message and no panel change. For example, 12
    ''' proceeds, 17 shows the message and 5 leaves the screen unchanged.
    ''' </summary>
    Private Sub OnConfirmClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ConfirmButton.Click

        ' The True argument keeps user overrides of the culture; both the formatting culture and
        ' the UI culture are set to the same name.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)

        Dim artistName As String
        Dim songIndex As Integer = 0
        Dim itemIndex As Integer = 0
        Dim i As Integer = 0
        Dim fields() As String = Nothing
        artistName = String.Empty

        ' num is taken once from _itemCount, so the range checks below use the value at the start
        ' of the click.
        Dim num As Integer = _itemCount

        Try

            i = 0

            ' Scans slots 0 to 15, so every parallel array needs at least 16 entries. Only slots
            ' with a non-empty name are reset; a slot whose name is already empty keeps whatever
            ' else it held.
            Do
                If Not _itemNames(i) = String.Empty Then
                    _itemNames(i) = String.Empty
                    Flags(i) = Nothing
                    Tags(i) = String.Empty
                    Notes(i) = String.Empty
                    Keys(i) = String.Empty
                    Sources(i) = String.Empty
                    Counts(i) = Nothing
                    Tags(i) = String.Empty
                    Ranks(i) = Nothing
                    Levels(i) = Nothing
                    Points(i) = Nothing
                    Owners(i) = String.Empty
                End If
                i = i + 1
            Loop Until i > 15

            ' The upper bound of 16 matches the sixteen slots cleared above.
            If num >= 10 And num <= 16 Then

                ' IntValueThree chooses the source: 1 builds a solo artist name from first and
                ' last name joined by a resource separator, and 2 uses the band name, both at
                ' index IntValueTwo. Any other value leaves artistName empty, and the Select Case
                ' below then fills nothing.
                If ResourceKeys.IntValueThree = 1 Then
                    artistName = GameState.ArtistFirstNames(ResourceKeys.IntValueTwo) & StringResources.GetString(1203339491) & GameState.ArtistLastNames(ResourceKeys.IntValueTwo)
                ElseIf ResourceKeys.IntValueThree = 2 Then
                    artistName = GameState.BandNames(ResourceKeys.IntValueTwo)
                End If

                ' InfoLabel4 must hold text that converts to an integer; content that does not
                ' convert raises an exception, which the Catch logs, and no panel changes.
                If CInt(InfoLabel4.Content) > 0 Then
                    If ItemListBox3.Items.Count > 0 Then
                        ' Each non-empty list entry is placed in the first empty slot, and the
                        ' slots start empty after the clearing loop. For example, list entries "A"
                        ' and "B" land in slots 0 and 1. When all 16 slots are taken, an entry is
                        ' skipped.
                        For itemIndex = 0 To Me.ItemListBox3.Items.Count - 1
                            If Not CType(ItemListBox3.Items(itemIndex), String) = String.Empty Then
                                i = 0
                                Do
                                    If _itemNames(i) = String.Empty Then
                                        Select Case ResourceKeys.IntValueThree
                                            Case 1
                                                songIndex = 0
                                                ' Song indices 0 to 1000 are scanned, so the song
                                                ' table's second dimension needs 1001 entries. A
                                                ' record matches when field 2 equals artistName and
                                                ' field 0 equals the list entry, and only the first
                                                ' match is used.
                                                Do
                                                    If Not GameState.ArtistSongs(ResourceKeys.IntValueTwo, songIndex) = String.Empty Then
                                                        fields = Nothing
                                                        ' A split record must have at least 43 fields, since
                                                        ' field 42 is read; the tag is chosen from fields 28
                                                        ' and 30.
                                                        fields = GameState.ArtistSongs(ResourceKeys.IntValueTwo, songIndex).Split("^"c)
                                                        If fields(2) = artistName And fields(0) = CType(ItemListBox3.Items(itemIndex), String) Then
                                                            _itemNames(i) = fields(0)
                                                            Flags(i) = Nothing
                                                            ' Both fields 28 and 30 empty, only 28 set, and only
                                                            ' 30 set each give a different resource tag. When
                                                            ' both are set, none of the branches runs and
                                                            ' Tags(i) is not assigned here.
                                                            If fields(28) = String.Empty And fields(30) = String.Empty Then
                                                                Tags(i) = StringResources.GetString(1203284552)
                                                            ElseIf Not fields(28) = String.Empty And fields(30) = String.Empty Then
                                                                Tags(i) = StringResources.GetString(1203284585)
                                                            ElseIf fields(28) = String.Empty And Not fields(30) = String.Empty Then
                                                                Tags(i) = StringResources.GetString(1203284573)
                                                            End If
                                                            Notes(i) = fields(30)
                                                            Keys(i) = fields(28)
                                                            Sources(i) = fields(42)
                                                            Counts(i) = Nothing
                                                            ' Fields 20, 22 and 24 must be integer text under
                                                            ' the culture set at the top; otherwise CInt throws
                                                            ' and the Catch ends the whole fill part way.
                                                            Ranks(i) = CInt(fields(20))
                                                            Levels(i) = CInt(fields(22))
                                                            Points(i) = CInt(fields(24))

                                                            Exit Do
                                                        End If
                                                    End If
                                                    songIndex = songIndex + 1
                                                Loop Until songIndex > 1000
                                            ' Same matching and slot filling as case 1, but over
                                            ' BandSongs.
                                            Case 2
                                                songIndex = 0
                                                Do
                                                    If Not GameState.BandSongs(ResourceKeys.IntValueTwo, songIndex) = String.Empty Then
                                                        fields = Nothing
                                                        fields = GameState.BandSongs(ResourceKeys.IntValueTwo, songIndex).Split("^"c)
                                                        If fields(2) = artistName And fields(0) = CType(ItemListBox3.Items(itemIndex), String) Then
                                                            _itemNames(i) = fields(0)
                                                            Flags(i) = Nothing
                                                            If fields(28) = String.Empty And fields(30) = String.Empty Then
                                                                Tags(i) = StringResources.GetString(1203284552)
                                                            ElseIf Not fields(28) = String.Empty And fields(30) = String.Empty Then
                                                                Tags(i) = StringResources.GetString(1203284585)
                                                            ElseIf fields(28) = String.Empty And Not fields(30) = String.Empty Then
                                                                Tags(i) = StringResources.GetString(1203284573)
                                                            End If
                                                            Notes(i) = fields(30)
                                                            Keys(i) = fields(28)
                                                            Sources(i) = fields(42)
                                                            Counts(i) = Nothing
                                                            Ranks(i) = CInt(fields(20))
                                                            Levels(i) = CInt(fields(22))
                                                            Points(i) = CInt(fields(24))

                                                            Exit Do
                                                        End If
                                                    End If
                                                    songIndex = songIndex + 1
                                                Loop Until songIndex > 1000
                                        End Select
                                        ' Leaves the slot search after the first empty slot
                                        ' whether or not a song matched. An unmatched title leaves
                                        ' that slot empty, so the next list entry reuses it.
                                        Exit Do
                                    End If
                                    i = i + 1
                                Loop Until i > 15
                            End If
                        Next
                    End If

                    ' SelectFirstCandidate runs only when no item is chosen yet; CurrentItem is
                    ' then tested again below.
                    If CurrentItem = String.Empty Then SelectFirstCandidate()


                    ' With no item, or the same item as _currentKey, the filtered list is rebuilt
                    ' and StepCanvas3 is shown in edit mode. Any other item shows PanelCanvas4
                    ' with edit mode off.
                    If CurrentItem = String.Empty Or CurrentItem = _currentKey Then

                        FillFilteredList()
                        SetC1stCanvas.Visibility = Visibility.Collapsed
                        StepCanvas2.Visibility = Visibility.Collapsed
                        StepCanvas3.Visibility = Visibility.Visible
                        PanelCanvas4.Visibility = Visibility.Collapsed
                        PanelCanvas5.Visibility = Visibility.Collapsed
                        SetCanvas01.Visibility = Visibility.Collapsed
                        SetCanvas02.Visibility = Visibility.Collapsed
                        SetCanvas03.Visibility = Visibility.Collapsed
                        StepCanvas9.Visibility = Visibility.Collapsed
                        StepCanvas10.Visibility = Visibility.Collapsed
                        StepCanvas11.Visibility = Visibility.Collapsed
                        StepCanvas12.Visibility = Visibility.Collapsed
                        _isEditMode = True

                    Else

                        SetC1stCanvas.Visibility = Visibility.Collapsed
                        StepCanvas2.Visibility = Visibility.Collapsed
                        StepCanvas3.Visibility = Visibility.Collapsed
                        PanelCanvas4.Visibility = Visibility.Visible
                        PanelCanvas5.Visibility = Visibility.Collapsed
                        SetCanvas01.Visibility = Visibility.Collapsed
                        SetCanvas02.Visibility = Visibility.Collapsed
                        SetCanvas03.Visibility = Visibility.Collapsed
                        StepCanvas9.Visibility = Visibility.Collapsed
                        StepCanvas10.Visibility = Visibility.Collapsed
                        StepCanvas11.Visibility = Visibility.Collapsed
                        StepCanvas12.Visibility = Visibility.Collapsed
                        _isEditMode = False

                    End If


                Else

                    ' Shown when InfoLabel4 converts to zero or less; the slots were already
                    ' cleared at this point.
                    MsgBox(StringResources.GetString(1203302997))

                End If


            ElseIf num > 16 Then

                MsgBox(StringResources.GetString(1203303037))

            End If


        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())

        Finally

            ' Resets only the method's own locals, so nothing outside the method changes here.
            songIndex = 0
            itemIndex = 0
            i = 0
            fields = Nothing
            num = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' After the optional PickCandidate call, ShowAll decides which of two panels is visible: False
    ''' shows PanelCanvas5 and True shows SetCanvas01. Every other canvas is collapsed.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles RefreshButton.Click

        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)

        Try

            ' PickCandidate runs only while SetLabel04 is empty.
            If CStr(SetLabel04.Content) = String.Empty Then
                PickCandidate()
            End If

            If ShowAll = False Then
                Me.PanelCanvas5.Visibility = Visibility.Visible
                Me.SetCanvas01.Visibility = Visibility.Collapsed
            ElseIf ShowAll = True Then
                Me.PanelCanvas5.Visibility = Visibility.Collapsed
                Me.SetCanvas01.Visibility = Visibility.Visible
            End If


            SetC1stCanvas.Visibility = Visibility.Collapsed
            StepCanvas2.Visibility = Visibility.Collapsed
            PanelCanvas4.Visibility = Visibility.Collapsed
            StepCanvas3.Visibility = Visibility.Collapsed
            SetCanvas02.Visibility = Visibility.Collapsed
            SetCanvas03.Visibility = Visibility.Collapsed
            StepCanvas9.Visibility = Visibility.Collapsed
            StepCanvas10.Visibility = Visibility.Collapsed
            StepCanvas11.Visibility = Visibility.Collapsed
            StepCanvas12.Visibility = Visibility.Collapsed

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())

        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Shows StepCanvas2 alone; unlike most handlers here, it does not set the culture.
    ''' </summary>
    Private Sub ShowSecondPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ShowSecondPanelButton.Click


        SetC1stCanvas.Visibility = Visibility.Collapsed
        StepCanvas2.Visibility = Visibility.Visible
        PanelCanvas4.Visibility = Visibility.Collapsed
        StepCanvas3.Visibility = Visibility.Collapsed
        PanelCanvas5.Visibility = Visibility.Collapsed
        SetCanvas01.Visibility = Visibility.Collapsed
        SetCanvas02.Visibility = Visibility.Collapsed
        SetCanvas03.Visibility = Visibility.Collapsed
        StepCanvas9.Visibility = Visibility.Collapsed
        StepCanvas10.Visibility = Visibility.Collapsed
        StepCanvas11.Visibility = Visibility.Collapsed
        StepCanvas12.Visibility = Visibility.Collapsed

    End Sub

    ''' <summary>
    ''' Reads the slots filled by OnConfirmClick and uses _itemCount as the loop bound, so
    ''' _itemCount must not exceed the slot arrays' length.
    ''' </summary>
    Private Sub OnCheckSelections(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CheckSelectionsButton.Click

        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)

        Dim r As Integer = 0
        Dim noneFlagged As Boolean = True

        Try

            [Step] = 0
            ' For example, with flags set on named slots 2 and 5, [Step] becomes 2 and the loop
            ' below opens slot 2. With _itemCount at 0 neither loop runs and the summary is shown.
            For r = 0 To Me._itemCount - 1
                If Not _itemNames(r) = String.Empty And Flags(r) = True Then
                    ' [Step] restarts at 0 above, so each call counts the flagged slots afresh.
                    [Step] = [Step] + 1
                End If
            Next

            ' Opens the question panels for the first flagged slot only. noneFlagged stays True when no
            ' slot is flagged, which leads to the confirmation summary.
            For r = 0 To Me._itemCount - 1
                If Not _itemNames(r) = String.Empty And Flags(r) = True Then
                    ' Records which slot the question panels are showing; GetLabel36 displays the
                    ' total count of flagged slots, not the slot's position.
                    _currentIndex = r
                    noneFlagged = False
                    Me.GetLabel38.Content = _itemNames(r)
                    Me.GetLabel36.Content = [Step]
                    SetC1stCanvas.Visibility = Visibility.Collapsed
                    StepCanvas2.Visibility = Visibility.Collapsed
                    PanelCanvas4.Visibility = Visibility.Collapsed
                    StepCanvas3.Visibility = Visibility.Collapsed
                    PanelCanvas5.Visibility = Visibility.Collapsed
                    SetCanvas01.Visibility = Visibility.Collapsed
                    SetCanvas02.Visibility = Visibility.Visible
                    SetCanvas03.Visibility = Visibility.Visible
                    StepCanvas9.Visibility = Visibility.Collapsed
                    StepCanvas10.Visibility = Visibility.Collapsed
                    StepCanvas11.Visibility = Visibility.Collapsed
                    StepCanvas12.Visibility = Visibility.Collapsed
                    Exit For
                End If


            Next

            If noneFlagged = True Then
                ' The value 7 stored in Cursor is shown in ConfirmTimeLabel followed by a resource
                ' suffix.
                Me.Cursor = 7
                Me.ConfirmTimeLabel.Content = Me.Cursor & StringResources.GetString(1203302971)
                ' The summary takes CurrentItem and SelectedCode, where SelectedCode is set by
                ' OnVerifyPurchase after a successful check.
                Me.ConfirmProducerLabel.Content = Me.CurrentItem
                Me.ConfirmSelectionLabel.Content = Me.SelectedCode
                ' Both amounts pass through ErrorLogger.FormatNumber for display; the stored
                ' values are not changed.
                Me.ConfirmCostLabel.Content = ErrorLogger.FormatNumber(Me._totalAmount)
                Me.ConfirmArtistCostLabel.Content = ErrorLogger.FormatNumber(Me.TotalScore)

                SetC1stCanvas.Visibility = Visibility.Collapsed
                StepCanvas2.Visibility = Visibility.Collapsed
                PanelCanvas4.Visibility = Visibility.Collapsed
                StepCanvas3.Visibility = Visibility.Collapsed
                PanelCanvas5.Visibility = Visibility.Collapsed
                SetCanvas01.Visibility = Visibility.Collapsed
                SetCanvas02.Visibility = Visibility.Collapsed
                SetCanvas03.Visibility = Visibility.Collapsed
                StepCanvas9.Visibility = Visibility.Collapsed
                StepCanvas10.Visibility = Visibility.Collapsed
                StepCanvas11.Visibility = Visibility.Collapsed
                ' Only this branch sets StepCanvas13; the other handlers in this file leave it as
                ' it is.
                StepCanvas13.Visibility = Visibility.Collapsed
                StepCanvas12.Visibility = Visibility.Visible
            End If

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())

        Finally
            r = 0
        End Try

    End Sub

    ''' <summary>
    ''' Shows PanelCanvas4 alone, the same layout OnConfirmClick shows for a new item and
    ''' OnToggleDetails shows when _hasChanges is False.
    ''' </summary>
    Private Sub ShowThirdPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ShowThirdPanelButton.Click

        SetC1stCanvas.Visibility = Visibility.Collapsed
        StepCanvas2.Visibility = Visibility.Collapsed
        PanelCanvas4.Visibility = Visibility.Visible
        StepCanvas3.Visibility = Visibility.Collapsed
        PanelCanvas5.Visibility = Visibility.Collapsed
        SetCanvas01.Visibility = Visibility.Collapsed
        SetCanvas02.Visibility = Visibility.Collapsed
        SetCanvas03.Visibility = Visibility.Collapsed
        StepCanvas9.Visibility = Visibility.Collapsed
        StepCanvas10.Visibility = Visibility.Collapsed
        StepCanvas11.Visibility = Visibility.Collapsed
        StepCanvas12.Visibility = Visibility.Collapsed

    End Sub

    ''' <summary>
    ''' Looks up the entry that OnListSelectionChanged put into GetLabel19 and tests the first
    ''' balance total against its price. For example, a balance of 500 accepts a price of 500 and
    ''' rejects a price of 501. When no entry matches, no message is shown.
    ''' </summary>
    Private Sub OnVerifyPurchase(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles VerifyPurchaseButton.Click

        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)

        Dim int As Integer = 0

        Try

            int = 0
            Do
                ' The empty check keeps an unselected producer label from matching an empty name
                ' entry. Indices 0 to 270 are scanned, so ChordList and ChordPrice, which SetListBox01 is filled from, need at
                ' least 271 entries.
                If Not CStr(Me.GetLabel19.Content) = String.Empty And CStr(Me.GetLabel19.Content) = RecordStore.ChordList(int) Then


                    ' A balance exactly equal to the cost is accepted. The cost is taken from
                    ' RecordStore, not from the formatted text in GetLabel27.
                    If StockData.BalanceTotals(0) >= RecordStore.ChordPrice(int) Then
                        ' The balance is only compared here; it is not reduced.
                        SelectedCode = RecordStore.ChordList(int)
                        SelectedValue = RecordStore.ChordPrice(int)
                        ' HasMatch is set to True when the entry's type label equals the first
                        ' account code, and this handler never sets it back to False.
                        If CStr(Me.GetLabel29.Content) = StockData.AccountCodes(0) Then
                            HasMatch = True
                        End If
                        MsgBox(StringResources.GetString(1203303375))
                    Else
                        MsgBox(StringResources.GetString(1203303322))
                    End If

                    Exit Do
                End If
                int = int + 1
            Loop Until int > 270

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())

        Finally

            int = 0

        End Try

    End Sub

    ''' <summary>
    ''' Copies the first RecordStore entry, among indices 0 to 270, whose name equals the selected
    ''' text into the detail labels. No match leaves the labels as they were.
    ''' </summary>
    Private Sub OnListSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles SetListBox01.SelectionChanged

        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringResources.GetString(1203339487), True)

        Dim i As Integer = 0

        Try

            i = 0
            Do
                If RecordStore.ChordList(i) = CStr(Me.SetListBox01.SelectedItem) Then
                    Me.GetLabel19.Content = RecordStore.ChordList(i)
                    Me.GetLabel21.Content = RecordStore.ChordRegion(i)
                    Me.GetLabel23.Content = RecordStore.ChordGenre(i)
                    Me.GetLabel25.Content = RecordStore.ChordAuthor(i)
                    ' The price label holds formatted text only; OnVerifyPurchase reads the raw
                    ' price from RecordStore.
                    Me.GetLabel27.Content = ErrorLogger.FormatNumber(RecordStore.ChordPrice(i))
                    Me.GetLabel29.Content = RecordStore.ChordType(i)
                    Exit Do
                End If
                i = i + 1
            Loop Until i > 270

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())

        Finally

            i = 0

        End Try

    End Sub

    ''' <summary>
    ''' Whatever their names, these eight handlers are wired to the Checked and Unchecked events of
    ''' SetCheckBox01 to SetCheckBox04. Any toggle of any of the four boxes reapplies all filters
    ''' through ApplyFilters.
    ''' </summary>
    Private Sub OnPreviousClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SetCheckBox01.Checked
        ApplyFilters()
    End Sub

    Private Sub OnNextClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SetCheckBox01.Unchecked
        ApplyFilters()
    End Sub

    Private Sub OnFirstClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SetCheckBox02.Checked
        ApplyFilters()
    End Sub

    Private Sub OnLastClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SetCheckBox02.Unchecked
        ApplyFilters()
    End Sub

    Private Sub OnPlayClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SetCheckBox03.Checked
        ApplyFilters()
    End Sub

    Private Sub OnPauseClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SetCheckBox03.Unchecked
        ApplyFilters()
    End Sub

    Private Sub OnStopClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SetCheckBox04.Checked
        ApplyFilters()
    End Sub

    Private Sub OnReloadClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SetCheckBox04.Unchecked
        ApplyFilters()
    End Sub

    ''' <summary>
    ''' _hasChanges chooses the panel: False shows PanelCanvas4 and True shows StepCanvas3. Every
    ''' other canvas is collapsed in both cases.
    ''' </summary>
    Private Sub OnToggleDetails(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ToggleDetailsButton.Click

        If _hasChanges = False Then
            SetC1stCanvas.Visibility = Visibility.Collapsed
            StepCanvas2.Visibility = Visibility.Collapsed
            PanelCanvas4.Visibility = Visibility.Visible
            StepCanvas3.Visibility = Visibility.Collapsed
            PanelCanvas5.Visibility = Visibility.Collapsed
            SetCanvas01.Visibility = Visibility.Collapsed
            SetCanvas02.Visibility = Visibility.Collapsed
            SetCanvas03.Visibility = Visibility.Collapsed
            StepCanvas9.Visibility = Visibility.Collapsed
            StepCanvas10.Visibility = Visibility.Collapsed
            StepCanvas11.Visibility = Visibility.Collapsed
            StepCanvas12.Visibility = Visibility.Collapsed
        ElseIf _hasChanges = True Then
            SetC1stCanvas.Visibility = Visibility.Collapsed
            StepCanvas2.Visibility = Visibility.Collapsed
            PanelCanvas4.Visibility = Visibility.Collapsed
            StepCanvas3.Visibility = Visibility.Visible
            PanelCanvas5.Visibility = Visibility.Collapsed
            SetCanvas01.Visibility = Visibility.Collapsed
            SetCanvas02.Visibility = Visibility.Collapsed
            SetCanvas03.Visibility = Visibility.Collapsed
            StepCanvas9.Visibility = Visibility.Collapsed
            StepCanvas10.Visibility = Visibility.Collapsed
            StepCanvas11.Visibility = Visibility.Collapsed
            StepCanvas12.Visibility = Visibility.Collapsed
        End If


    End Sub

End Class
