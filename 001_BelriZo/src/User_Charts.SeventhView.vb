' Fills a ten-row top-sales chart in this control from the parallel song arrays in RecordStore.
' LoadCharts sets the thread culture, copies slots 0 to 2000 into _sixthKeys (title joined to
' artist) and _sixthValues (sales), and sorts the two arrays together with NumComp. It then
' empties every row through ClearChartRows and writes the first ten sorted sales figures. For each
' of those ten sorted entries it scans RecordStore again for the first slot with the same sales
' and joined key, and copies that slot's rating, count, title, artist, label, genre, weeks and
' range tooltips into the row. Any exception stops the fill part-way and is written to the error
' log instead of reaching the caller.
Imports System.Threading
Imports System.Globalization
Imports Microsoft.Win32
Imports Xceed.Wpf.Toolkit
Imports MySql.Data.MySqlClient
Imports System.Windows
Imports System.Windows.Controls.Primitives
Partial Public NotInheritable Class User_Charts
    Inherits System.Windows.Controls.UserControl

    ' Variables used for the chart functions

#Region "Charts"
    ''' <summary>
    ''' Every loop runs from 0 to 2000 inclusive, so RecordStore's song arrays and both sort arrays
    ''' must hold at least 2001 entries each. A shorter array throws IndexOutOfRangeException, which
    ''' the Catch logs, leaving the chart partly filled. Besides the thread culture, the method
    ''' writes the two sort arrays, the scroll bar range and the row controls.
    ''' </summary>
    Private Sub LoadCharts()
        ' Set The Language
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' i counts only the fill loop; the ten row searches use their own k.
        Dim i As Integer = 0
        ' NumComp is applied to _sixthValues in the sort below, so its ordering alone decides
        ' which ten entries reach the chart and in what row order.
        Dim NumComp As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Try
            ' The scroll bar range is set before any data work, so it is already 1 to 4 even if a
            ' later step throws.
            SetScrollBar.Minimum = 1
            SetScrollBar.Maximum = 4
            ' Rebuilds both sort arrays from scratch on each call. Slot i gets the title followed
            ' directly by the artist, with no separator, and that slot's sales. Example: title
            ' "Song" and artist "Band" at slot 5 give the key "SongBand" and the sales of slot 5.
            For i = 0 To 2000
                _sixthKeys(i) = RecordStore.SongTitles(i) + RecordStore.SongArtists(i)
                _sixthValues(i) = RecordStore.SongSales(i)
            Next
            ' Array.Sort with a keys array, an items array and a comparer orders _sixthValues with
            ' NumComp and moves each _sixthKeys entry along with its value. Index j of both arrays
            ' therefore still describes the same song afterwards. Array.Sort is not stable, so
            ' entries with equal sales may come out in either order.
            Array.Sort(_sixthValues, _sixthKeys, NumComp)
            ' Indices 0 to 9 after the sort become rows 1 to 10, so the row order is whatever
            ' order NumComp produces. The sales column is written here, before any row search, so
            ' it shows even when no song is found for that row.
            ' Every row is emptied first, so a row whose search below finds no song shows blank
            ' cells and no highlight.
            ClearChartRows()
            ' Sales labels 1 to 10 read sorted indices 0 to 9. Only their Content is set here;
            ' their tooltips come from the row searches below.
            Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(0))
            Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(1))
            Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(2))
            Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(3))
            Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(4))
            Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(5))
            Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(6))
            Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(7))
            Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(8))
            Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_sixthValues(9))
            ' Row 1 search: walks RecordStore from slot 0 and takes the first slot whose sales
            ' equal _sixthValues(0) and whose title plus artist equals _sixthKeys(0). Because the
            ' join has no separator, title "AB" with artist "C" and title "A" with artist "BC"
            ' both give "ABC". With equal sales the lower slot wins.
            For k = 0 To 2000
                ' Songs with an empty title are never shown. If the sorted entry at this position
                ' came from an empty slot, no k matches. The row's labels, tooltips and border
                ' then stay as emptied above.
                If RecordStore.SongTitles(k) <> "" Then
                    ' Both tests must hold. Sales alone would mix up songs with the same figure,
                    ' and the key alone would mix up songs that share a title and artist but
                    ' differ in sales.
                    If RecordStore.SongSales(k) = _sixthValues(0) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(0) Then
                        ' The title cell's tooltip holds the full joined key, so a title cut to 42
                        ' characters below can still be read whole on hover, followed directly by
                        ' the artist.
                        GetStatusLabel33.ToolTip = _sixthKeys(0)
                        ' The artist, sales and label cells all get the same tooltip. It is built
                        ' from a decoded prefix, the range start, a decoded separator and the
                        ' range end, with both numbers passed through
                        ' ScoreHelpers.FormatPlainNumber.
                        GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales1Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels1Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        ' The rating goes into Content as stored, without formatting.
                        GetStatusLabel13.Content = RecordStore.SongRatings(k)
                        ' A count of exactly zero shows a decoded text in place of the digit 0;
                        ' any other count is shown as the number itself.
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel23.Content = RecordStore.SongCounts(k)
                        End If
                        ' A title longer than 42 characters shows only its first 42, and a title
                        ' of exactly 42 is shown whole. Example: a 50-character title shows
                        ' characters 1 to 42 and drops the last 8.
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel33.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel33.Content = RecordStore.SongTitles(k)
                        End If
                        ' The artist is cut by the same 42-character rule as the title,
                        ' independently of the title's length.
                        If RecordStore.SongArtists(k).Length > 42 Then
                            GetStatusLabel43.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            GetStatusLabel43.Content = RecordStore.SongArtists(k)
                        End If
                        ' Label, genre and weeks are copied into Content as stored, neither cut
                        ' nor formatted.
                        Labels1Label.Content = RecordStore.SongLabels(k)
                        Genre1Label.Content = RecordStore.SongGenres(k)
                        Weeks1Label.Content = RecordStore.SongWeeks(k)
                        ' The row's highlight border shows only when the song's label equals the
                        ' first entry of BatchProcessor.AccountCodes; any other label keeps it
                        ' collapsed.
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border1.Visibility = Visibility.Visible
                        Else
                            Border1.Visibility = Visibility.Collapsed
                        End If
                        ' Exit For stops at the first match. When two slots carry the same sales
                        ' and joined key, only the lower-numbered slot is ever shown.
                        Exit For
                    End If
                End If
            Next

            ' Row 2 search, same rule with sorted index 1. For row n, the rating, count, title and
            ' artist cells are the GetStatusLabel controls numbered 12+n, 22+n, 32+n and 42+n, so
            ' row 2 uses 14, 24, 34 and 44 with Sales2Label, Labels2Label, Genre2Label,
            ' Weeks2Label and Border2.
            For k = 0 To 2000
                ' This test also skips slots whose title is Nothing, because VB string comparison
                ' treats Nothing as equal to the empty string.
                If RecordStore.SongTitles(k) <> "" Then
                    ' If sorted entries 0 and 1 carry the same key and sales, this search stops at
                    ' the same slot as row 1, and both rows show the same song.
                    If RecordStore.SongSales(k) = _sixthValues(1) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(1) Then
                        GetStatusLabel34.ToolTip = _sixthKeys(1)
                        GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales2Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels2Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        ' Row 2 rating cell; like every row, it is overwritten only when a
                        ' matching slot is found.
                        GetStatusLabel14.Content = RecordStore.SongRatings(k)
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel24.Content = RecordStore.SongCounts(k)
                        End If
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel34.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel34.Content = RecordStore.SongTitles(k)
                        End If
                        If RecordStore.SongArtists(k).Length > 42 Then
                            GetStatusLabel44.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            GetStatusLabel44.Content = RecordStore.SongArtists(k)
                        End If
                        Labels2Label.Content = RecordStore.SongLabels(k)
                        Genre2Label.Content = RecordStore.SongGenres(k)
                        Weeks2Label.Content = RecordStore.SongWeeks(k)
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border2.Visibility = Visibility.Visible
                        Else
                            Border2.Visibility = Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next

            ' Row 3 search with sorted index 2, writing GetStatusLabel15, 25, 35 and 45. Each row
            ' search starts again at slot 0, so ten rows can cost up to ten full passes of 2001
            ' slots, about 20,010 checks.
            For k = 0 To 2000
                If RecordStore.SongTitles(k) <> "" Then
                    If RecordStore.SongSales(k) = _sixthValues(2) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(2) Then
                        GetStatusLabel35.ToolTip = _sixthKeys(2)
                        GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales3Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels3Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        GetStatusLabel15.Content = RecordStore.SongRatings(k)
                        ' Example: a count of 0 shows the decoded text, while a count of 7 shows
                        ' 7.
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel25.Content = RecordStore.SongCounts(k)
                        End If
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel35.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel35.Content = RecordStore.SongTitles(k)
                        End If
                        If RecordStore.SongArtists(k).Length > 42 Then
                            GetStatusLabel45.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            GetStatusLabel45.Content = RecordStore.SongArtists(k)
                        End If
                        Labels3Label.Content = RecordStore.SongLabels(k)
                        Genre3Label.Content = RecordStore.SongGenres(k)
                        Weeks3Label.Content = RecordStore.SongWeeks(k)
                        ' Border3 is set one way or the other on every match, so after a match it
                        ' reflects only this load's song.
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border3.Visibility = Visibility.Visible
                        Else
                            Border3.Visibility = Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next

            ' Row 4 search with sorted index 3, writing GetStatusLabel16, 26, 36 and 46, the
            ' 4-suffixed labels and Border4.
            For k = 0 To 2000
                If RecordStore.SongTitles(k) <> "" Then
                    If RecordStore.SongSales(k) = _sixthValues(3) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(3) Then
                        GetStatusLabel36.ToolTip = _sixthKeys(3)
                        GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales4Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels4Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        GetStatusLabel16.Content = RecordStore.SongRatings(k)
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel26.Content = RecordStore.SongCounts(k)
                        End If
                        ' A 42-character title is not cut, but a 43-character title loses its last
                        ' character.
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel36.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel36.Content = RecordStore.SongTitles(k)
                        End If
                        If RecordStore.SongArtists(k).Length > 42 Then
                            GetStatusLabel46.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            GetStatusLabel46.Content = RecordStore.SongArtists(k)
                        End If
                        Labels4Label.Content = RecordStore.SongLabels(k)
                        Genre4Label.Content = RecordStore.SongGenres(k)
                        Weeks4Label.Content = RecordStore.SongWeeks(k)
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border4.Visibility = Visibility.Visible
                        Else
                            Border4.Visibility = Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next

            ' Row 5 search with sorted index 4, writing GetStatusLabel17, 27, 37 and 47. An
            ' exception raised in any search jumps to the Catch: rows already filled keep their
            ' contents, and later rows show only the sales figures written before the searches.
            For k = 0 To 2000
                If RecordStore.SongTitles(k) <> "" Then
                    If RecordStore.SongSales(k) = _sixthValues(4) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(4) Then
                        GetStatusLabel37.ToolTip = _sixthKeys(4)
                        GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales5Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels5Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        GetStatusLabel17.Content = RecordStore.SongRatings(k)
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel27.Content = RecordStore.SongCounts(k)
                        End If
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel37.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel37.Content = RecordStore.SongTitles(k)
                        End If
                        ' Artists follow the same 42-character rule; the full artist still appears
                        ' at the end of the title cell's tooltip.
                        If RecordStore.SongArtists(k).Length > 42 Then
                            GetStatusLabel47.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            GetStatusLabel47.Content = RecordStore.SongArtists(k)
                        End If
                        Labels5Label.Content = RecordStore.SongLabels(k)
                        Genre5Label.Content = RecordStore.SongGenres(k)
                        Weeks5Label.Content = RecordStore.SongWeeks(k)
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border5.Visibility = Visibility.Visible
                        Else
                            Border5.Visibility = Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next

            ' Row 6 search with sorted index 5, writing GetStatusLabel18, 28, 38 and 48 with the
            ' 6-suffixed labels and Border6.
            For k = 0 To 2000
                If RecordStore.SongTitles(k) <> "" Then
                    If RecordStore.SongSales(k) = _sixthValues(5) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(5) Then
                        GetStatusLabel38.ToolTip = _sixthKeys(5)
                        GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales6Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels6Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        GetStatusLabel18.Content = RecordStore.SongRatings(k)
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel28.Content = RecordStore.SongCounts(k)
                        End If
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel38.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel38.Content = RecordStore.SongTitles(k)
                        End If
                        If RecordStore.SongArtists(k).Length > 42 Then
                            GetStatusLabel48.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            GetStatusLabel48.Content = RecordStore.SongArtists(k)
                        End If
                        Labels6Label.Content = RecordStore.SongLabels(k)
                        Genre6Label.Content = RecordStore.SongGenres(k)
                        Weeks6Label.Content = RecordStore.SongWeeks(k)
                        ' Label is compared as a whole string with the first account code, so a
                        ' partial match does not show the border.
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border6.Visibility = Visibility.Visible
                        Else
                            Border6.Visibility = Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next

            ' Row 7 search with sorted index 6, writing GetStatusLabel19, 29, 39 and 49 with the
            ' 7-suffixed labels and Border7.
            For k = 0 To 2000
                If RecordStore.SongTitles(k) <> "" Then
                    If RecordStore.SongSales(k) = _sixthValues(6) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(6) Then
                        GetStatusLabel39.ToolTip = _sixthKeys(6)
                        GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales7Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels7Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        GetStatusLabel19.Content = RecordStore.SongRatings(k)
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel29.Content = RecordStore.SongCounts(k)
                        End If
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel39.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel39.Content = RecordStore.SongTitles(k)
                        End If
                        If RecordStore.SongArtists(k).Length > 42 Then
                            GetStatusLabel49.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            GetStatusLabel49.Content = RecordStore.SongArtists(k)
                        End If
                        Labels7Label.Content = RecordStore.SongLabels(k)
                        Genre7Label.Content = RecordStore.SongGenres(k)
                        Weeks7Label.Content = RecordStore.SongWeeks(k)
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border7.Visibility = Visibility.Visible
                        Else
                            Border7.Visibility = Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next

            ' Row 8 search with sorted index 7, writing GetStatusLabel20, 30, 40 and 50 with the
            ' 8-suffixed labels and Border8.
            For k = 0 To 2000
                If RecordStore.SongTitles(k) <> "" Then
                    If RecordStore.SongSales(k) = _sixthValues(7) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(7) Then
                        GetStatusLabel40.ToolTip = _sixthKeys(7)
                        GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales8Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels8Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        GetStatusLabel20.Content = RecordStore.SongRatings(k)
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel30.Content = RecordStore.SongCounts(k)
                        End If
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel40.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel40.Content = RecordStore.SongTitles(k)
                        End If
                        If RecordStore.SongArtists(k).Length > 42 Then
                            GetStatusLabel50.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            GetStatusLabel50.Content = RecordStore.SongArtists(k)
                        End If
                        Labels8Label.Content = RecordStore.SongLabels(k)
                        Genre8Label.Content = RecordStore.SongGenres(k)
                        Weeks8Label.Content = RecordStore.SongWeeks(k)
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border8.Visibility = Visibility.Visible
                        Else
                            Border8.Visibility = Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next

            ' Row 9 search with sorted index 8, writing GetStatusLabel21, 31, 41 and 51 with the
            ' 9-suffixed labels and Border9.
            For k = 0 To 2000
                If RecordStore.SongTitles(k) <> "" Then
                    If RecordStore.SongSales(k) = _sixthValues(8) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(8) Then
                        GetStatusLabel41.ToolTip = _sixthKeys(8)
                        GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales9Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels9Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        GetStatusLabel21.Content = RecordStore.SongRatings(k)
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel31.Content = RecordStore.SongCounts(k)
                        End If
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel41.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel41.Content = RecordStore.SongTitles(k)
                        End If
                        If RecordStore.SongArtists(k).Length > 42 Then
                            GetStatusLabel51.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            GetStatusLabel51.Content = RecordStore.SongArtists(k)
                        End If
                        Labels9Label.Content = RecordStore.SongLabels(k)
                        Genre9Label.Content = RecordStore.SongGenres(k)
                        Weeks9Label.Content = RecordStore.SongWeeks(k)
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border9.Visibility = Visibility.Visible
                        Else
                            Border9.Visibility = Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next

            ' Row 10 search with sorted index 9. Rating, count and title use GetStatusLabel22, 32
            ' and 42, but the artist cell is Artist10Label rather than a GetStatusLabel control.
            For k = 0 To 2000
                If RecordStore.SongTitles(k) <> "" Then
                    If RecordStore.SongSales(k) = _sixthValues(9) And (RecordStore.SongTitles(k) + RecordStore.SongArtists(k)) = _sixthKeys(9) Then
                        GetStatusLabel42.ToolTip = _sixthKeys(9)
                        ' Artist10Label takes the range tooltip, in the same place as the artist
                        ' cell of the other rows.
                        Artist10Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Sales10Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))
                        Labels10Label.ToolTip = StringDecoder.GetString(1203243988) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeStart(k)) + StringDecoder.GetString(1203244012) + ScoreHelpers.FormatPlainNumber(RecordStore.SongRangeEnd(k))

                        GetStatusLabel22.Content = RecordStore.SongRatings(k)
                        If RecordStore.SongCounts(k) = 0 Then
                            GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel32.Content = RecordStore.SongCounts(k)
                        End If
                        If RecordStore.SongTitles(k).Length > 42 Then
                            GetStatusLabel42.Content = RecordStore.SongTitles(k).Substring(0, 42)
                        Else
                            GetStatusLabel42.Content = RecordStore.SongTitles(k)
                        End If
                        ' Artist10Label gets the same 42-character cut as the other artist cells.
                        If RecordStore.SongArtists(k).Length > 42 Then
                            Artist10Label.Content = RecordStore.SongArtists(k).Substring(0, 42)
                        Else
                            Artist10Label.Content = RecordStore.SongArtists(k)
                        End If
                        Labels10Label.Content = RecordStore.SongLabels(k)
                        Genre10Label.Content = RecordStore.SongGenres(k)
                        Weeks10Label.Content = RecordStore.SongWeeks(k)
                        If RecordStore.SongLabels(k) = BatchProcessor.AccountCodes(0) Then
                            Border10.Visibility = Visibility.Visible
                        Else
                            Border10.Visibility = Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            ' The log entry joins a decoded prefix, the message, a decoded separator and the full
            ' exception text with its stack trace. The exception is not rethrown, so callers of
            ' LoadCharts never see it.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = Nothing
            NumComp = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Empties all ten rows: content and tooltips blank, highlight collapsed.
    ''' </summary>
    Private Sub ClearChartRows()
        ' Each call passes as tipped the four cells that LoadCharts gives tooltips (title, artist,
        ' sales and label), and as plain the rating, count, genre and weeks cells, which only ever
        ' have Content set.
        ClearChartRow(Border1, New System.Windows.Controls.ContentControl() {GetStatusLabel33, GetStatusLabel43, Sales1Label, Labels1Label}, GetStatusLabel13, GetStatusLabel23, Genre1Label, Weeks1Label)
        ClearChartRow(Border2, New System.Windows.Controls.ContentControl() {GetStatusLabel34, GetStatusLabel44, Sales2Label, Labels2Label}, GetStatusLabel14, GetStatusLabel24, Genre2Label, Weeks2Label)
        ClearChartRow(Border3, New System.Windows.Controls.ContentControl() {GetStatusLabel35, GetStatusLabel45, Sales3Label, Labels3Label}, GetStatusLabel15, GetStatusLabel25, Genre3Label, Weeks3Label)
        ClearChartRow(Border4, New System.Windows.Controls.ContentControl() {GetStatusLabel36, GetStatusLabel46, Sales4Label, Labels4Label}, GetStatusLabel16, GetStatusLabel26, Genre4Label, Weeks4Label)
        ClearChartRow(Border5, New System.Windows.Controls.ContentControl() {GetStatusLabel37, GetStatusLabel47, Sales5Label, Labels5Label}, GetStatusLabel17, GetStatusLabel27, Genre5Label, Weeks5Label)
        ClearChartRow(Border6, New System.Windows.Controls.ContentControl() {GetStatusLabel38, GetStatusLabel48, Sales6Label, Labels6Label}, GetStatusLabel18, GetStatusLabel28, Genre6Label, Weeks6Label)
        ClearChartRow(Border7, New System.Windows.Controls.ContentControl() {GetStatusLabel39, GetStatusLabel49, Sales7Label, Labels7Label}, GetStatusLabel19, GetStatusLabel29, Genre7Label, Weeks7Label)
        ClearChartRow(Border8, New System.Windows.Controls.ContentControl() {GetStatusLabel40, GetStatusLabel50, Sales8Label, Labels8Label}, GetStatusLabel20, GetStatusLabel30, Genre8Label, Weeks8Label)
        ClearChartRow(Border9, New System.Windows.Controls.ContentControl() {GetStatusLabel41, GetStatusLabel51, Sales9Label, Labels9Label}, GetStatusLabel21, GetStatusLabel31, Genre9Label, Weeks9Label)
        ' Row 10 passes Artist10Label in the artist position, matching the cell LoadCharts fills
        ' for that row.
        ClearChartRow(Border10, New System.Windows.Controls.ContentControl() {GetStatusLabel42, Artist10Label, Sales10Label, Labels10Label}, GetStatusLabel22, GetStatusLabel32, Genre10Label, Weeks10Label)
    End Sub

    ''' <summary>
    ''' Collapses the row's highlight and sets Content to Nothing on every cell passed in. Only the
    ''' tipped cells also lose their ToolTip, because only those receive one in LoadCharts. The
    ''' border parameter is typed UIElement, so any element with Visibility can serve as the
    ''' highlight.
    ''' </summary>
    Private Sub ClearChartRow(border As UIElement, tipped As System.Windows.Controls.ContentControl(), ParamArray plain As System.Windows.Controls.ContentControl())
        ' Collapsed rather than Hidden, so the border takes no layout space until a matching song
        ' makes it Visible again.
        border.Visibility = Visibility.Collapsed
        For Each cell In tipped
            ' An emptied cell shows nothing, which is what a row without a matching song keeps.
            cell.Content = Nothing
            ' A ToolTip of Nothing means no tooltip appears on hover.
            cell.ToolTip = Nothing
        Next
        ' With no plain arguments, ParamArray supplies an empty array rather than Nothing, so this
        ' loop is simply skipped.
        For Each cell In plain
            cell.Content = Nothing
        Next
    End Sub
#End Region

End Class
