' Builds a ten-row chart from the RecordStore arrays. It copies each record's Chart3Figure and a
' joined title-and-artist key into _fifthValues and _fifthKeys, sorts the two together and shows
' the first ten figures. For each of those ten sorted entries it scans RecordStore from index 0 to
' find the record with the same figure and key, then writes that record's placing, previous
' placing, title, artist, owner, genre, weeks and tooltips into the row's labels. The two arrays
' are class fields rather than locals, so their sorted contents stay after the call. The thread
' culture is set before any formatting, and an exception stops the work early and is written to
' the error log, leaving already filled rows on screen.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports Ionic.Zip
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation

Partial Public NotInheritable Class User_Charts
    Inherits UserControl

    ''' <summary>
    ''' Takes no arguments and rebuilds the whole chart on every call. It reads only RecordStore,
    ''' BatchProcessor.AccountCodes(0) and the two class fields, and writes their contents into the
    ''' row controls.
    ''' </summary>
    Private Sub PopulateCharts3()

        ' The culture is set on the current thread and is not restored at the end, so it stays in
        ' effect for everything that later runs on this thread. Passing True lets the user's
        ' overrides from the system settings apply to that culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same name, so resource lookups on this thread follow the
        ' same culture as the formatting.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Counter for the copy loop only; each row search below uses its own counter, i through
        ' i10.
        Dim recordIndex As Integer = 0

        ' The order of the chart comes entirely from this comparer. Array.Sort compares
        ' _fifthValues entries through it, and whatever ends up at position 0 becomes row 1.
        Dim salesComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        Try

            ' The range is reset to 1 to 10 on every call before any data is read, so it is
            ' already set even if the copy loop or the sort later throws.
            Me.SetScrollBar.Minimum = 1
            Me.SetScrollBar.Maximum = 10

            recordIndex = 0
            ' This post-test loop runs for recordIndex from 0 to 2000, which is 2001 passes. Both fields
            ' and every RecordStore array read here need at least 2001 elements, and a shorter one
            ' throws into the Catch. The key is the title followed directly by the artist with no
            ' separator, so "Blue" and "Sky" give "BlueSky". Records with an empty title are still
            ' copied and ranked here, but the row loops below only match records with a non-empty
            ' title.
            Do : _fifthKeys(recordIndex) = RecordStore.EventTitles(recordIndex) & RecordStore.EventArtists(recordIndex)
                ' Until the sort, index n of _fifthValues and _fifthKeys holds the figure and key
                ' of store index n. After the sort that link to the store index is lost, which is
                ' why the row loops have to search the store again.
                _fifthValues(recordIndex) = RecordStore.Chart3Figure(recordIndex)
                ' The counter advances after both fields are written, so the last pass writes
                ' index 2000 before the loop test fails at 2001.
                recordIndex += 1
            Loop While recordIndex <= 2000
            ' Array.Sort with two arrays reorders _fifthKeys in step with _fifthValues, so index n
            ' of both arrays still describes the same record after the sort. The order comes from
            ' salesComparer, and rows 1 to 10 read indices 0 to 9. The sort is not stable, so records with
            ' equal sales may come out in either order from identical data.
            Array.Sort(_fifthValues, _fifthKeys, salesComparer)


            ' Sales figures come straight from the sorted array, apart from the row loops. A row
            ' whose record is not found still shows the new sales figure next to blank cells.
            Me.ClearChartRows()
            ' All ten sales figures are written before any row is matched. If a later row loop
            ' throws, every sales figure is already shown, while rows after the failure keep the
            ' state they had before their own block.
            Me.Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(0))
            Me.Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(1))
            Me.Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(2))
            Me.Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(3))
            Me.Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(4))
            Me.Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(5))
            Me.Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(6))
            Me.Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(7))
            Me.Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(8))
            ' Sales10Label takes sorted position 9, the last one shown. Entries from position 10
            ' to 2000 are sorted but never displayed.
            Me.Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_fifthValues(9))

            ' The ten blocks below share one shape. Row n writes Chart3Placing to GetStatusLabel(12+n), Chart3PreviousPlacing
            ' to GetStatusLabel(22+n), the title to GetStatusLabel(32+n) and the artist to
            ' GetStatusLabel(42+n), so row 1 uses 13, 23, 33 and 43. Each block starts its search
            ' at index 0 and stops at 2000. In Visual Basic a Nothing string compares equal to
            ' String.Empty, so records whose title is Nothing are skipped as well, and the Length
            ' checks never see a Nothing title.
            Dim i As Integer = 0

            ' 1

            Do : If RecordStore.EventTitles(i) <> String.Empty Then
                    ' A record must match both its sales value and its joined title and artist,
                    ' because sales alone can tie. The first record in store order that meets both
                    ' wins, and Exit Do stops the scan. If no record matches, every control in
                    ' this row except the sales figure stays blank.
                    If RecordStore.Chart3Figure(i) = _fifthValues(0) And (RecordStore.EventTitles(i) & RecordStore.EventArtists(i)) = _fifthKeys(0) Then
                        ' The title label's tooltip gets the full joined key, which is never
                        ' truncated. A title cut to 42 characters below can still be read there,
                        ' together with the artist.
                        Me.GetStatusLabel33.ToolTip = _fifthKeys(0)
                        ' The artist label, Sales1Label and Labels1Label all get the same tooltip:
                        ' a decoded prefix, the afr value, a second decoded string and the afv
                        ' value, with both numbers passed through FormatPlainNumber. The string is
                        ' built three times, and both decoded pieces are decoded again on each
                        ' build.
                        Me.GetStatusLabel43.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i))
                        Me.Sales1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i))
                        Me.Labels1Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i))
                        ' Chart3Placing is written as the raw stored value, not through
                        ' FormatPlainNumber as the sales figure is.
                        Me.GetStatusLabel13.Content = RecordStore.Chart3Placing(i)
                        ' A zero Chart3PreviousPlacing shows the decoded placeholder text in place of the number 0.
                        If RecordStore.Chart3PreviousPlacing(i) = 0 Then
                            Me.GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                        Else
                            ' Any non-zero previous placing is shown as the raw stored number.
                            Me.GetStatusLabel23.Content = RecordStore.Chart3PreviousPlacing(i)
                        End If
                        ' A title longer than 42 characters is cut to its first 42, so a
                        ' 50-character title shows characters 0 to 41, and one of exactly 42 is
                        ' shown whole. Substring(0, 42) cannot run past the end because the Length
                        ' test has just confirmed at least 43 characters.
                        If (RecordStore.EventTitles(i)).Length > 42 Then
                            Me.GetStatusLabel33.Content = (RecordStore.EventTitles(i)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel33.Content = RecordStore.EventTitles(i)
                        End If
                        ' The artist gets the same 42-character cut but has no Empty check of its
                        ' own. A matched record whose artist is Nothing throws here on .Length,
                        ' and the Catch then ends the method with the remaining rows unfilled.
                        If (RecordStore.EventArtists(i)).Length > 42 Then
                            Me.GetStatusLabel43.Content = (RecordStore.EventArtists(i)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel43.Content = RecordStore.EventArtists(i)
                        End If
                        ' Owner, genre and weeks are written as stored, with no truncation or
                        ' formatting.
                        Me.Labels1Label.Content = RecordStore.EventOwners(i)
                        Me.Genre1Label.Content = RecordStore.EventGenres(i)
                        Me.Weeks1Label.Content = RecordStore.Chart3Weeks(i)
                        ' The row's border is made Visible only when the record's owner equals the
                        ' first entry of BatchProcessor.AccountCodes, and Collapsed otherwise.
                        ' Collapsed also gives up the border's layout space.
                        If RecordStore.EventOwners(i) = BatchProcessor.AccountCodes(0) Then
                            Me.Border1.Visibility = Visibility.Visible
                        Else
                            Me.Border1.Visibility = Visibility.Collapsed
                        End If
                        ' Leaving at the first match means a later record with the same figure and
                        ' key is never shown in this row.
                        Exit Do
                    End If
                End If
                ' Records with an empty title fall straight through to here without a comparison.
                ' The scan keeps reading EventTitles up to index 2000 even past the last filled
                ' record.
                i += 1
            Loop While i <= 2000


            ' Each row has its own counter starting at 0, so every search restarts from the first
            ' store record.
            Dim i2 As Integer = 0

            ' 2
            Do : If RecordStore.EventTitles(i2) <> String.Empty Then
                    ' Row 2 matches sorted position 1 and fills labels 14, 24, 34 and 44. If two
                    ' store records share both the figure and the joined key, positions 0 and 1
                    ' hold identical pairs. Rows 1 and 2 then both stop at the first of those
                    ' records in store order, so that record is shown twice and the other never
                    ' appears.
                    If RecordStore.Chart3Figure(i2) = _fifthValues(1) And (RecordStore.EventTitles(i2) & RecordStore.EventArtists(i2)) = _fifthKeys(1) Then
                        Me.GetStatusLabel34.ToolTip = _fifthKeys(1)
                        Me.GetStatusLabel44.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i2)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i2))
                        Me.Sales2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i2)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i2))
                        Me.Labels2Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i2)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i2))
                        Me.GetStatusLabel14.Content = RecordStore.Chart3Placing(i2)
                        If RecordStore.Chart3PreviousPlacing(i2) = 0 Then
                            Me.GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                        Else
                            Me.GetStatusLabel24.Content = RecordStore.Chart3PreviousPlacing(i2)
                        End If
                        If (RecordStore.EventTitles(i2)).Length > 42 Then
                            Me.GetStatusLabel34.Content = (RecordStore.EventTitles(i2)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel34.Content = RecordStore.EventTitles(i2)
                        End If
                        If (RecordStore.EventArtists(i2)).Length > 42 Then
                            Me.GetStatusLabel44.Content = (RecordStore.EventArtists(i2)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel44.Content = RecordStore.EventArtists(i2)
                        End If
                        Me.Labels2Label.Content = RecordStore.EventOwners(i2)
                        Me.Genre2Label.Content = RecordStore.EventGenres(i2)
                        Me.Weeks2Label.Content = RecordStore.Chart3Weeks(i2)
                        If RecordStore.EventOwners(i2) = BatchProcessor.AccountCodes(0) Then
                            Me.Border2.Visibility = Visibility.Visible
                        Else
                            Me.Border2.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                ' If no record in store indices 0 to 2000 matches, the loop ends with i2 at 2001
                ' and row 2 gets no writes beyond its sales figure.
                i2 += 1
            Loop While i2 <= 2000

            ' Row 3's counter starts at 0 again, independent of where row 2 stopped.
            Dim i3 As Integer = 0

            ' 3
            Do : If RecordStore.EventTitles(i3) <> String.Empty Then
                    ' Row 3 matches sorted position 2 and fills labels 15, 25, 35 and 45. Unlike
                    ' AndAlso, And evaluates both sides, so the title and artist are joined for
                    ' every record that has a title, even when its figure already differs.
                    If RecordStore.Chart3Figure(i3) = _fifthValues(2) And (RecordStore.EventTitles(i3) & RecordStore.EventArtists(i3)) = _fifthKeys(2) Then
                        Me.GetStatusLabel35.ToolTip = _fifthKeys(2)
                        Me.GetStatusLabel45.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i3)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i3))
                        Me.Sales3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i3)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i3))
                        Me.Labels3Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i3)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i3))
                        Me.GetStatusLabel15.Content = RecordStore.Chart3Placing(i3)
                        If RecordStore.Chart3PreviousPlacing(i3) = 0 Then
                            Me.GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                        Else
                            Me.GetStatusLabel25.Content = RecordStore.Chart3PreviousPlacing(i3)
                        End If
                        If (RecordStore.EventTitles(i3)).Length > 42 Then
                            Me.GetStatusLabel35.Content = (RecordStore.EventTitles(i3)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel35.Content = RecordStore.EventTitles(i3)
                        End If
                        If (RecordStore.EventArtists(i3)).Length > 42 Then
                            Me.GetStatusLabel45.Content = (RecordStore.EventArtists(i3)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel45.Content = RecordStore.EventArtists(i3)
                        End If
                        Me.Labels3Label.Content = RecordStore.EventOwners(i3)
                        Me.Genre3Label.Content = RecordStore.EventGenres(i3)
                        Me.Weeks3Label.Content = RecordStore.Chart3Weeks(i3)
                        If RecordStore.EventOwners(i3) = BatchProcessor.AccountCodes(0) Then
                            Me.Border3.Visibility = Visibility.Visible
                        Else
                            Me.Border3.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                ' An unmatched row costs a full pass of 2001 records. Across ten rows that can
                ' mean up to 20,010 title checks per call.
                i3 += 1
            Loop While i3 <= 2000

            Dim i4 As Integer = 0

            ' 4
            Do : If RecordStore.EventTitles(i4) <> String.Empty Then
                    ' Row 4 uses sorted position 3, labels 16, 26, 36 and 46, and Border4 for the
                    ' owner check.
                    If RecordStore.Chart3Figure(i4) = _fifthValues(3) And (RecordStore.EventTitles(i4) & RecordStore.EventArtists(i4)) = _fifthKeys(3) Then
                        Me.GetStatusLabel36.ToolTip = _fifthKeys(3)
                        Me.GetStatusLabel46.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i4)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i4))
                        Me.Sales4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i4)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i4))
                        Me.Labels4Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i4)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i4))
                        Me.GetStatusLabel16.Content = RecordStore.Chart3Placing(i4)
                        If RecordStore.Chart3PreviousPlacing(i4) = 0 Then
                            Me.GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                        Else
                            Me.GetStatusLabel26.Content = RecordStore.Chart3PreviousPlacing(i4)
                        End If
                        If (RecordStore.EventTitles(i4)).Length > 42 Then
                            Me.GetStatusLabel36.Content = (RecordStore.EventTitles(i4)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel36.Content = RecordStore.EventTitles(i4)
                        End If
                        If (RecordStore.EventArtists(i4)).Length > 42 Then
                            Me.GetStatusLabel46.Content = (RecordStore.EventArtists(i4)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel46.Content = RecordStore.EventArtists(i4)
                        End If
                        Me.Labels4Label.Content = RecordStore.EventOwners(i4)
                        Me.Genre4Label.Content = RecordStore.EventGenres(i4)
                        Me.Weeks4Label.Content = RecordStore.Chart3Weeks(i4)
                        If RecordStore.EventOwners(i4) = BatchProcessor.AccountCodes(0) Then
                            Me.Border4.Visibility = Visibility.Visible
                        Else
                            Me.Border4.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                i4 += 1
            Loop While i4 <= 2000

            Dim i5 As Integer = 0

            ' 5
            Do : If RecordStore.EventTitles(i5) <> String.Empty Then
                    ' Row 5 uses sorted position 4, labels 17, 27, 37 and 47, and Border5 for the
                    ' owner check.
                    If RecordStore.Chart3Figure(i5) = _fifthValues(4) And (RecordStore.EventTitles(i5) & RecordStore.EventArtists(i5)) = _fifthKeys(4) Then
                        Me.GetStatusLabel37.ToolTip = _fifthKeys(4)
                        Me.GetStatusLabel47.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i5)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i5))
                        Me.Sales5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i5)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i5))
                        Me.Labels5Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i5)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i5))
                        Me.GetStatusLabel17.Content = RecordStore.Chart3Placing(i5)
                        If RecordStore.Chart3PreviousPlacing(i5) = 0 Then
                            Me.GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                        Else
                            Me.GetStatusLabel27.Content = RecordStore.Chart3PreviousPlacing(i5)
                        End If
                        If (RecordStore.EventTitles(i5)).Length > 42 Then
                            Me.GetStatusLabel37.Content = (RecordStore.EventTitles(i5)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel37.Content = RecordStore.EventTitles(i5)
                        End If
                        If (RecordStore.EventArtists(i5)).Length > 42 Then
                            Me.GetStatusLabel47.Content = (RecordStore.EventArtists(i5)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel47.Content = RecordStore.EventArtists(i5)
                        End If
                        Me.Labels5Label.Content = RecordStore.EventOwners(i5)
                        Me.Genre5Label.Content = RecordStore.EventGenres(i5)
                        Me.Weeks5Label.Content = RecordStore.Chart3Weeks(i5)
                        If RecordStore.EventOwners(i5) = BatchProcessor.AccountCodes(0) Then
                            Me.Border5.Visibility = Visibility.Visible
                        Else
                            Me.Border5.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                i5 += 1
            Loop While i5 <= 2000

            Dim i6 As Integer = 0

            ' 6
            Do : If RecordStore.EventTitles(i6) <> String.Empty Then
                    ' Row 6 uses sorted position 5, labels 18, 28, 38 and 48, and Border6 for the
                    ' owner check.
                    If RecordStore.Chart3Figure(i6) = _fifthValues(5) And (RecordStore.EventTitles(i6) & RecordStore.EventArtists(i6)) = _fifthKeys(5) Then
                        Me.GetStatusLabel38.ToolTip = _fifthKeys(5)
                        Me.GetStatusLabel48.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i6)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i6))
                        Me.Sales6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i6)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i6))
                        Me.Labels6Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i6)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i6))
                        Me.GetStatusLabel18.Content = RecordStore.Chart3Placing(i6)
                        If RecordStore.Chart3PreviousPlacing(i6) = 0 Then
                            Me.GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                        Else
                            Me.GetStatusLabel28.Content = RecordStore.Chart3PreviousPlacing(i6)
                        End If
                        If (RecordStore.EventTitles(i6)).Length > 42 Then
                            Me.GetStatusLabel38.Content = (RecordStore.EventTitles(i6)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel38.Content = RecordStore.EventTitles(i6)
                        End If
                        If (RecordStore.EventArtists(i6)).Length > 42 Then
                            Me.GetStatusLabel48.Content = (RecordStore.EventArtists(i6)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel48.Content = RecordStore.EventArtists(i6)
                        End If
                        Me.Labels6Label.Content = RecordStore.EventOwners(i6)
                        Me.Genre6Label.Content = RecordStore.EventGenres(i6)
                        Me.Weeks6Label.Content = RecordStore.Chart3Weeks(i6)
                        If RecordStore.EventOwners(i6) = BatchProcessor.AccountCodes(0) Then
                            Me.Border6.Visibility = Visibility.Visible
                        Else
                            Me.Border6.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                i6 += 1
            Loop While i6 <= 2000

            Dim i7 As Integer = 0

            ' 7
            Do : If RecordStore.EventTitles(i7) <> String.Empty Then
                    ' Row 7 uses sorted position 6, labels 19, 29, 39 and 49, and Border7 for the
                    ' owner check.
                    If RecordStore.Chart3Figure(i7) = _fifthValues(6) And (RecordStore.EventTitles(i7) & RecordStore.EventArtists(i7)) = _fifthKeys(6) Then
                        Me.GetStatusLabel39.ToolTip = _fifthKeys(6)
                        Me.GetStatusLabel49.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i7)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i7))
                        Me.Sales7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i7)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i7))
                        Me.Labels7Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i7)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i7))
                        Me.GetStatusLabel19.Content = RecordStore.Chart3Placing(i7)
                        If RecordStore.Chart3PreviousPlacing(i7) = 0 Then
                            Me.GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                        Else
                            Me.GetStatusLabel29.Content = RecordStore.Chart3PreviousPlacing(i7)
                        End If
                        If (RecordStore.EventTitles(i7)).Length > 42 Then
                            Me.GetStatusLabel39.Content = (RecordStore.EventTitles(i7)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel39.Content = RecordStore.EventTitles(i7)
                        End If
                        If (RecordStore.EventArtists(i7)).Length > 42 Then
                            Me.GetStatusLabel49.Content = (RecordStore.EventArtists(i7)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel49.Content = RecordStore.EventArtists(i7)
                        End If
                        Me.Labels7Label.Content = RecordStore.EventOwners(i7)
                        Me.Genre7Label.Content = RecordStore.EventGenres(i7)
                        Me.Weeks7Label.Content = RecordStore.Chart3Weeks(i7)
                        If RecordStore.EventOwners(i7) = BatchProcessor.AccountCodes(0) Then
                            Me.Border7.Visibility = Visibility.Visible
                        Else
                            Me.Border7.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                i7 += 1
            Loop While i7 <= 2000

            Dim i8 As Integer = 0

            ' 8
            Do : If RecordStore.EventTitles(i8) <> String.Empty Then
                    ' Row 8 uses sorted position 7, labels 20, 30, 40 and 50, and Border8 for the
                    ' owner check.
                    If RecordStore.Chart3Figure(i8) = _fifthValues(7) And (RecordStore.EventTitles(i8) & RecordStore.EventArtists(i8)) = _fifthKeys(7) Then
                        Me.GetStatusLabel40.ToolTip = _fifthKeys(7)
                        Me.GetStatusLabel50.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i8)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i8))
                        Me.Sales8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i8)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i8))
                        Me.Labels8Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i8)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i8))
                        Me.GetStatusLabel20.Content = RecordStore.Chart3Placing(i8)
                        If RecordStore.Chart3PreviousPlacing(i8) = 0 Then
                            Me.GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                        Else
                            Me.GetStatusLabel30.Content = RecordStore.Chart3PreviousPlacing(i8)
                        End If
                        If (RecordStore.EventTitles(i8)).Length > 42 Then
                            Me.GetStatusLabel40.Content = (RecordStore.EventTitles(i8)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel40.Content = RecordStore.EventTitles(i8)
                        End If
                        If (RecordStore.EventArtists(i8)).Length > 42 Then
                            Me.GetStatusLabel50.Content = (RecordStore.EventArtists(i8)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel50.Content = RecordStore.EventArtists(i8)
                        End If
                        Me.Labels8Label.Content = RecordStore.EventOwners(i8)
                        Me.Genre8Label.Content = RecordStore.EventGenres(i8)
                        Me.Weeks8Label.Content = RecordStore.Chart3Weeks(i8)
                        If RecordStore.EventOwners(i8) = BatchProcessor.AccountCodes(0) Then
                            Me.Border8.Visibility = Visibility.Visible
                        Else
                            Me.Border8.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                i8 += 1
            Loop While i8 <= 2000

            Dim i9 As Integer = 0

            ' 9
            Do : If RecordStore.EventTitles(i9) <> String.Empty Then
                    ' Row 9 uses sorted position 8, labels 21, 31, 41 and 51, and Border9 for the
                    ' owner check.
                    If RecordStore.Chart3Figure(i9) = _fifthValues(8) And (RecordStore.EventTitles(i9) & RecordStore.EventArtists(i9)) = _fifthKeys(8) Then
                        Me.GetStatusLabel41.ToolTip = _fifthKeys(8)
                        Me.GetStatusLabel51.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i9)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i9))
                        Me.Sales9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i9)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i9))
                        Me.Labels9Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i9)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i9))
                        Me.GetStatusLabel21.Content = RecordStore.Chart3Placing(i9)
                        If RecordStore.Chart3PreviousPlacing(i9) = 0 Then
                            Me.GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                        Else
                            Me.GetStatusLabel31.Content = RecordStore.Chart3PreviousPlacing(i9)
                        End If
                        If (RecordStore.EventTitles(i9)).Length > 42 Then
                            Me.GetStatusLabel41.Content = (RecordStore.EventTitles(i9)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel41.Content = RecordStore.EventTitles(i9)
                        End If
                        If (RecordStore.EventArtists(i9)).Length > 42 Then
                            Me.GetStatusLabel51.Content = (RecordStore.EventArtists(i9)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel51.Content = RecordStore.EventArtists(i9)
                        End If
                        Me.Labels9Label.Content = RecordStore.EventOwners(i9)
                        Me.Genre9Label.Content = RecordStore.EventGenres(i9)
                        Me.Weeks9Label.Content = RecordStore.Chart3Weeks(i9)
                        If RecordStore.EventOwners(i9) = BatchProcessor.AccountCodes(0) Then
                            Me.Border9.Visibility = Visibility.Visible
                        Else
                            Me.Border9.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                i9 += 1
            Loop While i9 <= 2000


            Dim i10 As Integer = 0

            ' 10
            Do : If RecordStore.EventTitles(i10) <> String.Empty Then
                    ' Row 10 uses sorted position 9 and labels 22, 32 and 42, with Border10 for
                    ' the owner check.
                    If RecordStore.Chart3Figure(i10) = _fifthValues(9) And (RecordStore.EventTitles(i10) & RecordStore.EventArtists(i10)) = _fifthKeys(9) Then
                        Me.GetStatusLabel42.ToolTip = _fifthKeys(9)
                        ' In row 10 the afr and afv tooltip, and the artist text below, go to
                        ' Artist10Label, which takes the place of the label numbered 42+n in the
                        ' other rows.
                        Me.Artist10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i10)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i10))
                        Me.Sales10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i10)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i10))
                        Me.Labels10Label.ToolTip = StringDecoder.GetString(1203243988) & ScoreHelpers.FormatPlainNumber(RecordStore.afr(i10)) & StringDecoder.GetString(1203244012) & ScoreHelpers.FormatPlainNumber(RecordStore.afv(i10))
                        Me.GetStatusLabel22.Content = RecordStore.Chart3Placing(i10)
                        If RecordStore.Chart3PreviousPlacing(i10) = 0 Then
                            Me.GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                        Else
                            Me.GetStatusLabel32.Content = RecordStore.Chart3PreviousPlacing(i10)
                        End If
                        If (RecordStore.EventTitles(i10)).Length > 42 Then
                            Me.GetStatusLabel42.Content = (RecordStore.EventTitles(i10)).Substring(0, 42)
                        Else
                            Me.GetStatusLabel42.Content = RecordStore.EventTitles(i10)
                        End If
                        If (RecordStore.EventArtists(i10)).Length > 42 Then
                            ' The same 42-character cut applies to the artist shown in
                            ' Artist10Label.
                            Me.Artist10Label.Content = (RecordStore.EventArtists(i10)).Substring(0, 42)
                        Else
                            Me.Artist10Label.Content = RecordStore.EventArtists(i10)
                        End If
                        Me.Labels10Label.Content = RecordStore.EventOwners(i10)
                        Me.Genre10Label.Content = RecordStore.EventGenres(i10)
                        Me.Weeks10Label.Content = RecordStore.Chart3Weeks(i10)
                        If RecordStore.EventOwners(i10) = BatchProcessor.AccountCodes(0) Then
                            Me.Border10.Visibility = Visibility.Visible
                        Else
                            Me.Border10.Visibility = Visibility.Collapsed
                        End If
                        Exit Do
                    End If
                End If
                ' Row 10 is the last search. After it the method leaves the Try normally and runs
                ' the Finally.
                i10 += 1
            Loop While i10 <= 2000

        Catch ex As Exception
            ' Any exception from the copy, the sort or the row loops lands here, including an
            ' index past the end of a shorter array or an exception from the comparer. The log
            ' entry joins a decoded prefix, the message, a decoded separator and ex.ToString,
            ' which repeats the message along with the exception type and stack trace. Nothing is
            ' rethrown, so the caller sees a normal return and the screen keeps whatever was
            ' written before the failure.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Assigning Nothing to an Integer stores 0. The local goes out of scope at End Sub in
            ' either case.
            recordIndex = Nothing
            ' Only the local reference to the comparer is cleared. The two sorted fields keep
            ' their contents after the call.
            salesComparer = Nothing
        End Try
    End Sub


End Class
