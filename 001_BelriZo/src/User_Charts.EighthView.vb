' Fills a ten-row chart in the User_Charts control from the parallel arrays of RecordStore.
' LoadCharts2 copies the sales figure and a title-plus-artist key of records 0 to 2000 into the
' shared fields _eighthValues and _eighthKeys, then sorts the two arrays together with one
' comparer. The first ten sorted sales figures go straight into the sales labels. Ten searches
' follow, one per row, each finding the RecordStore entry whose sales and key match that slot and
' filling the row's other labels, tooltips and border from it. RecordStore's arrays must be
' index-aligned and hold at least 2001 entries, and the two fields must have room for them; any
' exception stops the fill and is logged.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Effects

Partial Public Class User_Charts
    Inherits UserControl


    ''' <summary>
    ''' Builds the ten chart rows in three phases: copy and sort, write the sales column, then look
    ''' up each slot's full record. The lookup phase is needed because the sort carries only the
    ''' sales figure and the joined key, so peak, last position, label, genre, weeks and times must
    ''' be read back from RecordStore by finding the index that produced each slot.
    ''' </summary>
    Private Sub LoadCharts2()
        ' Sets en-US, with user overrides allowed, as both the culture and the UI culture of the
        ' current thread. Culture-sensitive formatting later in this method follows it, and the
        ' setting stays on the thread after the method returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        ' Used only as the counter of the copy loop below.
        Dim i As Integer = 0

        ' Passed to Array.Sort below. Its ordering alone decides which records land in indexes 0
        ' to 9, and every later step treats index 0 as row 1 and index 9 as row 10.
        Dim myComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        Try
            ' Fixes the scroll bar range at 1 to 4 on every load, whatever the number of records.
            SetScrollBar.Minimum = 1
            SetScrollBar.Maximum = 4
            ' Copies every index from 0 to 2000, empty records included, so both fields must hold
            ' at least 2001 elements. A shorter array raises an exception here, and the Catch
            ' block ends the load before any label is written.
            For i = 0 To 2000
                ' The key joins title and artist with no separator, so title "AB" with artist "C"
                ' and title "A" with artist "BC" both give "ABC". String.Concat treats Nothing as
                ' empty, so a record with neither value gives an empty key.
                _eighthKeys(i) = string.Concat(RecordStore.Titles(i), RecordStore.Artists(i))
                ' Only the sales figure is carried through the sort. Every other field is fetched
                ' again later by matching on this value and the key.
                _eighthValues(i) = RecordStore.Sales(i)
            Next
            ' In this overload the first array holds the sort keys and the second is reordered in
            ' step with it. Each _eighthKeys(k) therefore stays paired with the same record's
            ' _eighthValues(k). For example, sales 500 and 900 with keys "A" and "B" stay as the
            ' pairs 500/"A" and 900/"B" in whatever order the comparer gives.
            Array.Sort(_eighthValues, _eighthKeys, myComparer)
            ' Runs after the sort and before any row is written. Row labels that no search below
            ' fills keep whatever state this call leaves them in.
            ClearChartRows()
            ' The sales column is taken from the sorted array itself, not from a matched record. A
            ' row therefore shows its sales figure even when the search below finds no record for
            ' it.
            Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(0))

            Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(1))

            Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(2))

            Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(3))

            Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(4))

            Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(5))

            Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(6))

            Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(7))

            Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(8))

            Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_eighthValues(9))

            ' Search for row 1, slot 0. It fills GetStatusLabel13 (peak), 23 (last position), 33
            ' (title), 43 (artist), Labels1Label, Genre1Label, Weeks1Label and Border1. Rows 2 to
            ' 9 use the same layout with every number raised by the row offset.
            For p = 0 To 2000

                ' In Visual Basic a Nothing string compares equal to String.Empty, so this skips
                ' both empty and Nothing titles. A top-ten slot whose key came from such a record
                ' never matches, and that row stays blank but for its sales.
                If RecordStore.Titles(p) <> String.Empty Then
                    ' A record matches only when both its sales and its joined key equal the
                    ' slot's pair. VB's And evaluates both sides every time, and Exit For keeps
                    ' the lowest matching index. If two records share the same sales, title and
                    ' artist and fill slots 0 and 1, both rows show the record with the lower
                    ' index.
                    If RecordStore.Sales(p) = _eighthValues(0) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(0) Then
                        ' The title label's tooltip carries the whole joined key, so text cut
                        ' short on screen by the 42-character limit below can still be read in
                        ' full there.
                        GetStatusLabel33.ToolTip = _eighthKeys(0)
                        ' The artist, sales and record-label cells share one tooltip of the form
                        ' "Start Time:  X  End Time:  Y", with two spaces around each part. X and
                        ' Y are the record's start and end times passed through FormatPlainNumber.
                        GetStatusLabel43.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales1Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels1Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        ' The peak value is assigned as is, with no formatting.
                        GetStatusLabel13.Content = RecordStore.Peaks(p)
                        ' A last position of 0 is shown as the text "N/A". Any other value is
                        ' shown unchanged.
                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel23.Content = "N/A"
                        Else
                            GetStatusLabel23.Content = RecordStore.LastPositions(p)
                        End If
                        ' Titles longer than 42 characters are cut to their first 42. A
                        ' 50-character title shows characters 0 to 41, and a title of exactly 42
                        ' characters is shown whole. A Nothing title never reaches this line
                        ' because of the check above.
                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel33.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel33.Content = RecordStore.Titles(p)
                        End If
                        ' The artist gets the same 42-character cut. Unlike the title, it is not
                        ' checked for Nothing first. If it is Nothing, Length throws, the Catch
                        ' block logs the error, and this row and the later rows stay partly
                        ' filled.
                        If (RecordStore.Artists(p).Length() > 42)
                            GetStatusLabel43.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            GetStatusLabel43.Content = RecordStore.Artists(p)
                        End If
                        ' Record label, genre and chart weeks are copied without truncation or
                        ' formatting.
                        Labels1Label.Content = RecordStore.RecordLabels(p)
                        Genre1Label.Content = RecordStore.Genres(p)
                        Weeks1Label.Content = RecordStore.ChartWeeks(p)
                        ' The border appears only when the record's label equals the first entry
                        ' of BatchProcessor.AccountCodes. Collapsed takes the border out of the
                        ' layout and hides one left visible by an earlier load of the same row.
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border1.Visibility = Windows.Visibility.Visible
                        Else
                            Border1.Visibility = Windows.Visibility.Collapsed
                        End If
                        ' Stops at the first match, so each row is filled at most once per load.
                        Exit For
                    End If
                End If
            Next
            ' Search for row 2, slot 1. It writes GetStatusLabel14, 24, 34 and 44, with
            ' Labels2Label, Genre2Label, Weeks2Label and Border2, by the same rules as row 1.
            For p = 0 To 2000

                If RecordStore.Titles(p) <> String.Empty Then
                    ' The search starts again at index 0 for each row, even if an earlier row
                    ' matched a later index. Each of the ten rows can scan up to 2001 records.
                    If RecordStore.Sales(p) = _eighthValues(1) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(1) Then
                        GetStatusLabel34.ToolTip = _eighthKeys(1)

                        GetStatusLabel44.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales2Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels2Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        GetStatusLabel14.Content = RecordStore.Peaks(p)
                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel24.Content = "N/A"
                        Else
                            GetStatusLabel24.Content = RecordStore.LastPositions(p)
                        End If

                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel34.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel34.Content = RecordStore.Titles(p)
                        End If
                        If (RecordStore.Artists(p).Length() > 42)
                            GetStatusLabel44.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            GetStatusLabel44.Content = RecordStore.Artists(p)
                        End If
                        Labels2Label.Content = RecordStore.RecordLabels(p)
                        Genre2Label.Content = RecordStore.Genres(p)
                        Weeks2Label.Content = RecordStore.ChartWeeks(p)
                        ' The AccountCodes(0) test is repeated for each row separately, so any
                        ' number of the ten borders can be visible at once.
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border2.Visibility = Windows.Visibility.Visible
                        Else
                            Border2.Visibility = Windows.Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
            ' Search for row 3, slot 2. It writes GetStatusLabel15, 25, 35 and 45, with
            ' Labels3Label, Genre3Label, Weeks3Label and Border3.
            For p = 0 To 2000

                If RecordStore.Titles(p) <> String.Empty Then
                    ' A slot whose pair came from an empty-title record never matches, because
                    ' empty titles are skipped one line above. That row then keeps only the sales
                    ' figure written earlier.
                    If RecordStore.Sales(p) = _eighthValues(2) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(2) Then
                        GetStatusLabel35.ToolTip = _eighthKeys(2)
                        GetStatusLabel45.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales3Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels3Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))

                        GetStatusLabel15.Content = RecordStore.Peaks(p)

                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel25.Content = "N/A"
                        Else
                            GetStatusLabel25.Content = RecordStore.LastPositions(p)
                        End If

                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel35.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel35.Content = RecordStore.Titles(p)
                        End If
                        If (RecordStore.Artists(p).Length() > 42)
                            GetStatusLabel45.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            GetStatusLabel45.Content = RecordStore.Artists(p)
                        End If
                        Labels3Label.Content = RecordStore.RecordLabels(p)
                        Genre3Label.Content = RecordStore.Genres(p)
                        Weeks3Label.Content = RecordStore.ChartWeeks(p)
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border3.Visibility = Windows.Visibility.Visible
                        Else
                            Border3.Visibility = Windows.Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
            ' Search for row 4, slot 3. It writes GetStatusLabel16, 26, 36 and 46, with
            ' Labels4Label, Genre4Label, Weeks4Label and Border4.
            For p = 0 To 2000

                If RecordStore.Titles(p) <> String.Empty Then
                    ' The sales check is an exact equality test against the sorted copy, which
                    ' holds the same values read from RecordStore.Sales earlier in this call.
                    ' RecordStore must not change between the copy and these searches, or a slot
                    ' may find no record.
                    If RecordStore.Sales(p) = _eighthValues(3) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(3) Then
                        GetStatusLabel36.ToolTip = _eighthKeys(3)

                        GetStatusLabel46.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales4Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels4Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))

                        GetStatusLabel16.Content = RecordStore.Peaks(p)
                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel26.Content = "N/A"
                        Else
                            GetStatusLabel26.Content = RecordStore.LastPositions(p)
                        End If

                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel36.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel36.Content = RecordStore.Titles(p)
                        End If
                        If (RecordStore.Artists(p).Length() > 42)
                            GetStatusLabel46.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            GetStatusLabel46.Content = RecordStore.Artists(p)
                        End If
                        Labels4Label.Content = RecordStore.RecordLabels(p)
                        Genre4Label.Content = RecordStore.Genres(p)
                        Weeks4Label.Content = RecordStore.ChartWeeks(p)
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border4.Visibility = Windows.Visibility.Visible
                        Else
                            Border4.Visibility = Windows.Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
            ' Search for row 5, slot 4. It writes GetStatusLabel17, 27, 37 and 47, with
            ' Labels5Label, Genre5Label, Weeks5Label and Border5.
            For p = 0 To 2000

                If RecordStore.Titles(p) <> String.Empty Then
                    If RecordStore.Sales(p) = _eighthValues(4) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(4) Then
                        GetStatusLabel37.ToolTip = _eighthKeys(4)

                        GetStatusLabel47.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales5Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels5Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))

                        GetStatusLabel17.Content = RecordStore.Peaks(p)
                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel27.Content = "N/A"
                        Else
                            GetStatusLabel27.Content = RecordStore.LastPositions(p)
                        End If

                        ' Same 42-character cut as row 1. A 43-character title loses only its last
                        ' character on screen but stays whole in the tooltip set above.
                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel37.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel37.Content = RecordStore.Titles(p)
                        End If
                        If (RecordStore.Artists(p).Length() > 42)
                            GetStatusLabel47.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            GetStatusLabel47.Content = RecordStore.Artists(p)
                        End If
                        Labels5Label.Content = RecordStore.RecordLabels(p)
                        Genre5Label.Content = RecordStore.Genres(p)
                        Weeks5Label.Content = RecordStore.ChartWeeks(p)
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border5.Visibility = Windows.Visibility.Visible
                        Else
                            Border5.Visibility = Windows.Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
            ' Search for row 6, slot 5. It writes GetStatusLabel18, 28, 38 and 48, with
            ' Labels6Label, Genre6Label, Weeks6Label and Border6.
            For p = 0 To 2000

                If RecordStore.Titles(p) <> String.Empty Then
                    If RecordStore.Sales(p) = _eighthValues(5) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(5) Then
                        GetStatusLabel38.ToolTip = _eighthKeys(5)

                        GetStatusLabel48.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales6Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels6Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))

                        GetStatusLabel18.Content = RecordStore.Peaks(p)
                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel28.Content = "N/A"
                        Else
                            GetStatusLabel28.Content = RecordStore.LastPositions(p)
                        End If

                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel38.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel38.Content = RecordStore.Titles(p)
                        End If
                        If (RecordStore.Artists(p).Length() > 42)
                            GetStatusLabel48.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            GetStatusLabel48.Content = RecordStore.Artists(p)
                        End If
                        Labels6Label.Content = RecordStore.RecordLabels(p)
                        Genre6Label.Content = RecordStore.Genres(p)
                        Weeks6Label.Content = RecordStore.ChartWeeks(p)
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border6.Visibility = Windows.Visibility.Visible
                        Else
                            Border6.Visibility = Windows.Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
            ' Search for row 7, slot 6. It writes GetStatusLabel19, 29, 39 and 49, with
            ' Labels7Label, Genre7Label, Weeks7Label and Border7.
            For p = 0 To 2000

                If RecordStore.Titles(p) <> String.Empty Then
                    If RecordStore.Sales(p) = _eighthValues(6) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(6) Then
                        GetStatusLabel39.ToolTip = _eighthKeys(6)

                        GetStatusLabel49.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales7Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels7Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))

                        GetStatusLabel19.Content = RecordStore.Peaks(p)

                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel29.Content = "N/A"
                        Else
                            GetStatusLabel29.Content = RecordStore.LastPositions(p)
                        End If

                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel39.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel39.Content = RecordStore.Titles(p)
                        End If
                        If (RecordStore.Artists(p).Length() > 42)
                            GetStatusLabel49.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            GetStatusLabel49.Content = RecordStore.Artists(p)
                        End If
                        Labels7Label.Content = RecordStore.RecordLabels(p)
                        Genre7Label.Content = RecordStore.Genres(p)
                        Weeks7Label.Content = RecordStore.ChartWeeks(p)
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border7.Visibility = Windows.Visibility.Visible
                        Else
                            Border7.Visibility = Windows.Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
            ' Search for row 8, slot 7. It writes GetStatusLabel20, 30, 40 and 50, with
            ' Labels8Label, Genre8Label, Weeks8Label and Border8.
            For p = 0 To 2000

                If RecordStore.Titles(p) <> String.Empty Then
                    If RecordStore.Sales(p) = _eighthValues(7) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(7) Then
                        GetStatusLabel40.ToolTip = _eighthKeys(7)

                        GetStatusLabel50.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales8Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels8Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))

                        GetStatusLabel20.Content = RecordStore.Peaks(p)
                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel30.Content = "N/A"
                        Else
                            GetStatusLabel30.Content = RecordStore.LastPositions(p)
                        End If

                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel40.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel40.Content = RecordStore.Titles(p)
                        End If
                        If (RecordStore.Artists(p).Length() > 42)
                            GetStatusLabel50.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            GetStatusLabel50.Content = RecordStore.Artists(p)
                        End If
                        Labels8Label.Content = RecordStore.RecordLabels(p)
                        Genre8Label.Content = RecordStore.Genres(p)
                        Weeks8Label.Content = RecordStore.ChartWeeks(p)
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border8.Visibility = Windows.Visibility.Visible
                        Else
                            Border8.Visibility = Windows.Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
            ' Search for row 9, slot 8. It writes GetStatusLabel21, 31, 41 and 51, with
            ' Labels9Label, Genre9Label, Weeks9Label and Border9.
            For p = 0 To 2000

                If RecordStore.Titles(p) <> String.Empty Then
                    If RecordStore.Sales(p) = _eighthValues(8) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(8) Then
                        GetStatusLabel41.ToolTip = _eighthKeys(8)

                        GetStatusLabel51.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales9Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels9Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))

                        GetStatusLabel21.Content = RecordStore.Peaks(p)

                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel31.Content = "N/A"
                        Else
                            GetStatusLabel31.Content = RecordStore.LastPositions(p)
                        End If

                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel41.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel41.Content = RecordStore.Titles(p)
                        End If
                        If (RecordStore.Artists(p).Length() > 42)
                            GetStatusLabel51.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            GetStatusLabel51.Content = RecordStore.Artists(p)
                        End If
                        Labels9Label.Content = RecordStore.RecordLabels(p)
                        Genre9Label.Content = RecordStore.Genres(p)
                        Weeks9Label.Content = RecordStore.ChartWeeks(p)
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border9.Visibility = Windows.Visibility.Visible
                        Else
                            Border9.Visibility = Windows.Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
            ' Search for row 10, slot 9, the last row. Its title goes to GetStatusLabel42, but its
            ' artist cell is Artist10Label rather than a numbered GetStatusLabel.
            For p = 0 To 2000

                If RecordStore.Titles(p) <> String.Empty Then
                    If RecordStore.Sales(p) = _eighthValues(9) And string.Concat(RecordStore.Titles(p), RecordStore.Artists(p)) = _eighthKeys(9) Then
                        GetStatusLabel42.ToolTip = _eighthKeys(9)

                        ' Artist10Label takes the start and end time tooltip that the numbered
                        ' artist labels carry in rows 1 to 9.
                        Artist10Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Sales10Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))
                        Labels10Label.ToolTip = string.Concat("Start Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.StartTimes(p)), "  End Time:  ", ScoreHelpers.FormatPlainNumber(RecordStore.EndTimes(p)))

                        GetStatusLabel22.Content = RecordStore.Peaks(p)
                        If RecordStore.LastPositions(p) = 0 Then
                            GetStatusLabel32.Content = "N/A"
                        Else
                            GetStatusLabel32.Content = RecordStore.LastPositions(p)
                        End If

                        If RecordStore.Titles(p).Length > 42 Then
                            GetStatusLabel42.Content = RecordStore.Titles(p).Substring(0, 42)
                        Else
                            GetStatusLabel42.Content = RecordStore.Titles(p)
                        End If
                        If (RecordStore.Artists(p).Length() > 42)
                            ' Same 42-character cut applied to Artist10Label.
                            Artist10Label.Content = RecordStore.Artists(p).Substring(0, 42)
                        Else
                            Artist10Label.Content = RecordStore.Artists(p)
                        End If
                        Labels10Label.Content = RecordStore.RecordLabels(p)
                        Genre10Label.Content = RecordStore.Genres(p)
                        Weeks10Label.Content = RecordStore.ChartWeeks(p)
                        If RecordStore.RecordLabels(p) = BatchProcessor.AccountCodes(0) Then
                            Border10.Visibility = Windows.Visibility.Visible
                        Else
                            Border10.Visibility = Windows.Visibility.Collapsed
                        End If
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            ' Logs the exception message and its full text under the prefix "User_Charts 5:  " and
            ' does not rethrow. Rows filled before the failure keep their new values, and the rest
            ' keep what ClearChartRows left.
            ScoreHelpers.WriteErrorLog("User_Charts 5:  " & ex.Message & vbNewLine & ex.ToString)

        Finally
            i=0
            ' Runs whether or not an exception occurred. It resets only the local counter and the
            ' local comparer reference, so _eighthKeys and _eighthValues keep the sorted data
            ' after the call.
            myComparer = Nothing
        End Try

    End Sub
End Class
