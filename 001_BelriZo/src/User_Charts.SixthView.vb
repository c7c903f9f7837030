' Fills a ten-row chart on this control from the parallel arrays in RecordStore. LoadChartEntries
' copies each store slot's sales and its title-plus-artist text into the shared _fourthValues and
' _fourthKeys arrays, sorts both together by sales, and writes the first ten sales figures into
' the sales labels. It then rescans the store once per rank to find the entry behind each sorted
' pair, and fills that row's other labels, tooltips and border. An exception anywhere in those
' steps is written to the error log and does not reach the caller.
Imports System.Windows

Partial Public NotInheritable Class User_Charts
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Reads store slots 0 through 2000, which is 2001 entries, with the same fixed bound in every
    ''' loop. Each RecordStore array and both _fourth arrays therefore need at least 2001 elements.
    ''' A shorter array raises an index error, which the Catch below logs, and the rows from that
    ''' point on are left unfilled.
    ''' </summary>
    Private Sub LoadChartEntries()

        ' Sets the calling thread's formatting culture, with user overrides allowed by the True
        ' argument. The change is not undone when the method ends, so later code on this thread
        ' keeps it. These two lines run before the Try, so a culture name the runtime rejects
        ' throws straight to the caller without being logged.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture gets the same name, so resource lookups on this thread follow the same
        ' culture as formatting.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Declared outside the Try so the fill loop can use it as its counter; nothing reads it
        ' after that loop.
        Dim num As Integer = 0

        ' Create comparer for the top entries
        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        ' All ten ranks sit in a single Try, so a failure while filling one rank also stops every
        ' rank after it. Rows that were already filled keep their new values.
        Try
            ' The scroll bar range is set before any store access, so it takes effect even if
            ' reading the store fails later.
            SetScrollBar.Minimum = 1
            SetScrollBar.Maximum = 4

            ' Slot n of the store becomes slot n of both work arrays, with sales as the value and
            ' title followed by artist as the key. For example, title "Song" and artist "Band"
            ' give the key "SongBand". Slots with an empty title are copied as well, so they join
            ' the sort with whatever sales they hold.
            For num = 0 To 2000

                Dim st1 As String = RecordStore.Titles(num)
                Dim st2 As String = RecordStore.Artists(num)

                ' Title and artist are joined with no separator. Title "AB" with artist "C" and
                ' title "A" with artist "BC" both give "ABC", so the rescans below can only tell
                ' such entries apart by their sales.
                _fourthKeys(num) = String.Concat(st1, st2)
                ' After the sort these arrays stay in sorted order on the class, so any other code
                ' that reads them after this method sees rank order, not store order.
                _fourthValues(num) = RecordStore.Sales(num)

            Next num

            ' Take top best entries
            Array.Sort(_fourthValues, _fourthKeys, comparer)

            ' ClearChartRows runs after the sort and before any row is written, so every value set
            ' below is written over its result.
            ClearChartRows()
            ' Sorted position i goes to row i+1, so _fourthValues(0) is rank 1 and
            ' _fourthValues(9) is rank 10. All ten sales labels are written from the sort before
            ' any lookup, even when fewer than ten store slots hold real entries.
            Sales1Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(0))
            Sales2Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(1))
            Sales3Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(2))
            Sales4Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(3))
            Sales5Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(4))
            Sales6Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(5))
            Sales7Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(6))
            Sales8Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(7))
            Sales9Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(8))
            Sales10Label.Content = ScoreHelpers.FormatPlainNumber(_fourthValues(9))

            ' Rank 1 lookup. Slots are tried from 0 upward, so among slots that match both sales
            ' and key, the lowest slot number wins. Array.Sort is not stable, so entries with
            ' equal sales can leave the sort in any relative order. The store order does not
            ' decide which of them becomes rank 1 and which becomes rank 2.
            For number As Integer = 0 To 2000

                ' Not null (not empty)
                If RecordStore.Titles(number) <> String.Empty Then

                    ' The sort keeps no source index, so each rank rescans the store for the entry
                    ' whose sales and title-plus-artist text both match. Sales alone would not
                    ' tell apart two songs with equal sales. If two ranks carry the same sales and
                    ' the same text, both rows show the first matching entry. If nothing matches,
                    ' the row stays blank but for its sales.
                    If RecordStore.Sales(number) = _fourthValues(0) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(0) Then

                        ' The title label's tooltip holds the full key, so text cut off by the
                        ' 42-character limit below can still be read there, with the artist
                        ' appended.
                        GetStatusLabel33.ToolTip = _fourthKeys(0)

                        ' The artist, sales and label-name labels share one tooltip. It is built
                        ' from a decoded prefix, the entry's rating, a decoded separator and the
                        ' entry's popularity, with both numbers passed through
                        ' ScoreHelpers.FormatPlainNumber.
                        GetStatusLabel43.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales1Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels1Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))

                        ' The peak position is shown exactly as stored, with no formatting.
                        GetStatusLabel13.Content = RecordStore.PeakPositions(number)

                        ' A previous position of 0 shows a fixed decoded string instead of a
                        ' number. Any other value, including a negative one, is shown as stored.
                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel23.Content = RecordStore.PreviousPositions(number)
                        End If

                        ' A title longer than 42 characters shows only its first 42. For example,
                        ' a 50-character title loses its last 8 characters, while a title of
                        ' exactly 42 characters is shown whole.
                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel33.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel33.Content = RecordStore.Titles(number)
                        End If

                        ' Artists follow the same 42-character cut as titles, so an artist of 43
                        ' characters drops its final character.
                        If RecordStore.Artists(number).Length > 42 Then
                            GetStatusLabel43.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            GetStatusLabel43.Content = RecordStore.Artists(number)
                        End If

                        ' Label name, genre and weeks are copied to the row unformatted.
                        Labels1Label.Content = RecordStore.LabelNames(number)
                        Genre1Label.Content = RecordStore.Genres(number)
                        Weeks1Label.Content = RecordStore.Weeks(number)

                        ' The border is shown only when the entry's label name equals element 0 of
                        ' BatchProcessor.AccountCodes. The string = operator is used, so its case
                        ' handling follows the project's Option Compare setting. This method
                        ' changes the border only when it finds a match, so a row whose entry is
                        ' never found keeps its earlier border state.
                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border1.Visibility = Visibility.Visible
                        Else
                            Border1.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle
                        Exit For
                    End If

                End If

            Next number

            ' Rank 2 repeats the rank 1 lookup using sorted position 1. Each rank k from 1 to 9
            ' writes peak to GetStatusLabel(12+k), previous to GetStatusLabel(22+k), title to
            ' GetStatusLabel(32+k), artist to GetStatusLabel(42+k), plus the k-suffixed Sales,
            ' Labels, Genre, Weeks and Border controls. For example, rank 2 uses GetStatusLabel14,
            ' 24, 34 and 44.
            For number As Integer = 0 To 2000
                ' In Visual Basic a Nothing string compares equal to String.Empty, so slots with a
                ' null title are skipped here as well as slots with an empty one. No Length call
                ' is ever made on a null title.
                If RecordStore.Titles(number) <> String.Empty Then

                    ' The two tests are joined with And rather than AndAlso, so the key is built
                    ' and compared for every non-empty slot, even when the sales already differ.
                    If RecordStore.Sales(number) = _fourthValues(1) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(1) Then

                        GetStatusLabel34.ToolTip = _fourthKeys(1)

                        GetStatusLabel44.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales2Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels2Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        GetStatusLabel14.Content = RecordStore.PeakPositions(number)

                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel24.Content = RecordStore.PreviousPositions(number)
                        End If

                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel34.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel34.Content = RecordStore.Titles(number)
                        End If

                        If RecordStore.Artists(number).Length > 42 Then
                            GetStatusLabel44.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            GetStatusLabel44.Content = RecordStore.Artists(number)
                        End If

                        Labels2Label.Content = RecordStore.LabelNames(number)
                        Genre2Label.Content = RecordStore.Genres(number)
                        Weeks2Label.Content = RecordStore.Weeks(number)

                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border2.Visibility = Visibility.Visible
                        Else
                            Border2.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle

                        Exit For
                    End If

                End If
            Next number

            ' Rank 3 uses sorted position 2 and the row-3 controls, GetStatusLabel15, 25, 35 and
            ' 45.
            For number As Integer = 0 To 2000
                If RecordStore.Titles(number) <> String.Empty Then

                    ' If the sort put an empty-title slot at this position, the title check above
                    ' rejects every slot carrying its key. The row then keeps whatever
                    ' ClearChartRows left in its labels.
                    If RecordStore.Sales(number) = _fourthValues(2) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(2) Then

                        GetStatusLabel35.ToolTip = _fourthKeys(2)

                        GetStatusLabel45.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales3Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels3Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        GetStatusLabel15.Content = RecordStore.PeakPositions(number)

                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel25.Content = RecordStore.PreviousPositions(number)
                        End If

                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel35.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel35.Content = RecordStore.Titles(number)
                        End If

                        If RecordStore.Artists(number).Length > 42 Then
                            GetStatusLabel45.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            GetStatusLabel45.Content = RecordStore.Artists(number)
                        End If

                        Labels3Label.Content = RecordStore.LabelNames(number)
                        Genre3Label.Content = RecordStore.Genres(number)
                        Weeks3Label.Content = RecordStore.Weeks(number)

                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border3.Visibility = Visibility.Visible
                        Else
                            Border3.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle

                        Exit For
                    End If

                End If
            Next number

            ' Rank 4 uses sorted position 3 and the row-4 controls, GetStatusLabel16, 26, 36 and
            ' 46.
            For number As Integer = 0 To 2000
                If RecordStore.Titles(number) <> String.Empty Then

                    If RecordStore.Sales(number) = _fourthValues(3) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(3) Then

                        GetStatusLabel36.ToolTip = _fourthKeys(3)

                        GetStatusLabel46.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales4Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels4Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        GetStatusLabel16.Content = RecordStore.PeakPositions(number)

                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel26.Content = RecordStore.PreviousPositions(number)
                        End If

                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel36.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel36.Content = RecordStore.Titles(number)
                        End If

                        If RecordStore.Artists(number).Length > 42 Then
                            GetStatusLabel46.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            GetStatusLabel46.Content = RecordStore.Artists(number)
                        End If

                        Labels4Label.Content = RecordStore.LabelNames(number)
                        Genre4Label.Content = RecordStore.Genres(number)
                        Weeks4Label.Content = RecordStore.Weeks(number)

                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border4.Visibility = Visibility.Visible
                        Else
                            Border4.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle
                        Exit For
                    End If

                End If
            Next number

            ' Rank 5 uses sorted position 4 and the row-5 controls, GetStatusLabel17, 27, 37 and
            ' 47.
            For number As Integer = 0 To 2000
                If RecordStore.Titles(number) <> String.Empty Then

                    If RecordStore.Sales(number) = _fourthValues(4) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(4) Then

                        GetStatusLabel37.ToolTip = _fourthKeys(4)

                        GetStatusLabel47.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales5Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels5Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        GetStatusLabel17.Content = RecordStore.PeakPositions(number)

                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel27.Content = RecordStore.PreviousPositions(number)
                        End If

                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel37.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel37.Content = RecordStore.Titles(number)
                        End If

                        If RecordStore.Artists(number).Length > 42 Then
                            GetStatusLabel47.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            GetStatusLabel47.Content = RecordStore.Artists(number)
                        End If

                        Labels5Label.Content = RecordStore.LabelNames(number)
                        Genre5Label.Content = RecordStore.Genres(number)
                        Weeks5Label.Content = RecordStore.Weeks(number)

                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border5.Visibility = Visibility.Visible
                        Else
                            Border5.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle

                        Exit For
                    End If

                End If
            Next number

            ' Rank 6 uses sorted position 5 and the row-6 controls, GetStatusLabel18, 28, 38 and
            ' 48.
            For number As Integer = 0 To 2000
                If RecordStore.Titles(number) <> String.Empty Then

                    If RecordStore.Sales(number) = _fourthValues(5) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(5) Then

                        GetStatusLabel38.ToolTip = _fourthKeys(5)

                        GetStatusLabel48.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales6Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels6Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        GetStatusLabel18.Content = RecordStore.PeakPositions(number)

                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel28.Content = RecordStore.PreviousPositions(number)
                        End If

                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel38.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel38.Content = RecordStore.Titles(number)
                        End If

                        If RecordStore.Artists(number).Length > 42 Then
                            GetStatusLabel48.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            GetStatusLabel48.Content = RecordStore.Artists(number)
                        End If

                        Labels6Label.Content = RecordStore.LabelNames(number)
                        Genre6Label.Content = RecordStore.Genres(number)
                        Weeks6Label.Content = RecordStore.Weeks(number)

                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border6.Visibility = Visibility.Visible
                        Else
                            Border6.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle

                        Exit For
                    End If

                End If
            Next number

            ' Rank 7 uses sorted position 6 and the row-7 controls, GetStatusLabel19, 29, 39 and
            ' 49.
            For number As Integer = 0 To 2000
                If RecordStore.Titles(number) <> String.Empty Then

                    If RecordStore.Sales(number) = _fourthValues(6) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(6) Then

                        GetStatusLabel39.ToolTip = _fourthKeys(6)

                        GetStatusLabel49.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales7Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels7Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        GetStatusLabel19.Content = RecordStore.PeakPositions(number)

                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel29.Content = RecordStore.PreviousPositions(number)
                        End If

                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel39.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel39.Content = RecordStore.Titles(number)
                        End If

                        If RecordStore.Artists(number).Length > 42 Then
                            GetStatusLabel49.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            GetStatusLabel49.Content = RecordStore.Artists(number)
                        End If

                        Labels7Label.Content = RecordStore.LabelNames(number)
                        Genre7Label.Content = RecordStore.Genres(number)
                        Weeks7Label.Content = RecordStore.Weeks(number)

                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border7.Visibility = Visibility.Visible
                        Else
                            Border7.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle

                        Exit For
                    End If

                End If
            Next number

            ' Rank 8 uses sorted position 7 and the row-8 controls, GetStatusLabel20, 30, 40 and
            ' 50.
            For number As Integer = 0 To 2000
                If RecordStore.Titles(number) <> String.Empty Then

                    If RecordStore.Sales(number) = _fourthValues(7) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(7) Then

                        GetStatusLabel40.ToolTip = _fourthKeys(7)

                        GetStatusLabel50.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales8Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels8Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        GetStatusLabel20.Content = RecordStore.PeakPositions(number)

                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel30.Content = RecordStore.PreviousPositions(number)
                        End If

                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel40.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel40.Content = RecordStore.Titles(number)
                        End If

                        If RecordStore.Artists(number).Length > 42 Then
                            GetStatusLabel50.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            GetStatusLabel50.Content = RecordStore.Artists(number)
                        End If

                        Labels8Label.Content = RecordStore.LabelNames(number)
                        Genre8Label.Content = RecordStore.Genres(number)
                        Weeks8Label.Content = RecordStore.Weeks(number)

                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border8.Visibility = Visibility.Visible
                        Else
                            Border8.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle

                        Exit For
                    End If

                End If
            Next number

            ' Rank 9 uses sorted position 8 and the row-9 controls, GetStatusLabel21, 31, 41 and
            ' 51.
            For number As Integer = 0 To 2000
                If RecordStore.Titles(number) <> String.Empty Then

                    If RecordStore.Sales(number) = _fourthValues(8) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(8) Then
                        GetStatusLabel41.ToolTip = _fourthKeys(8)

                        GetStatusLabel51.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales9Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels9Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        GetStatusLabel21.Content = RecordStore.PeakPositions(number)

                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel31.Content = RecordStore.PreviousPositions(number)
                        End If

                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel41.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel41.Content = RecordStore.Titles(number)
                        End If

                        If RecordStore.Artists(number).Length > 42 Then
                            GetStatusLabel51.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            GetStatusLabel51.Content = RecordStore.Artists(number)
                        End If

                        Labels9Label.Content = RecordStore.LabelNames(number)
                        Genre9Label.Content = RecordStore.Genres(number)
                        Weeks9Label.Content = RecordStore.Weeks(number)

                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border9.Visibility = Visibility.Visible
                        Else
                            Border9.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle

                        Exit For
                    End If

                End If
            Next number

            ' Rank 10 uses sorted position 9. Its peak, previous and title go to GetStatusLabel22,
            ' 32 and 42, but its artist goes to Artist10Label and not to a numbered status label.
            For number As Integer = 0 To 2000
                If RecordStore.Titles(number) <> String.Empty Then

                    If RecordStore.Sales(number) = _fourthValues(9) And String.Concat(RecordStore.Titles(number), RecordStore.Artists(number)) = _fourthKeys(9) Then

                        GetStatusLabel42.ToolTip = _fourthKeys(9)

                        ' Artist10Label takes the rating-and-popularity tooltip here, in the place
                        ' the numbered artist label holds in ranks 1 to 9.
                        Artist10Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Sales10Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        Labels10Label.ToolTip = String.Concat(StringDecoder.GetString(1203243988), ScoreHelpers.FormatPlainNumber(RecordStore.Ratings(number)), StringDecoder.GetString(1203244012), ScoreHelpers.FormatPlainNumber(RecordStore.Popularity(number)))
                        GetStatusLabel22.Content = RecordStore.PeakPositions(number)

                        If RecordStore.PreviousPositions(number) = 0 Then
                            GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
                        Else
                            GetStatusLabel32.Content = RecordStore.PreviousPositions(number)
                        End If

                        If RecordStore.Titles(number).Length > 42 Then
                            GetStatusLabel42.Content = RecordStore.Titles(number).Substring(0, 42)
                        Else
                            GetStatusLabel42.Content = RecordStore.Titles(number)
                        End If

                        If RecordStore.Artists(number).Length > 42 Then
                            ' Artist10Label takes the artist text with the same 42-character cut
                            ' as the other rows.
                            Artist10Label.Content = RecordStore.Artists(number).Substring(0, 42)
                        Else
                            Artist10Label.Content = RecordStore.Artists(number)
                        End If

                        Labels10Label.Content = RecordStore.LabelNames(number)
                        Genre10Label.Content = RecordStore.Genres(number)
                        Weeks10Label.Content = RecordStore.Weeks(number)

                        ' Border10 follows the same label-name test as the other nine borders.
                        If RecordStore.LabelNames(number) = BatchProcessor.AccountCodes(0) Then
                            Border10.Visibility = Visibility.Visible
                        Else
                            Border10.Visibility = Visibility.Collapsed
                        End If

                        ' outside of cicle
                        Exit For
                    End If

                End If
            Next number

        Catch exception As Exception

            ' The log entry puts two decoded strings around the exception's message and its full
            ' ToString text, which includes the stack trace. The exception is not rethrown, so the
            ' caller sees a normal return while some rows may be only partly filled.
            ScoreHelpers.WriteErrorLog(String.Concat(StringDecoder.GetString(1203341522), exception.Message, StringDecoder.GetString(1203339491), exception.ToString))
        Finally
            ' Runs whether or not the Try failed. It resets only the two locals, leaving
            ' _fourthKeys, _fourthValues and every label as they stand.
            num = 0
            comparer = Nothing
        End Try

    End Sub

End Class
