' Fills a ten-place chart in this user control from the parallel per-row arrays in RecordStore.
' LoadTopTen copies rows 0 to 2000 into the fields Rankings and RankLabels and sorts them together
' with a comparer. It then writes the first ten sorted sales figures. For each of the ten places,
' it scans RecordStore again to find the source row and fills that place's date, peak, title,
' artist, label, genre, weeks, tooltips and border. The thread culture is set first and stays set
' afterwards, and any exception stops the fill where it is and goes to the error log.
Imports System.Globalization
Imports System.Threading
Imports System.Windows

Partial Public NotInheritable Class User_Charts
    Inherits System.Windows.Controls.UserControl

#Region "User : Top_10"

    ''' <summary>
    ''' Needs RecordStore's SongTitles, ArtistNames (second index 0), SalesCounts and the other
    ''' per-row arrays to hold at least 2001 rows. Rankings and RankLabels need at least 2001 slots
    ''' too. With fewer, an index error is thrown and lands in the Catch, which logs it and leaves
    ''' the chart as far as it got. Each call overwrites slots 0 to 2000 of both fields and refills
    ''' every place it can match, so calling it again after RecordStore changes redraws the chart.
    ''' </summary>
    Private Sub LoadTopTen()
        ' Both cultures are created with useUserOverride True, so user settings made in Windows
        ' for that culture are honoured. Neither is restored at the end, so they outlive this call
        ' on the calling thread and affect any later culture-dependent formatting there.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Declared outside the Try so that the Finally can reach it; the copy loop below uses it
        ' as its index.
        Dim counter As Integer = 0
        ' The comparer alone decides the sort order. The code takes whatever sits at index 0 after
        ' sorting as place 1, index 1 as place 2, and so on up to index 9. It is declared outside
        ' the Try for the same reason as counter.
        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        Try
            ' The range is set before any row is read, so it is in place even if a later step
            ' throws.
            SetScrollBar.Minimum = 1
            SetScrollBar.Maximum = 10
            ' Copies every row, including rows with an empty title, into the two sort arrays.
            ' Empty rows therefore take part in the sort and can land in the top ten.
            For counter = 0 To 2000
                ' The key text joins title and artist with no separator: title "Blue" with artist
                ' "Sky" gives "BlueSky", and so does title "Blu" with artist "eSky". The later
                ' search cannot tell such rows apart unless their sales differ. VB's & operator
                ' joins a Nothing title or artist as empty text.
                RankLabels(counter) = RecordStore.SongTitles(counter) & RecordStore.ArtistNames(counter, 0)
                ' Slot n of Rankings must stay paired with slot n of RankLabels; the two-array
                ' sort below keeps that pairing.
                Rankings(counter) = RecordStore.SalesCounts(counter)
            Next
            ' With two arrays, Array.Sort reorders Rankings by the comparer and moves each
            ' RankLabels entry along with its key. After the call, Rankings(k) and RankLabels(k)
            ' still describe the same row. This sort is not stable, so entries the comparer treats
            ' as equal may come out in any order.
            Array.Sort(Rankings, RankLabels, comparer)
            ' Runs after the sort and before any place is written. The sales labels set next come
            ' from the sorted keys alone and do not depend on the row search.
            ClearChartRows()
            ' Each sales label reads a sorted key directly. For example, if Rankings(0) is 52000
            ' after sorting, Sales1Label shows FormatPlainNumber(52000) before any row lookup
            ' runs.
            Sales1Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(0))
            Sales2Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(1))
            Sales3Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(2))
            Sales4Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(3))
            Sales5Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(4))
            Sales6Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(5))
            Sales7Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(6))
            Sales8Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(7))
            Sales9Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(8))
            ' Only indexes 0 to 9 are shown, although all 2001 copied rows were sorted; entries
            ' from index 10 onward are not used by this method.
            Sales10Label.Content = ScoreHelpers.FormatPlainNumber(Rankings(9))

            ' This finds the RecordStore row behind place 1. The row must have the same sales and
            ' the same joined title and artist text as the sorted entry. Exit For stops at the
            ' first match, so when rows tie on both, the lowest row index fills the place. Rows
            ' with an empty title are skipped. If the entry for this place came from such a row,
            ' nothing matches, and the place stays as ClearChartRows left it, blank but for its
            ' sales.
            For rowIndex As Integer = 0 To 2000
                ' VB's <> treats a Nothing string as equal to String.Empty, so a row whose title
                ' is Nothing is skipped like an empty one, and the Length calls below never see a
                ' Nothing title. The inner And evaluates both the sales test and the text test,
                ' but only after the title test has passed.
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(0) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(0)) Then
                    ' The title label's tooltip is the full joined key, title followed directly by
                    ' artist, without truncation. A title cut to 42 characters below can still be
                    ' read in full here.
                    GetStatusLabel33.ToolTip = RankLabels(0)
                    ' The counts text is a fixed fragment, the formatted SongCounts value, a
                    ' second fragment and the formatted ShowCounts value. It is built three times
                    ' for the artist, sales and label controls of this place. A change to its
                    ' wording has to be made in all three lines and in the other nine places.
                    GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    ' Column mapping used by every place: GetStatusLabel13 to 22 hold release
                    ' dates for places 1 to 10, and 23 to 32 hold the peak. GetStatusLabel33 to 42
                    ' hold the title, and 43 to 51 hold the artist for places 1 to 9.
                    ' Artist10Label takes the artist for place 10.
                    GetStatusLabel13.Content = RecordStore.ReleaseDates(rowIndex)
                    ' A peak of zero is shown as a fixed text from StringDecoder instead of the
                    ' number. Any other value, negative ones included, is shown as the number
                    ' itself.
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel23.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    ' Titles longer than 42 characters are cut to their first 42: a 50-character
                    ' title shows characters 1 to 42 and loses the last 8. Titles of 42 characters
                    ' or fewer are shown whole.
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel33.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel33.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    ' The artist is cut the same way. Its own tooltip holds the counts text, not
                    ' the name, so a cut name can be read in full only in the title label's
                    ' tooltip. A Nothing artist can still match, because & joined it as empty
                    ' text. Its Length call would then throw and send the rest of the fill to the
                    ' Catch.
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        GetStatusLabel43.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        GetStatusLabel43.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    ' Label, genre and weeks are copied from the matched row as they are, with no
                    ' truncation or formatting, unlike title and artist.
                    Labels1Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre1Label.Content = RecordStore.Genres(rowIndex)
                    Weeks1Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    ' The border is Visible only when the row's record label equals
                    ' BatchProcessor.AccountCodes(0), and Collapsed otherwise. The comparison uses
                    ' VB's string =, so its case rule follows Option Compare, which is binary
                    ' unless Text is set. Both branches leave the loop, so only the first matching
                    ' row sets the border.
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border1.Visibility = Visibility.Visible
                        Exit For
                    End If
                    ' Reached only when the labels differ. Collapsed, unlike Hidden, also removes
                    ' the border from layout.
                    Border1.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next

            ' Place 2 runs the same search with index 1 of the sorted arrays and controls numbered
            ' one higher. Each of the ten loops starts again from row 0, so when matches sit near
            ' the end the fill reads up to 2001 rows per place, 20010 in all.
            For rowIndex As Integer = 0 To 2000
                ' If places 1 and 2 came from two rows that tie on both sales and joined text,
                ' both searches stop at the same lowest row, so both places show that row's
                ' details.
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(1) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(1)) Then
                    GetStatusLabel34.ToolTip = RankLabels(1)
                    GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    GetStatusLabel14.Content = RecordStore.ReleaseDates(rowIndex)
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel24.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel34.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel34.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        GetStatusLabel44.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        GetStatusLabel44.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    Labels2Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre2Label.Content = RecordStore.Genres(rowIndex)
                    Weeks2Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border2.Visibility = Visibility.Visible
                        Exit For
                    End If
                    Border2.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next

            ' Place 3 uses sorted index 2, GetStatusLabel15, 25, 35 and 45, the number-3 labels
            ' and Border3. Places are filled one after another, so an exception in a later place
            ' leaves this one already filled.
            For rowIndex As Integer = 0 To 2000
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(2) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(2)) Then
                    GetStatusLabel35.ToolTip = RankLabels(2)
                    GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    GetStatusLabel15.Content = RecordStore.ReleaseDates(rowIndex)
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel25.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel35.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel35.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        GetStatusLabel45.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        GetStatusLabel45.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    Labels3Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre3Label.Content = RecordStore.Genres(rowIndex)
                    Weeks3Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border3.Visibility = Visibility.Visible
                        Exit For
                    End If
                    Border3.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next

            ' Place 4 uses sorted index 3, GetStatusLabel16, 26, 36 and 46, the number-4 labels
            ' and Border4.
            For rowIndex As Integer = 0 To 2000
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(3) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(3)) Then
                    GetStatusLabel36.ToolTip = RankLabels(3)
                    GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    GetStatusLabel16.Content = RecordStore.ReleaseDates(rowIndex)
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel26.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel36.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel36.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        GetStatusLabel46.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        GetStatusLabel46.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    Labels4Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre4Label.Content = RecordStore.Genres(rowIndex)
                    Weeks4Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border4.Visibility = Visibility.Visible
                        Exit For
                    End If
                    Border4.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next

            ' Place 5 uses sorted index 4, GetStatusLabel17, 27, 37 and 47, the number-5 labels
            ' and Border5.
            For rowIndex As Integer = 0 To 2000
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(4) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(4)) Then
                    GetStatusLabel37.ToolTip = RankLabels(4)
                    GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    GetStatusLabel17.Content = RecordStore.ReleaseDates(rowIndex)
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel27.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel37.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel37.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        GetStatusLabel47.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        GetStatusLabel47.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    Labels5Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre5Label.Content = RecordStore.Genres(rowIndex)
                    Weeks5Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border5.Visibility = Visibility.Visible
                        Exit For
                    End If
                    Border5.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next

            ' Place 6 uses sorted index 5, GetStatusLabel18, 28, 38 and 48, the number-6 labels
            ' and Border6.
            For rowIndex As Integer = 0 To 2000
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(5) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(5)) Then
                    GetStatusLabel38.ToolTip = RankLabels(5)
                    GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    GetStatusLabel18.Content = RecordStore.ReleaseDates(rowIndex)
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel28.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel38.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel38.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        GetStatusLabel48.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        GetStatusLabel48.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    Labels6Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre6Label.Content = RecordStore.Genres(rowIndex)
                    Weeks6Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border6.Visibility = Visibility.Visible
                        Exit For
                    End If
                    Border6.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next

            ' Place 7 uses sorted index 6, GetStatusLabel19, 29, 39 and 49, the number-7 labels
            ' and Border7.
            For rowIndex As Integer = 0 To 2000
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(6) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(6)) Then
                    GetStatusLabel39.ToolTip = RankLabels(6)
                    GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    GetStatusLabel19.Content = RecordStore.ReleaseDates(rowIndex)
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel29.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel39.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel39.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        GetStatusLabel49.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        GetStatusLabel49.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    Labels7Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre7Label.Content = RecordStore.Genres(rowIndex)
                    Weeks7Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border7.Visibility = Visibility.Visible
                        Exit For
                    End If
                    Border7.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next

            ' Place 8 uses sorted index 7, GetStatusLabel20, 30, 40 and 50, the number-8 labels
            ' and Border8.
            For rowIndex As Integer = 0 To 2000
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(7) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(7)) Then
                    GetStatusLabel40.ToolTip = RankLabels(7)
                    GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    GetStatusLabel20.Content = RecordStore.ReleaseDates(rowIndex)
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel30.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel40.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel40.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        GetStatusLabel50.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        GetStatusLabel50.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    Labels8Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre8Label.Content = RecordStore.Genres(rowIndex)
                    Weeks8Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border8.Visibility = Visibility.Visible
                        Exit For
                    End If
                    Border8.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next

            ' Place 9 uses sorted index 8, GetStatusLabel21, 31, 41 and 51, the number-9 labels
            ' and Border9.
            For rowIndex As Integer = 0 To 2000
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(8) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(8)) Then
                    GetStatusLabel41.ToolTip = RankLabels(8)
                    GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    GetStatusLabel21.Content = RecordStore.ReleaseDates(rowIndex)
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel31.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel41.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel41.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        GetStatusLabel51.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        GetStatusLabel51.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    Labels9Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre9Label.Content = RecordStore.Genres(rowIndex)
                    Weeks9Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border9.Visibility = Visibility.Visible
                        Exit For
                    End If
                    Border9.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next

            ' Place 10 uses sorted index 9, GetStatusLabel22, 32 and 42, and Artist10Label where
            ' the other places use a fourth GetStatusLabel, together with the number-10 labels and
            ' Border10.
            For rowIndex As Integer = 0 To 2000
                If RecordStore.SongTitles(rowIndex) <> String.Empty AndAlso (RecordStore.SalesCounts(rowIndex) = Rankings(9) And RecordStore.SongTitles(rowIndex) & RecordStore.ArtistNames(rowIndex, 0) = RankLabels(9)) Then
                    GetStatusLabel42.ToolTip = RankLabels(9)
                    ' Artist10Label gets the counts tooltip here and the possibly cut artist name
                    ' below, the same pair of roles GetStatusLabel43 to 51 have for places 1 to 9.
                    Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.SongCounts(rowIndex)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.ShowCounts(rowIndex))
                    GetStatusLabel22.Content = RecordStore.ReleaseDates(rowIndex)
                    If RecordStore.PeakPositions(rowIndex) = 0 Then
                        GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                    Else
                        GetStatusLabel32.Content = RecordStore.PeakPositions(rowIndex)
                    End If
                    If RecordStore.SongTitles(rowIndex).Length > 42 Then
                        GetStatusLabel42.Content = RecordStore.SongTitles(rowIndex).Substring(0, 42)
                    Else
                        GetStatusLabel42.Content = RecordStore.SongTitles(rowIndex)
                    End If
                    If RecordStore.ArtistNames(rowIndex, 0).Length > 42 Then
                        Artist10Label.Content = RecordStore.ArtistNames(rowIndex, 0).Substring(0, 42)
                    Else
                        Artist10Label.Content = RecordStore.ArtistNames(rowIndex, 0)
                    End If
                    Labels10Label.Content = RecordStore.RecordLabels(rowIndex)
                    Genre10Label.Content = RecordStore.Genres(rowIndex)
                    Weeks10Label.Content = RecordStore.WeeksOnChart(rowIndex)
                    If RecordStore.RecordLabels(rowIndex) = BatchProcessor.AccountCodes(0) Then
                        Border10.Visibility = Visibility.Visible
                        Exit For
                    End If
                    Border10.Visibility = Visibility.Collapsed
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Logs a fixed prefix, the message, a fixed separator and the full ex.ToString() with
            ' its stack trace. The exception is not rethrown, so the caller sees a normal return.
            ' Places filled before the failure keep their new values, later ones keep what
            ' ClearChartRows or an earlier call left, and the culture change from the start stays.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            ' Only the two locals are reset. The Rankings and RankLabels fields keep their sorted
            ' contents until the next call.
            counter = 0
            comparer = Nothing
        End Try
    End Sub

#End Region

End Class
