' Builds a ten-row sales chart from the shared RecordStore arrays. It copies slots 0 to 2000 of
' titles, artists and sales into the class fields _seventhKeys and _seventhValues, then sorts the
' two together so the sales figure sets the order and each joined title-artist key moves with its
' figure. The first ten sorted figures go straight into the sales labels. Then each of the ten
' rows runs its own linear search over the store to find the slot matching its sorted entry, and
' copies that slot's details into the row's labels, tooltips and border. An exception at any point
' is logged and stops the fill, and rows already written stay as they are.
Imports System.Globalization

Partial Public NotInheritable Class User_Charts
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Fills every cell of the ten chart rows from RecordStore, reading indices 0 to 2000 of each
    ''' store array it touches. It also writes WPF control properties directly, so it must run on
    ''' the thread that owns those controls. _seventhKeys and _seventhValues are shared with the
    ''' rest of the class and are overwritten in slots 0 to 2000 on every call, so their contents
    ''' after a call reflect only the latest run.
    ''' </summary>
    Private Sub PopulateTopTen()
        ' Both culture properties of the current thread are replaced here and are not restored
        ' when the method returns. Every later piece of code on this thread that reads the current
        ' culture sees the new one. The same decoded name is used for both properties.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        ' The comparer is passed to Array.Sort below, so it alone decides the order of the sales
        ' figures. Rows 1 to 10 simply take sorted positions 0 to 9, so the comparer's ordering
        ' decides which end of the ranking the chart shows.
        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Try
            ' Gives the scroll bar ten positions, 1 through 10, one for each chart row that this
            ' method fills.
            SetScrollBar.Minimum = 1
            SetScrollBar.Maximum = 10
            index = 0
            ' With Loop Until index > 2000, the body runs for index 0 through 2000 inclusive,
            ' which is 2001 passes. Every RecordStore array read here, and both target fields,
            ' need at least 2001 elements. If one is shorter, an IndexOutOfRangeException goes to
            ' the Catch before any sorting or label writing happens.
            Do
                ' The key is the title joined directly to the artist, with no separator. Slots
                ' with an empty title are still copied in and sorted like any other slot. The row
                ' searches below skip them, so if such a slot ranks in the top ten, only that
                ' row's sales figure is set. The other cells in the row stay blank.
                _seventhKeys(index) = RecordStore.Titles(index) & RecordStore.Artists(index)
                ' A title or artist that is Nothing joins as an empty string in VB concatenation,
                ' so such slots still get a key. Their sales figure takes part in the sort like
                ' any other.
                _seventhValues(index) = RecordStore.Sales(index)
                index = index + 1
            Loop Until index > 2000
            ' Array.Sort(keys, items, comparer) sorts _seventhValues and moves _seventhKeys in
            ' step, so value i and key i always come from the same source slot. For example, if
            ' slot 3 holds 900 with key "AB" and slot 7 holds 500 with key "CD", then wherever 900
            ' lands, "AB" lands at that same index. The .NET sort is not stable, so slots with
            ' equal sales can end up in any order among themselves.
            Array.Sort(_seventhValues, _seventhKeys, comparer)
            ' The ten sales figures are written before any row search runs. If a search later
            ' finds no match, the row shows the new sales figure beside blank cells.
            ClearChartRows()
            ' Row 1's sales cell shows sorted position 0, taken from the sorted copy and not from
            ' the store. It therefore appears even when the search below finds no matching slot.
            ' Rows 2 to 10 follow the same pattern with positions 1 to 9.
            Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(0))
            Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(1))
            Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(2))
            Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(3))
            Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(4))
            Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(5))
            Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(6))
            Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(7))
            Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(8))
            Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_seventhValues(9))

            ' Each row starts a fresh scan at 0 and runs up to 2000. In the worst case, when no
            ' row ever matches, the ten rows make 10 × 2001 = 20010 slot checks.
            Dim idx1 As Integer = 0
            Do
                ' VB string comparison treats Nothing as equal to String.Empty, so this test skips
                ' slots whose title is Nothing as well as those with an empty title. Neither kind
                ' can fill a row.
                If RecordStore.Titles(idx1) <> String.Empty Then
                    ' A record matches a row only when both its sales and its joined key equal the
                    ' sorted entry. The search stops at the first match, so the lowest index wins.
                    ' If two slots hold the same key and the same sales, both rows that rank them
                    ' show that first slot's details. If nothing in 0 to 2000 matches, the loop
                    ' ends quietly and this row stays blank, with no highlight.
                    If RecordStore.Sales(idx1) = _seventhValues(0) And RecordStore.Titles(idx1) & RecordStore.Artists(idx1) = _seventhKeys(0) Then
                        ' The title cell's tooltip gets the full joined key from the sorted copy,
                        ' not cut to 42 characters. This lets a long title be read in full, but
                        ' title and artist run together with no gap, so "AB" and "CD" show as
                        ' "ABCD".
                        GetStatusLabel33.ToolTip = _seventhKeys(0)
                        ' The artist, sales and label cells of the row all get the same tooltip
                        ' text. It is built from two decoded fragments placed around the matched
                        ' slot's previous sales and total sales, each formatted by
                        ' ScoreHelpers.FormatPlainNumber.
                        GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx1)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx1))
                        Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx1)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx1))
                        Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx1)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx1))
                        ' The row's status labels follow a fixed numbering. Row n uses
                        ' GetStatusLabel(12+n) for the peak, (22+n) for the last position, (32+n)
                        ' for the title and (42+n) for the artist. Row 1 therefore uses 13, 23, 33
                        ' and 43.
                        GetStatusLabel13.Content = RecordStore.PeakPositions(idx1)
                        ' A last position of exactly 0 is shown as a fixed decoded text instead of
                        ' the digit. Any other value, including a negative one, is shown as the
                        ' number itself.
                        If RecordStore.LastPositions(idx1) = 0 Then
                            GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel23.Content = RecordStore.LastPositions(idx1)
                        End If

                        ' Only titles longer than 42 characters are cut, keeping characters 0 to
                        ' 41. A 50-character title shows its first 42 characters, and a title of
                        ' exactly 42 is shown whole.
                        If RecordStore.Titles(idx1).Length > 42 Then
                            GetStatusLabel33.Content = RecordStore.Titles(idx1).Substring(0, 42)
                        Else
                            GetStatusLabel33.Content = RecordStore.Titles(idx1)
                        End If
                        ' Artists are cut by the same 42-character rule. A Nothing artist would
                        ' throw on .Length here and end the whole fill in the Catch.
                        If RecordStore.Artists(idx1).Length > 42 Then
                            GetStatusLabel43.Content = RecordStore.Artists(idx1).Substring(0, 42)
                        Else
                            GetStatusLabel43.Content = RecordStore.Artists(idx1)
                        End If
                        ' The record label, genre and weeks-on-chart values are shown as stored,
                        ' with no truncation or zero handling.
                        Labels1Label.Content = RecordStore.RecordLabels(idx1)
                        Genre1Label.Content = RecordStore.Genres(idx1)
                        Weeks1Label.Content = RecordStore.WeeksOnChart(idx1)
                        ' The row's border is shown only when the record label exactly equals the
                        ' first entry of BatchProcessor.AccountCodes, and is collapsed otherwise.
                        ' This method sets the border only when the row finds a match. On a row
                        ' with no match, the border is left as it was.
                        If RecordStore.RecordLabels(idx1) = BatchProcessor.AccountCodes(0) Then
                            Border1.Visibility = Visibility.Visible
                        Else
                            Border1.Visibility = Visibility.Collapsed
                        End If
                        ' Exit Do leaves only this row's search. The searches for the remaining
                        ' rows still run, each starting again from slot 0.
                        Exit Do
                    End If
                End If
                idx1 = idx1 + 1
            Loop Until idx1 > 2000

            ' Row 2 repeats the row 1 search against sorted position 1. It writes
            ' GetStatusLabel14, 24, 34 and 44, along with Sales2Label, Labels2Label, Genre2Label,
            ' Weeks2Label and Border2.
            Dim idx2 As Integer = 0
            Do
                If RecordStore.Titles(idx2) <> String.Empty Then
                    If RecordStore.Sales(idx2) = _seventhValues(1) And RecordStore.Titles(idx2) & RecordStore.Artists(idx2) = _seventhKeys(1) Then
                        ' The tooltip shows _seventhKeys(1), the sorted key that this slot was
                        ' just matched against, so it always shows the same text as the matched
                        ' slot's joined title and artist.
                        GetStatusLabel34.ToolTip = _seventhKeys(1)
                        GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx2)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx2))
                        Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx2)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx2))
                        Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx2)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx2))
                        GetStatusLabel14.Content = RecordStore.PeakPositions(idx2)
                        If RecordStore.LastPositions(idx2) = 0 Then
                            GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel24.Content = RecordStore.LastPositions(idx2)
                        End If

                        If RecordStore.Titles(idx2).Length > 42 Then
                            GetStatusLabel34.Content = RecordStore.Titles(idx2).Substring(0, 42)
                        Else
                            GetStatusLabel34.Content = RecordStore.Titles(idx2)
                        End If
                        If RecordStore.Artists(idx2).Length > 42 Then
                            GetStatusLabel44.Content = RecordStore.Artists(idx2).Substring(0, 42)
                        Else
                            GetStatusLabel44.Content = RecordStore.Artists(idx2)
                        End If
                        Labels2Label.Content = RecordStore.RecordLabels(idx2)
                        Genre2Label.Content = RecordStore.Genres(idx2)
                        Weeks2Label.Content = RecordStore.WeeksOnChart(idx2)
                        If RecordStore.RecordLabels(idx2) = BatchProcessor.AccountCodes(0) Then
                            Border2.Visibility = Visibility.Visible
                        Else
                            Border2.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                idx2 = idx2 + 1
            Loop Until idx2 > 2000

            ' Row 3 searches for sorted position 2. It writes GetStatusLabel15, 25, 35 and 45 and
            ' the row 3 sales, label, genre, weeks and border controls.
            Dim idx3 As Integer = 0
            Do
                If RecordStore.Titles(idx3) <> String.Empty Then
                    If RecordStore.Sales(idx3) = _seventhValues(2) And RecordStore.Titles(idx3) & RecordStore.Artists(idx3) = _seventhKeys(2) Then
                        GetStatusLabel35.ToolTip = _seventhKeys(2)
                        GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx3)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx3))
                        Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx3)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx3))
                        Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx3)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx3))
                        GetStatusLabel15.Content = RecordStore.PeakPositions(idx3)
                        ' As in the other rows, a last position of 0 gets the decoded text instead
                        ' of the number.
                        If RecordStore.LastPositions(idx3) = 0 Then
                            GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel25.Content = RecordStore.LastPositions(idx3)
                        End If

                        If RecordStore.Titles(idx3).Length > 42 Then
                            GetStatusLabel35.Content = RecordStore.Titles(idx3).Substring(0, 42)
                        Else
                            GetStatusLabel35.Content = RecordStore.Titles(idx3)
                        End If
                        If RecordStore.Artists(idx3).Length > 42 Then
                            GetStatusLabel45.Content = RecordStore.Artists(idx3).Substring(0, 42)
                        Else
                            GetStatusLabel45.Content = RecordStore.Artists(idx3)
                        End If
                        Labels3Label.Content = RecordStore.RecordLabels(idx3)
                        Genre3Label.Content = RecordStore.Genres(idx3)
                        Weeks3Label.Content = RecordStore.WeeksOnChart(idx3)
                        If RecordStore.RecordLabels(idx3) = BatchProcessor.AccountCodes(0) Then
                            Border3.Visibility = Visibility.Visible
                        Else
                            Border3.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                idx3 = idx3 + 1
            Loop Until idx3 > 2000

            ' Row 4 searches for sorted position 3, using GetStatusLabel16, 26, 36 and 46 with the
            ' row 4 controls.
            Dim idx4 As Integer = 0
            Do
                If RecordStore.Titles(idx4) <> String.Empty Then
                    If RecordStore.Sales(idx4) = _seventhValues(3) And RecordStore.Titles(idx4) & RecordStore.Artists(idx4) = _seventhKeys(3) Then
                        GetStatusLabel36.ToolTip = _seventhKeys(3)
                        GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx4)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx4))
                        Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx4)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx4))
                        Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx4)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx4))
                        GetStatusLabel16.Content = RecordStore.PeakPositions(idx4)
                        If RecordStore.LastPositions(idx4) = 0 Then
                            GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel26.Content = RecordStore.LastPositions(idx4)
                        End If

                        If RecordStore.Titles(idx4).Length > 42 Then
                            GetStatusLabel36.Content = RecordStore.Titles(idx4).Substring(0, 42)
                        Else
                            GetStatusLabel36.Content = RecordStore.Titles(idx4)
                        End If
                        If RecordStore.Artists(idx4).Length > 42 Then
                            GetStatusLabel46.Content = RecordStore.Artists(idx4).Substring(0, 42)
                        Else
                            GetStatusLabel46.Content = RecordStore.Artists(idx4)
                        End If
                        Labels4Label.Content = RecordStore.RecordLabels(idx4)
                        Genre4Label.Content = RecordStore.Genres(idx4)
                        Weeks4Label.Content = RecordStore.WeeksOnChart(idx4)
                        ' As in the other rows, the row 4 border depends only on an exact match
                        ' with AccountCodes(0).
                        If RecordStore.RecordLabels(idx4) = BatchProcessor.AccountCodes(0) Then
                            Border4.Visibility = Visibility.Visible
                        Else
                            Border4.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                idx4 = idx4 + 1
            Loop Until idx4 > 2000

            ' Row 5 searches for sorted position 4, using GetStatusLabel17, 27, 37 and 47 with the
            ' row 5 controls.
            Dim idx5 As Integer = 0
            Do
                If RecordStore.Titles(idx5) <> String.Empty Then
                    If RecordStore.Sales(idx5) = _seventhValues(4) And RecordStore.Titles(idx5) & RecordStore.Artists(idx5) = _seventhKeys(4) Then
                        GetStatusLabel37.ToolTip = _seventhKeys(4)
                        GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx5)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx5))
                        Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx5)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx5))
                        Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx5)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx5))
                        GetStatusLabel17.Content = RecordStore.PeakPositions(idx5)
                        If RecordStore.LastPositions(idx5) = 0 Then
                            GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel27.Content = RecordStore.LastPositions(idx5)
                        End If

                        ' Row 5's title follows the same 42-character cut as the other rows.
                        If RecordStore.Titles(idx5).Length > 42 Then
                            GetStatusLabel37.Content = RecordStore.Titles(idx5).Substring(0, 42)
                        Else
                            GetStatusLabel37.Content = RecordStore.Titles(idx5)
                        End If
                        If RecordStore.Artists(idx5).Length > 42 Then
                            GetStatusLabel47.Content = RecordStore.Artists(idx5).Substring(0, 42)
                        Else
                            GetStatusLabel47.Content = RecordStore.Artists(idx5)
                        End If
                        Labels5Label.Content = RecordStore.RecordLabels(idx5)
                        Genre5Label.Content = RecordStore.Genres(idx5)
                        Weeks5Label.Content = RecordStore.WeeksOnChart(idx5)
                        If RecordStore.RecordLabels(idx5) = BatchProcessor.AccountCodes(0) Then
                            Border5.Visibility = Visibility.Visible
                        Else
                            Border5.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                idx5 = idx5 + 1
            Loop Until idx5 > 2000

            ' Row 6 searches for sorted position 5, using GetStatusLabel18, 28, 38 and 48 with the
            ' row 6 controls.
            Dim idx6 As Integer = 0
            Do
                If RecordStore.Titles(idx6) <> String.Empty Then
                    If RecordStore.Sales(idx6) = _seventhValues(5) And RecordStore.Titles(idx6) & RecordStore.Artists(idx6) = _seventhKeys(5) Then
                        GetStatusLabel38.ToolTip = _seventhKeys(5)
                        GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx6)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx6))
                        Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx6)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx6))
                        Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx6)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx6))
                        GetStatusLabel18.Content = RecordStore.PeakPositions(idx6)
                        If RecordStore.LastPositions(idx6) = 0 Then
                            GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel28.Content = RecordStore.LastPositions(idx6)
                        End If

                        If RecordStore.Titles(idx6).Length > 42 Then
                            GetStatusLabel38.Content = RecordStore.Titles(idx6).Substring(0, 42)
                        Else
                            GetStatusLabel38.Content = RecordStore.Titles(idx6)
                        End If
                        If RecordStore.Artists(idx6).Length > 42 Then
                            GetStatusLabel48.Content = RecordStore.Artists(idx6).Substring(0, 42)
                        Else
                            GetStatusLabel48.Content = RecordStore.Artists(idx6)
                        End If
                        Labels6Label.Content = RecordStore.RecordLabels(idx6)
                        Genre6Label.Content = RecordStore.Genres(idx6)
                        Weeks6Label.Content = RecordStore.WeeksOnChart(idx6)
                        If RecordStore.RecordLabels(idx6) = BatchProcessor.AccountCodes(0) Then
                            Border6.Visibility = Visibility.Visible
                        Else
                            Border6.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                idx6 = idx6 + 1
            Loop Until idx6 > 2000

            ' Row 7 searches for sorted position 6, using GetStatusLabel19, 29, 39 and 49 with the
            ' row 7 controls.
            Dim idx7 As Integer = 0
            Do
                If RecordStore.Titles(idx7) <> String.Empty Then
                    If RecordStore.Sales(idx7) = _seventhValues(6) And RecordStore.Titles(idx7) & RecordStore.Artists(idx7) = _seventhKeys(6) Then
                        GetStatusLabel39.ToolTip = _seventhKeys(6)
                        GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx7)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx7))
                        Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx7)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx7))
                        Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx7)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx7))
                        GetStatusLabel19.Content = RecordStore.PeakPositions(idx7)
                        If RecordStore.LastPositions(idx7) = 0 Then
                            GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel29.Content = RecordStore.LastPositions(idx7)
                        End If

                        If RecordStore.Titles(idx7).Length > 42 Then
                            GetStatusLabel39.Content = RecordStore.Titles(idx7).Substring(0, 42)
                        Else
                            GetStatusLabel39.Content = RecordStore.Titles(idx7)
                        End If
                        If RecordStore.Artists(idx7).Length > 42 Then
                            GetStatusLabel49.Content = RecordStore.Artists(idx7).Substring(0, 42)
                        Else
                            GetStatusLabel49.Content = RecordStore.Artists(idx7)
                        End If
                        Labels7Label.Content = RecordStore.RecordLabels(idx7)
                        Genre7Label.Content = RecordStore.Genres(idx7)
                        Weeks7Label.Content = RecordStore.WeeksOnChart(idx7)
                        If RecordStore.RecordLabels(idx7) = BatchProcessor.AccountCodes(0) Then
                            Border7.Visibility = Visibility.Visible
                        Else
                            Border7.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                idx7 = idx7 + 1
            Loop Until idx7 > 2000

            ' Row 8 searches for sorted position 7, using GetStatusLabel20, 30, 40 and 50 with the
            ' row 8 controls.
            Dim idx8 As Integer = 0
            Do
                If RecordStore.Titles(idx8) <> String.Empty Then
                    If RecordStore.Sales(idx8) = _seventhValues(7) And RecordStore.Titles(idx8) & RecordStore.Artists(idx8) = _seventhKeys(7) Then
                        GetStatusLabel40.ToolTip = _seventhKeys(7)
                        GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx8)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx8))
                        Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx8)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx8))
                        Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx8)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx8))
                        GetStatusLabel20.Content = RecordStore.PeakPositions(idx8)
                        If RecordStore.LastPositions(idx8) = 0 Then
                            GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel30.Content = RecordStore.LastPositions(idx8)
                        End If

                        If RecordStore.Titles(idx8).Length > 42 Then
                            GetStatusLabel40.Content = RecordStore.Titles(idx8).Substring(0, 42)
                        Else
                            GetStatusLabel40.Content = RecordStore.Titles(idx8)
                        End If
                        If RecordStore.Artists(idx8).Length > 42 Then
                            GetStatusLabel50.Content = RecordStore.Artists(idx8).Substring(0, 42)
                        Else
                            GetStatusLabel50.Content = RecordStore.Artists(idx8)
                        End If
                        Labels8Label.Content = RecordStore.RecordLabels(idx8)
                        Genre8Label.Content = RecordStore.Genres(idx8)
                        Weeks8Label.Content = RecordStore.WeeksOnChart(idx8)
                        If RecordStore.RecordLabels(idx8) = BatchProcessor.AccountCodes(0) Then
                            Border8.Visibility = Visibility.Visible
                        Else
                            Border8.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                idx8 = idx8 + 1
            Loop Until idx8 > 2000

            ' Row 9 searches for sorted position 8, using GetStatusLabel21, 31, 41 and 51 with the
            ' row 9 controls.
            Dim idx9 As Integer = 0
            Do
                If RecordStore.Titles(idx9) <> String.Empty Then
                    If RecordStore.Sales(idx9) = _seventhValues(8) And RecordStore.Titles(idx9) & RecordStore.Artists(idx9) = _seventhKeys(8) Then
                        GetStatusLabel41.ToolTip = _seventhKeys(8)
                        GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx9)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx9))
                        Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx9)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx9))
                        Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx9)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx9))
                        GetStatusLabel21.Content = RecordStore.PeakPositions(idx9)
                        If RecordStore.LastPositions(idx9) = 0 Then
                            GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel31.Content = RecordStore.LastPositions(idx9)
                        End If

                        If RecordStore.Titles(idx9).Length > 42 Then
                            GetStatusLabel41.Content = RecordStore.Titles(idx9).Substring(0, 42)
                        Else
                            GetStatusLabel41.Content = RecordStore.Titles(idx9)
                        End If
                        If RecordStore.Artists(idx9).Length > 42 Then
                            GetStatusLabel51.Content = RecordStore.Artists(idx9).Substring(0, 42)
                        Else
                            GetStatusLabel51.Content = RecordStore.Artists(idx9)
                        End If
                        Labels9Label.Content = RecordStore.RecordLabels(idx9)
                        Genre9Label.Content = RecordStore.Genres(idx9)
                        Weeks9Label.Content = RecordStore.WeeksOnChart(idx9)
                        If RecordStore.RecordLabels(idx9) = BatchProcessor.AccountCodes(0) Then
                            Border9.Visibility = Visibility.Visible
                        Else
                            Border9.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                idx9 = idx9 + 1
            Loop Until idx9 > 2000

            ' Row 10 searches for sorted position 9, using GetStatusLabel22, 32 and 42. Its artist
            ' cell breaks the numbering pattern and is Artist10Label instead of GetStatusLabel52.
            Dim idx10 As Integer = 0
            Do
                If RecordStore.Titles(idx10) <> String.Empty Then
                    If RecordStore.Sales(idx10) = _seventhValues(9) And RecordStore.Titles(idx10) & RecordStore.Artists(idx10) = _seventhKeys(9) Then
                        GetStatusLabel42.ToolTip = _seventhKeys(9)
                        ' Artist10Label takes the sales tooltip that GetStatusLabel(42+n) takes in
                        ' rows 1 to 9. Its content is also set below with the same 42-character
                        ' cut.
                        Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx10)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx10))
                        Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx10)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx10))
                        Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.PreviousSales(idx10)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.TotalSales(idx10))
                        GetStatusLabel22.Content = RecordStore.PeakPositions(idx10)
                        If RecordStore.LastPositions(idx10) = 0 Then
                            GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel32.Content = RecordStore.LastPositions(idx10)
                        End If

                        If RecordStore.Titles(idx10).Length > 42 Then
                            GetStatusLabel42.Content = RecordStore.Titles(idx10).Substring(0, 42)
                        Else
                            GetStatusLabel42.Content = RecordStore.Titles(idx10)
                        End If
                        If RecordStore.Artists(idx10).Length > 42 Then
                            Artist10Label.Content = RecordStore.Artists(idx10).Substring(0, 42)
                        Else
                            Artist10Label.Content = RecordStore.Artists(idx10)
                        End If
                        Labels10Label.Content = RecordStore.RecordLabels(idx10)
                        Genre10Label.Content = RecordStore.Genres(idx10)
                        Weeks10Label.Content = RecordStore.WeeksOnChart(idx10)
                        ' Border10 follows the same AccountCodes(0) rule as the other rows and is
                        ' likewise left unchanged when no slot matches.
                        If RecordStore.RecordLabels(idx10) = BatchProcessor.AccountCodes(0) Then
                            Border10.Visibility = Visibility.Visible
                        Else
                            Border10.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                idx10 = idx10 + 1
            Loop Until idx10 > 2000


        Catch ex As Exception
            ' Any exception, such as a short array or a Nothing artist, lands here. Rows already
            ' filled keep their values and later rows are not filled. The log entry holds the
            ' message and then the full exception text, joined by two decoded fragments.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Runs on success and on failure alike. It only resets the method's own locals, so the
            ' thread culture and the two sorted fields keep the values set above.
            index = 0 : comparer = Nothing
        End Try
    End Sub

End Class
