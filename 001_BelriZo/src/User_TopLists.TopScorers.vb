' Builds an overall top-scorer ranking and shows its first fifteen places on this user control.
' Every named entry from four RecordStore sources goes into two parallel local arrays: one holds a
' display name and the other the sum of eight score fields. The two arrays are sorted together by
' score. Each of the first fifteen slots then fills one row of four labels, matching the display
' name back against the same four sources, in the order they were gathered, to find a votes value
' where the source has one. The thread culture is set before any total is formatted, and a failure
' inside the Try is logged and ends the refresh with whatever rows were already written.
Imports System.Threading
Imports System.Globalization

Partial Public NotInheritable Class User_TopLists
    Inherits System.Windows.Controls.UserControl

#Region " # TopListe: TopScorer-User #"
    ''' <summary>
    ''' Takes no parameters and returns nothing. All input is read from RecordStore and all output
    ''' goes to label Content on this control, so it has to run on the thread that owns those WPF
    ''' labels. A repeat call rebuilds both arrays from nothing, and every rank block either clears
    ''' its name label before searching or clears all four of its labels, so earlier names do not
    ''' linger in the name column.
    ''' </summary>
    Private Sub LoadTopScorerUsers()
        'Dont delete this line
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same name, so resource lookups made later on this thread
        ' follow the same culture as number formatting.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' i is the index of every outer loop, first over each source during collection and later
        ' over the sources again inside each rank lookup. It is always reset by the For that uses
        ' it.
        Dim i As Integer = 0
        ' j indexes only Namen and Score. It restarts at 0 for every entry collected and walks
        ' forward to the first free slot, so it ends equal to the number of entries already
        ' stored. For example, with three entries stored it checks slots 0, 1 and 2, then writes
        ' into slot 3.
        Dim j As Integer = 0
        ' Upper bound 4000 gives 4001 slots, 0 to 4000, shared by all four sources. Unused slots
        ' keep a Nothing name and a score of 0 and are left out of the sort, so they rank after
        ' every user.
        Dim Namen(4000) As String
        ' Score(k) always belongs to Namen(k). Both are written in the same step and moved
        ' together by the sort, so each rank reads its name and its total from the same index.
        Dim Score(4000) As Long

        ' Collection, sorting and all fifteen ranks share this one Try. An exception at any point
        ' skips every remaining step, so later ranks keep whatever their labels showed before this
        ' call.
        Try
            'Für neue Topliste benötigte Daten Auslesen
            For i = 0 To RecordStore.AllUsernamesCount
                ' Entries with an empty user name never take a slot. Because of this every stored
                ' name is non-empty and the filled slots stay packed from index 0 with no gaps,
                ' which the sort length below relies on.
                If (RecordStore.AllUsernames(i) <> String.Empty) Then
                    j = 0

                    ' Loop Until 0 = 1 never ends on its own condition. The only exits are the
                    ' Exit Do after a successful store and the bound check below.
                    Do
                        ' VB compares a Nothing string as equal to String.Empty, so never-used
                        ' slots count as free. Stored names are never empty, so a filled slot is
                        ' never overwritten.
                        If Namen(j) = String.Empty Then
                            ' The display name is the user name, then the string from
                            ' StringDecoder.GetString(1203339491), then the surname. Each rank
                            ' lookup rebuilds exactly this text to find the entry again, so the
                            ' two places must build it the same way or no match is found.
                            Namen(j) = RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)
                            ' The total is the sum of eight RecordStore score fields at the same
                            ' index i, stored as a Long. For example, field values 100, 20, 0, 5,
                            ' 0, 0, 0 and 75 store a total of 200.
                            Score(j) = RecordStore.User_Score(i) + RecordStore.User_GiveandTakeScore(i) _
                                       + RecordStore.User_MathScore(i) + RecordStore.User_BetsScore(i) + RecordStore.User_AimgameScore(i) + RecordStore.User_CodebreakerScore(i) + RecordStore.User_TestDriveScore(i) + RecordStore.User_SchnitzeljagdScore(i)
                            Exit Do
                        End If
                        j = j + 1

                        ' When all 4001 slots are already full, j passes 4000 and the loop leaves
                        ' without storing. This entry, and every later one, is then silently left
                        ' out of the ranking rather than raising an error.
                        If j > 4000 Then
                            Exit Do
                        End If
                    Loop Until 0 = 1
                End If
            Next

            ' The second source is stored under the bare T_Usernames value with no surname
            ' appended. Its total comes from the eight T_User score fields at the same index.
            For i = 0 To RecordStore.T_UsernamesCount
                If (RecordStore.T_Usernames(i) <> String.Empty) Then
                    j = 0

                    ' This is the same slot search as the first source. All four collection loops
                    ' share one pair of arrays, so entries from a later source always land after
                    ' those of every earlier source, and source order decides which entries are
                    ' dropped once the 4001 slots are full.
                    Do
                        If Namen(j) = String.Empty Then
                            ' Because no surname is added, an entry from this source is found
                            ' again only by the T_Usernames search in each rank, unless its bare
                            ' name happens to spell the same text as a combined name from another
                            ' source.
                            Namen(j) = RecordStore.T_Usernames(i)
                            Score(j) = RecordStore.T_UserScore(i) + RecordStore.T_UserGiveandTakeScore(i) _
                                       + RecordStore.T_UserMathScore(i) + RecordStore.T_UserBetsScore(i) + RecordStore.T_UserAimgameScore(i) + RecordStore.T_UserCodebreakerScore(i) + RecordStore.T_UserTestDriveScore(i) + RecordStore.T_UserSchnitzeljagdScore(i)
                            Exit Do
                        End If
                        j = j + 1

                        If j > 4000 Then
                            Exit Do
                        End If
                    Loop Until 0 = 1
                End If
            Next

            ' The third source is read at fixed indices 0 to 1000 rather than up to a stored
            ' count. The LastUsers arrays therefore need at least 1001 elements; otherwise the
            ' read throws IndexOutOfRangeException, which the Catch logs, and nothing is shown.
            For i = 0 To 1000
                If (RecordStore.LastUsersUsernames(i) <> String.Empty) Then
                    j = 0

                    ' By now j climbs past every slot already taken by the first two sources
                    ' before it finds a free one, so each store here costs a scan as long as the
                    ' entries held so far.
                    Do
                        If Namen(j) = String.Empty Then
                            ' Built like the first source, from user name, decoded string and
                            ' surname. An entry whose names also appear in the first source
                            ' therefore takes a second slot with the same display name.
                            Namen(j) = RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)
                            Score(j) = RecordStore.LastUsersScore_User(i) + RecordStore.LastUsersScore_GiveandTake(i) _
                                       + RecordStore.LastUsersScore_MathGame(i) + RecordStore.LastUsersScore_BetsGame(i) + RecordStore.LastUsersScore_AimGame(i) + RecordStore.LastUsersScore_CodebreakerGame(i) + RecordStore.LastUsersScore_TestDriveGame(i) + RecordStore.LastUsersScore_SchnitzeljagdGame(i)
                            Exit Do
                        End If
                        j = j + 1

                        If j > 4000 Then
                            Exit Do
                        End If
                    Loop Until 0 = 1
                End If
            Next

            ' The fourth source is read at fixed indices 0 to 250 and, like the second source, is
            ' stored under the bare name. The Deleted arrays need at least 251 elements for the
            ' same reason as the LastUsers arrays.
            For i = 0 To 250
                If (RecordStore.DeletedUsernames(i) <> String.Empty) Then
                    j = 0

                    ' Entries from this last source are the first to be left out when the arrays
                    ' fill, since every earlier source has already claimed its slots.
                    Do
                        If Namen(j) = String.Empty Then
                            Namen(j) = RecordStore.DeletedUsernames(i)
                            Score(j) = RecordStore.DeletedScore_User(i) + RecordStore.DeletedScore_GiveandTake(i) _
                                        + RecordStore.DeletedScore_MathGame(i) + RecordStore.DeletedScore_BetsGame(i) + RecordStore.DeletedScore_AimGame(i) + RecordStore.DeletedScore_CodebreakerGame(i) + RecordStore.DeletedScore_TestDriveGame(i) + RecordStore.DeletedScore_SchnitzeljagdGame(i)
                            Exit Do
                        End If
                        j = j + 1

                        If j > 4000 Then
                            Exit Do
                        End If
                    Loop Until 0 = 1
                End If
            Next

            ' The comparer alone decides the ranking order. Whatever it puts at index 0 is shown
            ' as rank 1, because the rank blocks read slots 0 to 14 in that order.
            Dim dscomparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
            ' Sorts Score as keys and carries Namen along over indices 0 to n-1, where n counts
            ' the non-Nothing names. Since slots are filled from 0 with no gaps, n equals the
            ' number of stored entries. For example, 12 stored entries sort slots 0 to 11 and
            ' leave 12 to 4000 as they are. Array.Sort is not stable, so entries with equal totals
            ' may come out in either order from one call to the next.
            Array.Sort(Score, Namen, 0, Namen.Count(Function(n) n IsNot Nothing), dscomparer)

            'Insgesamt, TopScorer
            If Namen(0) <> String.Empty Then
                ' Rank 1 writes to four labels: lbl_TopList2_Top1 gets a decoded caption,
                ' TopListLabel842 the display name, TopListLabel853 the votes and TopListLabel862
                ' the formatted total.
                TopListLabel842.Content = String.Empty
                ' The first search runs over the registered user arrays, comparing the rebuilt
                ' combined name with Namen(0). The first matching index wins and Exit For stops
                ' the scan. If two slots hold the same display name, both ranks therefore show the
                ' votes of that earliest entry.
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(0) Then
                        lbl_TopList2_Top1.Content = StringDecoder.GetString(1203265434)
                        TopListLabel842.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        ' Votes are read at the same index i that matched, so the AllUsernames,
                        ' AllUsersurnames and AllUsersVotes arrays must stay aligned index for
                        ' index.
                        TopListLabel853.Content = RecordStore.AllUsersVotes(i)
                        ' The total shown is Score(0) from the sorted array, not a fresh sum from
                        ' RecordStore. With duplicate display names, the total therefore belongs
                        ' to the ranked slot while the votes belong to the first matching entry.
                        TopListLabel862.Content = ScoreHelpers.FormatPlainNumber(Score(0))
                        Exit For
                    End If
                Next

                ' Each fallback search runs only while this rank's name label is still empty,
                ' meaning no earlier source matched. The label is cleared when the block starts, so
                ' text from an earlier fill does not skip them. CStr of Nothing content also
                ' compares equal to String.Empty here, because VB treats a Nothing string as empty
                ' in comparisons.
                If CStr(TopListLabel842.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        ' The second search compares the bare T_Usernames value, matching how that
                        ' source was stored. Its votes come from T_UserVotes at the same index.
                        If (RecordStore.T_Usernames(i)) = Namen(0) Then
                            lbl_TopList2_Top1.Content = StringDecoder.GetString(1203265434)
                            TopListLabel842.Content = (RecordStore.T_Usernames(i))
                            TopListLabel853.Content = RecordStore.T_UserVotes(i)
                            TopListLabel862.Content = ScoreHelpers.FormatPlainNumber(Score(0))
                            Exit For
                        End If
                    Next
                End If

                If CStr(TopListLabel842.Content) = String.Empty Then
                    For i = 0 To 1000
                        ' The third search rebuilds the combined name for the LastUsers arrays, as
                        ' they were built during collection.
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(0) Then
                            lbl_TopList2_Top1.Content = StringDecoder.GetString(1203265434)
                            TopListLabel842.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            ' This source supplies no votes here, so the votes label is set to
                            ' String.Empty rather than left showing text from an earlier call.
                            TopListLabel853.Content = String.Empty
                            TopListLabel862.Content = ScoreHelpers.FormatPlainNumber(Score(0))
                            Exit For
                        End If
                    Next
                End If

                If CStr(TopListLabel842.Content) = String.Empty Then
                    For i = 0 To 250
                        ' The Deleted arrays are tried last, by bare name. Like the LastUsers
                        ' search, this search blanks the votes label.
                        If (RecordStore.DeletedUsernames(i)) = Namen(0) Then
                            lbl_TopList2_Top1.Content = StringDecoder.GetString(1203265434)
                            TopListLabel842.Content = (RecordStore.DeletedUsernames(i))
                            TopListLabel853.Content = String.Empty
                            TopListLabel862.Content = ScoreHelpers.FormatPlainNumber(Score(0))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Namen(0) is empty only when no source produced any entry at all. In that case
                ' all four rank 1 labels are cleared.
                lbl_TopList2_Top1.Content = String.Empty
                TopListLabel842.Content = String.Empty
                TopListLabel853.Content = String.Empty
                TopListLabel862.Content = String.Empty
            End If

            ' Rank 2 uses GetTopListLabel03 to 06 in the same four roles, reading Namen(1) and
            ' Score(1). Any change to how names are built or matched has to be made alike in all
            ' fifteen rank blocks.
            If Namen(1) <> String.Empty Then
                GetTopListLabel04.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(1) Then
                        ' Each rank passes its own number to StringDecoder.GetString for its
                        ' caption. The caption, the slot index and the target labels are the only
                        ' things that differ between rank blocks.
                        GetTopListLabel03.Content = StringDecoder.GetString(1203265443)
                        GetTopListLabel04.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel05.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel06.Content = ScoreHelpers.FormatPlainNumber(Score(1))
                        Exit For
                    End If
                Next

                ' This check tests GetTopListLabel04, the rank 2 name label, which was cleared
                ' when the block began.
                If CStr(GetTopListLabel04.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(1) Then
                            GetTopListLabel03.Content = StringDecoder.GetString(1203265443)
                            GetTopListLabel04.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel05.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel06.Content = ScoreHelpers.FormatPlainNumber(Score(1))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel04.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(1) Then
                            GetTopListLabel03.Content = StringDecoder.GetString(1203265443)
                            GetTopListLabel04.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            ' An entry found only in LastUsers leaves GetTopListLabel05 empty, so
                            ' no votes from an earlier display remain for it.
                            GetTopListLabel05.Content = String.Empty
                            GetTopListLabel06.Content = ScoreHelpers.FormatPlainNumber(Score(1))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel04.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(1) Then
                            GetTopListLabel03.Content = StringDecoder.GetString(1203265443)
                            GetTopListLabel04.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel05.Content = String.Empty
                            GetTopListLabel06.Content = ScoreHelpers.FormatPlainNumber(Score(1))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' This branch runs when exactly one entry was stored. For example, a single
                ' registered user fills Namen(0) and leaves Namen(1) as Nothing, so
                ' GetTopListLabel03 to 06 are all cleared.
                GetTopListLabel03.Content = String.Empty
                GetTopListLabel04.Content = String.Empty
                GetTopListLabel05.Content = String.Empty
                GetTopListLabel06.Content = String.Empty
            End If

            ' Rank 3 reads slot 2 into GetTopListLabel07 (caption), 08 (name), 09 (votes) and 10
            ' (total).
            If Namen(2) <> String.Empty Then
                GetTopListLabel08.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(2) Then
                        GetTopListLabel07.Content = StringDecoder.GetString(1203265460)
                        GetTopListLabel08.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel09.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel10.Content = ScoreHelpers.FormatPlainNumber(Score(2))
                        Exit For
                    End If
                Next

                ' The T_Usernames search runs only if the combined-name search left
                ' GetTopListLabel08 empty.
                If CStr(GetTopListLabel08.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(2) Then
                            GetTopListLabel07.Content = StringDecoder.GetString(1203265460)
                            GetTopListLabel08.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel09.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel10.Content = ScoreHelpers.FormatPlainNumber(Score(2))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel08.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(2) Then
                            GetTopListLabel07.Content = StringDecoder.GetString(1203265460)
                            GetTopListLabel08.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel09.Content = String.Empty
                            GetTopListLabel10.Content = ScoreHelpers.FormatPlainNumber(Score(2))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel08.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(2) Then
                            GetTopListLabel07.Content = StringDecoder.GetString(1203265460)
                            GetTopListLabel08.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel09.Content = String.Empty
                            GetTopListLabel10.Content = ScoreHelpers.FormatPlainNumber(Score(2))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' With two or fewer stored entries this branch clears the rank 3 row.
                GetTopListLabel07.Content = String.Empty
                GetTopListLabel08.Content = String.Empty
                GetTopListLabel09.Content = String.Empty
                GetTopListLabel10.Content = String.Empty
            End If

            ' Rank 4 reads slot 3 into GetTopListLabel11 to 14, in the same caption, name, votes
            ' and total order.
            If Namen(3) <> String.Empty Then
                GetTopListLabel12.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(3) Then
                        GetTopListLabel11.Content = StringDecoder.GetString(1203265469)
                        GetTopListLabel12.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel13.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel14.Content = ScoreHelpers.FormatPlainNumber(Score(3))
                        Exit For
                    End If
                Next

                ' A bare-name entry in slot 3 misses the combined-name search and is found here,
                ' with votes taken from T_UserVotes at the matched index.
                If CStr(GetTopListLabel12.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(3) Then
                            GetTopListLabel11.Content = StringDecoder.GetString(1203265469)
                            GetTopListLabel12.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel13.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel14.Content = ScoreHelpers.FormatPlainNumber(Score(3))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel12.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(3) Then
                            GetTopListLabel11.Content = StringDecoder.GetString(1203265469)
                            GetTopListLabel12.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel13.Content = String.Empty
                            GetTopListLabel14.Content = ScoreHelpers.FormatPlainNumber(Score(3))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel12.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(3) Then
                            GetTopListLabel11.Content = StringDecoder.GetString(1203265469)
                            GetTopListLabel12.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel13.Content = String.Empty
                            GetTopListLabel14.Content = ScoreHelpers.FormatPlainNumber(Score(3))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' With exactly three stored entries, slots 0 to 2 are filled and slot 3 is
                ' Nothing. This branch and every later rank's empty branch then clear their
                ' labels.
                GetTopListLabel11.Content = String.Empty
                GetTopListLabel12.Content = String.Empty
                GetTopListLabel13.Content = String.Empty
                GetTopListLabel14.Content = String.Empty
            End If

            ' Rank 5 reads slot 4 into GetTopListLabel15 to 18.
            If Namen(4) <> String.Empty Then
                GetTopListLabel16.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(4) Then
                        GetTopListLabel15.Content = StringDecoder.GetString(1203265350)
                        GetTopListLabel16.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel17.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel18.Content = ScoreHelpers.FormatPlainNumber(Score(4))
                        Exit For
                    End If
                Next

                ' GetTopListLabel16 is the rank 5 name label and serves as the test for each
                ' fallback search.
                If CStr(GetTopListLabel16.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(4) Then
                            GetTopListLabel15.Content = StringDecoder.GetString(1203265350)
                            GetTopListLabel16.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel17.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel18.Content = ScoreHelpers.FormatPlainNumber(Score(4))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel16.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(4) Then
                            GetTopListLabel15.Content = StringDecoder.GetString(1203265350)
                            GetTopListLabel16.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel17.Content = String.Empty
                            GetTopListLabel18.Content = ScoreHelpers.FormatPlainNumber(Score(4))
                            Exit For
                        End If
                    Next
                End If

                ' Here a deleted entry shows its name and total, with GetTopListLabel17 blanked
                ' because this source has no votes field.
                If CStr(GetTopListLabel16.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(4) Then
                            GetTopListLabel15.Content = StringDecoder.GetString(1203265350)
                            GetTopListLabel16.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel17.Content = String.Empty
                            GetTopListLabel18.Content = ScoreHelpers.FormatPlainNumber(Score(4))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetTopListLabel15.Content = String.Empty
                GetTopListLabel16.Content = String.Empty
                GetTopListLabel17.Content = String.Empty
                GetTopListLabel18.Content = String.Empty
            End If

            ' Rank 6 breaks the label numbering. Its name goes to lbl_TopList2_Top6_User, while
            ' GetTopListLabel19, 21 and 22 carry the caption, votes and total, so the fallback
            ' checks below test lbl_TopList2_Top6_User.
            If Namen(5) <> String.Empty Then
                lbl_TopList2_Top6_User.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(5) Then
                        GetTopListLabel19.Content = StringDecoder.GetString(1203265359)
                        lbl_TopList2_Top6_User.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel21.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel22.Content = ScoreHelpers.FormatPlainNumber(Score(5))
                        Exit For
                    End If
                Next

                ' If the rank 6 name label were renamed on the form, this test and the three
                ' assignments to it must change together, or the fallback searches run even after
                ' a match.
                If CStr(lbl_TopList2_Top6_User.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(5) Then
                            GetTopListLabel19.Content = StringDecoder.GetString(1203265359)
                            lbl_TopList2_Top6_User.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel21.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel22.Content = ScoreHelpers.FormatPlainNumber(Score(5))
                            Exit For
                        End If
                    Next
                End If

                If CStr(lbl_TopList2_Top6_User.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(5) Then
                            GetTopListLabel19.Content = StringDecoder.GetString(1203265359)
                            lbl_TopList2_Top6_User.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel21.Content = String.Empty
                            GetTopListLabel22.Content = ScoreHelpers.FormatPlainNumber(Score(5))
                            Exit For
                        End If
                    Next
                End If

                If CStr(lbl_TopList2_Top6_User.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(5) Then
                            GetTopListLabel19.Content = StringDecoder.GetString(1203265359)
                            lbl_TopList2_Top6_User.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel21.Content = String.Empty
                            GetTopListLabel22.Content = ScoreHelpers.FormatPlainNumber(Score(5))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetTopListLabel19.Content = String.Empty
                lbl_TopList2_Top6_User.Content = String.Empty
                GetTopListLabel21.Content = String.Empty
                GetTopListLabel22.Content = String.Empty
            End If

            ' Rank 7 uses GetTopListLabel23, 24 and 25 for caption, name and votes, but its total
            ' goes to lbl_TopList2_Top7_Score.
            If Namen(6) <> String.Empty Then
                GetTopListLabel24.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(6) Then
                        GetTopListLabel23.Content = StringDecoder.GetString(1203265360)
                        GetTopListLabel24.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel25.Content = RecordStore.AllUsersVotes(i)
                        lbl_TopList2_Top7_Score.Content = ScoreHelpers.FormatPlainNumber(Score(6))
                        Exit For
                    End If
                Next

                ' GetTopListLabel24, the rank 7 name label, decides whether the T_Usernames search
                ' runs.
                If CStr(GetTopListLabel24.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(6) Then
                            GetTopListLabel23.Content = StringDecoder.GetString(1203265360)
                            GetTopListLabel24.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel25.Content = RecordStore.T_UserVotes(i)
                            lbl_TopList2_Top7_Score.Content = ScoreHelpers.FormatPlainNumber(Score(6))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel24.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(6) Then
                            GetTopListLabel23.Content = StringDecoder.GetString(1203265360)
                            GetTopListLabel24.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel25.Content = String.Empty
                            lbl_TopList2_Top7_Score.Content = ScoreHelpers.FormatPlainNumber(Score(6))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel24.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(6) Then
                            GetTopListLabel23.Content = StringDecoder.GetString(1203265360)
                            GetTopListLabel24.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel25.Content = String.Empty
                            lbl_TopList2_Top7_Score.Content = ScoreHelpers.FormatPlainNumber(Score(6))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetTopListLabel23.Content = String.Empty
                GetTopListLabel24.Content = String.Empty
                GetTopListLabel25.Content = String.Empty
                ' On an empty slot, lbl_TopList2_Top7_Score is cleared along with the three
                ' numbered labels of this row.
                lbl_TopList2_Top7_Score.Content = String.Empty
            End If

            ' Rank 8 reads slot 7 into GetTopListLabel27 to 30.
            If Namen(7) <> String.Empty Then
                GetTopListLabel28.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(7) Then
                        GetTopListLabel27.Content = StringDecoder.GetString(1203265369)
                        GetTopListLabel28.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel29.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel30.Content = ScoreHelpers.FormatPlainNumber(Score(7))
                        Exit For
                    End If
                Next

                ' If Namen(7) holds a bare name stored from T_Usernames, the first search finds no
                ' equal combined name (unless a user name, decoded string and surname happen to
                ' spell the same text). GetTopListLabel28 stays empty, and this search fills all
                ' four labels.
                If CStr(GetTopListLabel28.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(7) Then
                            GetTopListLabel27.Content = StringDecoder.GetString(1203265369)
                            GetTopListLabel28.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel29.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel30.Content = ScoreHelpers.FormatPlainNumber(Score(7))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel28.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(7) Then
                            GetTopListLabel27.Content = StringDecoder.GetString(1203265369)
                            GetTopListLabel28.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel29.Content = String.Empty
                            GetTopListLabel30.Content = ScoreHelpers.FormatPlainNumber(Score(7))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel28.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(7) Then
                            GetTopListLabel27.Content = StringDecoder.GetString(1203265369)
                            GetTopListLabel28.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel29.Content = String.Empty
                            GetTopListLabel30.Content = ScoreHelpers.FormatPlainNumber(Score(7))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetTopListLabel27.Content = String.Empty
                GetTopListLabel28.Content = String.Empty
                GetTopListLabel29.Content = String.Empty
                GetTopListLabel30.Content = String.Empty
            End If

            ' Rank 9 reads slot 8 into GetTopListLabel31 to 34.
            If Namen(8) <> String.Empty Then
                GetTopListLabel32.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(8) Then
                        GetTopListLabel31.Content = StringDecoder.GetString(1203265378)
                        GetTopListLabel32.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel33.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel34.Content = ScoreHelpers.FormatPlainNumber(Score(8))
                        Exit For
                    End If
                Next

                If CStr(GetTopListLabel32.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(8) Then
                            GetTopListLabel31.Content = StringDecoder.GetString(1203265378)
                            GetTopListLabel32.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel33.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel34.Content = ScoreHelpers.FormatPlainNumber(Score(8))
                            Exit For
                        End If
                    Next
                End If

                ' An entry collected only from LastUsers reaches this third search for slot 8
                ' after the first two scans found nothing. It shows its name and total, with
                ' GetTopListLabel33 blanked.
                If CStr(GetTopListLabel32.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(8) Then
                            GetTopListLabel31.Content = StringDecoder.GetString(1203265378)
                            GetTopListLabel32.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel33.Content = String.Empty
                            GetTopListLabel34.Content = ScoreHelpers.FormatPlainNumber(Score(8))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel32.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(8) Then
                            GetTopListLabel31.Content = StringDecoder.GetString(1203265378)
                            GetTopListLabel32.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel33.Content = String.Empty
                            GetTopListLabel34.Content = ScoreHelpers.FormatPlainNumber(Score(8))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetTopListLabel31.Content = String.Empty
                GetTopListLabel32.Content = String.Empty
                GetTopListLabel33.Content = String.Empty
                GetTopListLabel34.Content = String.Empty
            End If

            ' Rank 10 uses lbl_TopList2_Top10 for the caption and lbl_TopList2_Top10_User for the
            ' name, which the fallback checks test, with GetTopListLabel37 and 38 for votes and
            ' total.
            If Namen(9) <> String.Empty Then
                lbl_TopList2_Top10_User.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(9) Then
                        lbl_TopList2_Top10.Content = StringDecoder.GetString(1203265387)
                        lbl_TopList2_Top10_User.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel37.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel38.Content = ScoreHelpers.FormatPlainNumber(Score(9))
                        Exit For
                    End If
                Next

                ' This check reads lbl_TopList2_Top10_User, not a numbered label, in keeping with
                ' where rank 10 writes its name.
                If CStr(lbl_TopList2_Top10_User.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(9) Then
                            lbl_TopList2_Top10.Content = StringDecoder.GetString(1203265387)
                            lbl_TopList2_Top10_User.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel37.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel38.Content = ScoreHelpers.FormatPlainNumber(Score(9))
                            Exit For
                        End If
                    Next
                End If

                If CStr(lbl_TopList2_Top10_User.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(9) Then
                            lbl_TopList2_Top10.Content = StringDecoder.GetString(1203265387)
                            lbl_TopList2_Top10_User.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel37.Content = String.Empty
                            GetTopListLabel38.Content = ScoreHelpers.FormatPlainNumber(Score(9))
                            Exit For
                        End If
                    Next
                End If

                If CStr(lbl_TopList2_Top10_User.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(9) Then
                            lbl_TopList2_Top10.Content = StringDecoder.GetString(1203265387)
                            lbl_TopList2_Top10_User.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel37.Content = String.Empty
                            GetTopListLabel38.Content = ScoreHelpers.FormatPlainNumber(Score(9))
                            Exit For
                        End If
                    Next
                End If
            Else
                lbl_TopList2_Top10.Content = String.Empty
                lbl_TopList2_Top10_User.Content = String.Empty
                GetTopListLabel37.Content = String.Empty
                GetTopListLabel38.Content = String.Empty
            End If

            ' Rank 11 uses lbl_TopList2_Top11 for the caption, GetTopListLabel40 for the name,
            ' GetTopListLabel41 for votes and lbl_TopList2_Top11_Score for the total, reading slot
            ' 10.
            If Namen(10) <> String.Empty Then
                GetTopListLabel40.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(10) Then
                        lbl_TopList2_Top11.Content = StringDecoder.GetString(1203265405)
                        GetTopListLabel40.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel41.Content = RecordStore.AllUsersVotes(i)
                        lbl_TopList2_Top11_Score.Content = ScoreHelpers.FormatPlainNumber(Score(10))
                        Exit For
                    End If
                Next

                ' GetTopListLabel40 holds the rank 11 name, so it is the label tested here, not
                ' lbl_TopList2_Top11.
                If CStr(GetTopListLabel40.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(10) Then
                            lbl_TopList2_Top11.Content = StringDecoder.GetString(1203265405)
                            GetTopListLabel40.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel41.Content = RecordStore.T_UserVotes(i)
                            lbl_TopList2_Top11_Score.Content = ScoreHelpers.FormatPlainNumber(Score(10))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel40.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(10) Then
                            lbl_TopList2_Top11.Content = StringDecoder.GetString(1203265405)
                            GetTopListLabel40.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel41.Content = String.Empty
                            lbl_TopList2_Top11_Score.Content = ScoreHelpers.FormatPlainNumber(Score(10))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel40.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(10) Then
                            lbl_TopList2_Top11.Content = StringDecoder.GetString(1203265405)
                            GetTopListLabel40.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel41.Content = String.Empty
                            lbl_TopList2_Top11_Score.Content = ScoreHelpers.FormatPlainNumber(Score(10))
                            Exit For
                        End If
                    Next
                End If
            Else
                lbl_TopList2_Top11.Content = String.Empty
                GetTopListLabel40.Content = String.Empty
                GetTopListLabel41.Content = String.Empty
                lbl_TopList2_Top11_Score.Content = String.Empty
            End If

            ' Rank 12 reads slot 11 into GetTopListLabel43 to 46.
            If Namen(11) <> String.Empty Then
                GetTopListLabel44.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(11) Then
                        GetTopListLabel43.Content = StringDecoder.GetString(1203265287)
                        GetTopListLabel44.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel45.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel46.Content = ScoreHelpers.FormatPlainNumber(Score(11))
                        Exit For
                    End If
                Next

                If CStr(GetTopListLabel44.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(11) Then
                            GetTopListLabel43.Content = StringDecoder.GetString(1203265287)
                            GetTopListLabel44.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel45.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel46.Content = ScoreHelpers.FormatPlainNumber(Score(11))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel44.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(11) Then
                            GetTopListLabel43.Content = StringDecoder.GetString(1203265287)
                            GetTopListLabel44.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel45.Content = String.Empty
                            GetTopListLabel46.Content = ScoreHelpers.FormatPlainNumber(Score(11))
                            Exit For
                        End If
                    Next
                End If

                ' A deleted entry is tried last, so for a rank held by one, the three earlier
                ' scans run to their ends first. The cost of each rank therefore grows with the
                ' size of every source.
                If CStr(GetTopListLabel44.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(11) Then
                            GetTopListLabel43.Content = StringDecoder.GetString(1203265287)
                            GetTopListLabel44.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel45.Content = String.Empty
                            GetTopListLabel46.Content = ScoreHelpers.FormatPlainNumber(Score(11))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetTopListLabel43.Content = String.Empty
                GetTopListLabel44.Content = String.Empty
                GetTopListLabel45.Content = String.Empty
                GetTopListLabel46.Content = String.Empty
            End If

            ' Rank 13 reads slot 12 into GetTopListLabel47 to 50.
            If Namen(12) <> String.Empty Then
                GetTopListLabel48.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(12) Then
                        GetTopListLabel47.Content = StringDecoder.GetString(1203265289)
                        GetTopListLabel48.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel49.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel50.Content = ScoreHelpers.FormatPlainNumber(Score(12))
                        Exit For
                    End If
                Next

                ' When the combined-name search found the entry, GetTopListLabel48 already holds
                ' text and this search and both later ones are skipped.
                If CStr(GetTopListLabel48.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(12) Then
                            GetTopListLabel47.Content = StringDecoder.GetString(1203265289)
                            GetTopListLabel48.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel49.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel50.Content = ScoreHelpers.FormatPlainNumber(Score(12))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel48.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(12) Then
                            GetTopListLabel47.Content = StringDecoder.GetString(1203265289)
                            GetTopListLabel48.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel49.Content = String.Empty
                            GetTopListLabel50.Content = ScoreHelpers.FormatPlainNumber(Score(12))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel48.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(12) Then
                            GetTopListLabel47.Content = StringDecoder.GetString(1203265289)
                            GetTopListLabel48.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel49.Content = String.Empty
                            GetTopListLabel50.Content = ScoreHelpers.FormatPlainNumber(Score(12))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetTopListLabel47.Content = String.Empty
                GetTopListLabel48.Content = String.Empty
                GetTopListLabel49.Content = String.Empty
                GetTopListLabel50.Content = String.Empty
            End If

            ' Rank 14 uses GetTopListLabel51 for the caption, 52 for the name and 54 for the
            ' total, but its votes go to lbl_TopList2_Top14_Points.
            If Namen(13) <> String.Empty Then
                GetTopListLabel52.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(13) Then
                        GetTopListLabel51.Content = StringDecoder.GetString(1203265299)
                        GetTopListLabel52.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        lbl_TopList2_Top14_Points.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel54.Content = ScoreHelpers.FormatPlainNumber(Score(13))
                        Exit For
                    End If
                Next

                If CStr(GetTopListLabel52.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(13) Then
                            GetTopListLabel51.Content = StringDecoder.GetString(1203265299)
                            GetTopListLabel52.Content = (RecordStore.T_Usernames(i))
                            ' T_UserVotes at the matched index is written to
                            ' lbl_TopList2_Top14_Points, the votes label of this row.
                            lbl_TopList2_Top14_Points.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel54.Content = ScoreHelpers.FormatPlainNumber(Score(13))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel52.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(13) Then
                            GetTopListLabel51.Content = StringDecoder.GetString(1203265299)
                            GetTopListLabel52.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            ' lbl_TopList2_Top14_Points is blanked for a LastUsers match, as the
                            ' votes label is in every rank.
                            lbl_TopList2_Top14_Points.Content = String.Empty
                            GetTopListLabel54.Content = ScoreHelpers.FormatPlainNumber(Score(13))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel52.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(13) Then
                            GetTopListLabel51.Content = StringDecoder.GetString(1203265299)
                            GetTopListLabel52.Content = (RecordStore.DeletedUsernames(i))
                            lbl_TopList2_Top14_Points.Content = String.Empty
                            GetTopListLabel54.Content = ScoreHelpers.FormatPlainNumber(Score(13))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetTopListLabel51.Content = String.Empty
                GetTopListLabel52.Content = String.Empty
                lbl_TopList2_Top14_Points.Content = String.Empty
                GetTopListLabel54.Content = String.Empty
            End If

            ' Rank 15 is the last rank shown, reading slot 14 into lbl_TopList2_Top15,
            ' GetTopListLabel56, 57 and 58. Slots from 15 on are collected and sorted but never
            ' displayed.
            If Namen(14) <> String.Empty Then
                GetTopListLabel56.Content = String.Empty
                For i = 0 To RecordStore.AllUsernamesCount
                    If (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i)) = Namen(14) Then
                        lbl_TopList2_Top15.Content = StringDecoder.GetString(1203265317)
                        GetTopListLabel56.Content = (RecordStore.AllUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.AllUsersurnames(i))
                        GetTopListLabel57.Content = RecordStore.AllUsersVotes(i)
                        GetTopListLabel58.Content = ScoreHelpers.FormatPlainNumber(Score(14))
                        Exit For
                    End If
                Next

                If CStr(GetTopListLabel56.Content) = String.Empty Then
                    For i = 0 To RecordStore.T_UsernamesCount
                        If (RecordStore.T_Usernames(i)) = Namen(14) Then
                            lbl_TopList2_Top15.Content = StringDecoder.GetString(1203265317)
                            GetTopListLabel56.Content = (RecordStore.T_Usernames(i))
                            GetTopListLabel57.Content = RecordStore.T_UserVotes(i)
                            GetTopListLabel58.Content = ScoreHelpers.FormatPlainNumber(Score(14))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel56.Content) = String.Empty Then
                    For i = 0 To 1000
                        If (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i)) = Namen(14) Then
                            lbl_TopList2_Top15.Content = StringDecoder.GetString(1203265317)
                            GetTopListLabel56.Content = (RecordStore.LastUsersUsernames(i) + StringDecoder.GetString(1203339491) + RecordStore.LastUsersUsersurnames(i))
                            GetTopListLabel57.Content = String.Empty
                            GetTopListLabel58.Content = ScoreHelpers.FormatPlainNumber(Score(14))
                            Exit For
                        End If
                    Next
                End If

                If CStr(GetTopListLabel56.Content) = String.Empty Then
                    For i = 0 To 250
                        If (RecordStore.DeletedUsernames(i)) = Namen(14) Then
                            lbl_TopList2_Top15.Content = StringDecoder.GetString(1203265317)
                            GetTopListLabel56.Content = (RecordStore.DeletedUsernames(i))
                            GetTopListLabel57.Content = String.Empty
                            GetTopListLabel58.Content = ScoreHelpers.FormatPlainNumber(Score(14))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Fewer than fifteen stored entries leave slot 14 empty, and this branch clears
                ' the rank 15 row.
                lbl_TopList2_Top15.Content = String.Empty
                GetTopListLabel56.Content = String.Empty
                GetTopListLabel57.Content = String.Empty
                GetTopListLabel58.Content = String.Empty
            End If
        Catch ex As Exception
            ' Any exception from collection, sorting, lookup or formatting ends up here. It is
            ' written through ScoreHelpers.WriteErrorLog as a decoded prefix, the message, the
            ' same decoded string used between user names and surnames, and the full ToString
            ' text. The exception is not rethrown, so the caller sees a normal return.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
            j = 0
            Namen(3500) = Nothing
            Score(3500) = Nothing
        End Try
    End Sub
#End Region

End Class
