' Fills a ten-row table of the best-ranked chart records on this user control. The method copies
' 2001 records' sales and joined title-and-artist text from RecordStore into the parallel arrays
' _sortKeys and _sortLabels. It sorts them together with a comparer from LegacyRecordTables and
' reads sorted slots 0 to 9 as rows 1 to 10. For each row it scans RecordStore again for the first
' index whose sales and joined text both equal that slot, then copies that record's peak,
' last-week position, title, artist, record label, genre, weeks on chart and tooltips into the
' row's controls. An exception stops the remaining rows and is written to the error log.
Imports System.Threading
Imports System.Globalization
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Controls.DataVisualization.Charting.Primitives
Imports System.Data
Imports System.Windows.Controls
Imports System.Windows




Partial Public NotInheritable Class User_Charts
    Inherits System.Windows.Controls.UserControl


#Region "Top10 Stocks"
    ''' <summary>
    ''' Every loop reads indices 0 through 2000, so the RecordStore arrays used here, and _sortKeys
    ''' and _sortLabels, must hold at least 2001 slots. A shorter array throws
    ''' IndexOutOfRangeException, which the Catch logs. After the sort, the ten row searches are
    ''' independent and each runs up to 2001 iterations, so one refresh makes at most 20,010 record
    ''' checks.
    ''' </summary>
    Private Sub PopulateCharts2()
        ' Sets the calling thread's culture to a name decoded at run time, with user overrides
        ' allowed. The change outlasts this call, so later culture-sensitive formatting and
        ' parsing on this thread follows it as well.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same name, so resource lookups on this thread match the
        ' formatting culture set just above.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Nothing for an Integer is 0, and the copy loop below assigns it before any use.
        Dim recordIndex As Integer = Nothing
        ' si, ti and tu are the counters for rows 1, 4 and 6. The other rows' loops declare their
        ' counters in their own For statements, and every search starts again from index 0.
        Dim si, ti, tu As Integer
        ' Passed to Array.Sort below. Its ordering decides which records reach slots 0 to 9, and
        ' so which ten appear in the table and in what order.
        Dim salesComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

        Try
            ' Reset on each call, so whatever range the scroll bar had before this refresh is
            ' replaced by 1 through 10.
            SetScrollBar.Minimum = 1
            SetScrollBar.Maximum = 10

            ' Copies exactly 2001 records, indices 0 to 2000, into the sort arrays. Records past
            ' index 2000 are never ranked, and slots with empty titles are copied too, so they
            ' take part in the sort.
            For recordIndex = 0 To 2000 Step 1
                ' Title and artist are joined with no separator, and the row searches below
                ' rebuild this same string to find the record again. For example, title ABC with
                ' artist XY gives ABCXY, which title AB with artist CXY would also give.
                _sortLabels(recordIndex) = RecordStore.Titles(recordIndex) & RecordStore.Artists(recordIndex)
                ' The sales value is the sort key, and the joined text rides along in the matching
                ' slot of _sortLabels.
                _sortKeys(recordIndex) = RecordStore.ChartSales(recordIndex)
            Next

            ' sort arrays
            Array.Sort(_sortKeys, _sortLabels, salesComparer)

            ' Array.Sort has now reordered _sortLabels in step with _sortKeys, so index n of both
            ' arrays describes the same record. Array.Sort is not stable, so records with equal
            ' sales may come out in either order between calls. ClearChartRows runs before any row
            ' is written. A row whose search finds no match is not written again below.
            ClearChartRows()
            ' Row n's sales cell takes _sortKeys(n - 1) straight from the sorted array, formatted
            ' by ScoreHelpers.FormatPlainNumber; for example, Sales4Label shows _sortKeys(3).
            ' These ten cells are set before any search, so they hold values even if a later
            ' search fails or throws.
            Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(0))
            Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(1))
            Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(2))
            Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(3))
            Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(4))
            Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(5))
            Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(6))
            Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(7))
            Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(8))
            Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_sortKeys(9))

            ' find values to chart in the1st chart
            For si = 0 To 2000 Step 1

                ' In Visual Basic, = String.Empty is also true for Nothing, so slots with a
                ' missing or empty title are skipped. If such a slot sorts into the top ten, that
                ' row stays blank in every column but sales.
                If RecordStore.Titles(si) = String.Empty Then

                Else

                    ' A record matches slot 0 only when both its sales and its joined title and
                    ' artist equal the sorted pair, and Exit For keeps the first such index. If
                    ' two records share both values, each row holding that pair shows the
                    ' lower-indexed record. And, unlike AndAlso, evaluates both comparisons for
                    ' every record checked.
                    If RecordStore.ChartSales(si) = _sortKeys(0) And (RecordStore.Titles(si) & RecordStore.Artists(si)) = _sortLabels(0) Then

                        ' The title cell's tooltip is the joined title and artist from the sort,
                        ' so it carries the full text even when the cell content below is cut to
                        ' 42 characters.
                        GetStatusLabel33.ToolTip = _sortLabels(0)
                        ' Row 1's artist, sales and record-label cells all receive one tooltip
                        ' text. It is built from a decoded prefix, the units sold, a decoded
                        ' separator and the revenue, with each number passed through
                        ' ScoreHelpers.FormatPlainNumber. The text is rebuilt for each cell rather
                        ' than stored once.
                        GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(si)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(si))
                        Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(si)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(si))
                        Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(si)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(si))
                        ' Row 1 uses GetStatusLabel13 for peak, 23 for last week, 33 for title and
                        ' 43 for artist. Each following row adds one to all four numbers, reaching
                        ' 22, 32 and 42 in row 10, whose artist cell is Artist10Label instead.
                        GetStatusLabel13.Content = RecordStore.PeakPositions(si)

                        ' A last-week position of 0 is shown as a fixed decoded text instead of
                        ' the number. Any other value, negative ones included, is shown as it is.
                        If RecordStore.LastWeekPositions(si) = 0 Then
                            GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel23.Content = RecordStore.LastWeekPositions(si)
                        End If

                        ' Titles longer than 42 characters show only their first 42: a
                        ' 50-character title shows characters 0 to 41, while a title of exactly 42
                        ' passes through whole. Substring cannot run past the end here because the
                        ' length was just checked.
                        If RecordStore.Titles(si).Length > 42 Then

                            GetStatusLabel33.Content = RecordStore.Titles(si).Substring(0, 42)
                        Else
                            GetStatusLabel33.Content = RecordStore.Titles(si)
                        End If
                        ' Artists are cut at 42 characters the same way. The Length call needs a
                        ' non-Nothing artist, and the empty-title check above does not cover the
                        ' artist. A Nothing artist here throws and sends control to the Catch,
                        ' leaving this row half written and the later rows untouched.
                        If RecordStore.Artists(si).Length > 42 Then

                            GetStatusLabel43.Content = RecordStore.Artists(si).Substring(0, 42)
                        Else
                            GetStatusLabel43.Content = RecordStore.Artists(si)
                        End If

                        ' Label, genre and weeks are assigned as raw values, with no formatting or
                        ' truncation.
                        Labels1Label.Content = RecordStore.RecordLabels(si)
                        Genre1Label.Content = RecordStore.Genres(si)
                        Weeks1Label.Content = RecordStore.WeeksOnChart(si)
                        ' Row 1's border appears only when the record's label equals the first
                        ' entry of BatchProcessor.AccountCodes. Otherwise it is Collapsed, not
                        ' Hidden, so it takes no layout space.
                        If RecordStore.RecordLabels(si) = BatchProcessor.AccountCodes(0) Then
                            Border1.Visibility = Visibility.Visible
                        Else
                            Border1.Visibility = Visibility.Collapsed
                        End If

                        ' Stops the scan at the first match, so a later record with the same sales
                        ' and joined text cannot overwrite this row.
                        Exit For
                    End If
                End If
            Next


            ' Row 2 repeats the row 1 search for slot 1. It writes to GetStatusLabel14, 24, 34 and
            ' 44, plus Sales2Label's tooltip, Labels2Label, Genre2Label, Weeks2Label and Border2.
            For nr = 0 To 2000 Step 1

                If RecordStore.Titles(nr) = String.Empty Then

                Else

                    ' The same double test as row 1. When the records in slots 0 and 1 share both
                    ' sales and joined text, this scan returns the same index row 1 found.
                    If RecordStore.ChartSales(nr) = _sortKeys(1) And (RecordStore.Titles(nr) & RecordStore.Artists(nr)) = _sortLabels(1) Then

                        GetStatusLabel34.ToolTip = _sortLabels(1)
                        GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(nr)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(nr))
                        Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(nr)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(nr))
                        Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(nr)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(nr))
                        GetStatusLabel14.Content = RecordStore.PeakPositions(nr)

                        If RecordStore.LastWeekPositions(nr) = 0 Then
                            GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel24.Content = RecordStore.LastWeekPositions(nr)
                        End If

                        ' The title and artist cuts below follow the 42-character rule used in row
                        ' 1.
                        If RecordStore.Titles(nr).Length > 42 Then

                            GetStatusLabel34.Content = RecordStore.Titles(nr).Substring(0, 42)
                        Else
                            GetStatusLabel34.Content = RecordStore.Titles(nr)
                        End If
                        If RecordStore.Artists(nr).Length > 42 Then

                            GetStatusLabel44.Content = RecordStore.Artists(nr).Substring(0, 42)
                        Else
                            GetStatusLabel44.Content = RecordStore.Artists(nr)
                        End If

                        Labels2Label.Content = RecordStore.RecordLabels(nr)
                        Genre2Label.Content = RecordStore.Genres(nr)
                        Weeks2Label.Content = RecordStore.WeeksOnChart(nr)
                        ' Border2 follows the same AccountCodes(0) test as Border1, so each row's
                        ' border reflects only its own record's label.
                        If RecordStore.RecordLabels(nr) = BatchProcessor.AccountCodes(0) Then
                            Border2.Visibility = Visibility.Visible
                        Else
                            Border2.Visibility = Visibility.Collapsed
                        End If

                        Exit For
                    End If
                End If
            Next


            ' Row 3 reads slot 2 and writes to GetStatusLabel15, 25, 35 and 45 and the row-3
            ' Sales, Labels, Genre, Weeks and Border controls.
            For ki = 0 To 2000 Step 1

                If RecordStore.Titles(ki) = String.Empty Then

                Else

                    ' With no matching record, for example when slot 2 holds an empty-title entry,
                    ' the loop ends without writing any of row 3's cells.
                    If RecordStore.ChartSales(ki) = _sortKeys(2) And (RecordStore.Titles(ki) & RecordStore.Artists(ki)) = _sortLabels(2) Then

                        GetStatusLabel35.ToolTip = _sortLabels(2)
                        GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(ki)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(ki))
                        Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(ki)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(ki))
                        Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(ki)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(ki))
                        GetStatusLabel15.Content = RecordStore.PeakPositions(ki)

                        If RecordStore.LastWeekPositions(ki) = 0 Then
                            GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel25.Content = RecordStore.LastWeekPositions(ki)
                        End If

                        If RecordStore.Titles(ki).Length > 42 Then

                            GetStatusLabel35.Content = RecordStore.Titles(ki).Substring(0, 42)
                        Else
                            GetStatusLabel35.Content = RecordStore.Titles(ki)
                        End If
                        If RecordStore.Artists(ki).Length > 42 Then

                            GetStatusLabel45.Content = RecordStore.Artists(ki).Substring(0, 42)
                        Else
                            GetStatusLabel45.Content = RecordStore.Artists(ki)
                        End If

                        Labels3Label.Content = RecordStore.RecordLabels(ki)
                        Genre3Label.Content = RecordStore.Genres(ki)
                        Weeks3Label.Content = RecordStore.WeeksOnChart(ki)
                        If RecordStore.RecordLabels(ki) = BatchProcessor.AccountCodes(0) Then
                            Border3.Visibility = Visibility.Visible
                        Else
                            Border3.Visibility = Visibility.Collapsed
                        End If

                        Exit For
                    End If
                End If
            Next

            ' Row 4 reads slot 3 into GetStatusLabel16, 26, 36 and 46. ti is reset to 0 by the For
            ' statement, so no earlier value affects the scan.
            For ti = 0 To 2000 Step 1

                If RecordStore.Titles(ti) = String.Empty Then

                Else

                    If RecordStore.ChartSales(ti) = _sortKeys(3) And (RecordStore.Titles(ti) & RecordStore.Artists(ti)) = _sortLabels(3) Then

                        GetStatusLabel36.ToolTip = _sortLabels(3)
                        GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(ti)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(ti))
                        Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(ti)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(ti))
                        Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(ti)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(ti))
                        GetStatusLabel16.Content = RecordStore.PeakPositions(ti)

                        ' As in every row, 0 means the decoded text and any other number is shown
                        ' directly.
                        If RecordStore.LastWeekPositions(ti) = 0 Then
                            GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel26.Content = RecordStore.LastWeekPositions(ti)
                        End If

                        If RecordStore.Titles(ti).Length > 42 Then

                            GetStatusLabel36.Content = RecordStore.Titles(ti).Substring(0, 42)
                        Else
                            GetStatusLabel36.Content = RecordStore.Titles(ti)
                        End If
                        If RecordStore.Artists(ti).Length > 42 Then

                            GetStatusLabel46.Content = RecordStore.Artists(ti).Substring(0, 42)
                        Else
                            GetStatusLabel46.Content = RecordStore.Artists(ti)
                        End If

                        Labels4Label.Content = RecordStore.RecordLabels(ti)
                        Genre4Label.Content = RecordStore.Genres(ti)
                        Weeks4Label.Content = RecordStore.WeeksOnChart(ti)
                        If RecordStore.RecordLabels(ti) = BatchProcessor.AccountCodes(0) Then
                            Border4.Visibility = Visibility.Visible
                        Else
                            Border4.Visibility = Visibility.Collapsed
                        End If

                        Exit For
                    End If
                End If
            Next

            ' Row 5 reads slot 4 into GetStatusLabel17, 27, 37 and 47 and the row-5 Sales, Labels,
            ' Genre, Weeks and Border controls.
            For tui = 0 To 2000 Step 1

                If RecordStore.Titles(tui) = String.Empty Then

                Else

                    If RecordStore.ChartSales(tui) = _sortKeys(4) And (RecordStore.Titles(tui) & RecordStore.Artists(tui)) = _sortLabels(4) Then

                        GetStatusLabel37.ToolTip = _sortLabels(4)
                        GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tui)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tui))
                        Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tui)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tui))
                        Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tui)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tui))
                        GetStatusLabel17.Content = RecordStore.PeakPositions(tui)

                        If RecordStore.LastWeekPositions(tui) = 0 Then
                            GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel27.Content = RecordStore.LastWeekPositions(tui)
                        End If

                        If RecordStore.Titles(tui).Length > 42 Then

                            GetStatusLabel37.Content = RecordStore.Titles(tui).Substring(0, 42)
                        Else
                            GetStatusLabel37.Content = RecordStore.Titles(tui)
                        End If
                        If RecordStore.Artists(tui).Length > 42 Then

                            GetStatusLabel47.Content = RecordStore.Artists(tui).Substring(0, 42)
                        Else
                            GetStatusLabel47.Content = RecordStore.Artists(tui)
                        End If

                        Labels5Label.Content = RecordStore.RecordLabels(tui)
                        Genre5Label.Content = RecordStore.Genres(tui)
                        Weeks5Label.Content = RecordStore.WeeksOnChart(tui)
                        If RecordStore.RecordLabels(tui) = BatchProcessor.AccountCodes(0) Then
                            Border5.Visibility = Visibility.Visible
                        Else
                            Border5.Visibility = Visibility.Collapsed
                        End If

                        Exit For
                    End If
                End If
            Next
            ' Row 6 reads slot 5 into GetStatusLabel18, 28, 38 and 48, using the tu counter
            ' declared at the top of the method.
            For tu = 0 To 2000 Step 1

                If RecordStore.Titles(tu) = String.Empty Then

                Else

                    If RecordStore.ChartSales(tu) = _sortKeys(5) And (RecordStore.Titles(tu) & RecordStore.Artists(tu)) = _sortLabels(5) Then

                        GetStatusLabel38.ToolTip = _sortLabels(5)
                        GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tu)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tu))
                        Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tu)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tu))
                        Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tu)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tu))
                        GetStatusLabel18.Content = RecordStore.PeakPositions(tu)

                        If RecordStore.LastWeekPositions(tu) = 0 Then
                            GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel28.Content = RecordStore.LastWeekPositions(tu)
                        End If

                        If RecordStore.Titles(tu).Length > 42 Then

                            GetStatusLabel38.Content = RecordStore.Titles(tu).Substring(0, 42)
                        Else
                            GetStatusLabel38.Content = RecordStore.Titles(tu)
                        End If
                        If RecordStore.Artists(tu).Length > 42 Then

                            GetStatusLabel48.Content = RecordStore.Artists(tu).Substring(0, 42)
                        Else
                            GetStatusLabel48.Content = RecordStore.Artists(tu)
                        End If

                        Labels6Label.Content = RecordStore.RecordLabels(tu)
                        Genre6Label.Content = RecordStore.Genres(tu)
                        Weeks6Label.Content = RecordStore.WeeksOnChart(tu)
                        If RecordStore.RecordLabels(tu) = BatchProcessor.AccountCodes(0) Then
                            Border6.Visibility = Visibility.Visible
                        Else
                            Border6.Visibility = Visibility.Collapsed
                        End If

                        Exit For
                    End If
                End If
            Next

            ' Row 7 reads slot 6 into GetStatusLabel19, 29, 39 and 49. tua is declared by this For
            ' statement and used again for row 9.
            For tua = 0 To 2000 Step 1

                If RecordStore.Titles(tua) = String.Empty Then

                Else

                    If RecordStore.ChartSales(tua) = _sortKeys(6) And (RecordStore.Titles(tua) & RecordStore.Artists(tua)) = _sortLabels(6) Then

                        GetStatusLabel39.ToolTip = _sortLabels(6)
                        GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tua)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tua))
                        Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tua)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tua))
                        Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tua)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tua))
                        GetStatusLabel19.Content = RecordStore.PeakPositions(tua)

                        If RecordStore.LastWeekPositions(tua) = 0 Then
                            GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel29.Content = RecordStore.LastWeekPositions(tua)
                        End If

                        If RecordStore.Titles(tua).Length > 42 Then

                            GetStatusLabel39.Content = RecordStore.Titles(tua).Substring(0, 42)
                        Else
                            GetStatusLabel39.Content = RecordStore.Titles(tua)
                        End If
                        If RecordStore.Artists(tua).Length > 42 Then

                            GetStatusLabel49.Content = RecordStore.Artists(tua).Substring(0, 42)
                        Else
                            GetStatusLabel49.Content = RecordStore.Artists(tua)
                        End If

                        Labels7Label.Content = RecordStore.RecordLabels(tua)
                        Genre7Label.Content = RecordStore.Genres(tua)
                        Weeks7Label.Content = RecordStore.WeeksOnChart(tua)
                        If RecordStore.RecordLabels(tua) = BatchProcessor.AccountCodes(0) Then
                            Border7.Visibility = Visibility.Visible
                        Else
                            Border7.Visibility = Visibility.Collapsed
                        End If

                        Exit For
                    End If
                End If
            Next
            ' Row 8 reads slot 7 into GetStatusLabel20, 30, 40 and 50 and the row-8 Sales, Labels,
            ' Genre, Weeks and Border controls.
            For tuaa = 0 To 2000 Step 1

                If RecordStore.Titles(tuaa) = String.Empty Then

                Else

                    If RecordStore.ChartSales(tuaa) = _sortKeys(7) And (RecordStore.Titles(tuaa) & RecordStore.Artists(tuaa)) = _sortLabels(7) Then

                        GetStatusLabel40.ToolTip = _sortLabels(7)
                        GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tuaa)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tuaa))
                        Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tuaa)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tuaa))
                        Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tuaa)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tuaa))
                        GetStatusLabel20.Content = RecordStore.PeakPositions(tuaa)

                        If RecordStore.LastWeekPositions(tuaa) = 0 Then
                            GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel30.Content = RecordStore.LastWeekPositions(tuaa)
                        End If

                        If RecordStore.Titles(tuaa).Length > 42 Then

                            GetStatusLabel40.Content = RecordStore.Titles(tuaa).Substring(0, 42)
                        Else
                            GetStatusLabel40.Content = RecordStore.Titles(tuaa)
                        End If
                        If RecordStore.Artists(tuaa).Length > 42 Then

                            GetStatusLabel50.Content = RecordStore.Artists(tuaa).Substring(0, 42)
                        Else
                            GetStatusLabel50.Content = RecordStore.Artists(tuaa)
                        End If
                        Labels8Label.Content = RecordStore.RecordLabels(tuaa)
                        Genre8Label.Content = RecordStore.Genres(tuaa)
                        Weeks8Label.Content = RecordStore.WeeksOnChart(tuaa)
                        If RecordStore.RecordLabels(tuaa) = BatchProcessor.AccountCodes(0) Then
                            Border8.Visibility = Visibility.Visible
                        Else
                            Border8.Visibility = Visibility.Collapsed
                        End If

                        Exit For
                    End If
                End If
            Next

            ' Row 9 reuses tua. The For statement starts it again at 0, so what row 7 left in it
            ' does not matter. This row reads slot 8 into GetStatusLabel21, 31, 41 and 51.
            For tua = 0 To 2000 Step 1

                If RecordStore.Titles(tua) = String.Empty Then

                Else

                    If RecordStore.ChartSales(tua) = _sortKeys(8) And (RecordStore.Titles(tua) & RecordStore.Artists(tua)) = _sortLabels(8) Then

                        GetStatusLabel41.ToolTip = _sortLabels(8)
                        GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tua)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tua))
                        Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tua)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tua))
                        Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tua)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tua))
                        GetStatusLabel21.Content = RecordStore.PeakPositions(tua)

                        If RecordStore.LastWeekPositions(tua) = 0 Then
                            GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel31.Content = RecordStore.LastWeekPositions(tua)
                        End If

                        If RecordStore.Titles(tua).Length > 42 Then

                            GetStatusLabel41.Content = RecordStore.Titles(tua).Substring(0, 42)
                        Else
                            GetStatusLabel41.Content = RecordStore.Titles(tua)
                        End If
                        If RecordStore.Artists(tua).Length > 42 Then

                            GetStatusLabel51.Content = RecordStore.Artists(tua).Substring(0, 42)
                        Else
                            GetStatusLabel51.Content = RecordStore.Artists(tua)
                        End If
                        Labels9Label.Content = RecordStore.RecordLabels(tua)
                        Genre9Label.Content = RecordStore.Genres(tua)
                        Weeks9Label.Content = RecordStore.WeeksOnChart(tua)
                        If RecordStore.RecordLabels(tua) = BatchProcessor.AccountCodes(0) Then
                            Border9.Visibility = Visibility.Visible
                        Else
                            Border9.Visibility = Visibility.Collapsed
                        End If

                        Exit For
                    End If
                End If
            Next

            ' Row 10 reads slot 9 into GetStatusLabel22, 32 and 42 and Artist10Label. Sorted
            ' entries from slot 10 onward never reach the table.
            For tuz = 0 To 2000 Step 1

                If RecordStore.Titles(tuz) = String.Empty Then

                Else

                    If RecordStore.ChartSales(tuz) = _sortKeys(9) And (RecordStore.Titles(tuz) & RecordStore.Artists(tuz)) = _sortLabels(9) Then

                        GetStatusLabel42.ToolTip = _sortLabels(9)
                        ' Row 10 writes its artist to Artist10Label rather than a GetStatusLabel
                        ' control. That label gets the units-and-revenue tooltip here and the cut
                        ' artist name below.
                        Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tuz)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tuz))
                        Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tuz)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tuz))
                        Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.UnitsSold(tuz)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.Revenue(tuz))
                        GetStatusLabel22.Content = RecordStore.PeakPositions(tuz)

                        If RecordStore.LastWeekPositions(tuz) = 0 Then
                            GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel32.Content = RecordStore.LastWeekPositions(tuz)
                        End If

                        If RecordStore.Titles(tuz).Length > 42 Then

                            GetStatusLabel42.Content = RecordStore.Titles(tuz).Substring(0, 42)
                        Else
                            GetStatusLabel42.Content = RecordStore.Titles(tuz)
                        End If
                        ' The 42-character cut here fills Artist10Label, the only artist cell not
                        ' in the GetStatusLabel series.
                        If RecordStore.Artists(tuz).Length > 42 Then

                            Artist10Label.Content = RecordStore.Artists(tuz).Substring(0, 42)
                        Else
                            Artist10Label.Content = RecordStore.Artists(tuz)
                        End If
                        Labels10Label.Content = RecordStore.RecordLabels(tuz)
                        Genre10Label.Content = RecordStore.Genres(tuz)
                        Weeks10Label.Content = RecordStore.WeeksOnChart(tuz)
                        If RecordStore.RecordLabels(tuz) = BatchProcessor.AccountCodes(0) Then
                            Border10.Visibility = Visibility.Visible
                        Else
                            Border10.Visibility = Visibility.Collapsed
                        End If

                        Exit For
                    End If
                End If
            Next

        Catch ex As Exception

            ' Logs a decoded prefix, the exception message, a decoded separator and the full
            ' exception text including the stack trace. Nothing is rolled back: rows written
            ' before the failure keep their new values, and later rows keep whatever they held.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally
            ' Both locals go out of scope when the method returns, and a new comparer is created
            ' on the next call.
            recordIndex = Nothing
            salesComparer = Nothing
        End Try
    End Sub
#End Region
End Class
