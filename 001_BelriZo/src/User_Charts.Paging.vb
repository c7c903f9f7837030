' Fills one page of a ten-row chart table in a WPF user control from the RecordStore arrays.
' LoadCharts3 first copies album and song data into local parallel arrays: split '#'-separated
' records first, then the per-index columns. It then uses _chartIndex to pick one of eight charts
' and the scroll bar value to pick a block of ten ranked positions. For each position it writes
' the ranked figure, then scans RecordStore rows 0 to 2000 for the first row whose figure and
' joined name pair both match. It copies that row into the position's labels, tooltips and border,
' and logs any error, which ends the refresh.
Imports MySql.Data.MySqlClient
Imports System.Threading

Partial Public Class User_Charts
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Reads _chartIndex, SetScrollBar, the ranking arrays of the chosen chart and RecordStore. It
    ''' writes this control's labels, tooltips and borders, the thread culture and, on failure, the
    ''' error log. Each chart branch calls ClearChartRows before it writes any position. The method
    ''' sets WPF controls directly, so it has to run on the thread that owns them. Everything after
    ''' the two culture lines sits in one Try, so the first exception stops both the copying and the
    ''' display at the point where it was raised.
    ''' </summary>
    Private Sub LoadCharts3()
        ' Setting CurrentCulture changes the calling thread, not just this method, so the culture
        ' stays in force for later code on the same thread. It is set before any record is read,
        ' so the implicit String to Long and Integer conversions below parse digits, signs and
        ' separators by this culture's rules. The True argument lets the user's overrides of that
        ' culture's settings apply.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' CurrentUICulture gets the same culture name, so resource lookups made on this thread
        ' after the call follow it too. Both culture objects are built again on every call,
        ' whichever chart is shown.
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' slotIndex is the cursor of the free-slot scans below and itemIndex walks the source
        ' arrays. lastIndex is set whenever a page is chosen and is always firstIndex plus 9, for
        ' example 29 for page 3. itemIndex, tempIndex and slotIndex are set back to 0 in Finally.
        Dim tempIndex, slotIndex, lastIndex As Integer

        Dim itemIndex As Integer = 0
        tempIndex = 0
        slotIndex = 0

        ' VB array bounds give the top index, so each album array has 62001 elements, 0 to 62000.
        ' The two album passes fill at most 35001 plus 2001, which is 37002 slots, so the
        ' free-slot scan always finds room. The arrays are parallel: slot n of every album array
        ' describes the same album, and all nine are filled in one step.
        Dim albumArtists(62000) As String
        Dim albumTitles(62000) As String
        ' Sales are kept as Long, so figures above 2,147,483,647, the Integer limit, still fit.
        ' The String pieces of split records are converted to Long as they are assigned.
        Dim albumSales(62000) As Long
        Dim albumLabels(62000) As String
        Dim albumGenres(62000) As String

        ' The four album stat arrays take the same columns that charts 5 to 8 show as weeks, in
        ' order: Chart5Weeks, Chart6Weeks, Chart7Weeks and Chart8Weeks.
        Dim albumStat1(62000) As Integer
        Dim albumStat2(62000) As Integer
        Dim albumStat3(62000) As Integer
        Dim albumStat4(62000) As Integer


        ' Each song array has 83001 elements. The two song passes fill at most 60001 plus 2001,
        ' which is 62002 slots, so the slots from 62002 up stay empty and the free-slot scan never
        ' runs off the end.
        Dim songArtists(83000) As String
        Dim songTitles(83000) As String
        Dim songSales(83000) As Long

        Dim songLabels(83000) As String
        Dim songGenres(83000) As String
        ' songStat1 to songStat4 take Chart1Weeks, Chart2Weeks, Chart3Weeks and Chart4Weeks, the columns charts 1 to 4 show as
        ' weeks, in that order.
        Dim songStat1(83000) As Integer
        Dim songStat2(83000) As Integer
        Dim songStat3(83000) As Integer
        Dim songStat4(83000) As Integer

        ' firstIndex starts at 0 and serves as the fallback. If none of the scroll-bar tests of
        ' the chosen chart matches, the page shown is positions 0 to 9.
        Dim firstIndex As Integer = 0
        lastIndex = 0

        ' fields holds the pieces of one split record at a time. Both split passes reuse it and
        ' set it to Nothing after each record, so a record is never read together with pieces left
        ' over from the one before.
        Dim fields() As String
        ' The Try covers the copying and the display together. Each of the following raises an
        ' exception that jumps to Catch: a short record, a field that is not a number, an index
        ' past the end of any array, or a Nothing name on a matched row. Later records then stay
        ' uncopied and later positions unwritten, while cells already written stay on screen.
        Try
            ' row is the RecordStore index that every match search walks. Each search sets it to 0
            ' first, so no search starts where an earlier one stopped.
            Dim row As Integer

            ' Indices 0 to 35000 are read, so OldAlbumRecords must hold at least 35001 entries.
            For itemIndex = 0 To 35000
                ' In VB a Nothing string compares equal to String.Empty, so both empty and Nothing
                ' entries are skipped without being split. They leave no gap in the slots, because
                ' only stored records take a free slot.
                If RecordStore.OldAlbumRecords(itemIndex) <> String.Empty Then
                    ' Split on '#' gives one more piece than there are separators. The highest
                    ' index read is 304, so a record needs at least 304 separators, which makes
                    ' 305 pieces. With fewer, the first missing index throws
                    ' IndexOutOfRangeException and Catch ends the method. A trailing '#' adds an
                    ' empty last piece rather than failing.
                    fields = RecordStore.OldAlbumRecords(itemIndex).Split("#"c)
                    ' The scan restarts at slot 0 for each record and takes the first free slot,
                    ' so records land in source order with no gaps. Reaching slot n costs n+1
                    ' tests, so storing the 35001st record costs 35001 tests, and the whole pass
                    ' grows with the square of the record count.
                    For slotIndex = 0 To 62000
                        ' A slot counts as free when its artist is Nothing. VB's = treats an empty
                        ' string as equal to Nothing, so a record whose fields(2) is empty leaves
                        ' its slot looking free, and the next stored record writes over it.
                        If albumArtists(slotIndex) = Nothing Then
                            ' Nine pieces of the split record are kept: 2 as artist, 138 as title,
                            ' 304 as sales, 4 as label and 134 as genre. Pieces 282, 274, 290 and
                            ' 298 fill the four stats, in that order. The stat indexes are not
                            ' ascending, so the order of these four lines decides which stat lands
                            ' in which array.
                            albumArtists(slotIndex) = fields(2)
                            albumTitles(slotIndex) = fields(138)
                            ' fields(304) is a String assigned to a Long, which VB converts
                            ' implicitly. An empty piece, or text that is not a number, throws
                            ' InvalidCastException, which lands in Catch and stops the whole
                            ' refresh.
                            albumSales(slotIndex) = fields(304)
                            albumLabels(slotIndex) = fields(4)
                            albumGenres(slotIndex) = fields(134)
                            ' The stat pieces convert to Integer in the same way. A value with a
                            ' fraction is rounded, and a value outside the Integer range throws
                            ' OverflowException.
                            albumStat1(slotIndex) = fields(282)
                            albumStat2(slotIndex) = fields(274)
                            albumStat3(slotIndex) = fields(290)
                            albumStat4(slotIndex) = fields(298)
                            ' Exit For leaves as soon as one free slot is filled, so each record
                            ' takes exactly one slot. Without it, the same record would be copied
                            ' into every free slot that follows.
                            Exit For
                        End If
                    Next
                    ' Clearing fields drops the reference to this record's pieces before the next
                    ' record is split.
                    fields = Nothing
                End If
            Next

            ' The second album pass reads RecordStore indices 0 to 2000, the same rows that the
            ' chart 5 to 8 searches scan. Its entries go after every stored old record, because
            ' each scan passes all filled slots first. If all 35001 old records were stored, index
            ' 0 of this pass lands in slot 35001.
            For itemIndex = 0 To 2000
                ' ahn alone decides whether an index is copied. An empty or Nothing ahn drops the
                ' whole index, even if its other columns hold data. These values are copied
                ' directly, without splitting.
                If RecordStore.ahn(itemIndex) <> String.Empty Then
                    For slotIndex = 0 To 62000
                        If albumArtists(slotIndex) = Nothing Then
                            ' ahn goes to the artist slot and aib to the title slot. This is the
                            ' same pair, in the same order, that the chart 5 to 8 searches join
                            ' into their key.
                            albumArtists(slotIndex) = RecordStore.ahn(itemIndex)
                            albumTitles(slotIndex) = RecordStore.aib(itemIndex)
                            ' AlbumSalesTotal is copied as the album sales figure of the slot.
                            albumSales(slotIndex) = RecordStore.AlbumSalesTotal(itemIndex)
                            albumLabels(slotIndex) = RecordStore.aho(itemIndex)
                            albumGenres(slotIndex) = RecordStore.ahz(itemIndex)
                            albumStat1(slotIndex) = RecordStore.Chart5Weeks(itemIndex)
                            albumStat2(slotIndex) = RecordStore.Chart6Weeks(itemIndex)
                            albumStat3(slotIndex) = RecordStore.Chart7Weeks(itemIndex)
                            albumStat4(slotIndex) = RecordStore.Chart8Weeks(itemIndex)
                            Exit For
                        End If
                    Next
                End If
            Next


            ' Indices 0 to 60000 are read, so OldSingleRecords must hold at least 60001 entries.
            For itemIndex = 0 To 60000
                ' Empty and Nothing entries are skipped here just as in the album pass, so gaps in
                ' OldSingleRecords leave no gaps in the song slots.
                If RecordStore.OldSingleRecords(itemIndex) <> String.Empty Then
                    ' Song records are shorter than album records. The highest piece read is 188,
                    ' so 189 pieces, or 188 separators, are needed. A shorter record throws at the
                    ' first missing index and ends the method in Catch.
                    fields = RecordStore.OldSingleRecords(itemIndex).Split("#"c)
                    ' Slots are searched from 0 upward. This pass stores at most 60001 records, so
                    ' the search never gets near index 83000 here.
                    For slotIndex = 0 To 83000
                        ' The same free test applies as for albums. A record with an empty artist
                        ' at fields(2) leaves its slot free, and the next stored record overwrites
                        ' it.
                        If songArtists(slotIndex) = Nothing Then
                            ' Pieces 2 and 4 give the artist and label at the same places as in
                            ' album records. Title, sales, genre and the four stats come from
                            ' pieces 12, 188, 8 and 166, 158, 174, 182, all different from the
                            ' album layout.
                            songArtists(slotIndex) = fields(2)
                            songTitles(slotIndex) = fields(12)
                            ' fields(188) converts from String to Long implicitly. An empty or
                            ' non-numeric piece throws InvalidCastException and stops the rest of
                            ' the method, including the display.
                            songSales(slotIndex) = fields(188)
                            songLabels(slotIndex) = fields(4)
                            songGenres(slotIndex) = fields(8)
                            ' The four stat pieces become Integers on assignment, with the same
                            ' rounding and overflow rules as the album stats.
                            songStat1(slotIndex) = fields(166)
                            songStat2(slotIndex) = fields(158)
                            songStat3(slotIndex) = fields(174)
                            songStat4(slotIndex) = fields(182)
                            ' Exit For again limits each song record to one slot.
                            Exit For
                        End If
                    Next
                    fields = Nothing
                End If
            Next

            ' The second song pass covers indices 0 to 2000, the same rows that the chart 1 to 4
            ' searches scan. Its entries go after every stored old song.
            For itemIndex = 0 To 2000
                ' EventTitles is the column copied as the song artist. An empty or Nothing value skips the
                ' row.
                If RecordStore.EventTitles(itemIndex) <> String.Empty Then
                    ' Each search starts at slot 0. When all 60001 old songs were stored, this
                    ' pass therefore walks over at least 60001 filled slots before each write,
                    ' roughly 120 million tests for its 2001 indices.
                    For slotIndex = 0 To 83000
                        If songArtists(slotIndex) = Nothing Then
                            ' EventTitles lands in the artist slot and EventArtists in the title
                            ' slot, the order in which the chart 1 to 4 searches join them into
                            ' their key.
                            songArtists(slotIndex) = RecordStore.EventTitles(itemIndex)
                            songTitles(slotIndex) = RecordStore.EventArtists(itemIndex)
                            ' SongSalesTotal is copied as the song sales figure of the slot.
                            songSales(slotIndex) = RecordStore.SongSalesTotal(itemIndex)
                            ' EventOwners fills the label slot. It is also the column compared
                            ' with AccountCodes(0) when a song row's border is set.
                            songLabels(slotIndex) = RecordStore.EventOwners(itemIndex)
                            songGenres(slotIndex) = RecordStore.EventGenres(itemIndex)
                            songStat1(slotIndex) = RecordStore.Chart1Weeks(itemIndex)
                            songStat2(slotIndex) = RecordStore.Chart2Weeks(itemIndex)
                            songStat3(slotIndex) = RecordStore.Chart3Weeks(itemIndex)
                            songStat4(slotIndex) = RecordStore.Chart4Weeks(itemIndex)
                            Exit For
                        End If
                    Next
                End If
            Next

            ' _chartIndex picks one of eight branches. Charts 1 to 4 read the song-side columns
            ' and accept ten pages; charts 5 to 8 read the album-side columns and accept four. Any
            ' other value matches no Case, so nothing is cleared or written and the page keeps
            ' what it showed before.
            Select Case _chartIndex

                ' Chart 1 ranks on Chart1Figure, matched against Rankings and RankLabels. Each row shows
                ' Chart1Placing and Chart1PreviousPlacing in its first two columns, the range from afp to aft in its tooltips,
                ' and Chart1Weeks as weeks.
                Case 1
                    ' ClearChartRows runs before any new value is written. A position whose search
                    ' fails therefore shows what ClearChartRows leaves, not text from the previous
                    ' page or chart.
                    ClearChartRows()

                    ' Scroll value p, from 1 to 10, selects positions (p-1)*10 to (p-1)*10+9; for
                    ' example, 4 gives 30 to 39. A value outside 1 to 10, or one that is not a
                    ' whole number, matches none of the tests and leaves firstIndex at 0, so page
                    ' one is shown.
                    If SetScrollBar.Value = 1 Then
                        firstIndex = 0
                        lastIndex = 9
                    ElseIf SetScrollBar.Value = 2 Then
                        firstIndex = 10
                        lastIndex = 19
                    ElseIf SetScrollBar.Value = 3 Then
                        firstIndex = 20
                        lastIndex = 29
                    ElseIf SetScrollBar.Value = 4 Then
                        firstIndex = 30
                        lastIndex = 39
                    ElseIf SetScrollBar.Value = 5 Then
                        firstIndex = 40
                        lastIndex = 49
                    ElseIf SetScrollBar.Value = 6 Then
                        firstIndex = 50
                        lastIndex = 59
                    ElseIf SetScrollBar.Value = 7 Then
                        firstIndex = 60
                        lastIndex = 69
                    ElseIf SetScrollBar.Value = 8 Then
                        firstIndex = 70
                        lastIndex = 79
                    ElseIf SetScrollBar.Value = 9 Then
                        firstIndex = 80
                        lastIndex = 89
                    ElseIf SetScrollBar.Value = 10 Then
                        firstIndex = 90
                        ' The tenth page reads positions 90 to 99, so Rankings and RankLabels each
                        ' need at least 100 entries for every page to work.
                        lastIndex = 99
                    End If

                    ' The ten sales labels are filled from Rankings before any search runs, so
                    ' each position shows its figure even when no record matches. Position k reads
                    ' Rankings(firstIndex + k - 1), which is indices 10 to 19 on page 2. On a
                    ' match this figure also equals the row's Chart1Figure, since that equality is
                    ' part of the test.
                    Sales1Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex))
                    Sales2Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex + 1))
                    Sales3Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex + 2))
                    Sales4Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex + 3))
                    Sales5Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex + 4))
                    Sales6Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex + 5))
                    Sales7Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex + 6))
                    Sales8Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex + 7))
                    Sales9Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex + 8))
                    Sales10Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(firstIndex + 9))

                    ' Each of the ten searches starts again at row 0. None of them uses the row
                    ' where an earlier search matched.
                    row = 0
                    ' The test comes after the body, so rows 0 to 2000 are checked, 2001 rows in
                    ' all. Chart1Figure, EventTitles and EventArtists must therefore each hold at
                    ' least 2001 entries.
                    Do
                        ' A row matches only when its Chart1Figure equals the ranked value and its artist
                        ' joined to its title equals the stored label. Entries with equal values
                        ' are told apart by that second test. The join has no separator, so
                        ' RankLabels must be built by the same plain concatenation. A Nothing
                        ' artist or title joins as "". And evaluates both sides on every row. The
                        ' first matching row wins.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex) Then
                            ' The first name column's tooltip gets the whole EventTitles value, so
                            ' text cut to 42 characters below can still be read in full by
                            ' hovering. The second name column gets no such tooltip; it carries
                            ' the range text instead.
                            GetStatusLabel33.ToolTip = RecordStore.EventTitles(row)
                            ' The range text is a fixed prefix, then afp formatted by
                            ' FormatPlainNumber, then a fixed middle, then aft formatted the same
                            ' way. The same string is built three times, for the second name
                            ' column, the sales label and the label column, so a change to its
                            ' form has to be made in all three lines.
                            GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            ' GetStatusLabel13 to 22 form the placing column for positions 1 to
                            ' 10, so position k uses GetStatusLabel(12 + k). GetStatusLabel23 to
                            ' 32 hold the previous placing and 33 to 42 the first name column.
                            ' GetStatusLabel43 to 51 form the second name column for positions 1
                            ' to 9, with Artist10Label as its tenth cell.
                            GetStatusLabel13.Content = RecordStore.Chart1Placing(row)

                            ' A zero in Chart1PreviousPlacing is shown as a fixed text instead of the digit 0.
                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                ' The fixed text comes from StringDecoder.GetString with the same
                                ' argument for every chart and position, so every zero previous
                                ' placing shows the same wording.
                                GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel23.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            ' The test is > 42, so a 42-character value is shown whole and a
                            ' 43-character value loses its last character; Substring(0, 42) keeps
                            ' characters 0 to 41. If EventTitles(row) is Nothing, .Length throws
                            ' NullReferenceException and Catch ends the refresh.
                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel33.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel33.Content = RecordStore.EventTitles(row)
                            End If
                            ' EventArtists is cut the same way, so a 60-character value shows its
                            ' first 42 characters. Its cell's tooltip holds the range text, so the
                            ' cut-off part cannot be seen anywhere on the page.
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel43.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel43.Content = RecordStore.EventArtists(row)
                            End If
                            ' EventOwners is the label column. It is shown whole, with no length cap.
                            Labels1Label.Content = RecordStore.EventOwners(row)
                            ' Genre is shown whole, with no length cap, like the label column.
                            Genre1Label.Content = RecordStore.EventGenres(row)
                            ' Chart1Weeks is the same column that is copied into songStat1 above.
                            Weeks1Label.Content = RecordStore.Chart1Weeks(row)
                            ' The border is shown only when the row's EventOwners equals
                            ' AccountCodes(0), the first entry of that array. Collapsed hides the
                            ' border and frees its layout space. Both branches assign a value, so
                            ' a border made visible on an earlier page is reset when this position
                            ' matches.
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border1.Visibility = Windows.Visibility.Visible
                            Else
                                Border1.Visibility = Windows.Visibility.Collapsed
                            End If
                            ' Exit Do stops at the first match, so this position's cells are
                            ' written once and the rows after it are never compared.
                            Exit Do
                        End If
                        ' This is reached only while no match has been found. When row 2000 passes
                        ' without a match, the loop ends quietly. That row of the page then stays
                        ' blank, as ClearChartRows left it, and only its sales label above is set.
                        row += 1
                    Loop While row <= 2000

                    ' Position 2 reads index firstIndex + 1, so on page 5 it compares against
                    ' Rankings(41) and RankLabels(41). It writes GetStatusLabel14, 24, 34 and 44,
                    ' plus the number-2 sales, labels, genre, weeks and border controls.
                    row = 0
                    Do
                        ' When positions 1 and 2 hold the same figure and the same joined key,
                        ' both searches stop at the same lowest row, so the two positions show
                        ' identical data. Nothing marks a row as already used.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex + 1) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex + 1) Then
                            GetStatusLabel34.ToolTip = RecordStore.EventTitles(row)
                            ' Position 2's range text is built three times from the same afp and
                            ' aft values. Only the receiving controls differ: GetStatusLabel44,
                            ' Sales2Label and Labels2Label.
                            GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel14.Content = RecordStore.Chart1Placing(row)

                            ' A previous placing of 0 gets the fixed text. Every other value,
                            ' negative ones included, is shown as the stored number.
                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel24.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            ' The cut depends on character count only, not on the width of the
                            ' cell, so a wide cell still shows at most 42 characters.
                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel34.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel34.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel44.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel44.Content = RecordStore.EventArtists(row)
                            End If
                            Labels2Label.Content = RecordStore.EventOwners(row)
                            Genre2Label.Content = RecordStore.EventGenres(row)
                            ' Weeks2Label takes Chart1Weeks, the same column that the second song
                            ' pass copies into songStat1 for that index.
                            Weeks2Label.Content = RecordStore.Chart1Weeks(row)
                            ' EventOwners is compared as stored, so an owner that differs from
                            ' AccountCodes(0) only by a trailing space leaves Border2 collapsed.
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border2.Visibility = Windows.Visibility.Visible
                            Else
                                Border2.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 3 reads index firstIndex + 2, which on page 1 is Rankings(2) and
                    ' RankLabels(2). Its cells are GetStatusLabel15, 25, 35 and 45.
                    row = 0
                    Do
                        ' The key is joined with no separator, so artist AB with title C and
                        ' artist A with title BC both give ABC. Two such rows are told apart only
                        ' by Chart1Figure. If that is equal too, the lower row is shown for both.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex + 2) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex + 2) Then
                            GetStatusLabel35.ToolTip = RecordStore.EventTitles(row)
                            ' Hovering over GetStatusLabel45, Sales3Label or Labels3Label shows
                            ' the same range text. The sales label's content is the ranked figure,
                            ' but its tooltip is the range.
                            GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel15.Content = RecordStore.Chart1Placing(row)

                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel25.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            ' The cut keeps the first 42 characters, so a 45-character value here
                            ' shows characters 0 to 41 and drops the last three. The full text
                            ' stays in GetStatusLabel35's tooltip.
                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel35.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel35.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel45.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel45.Content = RecordStore.EventArtists(row)
                            End If
                            Labels3Label.Content = RecordStore.EventOwners(row)
                            Genre3Label.Content = RecordStore.EventGenres(row)
                            ' Chart1Weeks is placed as a raw value. FormatPlainNumber is applied
                            ' only to the sales figure and the two range numbers.
                            Weeks3Label.Content = RecordStore.Chart1Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border3.Visibility = Windows.Visibility.Visible
                            Else
                                Border3.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 4 reads index firstIndex + 3, for example 73 on page 8, and fills
                    ' GetStatusLabel16, 26, 36 and 46.
                    row = 0
                    Do
                        ' A row whose Chart1Figure matches but whose joined key differs is passed
                        ' over. A figure shared by several songs therefore still lands on the song
                        ' named in RankLabels at this index.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex + 3) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex + 3) Then
                            GetStatusLabel36.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel16.Content = RecordStore.Chart1Placing(row)

                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel26.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            ' The two name cuts are independent. A short title with a long artist
                            ' shows the title whole and the artist cut at 42 characters.
                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel36.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel36.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel46.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel46.Content = RecordStore.EventArtists(row)
                            End If
                            Labels4Label.Content = RecordStore.EventOwners(row)
                            Genre4Label.Content = RecordStore.EventGenres(row)
                            Weeks4Label.Content = RecordStore.Chart1Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border4.Visibility = Windows.Visibility.Visible
                            Else
                                Border4.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 5 reads index firstIndex + 4, which on page 10 is 94. It fills
                    ' GetStatusLabel17, 27, 37 and 47.
                    row = 0
                    Do
                        ' When no row from 0 to 2000 matches, the loop ends with row at 2001. The
                        ' next search sets it back to 0 before reading with it.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex + 4) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex + 4) Then
                            GetStatusLabel37.ToolTip = RecordStore.EventTitles(row)
                            ' The prefix and middle come from StringDecoder.GetString with the
                            ' same two arguments in every chart and position; only the two
                            ' formatted numbers change from row to row.
                            GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel17.Content = RecordStore.Chart1Placing(row)

                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel27.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel37.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel37.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel47.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel47.Content = RecordStore.EventArtists(row)
                            End If
                            Labels5Label.Content = RecordStore.EventOwners(row)
                            Genre5Label.Content = RecordStore.EventGenres(row)
                            Weeks5Label.Content = RecordStore.Chart1Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border5.Visibility = Windows.Visibility.Visible
                            Else
                                Border5.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 6 reads index firstIndex + 5, for example 25 on page 3, and fills
                    ' GetStatusLabel18, 28, 38 and 48.
                    row = 0
                    Do
                        ' When a position has no match, this test runs 2001 times. A page with ten
                        ' unmatched positions makes 20010 tests in one refresh.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex + 5) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex + 5) Then
                            GetStatusLabel38.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            ' Chart1Placing goes into Content as a value, so the label shows its
                            ' default text form. Unlike the sales figure, no formatting helper is
                            ' applied.
                            GetStatusLabel18.Content = RecordStore.Chart1Placing(row)

                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel28.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel38.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel38.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel48.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel48.Content = RecordStore.EventArtists(row)
                            End If
                            Labels6Label.Content = RecordStore.EventOwners(row)
                            Genre6Label.Content = RecordStore.EventGenres(row)
                            Weeks6Label.Content = RecordStore.Chart1Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border6.Visibility = Windows.Visibility.Visible
                            Else
                                Border6.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 7 reads index firstIndex + 6, which on page 2 is Rankings(16) and
                    ' RankLabels(16). Its cells are GetStatusLabel19, 29, 39 and 49.
                    row = 0
                    Do
                        ' The figure and the key for a position come from the same index of
                        ' Rankings and RankLabels, so the two arrays have to stay in step.
                        ' Reordering one without the other makes positions find the wrong row or
                        ' none.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex + 6) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex + 6) Then
                            GetStatusLabel39.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel19.Content = RecordStore.Chart1Placing(row)

                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel29.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            ' A title of 43 characters or more is cut here, and the first name
                            ' column's tooltip, set above from the same row, keeps the uncut text.
                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel39.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel39.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel49.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel49.Content = RecordStore.EventArtists(row)
                            End If
                            Labels7Label.Content = RecordStore.EventOwners(row)
                            Genre7Label.Content = RecordStore.EventGenres(row)
                            Weeks7Label.Content = RecordStore.Chart1Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border7.Visibility = Windows.Visibility.Visible
                            Else
                                Border7.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 8 reads index firstIndex + 7, for example 57 on page 6, and fills
                    ' GetStatusLabel20, 30, 40 and 50.
                    row = 0
                    Do
                        ' Rows are scanned by RecordStore index, not by rank, so the cost depends
                        ' on where the row sits. A match at row 1500 takes 1501 tests.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex + 7) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex + 7) Then
                            GetStatusLabel40.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel20.Content = RecordStore.Chart1Placing(row)

                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel30.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            ' A value of exactly 42 characters fails the > 42 test and is assigned
                            ' whole, which shows the same text the cut would.
                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel40.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel40.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel50.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel50.Content = RecordStore.EventArtists(row)
                            End If
                            Labels8Label.Content = RecordStore.EventOwners(row)
                            Genre8Label.Content = RecordStore.EventGenres(row)
                            Weeks8Label.Content = RecordStore.Chart1Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border8.Visibility = Windows.Visibility.Visible
                            Else
                                Border8.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 9 reads index firstIndex + 8, which on page 9 is 88. It fills
                    ' GetStatusLabel21, 31, 41 and 51.
                    row = 0
                    Do
                        ' Only the figure and the joined key decide the match. Label, genre,
                        ' placings and weeks are read after the match and never affect which row
                        ' is chosen.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex + 8) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex + 8) Then
                            GetStatusLabel41.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel21.Content = RecordStore.Chart1Placing(row)

                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel31.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel41.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel41.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel51.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel51.Content = RecordStore.EventArtists(row)
                            End If
                            Labels9Label.Content = RecordStore.EventOwners(row)
                            Genre9Label.Content = RecordStore.EventGenres(row)
                            Weeks9Label.Content = RecordStore.Chart1Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border9.Visibility = Windows.Visibility.Visible
                            Else
                                Border9.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 10 reads index firstIndex + 9, the last index of the page, for
                    ' example 99 on page 10.
                    row = 0
                    Do
                        ' For the tenth position, Artist10Label, not a GetStatusLabel, receives
                        ' the second-name text and the range tooltip. GetStatusLabel42 keeps the
                        ' first name and its full-text tooltip.
                        If RecordStore.Chart1Figure(row) = Rankings(firstIndex + 9) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = RankLabels(firstIndex + 9) Then
                            GetStatusLabel42.ToolTip = RecordStore.EventTitles(row)
                            ' This is the only position whose range tooltip goes to a control
                            ' outside the GetStatusLabel numbering. A change to the tooltip layout
                            ' has to cover Artist10Label as well.
                            Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel22.Content = RecordStore.Chart1Placing(row)

                            If RecordStore.Chart1PreviousPlacing(row) = 0 Then
                                GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel32.Content = RecordStore.Chart1PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel42.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel42.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                Artist10Label.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                Artist10Label.Content = RecordStore.EventArtists(row)
                            End If
                            Labels10Label.Content = RecordStore.EventOwners(row)
                            Genre10Label.Content = RecordStore.EventGenres(row)
                            Weeks10Label.Content = RecordStore.Chart1Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border10.Visibility = Windows.Visibility.Visible
                            Else
                                Border10.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                ' Chart 2 ranks on Chart2Figure, matched against _sortKeys and _sortLabels. It shows Chart2Placing
                ' and Chart2PreviousPlacing in the first two columns and Chart2Weeks as weeks, the column copied into
                ' songStat2. Its range tooltip reads afp and aft, the same columns chart 1 reads.
                Case 2
                    ' Chart 2 clears the rows first, as chart 1 does, so after a chart switch no
                    ' cell from the earlier chart remains in a position whose search fails.
                    ClearChartRows()

                    ' Chart 2 uses the same ten-step table as chart 1. Value p picks positions
                    ' (p-1)*10 to (p-1)*10+9, so page 7 gives 60 to 69, and any other value falls
                    ' back to 0 to 9.
                    If SetScrollBar.Value = 1 Then
                        firstIndex = 0
                        lastIndex = 9
                    ElseIf SetScrollBar.Value = 2 Then
                        firstIndex = 10
                        lastIndex = 19
                    ElseIf SetScrollBar.Value = 3 Then
                        firstIndex = 20
                        lastIndex = 29
                    ElseIf SetScrollBar.Value = 4 Then
                        firstIndex = 30
                        lastIndex = 39
                    ElseIf SetScrollBar.Value = 5 Then
                        firstIndex = 40
                        lastIndex = 49
                    ElseIf SetScrollBar.Value = 6 Then
                        firstIndex = 50
                        lastIndex = 59
                    ElseIf SetScrollBar.Value = 7 Then
                        firstIndex = 60
                        lastIndex = 69
                    ElseIf SetScrollBar.Value = 8 Then
                        firstIndex = 70
                        lastIndex = 79
                    ElseIf SetScrollBar.Value = 9 Then
                        firstIndex = 80
                        lastIndex = 89
                    ElseIf SetScrollBar.Value = 10 Then
                        firstIndex = 90
                        lastIndex = 99
                    End If

                    ' The sales column reads _sortKeys, which holds the figures for chart 2, while
                    ' _sortLabels holds the joined keys. Position k reads _sortKeys(firstIndex + k
                    ' - 1), which is indices 30 to 39 on page 4. Page 10 needs at least 100
                    ' entries in both arrays.
                    Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex))
                    Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex + 1))
                    Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex + 2))
                    Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex + 3))
                    Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex + 4))
                    Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex + 5))
                    Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex + 6))
                    Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex + 7))
                    Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex + 8))
                    Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(firstIndex + 9))

                    ' Chart 2 searches compare Chart2Figure, so a row that matched a chart 1
                    ' position can match a different chart 2 position, or none.
                    row = 0
                    ' The test follows the body, so rows 0 to 2000 are tried. Chart2Figure must
                    ' therefore hold at least 2001 entries, like the shared EventTitles and
                    ' EventArtists columns.
                    Do
                        ' The match rule is the same as for chart 1. Chart2Figure must equal the ranked
                        ' value, and artist joined to title with no separator must equal
                        ' _sortLabels at the same position.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex) Then
                            ' The song-side name columns are shared by charts 1 to 4. Only the
                            ' figure, placing, previous placing and weeks columns differ from the
                            ' chart 1 branch; titles, artists, owners and genres show the same
                            ' values for a given row.
                            GetStatusLabel33.ToolTip = RecordStore.EventTitles(row)
                            ' The range tooltip reads afp and aft, the same columns as chart 1, so
                            ' it does not change when only the chart changes.
                            GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel13.Content = RecordStore.Chart2Placing(row)

                            ' A zero in Chart2PreviousPlacing is shown as the fixed text, as Chart1PreviousPlacing is for chart 1.
                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel23.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            ' The 42-character cut here matches chart 1, so a song shows the same
                            ' shortened name in both charts.
                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel33.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel33.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel43.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel43.Content = RecordStore.EventArtists(row)
                            End If
                            Labels1Label.Content = RecordStore.EventOwners(row)
                            Genre1Label.Content = RecordStore.EventGenres(row)
                            ' Chart2Weeks is the column copied into songStat2 above.
                            Weeks1Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border1.Visibility = Windows.Visibility.Visible
                            Else
                                Border1.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 2 of chart 2 reads _sortKeys and _sortLabels at firstIndex + 1, for
                    ' example 11 on page 2, and fills GetStatusLabel14, 24, 34 and 44.
                    row = 0
                    Do
                        ' A Nothing entry in _sortLabels compares equal to an empty joined key. A
                        ' row whose EventTitles and EventArtists are both empty or Nothing can
                        ' therefore fill this position when its Chart2Figure agrees.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex + 1) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex + 1) Then
                            GetStatusLabel34.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel14.Content = RecordStore.Chart2Placing(row)

                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel24.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel34.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel34.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel44.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel44.Content = RecordStore.EventArtists(row)
                            End If
                            Labels2Label.Content = RecordStore.EventOwners(row)
                            Genre2Label.Content = RecordStore.EventGenres(row)
                            Weeks2Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border2.Visibility = Windows.Visibility.Visible
                            Else
                                Border2.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 3 reads index firstIndex + 2, for example 62 on page 7, and fills
                    ' GetStatusLabel15, 25, 35 and 45.
                    row = 0
                    Do
                        ' Whenever this test passes, Sales3Label, already set from _sortKeys,
                        ' equals this row's Chart2Figure, since that equality is part of the
                        ' match.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex + 2) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex + 2) Then
                            GetStatusLabel35.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel15.Content = RecordStore.Chart2Placing(row)

                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel25.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel35.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel35.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel45.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel45.Content = RecordStore.EventArtists(row)
                            End If
                            Labels3Label.Content = RecordStore.EventOwners(row)
                            Genre3Label.Content = RecordStore.EventGenres(row)
                            Weeks3Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border3.Visibility = Windows.Visibility.Visible
                            Else
                                Border3.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 4 reads index firstIndex + 3, for example 3 on page 1, and fills
                    ' GetStatusLabel16, 26, 36 and 46.
                    row = 0
                    Do
                        ' Once this position matches, Exit Do leaves the loop, so later rows with
                        ' the same figure and key are never looked at for position 4.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex + 3) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex + 3) Then
                            GetStatusLabel36.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel16.Content = RecordStore.Chart2Placing(row)

                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel26.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel36.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel36.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel46.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel46.Content = RecordStore.EventArtists(row)
                            End If
                            Labels4Label.Content = RecordStore.EventOwners(row)
                            Genre4Label.Content = RecordStore.EventGenres(row)
                            Weeks4Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border4.Visibility = Windows.Visibility.Visible
                            Else
                                Border4.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 5 reads index firstIndex + 4, for example 84 on page 9, and fills
                    ' GetStatusLabel17, 27, 37 and 47.
                    row = 0
                    Do
                        ' All writes for this position sit inside the matched branch, so a failed
                        ' search changes none of its name cells, tooltips or border. Only
                        ' Sales5Label has been set by then.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex + 4) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex + 4) Then
                            GetStatusLabel37.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel17.Content = RecordStore.Chart2Placing(row)

                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel27.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel37.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel37.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel47.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel47.Content = RecordStore.EventArtists(row)
                            End If
                            Labels5Label.Content = RecordStore.EventOwners(row)
                            Genre5Label.Content = RecordStore.EventGenres(row)
                            Weeks5Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border5.Visibility = Windows.Visibility.Visible
                            Else
                                Border5.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 6 reads index firstIndex + 5, for example 45 on page 5, and fills
                    ' GetStatusLabel18, 28, 38 and 48.
                    row = 0
                    Do
                        ' A zero figure in _sortKeys still needs a row with Chart2Figure equal to
                        ' zero and the same key. The figure alone never fills the position.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex + 5) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex + 5) Then
                            GetStatusLabel38.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel18.Content = RecordStore.Chart2Placing(row)

                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel28.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel38.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel38.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel48.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel48.Content = RecordStore.EventArtists(row)
                            End If
                            Labels6Label.Content = RecordStore.EventOwners(row)
                            Genre6Label.Content = RecordStore.EventGenres(row)
                            Weeks6Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border6.Visibility = Windows.Visibility.Visible
                            Else
                                Border6.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 7 reads index firstIndex + 6, for example 96 on page 10, and fills
                    ' GetStatusLabel19, 29, 39 and 49.
                    row = 0
                    Do
                        ' This search is independent of the ones above. A row that filled position
                        ' 6 can fill this one too, when _sortKeys and _sortLabels hold the same
                        ' pair at both indexes.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex + 6) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex + 6) Then
                            GetStatusLabel39.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel19.Content = RecordStore.Chart2Placing(row)

                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel29.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel39.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel39.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel49.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel49.Content = RecordStore.EventArtists(row)
                            End If
                            Labels7Label.Content = RecordStore.EventOwners(row)
                            Genre7Label.Content = RecordStore.EventGenres(row)
                            Weeks7Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border7.Visibility = Windows.Visibility.Visible
                            Else
                                Border7.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 8 reads index firstIndex + 7, for example 17 on page 2, and fills
                    ' GetStatusLabel20, 30, 40 and 50.
                    row = 0
                    Do
                        ' With up to 2001 rows per search and ten searches, one chart 2 page can
                        ' join EventTitles to EventArtists up to 20010 times just to build keys.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex + 7) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex + 7) Then
                            GetStatusLabel40.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel20.Content = RecordStore.Chart2Placing(row)

                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel30.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel40.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel40.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel50.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel50.Content = RecordStore.EventArtists(row)
                            End If
                            Labels8Label.Content = RecordStore.EventOwners(row)
                            Genre8Label.Content = RecordStore.EventGenres(row)
                            Weeks8Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border8.Visibility = Windows.Visibility.Visible
                            Else
                                Border8.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 9 reads index firstIndex + 8, for example 28 on page 3, and fills
                    ' GetStatusLabel21, 31, 41 and 51.
                    row = 0
                    Do
                        ' The range tooltip here reads afp and aft, as chart 1 does, so a song
                        ' that appears in both charts shows the same range in both.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex + 8) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex + 8) Then
                            GetStatusLabel41.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel21.Content = RecordStore.Chart2Placing(row)

                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel31.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel41.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel41.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel51.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel51.Content = RecordStore.EventArtists(row)
                            End If
                            Labels9Label.Content = RecordStore.EventOwners(row)
                            Genre9Label.Content = RecordStore.EventGenres(row)
                            Weeks9Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border9.Visibility = Windows.Visibility.Visible
                            Else
                                Border9.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 10 reads index firstIndex + 9, for example 59 on page 6, and fills
                    ' GetStatusLabel22, 32 and 42 plus Artist10Label.
                    row = 0
                    Do
                        ' If EventTitles(row) on the matched row is Nothing, the .Length test
                        ' below throws after the tooltips and placings are written. This position
                        ' is then left half filled, and Catch logs the error.
                        If RecordStore.Chart2Figure(row) = _sortKeys(firstIndex + 9) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _sortLabels(firstIndex + 9) Then
                            GetStatusLabel42.ToolTip = RecordStore.EventTitles(row)
                            Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afp(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.aft(row))
                            GetStatusLabel22.Content = RecordStore.Chart2Placing(row)

                            If RecordStore.Chart2PreviousPlacing(row) = 0 Then
                                GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel32.Content = RecordStore.Chart2PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel42.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel42.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                Artist10Label.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                Artist10Label.Content = RecordStore.EventArtists(row)
                            End If
                            Labels10Label.Content = RecordStore.EventOwners(row)
                            Genre10Label.Content = RecordStore.EventGenres(row)
                            Weeks10Label.Content = RecordStore.Chart2Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border10.Visibility = Windows.Visibility.Visible
                            Else
                                Border10.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                ' Chart 3 ranks on Chart3Figure, matched against _fifthValues and _fifthKeys. Its range
                ' tooltip reads afr and afv, its first two columns show Chart3Placing and Chart3PreviousPlacing, and it shows
                ' Chart3Weeks as weeks, the column copied into songStat3.
                Case 3
                    ' Chart 3 clears the rows before writing, so values from the previously shown
                    ' chart do not remain in positions whose search fails.
                    ClearChartRows()

                    ' Chart 3 uses the same ten-step paging as charts 1 and 2. Page 3 gives
                    ' positions 20 to 29, and a value that matches no test gives 0 to 9.
                    If SetScrollBar.Value = 1 Then
                        firstIndex = 0
                        lastIndex = 9
                    ElseIf SetScrollBar.Value = 2 Then
                        firstIndex = 10
                        lastIndex = 19
                    ElseIf SetScrollBar.Value = 3 Then
                        firstIndex = 20
                        lastIndex = 29
                    ElseIf SetScrollBar.Value = 4 Then
                        firstIndex = 30
                        lastIndex = 39
                    ElseIf SetScrollBar.Value = 5 Then
                        firstIndex = 40
                        lastIndex = 49
                    ElseIf SetScrollBar.Value = 6 Then
                        firstIndex = 50
                        lastIndex = 59
                    ElseIf SetScrollBar.Value = 7 Then
                        firstIndex = 60
                        lastIndex = 69
                    ElseIf SetScrollBar.Value = 8 Then
                        firstIndex = 70
                        lastIndex = 79
                    ElseIf SetScrollBar.Value = 9 Then
                        firstIndex = 80
                        lastIndex = 89
                    ElseIf SetScrollBar.Value = 10 Then
                        firstIndex = 90
                        lastIndex = 99
                    End If

                    ' The sales column reads _fifthValues, paired index by index with _fifthKeys.
                    ' Position k reads _fifthValues(firstIndex + k - 1), so page 8 shows indices
                    ' 70 to 79.
                    Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex))
                    Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex + 1))
                    Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex + 2))
                    Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex + 3))
                    Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex + 4))
                    Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex + 5))
                    Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex + 6))
                    Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex + 7))
                    Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex + 8))
                    Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(firstIndex + 9))

                    ' Chart 3 compares Chart3Figure over rows 0 to 2000, so that column needs at
                    ' least 2001 entries, like the other figure columns.
                    row = 0
                    Do
                        ' Match on Chart3Figure and on artist joined to title against _fifthKeys. The first
                        ' match in rows 0 to 2000 wins.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex) Then
                            ' Besides the chart 3 columns, the source of the range tooltip is what
                            ' differs: it is built from afr and afv of the matched row instead of
                            ' afp and aft.
                            GetStatusLabel33.ToolTip = RecordStore.EventTitles(row)
                            ' The same prefix and middle text surround the two numbers as in
                            ' charts 1 and 2, so only the values tell the ranges apart.
                            GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            ' Chart3Placing fills the placing column and is shown as stored; only
                            ' the previous placing has a special case for zero.
                            GetStatusLabel13.Content = RecordStore.Chart3Placing(row)

                            ' A zero in Chart3PreviousPlacing is shown as the fixed text.
                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel23.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            ' Song names are cut at 42 characters in chart 3 just as in charts 1
                            ' and 2.
                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel33.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel33.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel43.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel43.Content = RecordStore.EventArtists(row)
                            End If
                            Labels1Label.Content = RecordStore.EventOwners(row)
                            Genre1Label.Content = RecordStore.EventGenres(row)
                            ' Chart3Weeks is the column copied into songStat3 above.
                            Weeks1Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border1.Visibility = Windows.Visibility.Visible
                            Else
                                Border1.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 2 reads index firstIndex + 1, for example 21 on page 3, and fills
                    ' GetStatusLabel14, 24, 34 and 44.
                    row = 0
                    Do
                        ' The key is joined as EventTitles then EventArtists, as in charts 1 and
                        ' 2, so _fifthKeys has to be built in that order. A key built the other
                        ' way round matches only rows where the swap happens to give the same
                        ' text.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex + 1) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex + 1) Then
                            GetStatusLabel34.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            GetStatusLabel14.Content = RecordStore.Chart3Placing(row)

                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel24.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel34.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel34.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel44.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel44.Content = RecordStore.EventArtists(row)
                            End If
                            Labels2Label.Content = RecordStore.EventOwners(row)
                            Genre2Label.Content = RecordStore.EventGenres(row)
                            Weeks2Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border2.Visibility = Windows.Visibility.Visible
                            Else
                                Border2.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 3 reads index firstIndex + 2, for example 42 on page 5, and fills
                    ' GetStatusLabel15, 25, 35 and 45.
                    row = 0
                    Do
                        ' A row that passes the figure test but spells the title or artist
                        ' differently is skipped. The joined text has to equal _fifthKeys exactly.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex + 2) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex + 2) Then
                            GetStatusLabel35.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            GetStatusLabel15.Content = RecordStore.Chart3Placing(row)

                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel25.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel35.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel35.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel45.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel45.Content = RecordStore.EventArtists(row)
                            End If
                            Labels3Label.Content = RecordStore.EventOwners(row)
                            Genre3Label.Content = RecordStore.EventGenres(row)
                            Weeks3Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border3.Visibility = Windows.Visibility.Visible
                            Else
                                Border3.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 4 reads index firstIndex + 3, for example 93 on page 10, and fills
                    ' GetStatusLabel16, 26, 36 and 46.
                    row = 0
                    Do
                        ' Rows past 2000 are never searched, so a song stored at a higher
                        ' RecordStore index cannot fill this position even when its figure is
                        ' ranked here.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex + 3) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex + 3) Then
                            GetStatusLabel36.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            GetStatusLabel16.Content = RecordStore.Chart3Placing(row)

                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel26.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel36.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel36.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel46.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel46.Content = RecordStore.EventArtists(row)
                            End If
                            Labels4Label.Content = RecordStore.EventOwners(row)
                            Genre4Label.Content = RecordStore.EventGenres(row)
                            Weeks4Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border4.Visibility = Windows.Visibility.Visible
                            Else
                                Border4.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 5 reads index firstIndex + 4, for example 4 on page 1, and fills
                    ' GetStatusLabel17, 27, 37 and 47.
                    row = 0
                    Do
                        ' Each test builds a new string from the two name columns, so a search
                        ' that runs to row 2000 makes 2001 joined strings for this one position.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex + 4) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex + 4) Then
                            GetStatusLabel37.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            GetStatusLabel17.Content = RecordStore.Chart3Placing(row)

                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel27.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel37.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel37.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel47.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel47.Content = RecordStore.EventArtists(row)
                            End If
                            Labels5Label.Content = RecordStore.EventOwners(row)
                            Genre5Label.Content = RecordStore.EventGenres(row)
                            Weeks5Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border5.Visibility = Windows.Visibility.Visible
                            Else
                                Border5.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 6 reads index firstIndex + 5, for example 55 on page 6, and fills
                    ' GetStatusLabel18, 28, 38 and 48.
                    row = 0
                    Do
                        ' The position takes its cells from the first qualifying row only. Exit Do
                        ' below keeps a later row with the same pair from overwriting them.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex + 5) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex + 5) Then
                            GetStatusLabel38.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            GetStatusLabel18.Content = RecordStore.Chart3Placing(row)

                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel28.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel38.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel38.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel48.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel48.Content = RecordStore.EventArtists(row)
                            End If
                            Labels6Label.Content = RecordStore.EventOwners(row)
                            Genre6Label.Content = RecordStore.EventGenres(row)
                            Weeks6Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border6.Visibility = Windows.Visibility.Visible
                            Else
                                Border6.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 7 reads index firstIndex + 6, for example 66 on page 7, and fills
                    ' GetStatusLabel19, 29, 39 and 49.
                    row = 0
                    Do
                        ' _fifthValues and _fifthKeys are read at the same index. Shifting one
                        ' array by one place would pair each figure with the next position's key
                        ' and leave positions unmatched.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex + 6) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex + 6) Then
                            GetStatusLabel39.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            GetStatusLabel19.Content = RecordStore.Chart3Placing(row)

                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel29.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel39.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel39.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel49.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel49.Content = RecordStore.EventArtists(row)
                            End If
                            Labels7Label.Content = RecordStore.EventOwners(row)
                            Genre7Label.Content = RecordStore.EventGenres(row)
                            Weeks7Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border7.Visibility = Windows.Visibility.Visible
                            Else
                                Border7.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 8 reads index firstIndex + 7, for example 77 on page 8, and fills
                    ' GetStatusLabel20, 30, 40 and 50.
                    row = 0
                    Do
                        ' The afr and afv range text is built three times for this position, on
                        ' GetStatusLabel50, Sales8Label and Labels8Label, so all three show the
                        ' same tooltip.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex + 7) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex + 7) Then
                            GetStatusLabel40.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            GetStatusLabel20.Content = RecordStore.Chart3Placing(row)

                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel30.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel40.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel40.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel50.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel50.Content = RecordStore.EventArtists(row)
                            End If
                            Labels8Label.Content = RecordStore.EventOwners(row)
                            Genre8Label.Content = RecordStore.EventGenres(row)
                            Weeks8Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border8.Visibility = Windows.Visibility.Visible
                            Else
                                Border8.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 9 reads index firstIndex + 8, for example 88 on page 9, and fills
                    ' GetStatusLabel21, 31, 41 and 51.
                    row = 0
                    Do
                        ' Rows are tried from 0 upward. If a song is at rows 10 and 900 with the
                        ' same figure and key, row 10's placings and weeks are shown.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex + 8) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex + 8) Then
                            GetStatusLabel41.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            GetStatusLabel21.Content = RecordStore.Chart3Placing(row)

                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel31.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel41.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel41.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel51.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel51.Content = RecordStore.EventArtists(row)
                            End If
                            Labels9Label.Content = RecordStore.EventOwners(row)
                            Genre9Label.Content = RecordStore.EventGenres(row)
                            Weeks9Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border9.Visibility = Windows.Visibility.Visible
                            Else
                                Border9.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 10 reads index firstIndex + 9, for example 9 on page 1, and fills
                    ' GetStatusLabel22, 32 and 42 plus Artist10Label.
                    row = 0
                    Do
                        ' For this position, GetStatusLabel42 holds the first name column and
                        ' Artist10Label the second. Artist10Label also carries the afr and afv
                        ' range tooltip.
                        If RecordStore.Chart3Figure(row) = _fifthValues(firstIndex + 9) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _fifthKeys(firstIndex + 9) Then
                            GetStatusLabel42.ToolTip = RecordStore.EventTitles(row)
                            Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(row))
                            GetStatusLabel22.Content = RecordStore.Chart3Placing(row)

                            If RecordStore.Chart3PreviousPlacing(row) = 0 Then
                                GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel32.Content = RecordStore.Chart3PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel42.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel42.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                Artist10Label.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                Artist10Label.Content = RecordStore.EventArtists(row)
                            End If
                            Labels10Label.Content = RecordStore.EventOwners(row)
                            Genre10Label.Content = RecordStore.EventGenres(row)
                            Weeks10Label.Content = RecordStore.Chart3Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border10.Visibility = Windows.Visibility.Visible
                            Else
                                Border10.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                ' Chart 4 ranks on Chart4Figure, matched against _seventhValues and _seventhKeys. Its range
                ' tooltip reads afs and afw, its first two columns show Chart4Placing and Chart4PreviousPlacing, and it shows
                ' Chart4Weeks as weeks, the column copied into songStat4.
                Case 4
                    ' Chart 4 clears the page and then fills it from the chart 4 columns. Like
                    ' charts 1 to 3, it reads the song-side name, owner and genre columns.
                    ClearChartRows()

                    ' Chart 4 uses the same ten-step paging. Page 9 gives positions 80 to 89, and
                    ' a value that matches no test gives 0 to 9.
                    If SetScrollBar.Value = 1 Then
                        firstIndex = 0
                        lastIndex = 9
                    ElseIf SetScrollBar.Value = 2 Then
                        firstIndex = 10
                        lastIndex = 19
                    ElseIf SetScrollBar.Value = 3 Then
                        firstIndex = 20
                        lastIndex = 29
                    ElseIf SetScrollBar.Value = 4 Then
                        firstIndex = 30
                        lastIndex = 39
                    ElseIf SetScrollBar.Value = 5 Then
                        firstIndex = 40
                        lastIndex = 49
                    ElseIf SetScrollBar.Value = 6 Then
                        firstIndex = 50
                        lastIndex = 59
                    ElseIf SetScrollBar.Value = 7 Then
                        firstIndex = 60
                        lastIndex = 69
                    ElseIf SetScrollBar.Value = 8 Then
                        firstIndex = 70
                        lastIndex = 79
                    ElseIf SetScrollBar.Value = 9 Then
                        firstIndex = 80
                        lastIndex = 89
                    ElseIf SetScrollBar.Value = 10 Then
                        firstIndex = 90
                        lastIndex = 99
                    End If

                    ' _seventhValues gives the figures and _seventhKeys the joined keys for chart
                    ' 4. Position k reads index firstIndex + k - 1, so page 6 reads indices 50 to
                    ' 59 of both arrays.
                    Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex))
                    Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex + 1))
                    Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex + 2))
                    Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex + 3))
                    Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex + 4))
                    Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex + 5))
                    Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex + 6))
                    Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex + 7))
                    Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex + 8))
                    Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(firstIndex + 9))

                    ' row starts at 0 for the first chart 4 search, and every later search resets
                    ' it again.
                    row = 0
                    Do
                        ' Match on Chart4Figure and on artist joined to title against _seventhKeys. The
                        ' first match in rows 0 to 2000 wins.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex) Then
                            ' The range tooltip for chart 4 is built from afs and afw. Charts 1
                            ' and 2 use afp and aft and chart 3 uses afr and afv, so the same song
                            ' can show a different range in each of these charts.
                            GetStatusLabel33.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel13.Content = RecordStore.Chart4Placing(row)

                            ' A zero in Chart4PreviousPlacing is shown as the fixed text.
                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel23.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            ' Chart 4 cuts names at 42 characters like the other song charts, and
                            ' the first name column's tooltip keeps the uncut EventTitles text.
                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel33.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel33.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel43.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel43.Content = RecordStore.EventArtists(row)
                            End If
                            Labels1Label.Content = RecordStore.EventOwners(row)
                            Genre1Label.Content = RecordStore.EventGenres(row)
                            ' Chart4Weeks is the column copied into songStat4 above.
                            Weeks1Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border1.Visibility = Windows.Visibility.Visible
                            Else
                                Border1.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 2 reads index firstIndex + 1, for example 1 on page 1, and fills
                    ' GetStatusLabel14, 24, 34 and 44.
                    row = 0
                    Do
                        ' This search ignores where position 1 matched; both scan from row 0, so
                        ' one row can serve both positions if the two indexes hold the same pair.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex + 1) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex + 1) Then
                            GetStatusLabel34.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel14.Content = RecordStore.Chart4Placing(row)

                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel24.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel34.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel34.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel44.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel44.Content = RecordStore.EventArtists(row)
                            End If
                            Labels2Label.Content = RecordStore.EventOwners(row)
                            Genre2Label.Content = RecordStore.EventGenres(row)
                            Weeks2Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border2.Visibility = Windows.Visibility.Visible
                            Else
                                Border2.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 3 reads index firstIndex + 2, for example 12 on page 2, and fills
                    ' GetStatusLabel15, 25, 35 and 45.
                    row = 0
                    Do
                        ' Passing this test also means that Sales3Label, set from _seventhValues,
                        ' agrees with this row's Chart4Figure.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex + 2) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex + 2) Then
                            GetStatusLabel35.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel15.Content = RecordStore.Chart4Placing(row)

                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel25.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel35.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel35.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel45.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel45.Content = RecordStore.EventArtists(row)
                            End If
                            Labels3Label.Content = RecordStore.EventOwners(row)
                            Genre3Label.Content = RecordStore.EventGenres(row)
                            Weeks3Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border3.Visibility = Windows.Visibility.Visible
                            Else
                                Border3.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 4 reads index firstIndex + 3, for example 23 on page 3, and fills
                    ' GetStatusLabel16, 26, 36 and 46.
                    row = 0
                    Do
                        ' Only the two name columns are cut to 42 characters; owner and genre are
                        ' copied whole into their cells.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex + 3) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex + 3) Then
                            GetStatusLabel36.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel16.Content = RecordStore.Chart4Placing(row)

                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel26.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel36.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel36.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel46.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel46.Content = RecordStore.EventArtists(row)
                            End If
                            Labels4Label.Content = RecordStore.EventOwners(row)
                            Genre4Label.Content = RecordStore.EventGenres(row)
                            Weeks4Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border4.Visibility = Windows.Visibility.Visible
                            Else
                                Border4.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 5 reads index firstIndex + 4, for example 34 on page 4, and fills
                    ' GetStatusLabel17, 27, 37 and 47.
                    row = 0
                    Do
                        ' A position with no match costs all 2001 tests and leaves its name cells,
                        ' tooltips and border as ClearChartRows set them.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex + 4) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex + 4) Then
                            GetStatusLabel37.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel17.Content = RecordStore.Chart4Placing(row)

                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel27.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel37.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel37.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel47.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel47.Content = RecordStore.EventArtists(row)
                            End If
                            Labels5Label.Content = RecordStore.EventOwners(row)
                            Genre5Label.Content = RecordStore.EventGenres(row)
                            Weeks5Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border5.Visibility = Windows.Visibility.Visible
                            Else
                                Border5.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 6 reads index firstIndex + 5, for example 45 on page 5, and fills
                    ' GetStatusLabel18, 28, 38 and 48.
                    row = 0
                    Do
                        ' A Nothing entry in _seventhKeys equals an empty joined key. A row with
                        ' both name columns empty or Nothing can therefore fill this position when
                        ' its Chart4Figure agrees.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex + 5) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex + 5) Then
                            GetStatusLabel38.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel18.Content = RecordStore.Chart4Placing(row)

                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel28.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel38.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel38.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel48.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel48.Content = RecordStore.EventArtists(row)
                            End If
                            Labels6Label.Content = RecordStore.EventOwners(row)
                            Genre6Label.Content = RecordStore.EventGenres(row)
                            Weeks6Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border6.Visibility = Windows.Visibility.Visible
                            Else
                                Border6.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 7 reads index firstIndex + 6, for example 56 on page 6, and fills
                    ' GetStatusLabel19, 29, 39 and 49.
                    row = 0
                    Do
                        ' Only Chart4Figure takes part in the figure test; the chart 1 to 3
                        ' figures of the same row play no part in chart 4.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex + 6) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex + 6) Then
                            GetStatusLabel39.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel19.Content = RecordStore.Chart4Placing(row)

                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel29.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel39.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel39.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel49.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel49.Content = RecordStore.EventArtists(row)
                            End If
                            Labels7Label.Content = RecordStore.EventOwners(row)
                            Genre7Label.Content = RecordStore.EventGenres(row)
                            Weeks7Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border7.Visibility = Windows.Visibility.Visible
                            Else
                                Border7.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 8 reads index firstIndex + 7, for example 67 on page 7, and fills
                    ' GetStatusLabel20, 30, 40 and 50.
                    row = 0
                    Do
                        ' If no row matches, the loop ends with row at 2001, and the next search
                        ' resets it before using it.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex + 7) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex + 7) Then
                            GetStatusLabel40.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel20.Content = RecordStore.Chart4Placing(row)

                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel30.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel40.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel40.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel50.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel50.Content = RecordStore.EventArtists(row)
                            End If
                            Labels8Label.Content = RecordStore.EventOwners(row)
                            Genre8Label.Content = RecordStore.EventGenres(row)
                            Weeks8Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border8.Visibility = Windows.Visibility.Visible
                            Else
                                Border8.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 9 reads index firstIndex + 8, for example 78 on page 8, and fills
                    ' GetStatusLabel21, 31, 41 and 51.
                    row = 0
                    Do
                        ' If EventArtists(row) is Nothing on the matched row, the .Length test
                        ' below throws. Position 9 is then left partly written, position 10 is
                        ' never searched, and Catch logs the error.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex + 8) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex + 8) Then
                            GetStatusLabel41.ToolTip = RecordStore.EventTitles(row)
                            GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel21.Content = RecordStore.Chart4Placing(row)

                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel31.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel41.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel41.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                GetStatusLabel51.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                GetStatusLabel51.Content = RecordStore.EventArtists(row)
                            End If
                            Labels9Label.Content = RecordStore.EventOwners(row)
                            Genre9Label.Content = RecordStore.EventGenres(row)
                            Weeks9Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border9.Visibility = Windows.Visibility.Visible
                            Else
                                Border9.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 10 reads index firstIndex + 9, for example 89 on page 9, and fills
                    ' GetStatusLabel22, 32 and 42 plus Artist10Label.
                    row = 0
                    Do
                        ' Artist10Label receives the EventArtists text and the afs and afw range
                        ' tooltip for the tenth position, as GetStatusLabel43 to 51 do for
                        ' positions 1 to 9.
                        If RecordStore.Chart4Figure(row) = _seventhValues(firstIndex + 9) And (RecordStore.EventTitles(row) & RecordStore.EventArtists(row)) = _seventhKeys(firstIndex + 9) Then
                            GetStatusLabel42.ToolTip = RecordStore.EventTitles(row)
                            Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afs(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afw(row))
                            GetStatusLabel22.Content = RecordStore.Chart4Placing(row)

                            If RecordStore.Chart4PreviousPlacing(row) = 0 Then
                                GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel32.Content = RecordStore.Chart4PreviousPlacing(row)
                            End If

                            If RecordStore.EventTitles(row).Length > 42 Then
                                GetStatusLabel42.Content = RecordStore.EventTitles(row).Substring(0, 42)
                            Else
                                GetStatusLabel42.Content = RecordStore.EventTitles(row)
                            End If
                            If RecordStore.EventArtists(row).Length > 42 Then
                                Artist10Label.Content = RecordStore.EventArtists(row).Substring(0, 42)
                            Else
                                Artist10Label.Content = RecordStore.EventArtists(row)
                            End If
                            Labels10Label.Content = RecordStore.EventOwners(row)
                            Genre10Label.Content = RecordStore.EventGenres(row)
                            Weeks10Label.Content = RecordStore.Chart4Weeks(row)
                            If RecordStore.EventOwners(row) = BatchProcessor.AccountCodes(0) Then
                                Border10.Visibility = Windows.Visibility.Visible
                            Else
                                Border10.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                ' Chart 5 reads the columns the album arrays are filled from. It ranks on Chart5Figure,
                ' matched against _secondValues and _secondKeys, with ahn joined to aib as the
                ' key. It shows Chart5NetTotal to Chart5CutTotal as the range, Chart5Placing and Chart5PreviousPlacing in the first two columns, aho
                ' as label, ahz as genre, and Chart5Weeks as weeks, the column copied into albumStat1.
                Case 5
                    ' Chart 5 clears the rows, then reads the album-side columns and pages through
                    ' only four blocks of ten.
                    ClearChartRows()

                    ' Only values 1 to 4 choose a page, giving positions 0 to 39. A value from 5
                    ' to 10, which charts 1 to 4 accept, matches none of these tests and shows
                    ' page one, positions 0 to 9.
                    If SetScrollBar.Value = 1 Then
                        firstIndex = 0
                        lastIndex = 9
                    ElseIf SetScrollBar.Value = 2 Then
                        firstIndex = 10
                        lastIndex = 19
                    ElseIf SetScrollBar.Value = 3 Then
                        firstIndex = 20
                        lastIndex = 29
                    ElseIf SetScrollBar.Value = 4 Then
                        firstIndex = 30
                        lastIndex = 39
                    End If

                    ' _secondValues gives the figures for chart 5, paired with _secondKeys. The
                    ' highest index read is 39, on page 4, so both arrays need at least 40
                    ' entries.
                    Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex))
                    Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex + 1))
                    Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex + 2))
                    Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex + 3))
                    Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex + 4))
                    Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex + 5))
                    Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex + 6))
                    Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex + 7))
                    Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex + 8))
                    Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(firstIndex + 9))

                    ' row starts at 0 for the first chart 5 search, and each later search resets
                    ' it.
                    row = 0
                    ' Rows 0 to 2000 are tried, so Chart5Figure, ahn and aib must each hold at
                    ' least 2001 entries. This is the same span the second album pass reads.
                    Do
                        ' A row matches when Chart5Figure equals the ranked value and ahn joined to aib,
                        ' with no separator, equals _secondKeys at that position. Rows 0 to 2000
                        ' are checked, and the first match wins.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex) Then
                            ' The first name column's tooltip gets the full ahn value, the text
                            ' the album pass copies as the artist, so a name cut to 42 characters
                            ' can still be read.
                            GetStatusLabel33.ToolTip = RecordStore.ahn(row)
                            ' The range for chart 5 comes from Chart5NetTotal and Chart5CutTotal.
                            GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            ' The Chart5NetTotal and Chart5CutTotal range text is built three
                            ' times, for GetStatusLabel43, Sales1Label and Labels1Label, with the
                            ' same prefix and middle as the song charts.
                            Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            ' Chart5Placing fills the placing column from the matched row and is
                            ' shown as stored.
                            GetStatusLabel13.Content = RecordStore.Chart5Placing(row)

                            ' A zero in Chart5PreviousPlacing is shown as the fixed text.
                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel23.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            ' ahn is cut at 42 characters like the song names. A Nothing ahn on a
                            ' matched row makes .Length throw, and the refresh ends in Catch.
                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel33.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel33.Content = RecordStore.ahn(row)
                            End If
                            ' aib, the text the album pass copies as the title, is cut the same
                            ' way. Its cell's tooltip holds the range text rather than the full
                            ' title.
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel43.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel43.Content = RecordStore.aib(row)
                            End If
                            ' aho is the label column for albums. It is shown whole and is also
                            ' the value tested against AccountCodes(0) for the border.
                            Labels1Label.Content = RecordStore.aho(row)
                            Genre1Label.Content = RecordStore.ahz(row)
                            ' Chart5Weeks is the column copied into albumStat1 above.
                            Weeks1Label.Content = RecordStore.Chart5Weeks(row)
                            ' The album border test uses aho where charts 1 to 4 use EventOwners.
                            ' The rule, equality with AccountCodes(0), is the same.
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border1.Visibility = Windows.Visibility.Visible
                            Else
                                Border1.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 2 reads index firstIndex + 1, for example 11 on page 2, and fills
                    ' GetStatusLabel14, 24, 34 and 44.
                    row = 0
                    Do
                        ' The album key is ahn followed by aib, the same order in which the album
                        ' pass stores them as artist and title.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex + 1) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex + 1) Then
                            GetStatusLabel34.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            GetStatusLabel14.Content = RecordStore.Chart5Placing(row)

                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel24.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel34.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel34.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel44.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel44.Content = RecordStore.aib(row)
                            End If
                            Labels2Label.Content = RecordStore.aho(row)
                            Genre2Label.Content = RecordStore.ahz(row)
                            Weeks2Label.Content = RecordStore.Chart5Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border2.Visibility = Windows.Visibility.Visible
                            Else
                                Border2.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 3 reads index firstIndex + 2, for example 22 on page 3, and fills
                    ' GetStatusLabel15, 25, 35 and 45.
                    row = 0
                    Do
                        ' An album with artist XY and title Z gives the same key as one with
                        ' artist X and title YZ. Only Chart5Figure tells such rows apart, and if
                        ' that is equal too, the lower row fills the position.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex + 2) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex + 2) Then
                            GetStatusLabel35.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            GetStatusLabel15.Content = RecordStore.Chart5Placing(row)

                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel25.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel35.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel35.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel45.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel45.Content = RecordStore.aib(row)
                            End If
                            Labels3Label.Content = RecordStore.aho(row)
                            Genre3Label.Content = RecordStore.ahz(row)
                            Weeks3Label.Content = RecordStore.Chart5Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border3.Visibility = Windows.Visibility.Visible
                            Else
                                Border3.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 4 reads index firstIndex + 3, for example 33 on page 4, and fills
                    ' GetStatusLabel16, 26, 36 and 46.
                    row = 0
                    Do
                        ' If this position's figure and key appear at several rows, the lowest row
                        ' wins and the others are never read for it.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex + 3) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex + 3) Then
                            GetStatusLabel36.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            GetStatusLabel16.Content = RecordStore.Chart5Placing(row)

                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel26.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel36.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel36.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel46.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel46.Content = RecordStore.aib(row)
                            End If
                            Labels4Label.Content = RecordStore.aho(row)
                            Genre4Label.Content = RecordStore.ahz(row)
                            Weeks4Label.Content = RecordStore.Chart5Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border4.Visibility = Windows.Visibility.Visible
                            Else
                                Border4.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 5 reads index firstIndex + 4, for example 4 on page 1, and fills
                    ' GetStatusLabel17, 27, 37 and 47.
                    row = 0
                    Do
                        ' Each test joins ahn and aib anew, so a search that runs out at row 2000
                        ' builds 2001 joined strings for this position.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex + 4) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex + 4) Then
                            GetStatusLabel37.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            GetStatusLabel17.Content = RecordStore.Chart5Placing(row)

                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel27.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel37.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel37.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel47.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel47.Content = RecordStore.aib(row)
                            End If
                            Labels5Label.Content = RecordStore.aho(row)
                            Genre5Label.Content = RecordStore.ahz(row)
                            Weeks5Label.Content = RecordStore.Chart5Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border5.Visibility = Windows.Visibility.Visible
                            Else
                                Border5.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 6 reads index firstIndex + 5, for example 15 on page 2, and fills
                    ' GetStatusLabel18, 28, 38 and 48.
                    row = 0
                    Do
                        ' Sales6Label was set from _secondValues before this search, and on a
                        ' match it equals this row's Chart5Figure.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex + 5) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex + 5) Then
                            GetStatusLabel38.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            GetStatusLabel18.Content = RecordStore.Chart5Placing(row)

                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel28.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel38.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel38.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel48.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel48.Content = RecordStore.aib(row)
                            End If
                            Labels6Label.Content = RecordStore.aho(row)
                            Genre6Label.Content = RecordStore.ahz(row)
                            Weeks6Label.Content = RecordStore.Chart5Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border6.Visibility = Windows.Visibility.Visible
                            Else
                                Border6.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 7 reads index firstIndex + 6, for example 26 on page 3, and fills
                    ' GetStatusLabel19, 29, 39 and 49.
                    row = 0
                    Do
                        ' A Nothing entry in _secondKeys equals an empty joined key, so a row with
                        ' empty or Nothing ahn and aib can fill this position when its figure
                        ' matches.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex + 6) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex + 6) Then
                            GetStatusLabel39.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            GetStatusLabel19.Content = RecordStore.Chart5Placing(row)

                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel29.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel39.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel39.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel49.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel49.Content = RecordStore.aib(row)
                            End If
                            Labels7Label.Content = RecordStore.aho(row)
                            Genre7Label.Content = RecordStore.ahz(row)
                            Weeks7Label.Content = RecordStore.Chart5Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border7.Visibility = Windows.Visibility.Visible
                            Else
                                Border7.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 8 reads index firstIndex + 7, for example 37 on page 4, and fills
                    ' GetStatusLabel20, 30, 40 and 50.
                    row = 0
                    Do
                        ' Exit Do after the writes means that at most one row fills this position
                        ' in each refresh.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex + 7) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex + 7) Then
                            GetStatusLabel40.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            GetStatusLabel20.Content = RecordStore.Chart5Placing(row)

                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel30.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel40.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel40.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel50.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel50.Content = RecordStore.aib(row)
                            End If
                            Labels8Label.Content = RecordStore.aho(row)
                            Genre8Label.Content = RecordStore.ahz(row)
                            Weeks8Label.Content = RecordStore.Chart5Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border8.Visibility = Windows.Visibility.Visible
                            Else
                                Border8.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 9 reads index firstIndex + 8, for example 8 on page 1, and fills
                    ' GetStatusLabel21, 31, 41 and 51.
                    row = 0
                    Do
                        ' Rows above 2000 are not searched, so an album stored past index 2000
                        ' cannot fill this position.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex + 8) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex + 8) Then
                            GetStatusLabel41.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            GetStatusLabel21.Content = RecordStore.Chart5Placing(row)

                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel31.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel41.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel41.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel51.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel51.Content = RecordStore.aib(row)
                            End If
                            Labels9Label.Content = RecordStore.aho(row)
                            Genre9Label.Content = RecordStore.ahz(row)
                            Weeks9Label.Content = RecordStore.Chart5Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border9.Visibility = Windows.Visibility.Visible
                            Else
                                Border9.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 10 reads index firstIndex + 9, which on page 4 is 39, the highest
                    ' index that chart 5 reads.
                    row = 0
                    Do
                        ' Artist10Label receives the aib text and the Chart5NetTotal to
                        ' Chart5CutTotal range tooltip, as GetStatusLabel43 to 51 do for positions
                        ' 1 to 9.
                        If RecordStore.Chart5Figure(row) = _secondValues(firstIndex + 9) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _secondKeys(firstIndex + 9) Then
                            GetStatusLabel42.ToolTip = RecordStore.ahn(row)
                            Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5CutTotal(row))
                            GetStatusLabel22.Content = RecordStore.Chart5Placing(row)

                            If RecordStore.Chart5PreviousPlacing(row) = 0 Then
                                GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel32.Content = RecordStore.Chart5PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel42.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel42.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                Artist10Label.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                Artist10Label.Content = RecordStore.aib(row)
                            End If
                            Labels10Label.Content = RecordStore.aho(row)
                            Genre10Label.Content = RecordStore.ahz(row)
                            Weeks10Label.Content = RecordStore.Chart5Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border10.Visibility = Windows.Visibility.Visible
                            Else
                                Border10.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                ' Chart 6 ranks on Chart6Figure, matched against _fourthValues and _fourthKeys, using the
                ' album-side columns. It shows Chart6NetTotal to Chart6CutTotal as the range, Chart6Placing and Chart6PreviousPlacing in the first
                ' two columns, and Chart6Weeks as weeks, the column copied into albumStat2.
                Case 6
                    ' Chart 6 clears the rows and then fills them from the chart 6 album columns.
                    ClearChartRows()

                    ' As in chart 5, only values 1 to 4 choose a page. A value of 3 gives
                    ' positions 20 to 29, and any other value gives 0 to 9.
                    If SetScrollBar.Value = 1 Then
                        firstIndex = 0
                        lastIndex = 9
                    ElseIf SetScrollBar.Value = 2 Then
                        firstIndex = 10
                        lastIndex = 19
                    ElseIf SetScrollBar.Value = 3 Then
                        firstIndex = 20
                        lastIndex = 29
                    ElseIf SetScrollBar.Value = 4 Then
                        firstIndex = 30
                        lastIndex = 39
                    End If

                    ' _fourthValues supplies the figures and _fourthKeys the joined keys. Position
                    ' k reads index firstIndex + k - 1, and page 4 reaches index 39, so both
                    ' arrays need at least 40 entries.
                    Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex))
                    Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex + 1))
                    Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex + 2))
                    Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex + 3))
                    Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex + 4))
                    Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex + 5))
                    Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex + 6))
                    Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex + 7))
                    Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex + 8))
                    Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(firstIndex + 9))

                    ' row starts at 0 for the first chart 6 search.
                    row = 0
                    ' Only the figure column, Chart6Figure, differs from chart 5 in the test. The
                    ' key is still ahn followed by aib, checked over rows 0 to 2000.
                    Do
                        ' Match on Chart6Figure and on ahn joined to aib against _fourthKeys. The first
                        ' match in rows 0 to 2000 wins.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex) Then
                            GetStatusLabel33.ToolTip = RecordStore.ahn(row)
                            ' The range for chart 6 comes from Chart6NetTotal and Chart6CutTotal.
                            GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            ' Chart 6 builds its range from Chart6NetTotal and Chart6CutTotal, so
                            ' an album can show a different range here than in chart 5.
                            Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            ' Chart6Placing fills the placing column and is shown as stored.
                            GetStatusLabel13.Content = RecordStore.Chart6Placing(row)

                            ' A zero in Chart6PreviousPlacing is shown as the fixed text.
                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel23.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            ' Album names are cut at 42 characters in chart 6 as in chart 5. The
                            ' tooltip set just above keeps the uncut ahn text.
                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel33.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel33.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel43.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel43.Content = RecordStore.aib(row)
                            End If
                            ' aho goes into the label cell whole, and the same value decides
                            ' Border1 below.
                            Labels1Label.Content = RecordStore.aho(row)
                            Genre1Label.Content = RecordStore.ahz(row)
                            ' Chart6Weeks is the column copied into albumStat2 above.
                            Weeks1Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border1.Visibility = Windows.Visibility.Visible
                            Else
                                Border1.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 2 reads index firstIndex + 1, for example 31 on page 4, and fills
                    ' GetStatusLabel14, 24, 34 and 44.
                    row = 0
                    Do
                        ' This search starts at row 0 again, so the row that filled position 1 is
                        ' tested first and can fill this position too if the pair at both indexes
                        ' is the same.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex + 1) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex + 1) Then
                            GetStatusLabel34.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            GetStatusLabel14.Content = RecordStore.Chart6Placing(row)

                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel24.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel34.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel34.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel44.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel44.Content = RecordStore.aib(row)
                            End If
                            Labels2Label.Content = RecordStore.aho(row)
                            Genre2Label.Content = RecordStore.ahz(row)
                            Weeks2Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border2.Visibility = Windows.Visibility.Visible
                            Else
                                Border2.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 3 reads index firstIndex + 2, for example 2 on page 1, and fills
                    ' GetStatusLabel15, 25, 35 and 45.
                    row = 0
                    Do
                        ' A row with matching ahn and aib but a different Chart6Figure is passed
                        ' over, so among several rows of the same album the figure decides which
                        ' one is placed.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex + 2) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex + 2) Then
                            GetStatusLabel35.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            GetStatusLabel15.Content = RecordStore.Chart6Placing(row)

                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel25.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel35.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel35.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel45.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel45.Content = RecordStore.aib(row)
                            End If
                            Labels3Label.Content = RecordStore.aho(row)
                            Genre3Label.Content = RecordStore.ahz(row)
                            Weeks3Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border3.Visibility = Windows.Visibility.Visible
                            Else
                                Border3.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 4 reads index firstIndex + 3, for example 13 on page 2, and fills
                    ' GetStatusLabel16, 26, 36 and 46.
                    row = 0
                    Do
                        ' On a match, Sales4Label, already set from _fourthValues, equals this
                        ' row's Chart6Figure, because the test demands that equality.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex + 3) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex + 3) Then
                            GetStatusLabel36.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            GetStatusLabel16.Content = RecordStore.Chart6Placing(row)

                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel26.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel36.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel36.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel46.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel46.Content = RecordStore.aib(row)
                            End If
                            Labels4Label.Content = RecordStore.aho(row)
                            Genre4Label.Content = RecordStore.ahz(row)
                            Weeks4Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border4.Visibility = Windows.Visibility.Visible
                            Else
                                Border4.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 5 reads index firstIndex + 4, for example 24 on page 3, and fills
                    ' GetStatusLabel17, 27, 37 and 47.
                    row = 0
                    Do
                        ' If no row matches, the loop ends with row at 2001, and the next search
                        ' resets it to 0 before using it.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex + 4) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex + 4) Then
                            GetStatusLabel37.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            GetStatusLabel17.Content = RecordStore.Chart6Placing(row)

                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel27.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel37.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel37.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel47.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel47.Content = RecordStore.aib(row)
                            End If
                            Labels5Label.Content = RecordStore.aho(row)
                            Genre5Label.Content = RecordStore.ahz(row)
                            Weeks5Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border5.Visibility = Windows.Visibility.Visible
                            Else
                                Border5.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 6 reads index firstIndex + 5, for example 35 on page 4, and fills
                    ' GetStatusLabel18, 28, 38 and 48.
                    row = 0
                    Do
                        ' If aib on the matched row is Nothing, .Length throws below after the
                        ' placings are written. This position is left partly filled, and positions
                        ' 7 to 10 are never searched.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex + 5) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex + 5) Then
                            GetStatusLabel38.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            GetStatusLabel18.Content = RecordStore.Chart6Placing(row)

                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel28.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel38.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel38.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel48.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel48.Content = RecordStore.aib(row)
                            End If
                            Labels6Label.Content = RecordStore.aho(row)
                            Genre6Label.Content = RecordStore.ahz(row)
                            Weeks6Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border6.Visibility = Windows.Visibility.Visible
                            Else
                                Border6.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 7 reads index firstIndex + 6, for example 6 on page 1, and fills
                    ' GetStatusLabel19, 29, 39 and 49.
                    row = 0
                    Do
                        ' _fourthValues and _fourthKeys have to stay in step, because the figure
                        ' and the key of one position are read at the same index.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex + 6) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex + 6) Then
                            GetStatusLabel39.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            GetStatusLabel19.Content = RecordStore.Chart6Placing(row)

                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel29.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel39.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel39.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel49.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel49.Content = RecordStore.aib(row)
                            End If
                            Labels7Label.Content = RecordStore.aho(row)
                            Genre7Label.Content = RecordStore.ahz(row)
                            Weeks7Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border7.Visibility = Windows.Visibility.Visible
                            Else
                                Border7.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 8 reads index firstIndex + 7, for example 17 on page 2, and fills
                    ' GetStatusLabel20, 30, 40 and 50.
                    row = 0
                    Do
                        ' Rows are tried in index order, so a match at row 1200 costs 1201 tests,
                        ' while a missing album costs all 2001.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex + 7) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex + 7) Then
                            GetStatusLabel40.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            GetStatusLabel20.Content = RecordStore.Chart6Placing(row)

                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel30.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel40.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel40.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel50.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel50.Content = RecordStore.aib(row)
                            End If
                            Labels8Label.Content = RecordStore.aho(row)
                            Genre8Label.Content = RecordStore.ahz(row)
                            Weeks8Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border8.Visibility = Windows.Visibility.Visible
                            Else
                                Border8.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 9 reads index firstIndex + 8, for example 28 on page 3, and fills
                    ' GetStatusLabel21, 31, 41 and 51.
                    row = 0
                    Do
                        ' Only Chart6Figure and the joined key choose the row. aho, ahz, placings
                        ' and weeks are read after the match and do not affect it.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex + 8) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex + 8) Then
                            GetStatusLabel41.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            GetStatusLabel21.Content = RecordStore.Chart6Placing(row)

                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel31.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel41.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel41.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel51.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel51.Content = RecordStore.aib(row)
                            End If
                            Labels9Label.Content = RecordStore.aho(row)
                            Genre9Label.Content = RecordStore.ahz(row)
                            Weeks9Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border9.Visibility = Windows.Visibility.Visible
                            Else
                                Border9.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 10 reads index firstIndex + 9, for example 39 on page 4, and fills
                    ' GetStatusLabel22, 32 and 42 plus Artist10Label.
                    row = 0
                    Do
                        ' Artist10Label takes the aib text and the Chart6NetTotal to
                        ' Chart6CutTotal range tooltip for the tenth position.
                        If RecordStore.Chart6Figure(row) = _fourthValues(firstIndex + 9) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _fourthKeys(firstIndex + 9) Then
                            GetStatusLabel42.ToolTip = RecordStore.ahn(row)
                            Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6CutTotal(row))
                            GetStatusLabel22.Content = RecordStore.Chart6Placing(row)

                            If RecordStore.Chart6PreviousPlacing(row) = 0 Then
                                GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel32.Content = RecordStore.Chart6PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel42.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel42.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                Artist10Label.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                Artist10Label.Content = RecordStore.aib(row)
                            End If
                            Labels10Label.Content = RecordStore.aho(row)
                            Genre10Label.Content = RecordStore.ahz(row)
                            Weeks10Label.Content = RecordStore.Chart6Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border10.Visibility = Windows.Visibility.Visible
                            Else
                                Border10.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                ' Chart 7 ranks on Chart7Figure, matched against _sixthValues and _sixthKeys, using the
                ' album-side columns. It shows Chart7NetTotal to Chart7CutTotal as the range, Chart7Placing and Chart7PreviousPlacing in the first
                ' two columns, and Chart7Weeks as weeks, the column copied into albumStat3.
                Case 7
                    ' Chart 7 clears the rows and then fills them from the chart 7 album columns.
                    ClearChartRows()

                    ' Values 1 to 4 choose positions 0 to 39 in steps of ten. A value of 2 gives
                    ' 10 to 19, and any other value gives 0 to 9.
                    If SetScrollBar.Value = 1 Then
                        firstIndex = 0
                        lastIndex = 9
                    ElseIf SetScrollBar.Value = 2 Then
                        firstIndex = 10
                        lastIndex = 19
                    ElseIf SetScrollBar.Value = 3 Then
                        firstIndex = 20
                        lastIndex = 29
                    ElseIf SetScrollBar.Value = 4 Then
                        firstIndex = 30
                        lastIndex = 39
                    End If

                    ' _sixthValues gives the figures and _sixthKeys the keys for chart 7. Position
                    ' k reads index firstIndex + k - 1, so page 3 reads indices 20 to 29.
                    Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex))
                    Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex + 1))
                    Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex + 2))
                    Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex + 3))
                    Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex + 4))
                    Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex + 5))
                    Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex + 6))
                    Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex + 7))
                    Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex + 8))
                    Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(firstIndex + 9))

                    ' row starts at 0 for the first chart 7 search.
                    row = 0
                    ' Rows 0 to 2000 are tried, so Chart7Figure needs at least 2001 entries, like
                    ' the other album figure columns.
                    Do
                        ' Match on Chart7Figure and on ahn joined to aib against _sixthKeys. The first
                        ' match in rows 0 to 2000 wins.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex) Then
                            ' The first name column's tooltip is the full ahn text, shown even
                            ' when the cell itself is cut to 42 characters.
                            GetStatusLabel33.ToolTip = RecordStore.ahn(row)
                            ' The range for chart 7 comes from Chart7NetTotal and Chart7CutTotal.
                            GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            ' The same Chart7NetTotal and Chart7CutTotal text also goes to
                            ' Sales1Label and Labels1Label, so all three cells of the position
                            ' share one tooltip.
                            Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            ' Chart7Placing fills the placing column and is shown as stored.
                            GetStatusLabel13.Content = RecordStore.Chart7Placing(row)

                            ' A zero in Chart7PreviousPlacing is shown as the fixed text.
                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel23.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            ' The ahn cut keeps characters 0 to 41, so a 50-character name loses
                            ' its last eight characters in the cell but not in the tooltip.
                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel33.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel33.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel43.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel43.Content = RecordStore.aib(row)
                            End If
                            ' aho is shown whole in the label cell and is also the value compared
                            ' with AccountCodes(0) below.
                            Labels1Label.Content = RecordStore.aho(row)
                            Genre1Label.Content = RecordStore.ahz(row)
                            ' Chart7Weeks is the column copied into albumStat3 above.
                            Weeks1Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border1.Visibility = Windows.Visibility.Visible
                            Else
                                Border1.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 2 reads index firstIndex + 1, for example 21 on page 3, and fills
                    ' GetStatusLabel14, 24, 34 and 44.
                    row = 0
                    Do
                        ' Keys with no separator can collide: artist XY with title Z and artist X
                        ' with title YZ both give XYZ, and then only Chart7Figure tells them
                        ' apart.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex + 1) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex + 1) Then
                            GetStatusLabel34.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            GetStatusLabel14.Content = RecordStore.Chart7Placing(row)

                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel24.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel34.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel34.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel44.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel44.Content = RecordStore.aib(row)
                            End If
                            Labels2Label.Content = RecordStore.aho(row)
                            Genre2Label.Content = RecordStore.ahz(row)
                            Weeks2Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border2.Visibility = Windows.Visibility.Visible
                            Else
                                Border2.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 3 reads index firstIndex + 2, for example 32 on page 4, and fills
                    ' GetStatusLabel15, 25, 35 and 45.
                    row = 0
                    Do
                        ' The first row in index order that passes both tests fills this position;
                        ' a later duplicate is never read.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex + 2) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex + 2) Then
                            GetStatusLabel35.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            GetStatusLabel15.Content = RecordStore.Chart7Placing(row)

                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel25.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel35.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel35.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel45.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel45.Content = RecordStore.aib(row)
                            End If
                            Labels3Label.Content = RecordStore.aho(row)
                            Genre3Label.Content = RecordStore.ahz(row)
                            Weeks3Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border3.Visibility = Windows.Visibility.Visible
                            Else
                                Border3.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 4 reads index firstIndex + 3, for example 3 on page 1, and fills
                    ' GetStatusLabel16, 26, 36 and 46.
                    row = 0
                    Do
                        ' A Nothing entry in _sixthKeys equals an empty key, so a row with empty
                        ' or Nothing ahn and aib can fill this position when its Chart7Figure
                        ' matches.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex + 3) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex + 3) Then
                            GetStatusLabel36.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            GetStatusLabel16.Content = RecordStore.Chart7Placing(row)

                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel26.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel36.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel36.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel46.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel46.Content = RecordStore.aib(row)
                            End If
                            Labels4Label.Content = RecordStore.aho(row)
                            Genre4Label.Content = RecordStore.ahz(row)
                            Weeks4Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border4.Visibility = Windows.Visibility.Visible
                            Else
                                Border4.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 5 reads index firstIndex + 4, for example 14 on page 2, and fills
                    ' GetStatusLabel17, 27, 37 and 47.
                    row = 0
                    Do
                        ' Ten independent searches mean a page can cost up to 20010 tests when
                        ' none of its positions match.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex + 4) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex + 4) Then
                            GetStatusLabel37.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            GetStatusLabel17.Content = RecordStore.Chart7Placing(row)

                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel27.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel37.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel37.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel47.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel47.Content = RecordStore.aib(row)
                            End If
                            Labels5Label.Content = RecordStore.aho(row)
                            Genre5Label.Content = RecordStore.ahz(row)
                            Weeks5Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border5.Visibility = Windows.Visibility.Visible
                            Else
                                Border5.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 6 reads index firstIndex + 5, for example 25 on page 3, and fills
                    ' GetStatusLabel18, 28, 38 and 48.
                    row = 0
                    Do
                        ' On a match, Sales6Label, set from _sixthValues, agrees with this row's
                        ' Chart7Figure.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex + 5) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex + 5) Then
                            GetStatusLabel38.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            GetStatusLabel18.Content = RecordStore.Chart7Placing(row)

                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel28.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel38.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel38.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel48.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel48.Content = RecordStore.aib(row)
                            End If
                            Labels6Label.Content = RecordStore.aho(row)
                            Genre6Label.Content = RecordStore.ahz(row)
                            Weeks6Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border6.Visibility = Windows.Visibility.Visible
                            Else
                                Border6.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 7 reads index firstIndex + 6, for example 36 on page 4, and fills
                    ' GetStatusLabel19, 29, 39 and 49.
                    row = 0
                    Do
                        ' Rows beyond 2000 are outside every search, so an album stored there
                        ' cannot fill this position.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex + 6) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex + 6) Then
                            GetStatusLabel39.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            GetStatusLabel19.Content = RecordStore.Chart7Placing(row)

                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel29.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel39.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel39.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel49.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel49.Content = RecordStore.aib(row)
                            End If
                            Labels7Label.Content = RecordStore.aho(row)
                            Genre7Label.Content = RecordStore.ahz(row)
                            Weeks7Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border7.Visibility = Windows.Visibility.Visible
                            Else
                                Border7.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 8 reads index firstIndex + 7, for example 7 on page 1, and fills
                    ' GetStatusLabel20, 30, 40 and 50.
                    row = 0
                    Do
                        ' Exit Do after the writes limits this position to one row per refresh.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex + 7) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex + 7) Then
                            GetStatusLabel40.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            GetStatusLabel20.Content = RecordStore.Chart7Placing(row)

                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel30.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel40.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel40.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel50.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel50.Content = RecordStore.aib(row)
                            End If
                            Labels8Label.Content = RecordStore.aho(row)
                            Genre8Label.Content = RecordStore.ahz(row)
                            Weeks8Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border8.Visibility = Windows.Visibility.Visible
                            Else
                                Border8.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 9 reads index firstIndex + 8, for example 18 on page 2, and fills
                    ' GetStatusLabel21, 31, 41 and 51.
                    row = 0
                    Do
                        ' A Nothing ahn on the matched row makes the .Length test below throw
                        ' after the tooltips and placings are set. Position 9 is then left partly
                        ' filled and position 10 is never searched.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex + 8) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex + 8) Then
                            GetStatusLabel41.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            GetStatusLabel21.Content = RecordStore.Chart7Placing(row)

                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel31.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel41.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel41.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel51.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel51.Content = RecordStore.aib(row)
                            End If
                            Labels9Label.Content = RecordStore.aho(row)
                            Genre9Label.Content = RecordStore.ahz(row)
                            Weeks9Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border9.Visibility = Windows.Visibility.Visible
                            Else
                                Border9.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 10 reads index firstIndex + 9, for example 29 on page 3, and fills
                    ' GetStatusLabel22, 32 and 42 plus Artist10Label.
                    row = 0
                    Do
                        ' Artist10Label receives the aib text and the Chart7NetTotal to
                        ' Chart7CutTotal range tooltip for the tenth position.
                        If RecordStore.Chart7Figure(row) = _sixthValues(firstIndex + 9) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _sixthKeys(firstIndex + 9) Then
                            GetStatusLabel42.ToolTip = RecordStore.ahn(row)
                            Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7CutTotal(row))
                            GetStatusLabel22.Content = RecordStore.Chart7Placing(row)

                            If RecordStore.Chart7PreviousPlacing(row) = 0 Then
                                GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel32.Content = RecordStore.Chart7PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel42.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel42.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                Artist10Label.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                Artist10Label.Content = RecordStore.aib(row)
                            End If
                            Labels10Label.Content = RecordStore.aho(row)
                            Genre10Label.Content = RecordStore.ahz(row)
                            Weeks10Label.Content = RecordStore.Chart7Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border10.Visibility = Windows.Visibility.Visible
                            Else
                                Border10.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                ' Chart 8 ranks on Chart8Figure, matched against _eighthValues and _eighthKeys, using the
                ' album-side columns. It shows Chart8NetTotal to Chart8CutTotal as the range, Chart8Placing and Chart8PreviousPlacing in the first
                ' two columns, and Chart8Weeks as weeks, the column copied into albumStat4.
                Case 8
                    ' Chart 8 clears the rows and then fills them from the chart 8 album columns;
                    ' it is the last of the eight branches.
                    ClearChartRows()

                    ' Values 1 to 4 choose positions 0 to 39 in steps of ten. A value of 4 gives
                    ' 30 to 39, and any other value falls back to 0 to 9.
                    If SetScrollBar.Value = 1 Then
                        firstIndex = 0
                        lastIndex = 9
                    ElseIf SetScrollBar.Value = 2 Then
                        firstIndex = 10
                        lastIndex = 19
                    ElseIf SetScrollBar.Value = 3 Then
                        firstIndex = 20
                        lastIndex = 29
                    ElseIf SetScrollBar.Value = 4 Then
                        firstIndex = 30
                        lastIndex = 39
                    End If

                    ' _eighthValues gives the figures and _eighthKeys the joined keys for chart 8.
                    ' Page 2 reads indices 10 to 19 of both arrays, and page 4 reaches 39.
                    Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex))
                    Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex + 1))
                    Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex + 2))
                    Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex + 3))
                    Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex + 4))
                    Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex + 5))
                    Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex + 6))
                    Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex + 7))
                    Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex + 8))
                    Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(firstIndex + 9))

                    ' row starts at 0 for the first chart 8 search.
                    row = 0
                    ' Rows 0 to 2000 are tried, so Chart8Figure, ahn and aib each need at least
                    ' 2001 entries.
                    Do
                        ' Match on Chart8Figure and on ahn joined to aib against _eighthKeys. The first
                        ' match in rows 0 to 2000 wins.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex) Then
                            ' The first name column's tooltip gets the whole ahn text, even when
                            ' the cell shows only its first 42 characters.
                            GetStatusLabel33.ToolTip = RecordStore.ahn(row)
                            ' The range for chart 8 comes from Chart8NetTotal and Chart8CutTotal.
                            GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            ' Chart8NetTotal and Chart8CutTotal supply this range. The three cells
                            ' of the position get the identical string, built three times.
                            Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            ' Chart8Placing fills the placing column and is shown as stored.
                            GetStatusLabel13.Content = RecordStore.Chart8Placing(row)

                            ' A zero in Chart8PreviousPlacing is shown as the fixed text.
                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel23.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            ' Album names are cut at 42 characters here exactly as in charts 5 to
                            ' 7.
                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel33.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel33.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel43.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel43.Content = RecordStore.aib(row)
                            End If
                            ' aho fills the label cell whole; the same value decides Border1
                            ' below.
                            Labels1Label.Content = RecordStore.aho(row)
                            Genre1Label.Content = RecordStore.ahz(row)
                            ' Chart8Weeks is the column copied into albumStat4 above.
                            Weeks1Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border1.Visibility = Windows.Visibility.Visible
                            Else
                                Border1.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 2 reads index firstIndex + 1, for example 31 on page 4, and fills
                    ' GetStatusLabel14, 24, 34 and 44.
                    row = 0
                    Do
                        ' This search is independent of position 1. A row can fill both positions
                        ' when _eighthValues and _eighthKeys repeat the same pair.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex + 1) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex + 1) Then
                            GetStatusLabel34.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            GetStatusLabel14.Content = RecordStore.Chart8Placing(row)

                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel24.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel34.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel34.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel44.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel44.Content = RecordStore.aib(row)
                            End If
                            Labels2Label.Content = RecordStore.aho(row)
                            Genre2Label.Content = RecordStore.ahz(row)
                            Weeks2Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border2.Visibility = Windows.Visibility.Visible
                            Else
                                Border2.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 3 reads index firstIndex + 2, for example 2 on page 1, and fills
                    ' GetStatusLabel15, 25, 35 and 45.
                    row = 0
                    Do
                        ' A row with the right ahn and aib but a different Chart8Figure is
                        ' skipped, so the figure picks among rows of the same album.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex + 2) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex + 2) Then
                            GetStatusLabel35.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            GetStatusLabel15.Content = RecordStore.Chart8Placing(row)

                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel25.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel35.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel35.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel45.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel45.Content = RecordStore.aib(row)
                            End If
                            Labels3Label.Content = RecordStore.aho(row)
                            Genre3Label.Content = RecordStore.ahz(row)
                            Weeks3Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border3.Visibility = Windows.Visibility.Visible
                            Else
                                Border3.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 4 reads index firstIndex + 3, for example 13 on page 2, and fills
                    ' GetStatusLabel16, 26, 36 and 46.
                    row = 0
                    Do
                        ' On a match, Sales4Label, set from _eighthValues, equals this row's
                        ' Chart8Figure.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex + 3) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex + 3) Then
                            GetStatusLabel36.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            GetStatusLabel16.Content = RecordStore.Chart8Placing(row)

                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel26.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel36.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel36.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel46.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel46.Content = RecordStore.aib(row)
                            End If
                            Labels4Label.Content = RecordStore.aho(row)
                            Genre4Label.Content = RecordStore.ahz(row)
                            Weeks4Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border4.Visibility = Windows.Visibility.Visible
                            Else
                                Border4.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 5 reads index firstIndex + 4, for example 24 on page 3, and fills
                    ' GetStatusLabel17, 27, 37 and 47.
                    row = 0
                    Do
                        ' A match at row 700 costs 701 tests. A position with no match costs 2001
                        ' tests and ends with row at 2001.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex + 4) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex + 4) Then
                            GetStatusLabel37.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            GetStatusLabel17.Content = RecordStore.Chart8Placing(row)

                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel27.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel37.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel37.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel47.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel47.Content = RecordStore.aib(row)
                            End If
                            Labels5Label.Content = RecordStore.aho(row)
                            Genre5Label.Content = RecordStore.ahz(row)
                            Weeks5Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border5.Visibility = Windows.Visibility.Visible
                            Else
                                Border5.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 6 reads index firstIndex + 5, for example 35 on page 4, and fills
                    ' GetStatusLabel18, 28, 38 and 48.
                    row = 0
                    Do
                        ' A Nothing entry in _eighthKeys equals an empty key, so a row with empty
                        ' or Nothing ahn and aib can fill this position when its Chart8Figure
                        ' matches.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex + 5) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex + 5) Then
                            GetStatusLabel38.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            GetStatusLabel18.Content = RecordStore.Chart8Placing(row)

                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel28.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel38.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel38.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel48.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel48.Content = RecordStore.aib(row)
                            End If
                            Labels6Label.Content = RecordStore.aho(row)
                            Genre6Label.Content = RecordStore.ahz(row)
                            Weeks6Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border6.Visibility = Windows.Visibility.Visible
                            Else
                                Border6.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 7 reads index firstIndex + 6, for example 6 on page 1, and fills
                    ' GetStatusLabel19, 29, 39 and 49.
                    row = 0
                    Do
                        ' _eighthValues and _eighthKeys are read at the same index, so they have
                        ' to be kept in the same order.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex + 6) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex + 6) Then
                            GetStatusLabel39.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            GetStatusLabel19.Content = RecordStore.Chart8Placing(row)

                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel29.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel39.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel39.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel49.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel49.Content = RecordStore.aib(row)
                            End If
                            Labels7Label.Content = RecordStore.aho(row)
                            Genre7Label.Content = RecordStore.ahz(row)
                            Weeks7Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border7.Visibility = Windows.Visibility.Visible
                            Else
                                Border7.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 8 reads index firstIndex + 7, for example 17 on page 2, and fills
                    ' GetStatusLabel20, 30, 40 and 50.
                    row = 0
                    Do
                        ' Only Chart8Figure and the joined key choose the row. Label, genre,
                        ' placings and weeks are read after the match.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex + 7) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex + 7) Then
                            GetStatusLabel40.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            GetStatusLabel20.Content = RecordStore.Chart8Placing(row)

                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel30.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel40.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel40.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel50.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel50.Content = RecordStore.aib(row)
                            End If
                            Labels8Label.Content = RecordStore.aho(row)
                            Genre8Label.Content = RecordStore.ahz(row)
                            Weeks8Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border8.Visibility = Windows.Visibility.Visible
                            Else
                                Border8.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 9 reads index firstIndex + 8, for example 28 on page 3, and fills
                    ' GetStatusLabel21, 31, 41 and 51.
                    row = 0
                    Do
                        ' If several rows share this figure and key, the lowest one fills the
                        ' position and the rest are never read for it.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex + 8) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex + 8) Then
                            GetStatusLabel41.ToolTip = RecordStore.ahn(row)
                            GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            GetStatusLabel21.Content = RecordStore.Chart8Placing(row)

                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel31.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel41.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel41.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                GetStatusLabel51.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                GetStatusLabel51.Content = RecordStore.aib(row)
                            End If
                            Labels9Label.Content = RecordStore.aho(row)
                            Genre9Label.Content = RecordStore.ahz(row)
                            Weeks9Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border9.Visibility = Windows.Visibility.Visible
                            Else
                                Border9.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

                    ' Position 10 reads index firstIndex + 9, for example 39 on page 4, and fills
                    ' GetStatusLabel22, 32 and 42 plus Artist10Label.
                    row = 0
                    Do
                        ' Artist10Label receives the aib text and the Chart8NetTotal to
                        ' Chart8CutTotal range tooltip for the tenth position.
                        If RecordStore.Chart8Figure(row) = _eighthValues(firstIndex + 9) And (RecordStore.ahn(row) & RecordStore.aib(row)) = _eighthKeys(firstIndex + 9) Then
                            GetStatusLabel42.ToolTip = RecordStore.ahn(row)
                            Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8NetTotal(row)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8CutTotal(row))
                            GetStatusLabel22.Content = RecordStore.Chart8Placing(row)

                            If RecordStore.Chart8PreviousPlacing(row) = 0 Then
                                GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                            Else
                                GetStatusLabel32.Content = RecordStore.Chart8PreviousPlacing(row)
                            End If

                            If RecordStore.ahn(row).Length > 42 Then
                                GetStatusLabel42.Content = RecordStore.ahn(row).Substring(0, 42)
                            Else
                                GetStatusLabel42.Content = RecordStore.ahn(row)
                            End If
                            If RecordStore.aib(row).Length > 42 Then
                                Artist10Label.Content = RecordStore.aib(row).Substring(0, 42)
                            Else
                                Artist10Label.Content = RecordStore.aib(row)
                            End If
                            Labels10Label.Content = RecordStore.aho(row)
                            Genre10Label.Content = RecordStore.ahz(row)
                            Weeks10Label.Content = RecordStore.Chart8Weeks(row)
                            If RecordStore.aho(row) = BatchProcessor.AccountCodes(0) Then
                                Border10.Visibility = Windows.Visibility.Visible
                            Else
                                Border10.Visibility = Windows.Visibility.Collapsed
                            End If
                            Exit Do
                        End If
                        row += 1
                    Loop While row <= 2000

            End Select

        Catch ex As Exception
            ' The log line holds a fixed prefix, the exception message, a fixed separator and
            ' ex.ToString, which adds the exception type and stack trace. Nothing is rethrown, so
            ' the caller cannot tell that the refresh failed, and the page keeps every cell
            ' written before the error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

            ' Finally runs after success and after a caught error alike. The index resets here
            ' touch only locals of this call.
            itemIndex = 0
            ' Clearing fields drops the pieces of a record that was being copied when an error
            ' struck during a split pass.
            fields = Nothing
            tempIndex = 0
            slotIndex = 0

            ' Only the top element, index 83000, of each song array is set to Nothing here. The
            ' filled slots below keep their values until the arrays become unreachable when the
            ' method returns.
            songArtists(83000) = Nothing
            songTitles(83000) = Nothing
            ' For the Long and Integer arrays, assigning Nothing stores 0.
            songSales(83000) = Nothing
            songLabels(83000) = Nothing
            songGenres(83000) = Nothing
            songStat1(83000) = Nothing
            songStat2(83000) = Nothing
            songStat3(83000) = Nothing
            songStat4(83000) = Nothing


            ' Likewise, only index 62000 of each album array is reset. The album slots that the
            ' passes filled lie well below it, at index 37001 at most.
            albumArtists(62000) = Nothing
            albumTitles(62000) = Nothing
            albumSales(62000) = Nothing
            albumLabels(62000) = Nothing
            albumGenres(62000) = Nothing
            albumStat1(62000) = Nothing
            albumStat2(62000) = Nothing
            albumStat3(62000) = Nothing
            albumStat4(62000) = Nothing

        End Try

    End Sub

End Class
