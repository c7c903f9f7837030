' Rebuilds one row of the shared RecordStore release tables from the control's own parallel arrays
' (Labels, Genres, Formats, Artists and the rest), after topping those arrays up with the tracks
' named by the control's info labels. The single method reads each info label's text, finds the
' first matching entry in the row picked by DataFileImporter.IntValueSix, and copies it into the
' first empty slot of the local arrays. Once every label has been checked, it clears all sixteen
' columns of that row and writes each filled slot back at its own index. The matching has to
' finish before the clear, because the clear wipes the data the matching reads. Any exception is
' caught and logged rather than rethrown.
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Globalization
Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl

    ''' <summary>
    ''' Takes no arguments and returns nothing. Input comes from the info labels' Content, the
    ''' control's arrays and the RecordStore row at DataFileImporter.IntValueSix. Output is the
    ''' rewritten row plus the updated local arrays. Both the local arrays and the row's second
    ''' dimension are indexed 0 to 15, so each needs at least sixteen entries, or the loops throw
    ''' into the Catch below.
    ''' </summary>
    Private Sub RestoreSelectedTracks()
        ' Sets the calling thread's culture from a decoded culture name, with user overrides
        ' allowed. The setting is not restored at the end, so it stays in force on that thread for
        ' whatever runs after this method.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same decoded name, so formatting and resource lookup on
        ' this thread use one culture from here on.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' i and j are shared by every block below. Each For loop resets them, so no value carries
        ' from one block to the next.
        Dim i, j As Integer
        j = 0
        i = 0

        ' One Try covers everything, including the clear and the write-back. An exception part-way
        ' leaves the row in whatever state it had reached: if it stops inside the clearing loop,
        ' some columns are already empty, and if it stops in the write-back loop, only the lower
        ' slots have been restored.
        Try
            ' Not binds tighter than Or, so this reads as (content differs from the decoded
            ' marker) Or (content is empty). CStr of a Nothing Content gives Nothing, which VB's =
            ' treats as equal to "", so an unset label also passes. In that case the inner search
            ' finds nothing, because blank columns are skipped, and the block ends without filling
            ' a slot.
            If Not CStr(infoLabel3.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel3.Content) = "" Then
                ' Looks for the first empty slot in the local arrays. Only that one slot can be
                ' filled by this label, so each info label adds at most one track.
                For i = 0 To 15
                    ' Comparing a String with "" is also True when the element is Nothing, so
                    ' slots that were never assigned count as empty.
                    If Labels(i) = "" Then
                        ' Scans all sixteen columns of the chosen row for the first non-empty
                        ' label equal to the displayed text. Later copies of the same text in the
                        ' row are never reached because of the Exit For below.
                        For j = 0 To 15
                            ' The <> "" test stops blank or cleared columns from matching an empty
                            ' display text. Only an exact string match on the label field counts;
                            ' the other fields are not compared.
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel3.Content) Then
                                ' Copies all nine parallel fields from column j into slot i, so
                                ' the slot becomes a full copy of that row entry, only at a new
                                ' index. For example, a match at column 7 is moved into slot 0.
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                ' TrackDiscNumbers, TrackNumbers and DiscNumbers are copied as
                                ' three separate values. Nothing here derives one from another, so
                                ' each keeps exactly what the row held.
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                ' Selected is copied with the rest, so a track's selection flag
                                ' survives the rebuild unchanged.
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                ' Stops at the first match, so a label that appears in several
                                ' columns is copied once, from its lowest column.
                                Exit For
                            End If
                        Next
                        ' Leaves the slot search whether or not a match was found. If the text is
                        ' not in the row, slot i stays empty and the next info label block tries
                        ' the same slot, so unmatched labels leave no gaps.
                        Exit For
                    End If
                Next
            End If

            ' Same steps as the block above, for infoLabel5. Because it runs second, its match
            ' lands in the next empty slot after any slot infoLabel3 filled. Example: all slots
            ' empty, infoLabel3 shows "A" (row column 7) and infoLabel5 shows "B" (row column 2);
            ' A goes to slot 0 and B to slot 1.
            If Not CStr(infoLabel5.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel5.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel5.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            ' The blocks check infoLabel3, 5, 7 and so on up to 29, then infoLabel1, then
            ' infoLabel31. That order, not the row's column order, sets the order of the slots.
            If Not CStr(infoLabel7.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel7.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel7.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            ' A record matched by an earlier block stays in the row until the clear below, so
            ' later blocks can still match it.
            If Not CStr(infoLabel9.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel9.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel9.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            ' If two info labels show the same text, both find the same first column. That record
            ' is then copied into two slots and appears twice in the rebuilt row.
            If Not CStr(infoLabel11.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel11.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel11.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            If Not CStr(infoLabel13.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel13.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel13.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            ' If every slot already holds a label, the outer loop finds no empty slot and this
            ' block changes nothing. Any later block in the same state behaves the same way.
            If Not CStr(infoLabel15.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel15.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel15.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            If Not CStr(infoLabel17.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel17.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel17.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            ' An info label whose text equals the decoded marker fails the test above and is
            ' skipped, so it never takes a slot.
            If Not CStr(infoLabel19.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel19.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel19.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            If Not CStr(infoLabel21.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel21.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel21.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            If Not CStr(infoLabel23.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel23.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel23.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            If Not CStr(infoLabel25.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel25.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel25.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            ' Each block reads its label's Content twice, once for the test and once inside the
            ' search. Both reads happen in this one call, so they see the same text.
            If Not CStr(infoLabel27.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel27.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel27.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            If Not CStr(infoLabel29.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel29.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel29.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            ' infoLabel1 is checked after infoLabel29 rather than first, so its track takes the
            ' slot after all the matches for infoLabel3 to infoLabel29.
            If Not CStr(infoLabel1.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel1.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel1.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            ' infoLabel31 is checked last, so its match, if any, takes the slot after every other
            ' match.
            If Not CStr(infoLabel31.Content) = StringDecoder.GetString(1203329813) Or CStr(infoLabel31.Content) = "" Then
                For i = 0 To 15
                    If Labels(i) = "" Then
                        For j = 0 To 15
                            If RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) <> "" AndAlso RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j) = CStr(infoLabel31.Content) Then
                                Labels(i) = RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, j)
                                TrackDiscNumbers(i) = RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, j)
                                TrackNumbers(i) = RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, j)
                                DiscNumbers(i) = RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, j)
                                Genres(i) = RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, j)
                                Formats(i) = RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, j)
                                Artists(i) = RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, j)
                                Catalogs(i) = RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, j)
                                Selected(i) = RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, j)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If

            ' Clears all sixteen columns of the row only after every info label has been matched,
            ' since the matching reads from this row; an earlier clear would leave nothing to
            ' match. Any row entry whose text matched no info label, and that was not already in
            ' the local arrays, is lost here.
            For i = 0 To 15
                RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, i) = Nothing
                RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, i) = False
                RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, i) = Nothing
                RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, i) = Nothing
                RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, i) = Nothing
                RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, i) = Nothing
                ' The three number fields are reset to 0, the text fields to Nothing and Selected
                ' to False. A column the write-back leaves unfilled therefore fails the <> "" test
                ' in later calls and is never matched.
                RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, i) = 0
                RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, i) = 0
                RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, i) = 0
                RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, i) = Nothing
                RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, i) = Nothing
                RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, i) = False
            Next

            ' Writes each slot back at its own index, so the row's column order becomes the slot
            ' order. In the earlier example, column 0 gets A and column 1 gets B, even though they
            ' were at columns 7 and 2 before.
            For i = 0 To 15
                ' Slots with an empty label are skipped, and their columns keep the cleared
                ' values. New tracks fill the lowest empty slots first, so the row has gaps only
                ' where the local arrays had more empty slots than matched labels to fill them.
                If Labels(i) <> "" Then
                    ' Every non-empty slot is written, including slots that held data before this
                    ' call. Earlier contents of the local arrays therefore go into the row
                    ' alongside the tracks just matched.
                    RecordStore.ReleaseLabels(DataFileImporter.IntValueSix, i) = Labels(i)
                    RecordStore.ReleaseGenres(DataFileImporter.IntValueSix, i) = Genres(i)
                    RecordStore.ReleaseFormats(DataFileImporter.IntValueSix, i) = Formats(i)
                    RecordStore.ReleaseTrackDiscNumbers(DataFileImporter.IntValueSix, i) = TrackDiscNumbers(i)
                    RecordStore.ReleaseDiscNumbers(DataFileImporter.IntValueSix, i) = DiscNumbers(i)
                    RecordStore.ReleaseTrackNumbers(DataFileImporter.IntValueSix, i) = TrackNumbers(i)
                    RecordStore.ReleaseArtists(DataFileImporter.IntValueSix, i) = Artists(i)
                    RecordStore.ReleaseCatalogs(DataFileImporter.IntValueSix, i) = Catalogs(i)
                    RecordStore.ReleaseSelected(DataFileImporter.IntValueSix, i) = Selected(i)
                End If
            Next
        Catch ex As Exception
            ' Logs a decoded prefix, the exception message, a decoded separator and the full
            ' exception text. The exception is not rethrown, so the caller carries on without
            ' knowing the row may be only partly rebuilt.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
            j = 0
        End Try
    End Sub

End Class
