' Builds a ten-row top-sales chart on the control and gets the chart view ready when the control
' loads. LoadRecords gathers entries from two RecordStore sources into parallel arrays that share
' one index per entry. It then sorts a copy of the sales figures, clears the rows, and fills rows
' 1 to 10 by searching the arrays for the entry whose sales equal each of the ten highest figures.
' OnLoaded runs on the Loaded event and sets the thread culture, the chart index and the scroll
' bar range before calling LoadTopTen and LoadChartSummary. Both methods log failures through
' ScoreHelpers.WriteErrorLog and do not raise them.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Partial Public NotInheritable Class User_Charts
    Inherits UserControl

    ''' <summary>
    ''' Works only on local arrays and the RecordStore data, and writes only to the labels and
    ''' borders of the ten chart rows. An exception while gathering leaves the display as it was. An
    ''' exception while filling keeps whatever rows and cells were already set.
    ''' </summary>
    Private Sub LoadRecords()
        ' The culture is set on the running thread before any parsing, so the CInt and CLng
        ' conversions of record fields below read digits and separators by that culture. The UI
        ' culture is then set to the same one.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim After_Counter, Before_Counter, Get_ItemCount As Integer
        After_Counter = 0
        Before_Counter = 0
        Get_ItemCount = 0
        ' Nine parallel arrays, each with upper bound 62000 and so 62001 slots; one index in all
        ' nine holds one chart entry. At most 35001 plus 2001 entries are added, 37002 in all, so
        ' the free-slot search never runs out of room.
        Dim ChartTitles(62000) As String
        Dim ChartArtists(62000) As String
        Dim ChartSales(62000) As Long
        Dim ChartLabels(62000) As String
        Dim ChartGenres(62000) As String
        Dim ChartValueA(62000) As Integer
        Dim ChartValueB(62000) As Integer
        Dim ChartValueC(62000) As Integer
        Dim ChartValueD(62000) As Integer
        Dim RecordFields() As String
        Try
            For After_Counter = 0 To 35000
                ' A slot holding Nothing also compares equal to String.Empty in VB, so missing and
                ' empty records are both skipped.
                If RecordStore.ReleaseRecords(After_Counter) <> String.Empty Then
                    ' Fields are split on '#' and read by fixed position up to 304, so a record
                    ' needs at least 305 fields. A shorter record, or a non-numeric value in a
                    ' numeric position, throws, and the Catch then ends the whole load.
                    RecordFields = RecordStore.ReleaseRecords(After_Counter).Split("#"c)
                    ' Field 2 is stored as the title. A record without one is skipped, so every
                    ' stored slot has a title and is never mistaken for a free one by the test
                    ' below.
                    If RecordFields(2) <> String.Empty Then
                        ' Finds the first slot whose title is still Nothing. Slots are filled in
                        ' order with no gaps, so this is one past the last stored entry; after
                        ' three records, for example, the search stops at index 3.
                        For Index As Integer = 0 To 62000
                            If ChartTitles(Index) = Nothing Then
                                ChartTitles(Index) = RecordFields(2)
                                ' Field 138 is stored as the artist, 304 as sales, 4 as label and
                                ' 134 as genre. Fields 282, 274, 290 and 298 go into the four
                                ' integer arrays.
                                ChartArtists(Index) = RecordFields(138)
                                ChartSales(Index) = CLng(RecordFields(304))
                                ChartLabels(Index) = RecordFields(4)
                                ChartGenres(Index) = RecordFields(134)
                                ChartValueA(Index) = CInt(RecordFields(282))
                                ChartValueB(Index) = CInt(RecordFields(274))
                                ChartValueC(Index) = CInt(RecordFields(290))
                                ChartValueD(Index) = CInt(RecordFields(298))

                                Exit For
                            End If
                        Next
                    End If
                    ' Reset so the next record starts from a fresh split.
                    RecordFields = Nothing
                End If
            Next

            ' This second source keeps its entries in separate per-field collections, all read at
            ' the same After_Counter index, with artist, label and genre taken from column 0.
            ' Values are copied as they are, without parsing, into the slots after those from the
            ' first source.
            For After_Counter = 0 To 2000
                If RecordStore.ReleaseTitles(After_Counter) <> String.Empty Then
                    For Index As Integer = 0 To 62000
                        If ChartTitles(Index) = Nothing Then
                            ChartTitles(Index) = RecordStore.ReleaseTitles(After_Counter)
                            ChartArtists(Index) = RecordStore.ReleaseArtists(After_Counter, 0)
                            ChartSales(Index) = RecordStore.ReleaseSales(After_Counter)
                            ChartLabels(Index) = RecordStore.ReleaseLabels(After_Counter, 0)
                            ChartGenres(Index) = RecordStore.ReleaseGenres(After_Counter, 0)
                            ChartValueA(Index) = RecordStore.ReleaseValue1(After_Counter)
                            ChartValueB(Index) = RecordStore.ReleaseValue2(After_Counter)
                            ChartValueC(Index) = RecordStore.ReleaseValue3(After_Counter)
                            ChartValueD(Index) = RecordStore.ReleaseValue4(After_Counter)
                            Exit For
                        End If
                    Next
                End If
            Next
            ' Copies all 62001 sales values, including unfilled ones as 0, and sorts them
            ' ascending with the default comparer. For example, five entries with 900, 700, 700,
            ' 300 and 100 give a tail ending 100, 300, 700, 700, 900. Rows 1 to 5 then ask for
            ' 900, 700, 700, 300 and 100, and rows 6 to 10 ask for 0.
            Dim sortedSales As ArrayList = New ArrayList(ChartSales)
            sortedSales.Sort()
            ' Every row is emptied, and its status and week labels are reset to the same
            ' placeholder before filling. A row left without a match then shows blank cells and
            ' that placeholder instead of text from an earlier load.
            ClearChartRows()
            GetStatusLabel13.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel14.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel15.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel16.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel17.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel18.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel19.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel20.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel21.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel22.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
            Weeks1Label.Content = StringDecoder.GetString(1203329813)
            Weeks2Label.Content = StringDecoder.GetString(1203329813)
            Weeks3Label.Content = StringDecoder.GetString(1203329813)
            Weeks4Label.Content = StringDecoder.GetString(1203329813)
            Weeks5Label.Content = StringDecoder.GetString(1203329813)
            Weeks6Label.Content = StringDecoder.GetString(1203329813)
            Weeks7Label.Content = StringDecoder.GetString(1203329813)
            Weeks8Label.Content = StringDecoder.GetString(1203329813)
            Weeks9Label.Content = StringDecoder.GetString(1203329813)
            Weeks10Label.Content = StringDecoder.GetString(1203329813)

            For Index As Integer = 0 To 62000
                ' The sort is ascending over all 62001 slots, so index 62000 holds the highest
                ' sales and 61991 the tenth highest; rows 1 to 10 read 62000 down to 61991.
                ' Unfilled slots have sales 0 and a title of Nothing, which VB string comparison
                ' treats as equal to String.Empty, so the title check never shows an empty slot.
                ' If several entries share a sales figure, each row asking for it shows the
                ' lowest-index match not yet shown, since a shown entry's title is cleared. A row
                ' whose figure matches no titled entry stays blank with its placeholder.
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(62000)) Then
                    ' The figure shown is the sorted value, which equals this entry's own sales.
                    ' ScoreHelpers.FormatPlainNumber turns it into the label text.
                    Sales1Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(62000)))
                    ' Titles longer than 42 characters are cut to their first 42, so a
                    ' 50-character title loses its last 8. Artists are cut the same way below.
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel33.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel33.Content = ChartTitles(Index)
                    End If
                    ' Reading Length needs a non-Nothing artist. An entry without one throws here,
                    ' and the Catch stops the fill with this row's sales and title already set.
                    If ChartArtists(Index).Length > 42 Then
                        GetStatusLabel43.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        GetStatusLabel43.Content = ChartArtists(Index)
                    End If
                    Labels1Label.Content = ChartLabels(Index)
                    Genre1Label.Content = ChartGenres(Index)
                    ' On a matched row the border is set either way: shown when the label equals
                    ' the first element of BatchProcessor.AccountCodes, collapsed otherwise.
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border1.Visibility = Visibility.Visible
                    Else
                        Border1.Visibility = Visibility.Collapsed
                    End If
                    ' Only the title is cleared and the sales value stays. The title test at the
                    ' top of each later search is enough to exclude this entry.
                    ChartTitles(Index) = Nothing
                    Exit For
                End If
            Next

            ' Row 2 uses the second highest figure. With 700 stored at indices 4 and 9 and 900
            ' above it, row 2 takes index 4; its title is then cleared, so row 3, also asking for
            ' 700, takes index 9.
            For Index As Integer = 0 To 62000
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(61999)) Then
                    Sales2Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(61999)))
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel34.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel34.Content = ChartTitles(Index)
                    End If
                    If ChartArtists(Index).Length > 42 Then
                        GetStatusLabel44.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        GetStatusLabel44.Content = ChartArtists(Index)
                    End If
                    Labels2Label.Content = ChartLabels(Index)
                    Genre2Label.Content = ChartGenres(Index)
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border2.Visibility = Visibility.Visible
                    Else
                        Border2.Visibility = Visibility.Collapsed
                    End If
                    ChartTitles(Index) = Nothing
                    Exit For
                End If
            Next

            ' Row 3 repeats the steps with sorted index 61998, putting the title in
            ' GetStatusLabel35 and the artist in GetStatusLabel45.
            For Index As Integer = 0 To 62000
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(61998)) Then
                    Sales3Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(61998)))
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel35.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel35.Content = ChartTitles(Index)
                    End If
                    If ChartArtists(Index).Length > 42 Then
                        GetStatusLabel45.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        GetStatusLabel45.Content = ChartArtists(Index)
                    End If
                    Labels3Label.Content = ChartLabels(Index)
                    Genre3Label.Content = ChartGenres(Index)
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border3.Visibility = Visibility.Visible
                    Else
                        Border3.Visibility = Visibility.Collapsed
                    End If
                    ChartTitles(Index) = Nothing
                    Exit For
                End If
            Next

            ' Row 4 reads sorted index 61997. For rows 1 to 9 the title label number is always ten
            ' below the artist label number, here 36 and 46.
            For Index As Integer = 0 To 62000
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(61997)) Then
                    Sales4Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(61997)))
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel36.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel36.Content = ChartTitles(Index)
                    End If
                    If ChartArtists(Index).Length > 42 Then
                        GetStatusLabel46.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        GetStatusLabel46.Content = ChartArtists(Index)
                    End If
                    Labels4Label.Content = ChartLabels(Index)
                    Genre4Label.Content = ChartGenres(Index)
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border4.Visibility = Visibility.Visible
                    Else
                        Border4.Visibility = Visibility.Collapsed
                    End If
                    ChartTitles(Index) = Nothing
                    Exit For
                End If
            Next

            ' Row 5 reads sorted index 61996 and fills Sales5Label, Labels5Label, Genre5Label and
            ' Border5.
            For Index As Integer = 0 To 62000
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(61996)) Then
                    Sales5Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(61996)))
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel37.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel37.Content = ChartTitles(Index)
                    End If
                    If ChartArtists(Index).Length > 42 Then
                        GetStatusLabel47.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        GetStatusLabel47.Content = ChartArtists(Index)
                    End If
                    Labels5Label.Content = ChartLabels(Index)
                    Genre5Label.Content = ChartGenres(Index)
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border5.Visibility = Visibility.Visible
                    Else
                        Border5.Visibility = Visibility.Collapsed
                    End If
                    ChartTitles(Index) = Nothing
                    Exit For
                End If
            Next

            ' Row 6 reads sorted index 61995. With fewer than six titled entries this figure is 0
            ' and only matches a titled entry whose sales are 0.
            For Index As Integer = 0 To 62000
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(61995)) Then
                    Sales6Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(61995)))
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel38.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel38.Content = ChartTitles(Index)
                    End If
                    If ChartArtists(Index).Length > 42 Then
                        GetStatusLabel48.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        GetStatusLabel48.Content = ChartArtists(Index)
                    End If
                    Labels6Label.Content = ChartLabels(Index)
                    Genre6Label.Content = ChartGenres(Index)
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border6.Visibility = Visibility.Visible
                    Else
                        Border6.Visibility = Visibility.Collapsed
                    End If
                    ChartTitles(Index) = Nothing
                    Exit For
                End If
            Next

            ' Row 7 reads sorted index 61994, using title label 39 and artist label 49.
            For Index As Integer = 0 To 62000
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(61994)) Then
                    Sales7Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(61994)))
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel39.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel39.Content = ChartTitles(Index)
                    End If
                    If ChartArtists(Index).Length > 42 Then
                        GetStatusLabel49.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        GetStatusLabel49.Content = ChartArtists(Index)
                    End If
                    Labels7Label.Content = ChartLabels(Index)
                    Genre7Label.Content = ChartGenres(Index)
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border7.Visibility = Visibility.Visible
                    Else
                        Border7.Visibility = Visibility.Collapsed
                    End If
                    ChartTitles(Index) = Nothing
                    Exit For
                End If
            Next

            ' Row 8 reads sorted index 61993, using title label 40 and artist label 50.
            For Index As Integer = 0 To 62000
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(61993)) Then
                    Sales8Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(61993)))
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel40.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel40.Content = ChartTitles(Index)
                    End If
                    If ChartArtists(Index).Length > 42 Then
                        GetStatusLabel50.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        GetStatusLabel50.Content = ChartArtists(Index)
                    End If
                    Labels8Label.Content = ChartLabels(Index)
                    Genre8Label.Content = ChartGenres(Index)
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border8.Visibility = Visibility.Visible
                    Else
                        Border8.Visibility = Visibility.Collapsed
                    End If
                    ChartTitles(Index) = Nothing
                    Exit For
                End If
            Next

            ' Row 9 reads sorted index 61992, using title label 41 and artist label 51.
            For Index As Integer = 0 To 62000
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(61992)) Then
                    Sales9Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(61992)))
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel41.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel41.Content = ChartTitles(Index)
                    End If
                    If ChartArtists(Index).Length > 42 Then
                        GetStatusLabel51.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        GetStatusLabel51.Content = ChartArtists(Index)
                    End If
                    Labels9Label.Content = ChartLabels(Index)
                    Genre9Label.Content = ChartGenres(Index)
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border9.Visibility = Visibility.Visible
                    Else
                        Border9.Visibility = Visibility.Collapsed
                    End If
                    ChartTitles(Index) = Nothing
                    Exit For
                End If
            Next

            ' Row 10 reads sorted index 61991 and puts the artist in Artist10Label rather than a
            ' numbered status label.
            For Index As Integer = 0 To 62000
                If ChartTitles(Index) <> String.Empty AndAlso ChartSales(Index) = CLng(sortedSales(61991)) Then
                    Sales10Label.Content = ScoreHelpers.FormatPlainNumber(CLng(sortedSales(61991)))
                    If ChartTitles(Index).Length > 42 Then
                        GetStatusLabel42.Content = ChartTitles(Index).Substring(0, 42)
                    Else
                        GetStatusLabel42.Content = ChartTitles(Index)
                    End If
                    If ChartArtists(Index).Length > 42 Then
                        Artist10Label.Content = ChartArtists(Index).Substring(0, 42)
                    Else
                        Artist10Label.Content = ChartArtists(Index)
                    End If
                    Labels10Label.Content = ChartLabels(Index)
                    Genre10Label.Content = ChartGenres(Index)
                    If ChartLabels(Index) = BatchProcessor.AccountCodes(0) Then
                        Border10.Visibility = Visibility.Visible
                    Else
                        Border10.Visibility = Visibility.Collapsed
                    End If
                    ' No later search reads ChartTitles, so this last match leaves its title in
                    ' place.
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Logs the message and the full exception text, including the stack trace, joined by
            ' StringDecoder strings. The exception is not rethrown, so the caller sees a normal
            ' return.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            ' Runs on both the normal and the error path. Assigning Nothing to an Integer stores
            ' 0, and assigning it to an array drops this method's reference.
            Before_Counter = Nothing
            After_Counter = Nothing
            Get_ItemCount = Nothing

            ChartTitles = Nothing
            ChartArtists = Nothing
            ChartSales = Nothing
            ChartLabels = Nothing
            ChartGenres = Nothing
            ChartValueA = Nothing
            ChartValueB = Nothing
            ChartValueC = Nothing
            ChartValueD = Nothing
            RecordFields = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time WPF raises Loaded for this control, so the reset of index and scroll range
    ''' below repeats on every load.
    ''' </summary>
    Private Sub OnLoaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The same culture LoadRecords uses is set on the UI thread before either call below runs.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            ' The chart index and the scroll bar range are set before LoadTopTen and
            ' LoadChartSummary run, so both calls see the index at 1 and the bar limited to 1
            ' through 10. Setting Minimum to 1 also makes WPF coerce the bar's Value into that
            ' range.
            _chartIndex = 1

            SetScrollBar.Minimum = 1
            SetScrollBar.Maximum = 10

            Call LoadTopTen()
            LoadChartSummary()
        Catch ex As Exception
            ' A failure in either call is logged the same way as in LoadRecords and not raised, so
            ' the Loaded handler returns normally. A failure in LoadTopTen also skips
            ' LoadChartSummary.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally

        End Try
    End Sub

End Class
