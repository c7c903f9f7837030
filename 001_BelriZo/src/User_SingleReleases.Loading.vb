' Fills labels and combo boxes on a WPF user control from the shared RecordStore tables, for the
' person or group chosen through DataFileImporter. IntValueThree picks the kind of owner: 1 means
' a person and 2 means a group. IntValueTwo is the owner's index, and the methods join names from
' that index into the owner text they compare against record fields. ShowSelectedDetails stores
' the index of the owner it finds back into IntValueTwo, so later loads follow whichever owner was
' matched last. Every method except the constructor and UpdateBudget sets the thread culture first
' and logs any exception instead of rethrowing it, which can leave controls partly filled.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

    Dim PrimaryTotal As Long = 0
    ''' <summary>
    ''' Rebuilt from zero on every UpdateBudget call, then shown in InfoLabel62.
    ''' </summary>
    Dim Budget As Long = 0
    Dim BasePrice As Long = 0
    Dim SelectedCategory As String = String.Empty
    Dim SelectedPlan As String = String.Empty
    Dim SelectedRank As Integer = 0
    Dim SelectedYear As Integer = 0
    Dim SelectedUniversity As String = String.Empty

    Dim CostA As Long = 0
    Dim CostB As Long = 0
    Dim CostC As Long = 0
    Dim CostD As Long = 0

    ''' <summary>
    ''' The amount ShowShareAmounts splits into four percentage shares.
    ''' </summary>
    Dim BaseAmount As Long = 0
    Dim Cost2 As Long = 0
    Dim Cost3 As Long = 0
    Dim Cost4 As Long = 0

    Dim IndexA As Integer = 0
    Dim IndexB As Integer = 0
    Dim IndexC As Integer = 0
    Dim IndexD As Integer = 0
    Dim SelectedRegion As String = String.Empty

    Dim ScoreA As Long = 0
    Dim ScoreB As Long = 0
    Dim ScoreC As Long = 0
    Dim ScoreD As Long = 0

    Dim PreviousChoice As String = String.Empty
    Dim PreviousRegion As String = String.Empty
    Dim CountA As Integer = 0
    Dim CountB As Integer = 0
    Dim CountC As Integer = 0

    Dim DayCount As Integer = 0
    ''' <summary>
    ''' Visual Basic array bounds are upper indexes, so this holds 30 dates, the event arrays hold
    ''' 11 entries and the slot arrays below hold 4.
    ''' </summary>
    Dim _releaseDates(29) As DateTime
    Dim EventCount As Integer = 0
    Dim EventIndex As Integer = 0
    Dim EventTotal As Integer = 0
    Dim EventLabels(10) As String
    Dim EventOrders(10) As Integer

    ''' <summary>
    ''' Hold the shares from the last ShowShareAmounts call.
    ''' </summary>
    Dim ScoreOne As Long = 0
    Dim ScoreTwo As Long = 0
    Dim ScoreThree As Long = 0
    Dim ScoreFour As Long = 0

    Dim ExtraA As Long = 0
    Dim ExtraB As Long = 0
    Dim ExtraC As Long = 0
    Dim ExtraD As Long = 0
    Dim ExtraE As Long = 0
    Dim ExtraF As Long = 0
    Dim ExtraG As Long = 0
    Dim ExtraH As Long = 0
    Dim ExtraI As Long = 0
    Dim ExtraJ As Long = 0
    Dim ExtraK As Long = 0
    Dim ExtraL As Long = 0

    Dim GrandTotal As Long = 0
    ''' <summary>
    ''' Set by ShowSelectedDetails. It keeps its previous value when no owner matches or when the
    ''' deciding stat is negative.
    ''' </summary>
    Dim Multiplier As Double = 0
    Dim Quantity As Integer = 0
    Dim BasePrice2 As Long = 0
    Dim FeeB As Long = 0
    Dim Fee As Long = 0
    Dim IsPremium As Boolean = False
    Dim Note As String = String.Empty

    Dim AmountSlots(3) As Long
    Dim NameSlots(3) As String


    Public Sub New()

        InitializeComponent()

    End Sub


    ''' <summary>
    ''' Keeps at most 11 releases of the current owner and fills the four agenda labels from the
    ''' entry that the date sort places first.
    ''' </summary>
    Private Sub OnLoaded()

        ' The culture is set before any parsing because CDate, CLng and number formatting below
        ' follow the thread culture. The True argument lets user overrides of that culture apply.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim ownerName As String
        Dim releaseFound As Boolean
        Dim i As Integer
        Dim g As Integer = 0
        i = 0
        Dim array_sort(10) As String
        Dim computertime(10) As DateTime
        ownerName = String.Empty
        Dim recordFields As String()

        Try

            ' Resetting the labels to placeholder text first means stale values never stay when no
            ' release matches or the scan fails.
            LabelAgenda1.Content = StringDecoder.GetString(1203257638)
            LabelAgenda2.Content = StringDecoder.GetString(1203257638)
            LabelAgenda3.Content = StringDecoder.GetString(1203257638)
            LabelAgenda4.Content = StringDecoder.GetString(1203257638)

            ' With any value other than 1 or 2, ownerName stays empty. Then only releases whose
            ' owner field is empty will match.
            If (DataFileImporter.IntValueThree = 1) Then

                ' The first name, separator and last name are joined the same way in every method,
                ' and the result must equal field 12 of a release exactly to count as a match.
                ownerName = RecordStore.PersonFirstNames(DataFileImporter.IntValueTwo) + StringDecoder.GetString(1203339491) + RecordStore.PersonLastNames(DataFileImporter.IntValueTwo)

            ElseIf (DataFileImporter.IntValueThree = 2) Then

                ownerName = RecordStore.GroupNames(DataFileImporter.IntValueTwo)

            End If

            ' Scans 60001 slots. The table needs at least that many elements, or the exception
            ' ends the scan in the Catch and the labels keep the placeholder.
            For i = 0 To 60000

                If (RecordStore.ReleaseRecords(i) <> String.Empty) Then

                    recordFields = Nothing
                    ' Release records are split on '#'. Fields up to index 138 are read, so a
                    ' matching record with fewer fields throws and stops the whole scan.
                    recordFields = RecordStore.ReleaseRecords(i).Split("#"c)

                    If (recordFields(12) = ownerName) Then

                        ' If no free slot is found, the loop runs to completion and g ends at 11,
                        ' which the check below uses to detect that all slots are full.
                        For g = 0 To 10 Step 1

                            If (array_sort(g) = String.Empty) Then

                                ' Only 11 entries are kept: once every slot holds an entry, a
                                ' later matching release replaces the oldest one if it is
                                ' newer. Unset slots are Nothing, which compares equal to
                                ' String.Empty in Visual Basic, so they count as free.
                                array_sort(g) = (recordFields(2) + StringDecoder.GetString(1203355583) + recordFields(134) + StringDecoder.GetString(1203355583) + recordFields(132) + StringDecoder.GetString(1203355583) + recordFields(136) + StringDecoder.GetString(1203355583) + recordFields(138))
                                ' this time we're taking the date from the start here
                                computertime(g) = CDate(recordFields(110))

                                ' The first match always finds a free slot, so any matching
                                ' release sets this flag.
                                releaseFound = True

                                Exit For

                            End If

                        Next

                        If (g > 10) Then

                            Dim oldest As Integer = 0

                            ' Linear search for the earliest kept date. On ties the lower index
                            ' wins, for example dates of 5, 3 and 3 at slots 0 to 2 give slot 1.
                            For k As Integer = 1 To 10 Step 1
                                If (computertime(k) < computertime(oldest)) Then
                                    oldest = k
                                End If
                            Next

                            ' Only a strictly newer date replaces an entry, so a release dated the
                            ' same as the oldest kept one is dropped.
                            If (CDate(recordFields(110)) > computertime(oldest)) Then
                                ' The later split on '^' reads parts 2, 4, 6 and 8 of this text,
                                ' so the layout built here and those indexes must change together.
                                array_sort(oldest) = (recordFields(2) + StringDecoder.GetString(1203355583) + recordFields(134) + StringDecoder.GetString(1203355583) + recordFields(132) + StringDecoder.GetString(1203355583) + recordFields(136) + StringDecoder.GetString(1203355583) + recordFields(138))
                                computertime(oldest) = CDate(recordFields(110))
                            End If

                        End If

                    End If

                End If

            Next

            If (releaseFound) Then
                'load sort
                Dim Sorted As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                ' Array.Sort with keys and items reorders array_sort in step with computertime.
                ' Unused slots take part with the default date and a Nothing string.
                Array.Sort(computertime, array_sort, Sorted)

                ' Comparing to Nothing tests for DateTime.MinValue. If an unused slot sorts to
                ' index 0, the labels keep their placeholder.
                If (computertime(0) <> Nothing) Then

                    recordFields = Nothing
                    recordFields = array_sort(0).Split("^"c)
                    ' CLng parses with the thread culture. Non-numeric text throws into the Catch,
                    ' and the labels assigned before it keep their new values.
                    LabelAgenda1.Content = ScoreHelpers.FormatPlainNumber(CLng(recordFields(2)))
                    LabelAgenda2.Content = ScoreHelpers.FormatPlainNumber(CLng(recordFields(4)))
                    LabelAgenda3.Content = ScoreHelpers.FormatPlainNumber(CLng(recordFields(6)))
                    LabelAgenda4.Content = ScoreHelpers.FormatPlainNumber(CLng(recordFields(8)))

                End If

            End If

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        Finally

            g = 0
            i = 0
            releaseFound = False
            array_sort = Nothing
            computertime = Nothing
            recordFields = Nothing
            ownerName = Nothing

        End Try

    End Sub


    ''' <summary>
    ''' Lists contacts of the current owner that have flag 34 or 46 set, are not tied to that owner
    ''' by a contract or a release, and are not one of three excluded names.
    ''' </summary>
    Private Sub LoadMatchingItems()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim found As Boolean
        Dim recordParts As String()
        Dim h As Integer = 0
        Dim g As Integer
        Dim i As Integer = 0
        g = 0
        Dim entryParts As String() = Nothing
        recordParts = Nothing
        found = False

        Try

            SetComboBox38.Items.Clear()

            If (DataFileImporter.IntValueThree = 1) Then

                ' Each owner has 1001 contact slots. A contact is split on '^': part 0 is the
                ' contact's name, part 2 is the owning name, and parts 34 and 46 are Boolean text.
                For i = 0 To 1000

                    If (RecordStore.PersonContacts(DataFileImporter.IntValueTwo, i) <> String.Empty) Then

                        entryParts = Nothing
                        entryParts = RecordStore.PersonContacts(DataFileImporter.IntValueTwo, i).Split("^"c)

                        ' Or evaluates both CBool calls, so text that is not Boolean in either
                        ' field throws and ends the whole loop through the Catch.
                        If (entryParts(2) = RecordStore.PersonFirstNames(DataFileImporter.IntValueTwo) + StringDecoder.GetString(1203339491) + RecordStore.PersonLastNames(DataFileImporter.IntValueTwo)) AndAlso (CBool(entryParts(34)) Or CBool(entryParts(46))) Then

                            found = False

                            For h = 0 To 2000

                                ' A contract counts when the owner owns it and the contact appears
                                ' as its name or as either partner. The loop keeps going after a
                                ' hit, so found only moves from False to True.
                                If (RecordStore.ContractNames(h) <> String.Empty And RecordStore.ContractOwners(h) = RecordStore.PersonFirstNames(DataFileImporter.IntValueTwo) + StringDecoder.GetString(1203339491) + RecordStore.PersonLastNames(DataFileImporter.IntValueTwo)) AndAlso (RecordStore.ContractNames(h) = entryParts(0) Or RecordStore.ContractPartners(h, 0) = entryParts(0) Or RecordStore.ContractPartners(h, 1) = entryParts(0)) Then
                                    found = True
                                End If

                            Next

                            ' The 60001-slot release scan runs only when no contract matched.
                            If (Not found) Then

                                For g = 0 To 60000

                                    If (RecordStore.ReleaseRecords(g) <> String.Empty) Then

                                        recordParts = RecordStore.ReleaseRecords(g).Split("#"c)

                                        ' AndAlso means fields 302 and 304 are read only for
                                        ' releases of this owner, so those records need at least
                                        ' 305 fields.
                                        If (recordParts(2) <> String.Empty And recordParts(12) = RecordStore.PersonFirstNames(DataFileImporter.IntValueTwo) + StringDecoder.GetString(1203339491) + RecordStore.PersonLastNames(DataFileImporter.IntValueTwo)) AndAlso (recordParts(2) = entryParts(0) Or recordParts(302) = entryParts(0) Or recordParts(304) = entryParts(0)) Then
                                            found = True
                                        End If

                                    End If

                                Next

                            End If

                            ' The exclusions apply after both lookups.
                            ' DataFileImporter.TextValueFour and the two label contents are never
                            ' listed, whatever the lookups found.
                            If (entryParts(0) = DataFileImporter.TextValueFour Or entryParts(0) = CStr(LabelExcludedNameA.Content) Or entryParts(0) = CStr(LabelExcludedNameB.Content)) Then
                                found = True
                            End If

                            If (Not found) Then
                                ' Nothing removes duplicates, so a contact stored twice is added
                                ' twice.
                                SetComboBox38.Items.Add(entryParts(0))
                            End If

                        End If

                    End If

                Next

            ElseIf (DataFileImporter.IntValueThree = 2) Then

                ' Mirrors the person branch, with GroupContacts as the contact table and the group
                ' name as owner text.
                For i = 0 To 1000

                    If (RecordStore.GroupContacts(DataFileImporter.IntValueTwo, i) <> String.Empty) Then

                        entryParts = Nothing
                        entryParts = RecordStore.GroupContacts(DataFileImporter.IntValueTwo, i).Split("^"c)

                        If (entryParts(2) = RecordStore.GroupNames(DataFileImporter.IntValueTwo)) AndAlso (CBool(entryParts(34)) Or CBool(entryParts(46))) Then

                            found = False

                            For h = 0 To 2000

                                If (RecordStore.ContractNames(h) <> String.Empty And RecordStore.ContractOwners(h) = RecordStore.GroupNames(DataFileImporter.IntValueTwo)) AndAlso (RecordStore.ContractNames(h) = entryParts(0) Or RecordStore.ContractPartners(h, 0) = entryParts(0) Or RecordStore.ContractPartners(h, 1) = entryParts(0)) Then
                                    found = True
                                End If

                            Next

                            If (Not found) Then

                                For g = 0 To 60000

                                    If (RecordStore.ReleaseRecords(g) <> String.Empty) Then

                                        recordParts = RecordStore.ReleaseRecords(g).Split("#"c)

                                        If (recordParts(2) <> String.Empty And recordParts(12) = RecordStore.GroupNames(DataFileImporter.IntValueTwo)) AndAlso (recordParts(2) = entryParts(0) Or recordParts(302) = entryParts(0) Or recordParts(304) = entryParts(0)) Then
                                            found = True
                                        End If

                                    End If

                                Next

                            End If

                            If (entryParts(0) = DataFileImporter.TextValueFour Or entryParts(0) = CStr(LabelExcludedNameA.Content) Or entryParts(0) = CStr(LabelExcludedNameB.Content)) Then
                                found = True
                            End If

                            If (Not found) Then
                                SetComboBox38.Items.Add(entryParts(0))
                            End If

                        End If

                    End If

                Next

            End If

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        Finally

            h = 0
            i = 0
            g = 0
            entryParts = Nothing
            recordParts = Nothing
            found = False

        End Try

    End Sub


    ''' <summary>
    ''' Adds each of up to 101 list entries to every combo box whose flag column, 0 to 3, is true,
    ''' so one entry can appear in several boxes. SetComboBox29 and SetComboBox38 are also filled by
    ''' other methods, and whichever runs last sets their contents.
    ''' </summary>
    Private Sub LoadAllLists()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        Try

            SetComboBox29.Items.Clear()
            SetComboBox38.Items.Clear()
            SetComboBox47.Items.Clear()
            SetComboBox56.Items.Clear()

            For i = 0 To 100

                If (RecordStore.ListEntries(i) <> String.Empty) Then

                    If (RecordStore.ListEntryFlags(i, 0)) Then
                        SetComboBox29.Items.Add(RecordStore.ListEntries(i))
                    End If

                    If (RecordStore.ListEntryFlags(i, 1)) Then
                        SetComboBox38.Items.Add(RecordStore.ListEntries(i))
                    End If

                    If (RecordStore.ListEntryFlags(i, 2)) Then
                        SetComboBox47.Items.Add(RecordStore.ListEntries(i))
                    End If

                    If (RecordStore.ListEntryFlags(i, 3)) Then
                        SetComboBox56.Items.Add(RecordStore.ListEntries(i))
                    End If

                End If

            Next

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        Finally

            i = 0

        End Try

    End Sub


    ''' <summary>
    ''' The budget is a base amount set by ReleaseFilterCombo, plus 1,000,000 when the checkbox is
    ''' ticked, plus an amount for the network index. For example, filter 2 ticked with network 3
    ''' gives 500000 + 1000000 + 400000 = 1,900,000.
    ''' </summary>
    Private Sub UpdateBudget(ByVal network_index_current As Integer)

        Budget = 0

        ' A SelectedIndex of -1 or above 5 leaves the base at 0. Comparing IsChecked to True
        ' treats an unset (Nothing) state as unchecked.
        Select Case ReleaseFilterCombo.SelectedIndex

            Case Is = 0

                Budget = 2000000

                If (ReleaseCheckBox.IsChecked = True) Then
                    Budget = Budget + 1000000
                End If

            Case Is = 1

                Budget = 1500000

                If (ReleaseCheckBox.IsChecked = True) Then
                    Budget = Budget + 1000000
                End If

            Case Is = 2

                Budget = 500000

                If (ReleaseCheckBox.IsChecked = True) Then
                    Budget = Budget + 1000000
                End If

            Case Is = 3

                Budget = 250000

                If (ReleaseCheckBox.IsChecked = True) Then
                    Budget = Budget + 1000000
                End If

            Case Is = 4

                Budget = 100000

                If (ReleaseCheckBox.IsChecked = True) Then
                    Budget = Budget + 1000000
                End If

            Case Is = 5 '50,000

                Budget = 50000

                If (ReleaseCheckBox.IsChecked = True) Then
                    Budget = Budget + 1000000
                End If

        End Select

        ' Indexes outside 0 to 11 add nothing. No culture is set and there is no Try here, so
        ' formatting uses the thread's current culture and errors reach the caller.
        Select Case network_index_current

            Case Is = 0

                Budget = Budget + 60000

            Case Is = 1

                Budget = Budget + (60000)

            Case Is = 2

                Budget = Budget + (100000)

            Case Is = 3

                Budget = Budget + (400000)

            Case Is = 4

                Budget = Budget + (350000)

            Case Is = 5

                Budget = Budget + (250000)

            Case Is = 6

                Budget = Budget + (60000)

            Case Is = 7

                Budget = Budget + (100000)

            Case Is = 8

                Budget = Budget + (250000)

            Case Is = 9

                Budget = Budget + (60000)

            Case Is = 10

                Budget = Budget + (70000)

            Case Is = 11

                Budget = Budget + (150000)

        End Select


        InfoLabel62.Content = (ScoreHelpers.FormatNumber(Budget))

    End Sub


    ''' <summary>
    ''' Splits BaseAmount into shares of 20, 25, 21 and 15 percent, 81 percent in all, and shows
    ''' each share and their sum.
    ''' </summary>
    Private Sub ShowShareAmounts()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            ' CLng rounds to the nearest whole number, with halves going to the even number. With
            ' BaseAmount 1,000,003 the shares are 200001, 250001, 210001 and 150000, totalling
            ' 810003, whereas 81 percent rounded directly would give 810002.
            ScoreOne = CLng(BaseAmount * 0.2)
            ScoreTwo = CLng(BaseAmount * 0.25)
            ScoreThree = CLng(BaseAmount * 0.21)
            ScoreFour = CLng(BaseAmount * 0.15)

            LabelBrandNewBeloved.Content = (ScoreHelpers.FormatNumber(ScoreOne))
            LabelReEnforceBeloved.Content = (ScoreHelpers.FormatNumber(ScoreTwo))
            LabelRestockBeloved.Content = (ScoreHelpers.FormatNumber(ScoreThree))
            LabelExtraBeloved.Content = (ScoreHelpers.FormatNumber(ScoreFour))

            ' The total is the sum of the rounded shares, so it can differ by a unit or two from
            ' rounding the combined percentage.
            LabelTotalSalea.Content = (ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour))
            LabelDVDTotalSale.Content = (ScoreHelpers.FormatNumber(0))

            ' Currently not available
            LabelNotAvailableBigGrowthCustomr.Content = (ScoreHelpers.FormatNumber(0))
            LabelNotAvailableBigLosses.Content = (ScoreHelpers.FormatNumber(0))
            LabelNotAvailableBigGain.Content = (ScoreHelpers.FormatNumber(0))
            LabelNotAvailableSmallGain.Content = (ScoreHelpers.FormatNumber(0))

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        End Try

    End Sub


    ''' <summary>
    ''' Lists up to 11 non-empty category names in SetComboBox29.
    ''' </summary>
    Private Sub LoadItemList()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        ' Clear runs before the Try, so an exception from it is not logged here and reaches the
        ' caller.
        SetComboBox29.Items.Clear()

        Try

            For i = 0 To 10

                If (RecordStore.CategoryNames(i) <> String.Empty) Then
                    SetComboBox29.Items.Add(RecordStore.CategoryNames(i))
                End If

            Next

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        Finally

            i = 0

        End Try

    End Sub


    ''' <summary>
    ''' Finds the owner whose name text equals DataFileImporter.TextValueThree, stores its index in
    ''' IntValueTwo for the other loads, and picks a price multiplier from four of its stats.
    ''' </summary>
    Private Sub ShowSelectedDetails()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim stats(3) As Integer
        Dim names(3) As String

        Try

            If (DataFileImporter.IntValueThree = 1) Then

                ' The bound is inclusive, so index PersonCount is checked too. Exit For makes the
                ' first owner with a matching name win.
                For i = 0 To RecordStore.PersonCount

                    If (DataFileImporter.TextValueThree = RecordStore.PersonFirstNames(i) + StringDecoder.GetString(1203339491) + RecordStore.PersonLastNames(i)) Then

                        DataFileImporter.IntValueTwo = i

                        ' Stats are placed in the order A, B, D, C. Their names array stays all
                        ' Nothing and only moves along with the stats during the sort.
                        stats(0) = RecordStore.PersonStatA(i)
                        stats(1) = RecordStore.PersonStatB(i)
                        stats(2) = RecordStore.PersonStatD(i)
                        stats(3) = RecordStore.PersonStatC(i)

                        Dim Sorted As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                        ' Whichever stat the comparer places first decides the tier.
                        Array.Sort(stats, names, Sorted)

                        ' 0 to 45 gives 0.79, 46 to 80 gives 0.99 and 81 or more gives 1.29. A
                        ' first stat of 62, for example, gives 0.99, and a negative one leaves
                        ' Multiplier unchanged.
                        If (stats(0) >= 0 And stats(0) <= 45) Then
                            Multiplier = 0.79
                        ElseIf (stats(0) >= 46 And stats(0) <= 80) Then
                            Multiplier = 0.99
                        ElseIf (stats(0) >= 81) Then
                            Multiplier = 1.29
                        End If

                        ' CStr formats the multiplier with the thread culture's decimal separator.
                        LabelMultiplier.Content = RecordStore.PricePrefix + CStr(Multiplier)

                        Exit For

                    End If

                Next

            ElseIf (DataFileImporter.IntValueThree = 2) Then

                ' Same steps as the person branch, using the group tables and an inclusive bound
                ' of GroupCount.
                For i = 0 To RecordStore.GroupCount

                    If (DataFileImporter.TextValueThree = RecordStore.GroupNames(i)) Then

                        DataFileImporter.IntValueTwo = i

                        stats(0) = RecordStore.GroupStatA(i)
                        stats(1) = RecordStore.GroupStatB(i)
                        stats(2) = RecordStore.GroupStatD(i)
                        stats(3) = RecordStore.GroupStatC(i)

                        Dim Sorted As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                        Array.Sort(stats, names, Sorted)

                        If (stats(0) >= 0 And stats(0) <= 45) Then
                            Multiplier = 0.79
                        ElseIf (stats(0) >= 46 And stats(0) <= 80) Then
                            Multiplier = 0.99
                        ElseIf (stats(0) >= 81) Then
                            Multiplier = 1.29
                        End If

                        LabelMultiplier.Content = RecordStore.PricePrefix + CStr(Multiplier)

                        Exit For

                    End If

                Next

            End If

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        Finally

            i = 0
            k = 0
            stats = Nothing
            names = Nothing

        End Try

    End Sub


    ''' <summary>
    ''' Lists up to 151 offers owned by owner. An empty priceRange lists all of them. Otherwise it
    ''' must equal one of three decoded range texts, which select 0 to 50000, 50001 to 100000, or
    ''' 100001 and up.
    ''' </summary>
    Private Sub LoadFilteredItems(ByVal owner As String, ByVal priceRange As String)

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        Try

            SetComboBox47.Items.Clear()

            If (priceRange = String.Empty) Then

                For i = 0 To 150

                    If (RecordStore.OfferNames(i) <> String.Empty And RecordStore.OfferOwners(i) = owner) Then
                        SetComboBox47.Items.Add(RecordStore.OfferNames(i))
                    End If

                Next

            Else

                For i = 0 To 150

                    If (RecordStore.OfferNames(i) <> String.Empty And RecordStore.OfferOwners(i) = owner) Then

                        ' An offer priced 75000 matches only the middle range. A negative price,
                        ' or a priceRange that is non-empty but matches none of the three texts,
                        ' adds nothing.
                        If (priceRange = StringDecoder.GetString(1203347173)) Then

                            If (RecordStore.OfferPrices(i) >= 0 And RecordStore.OfferPrices(i) <= 50000) Then
                                SetComboBox47.Items.Add(RecordStore.OfferNames(i))
                            End If

                        ElseIf (priceRange = StringDecoder.GetString(1203347196)) Then

                            If (RecordStore.OfferPrices(i) >= 50001 And RecordStore.OfferPrices(i) <= 100000) Then
                                SetComboBox47.Items.Add(RecordStore.OfferNames(i))
                            End If

                        ElseIf (priceRange = StringDecoder.GetString(1203347088)) Then

                            If (RecordStore.OfferPrices(i) >= 100001) Then
                                SetComboBox47.Items.Add(RecordStore.OfferNames(i))
                            End If

                        End If

                    End If

                Next

            End If

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        Finally

            i = 0

        End Try

    End Sub

End Class
