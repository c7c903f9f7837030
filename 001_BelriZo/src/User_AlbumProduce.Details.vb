' Runs an album-production screen inside a WPF UserControl, reading shared arrays in RecordStore
' and picking the data set from DataFileImporter.IntValueThree (1 or 2) and the row from
' DataFileImporter.IntValueTwo. Mode 1 matches releases against a key built from TheLabelName plus
' a decoded separator plus TheLabelGenre, while mode 2 matches against OwnLabelName alone. On
' Loaded it selects the current artist in GenreComboBox, which raises ShowBriefDetails, and sets
' _canContinue and _currentKey. The list view and the item move fill cmbAlbumProFirstSingleName,
' whose selection drives ShowSelectedDetails, and RevertAnswer takes money back out of the funds
' arrays. Every handler sets the thread culture first and sends any exception to
' ScoreHelpers.WriteErrorLog instead of letting it escape.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Threading
Imports System.Globalization

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl

    ''' <summary>
    ''' Belongs to this control instance and starts False, so a new instance credits the artist
    ''' shares again; RevertAnswer neither reads nor resets it.
    ''' </summary>
    Private _artistSharePaid As Boolean

    ''' <summary>
    ''' Moves the selected AlbumTitleBox entry into cmbAlbumProFirstSingleName, but only when the
    ''' same text appears somewhere in Queue slots 0 to 1000, and keeps the _itemCount counter shown
    ''' on ActionButton4 in step. If no slot matches, nothing changes. Queue needs at least 1001
    ''' entries, or the loop throws and the error is logged.
    ''' </summary>
    Private Sub MoveSelectedItem(sender As Object, e As RoutedEventArgs) Handles MoveSelectedItemButton.Click
        ' Sets both the formatting culture and the UI culture of the current thread, so the CStr
        ' conversions and the Double-to-Integer arithmetic in this class use the same rules; True
        ' keeps the user's overrides.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            ' SelectedIndex is -1 when nothing is selected, and that case shows a message instead
            ' of searching.
            If AlbumTitleBox.SelectedIndex > -1 Then
                For z As Integer = 0 To 1000
                    ' VB string equality treats a Nothing slot as an empty string, so unused Queue
                    ' slots give no error and match only an empty item text.
                    If Queue(z) = CStr(AlbumTitleBox.Items(AlbumTitleBox.SelectedIndex)) Then
                        cmbAlbumProFirstSingleName.Items.Add(CStr(AlbumTitleBox.Items(AlbumTitleBox.SelectedIndex)))
                        _itemCount = _itemCount - 1
                        ActionButton4.Content = _itemCount
                        ' The removal has to come after the Add and the counter update, because
                        ' removing the selected item clears the selection and the later reads of
                        ' AlbumTitleBox.Items(SelectedIndex) would fail.
                        AlbumTitleBox.Items.Remove(AlbumTitleBox.Items(AlbumTitleBox.SelectedIndex))
                        Exit For
                    ElseIf Queue(z) = CStr(AlbumTitleBox.Items(AlbumTitleBox.SelectedIndex)) Then
                        GenreComboBox.Items.Add(CStr(AlbumTitleBox.Items(AlbumTitleBox.SelectedIndex)))
                        _itemCount = _itemCount - 1
                        ActionButton4.Content = _itemCount
                        AlbumTitleBox.Items.Remove(AlbumTitleBox.Items(AlbumTitleBox.SelectedIndex))
                        Exit For
                    End If
                Next

            Else
                MsgBox(StringDecoder.GetString(1203303071))
            End If
        Catch ex As Exception
            ' Logged and swallowed, so any control updates made before the failure stay on screen.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills the detail buttons for the release picked in cmbAlbumProFirstSingleName, then sets two
    ''' status labels: one for whether that title is already an album for this label key (e3) and
    ''' one for whether it is already a single (e2). Only the first matching release record is used.
    ''' </summary>
    Private Sub ShowSelectedDetails(sender As Object, e As SelectionChangedEventArgs) Handles cmbAlbumProFirstSingleName.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i, x, k, SplitCount As Integer
        SplitCount = 0
        Dim SplitString() As String
        ' Assigning Nothing to a Boolean gives False, so all three flags start unset.
        Dim e1 As Boolean = Nothing
        Dim e2 As Boolean = Nothing
        Dim e3 As Boolean = Nothing
        Dim SplitString2() As String
        Try
            ' Any mode value other than 1 or 2 leaves every label unchanged.
            If DataFileImporter.IntValueThree = 1 Then
                For x = 0 To 1000
                    If RecordStore.ArtistReleases(DataFileImporter.IntValueTwo, x) <> String.Empty Then
                        e1 = False
                        SplitString = Nothing
                        ' Release records are caret-separated (ChrW(94)); field 0 is the title and
                        ' field 2 is the label key.
                        SplitString = RecordStore.ArtistReleases(DataFileImporter.IntValueTwo, x).Split(ChrW(94))
                        ' VB And evaluates both comparisons. A record must have at least 31 fields
                        ' for the reads of fields 20 to 30 below, or the IndexOutOfRangeException
                        ' is logged after the earlier buttons were already set.
                        If SplitString(2) = RecordStore.TheLabelName(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.TheLabelGenre(DataFileImporter.IntValueTwo) And SplitString(0) = CStr(cmbAlbumProFirstSingleName.SelectedItem) Then
                            GetButton04.Content = SplitString(0)
                            GetButton05.Content = SplitString(20)
                            GetButton06.Content = SplitString(22)
                            GetButton07.Content = SplitString(24)
                            ' An empty field 28 or 30 shows the fallback text, so the label never
                            ' keeps text from a previous selection.
                            If SplitString(28) <> String.Empty Then
                                GetButton11.Content = SplitString(28)
                            ElseIf SplitString(28) = String.Empty Then
                                GetButton11.Content = StringDecoder.GetString(1203329813)
                            End If
                            If SplitString(30) <> String.Empty Then
                                lblAlbProSing2Artist.Content = SplitString(30)
                            ElseIf SplitString(30) = String.Empty Then
                                lblAlbProSing2Artist.Content = StringDecoder.GetString(1203329813)
                            End If
                            ' First pass over the 2001 AlbumNames/AlbumLabels slots: a title equal
                            ' to an album name under this key sets e3, and a title equal to one of
                            ' that album's three AlbumSingles sets e2.
                            For i = 0 To 2000
                                If RecordStore.AlbumNames(i) = CStr(cmbAlbumProFirstSingleName.SelectedItem) And RecordStore.AlbumLabels(i) = RecordStore.TheLabelName(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.TheLabelGenre(DataFileImporter.IntValueTwo) Then
                                    e3 = True
                                    e1 = True
                                    Exit For
                                ElseIf RecordStore.AlbumLabels(i) = RecordStore.TheLabelName(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.TheLabelGenre(DataFileImporter.IntValueTwo) Then
                                    For k = 0 To 2
                                        ' The non-empty test stops an empty singles slot from
                                        ' matching when the selected item is empty or Nothing.
                                        If Not RecordStore.AlbumSingles(i, k) = String.Empty And RecordStore.AlbumSingles(i, k) = CStr(cmbAlbumProFirstSingleName.SelectedItem) Then
                                            e2 = True
                                            e1 = True
                                            ' This leaves only the k loop, so the scan over albums
                                            ' goes on and a later album with the same title can
                                            ' still set e3 after e2.
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                            ' OtherAlbums is searched only when the first pass found nothing,
                            ' since e1 means some match has already been made.
                            If e1 = False Then
                                For i = 0 To 60000
                                    If RecordStore.OtherAlbums(i) <> String.Empty Then
                                        Dim SplitString3 As String = RecordStore.OtherAlbums(i)
                                        ' OtherAlbums records are hash-separated (ChrW(35)); field
                                        ' 2 is the album title, field 12 the label key, and fields
                                        ' 300, 302 and 304 hold singles, so a record with a
                                        ' matching key needs at least 305 fields.
                                        SplitString2 = (SplitString3.Split(ChrW(35)))
                                        If SplitString2(2) = CStr(cmbAlbumProFirstSingleName.SelectedItem) And SplitString2(12) = RecordStore.TheLabelName(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.TheLabelGenre(DataFileImporter.IntValueTwo) Then
                                            e3 = True
                                            e1 = True
                                            i = 60000
                                            Exit For
                                        ElseIf SplitString2(12) = RecordStore.TheLabelName(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.TheLabelGenre(DataFileImporter.IntValueTwo) Then
                                            ' Only the even fields 300, 302 and 304 are compared
                                            ' as single titles.
                                            For k = 300 To 304 Step 2
                                                If Not SplitString2(k) = String.Empty And SplitString2(k) = CStr(cmbAlbumProFirstSingleName.SelectedItem) Then
                                                    e2 = True
                                                    e1 = True
                                                    ' Setting i to its upper bound before Exit For
                                                    ' matters because Exit For leaves only the k loop;
                                                    ' the following Next then moves i to 60001 and ends
                                                    ' the outer scan too.
                                                    i = 60000
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                            ' Either status text is always written, so a label never keeps the
                            ' result of the previous selection.
                            If e3 = True Then
                                lblAlbumProContractStatus.Content = StringDecoder.GetString(1203303098)
                            ElseIf e3 = False Then
                                lblAlbumProContractStatus.Content = StringDecoder.GetString(1203302988)
                            End If
                            If e2 = True Then
                                lblAlbumProduceSingleStatus.Content = StringDecoder.GetString(1203303098)
                            ElseIf e2 = False Then
                                lblAlbumProduceSingleStatus.Content = StringDecoder.GetString(1203302988)
                            End If
                            ' Stops at the first release whose title and key both match.
                            Exit For
                        End If
                    End If
                Next
            ElseIf DataFileImporter.IntValueThree = 2 Then
                For x = 0 To 1000
                    If RecordStore.LabelReleases(DataFileImporter.IntValueTwo, x) <> String.Empty Then
                        SplitString = Nothing
                        SplitString = RecordStore.LabelReleases(DataFileImporter.IntValueTwo, x).Split(ChrW(94))
                        If SplitString(2) = RecordStore.OwnLabelName(DataFileImporter.IntValueTwo) And SplitString(0) = CStr(cmbAlbumProFirstSingleName.SelectedItem) Then
                            GetButton04.Content = SplitString(0)
                            GetButton05.Content = SplitString(20)
                            GetButton06.Content = SplitString(22)
                            GetButton07.Content = SplitString(24)
                            If SplitString(28) <> String.Empty Then
                                GetButton11.Content = SplitString(28)
                            ElseIf SplitString(28) = String.Empty Then
                                GetButton11.Content = StringDecoder.GetString(1203329813)
                            End If
                            If SplitString(30) <> String.Empty Then
                                lblAlbProSing2Artist.Content = SplitString(30)
                            ElseIf SplitString(30) = String.Empty Then
                                lblAlbProSing2Artist.Content = StringDecoder.GetString(1203329813)
                            End If
                            If e3 = True Then
                                lblAlbumProContractStatus.Content = StringDecoder.GetString(1203303098)
                            ElseIf e3 = False Then
                                lblAlbumProContractStatus.Content = StringDecoder.GetString(1203302988)
                            End If
                            ' Same two-pass album and single search as mode 1, with OwnLabelName
                            ' as the key.
                            For i = 0 To 2000
                                If RecordStore.AlbumNames(i) = CStr(cmbAlbumProFirstSingleName.SelectedItem) And RecordStore.AlbumLabels(i) = RecordStore.OwnLabelName(DataFileImporter.IntValueTwo) Then
                                    e3 = True
                                    e1 = True
                                    Exit For
                                ElseIf RecordStore.AlbumLabels(i) = RecordStore.OwnLabelName(DataFileImporter.IntValueTwo) Then
                                    For k = 0 To 2
                                        If Not RecordStore.AlbumSingles(i, k) = String.Empty And RecordStore.AlbumSingles(i, k) = CStr(cmbAlbumProFirstSingleName.SelectedItem) Then
                                            e2 = True
                                            e1 = True
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                            If e1 = False Then
                                For i = 0 To 60000
                                    If RecordStore.OtherAlbums(i) <> String.Empty Then
                                        Dim SplitString3 As String = RecordStore.OtherAlbums(i)
                                        SplitString2 = (SplitString3.Split(ChrW(35)))
                                        If SplitString2(2) = CStr(cmbAlbumProFirstSingleName.SelectedItem) And SplitString2(12) = RecordStore.OwnLabelName(DataFileImporter.IntValueTwo) Then
                                            e3 = True
                                            e1 = True
                                            i = 60000
                                            Exit For
                                        ElseIf SplitString2(12) = RecordStore.OwnLabelName(DataFileImporter.IntValueTwo) Then
                                            For k = 300 To 304 Step 2
                                                If Not SplitString2(k) = String.Empty And SplitString2(k) = CStr(cmbAlbumProFirstSingleName.SelectedItem) Then
                                                    e2 = True
                                                    e1 = True
                                                    i = 60000
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                            If e3 = True Then
                                lblAlbumProContractStatus.Content = StringDecoder.GetString(1203303098)
                            ElseIf e3 = False Then
                                lblAlbumProContractStatus.Content = StringDecoder.GetString(1203302988)
                            End If
                            If e2 = True Then
                                lblAlbumProduceSingleStatus.Content = StringDecoder.GetString(1203303098)
                            ElseIf e2 = False Then
                                lblAlbumProduceSingleStatus.Content = StringDecoder.GetString(1203302988)
                            End If
                            Exit For
                        End If
                    End If
                Next

            End If

        Catch ex As Exception
            ' A record with too few fields ends the handler here, so the buttons set before the
            ' bad index keep their new values while the status labels keep their old ones.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            SplitCount = Nothing
            SplitString = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shorter form of the detail lookup for the GenreComboBox selection: it shows fields 0, 20, 22
    ''' and 24 of the first matching release and does no album or single status search, so records
    ''' need only 25 fields here.
    ''' </summary>
    Private Sub ShowBriefDetails(sender As Object, e As SelectionChangedEventArgs) Handles GenreComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i, x As Integer
        Dim SplitString() As String
        Try
            If DataFileImporter.IntValueThree = 1 Then
                For x = 0 To 1000
                    If RecordStore.ArtistReleases(DataFileImporter.IntValueTwo, x) <> String.Empty Then
                        SplitString = Nothing
                        SplitString = RecordStore.ArtistReleases(DataFileImporter.IntValueTwo, x).Split(ChrW(94))
                        If SplitString(2) = RecordStore.TheLabelName(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.TheLabelGenre(DataFileImporter.IntValueTwo) And SplitString(0) = CStr(GenreComboBox.SelectedItem) Then
                            ActionButton10.Content = SplitString(0)
                            ActionButton11.Content = SplitString(20)
                            ActionButton12.Content = SplitString(22)
                            lblAlbProSing3Artist.Content = SplitString(24)
                            ' First match wins; if no record matches, the four controls keep what
                            ' they showed before.
                            Exit For
                        End If
                    End If
                Next
            ElseIf DataFileImporter.IntValueThree = 2 Then
                For x = 0 To 1000
                    If RecordStore.LabelReleases(DataFileImporter.IntValueTwo, x) <> String.Empty Then
                        SplitString = Nothing
                        SplitString = RecordStore.LabelReleases(DataFileImporter.IntValueTwo, x).Split(ChrW(94))
                        If SplitString(2) = RecordStore.OwnLabelName(DataFileImporter.IntValueTwo) And SplitString(0) = CStr(GenreComboBox.SelectedItem) Then
                            ActionButton10.Content = SplitString(0)
                            ActionButton11.Content = SplitString(20)
                            ActionButton12.Content = SplitString(22)
                            lblAlbProSing3Artist.Content = SplitString(24)
                            Exit For
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
            SplitString = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each Loaded event: it resets the counter, sets _currentKey for the current mode,
    ''' preselects the current artist in GenreComboBox, sets _canContinue from a skill average, and
    ''' switches to the results layout.
    ''' </summary>
    Private Sub ShowResultsView(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim x As Integer = 0
        Dim SortingArray(3) As Integer
        Dim OriginalNames(3) As String
        Dim UserControlSortHelper As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim Average As Integer = 0
        Try
            ' Resets the move counter that MoveSelectedItem decrements and shows on ActionButton4.
            _itemCount = 0
            Cursor = 0
            ' Called before the loop below that searches GenreComboBox.Items for the artist name.
            LoadSortOptions()
            If DataFileImporter.IntValueThree = 1 Then
                _currentKey = RecordStore.TheLabelName(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.TheLabelGenre(DataFileImporter.IntValueTwo)
                ' There is no Exit For, so if the name appears more than once the last match is
                ' selected. Changing SelectedIndex raises SelectionChanged, which runs
                ' ShowBriefDetails for that name.
                For x = 0 To GenreComboBox.Items.Count - 1
                    If CStr(GenreComboBox.Items(x)) = RecordStore.TheArtistName(DataFileImporter.IntValueTwo) Then
                        GenreComboBox.SelectedIndex = x
                    End If
                Next
                SortingArray(0) = RecordStore.TheComposingLevel(DataFileImporter.IntValueTwo)
                SortingArray(1) = RecordStore.TheSongwriterLevel(DataFileImporter.IntValueTwo)
                SortingArray(2) = RecordStore.TheVocalsLevel(DataFileImporter.IntValueTwo)
                SortingArray(3) = RecordStore.TheInstrumentsLevel(DataFileImporter.IntValueTwo)
                OriginalNames(0) = StringDecoder.GetString(1203340776)
                OriginalNames(1) = StringDecoder.GetString(1203340676)
                OriginalNames(2) = StringDecoder.GetString(1203340685)
                OriginalNames(3) = StringDecoder.GetString(1203340690)
                ' Array.Sort with a keys array and an items array moves each name together with
                ' its level. The average below takes the first two entries after sorting, so it
                ' depends on the order the comparer gives.
                Array.Sort(SortingArray, OriginalNames, UserControlSortHelper)
                ' The / operator gives a Double and CInt rounds halves to even. If the first two
                ' sorted levels are 79 and 80, then 159 / 2 = 79.5, which rounds to 80 and passes
                ' the check below; 78 and 79 give 78.5, which rounds to 78 and fails.
                Average = CInt((SortingArray(0) + SortingArray(1)) / 2)
                If Average >= 80 Then
                    _canContinue = True
                Else
                    _canContinue = False
                End If
            ElseIf DataFileImporter.IntValueThree = 2 Then
                _currentKey = RecordStore.OwnLabelName(DataFileImporter.IntValueTwo)
                For x = 0 To GenreComboBox.Items.Count - 1
                    If CStr(GenreComboBox.Items(x)) = RecordStore.OwnLabelArtist(DataFileImporter.IntValueTwo) Then
                        GenreComboBox.SelectedIndex = x
                    End If
                Next
                ' Each artist with a label name whose TheArtistLabel is this label gets AlbumCost
                ' * ArtistSharePercent / 100. For example, 5000 at 12 percent adds 600. The loop
                ' includes ArtistCount, so these arrays need ArtistCount + 1 entries. The amount
                ' is added only on the first Loaded event of this control.
                If Not _artistSharePaid Then
                    ' The flag is set before crediting, so if the loop throws and the error is
                    ' logged, a later Loaded event will not try the credit again.
                    _artistSharePaid = True
                    For x = 0 To RecordStore.ArtistCount
                        If Not RecordStore.TheLabelName(x) = String.Empty And RecordStore.TheArtistLabel(x) = RecordStore.OwnLabelName(DataFileImporter.IntValueTwo) Then
                            RecordStore.TheFunds(x) = RecordStore.TheFunds(x) + RecordStore.AlbumCost(DataFileImporter.IntValueTwo) * RecordStore.ArtistSharePercent(x) / 100
                        End If
                    Next
                End If
                ' Same averaging as mode 1 using the Own skill arrays, with a lower threshold of
                ' 70. For example, levels 69 and 70 average 69.5, which CInt rounds to 70 and
                ' passes.
                SortingArray(0) = RecordStore.OwnComposingLevel(DataFileImporter.IntValueTwo)
                SortingArray(1) = RecordStore.OwnSongwriterLevel(DataFileImporter.IntValueTwo)
                SortingArray(2) = RecordStore.OwnVocalsLevel(DataFileImporter.IntValueTwo)
                SortingArray(3) = RecordStore.OwnInstrumentsLevel(DataFileImporter.IntValueTwo)
                OriginalNames(0) = StringDecoder.GetString(1203340776)
                OriginalNames(1) = StringDecoder.GetString(1203340676)
                OriginalNames(2) = StringDecoder.GetString(1203340685)
                OriginalNames(3) = StringDecoder.GetString(1203340690)
                Array.Sort(SortingArray, OriginalNames, UserControlSortHelper)
                Average = CInt((SortingArray(0) + SortingArray(1)) / 2)
                If Average >= 70 Then
                    _canContinue = True
                Else
                    _canContinue = False
                End If
            End If
            ' Results layout: only GenreComboBox stays visible among these controls. ShowListView
            ' switches back the other way.
            GenreComboBox.Visibility = Visibility.Visible : cmbAlbumProFirstSingleName.Visibility = Visibility.Collapsed : ActionButton3.Visibility = Visibility.Collapsed : lblAlbProSing3Artist.Visibility = Visibility.Collapsed : ActionButton4.Visibility = Visibility.Collapsed : ActionButton5.Visibility = Visibility.Collapsed : ActionButton6.Visibility = Visibility.Collapsed : ActionButton7.Visibility = Visibility.Collapsed : lblAlbumProArtist.Visibility = Visibility.Collapsed : ActionButton9.Visibility = Visibility.Collapsed : ActionButton10.Visibility = Visibility.Collapsed : ActionButton11.Visibility = Visibility.Collapsed : ActionButton12.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            x = Nothing
            SortingArray = Nothing
            OriginalNames = Nothing
            UserControlSortHelper = Nothing
            Average = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Refills the lists through PopulateListBoxes before showing them, then shows
    ''' cmbAlbumProFirstSingleName and ActionButton2 and hides GenreComboBox and AlbumTitleBox.
    ''' </summary>
    Private Sub ShowListView(sender As Object, e As RoutedEventArgs) Handles ShowListViewButton.Click
        PopulateListBoxes()
        GenreComboBox.Visibility = Visibility.Collapsed : cmbAlbumProFirstSingleName.Visibility = Visibility.Visible : ActionButton3.Visibility = Visibility.Collapsed : lblAlbProSing3Artist.Visibility = Visibility.Collapsed : ActionButton4.Visibility = Visibility.Collapsed : ActionButton5.Visibility = Visibility.Collapsed : ActionButton6.Visibility = Visibility.Collapsed : ActionButton7.Visibility = Visibility.Collapsed : lblAlbumProArtist.Visibility = Visibility.Collapsed : ActionButton9.Visibility = Visibility.Collapsed : ActionButton10.Visibility = Visibility.Collapsed : ActionButton12.Visibility = Visibility.Collapsed : ActionButton2.Visibility = Visibility.Visible : AlbumTitleBox.Visibility = Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Takes the album cost back out of the funds arrays for the current mode and posts a status
    ''' message. It can run any number of times, and it deducts again each time.
    ''' </summary>
    Private Sub RevertAnswer(sender As Object, e As RoutedEventArgs) Handles RevertAnswerButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim x As Integer = 0
        Try
            If DataFileImporter.IntValueThree = 1 Then
                ' Mode 1 charges TheAlbumCost against TheFunds for the same row.
                RecordStore.TheFunds(DataFileImporter.IntValueTwo) = RecordStore.TheFunds(DataFileImporter.IntValueTwo) - RecordStore.TheAlbumCost(DataFileImporter.IntValueTwo)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                ' Mode 2 charges the label's funds, then takes back each linked artist's share
                ' with the same formula and artist selection used when crediting on Loaded. For
                ' example, 8000 at 15 percent removes 1200.
                RecordStore.LabelFunds(DataFileImporter.IntValueTwo) = RecordStore.LabelFunds(DataFileImporter.IntValueTwo) - RecordStore.AlbumCost(DataFileImporter.IntValueTwo)
                For x = 0 To RecordStore.ArtistCount
                    If Not RecordStore.TheLabelName(x) = String.Empty And RecordStore.TheArtistLabel(x) = RecordStore.OwnLabelName(DataFileImporter.IntValueTwo) Then
                        RecordStore.TheFunds(x) = RecordStore.TheFunds(x) - RecordStore.AlbumCost(DataFileImporter.IntValueTwo) * RecordStore.ArtistSharePercent(x) / 100
                    End If
                Next
            End If
            ' The message is stored before StatusChanged is raised, so code that reacts to the
            ' flag finds the new text already in place.
            RecordStore.StatusMessage = StringDecoder.GetString(1203310405)
            RecordStore.StatusChanged = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            x = Nothing
        End Try
    End Sub
End Class
