' Ranks up to 2001 entries by their sales figure and writes the ten that sort first into ten fixed
' rows of labels. The read-only properties give short names to parallel RecordStore arrays, so one
' index z names the same entry in every array. PopulateCharts copies each entry's
' title-plus-artist key and its sales figure into the _secondKeys and _secondValues buffers and
' sorts both together. Then, for each of the first ten sorted slots, it scans the original arrays
' for the entry that produced that slot and fills the matching row. Any exception is logged, not
' rethrown, so the rows keep whatever was written before the failure.
Imports System.Threading

Partial Public NotInheritable Class User_Charts
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The release arrays this chart ranks, under the names PopulateCharts reads: title, artist,
    ''' sales, the two times, peak, last position, label, genre and weeks on the chart. They are
    ''' the columns that LoadCharts3 pages through for this chart (_chartIndex 5).
    ''' </summary>
    Private ReadOnly Property course As String()
        Get
            Return RecordStore.ahn
        End Get
    End Property
    ''' <summary>
    ''' auth is appended to course to form the key that is sorted and later matched. Each row's
    ''' artist column shows it cut to 42 characters.
    ''' </summary>
    Private ReadOnly Property auth As String()
        Get
            Return RecordStore.aib
        End Get
    End Property
    ''' <summary>
    ''' salesFigures supplies the values being ranked. A sorted slot is traced back to an entry only
    ''' when both this figure and the title-artist key agree.
    ''' </summary>
    Private ReadOnly Property salesFigures As Long()
        Get
            Return RecordStore.Chart5Figure
        End Get
    End Property
    ''' <summary>
    ''' det and dct appear only in tooltips, as the "Enrolled" and "Dropped" counts, each passed
    ''' through ScoreHelpers.FormatPlainNumber.
    ''' </summary>
    Private ReadOnly Property det As Long()
        Get
            Return RecordStore.Chart5NetTotal
        End Get
    End Property
    Private ReadOnly Property dct As Long()
        Get
            Return RecordStore.Chart5CutTotal
        End Get
    End Property
    ''' <summary>
    ''' ttl(z) is written unchanged into the first status column of the matched row.
    ''' </summary>
    Private ReadOnly Property ttl As Integer()
        Get
            Return RecordStore.Chart5Placing
        End Get
    End Property
    ''' <summary>
    ''' drc(z) goes into the second status column, except that 0 is shown as the text "Online"
    ''' instead of a number.
    ''' </summary>
    Private ReadOnly Property drc As Integer()
        Get
            Return RecordStore.Chart5PreviousPlacing
        End Get
    End Property
    ''' <summary>
    ''' fse(z) fills the Labels column of a row. When it equals BatchProcessor.AccountCodes(0), that
    ''' row's Border is shown.
    ''' </summary>
    Private ReadOnly Property fse As String()
        Get
            Return RecordStore.aho
        End Get
    End Property
    ''' <summary>
    ''' genreNames(z) is copied as it is into the Genre column of the matched row.
    ''' </summary>
    Private ReadOnly Property genreNames As String()
        Get
            Return RecordStore.ahz
        End Get
    End Property
    ''' <summary>
    ''' weekCounts(z) is copied as it is into the Weeks column of the matched row.
    ''' </summary>
    Private ReadOnly Property weekCounts As Integer()
        Get
            Return RecordStore.Chart5Weeks
        End Get
    End Property

    ''' <summary>
    ''' Runs in three stages: build and sort the key/value buffers, set the ten sales labels from
    ''' the sorted values, then make ten separate scans that each fill one row. The ten scans differ
    ''' only in the sorted slot they read (0 to 9) and the controls they write.
    ''' </summary>
    Private Sub PopulateCharts()
        ' The culture is set on the current thread before any number is formatted. Nothing
        ' restores it, so the thread keeps en-US after this method returns.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Dim i As Integer = 0
        ' The comparer alone decides the ranking order passed to Array.Sort. Row one always shows
        ' whatever ends up at index 0, whatever order that comparer gives.
        Dim salesComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

        Try
            ' The scroll bar bounds are reset to 1 and 4 on every call, before any data is read.
            ' If the copy loop below throws, the new bounds stay in place.
            SetScrollBar.Minimum = 1
            SetScrollBar.Maximum = 4

            ' The range 0 To 2000 is inclusive, so course, auth, salesFigures and both field arrays need at
            ' least 2001 slots. A shorter array throws, the exception is logged below, and any
            ' rows already filled stay as they are. Array.Sort orders the whole field arrays, so
            ' any slot past 2000 would also be ranked.
            For i = 0 To 2000
                ' The key is a plain concatenation with no separator. For example, title "AB" with
                ' artist "C" and title "A" with artist "BC" both give "ABC". Such entries can only
                ' be confused if their sales figures are also equal.
                _secondKeys(i) = course(i) & auth(i)
                ' _secondValues(i) and _secondKeys(i) are filled at the same index, so before
                ' sorting each value sits beside its own entry's key.
                _secondValues(i) = salesFigures(i)
            Next
            ' This overload sorts _secondValues and moves _secondKeys in step, so afterwards
            ' _secondKeys(n) is still the key of the entry whose sales is _secondValues(n).
            ' Array.Sort is not stable, so entries with equal sales may come out in either order.
            Array.Sort(_secondValues, _secondKeys, salesComparer)

            ' ClearChartRows is called after sorting but before any label is set. Everything
            ' written below therefore comes from this call's ranking.
            ClearChartRows()
            ' The ten sales labels read the sorted buffer directly rather than the matched entry.
            ' For example, if slots 0 to 2 hold 900, 750 and 750, Sales1Label to Sales3Label show
            ' those three figures in that order.
            Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(0))
            Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(1))
            Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(2))
            Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(3))
            Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(4))
            Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(5))
            Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(6))
            Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(7))
            Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(8))
            Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_secondValues(9))

            ' Row one scans from index 0 and stops at the first match. If two entries share both
            ' key and sales, each of their sorted slots finds the lower index, so the same entry
            ' fills both rows.
            For z As Integer = 0 To 2000
                ' Entries with an empty title are skipped. In Visual Basic, "=" also treats
                ' Nothing as equal to String.Empty, so unset titles are skipped too. If such an
                ' entry ranks in the top ten, no match is found and that row stays blank, although
                ' its sales label was already updated above.
                If course(z) = String.Empty Then Continue For
                ' VB's And evaluates both operands, so the key is concatenated and compared for
                ' every non-empty entry, even when the sales figures already differ.
                If salesFigures(z) = _secondValues(0) And course(z) & auth(z) = _secondKeys(0) Then
                    ' The tooltip keeps the full concatenated key, while the visible title and
                    ' artist below are cut to 42 characters.
                    GetStatusLabel33.ToolTip = _secondKeys(0)
                    ' The same "Enrolled | Dropped" text is set on three controls of the row, so
                    ' hovering the artist, sales or labels cell shows it.
                    GetStatusLabel43.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales1Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels1Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel13.Content = ttl(z)
                    ' A previous placing of 0 is shown as "Online". Any other value, including a
                    ' negative one, is shown as the raw integer.
                    If drc(z) = 0 Then
                        GetStatusLabel23.Content = "Online"
                    Else
                        GetStatusLabel23.Content = drc(z)
                    End If
                    ' For example, a 50-character title shows its first 42 characters, and a title
                    ' of exactly 42 characters is shown whole.
                    If course(z).Length > 42 Then
                        GetStatusLabel33.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel33.Content = course(z)
                    End If
                    ' If auth(z) is Nothing, reading Length throws a NullReferenceException. The
                    ' Catch block then logs it, and this row and all later rows stop where they
                    ' are.
                    If auth(z).Length > 42 Then
                        GetStatusLabel43.Content = auth(z).Substring(0, 42)
                    Else
                        GetStatusLabel43.Content = auth(z)
                    End If
                    Labels1Label.Content = fse(z)
                    Genre1Label.Content = genreNames(z)
                    Weeks1Label.Content = weekCounts(z)
                    ' The border is shown or collapsed on each match, so a row that does match
                    ' never keeps the visibility from an earlier call.
                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border1.Visibility = Windows.Visibility.Visible
                    Else
                        Border1.Visibility = Windows.Visibility.Collapsed
                    End If
                    ' Exit For ends the scan at the first matching entry, so each row is written
                    ' at most once per call.
                    Exit For

                End If
            Next

            ' Row two reads sorted slot 1. Row n writes GetStatusLabel(12+n), (22+n), (32+n) and
            ' (42+n), so this row uses 14, 24, 34 and 44.
            For z As Integer = 0 To 2000
                If course(z) = String.Empty Then Continue For
                If salesFigures(z) = _secondValues(1) And course(z) & auth(z) = _secondKeys(1) Then
                    GetStatusLabel34.ToolTip = _secondKeys(1)
                    GetStatusLabel44.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales2Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels2Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel14.Content = ttl(z)
                    If drc(z) = 0 Then
                        GetStatusLabel24.Content = "Online"
                    Else
                        GetStatusLabel24.Content = drc(z)
                    End If
                    If course(z).Length > 42 Then
                        GetStatusLabel34.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel34.Content = course(z)
                    End If
                    If auth(z).Length > 42 Then
                        GetStatusLabel44.Content = auth(z).Substring(0, 42)
                    Else
                        GetStatusLabel44.Content = auth(z)
                    End If
                    Labels2Label.Content = fse(z)
                    Genre2Label.Content = genreNames(z)
                    Weeks2Label.Content = weekCounts(z)
                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border2.Visibility = Windows.Visibility.Visible
                    Else
                        Border2.Visibility = Windows.Visibility.Collapsed
                    End If
                    Exit For

                End If
            Next

            ' Row three reads sorted slot 2 and writes GetStatusLabel15, 25, 35 and 45, following
            ' the same matching rules as row one.
            For z As Integer = 0 To 2000
                If course(z) = String.Empty Then Continue For
                If salesFigures(z) = _secondValues(2) And course(z) & auth(z) = _secondKeys(2) Then
                    GetStatusLabel35.ToolTip = _secondKeys(2)
                    GetStatusLabel45.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales3Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels3Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel15.Content = ttl(z)
                    If drc(z) = 0 Then
                        GetStatusLabel25.Content = "Online"
                    Else
                        GetStatusLabel25.Content = drc(z)
                    End If
                    If course(z).Length > 42 Then
                        GetStatusLabel35.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel35.Content = course(z)
                    End If
                    If auth(z).Length > 42 Then
                        GetStatusLabel45.Content = auth(z).Substring(0, 42)
                    Else
                        GetStatusLabel45.Content = auth(z)
                    End If
                    Labels3Label.Content = fse(z)
                    Genre3Label.Content = genreNames(z)
                    Weeks3Label.Content = weekCounts(z)
                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border3.Visibility = Windows.Visibility.Visible
                    Else
                        Border3.Visibility = Windows.Visibility.Collapsed
                    End If
                    Exit For

                End If
            Next

            ' Row four reads sorted slot 3 and writes GetStatusLabel16, 26, 36 and 46.
            For z As Integer = 0 To 2000
                If course(z) = String.Empty Then Continue For
                If salesFigures(z) = _secondValues(3) And course(z) & auth(z) = _secondKeys(3) Then
                    GetStatusLabel36.ToolTip = _secondKeys(3)
                    GetStatusLabel46.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales4Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels4Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel16.Content = ttl(z)
                    If drc(z) = 0 Then
                        GetStatusLabel26.Content = "Online"
                    Else
                        GetStatusLabel26.Content = drc(z)
                    End If
                    If course(z).Length > 42 Then
                        GetStatusLabel36.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel36.Content = course(z)
                    End If
                    If auth(z).Length > 42 Then
                        GetStatusLabel46.Content = auth(z).Substring(0, 42)
                    Else
                        GetStatusLabel46.Content = auth(z)
                    End If
                    Labels4Label.Content = fse(z)
                    Genre4Label.Content = genreNames(z)
                    Weeks4Label.Content = weekCounts(z)
                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border4.Visibility = Windows.Visibility.Visible
                    Else
                        Border4.Visibility = Windows.Visibility.Collapsed
                    End If
                    Exit For

                End If
            Next

            ' Row five reads sorted slot 4 and writes GetStatusLabel17, 27, 37 and 47.
            For z As Integer = 0 To 2000
                If course(z) = String.Empty Then Continue For
                If salesFigures(z) = _secondValues(4) And course(z) & auth(z) = _secondKeys(4) Then
                    GetStatusLabel37.ToolTip = _secondKeys(4)
                    GetStatusLabel47.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales5Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels5Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel17.Content = ttl(z)
                    If drc(z) = 0 Then
                        GetStatusLabel27.Content = "Online"
                    Else
                        GetStatusLabel27.Content = drc(z)
                    End If
                    If course(z).Length > 42 Then
                        GetStatusLabel37.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel37.Content = course(z)
                    End If
                    If auth(z).Length > 42 Then
                        GetStatusLabel47.Content = auth(z).Substring(0, 42)
                    Else
                        GetStatusLabel47.Content = auth(z)
                    End If
                    Labels5Label.Content = fse(z)
                    Genre5Label.Content = genreNames(z)
                    Weeks5Label.Content = weekCounts(z)
                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border5.Visibility = Windows.Visibility.Visible
                    Else
                        Border5.Visibility = Windows.Visibility.Collapsed
                    End If
                    Exit For

                End If
            Next

            ' Row six reads sorted slot 5 and writes GetStatusLabel18, 28, 38 and 48.
            For z As Integer = 0 To 2000
                If course(z) = String.Empty Then Continue For
                If salesFigures(z) = _secondValues(5) And course(z) & auth(z) = _secondKeys(5) Then
                    GetStatusLabel38.ToolTip = _secondKeys(5)
                    GetStatusLabel48.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales6Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels6Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel18.Content = ttl(z)
                    If drc(z) = 0 Then
                        GetStatusLabel28.Content = "Online"
                    Else
                        GetStatusLabel28.Content = drc(z)
                    End If
                    If course(z).Length > 42 Then
                        GetStatusLabel38.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel38.Content = course(z)
                    End If
                    If auth(z).Length > 42 Then
                        GetStatusLabel48.Content = auth(z).Substring(0, 42)
                    Else
                        GetStatusLabel48.Content = auth(z)
                    End If
                    Labels6Label.Content = fse(z)
                    Genre6Label.Content = genreNames(z)
                    Weeks6Label.Content = weekCounts(z)
                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border6.Visibility = Windows.Visibility.Visible
                    Else
                        Border6.Visibility = Windows.Visibility.Collapsed
                    End If
                    Exit For

                End If
            Next

            ' Row seven reads sorted slot 6 and writes GetStatusLabel19, 29, 39 and 49.
            For z As Integer = 0 To 2000
                If course(z) = String.Empty Then Continue For
                If salesFigures(z) = _secondValues(6) And course(z) & auth(z) = _secondKeys(6) Then
                    GetStatusLabel39.ToolTip = _secondKeys(6)
                    GetStatusLabel49.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales7Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels7Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel19.Content = ttl(z)
                    If drc(z) = 0 Then
                        GetStatusLabel29.Content = "Online"
                    Else
                        GetStatusLabel29.Content = drc(z)
                    End If
                    If course(z).Length > 42 Then
                        GetStatusLabel39.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel39.Content = course(z)
                    End If
                    If auth(z).Length > 42 Then
                        GetStatusLabel49.Content = auth(z).Substring(0, 42)
                    Else
                        GetStatusLabel49.Content = auth(z)
                    End If
                    Labels7Label.Content = fse(z)
                    Genre7Label.Content = genreNames(z)
                    Weeks7Label.Content = weekCounts(z)
                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border7.Visibility = Windows.Visibility.Visible
                    Else
                        Border7.Visibility = Windows.Visibility.Collapsed
                    End If
                    Exit For

                End If
            Next

            ' Row eight reads sorted slot 7 and writes GetStatusLabel20, 30, 40 and 50.
            For z As Integer = 0 To 2000
                If course(z) = String.Empty Then Continue For
                If salesFigures(z) = _secondValues(7) And course(z) & auth(z) = _secondKeys(7) Then
                    GetStatusLabel40.ToolTip = _secondKeys(7)
                    GetStatusLabel50.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales8Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels8Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel20.Content = ttl(z)
                    If drc(z) = 0 Then
                        GetStatusLabel30.Content = "Online"
                    Else
                        GetStatusLabel30.Content = drc(z)
                    End If
                    If course(z).Length > 42 Then
                        GetStatusLabel40.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel40.Content = course(z)
                    End If
                    If auth(z).Length > 42 Then
                        GetStatusLabel50.Content = auth(z).Substring(0, 42)
                    Else
                        GetStatusLabel50.Content = auth(z)
                    End If
                    Labels8Label.Content = fse(z)
                    Genre8Label.Content = genreNames(z)
                    Weeks8Label.Content = weekCounts(z)

                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border8.Visibility = Windows.Visibility.Visible
                    Else
                        Border8.Visibility = Windows.Visibility.Collapsed
                    End If
                    Exit For

                End If
            Next

            ' Row nine reads sorted slot 8 and writes GetStatusLabel21, 31, 41 and 51.
            For z As Integer = 0 To 2000
                If course(z) = String.Empty Then Continue For
                If salesFigures(z) = _secondValues(8) And course(z) & auth(z) = _secondKeys(8) Then
                    GetStatusLabel41.ToolTip = _secondKeys(8)
                    GetStatusLabel51.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales9Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels9Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel21.Content = ttl(z)
                    If drc(z) = 0 Then
                        GetStatusLabel31.Content = "Online"
                    Else
                        GetStatusLabel31.Content = drc(z)
                    End If
                    If course(z).Length > 42 Then
                        GetStatusLabel41.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel41.Content = course(z)
                    End If
                    If auth(z).Length > 42 Then
                        GetStatusLabel51.Content = auth(z).Substring(0, 42)
                    Else
                        GetStatusLabel51.Content = auth(z)
                    End If
                    Labels9Label.Content = fse(z)
                    Genre9Label.Content = genreNames(z)
                    Weeks9Label.Content = weekCounts(z)
                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border9.Visibility = Windows.Visibility.Visible
                    Else
                        Border9.Visibility = Windows.Visibility.Collapsed
                    End If
                    Exit For

                End If
            Next

            ' Row ten reads sorted slot 9 and writes GetStatusLabel22, 32 and 42. In place of the
            ' fourth status label, it uses Artist10Label for the artist column.
            For z As Integer = 0 To 2000
                If course(z) = String.Empty Then Continue For
                If salesFigures(z) = _secondValues(9) And course(z) & auth(z) = _secondKeys(9) Then
                    GetStatusLabel42.ToolTip = _secondKeys(9)
                    ' On this row, Artist10Label gets both the enrolled/dropped tooltip and the
                    ' truncated artist text, matching what GetStatusLabel4x does on the other
                    ' rows.
                    Artist10Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Sales10Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    Labels10Label.ToolTip = "Enrolled: " & ScoreHelpers.FormatPlainNumber(det(z)) & " | Dropped: " & ScoreHelpers.FormatPlainNumber(dct(z))
                    GetStatusLabel22.Content = ttl(z)
                    If drc(z) = 0 Then
                        GetStatusLabel32.Content = "Online"
                    Else
                        GetStatusLabel32.Content = drc(z)
                    End If
                    If course(z).Length > 42 Then
                        GetStatusLabel42.Content = course(z).Substring(0, 42)
                    Else
                        GetStatusLabel42.Content = course(z)
                    End If
                    If auth(z).Length > 42 Then
                        Artist10Label.Content = auth(z).Substring(0, 42)
                    Else
                        Artist10Label.Content = auth(z)
                    End If
                    Labels10Label.Content = fse(z)
                    Genre10Label.Content = genreNames(z)
                    Weeks10Label.Content = weekCounts(z)
                    ' The border check is the same as on the other rows: Border10 is visible only
                    ' when the labels value equals BatchProcessor.AccountCodes(0).
                    If fse(z) = BatchProcessor.AccountCodes(0) Then
                        Border10.Visibility = Windows.Visibility.Visible
                    Else
                        Border10.Visibility = Windows.Visibility.Collapsed
                    End If
                    Exit For

                End If
            Next

        Catch ex As Exception
            ' The "Charts-Frequency:" prefix, the message and the full exception text go to the
            ' error log. Control then returns normally, so the caller is not told of the failure.
            ScoreHelpers.WriteErrorLog("Charts-Frequency:" & ex.Message & vbCrLf & ex.ToString)

        Finally
            ' Only the two locals are reset here. The sorted buffers, labels, scroll bar bounds
            ' and thread culture all keep the values set above.
            i = Nothing
            salesComparer = Nothing

        End Try

    End Sub

End Class
