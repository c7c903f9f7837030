' Builds a fifteen-row top list from four groups of parallel arrays in RecordStore. The YR and
' BYMO rows are keyed by parent and child listing joined with a separator, and the PP and PPMO
' rows by child listing alone. FillTopLists copies every non-empty row into two local parallel
' arrays, holding the key and the sum of its eight CountSum fields, then sorts the filled front of
' those arrays as pairs. For each of the first fifteen sorted slots it finds the key again by
' searching YR, PP, BYMO and PPMO in that order, and writes a rank text, the key, a flag and the
' formatted total into that rank's four labels, or blanks them when the slot is empty. Any
' exception is logged and not rethrown, so rows written before it keep their new content.
Imports System.Windows.Controls

Partial Public Class User_TopLists
    Inherits UserControl

    ''' <summary>
    ''' Takes no arguments and returns nothing; its only results are the Content values of the label
    ''' controls, four per rank, so as WPF controls they have to be set from the thread that owns
    ''' them. RecordStore is only read here, never written.
    ''' </summary>
    Private Sub FillTopLists()
        ' Sets both the formatting culture and the UI culture of the calling thread to the culture
        ' named by the decoded string, with user overrides allowed by the True argument. Neither
        ' is restored when the method ends, so the change stays in force for everything that runs
        ' later on the same thread, including any culture-dependent formatting inside this method.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' i indexes the RecordStore arrays and y the local slot arrays; every loop below reuses
        ' them, so each loop sets the one it walks before starting rather than relying on a value
        ' left by the loop before.
        Dim i As Integer = 0
        Dim y As Integer = 0
        ' Indexes 0 to 4000, so 4001 slots. Slots start as Nothing, and the VB string = operator
        ' treats Nothing as equal to String.Empty, which is why the free-slot searches and the
        ' rank checks below can test a slot against String.Empty.
        Dim sortKeys(4000) As String
        ' Runs parallel to sortKeys: sortValues(n) holds the total for sortKeys(n). Unfilled slots
        ' keep 0 and are left out of the sort.
        Dim sortValues(4000) As Int64
        ' Collecting, sorting and label writing all sit in this one Try, so an exception part way
        ' through the rank blocks leaves the earlier ranks updated and the later ranks showing
        ' whatever they held before.
        Try
            'Sort: Year
            For i = 0 To RecordStore.TotalCountYR
                ' The surrounding For runs from 0 through TotalCountYR inclusive, so TotalCountYR
                ' is used as the last index, not as a count: with TotalCountYR = 2, rows 0, 1 and
                ' 2 are read. A row whose parent listing is empty or Nothing is skipped and takes
                ' no slot.
                If Not RecordStore.ParentListingYR(i) = String.Empty Then
                    ' Each row starts its free-slot search again at slot 0. Slots are only filled
                    ' and never cleared in this method, so the first free slot is always the one
                    ' just after the last filled one, and rows land in slots 0, 1, 2 in the order
                    ' they are read.
                    y = 0
                    Do
                        ' A slot counts as free while it is still Nothing. Every key written here
                        ' begins with a non-empty parent listing, so a slot once filled never
                        ' compares equal to String.Empty again.
                        If sortKeys(y) = String.Empty Then
                            ' Parent and child are joined with the decoded separator string; the
                            ' YR and BYMO lookups in the rank blocks rebuild the key with the same
                            ' expression, and a row can only be found again if both sides stay
                            ' identical.
                            sortKeys(y) = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                            ' The total is the plain sum of the eight CountSum fields of row i;
                            ' for example fields 3, 0, 5, 0, 0, 2, 0, 0 give 10, which goes into
                            ' the slot paired with the key just written.
                            sortValues(y) = RecordStore.CountSum1YR(i) + RecordStore.CountSum2YR(i) + RecordStore.CountSum3YR(i) + RecordStore.CountSum4YR(i) + RecordStore.CountSum5YR(i) + RecordStore.CountSum6YR(i) + RecordStore.CountSum7YR(i) + RecordStore.CountSum8YR(i)
                            Exit Do
                        End If
                        ' If all 4001 slots are already taken, y reaches 4001, the Do loop ends
                        ' without writing, and this row is left out of the ranking without any
                        ' message.
                        y = y + 1
                    Loop While y <= 4000
                End If
            Next
            ' PP rows are appended after all YR rows, using the same inclusive bound, here with
            ' TotalCountPP as the last index.
            For i = 0 To RecordStore.TotalCountPP
                ' Only the child listing is tested here, and it alone becomes the key, with no
                ' parent part and no separator.
                If Not RecordStore.ChildListingPP(i) = String.Empty Then
                    y = 0
                    Do
                        If sortKeys(y) = String.Empty Then
                            ' A PP key may equal another PP key or the key of another source;
                            ' duplicates are not merged, so each keeps its own slot and total and
                            ' the same text can appear at more than one rank.
                            sortKeys(y) = RecordStore.ChildListingPP(i)
                            ' Same eight-field sum as for YR, read from the PP arrays at the same
                            ' index i, so those arrays need at least TotalCountPP + 1 elements.
                            sortValues(y) = RecordStore.CountSum1PP(i) + RecordStore.CountSum2PP(i) + RecordStore.CountSum3PP(i) + RecordStore.CountSum4PP(i) + RecordStore.CountSum5PP(i) + RecordStore.CountSum6PP(i) + RecordStore.CountSum7PP(i) + RecordStore.CountSum8PP(i)
                            Exit Do
                        End If
                        ' As in the YR loop, a full table leaves y at 4001 and the PP row is
                        ' dropped.
                        y = y + 1
                    Loop While y <= 4000
                End If
            Next
            'Sort: Month
            i = 0
            ' BYMO uses a fixed bound instead of a stored count. The Do ... Loop While form runs
            ' the body first with i = 0 and stops after i = 1000, so indexes 0 to 1000 are read
            ' and the BYMO arrays need at least 1001 elements.
            Do
                ' As with YR, a BYMO row counts only when its parent listing is non-empty, and its
                ' key is parent, separator, child.
                If Not RecordStore.ParentListingBYMO(i) = String.Empty Then
                    y = 0
                    Do
                        If sortKeys(y) = String.Empty Then
                            sortKeys(y) = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            ' Eight-field sum from the BYMO arrays; with fields 1, 1, 1, 1, 1, 1,
                            ' 1, 1 the slot gets 8.
                            sortValues(y) = RecordStore.CountSum1BYMO(i) + RecordStore.CountSum2BYMO(i) + RecordStore.CountSum3BYMO(i) + RecordStore.CountSum4BYMO(i) + RecordStore.CountSum5BYMO(i) + RecordStore.CountSum6BYMO(i) + RecordStore.CountSum7BYMO(i) + RecordStore.CountSum8BYMO(i)
                            Exit Do
                        End If
                        y = y + 1
                    Loop While y <= 4000
                End If
                ' The increment follows the body, so the Loop While test sees the next index; when
                ' i becomes 1001 the loop ends.
                i = i + 1
            Loop While i <= 1000
            ' PPMO rows are collected last, indexes 0 to 250 through the same Do pattern, so those
            ' arrays need at least 251 elements.
            i = 0
            Do
                ' Like PP, a PPMO row is tested and keyed by its child listing alone.
                If Not RecordStore.ChildListingPPMO(i) = String.Empty Then
                    y = 0
                    Do
                        If sortKeys(y) = String.Empty Then
                            sortKeys(y) = RecordStore.ChildListingPPMO(i)
                            ' Eight-field sum from the PPMO arrays at index i, stored next to the
                            ' key in slot y.
                            sortValues(y) = RecordStore.CountSum1PPMO(i) + RecordStore.CountSum2PPMO(i) + RecordStore.CountSum3PPMO(i) + RecordStore.CountSum4PPMO(i) + RecordStore.CountSum5PPMO(i) + RecordStore.CountSum6PPMO(i) + RecordStore.CountSum7PPMO(i) + RecordStore.CountSum8PPMO(i)
                            Exit Do
                        End If
                        y = y + 1
                    Loop While y <= 4000
                End If
                ' After this loop the collected rows fill one unbroken run of slots from 0, in
                ' source order YR, PP, BYMO, PPMO; that run is what the Count passed to Array.Sort
                ' measures, because every written key is non-empty and every slot past the run is
                ' still Nothing.
                i = i + 1
            Loop While i <= 250
            'Sort!
            Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
            ' Array.Sort with two arrays orders sortValues using comparer and moves each sortKeys entry
            ' along with its value, so a key stays paired with its total. Index 0 after this call
            ' is shown as rank 1, index 14 as rank 15. Only the filled slots at the front are
            ' sorted, so slots that were never filled stay after every real entry.
            Array.Sort(sortValues, sortKeys, 0, sortKeys.Count(Function(k) k IsNot Nothing), comparer)
            ' Rank 1 is filled only when slot 0 holds a key. The label TopListLabel193 is emptied
            ' just before the searches and acts as the found marker: each later source is searched
            ' only while it is still empty.
            If Not sortKeys(0) = String.Empty Then
                'TEIL 1
                TopListLabel193.Content = String.Empty
                ' Slot 0 is matched back to a source row by rebuilding each YR key and comparing
                ' strings. The first match wins, so when a key occurs more than once, the lowest
                ' index in the earliest source searched supplies the flag.
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(0) Then
                        ' The rank text is a decoded string whose id is fixed for rank 1; every
                        ' rank block uses its own id for its rank-text label.
                        TopListLabel182.Content = StringDecoder.GetString(1203265434)
                        TopListLabel193.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        ' Only YR and PP matches fill the flag column from ParentFlag; BYMO and
                        ' PPMO matches set it to String.Empty.
                        TopListLabel202.Content = RecordStore.ParentFlagYR(i)
                        ' The total shown comes from sortValues(0), not from the matched row. For
                        ' example, if two PP rows both have child "K" with totals 10 and 40, the
                        ' rank holding 40 still matches the first PP row and takes its flag, but
                        ' shows 40.
                        TopListLabel212.Content = ScoreHelpers.FormatPlainNumber(sortValues(0))
                        Exit For
                    End If
                Next
                ' Reached only when no YR row matched; once a source matches, the later sources
                ' are not scanned at all.
                If CStr(TopListLabel193.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        ' PP rows are compared by child listing alone, the same way their keys
                        ' were built.
                        If RecordStore.ChildListingPP(i) = sortKeys(0) Then
                            TopListLabel182.Content = StringDecoder.GetString(1203265434)
                            ' A PP match shows only the child listing, with no parent part and no
                            ' separator.
                            TopListLabel193.Content = RecordStore.ChildListingPP(i)
                            TopListLabel202.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel212.Content = ScoreHelpers.FormatPlainNumber(sortValues(0))
                            Exit For
                        End If
                    Next
                End If
                ' The BYMO lookup covers the same 0 to 1000 range as the collecting loop, so any
                ' key collected from BYMO can be reached here.
                If CStr(TopListLabel193.Content) = String.Empty Then
                    i = 0
                    Do
                        ' Rebuilds the BYMO key with the same separator string used when
                        ' collecting.
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(0) Then
                            TopListLabel182.Content = StringDecoder.GetString(1203265434)
                            TopListLabel193.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            ' The flag label is blanked so that no flag from an earlier fill is
                            ' left beside a BYMO entry.
                            TopListLabel202.Content = String.Empty
                            TopListLabel212.Content = ScoreHelpers.FormatPlainNumber(sortValues(0))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' The last search covers PPMO indexes 0 to 250. Every key came from these four
                ' sources earlier in this call, so one of them matches unless RecordStore changed
                ' in between.
                If CStr(TopListLabel193.Content) = String.Empty Then
                    i = 0
                    Do
                        ' Compared by child listing alone, mirroring how PPMO keys were collected.
                        If RecordStore.ChildListingPPMO(i) = sortKeys(0) Then
                            TopListLabel182.Content = StringDecoder.GetString(1203265434)
                            TopListLabel193.Content = RecordStore.ChildListingPPMO(i)
                            ' As for BYMO, a PPMO match carries no flag.
                            TopListLabel202.Content = String.Empty
                            TopListLabel212.Content = ScoreHelpers.FormatPlainNumber(sortValues(0))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 1 RESET
            Else
                ' Slot 0 is empty only when no source had a single non-empty row; then slots 1 to
                ' 14 are empty too, every later rank also takes its Else branch, and the whole
                ' list ends up blank.
                TopListLabel182.Content = String.Empty
                TopListLabel193.Content = String.Empty
                TopListLabel202.Content = String.Empty
                TopListLabel212.Content = String.Empty
            End If
            ' Rank 2 reads slot 1. Because the filled slots form one run from 0, slot 1 is empty
            ' exactly when fewer than two rows were collected. TopListLabel273, cleared just
            ' before the YR search, is the found marker.
            If Not sortKeys(1) = String.Empty Then
                'TEIL 2
                TopListLabel273.Content = String.Empty
                ' Same YR-first search as rank 1, now comparing against sortKeys(1).
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(1) Then
                        ' Top2TypeDesc holds the rank text for rank 2, set from its own fixed
                        ' decoded id.
                        Top2TypeDesc.Content = StringDecoder.GetString(1203265443)
                        TopListLabel273.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        ' TopListLabel28 is the flag column for rank 2.
                        TopListLabel28.Content = RecordStore.ParentFlagYR(i)
                        ' The total shown is sortValues(1), the value that travelled with
                        ' sortKeys(1) through the sort.
                        TopListLabel292.Content = ScoreHelpers.FormatPlainNumber(sortValues(1))
                        Exit For
                    End If
                Next
                ' The PP search runs only if no YR row rebuilt to sortKeys(1).
                If CStr(TopListLabel273.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(1) Then
                            Top2TypeDesc.Content = StringDecoder.GetString(1203265443)
                            TopListLabel273.Content = RecordStore.ChildListingPP(i)
                            TopListLabel28.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel292.Content = ScoreHelpers.FormatPlainNumber(sortValues(1))
                            Exit For
                        End If
                    Next
                End If
                ' The BYMO fallback for rank 2 scans the fixed indexes 0 to 1000.
                If CStr(TopListLabel273.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(1) Then
                            Top2TypeDesc.Content = StringDecoder.GetString(1203265443)
                            TopListLabel273.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            ' No flag for a BYMO match, so TopListLabel28 is cleared.
                            TopListLabel28.Content = String.Empty
                            TopListLabel292.Content = ScoreHelpers.FormatPlainNumber(sortValues(1))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' The PPMO fallback for rank 2 scans indexes 0 to 250.
                If CStr(TopListLabel273.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(1) Then
                            Top2TypeDesc.Content = StringDecoder.GetString(1203265443)
                            TopListLabel273.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel28.Content = String.Empty
                            TopListLabel292.Content = ScoreHelpers.FormatPlainNumber(sortValues(1))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 2 RESET
            Else
                ' Reached when exactly one row was collected; rank 1 is filled and this rank is
                ' blanked.
                Top2TypeDesc.Content = String.Empty
                TopListLabel273.Content = String.Empty
                TopListLabel28.Content = String.Empty
                TopListLabel292.Content = String.Empty
            End If
            ' Rank 3 reads slot 2. With exactly three collected rows, ranks 1 to 3 are filled and
            ' ranks 4 to 15 all take their Else branch. TopListLabel313 is the found marker.
            If Not sortKeys(2) = String.Empty Then
                'TEIL 3
                TopListLabel313.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(2) Then
                        ' Top3TypeDesc gets the rank-3 text from its own decoded id.
                        Top3TypeDesc.Content = StringDecoder.GetString(1203265460)
                        TopListLabel313.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        ' TopListLabel32 is the flag column for rank 3.
                        TopListLabel32.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel33.Content = ScoreHelpers.FormatPlainNumber(sortValues(2))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 3, entered only if TopListLabel313 is still empty.
                If CStr(TopListLabel313.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(2) Then
                            Top3TypeDesc.Content = StringDecoder.GetString(1203265460)
                            TopListLabel313.Content = RecordStore.ChildListingPP(i)
                            TopListLabel32.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel33.Content = ScoreHelpers.FormatPlainNumber(sortValues(2))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 3, scanning indexes 0 to 1000.
                If CStr(TopListLabel313.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(2) Then
                            Top3TypeDesc.Content = StringDecoder.GetString(1203265460)
                            TopListLabel313.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel32.Content = String.Empty
                            TopListLabel33.Content = ScoreHelpers.FormatPlainNumber(sortValues(2))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 3, scanning indexes 0 to 250.
                If CStr(TopListLabel313.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(2) Then
                            Top3TypeDesc.Content = StringDecoder.GetString(1203265460)
                            TopListLabel313.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel32.Content = String.Empty
                            TopListLabel33.Content = ScoreHelpers.FormatPlainNumber(sortValues(2))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 3 RESET
            Else
                ' Blanks rank 3 when two or fewer rows were collected.
                Top3TypeDesc.Content = String.Empty
                TopListLabel313.Content = String.Empty
                TopListLabel32.Content = String.Empty
                TopListLabel33.Content = String.Empty
            End If
            ' Rank 4 reads slot 3. TopListLabel343 holds the rank text, TopListLabel353 the key
            ' and found marker, TopListLabel36 the flag and TopListLabel373 the total.
            If Not sortKeys(3) = String.Empty Then
                'TEIL 4
                TopListLabel353.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(3) Then
                        ' Rank-4 text from its own decoded id.
                        TopListLabel343.Content = StringDecoder.GetString(1203265469)
                        TopListLabel353.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel36.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel373.Content = ScoreHelpers.FormatPlainNumber(sortValues(3))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 4.
                If CStr(TopListLabel353.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(3) Then
                            TopListLabel343.Content = StringDecoder.GetString(1203265469)
                            TopListLabel353.Content = RecordStore.ChildListingPP(i)
                            TopListLabel36.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel373.Content = ScoreHelpers.FormatPlainNumber(sortValues(3))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 4.
                If CStr(TopListLabel353.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(3) Then
                            TopListLabel343.Content = StringDecoder.GetString(1203265469)
                            TopListLabel353.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            ' A BYMO match leaves the rank-4 flag empty.
                            TopListLabel36.Content = String.Empty
                            TopListLabel373.Content = ScoreHelpers.FormatPlainNumber(sortValues(3))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 4.
                If CStr(TopListLabel353.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(3) Then
                            TopListLabel343.Content = StringDecoder.GetString(1203265469)
                            TopListLabel353.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel36.Content = String.Empty
                            TopListLabel373.Content = ScoreHelpers.FormatPlainNumber(sortValues(3))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 4 RESET
            Else
                ' Blanks all four rank-4 labels when fewer than four rows were collected.
                TopListLabel343.Content = String.Empty
                TopListLabel353.Content = String.Empty
                TopListLabel36.Content = String.Empty
                TopListLabel373.Content = String.Empty
            End If
            ' Rank 5 reads slot 4. Its labels are TopListLabel382 for the rank text,
            ' TopListLabel39 for the key and found marker, Top5Flag for the flag and
            ' TopListLabel413 for the total.
            If Not sortKeys(4) = String.Empty Then
                'TEIL 5
                TopListLabel39.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(4) Then
                        ' Rank-5 text from its own decoded id.
                        TopListLabel382.Content = StringDecoder.GetString(1203265350)
                        TopListLabel39.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        ' Top5Flag takes ParentFlagYR from the matched YR row.
                        Top5Flag.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel413.Content = ScoreHelpers.FormatPlainNumber(sortValues(4))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 5, entered only while TopListLabel39 is empty.
                If CStr(TopListLabel39.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(4) Then
                            TopListLabel382.Content = StringDecoder.GetString(1203265350)
                            TopListLabel39.Content = RecordStore.ChildListingPP(i)
                            Top5Flag.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel413.Content = ScoreHelpers.FormatPlainNumber(sortValues(4))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 5.
                If CStr(TopListLabel39.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(4) Then
                            TopListLabel382.Content = StringDecoder.GetString(1203265350)
                            TopListLabel39.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            Top5Flag.Content = String.Empty
                            TopListLabel413.Content = ScoreHelpers.FormatPlainNumber(sortValues(4))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 5.
                If CStr(TopListLabel39.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(4) Then
                            TopListLabel382.Content = StringDecoder.GetString(1203265350)
                            TopListLabel39.Content = RecordStore.ChildListingPPMO(i)
                            Top5Flag.Content = String.Empty
                            TopListLabel413.Content = ScoreHelpers.FormatPlainNumber(sortValues(4))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 5 RESET
            Else
                ' Blanks rank 5 when fewer than five rows were collected.
                TopListLabel382.Content = String.Empty
                TopListLabel39.Content = String.Empty
                Top5Flag.Content = String.Empty
                TopListLabel413.Content = String.Empty
            End If
            ' Rank 6 reads slot 5, with TopListLabel432 as the found marker and Top6Count for the
            ' total.
            If Not sortKeys(5) = String.Empty Then
                'TEIL 6
                TopListLabel432.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(5) Then
                        TopListLabel423.Content = StringDecoder.GetString(1203265359)
                        TopListLabel432.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel44.Content = RecordStore.ParentFlagYR(i)
                        ' Top6Count shows sortValues(5), formatted by
                        ' ScoreHelpers.FormatPlainNumber.
                        Top6Count.Content = ScoreHelpers.FormatPlainNumber(sortValues(5))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 6.
                If CStr(TopListLabel432.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(5) Then
                            TopListLabel423.Content = StringDecoder.GetString(1203265359)
                            TopListLabel432.Content = RecordStore.ChildListingPP(i)
                            TopListLabel44.Content = RecordStore.ParentFlagPP(i)
                            Top6Count.Content = ScoreHelpers.FormatPlainNumber(sortValues(5))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 6.
                If CStr(TopListLabel432.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(5) Then
                            TopListLabel423.Content = StringDecoder.GetString(1203265359)
                            TopListLabel432.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel44.Content = String.Empty
                            Top6Count.Content = ScoreHelpers.FormatPlainNumber(sortValues(5))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 6.
                If CStr(TopListLabel432.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(5) Then
                            TopListLabel423.Content = StringDecoder.GetString(1203265359)
                            TopListLabel432.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel44.Content = String.Empty
                            Top6Count.Content = ScoreHelpers.FormatPlainNumber(sortValues(5))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 6 RESET
            Else
                ' Blanks rank 6 when fewer than six rows were collected.
                TopListLabel423.Content = String.Empty
                TopListLabel432.Content = String.Empty
                TopListLabel44.Content = String.Empty
                Top6Count.Content = String.Empty
            End If
            ' Rank 7 reads slot 6. TopListLabel462 holds the rank text, TopListLabel473 the key
            ' and found marker, TopListLabel48 the flag and TopListLabel49 the total.
            If Not sortKeys(6) = String.Empty Then
                'TEIL 7
                TopListLabel473.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(6) Then
                        ' Rank-7 text from its own decoded id.
                        TopListLabel462.Content = StringDecoder.GetString(1203265360)
                        TopListLabel473.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel48.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel49.Content = ScoreHelpers.FormatPlainNumber(sortValues(6))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 7.
                If CStr(TopListLabel473.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(6) Then
                            TopListLabel462.Content = StringDecoder.GetString(1203265360)
                            TopListLabel473.Content = RecordStore.ChildListingPP(i)
                            TopListLabel48.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel49.Content = ScoreHelpers.FormatPlainNumber(sortValues(6))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 7.
                If CStr(TopListLabel473.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(6) Then
                            TopListLabel462.Content = StringDecoder.GetString(1203265360)
                            TopListLabel473.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel48.Content = String.Empty
                            TopListLabel49.Content = ScoreHelpers.FormatPlainNumber(sortValues(6))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 7.
                If CStr(TopListLabel473.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(6) Then
                            TopListLabel462.Content = StringDecoder.GetString(1203265360)
                            TopListLabel473.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel48.Content = String.Empty
                            TopListLabel49.Content = ScoreHelpers.FormatPlainNumber(sortValues(6))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 7 RESET
            Else
                ' Blanks rank 7; with seven collected rows this branch is not taken here, and it
                ' is taken from rank 8 on.
                TopListLabel462.Content = String.Empty
                TopListLabel473.Content = String.Empty
                TopListLabel48.Content = String.Empty
                TopListLabel49.Content = String.Empty
            End If
            ' Rank 8 reads slot 7, with Top8Location as the key label and found marker.
            If Not sortKeys(7) = String.Empty Then
                'TEIL 8
                Top8Location.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(7) Then
                        TopListLabel502.Content = StringDecoder.GetString(1203265369)
                        ' For a YR match, Top8Location shows the full parent-separator-child key.
                        Top8Location.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel52.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel532.Content = ScoreHelpers.FormatPlainNumber(sortValues(7))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 8, entered only while Top8Location is empty.
                If CStr(Top8Location.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(7) Then
                            TopListLabel502.Content = StringDecoder.GetString(1203265369)
                            Top8Location.Content = RecordStore.ChildListingPP(i)
                            TopListLabel52.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel532.Content = ScoreHelpers.FormatPlainNumber(sortValues(7))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 8.
                If CStr(Top8Location.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(7) Then
                            TopListLabel502.Content = StringDecoder.GetString(1203265369)
                            Top8Location.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel52.Content = String.Empty
                            TopListLabel532.Content = ScoreHelpers.FormatPlainNumber(sortValues(7))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 8.
                If CStr(Top8Location.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(7) Then
                            TopListLabel502.Content = StringDecoder.GetString(1203265369)
                            Top8Location.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel52.Content = String.Empty
                            TopListLabel532.Content = ScoreHelpers.FormatPlainNumber(sortValues(7))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 8 RESET
            Else
                ' Blanks rank 8 when fewer than eight rows were collected.
                TopListLabel502.Content = String.Empty
                Top8Location.Content = String.Empty
                TopListLabel52.Content = String.Empty
                TopListLabel532.Content = String.Empty
            End If
            ' Rank 9 reads slot 8. TopListLabel542 holds the rank text, TopListLabel552 the key
            ' and found marker, TopListLabel562 the flag and TopListLabel57 the total.
            If Not sortKeys(8) = String.Empty Then
                'TEIL 9
                TopListLabel552.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(8) Then
                        TopListLabel542.Content = StringDecoder.GetString(1203265378)
                        TopListLabel552.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        ' TopListLabel562 takes ParentFlagYR from the matched YR row.
                        TopListLabel562.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel57.Content = ScoreHelpers.FormatPlainNumber(sortValues(8))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 9.
                If CStr(TopListLabel552.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(8) Then
                            TopListLabel542.Content = StringDecoder.GetString(1203265378)
                            TopListLabel552.Content = RecordStore.ChildListingPP(i)
                            TopListLabel562.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel57.Content = ScoreHelpers.FormatPlainNumber(sortValues(8))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 9.
                If CStr(TopListLabel552.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(8) Then
                            TopListLabel542.Content = StringDecoder.GetString(1203265378)
                            TopListLabel552.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel562.Content = String.Empty
                            TopListLabel57.Content = ScoreHelpers.FormatPlainNumber(sortValues(8))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 9.
                If CStr(TopListLabel552.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(8) Then
                            TopListLabel542.Content = StringDecoder.GetString(1203265378)
                            TopListLabel552.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel562.Content = String.Empty
                            TopListLabel57.Content = ScoreHelpers.FormatPlainNumber(sortValues(8))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 9 RESET
            Else
                ' Blanks rank 9 when fewer than nine rows were collected.
                TopListLabel542.Content = String.Empty
                TopListLabel552.Content = String.Empty
                TopListLabel562.Content = String.Empty
                TopListLabel57.Content = String.Empty
            End If
            ' Rank 10 reads slot 9, with Top10TypeDesc for the rank text, TopListLabel59 for the
            ' key and found marker, TopListLabel603 for the flag and Top10Count for the total.
            If Not sortKeys(9) = String.Empty Then
                'TEIL 10
                TopListLabel59.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(9) Then
                        ' Rank-10 text from its own decoded id.
                        Top10TypeDesc.Content = StringDecoder.GetString(1203265387)
                        TopListLabel59.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel603.Content = RecordStore.ParentFlagYR(i)
                        ' Top10Count shows sortValues(9).
                        Top10Count.Content = ScoreHelpers.FormatPlainNumber(sortValues(9))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 10.
                If CStr(TopListLabel59.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(9) Then
                            Top10TypeDesc.Content = StringDecoder.GetString(1203265387)
                            TopListLabel59.Content = RecordStore.ChildListingPP(i)
                            TopListLabel603.Content = RecordStore.ParentFlagPP(i)
                            Top10Count.Content = ScoreHelpers.FormatPlainNumber(sortValues(9))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 10.
                If CStr(TopListLabel59.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(9) Then
                            Top10TypeDesc.Content = StringDecoder.GetString(1203265387)
                            TopListLabel59.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel603.Content = String.Empty
                            Top10Count.Content = ScoreHelpers.FormatPlainNumber(sortValues(9))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 10.
                If CStr(TopListLabel59.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(9) Then
                            Top10TypeDesc.Content = StringDecoder.GetString(1203265387)
                            TopListLabel59.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel603.Content = String.Empty
                            Top10Count.Content = ScoreHelpers.FormatPlainNumber(sortValues(9))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 10 RESET
            Else
                ' Blanks rank 10 when fewer than ten rows were collected.
                Top10TypeDesc.Content = String.Empty
                TopListLabel59.Content = String.Empty
                TopListLabel603.Content = String.Empty
                Top10Count.Content = String.Empty
            End If
            ' Rank 11 reads slot 10. TopListLabel62 holds the rank text, TopListLabel632 the key
            ' and found marker, TopListLabel643 the flag and TopListLabel65 the total.
            If Not sortKeys(10) = String.Empty Then
                'TEIL 11
                TopListLabel632.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(10) Then
                        ' Rank-11 text from its own decoded id.
                        TopListLabel62.Content = StringDecoder.GetString(1203265405)
                        TopListLabel632.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel643.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel65.Content = ScoreHelpers.FormatPlainNumber(sortValues(10))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 11.
                If CStr(TopListLabel632.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(10) Then
                            TopListLabel62.Content = StringDecoder.GetString(1203265405)
                            TopListLabel632.Content = RecordStore.ChildListingPP(i)
                            TopListLabel643.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel65.Content = ScoreHelpers.FormatPlainNumber(sortValues(10))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 11.
                If CStr(TopListLabel632.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(10) Then
                            TopListLabel62.Content = StringDecoder.GetString(1203265405)
                            TopListLabel632.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel643.Content = String.Empty
                            TopListLabel65.Content = ScoreHelpers.FormatPlainNumber(sortValues(10))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 11.
                If CStr(TopListLabel632.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(10) Then
                            TopListLabel62.Content = StringDecoder.GetString(1203265405)
                            TopListLabel632.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel643.Content = String.Empty
                            TopListLabel65.Content = ScoreHelpers.FormatPlainNumber(sortValues(10))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 11 RESET
            Else
                ' Blanks rank 11 when fewer than eleven rows were collected.
                TopListLabel62.Content = String.Empty
                TopListLabel632.Content = String.Empty
                TopListLabel643.Content = String.Empty
                TopListLabel65.Content = String.Empty
            End If
            ' Rank 12 reads slot 11, with Top12Location as the key label and found marker.
            If Not sortKeys(11) = String.Empty Then
                'TEIL 12
                Top12Location.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(11) Then
                        TopListLabel662.Content = StringDecoder.GetString(1203265287)
                        ' For a YR match, Top12Location shows the rebuilt YR key.
                        Top12Location.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel68.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel69.Content = ScoreHelpers.FormatPlainNumber(sortValues(11))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 12, entered only while Top12Location is empty.
                If CStr(Top12Location.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(11) Then
                            TopListLabel662.Content = StringDecoder.GetString(1203265287)
                            Top12Location.Content = RecordStore.ChildListingPP(i)
                            TopListLabel68.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel69.Content = ScoreHelpers.FormatPlainNumber(sortValues(11))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 12.
                If CStr(Top12Location.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(11) Then
                            TopListLabel662.Content = StringDecoder.GetString(1203265287)
                            Top12Location.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel68.Content = String.Empty
                            TopListLabel69.Content = ScoreHelpers.FormatPlainNumber(sortValues(11))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 12.
                If CStr(Top12Location.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(11) Then
                            TopListLabel662.Content = StringDecoder.GetString(1203265287)
                            Top12Location.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel68.Content = String.Empty
                            TopListLabel69.Content = ScoreHelpers.FormatPlainNumber(sortValues(11))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 12 RESET
            Else
                ' Blanks rank 12 when fewer than twelve rows were collected.
                TopListLabel662.Content = String.Empty
                Top12Location.Content = String.Empty
                TopListLabel68.Content = String.Empty
                TopListLabel69.Content = String.Empty
            End If
            ' Rank 13 reads slot 12. TopListLabel702 holds the rank text, TopListLabel71 the key
            ' and found marker, TopListLabel722 the flag and TopListLabel73 the total.
            If Not sortKeys(12) = String.Empty Then
                'TEIL 13
                TopListLabel71.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(12) Then
                        ' Rank-13 text from its own decoded id.
                        TopListLabel702.Content = StringDecoder.GetString(1203265289)
                        TopListLabel71.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel722.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel73.Content = ScoreHelpers.FormatPlainNumber(sortValues(12))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 13.
                If CStr(TopListLabel71.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(12) Then
                            TopListLabel702.Content = StringDecoder.GetString(1203265289)
                            TopListLabel71.Content = RecordStore.ChildListingPP(i)
                            TopListLabel722.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel73.Content = ScoreHelpers.FormatPlainNumber(sortValues(12))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 13.
                If CStr(TopListLabel71.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(12) Then
                            TopListLabel702.Content = StringDecoder.GetString(1203265289)
                            TopListLabel71.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel722.Content = String.Empty
                            TopListLabel73.Content = ScoreHelpers.FormatPlainNumber(sortValues(12))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 13.
                If CStr(TopListLabel71.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(12) Then
                            TopListLabel702.Content = StringDecoder.GetString(1203265289)
                            TopListLabel71.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel722.Content = String.Empty
                            TopListLabel73.Content = ScoreHelpers.FormatPlainNumber(sortValues(12))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 13 RESET
            Else
                ' Blanks rank 13 when fewer than thirteen rows were collected.
                TopListLabel702.Content = String.Empty
                TopListLabel71.Content = String.Empty
                TopListLabel722.Content = String.Empty
                TopListLabel73.Content = String.Empty
            End If
            ' Rank 14 reads slot 13. TopListLabel742 holds the rank text, TopListLabel752 the key
            ' and found marker, TopListLabel76 the flag and TopListLabel77 the total.
            If Not sortKeys(13) = String.Empty Then
                'TEIL 14
                TopListLabel752.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(13) Then
                        ' Rank-14 text from its own decoded id.
                        TopListLabel742.Content = StringDecoder.GetString(1203265299)
                        TopListLabel752.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel76.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel77.Content = ScoreHelpers.FormatPlainNumber(sortValues(13))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 14.
                If CStr(TopListLabel752.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(13) Then
                            TopListLabel742.Content = StringDecoder.GetString(1203265299)
                            TopListLabel752.Content = RecordStore.ChildListingPP(i)
                            TopListLabel76.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel77.Content = ScoreHelpers.FormatPlainNumber(sortValues(13))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 14.
                If CStr(TopListLabel752.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(13) Then
                            TopListLabel742.Content = StringDecoder.GetString(1203265299)
                            TopListLabel752.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel76.Content = String.Empty
                            TopListLabel77.Content = ScoreHelpers.FormatPlainNumber(sortValues(13))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 14.
                If CStr(TopListLabel752.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(13) Then
                            TopListLabel742.Content = StringDecoder.GetString(1203265299)
                            TopListLabel752.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel76.Content = String.Empty
                            TopListLabel77.Content = ScoreHelpers.FormatPlainNumber(sortValues(13))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 14 RESET
            Else
                ' Blanks rank 14 when fewer than fourteen rows were collected.
                TopListLabel742.Content = String.Empty
                TopListLabel752.Content = String.Empty
                TopListLabel76.Content = String.Empty
                TopListLabel77.Content = String.Empty
            End If
            ' Rank 15 reads slot 14, the last slot shown. With, say, 20 collected rows, slots 15
            ' to 19 are sorted but never displayed. Top15Location is the key label and found
            ' marker.
            If Not sortKeys(14) = String.Empty Then
                'TEIL 15
                Top15Location.Content = String.Empty
                For i = 0 To RecordStore.TotalCountYR
                    If RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i) = sortKeys(14) Then
                        TopListLabel78.Content = StringDecoder.GetString(1203265317)
                        ' For a YR match, Top15Location shows the rebuilt YR key.
                        Top15Location.Content = RecordStore.ParentListingYR(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingYR(i)
                        TopListLabel80.Content = RecordStore.ParentFlagYR(i)
                        TopListLabel813.Content = ScoreHelpers.FormatPlainNumber(sortValues(14))
                        Exit For
                    End If
                Next
                ' PP fallback for rank 15.
                If CStr(Top15Location.Content) = String.Empty Then
                    For i = 0 To RecordStore.TotalCountPP
                        If RecordStore.ChildListingPP(i) = sortKeys(14) Then
                            TopListLabel78.Content = StringDecoder.GetString(1203265317)
                            Top15Location.Content = RecordStore.ChildListingPP(i)
                            TopListLabel80.Content = RecordStore.ParentFlagPP(i)
                            TopListLabel813.Content = ScoreHelpers.FormatPlainNumber(sortValues(14))
                            Exit For
                        End If
                    Next
                End If
                ' BYMO fallback for rank 15.
                If CStr(Top15Location.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i) = sortKeys(14) Then
                            TopListLabel78.Content = StringDecoder.GetString(1203265317)
                            Top15Location.Content = RecordStore.ParentListingBYMO(i) & StringDecoder.GetString(1203339491) & RecordStore.ChildListingBYMO(i)
                            TopListLabel80.Content = String.Empty
                            TopListLabel813.Content = ScoreHelpers.FormatPlainNumber(sortValues(14))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 1000
                End If
                ' PPMO fallback for rank 15.
                If CStr(Top15Location.Content) = String.Empty Then
                    i = 0
                    Do
                        If RecordStore.ChildListingPPMO(i) = sortKeys(14) Then
                            TopListLabel78.Content = StringDecoder.GetString(1203265317)
                            Top15Location.Content = RecordStore.ChildListingPPMO(i)
                            TopListLabel80.Content = String.Empty
                            TopListLabel813.Content = ScoreHelpers.FormatPlainNumber(sortValues(14))
                            Exit Do
                        End If
                        i = i + 1
                    Loop While i <= 250
                End If
                'TEIL 15 RESET
            Else
                ' Blanks rank 15 when fewer than fifteen rows were collected.
                TopListLabel78.Content = String.Empty
                Top15Location.Content = String.Empty
                TopListLabel80.Content = String.Empty
                TopListLabel813.Content = String.Empty
            End If
        Catch ex As Exception
            ' Any exception from collecting, sorting or label writing ends the method here. The
            ' log entry is a decoded prefix, the exception message, the same decoded separator
            ' string used inside keys, and the full exception text; nothing is rethrown, so the
            ' caller sees a normal return.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Runs both after a normal finish and after an exception has been logged.
            i = 0
            y = 0
            sortKeys(3500) = Nothing
            sortValues(3500) = 0
        End Try
    End Sub

End Class
