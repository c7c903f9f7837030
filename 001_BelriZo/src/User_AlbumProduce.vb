' A WPF user control that fills its list boxes and labels from the shared arrays in RecordStore
' and clears duplicate reply records there. Most methods first pin the thread's culture and UI
' culture, then scan fixed index ranges, skipping empty names. DataFileImporter.IntValueThree
' chooses which record arrays describe the current entity: the Artist arrays when it is 1, the
' Band or pod arrays when it is 2. DataFileImporter.IntValueTwo gives that entity's index.
' PickCandidate stores the chosen chord in SelectedCode and SelectedValue, and ComputeScore later
' reads SelectedCode together with CurrentItem, so the pick has to run before the score is
' computed. Errors are written to ScoreHelpers.WriteErrorLog and are not rethrown.
Imports System.Threading
Imports System.Globalization
Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumProduce : Inherits UserControl

    ''' <summary>
    ''' Fixed per-slot arrays declared with upper bound 15, which gives 16 elements (indices 0 to
    ''' 15) each.
    ''' </summary>
    Private _itemNames(15) As String
    Private Flags(15) As Boolean
    Private Tags(15) As String
    Private Notes(15) As String
    Private Keys(15) As String
    Private Sources(15) As String
    Private Ranks(15) As Integer
    Private Levels(15) As Integer
    Private Points(15) As Integer
    Private Counts(15) As Integer
    Private Totals(15) As Long
    Private Owners(15) As String
    Private Cursor As Integer = 0
    Private _itemCount As Integer = 0
    Private [Step] As Integer = 0
    ''' <summary>
    ''' Name matched against RecordStore.TextList in ComputeScore; only its quality band adds to the
    ''' score.
    ''' </summary>
    Private CurrentItem As String = String.Empty
    Private ElapsedTicks As Long = 0
    Private TotalScore As Long = 0
    Private _totalAmount As Long = 0
    Private Baseline As Long = 0
    Private Marker As Long = 0
    Private Margin As Long = 0
    Private _runningTotal As Long = 0
    ''' <summary>
    ''' Set by PickCandidate to the chosen chord name; ComputeScore looks this name up in
    ''' RecordStore.ChordList.
    ''' </summary>
    Private SelectedCode As String = String.Empty
    ''' <summary>
    ''' Price of the chord chosen in PickCandidate; the same amount is also added to TotalScore.
    ''' </summary>
    Private SelectedValue As Long = 0
    Private ConfirmedValue As Long = 0
    ''' <summary>
    ''' Set to True by PickCandidate when the chosen chord's type equals
    ''' BatchProcessor.AccountCodes(0). Nothing shown sets it back to False.
    ''' </summary>
    Private HasMatch As Boolean = False
    Private IsPending As Boolean = False
    ''' <summary>
    ''' Set to True by PickCandidate when no chord label could be filled and every chord name was
    ''' listed instead.
    ''' </summary>
    Private ShowAll As Boolean = False
    ''' <summary>
    ''' Last value from ComputeScore. If ScoreMode matches none of its three decoded modes, this
    ''' keeps its earlier value.
    ''' </summary>
    Private ResultScore As Integer = 0
    ''' <summary>
    ''' Selects one of the three formulas in ComputeScore by comparing against decoded strings.
    ''' </summary>
    Private ScoreMode As String = String.Empty
    Private Anchor As Long = 0
    Private Reserve As Long = 0
    ''' <summary>
    ''' Upper bound 1000, so each of these arrays holds 1001 strings.
    ''' </summary>
    Private Queue(1000) As String
    Private PendingNames(1000) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rebuilds ProducersListBox from RecordStore.TextList slots 0 to 500. An entry is added once
    ''' for each ticked checkbox whose decoded category string equals the entry's TextAuCategory.
    ''' </summary>
    Private Sub FillFilteredList()
        ' Every refresh method sets both culture properties of the current thread to the same
        ' decoded culture name before it compares or formats anything.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Dim i As Integer = 0
        Try
            ' Runs nothing before the control is loaded, so calls made during construction leave
            ' the list untouched, including its old items.
            If Me.IsLoaded Then
                ProducersListBox.Items.Clear()
                i = 0
                ' Do Until i > 500 visits 501 slots, 0 to 500 inclusive, so RecordStore.TextList
                ' must have at least that many elements.
                Do Until i > 500
                    ' Empty slots are skipped before any category check, so gaps in the store
                    ' never produce blank list entries.
                    If RecordStore.TextList(i) <> String.Empty Then
                        If ProducerNACheckBox.IsChecked = True Then
                            If RecordStore.TextAuCategory(i) = StringDecoder.GetString(1203340776) Then
                                ProducersListBox.Items.Add(RecordStore.TextList(i))
                            End If
                        End If
                        If ProducerUKCheckBox.IsChecked = True Then
                            If RecordStore.TextAuCategory(i) = StringDecoder.GetString(1203340676) Then
                                ProducersListBox.Items.Add(RecordStore.TextList(i))
                            End If
                        End If
                        If ProducerEuropeCheckBox.IsChecked = True Then
                            If RecordStore.TextAuCategory(i) = StringDecoder.GetString(1203340685) Then
                                ProducersListBox.Items.Add(RecordStore.TextList(i))
                            End If
                        End If
                        If ProducerAsiaCheckBox.IsChecked = True Then
                            If RecordStore.TextAuCategory(i) = StringDecoder.GetString(1203340690) Then
                                ProducersListBox.Items.Add(RecordStore.TextList(i))
                            End If
                        End If
                    End If
                    i = i + 1
                Loop
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
    ''' <summary>
    ''' Removes duplicate reply records that share both the given text and the current entity's key.
    ''' The first match is kept and every later copy is cleared.
    ''' </summary>
    Private Sub RemoveEntries(ByVal text As String)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Dim t As String
        Dim check As Boolean
        Dim i As Integer = 0
        Dim j As Integer = 0
        check = False
        Dim tb As Integer = 0
        t = String.Empty
        Try
            ' Builds the key to compare with ReplyArtist. Mode 1 joins the artist's Enjoyment and
            ' TextVoice with a decoded separator, and mode 2 uses txtPodText. Any other mode
            ' leaves the key empty.
            If DataFileImporter.IntValueThree = 1 Then
                t = RecordStore.Enjoyment(DataFileImporter.IntValueTwo) + StringDecoder.GetString(1203339491) + RecordStore.TextVoice(DataFileImporter.IntValueTwo)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                t = RecordStore.txtPodText(DataFileImporter.IntValueTwo)
            End If
            ' First pass: finds the lowest index 0 to 200 that matches both text and key and keeps
            ' it in tb. With matches at 3, 7 and 12, tb becomes 3.
            i = 0
            Do Until i > 200
                If RecordStore.ReplyList(i) = text And RecordStore.ReplyArtist(i) = t Then
                    check = True
                    tb = i
                    Exit Do
                End If
                i = i + 1
            Loop
            ' Second pass: clears every other matching slot, so in that example slots 7 and 12 are
            ' reset and slot 3 survives. With no match at all, this pass finds nothing to clear
            ' either.
            i = 0
            Do Until i > 200
                ' The i <> tb test is what protects the kept copy. Without it the first occurrence
                ' would be wiped along with the duplicates.
                If RecordStore.ReplyList(i) = text And i <> tb And RecordStore.ReplyArtist(i) = t Then
                    RecordStore.ReplyList(i) = Nothing
                    RecordStore.ReplyOrigin(i) = Nothing
                    RecordStore.ReplyAuthor(i) = Nothing
                    RecordStore.ReplyGroup(i) = Nothing
                    RecordStore.ReplyArtist(i) = Nothing
                    RecordStore.VoiceNormal(i) = 0
                    RecordStore.VoiceShy(i) = 0
                    RecordStore.VoiceBold(i) = 0
                    RecordStore.VoiceArrogant(i) = 0
                    RecordStore.LastPlayed(i) = False
                    RecordStore.LastPrerequisite(i) = False
                    RecordStore.OpenMindness(i) = False
                    RecordStore.ReplySavoir(i) = 0
                    j = 0
                    ' Each reply slot also owns 16 sub-entries (j from 0 to 15) in the
                    ' two-dimensional arrays, and these are reset along with the slot.
                    Do Until j > 15
                        RecordStore.ReplyVar1(i, j) = Nothing
                        RecordStore.ReplyVar2(i, j) = False
                        RecordStore.ReplyVar3(i, j) = Nothing
                        RecordStore.ReplyVar4(i, j) = Nothing
                        RecordStore.ReplyVar5(i, j) = Nothing
                        RecordStore.ReplyVar6(i, j) = Nothing
                        RecordStore.Hour(i, j) = 0
                        RecordStore.Minute(i, j) = 0
                        RecordStore.Second(i, j) = 0
                        j = j + 1
                    Loop
                End If
                i = i + 1
            Loop
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = 0
            j = 0
            check = False
            tb = 0
        End Try
    End Sub
    ''' <summary>
    ''' Appends 17 decoded entries to GenreComboBox without clearing it first, so a second call
    ''' would list every option twice.
    ''' </summary>
    Private Sub LoadSortOptions()
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344493))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344394))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344412))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344390))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344436))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344846))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344849))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344868))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344879))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344883))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203341555))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344441))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344778))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344503))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344418))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344799))
        GenreComboBox.Items.Add(StringDecoder.GetString(1203344775))
    End Sub
    ''' <summary>
    ''' Fills SetListBox02 with artists whose leading fame value lies outside a band above the
    ''' current entity's own leading fame.
    ''' </summary>
    Private Sub PopulateRecommendations()
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Dim k As Integer
        Dim t As String
        Dim tb As Integer
        Dim j As Integer = 0
        Dim hdhd As Integer = 0
        k = 0
        tb = 0
        ' Two separate comparer instances: one sorts the current entity's fame values, and the
        ' other re-sorts them for each candidate in the loop.
        Dim comparer1, comparer2 As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim names() As String
        Dim fd(3) As Integer
        names = New String(3) {}
        comparer1 = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        comparer2 = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        t = String.Empty
        Try
            SetListBox02.Items.Clear()
            ' Mode 1 reads the artist fame arrays and mode 2 the band fame arrays. In any other
            ' mode k stays 0.
            If DataFileImporter.IntValueThree = 1 Then
                t = RecordStore.Enjoyment(DataFileImporter.IntValueTwo) + StringDecoder.GetString(1203339491) + RecordStore.TextVoice(DataFileImporter.IntValueTwo)
                fd(0) = RecordStore.ArtistFameNA(DataFileImporter.IntValueTwo)
                fd(1) = RecordStore.ArtistFameUK(DataFileImporter.IntValueTwo)
                fd(2) = RecordStore.ArtistFameEurope(DataFileImporter.IntValueTwo)
                fd(3) = RecordStore.ArtistFameAsia(DataFileImporter.IntValueTwo)
                names(0) = StringDecoder.GetString(1203340776)
                names(1) = StringDecoder.GetString(1203340676)
                names(2) = StringDecoder.GetString(1203340685)
                names(3) = StringDecoder.GetString(1203340690)
                ' Array.Sort reorders fd by the comparer and moves names in step, so names still
                ' pairs with its fame value. k takes whatever value the comparer places first.
                Array.Sort(fd, names, comparer1)
                k = fd(0)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                t = RecordStore.txtPodText(DataFileImporter.IntValueTwo)
                fd(0) = RecordStore.BandFameNA(DataFileImporter.IntValueTwo)
                fd(1) = RecordStore.BandFameUK(DataFileImporter.IntValueTwo)
                fd(2) = RecordStore.BandFameEurope(DataFileImporter.IntValueTwo)
                fd(3) = RecordStore.BandFameAsia(DataFileImporter.IntValueTwo)
                names(0) = StringDecoder.GetString(1203340776)
                names(1) = StringDecoder.GetString(1203340676)
                names(2) = StringDecoder.GetString(1203340685)
                names(3) = StringDecoder.GetString(1203340690)
                Array.Sort(fd, names, comparer1)
                k = fd(0)
            End If
            ' Loops 0 to RecordStore.ArtistCount inclusive, so the artist arrays need ArtistCount
            ' + 1 elements.
            For j = 0 To RecordStore.ArtistCount
                ' A candidate needs a name, a code accepted by IsSpecialCode and ArtistRank at
                ' most 10. It must also be unlocked unless RecordStore.UseUnlocks is off.
                If RecordStore.Enjoyment(j) <> String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.ArtistCode(j)) And RecordStore.ArtistRank(j) <= 10 AndAlso (RecordStore.ArtistUnlocked(j) Or Not RecordStore.UseUnlocks) Then
                    fd(0) = RecordStore.ArtistFameNA(j)
                    fd(1) = RecordStore.ArtistFameUK(j)
                    fd(2) = RecordStore.ArtistFameEurope(j)
                    fd(3) = RecordStore.ArtistFameAsia(j)
                    names(0) = StringDecoder.GetString(1203340776)
                    names(1) = StringDecoder.GetString(1203340676)
                    names(2) = StringDecoder.GetString(1203340685)
                    names(3) = StringDecoder.GetString(1203340690)
                    Array.Sort(fd, names, comparer2)
                    ' Only candidates within the band k to k + 9 are left out. With k = 50: fd(0)
                    ' = 65 is listed (55 >= 50), fd(0) = 55 is skipped (45 < 50 and 50 < 55), and
                    ' fd(0) = 40 is listed (50 > 40).
                    If fd(0) - 10 >= k Then
                        SetListBox02.Items.Add(RecordStore.Enjoyment(j) + StringDecoder.GetString(1203339491) + RecordStore.TextVoice(j))
                    ElseIf k > fd(0) Then
                        SetListBox02.Items.Add(RecordStore.Enjoyment(j) + StringDecoder.GetString(1203339491) + RecordStore.TextVoice(j))
                    End If
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            j = 0
            hdhd = 0
            k = 0
            tb = 0
            fd = Nothing
            names = Nothing
            comparer1 = Nothing
            comparer2 = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Lists in ArtistListBox every named artist whose code equals one decoded string and whose
    ''' ArtistTier is at most 19, applying the same unlock rule as PopulateRecommendations.
    ''' </summary>
    Private Sub PopulateAllItems()
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Dim j As Integer = 0
        Try
            ArtistListBox.Items.Clear()
            For j = 0 To RecordStore.ArtistCount
                ' The And operators evaluate every operand. Only AndAlso short-circuits, so it
                ' guards just the unlock test.
                If RecordStore.Enjoyment(j) <> String.Empty And RecordStore.ArtistCode(j) = StringDecoder.GetString(1203324177) And RecordStore.ArtistTier(j) <= 19 AndAlso (RecordStore.ArtistUnlocked(j) Or Not RecordStore.UseUnlocks) Then
                    ArtistListBox.Items.Add(RecordStore.Enjoyment(j) + StringDecoder.GetString(1203339491) + RecordStore.TextVoice(j))
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            j = 0
        End Try
    End Sub
    ''' <summary>
    ''' Adds a random term, a chord score from SelectedCode's ProChord and a text score from
    ''' CurrentItem's TextMusiquality. It stores the sum in ResultScore and returns it, or returns 0
    ''' if an exception occurs.
    ''' </summary>
    Private Function ComputeScore() As Integer
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Dim j As Integer = 0, hbbb1 As Integer = 0, hbbb2 As Integer = 0, hbbb3 As Integer = 0
        hbbb2 = 0
        hbbb1 = CInt(ScoreHelpers.RandomBetween(1, 2))
        Try
            j = 0
            ' Looks at chord slots 0 to 270 and stops at the first name equal to SelectedCode. 0
            ' to 50 scores 5, 51 to 80 scores 4, 81 to 90 scores 3 and anything above 90 scores 2.
            Do Until j > 270
                If RecordStore.ChordList(j) <> String.Empty And RecordStore.ChordList(j) = SelectedCode Then
                    If RecordStore.ProChord(j) >= 0 And RecordStore.ProChord(j) <= 50 Then
                        hbbb3 = 5
                        Exit Do
                    ElseIf RecordStore.ProChord(j) >= 51 And RecordStore.ProChord(j) <= 70 Then
                        hbbb3 = 4
                        Exit Do
                    ElseIf RecordStore.ProChord(j) >= 71 And RecordStore.ProChord(j) <= 80 Then
                        hbbb3 = 4
                        Exit Do
                    ElseIf RecordStore.ProChord(j) >= 81 And RecordStore.ProChord(j) <= 90 Then
                        hbbb3 = 3
                        Exit Do
                    ElseIf RecordStore.ProChord(j) <= 90 Then
                        Exit Do
                    Else
                        hbbb3 = 2
                        Exit Do
                    End If
                End If
                j = j + 1
            Loop
            j = 0
            ' Same lookup for CurrentItem over text slots 0 to 500. 0 to 50 gives 5, 51 to 70
            ' gives 3, 71 to 90 gives 2, above 90 gives 1 and negatives give 0.
            Do Until j > 500
                If RecordStore.TextList(j) <> String.Empty And RecordStore.TextList(j) = CurrentItem Then
                    If RecordStore.TextMusiquality(j) >= 0 And RecordStore.TextMusiquality(j) <= 50 Then
                        hbbb2 = 5
                        Exit Do
                    ElseIf RecordStore.TextMusiquality(j) >= 51 And RecordStore.TextMusiquality(j) <= 70 Then
                        hbbb2 = 3
                        Exit Do
                    ElseIf RecordStore.TextMusiquality(j) >= 71 And RecordStore.TextMusiquality(j) <= 80 Then
                        hbbb2 = 2
                        Exit Do
                    ElseIf RecordStore.TextMusiquality(j) >= 81 And RecordStore.TextMusiquality(j) <= 90 Then
                        hbbb2 = 2
                        Exit Do
                    ElseIf RecordStore.TextMusiquality(j) <= 90 Then
                        Exit Do
                    Else
                        hbbb2 = 1
                        Exit Do
                    End If
                End If
                j = j + 1
            Loop
            ' Example: a random value of 1 becomes 0. With ProChord 60 (4) and TextMusiquality 75
            ' (2), the first mode gives 0 + 2 + 4 = 6.
            hbbb1 = hbbb1 - 1
            ' The second and third modes add a further random term on top of the same sum.
            If ScoreMode = StringDecoder.GetString(1203284552) Then
                ResultScore = hbbb1 + hbbb2 + hbbb3
            ElseIf ScoreMode = StringDecoder.GetString(1203284573) Then
                ResultScore = CInt(hbbb1 + hbbb2 + hbbb3 + ScoreHelpers.RandomBetween(1, 3))
            ElseIf ScoreMode = StringDecoder.GetString(1203284585) Then
                ResultScore = CInt(hbbb1 + hbbb2 + hbbb3 + ScoreHelpers.RandomBetween(1, 2))
            End If
            ComputeScore = ResultScore
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
            ' On failure the return value is 0, but ResultScore keeps whatever it held before.
            ComputeScore = 0
            Exit Function
        Finally
            j = 0
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds SetListBox01 from chord slots 0 to 270, skipping chords marked ChordTaken, and
    ''' filters them by the four region checkboxes.
    ''' </summary>
    Private Sub ApplyFilters()
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Dim j As Integer = 0
        Try
            ' Cleared before the IsLoaded test, so before loading this call empties the list and
            ' adds nothing back.
            SetListBox01.Items.Clear()
            If Me.IsLoaded Then
                ' With all four boxes ticked, region is ignored entirely. Untaken chords whose
                ' region matches none of the four decoded strings are listed too.
                If SetCheckBox01.IsChecked = True And SetCheckBox02.IsChecked = True And SetCheckBox03.IsChecked = True And SetCheckBox04.IsChecked = True Then
                    j = 0
                    Do Until j > 270
                        If RecordStore.ChordList(j) <> String.Empty And Not RecordStore.ChordTaken(j) Then
                            SetListBox01.Items.Add(RecordStore.ChordList(j))
                        End If
                        j = j + 1
                    Loop
                Else
                    ' Otherwise each ticked box runs its own full scan. The list ends up grouped
                    ' by region in checkbox order rather than by slot index.
                    If SetCheckBox01.IsChecked = True Then
                        j = 0
                        Do Until j > 270
                            If RecordStore.ChordList(j) <> String.Empty And RecordStore.ChordRegion(j) = StringDecoder.GetString(1203340776) And Not RecordStore.ChordTaken(j) Then
                                SetListBox01.Items.Add(RecordStore.ChordList(j))
                            End If
                            j = j + 1
                        Loop
                    End If
                    If SetCheckBox02.IsChecked = True Then
                        j = 0
                        Do Until j > 270
                            If RecordStore.ChordList(j) <> String.Empty And RecordStore.ChordRegion(j) = StringDecoder.GetString(1203340676) And Not RecordStore.ChordTaken(j) Then
                                SetListBox01.Items.Add(RecordStore.ChordList(j))
                            End If
                            j = j + 1
                        Loop
                    End If
                    If SetCheckBox03.IsChecked = True Then
                        j = 0
                        Do Until j > 270
                            If RecordStore.ChordList(j) <> String.Empty And RecordStore.ChordRegion(j) = StringDecoder.GetString(1203340685) And Not RecordStore.ChordTaken(j) Then
                                SetListBox01.Items.Add(RecordStore.ChordList(j))
                            End If
                            j = j + 1
                        Loop
                    End If
                    If SetCheckBox04.IsChecked = True Then
                        j = 0
                        Do Until j > 270
                            If RecordStore.ChordList(j) <> String.Empty And RecordStore.ChordRegion(j) = StringDecoder.GetString(1203340690) And Not RecordStore.ChordTaken(j) Then
                                SetListBox01.Items.Add(RecordStore.ChordList(j))
                            End If
                            j = j + 1
                        Loop
                    End If
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            j = 0
        End Try
    End Sub
    ''' <summary>
    ''' Randomly selects one affordable, untaken chord suited to the current entity and shows its
    ''' details in the SetLabel controls. It records the choice in SelectedCode and SelectedValue
    ''' and adds its price to TotalScore.
    ''' </summary>
    Private Sub PickCandidate()
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Dim money As Long
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim comparer As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim fd() As Integer
        Dim names() As String
        Dim pick As Integer
        Dim prices() As Long
        Dim candidates(250) As String
        prices = New Long(250) {}
        Dim added As Integer = 0
        Dim matches As Integer = 0
        pick = 0
        money = 0
        fd = New Integer(3) {}
        names = New String(3) {}
        comparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Try
            If DataFileImporter.IntValueThree = 1 Then
                money = RecordStore.ArtistMoney(DataFileImporter.IntValueTwo)
                fd(0) = RecordStore.ArtistFameNA(DataFileImporter.IntValueTwo)
                fd(1) = RecordStore.ArtistFameUK(DataFileImporter.IntValueTwo)
                fd(2) = RecordStore.ArtistFameEurope(DataFileImporter.IntValueTwo)
                fd(3) = RecordStore.ArtistFameAsia(DataFileImporter.IntValueTwo)
                names(0) = StringDecoder.GetString(1203340776)
                names(1) = StringDecoder.GetString(1203340676)
                names(2) = StringDecoder.GetString(1203340685)
                names(3) = StringDecoder.GetString(1203340690)
                Array.Sort(fd, names, comparer)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                money = RecordStore.BandMoney(DataFileImporter.IntValueTwo)
                fd(0) = RecordStore.BandFameNA(DataFileImporter.IntValueTwo)
                fd(1) = RecordStore.BandFameUK(DataFileImporter.IntValueTwo)
                fd(2) = RecordStore.BandFameEurope(DataFileImporter.IntValueTwo)
                fd(3) = RecordStore.BandFameAsia(DataFileImporter.IntValueTwo)
                names(0) = StringDecoder.GetString(1203340776)
                names(1) = StringDecoder.GetString(1203340676)
                names(2) = StringDecoder.GetString(1203340685)
                names(3) = StringDecoder.GetString(1203340690)
                Array.Sort(fd, names, comparer)
            End If
            i = 0
            Do Until i > 270
                ' A chord qualifies when the entity's money covers its price, it is not taken, and
                ' its ProChord, ChordFame or ChordSkill is at least the leading fame value plus 5.
                ' With fd(0) = 40, a ChordFame of 45 is enough.
                If RecordStore.ChordList(i) <> String.Empty And money >= RecordStore.ChordPrice(i) And Not RecordStore.ChordTaken(i) AndAlso (RecordStore.ProChord(i) - 5 >= fd(0) Or RecordStore.ChordFame(i) - 5 >= fd(0) Or RecordStore.ChordSkill(i) - 5 >= fd(0)) Then
                    j = 0
                    Do Until j > 250
                        ' Candidates fill the first empty slot, so they sit packed at indices 0 to
                        ' added - 1 in slot order.
                        If candidates(j) = String.Empty Then
                            candidates(j) = RecordStore.ChordList(i)
                            prices(j) = RecordStore.ChordPrice(i)
                            added = added + 1
                            Exit Do
                        End If
                        j = j + 1
                    Loop
                    matches = matches + 1
                End If
                i = i + 1
            Loop
            ' Nothing is selected when no chord qualified. The labels and selection fields keep
            ' their previous values.
            If added > 0 Then
                pick = CInt(ScoreHelpers.RandomBetween(0, added))
                i = 0
                Do Until i > 270
                    ' The chosen name is matched back by text to the first chord slot with that
                    ' name, and that slot's details are shown.
                    If RecordStore.ChordList(i) = candidates(pick) Then
                        SetLabel04.Content = RecordStore.ChordList(i)
                        SetLabel06.Content = RecordStore.ChordRegion(i)
                        SetLabel08.Content = RecordStore.ChordGenre(i)
                        SetLabel10.Content = RecordStore.ChordAuthor(i)
                        SetLabel12.Content = ScoreHelpers.FormatNumber(RecordStore.ChordPrice(i))
                        SetLabel14.Content = RecordStore.ChordType(i)
                        SelectedCode = RecordStore.ChordList(i)
                        SelectedValue = RecordStore.ChordPrice(i)
                        IsPending = False
                        ' TotalScore grows by the chosen price on every successful pick and is
                        ' never reduced here.
                        TotalScore = TotalScore + SelectedValue
                        If CStr(SetLabel14.Content) = BatchProcessor.AccountCodes(0) Then
                            HasMatch = True
                        End If
                        Exit Do
                    End If
                    i = i + 1
                Loop
            End If
            ' If the name label is still empty, SetListBox01 receives every named chord, taken or
            ' not. The list is not cleared first, so these names are appended to any items already
            ' there.
            If CStr(SetLabel04.Content) = String.Empty Then
                ShowAll = True
                i = 0
                Do Until i > 270
                    If RecordStore.ChordList(i) <> String.Empty Then
                        SetListBox01.Items.Add(RecordStore.ChordList(i))
                    End If
                    i = i + 1
                Loop
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = 0
            j = 0
            candidates = Nothing
            prices = Nothing
            added = 0
            matches = 0
            money = 0
            pick = 0
        End Try
    End Sub

End Class
