' Builds a fifteen-row ranking of payout totals for this control. Names are gathered from
' SlotScheduler's slot table and then its history table. For each name, twenty payout columns are
' summed into a parallel array of totals, and both arrays are sorted together with a comparer from
' LegacyRecordTables. For each of the first fifteen sorted positions, the name is looked up in
' four RecordStore user lists in a fixed order: current, stored, unactivated, then archived. The
' row's identifier label doubles as the flag that ends the search. Gathering, sorting and label
' writing share one Try, so an exception is logged through ScoreHelpers and the rows already
' written stay as they are.
Imports System.Globalization
Imports System.Threading

Partial Public NotInheritable Class User_TopLists
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads SlotScheduler and RecordStore arrays and
    ''' writes the Content of sixty labels, four per rank. All working data is held in local arrays,
    ''' so each call starts empty and rebuilds every total from scratch. The labels, however, keep
    ''' what an earlier call wrote unless this call overwrites or clears them. The loop bounds below
    ''' are used as array indices directly, so each array must reach them; an index past the end of
    ''' any array is caught by the Catch at the bottom.
    ''' </summary>
    Private Sub PopulateTopLists()
        ' Sets the culture of the calling thread, not just of this method, so the change stays in
        ' force after the method returns. It applies to culture-sensitive formatting and parsing
        ' later done on that thread. Passing True for useUserOverride lets the Windows user's own
        ' number and date settings apply when that user's culture is also en-US.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        ' Set separately because CurrentCulture and CurrentUICulture are independent properties.
        ' The UI culture decides which localized resources the thread loads, while the line above
        ' decides formatting.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        ' Reused as the outer index of both gathering loops and as the search index in every
        ' lookup loop below. Each For resets it, so no value carries from one loop to the next.
        Dim mainCount As Integer = 0
        ' Index over the twenty payout columns, 0 to 19, that are summed for each name.
        Dim recordingsCount As Integer = 0
        ' Holds the index of the usernames slot that receives the next entry. The scans that use
        ' it look only for a free slot and never compare names, so repeats are not detected.
        Dim duplicateCount As Integer = 0
        ' Declared with upper bound 13000, so it holds 13001 entries, indices 0 to 13000. Slots
        ' start as Nothing, which VB's = treats as equal to String.Empty. An unassigned slot
        ' therefore counts as free in the scans below, and as the end of the filled run for
        ' Array.IndexOf.
        Dim usernames(13000) As String
        ' This array runs parallel to usernames: recordings(i) is the total for usernames(i).
        ' Unused slots keep their default of 0 and are left out of the sort.
        Dim recordings(13000) As Long
        ' An exception thrown part way, for example by an index past the end of a RecordStore
        ' array, skips every rank after the failing one. Rows above the failure then show new
        ' data, and rows below keep whatever an earlier call left.
        Try
            ' Walks slot indices 0 to 1000 inclusive, which is 1001 slots, in index order. Entry
            ' order before the sort follows this walk.
            For mainCount = 0 To 1000
                ' The test looks at the name only. A slot with an empty name but nonzero payouts
                ' adds nothing to any total, and its payout columns are never read.
                If SlotScheduler.SlotNames(mainCount) <> String.Empty Then
                    ' Entries are written only at the first free slot and are never removed, so
                    ' the filled slots always form an unbroken run from index 0. The first free
                    ' slot is therefore the one just after the last entry. Example: with three
                    ' entries already stored, this scan stops at index 3.
                    For duplicateCount = 0 To 13000
                        If usernames(duplicateCount) = String.Empty Then
                            ' The name is stored as is, without checking for an earlier entry with
                            ' the same text. A name held in two slots, or in a slot and a history
                            ' key, becomes two separate entries with separate totals, and can take
                            ' two ranks.
                            usernames(duplicateCount) = SlotScheduler.SlotNames(mainCount)
                            ' Adds this slot's twenty payout columns into the entry's total, which
                            ' starts at the array default of 0. Example: columns 0 and 1 holding 5
                            ' and 10, with the other eighteen holding 0, give a total of 15.
                            For recordingsCount = 0 To 19
                                recordings(duplicateCount) = recordings(duplicateCount) + SlotScheduler.SlotPayouts(mainCount, recordingsCount)
                            Next
                            ' Leaves the slot scan once the entry is stored. Without it, the same
                            ' name would be copied into every remaining free slot up to index
                            ' 13000, and the payouts would be added again each time.
                            Exit For
                        End If
                    Next
                End If
            Next
            ' Walks history indices 0 to 10000 inclusive and appends each non-empty key after the
            ' slot entries, summing its twenty columns from HistoryPayouts. Slot entries and
            ' history entries end up in one list and one ranking.
            For mainCount = 0 To 10000
                If SlotScheduler.HistoryKeys(mainCount) <> String.Empty Then
                    ' At most 1001 slot entries plus 10001 history entries can be added, 11002 in
                    ' all. That is fewer than the 13001 slots, so this scan always finds a free
                    ' slot and no key is dropped.
                    For duplicateCount = 0 To 13000
                        If usernames(duplicateCount) = String.Empty Then
                            usernames(duplicateCount) = SlotScheduler.HistoryKeys(mainCount)
                            For recordingsCount = 0 To 19
                                ' The history key itself is the entry's name. Its total starts at
                                ' 0 because the chosen slot has never been written before.
                                recordings(duplicateCount) = recordings(duplicateCount) + SlotScheduler.HistoryPayouts(mainCount, recordingsCount)
                            Next
                            ' Same early exit as in the slot loop, so each history key is stored
                            ' once.
                            Exit For
                        End If
                    Next
                End If
            Next
            ' The comparer alone decides the ranking order of the Long totals. Whatever order it
            ' produces, the entry placed at index 0 is shown as rank one and the entry at index 14
            ' as rank fifteen.
            Dim recordComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
            ' Array.Sort with a keys array and an items array reorders usernames together with
            ' recordings, so each name keeps its own total. The sort is not stable, so entries
            ' with equal totals can come out in any order. Only the filled slots at the front are
            ' sorted, so the unused slots stay after every real entry.
            Array.Sort(recordings, usernames, 0, Array.IndexOf(Of String)(usernames, Nothing), recordComparer)
            ' Rank one shows usernames(0) and recordings(0). An empty slot here means nothing was
            ' gathered. The same test at each later rank blanks every row past the last entry.
            ' Example: with 6 entries, indices 6 to 14 fail the test, so rows seven to fifteen are
            ' cleared.
            If usernames(0) <> String.Empty Then
                GetLabel52.Content = String.Empty
                ' Searches the current users from index 0 through MainLoadUsers_Count inclusive,
                ' so that count is used as the last index checked, not as a number of items.
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    ' A current user matches only when its name, the separator text and its id,
                    ' joined together, equal the entry. Example: name ab with id 12 joins to
                    ' ab_:_)12, so the entry must hold that joined text for this list to fill the
                    ' row.
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(0) Then
                        RankTitleLabel1.Content = "UserID/Names"
                        ' The identifier shown is the same joined text used for matching, so it
                        ' reads the same as the entry.
                        GetLabel52.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        ' Only the current and unactivated users supply a real name. The stored
                        ' and archived branches write an empty real name instead.
                        GetLabel53.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        ' The total is taken from the sorted recordings at the same index as the
                        ' name, then formatted by ScoreHelpers.FormatPlainNumber.
                        GetLabel54.Content = ScoreHelpers.FormatPlainNumber(recordings(0))
                        ' The first matching user wins. Later current users with the same joined
                        ' text are never examined.
                        Exit For
                    End If
                Next
                ' The identifier label also serves as the found flag: the next list is searched
                ' only while it is still empty. It is cleared before the current users are
                ' searched, so text left from an earlier fill does not skip the fallbacks. Content
                ' of Nothing also counts as empty here.
                If CStr(GetLabel52.Content) = String.Empty Then
                    ' Stored users are searched next, indices 0 to 1000 inclusive, with the same
                    ' joined name-and-id match. This list is reached only when no current user
                    ' matched.
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(0) Then
                            RankTitleLabel1.Content = "UserID/Names"
                            GetLabel52.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            ' This list has no real name, so the label is set to empty rather than
                            ' left alone. That keeps a real name from an earlier fill off this
                            ' row.
                            GetLabel53.Content = String.Empty
                            GetLabel54.Content = ScoreHelpers.FormatPlainNumber(recordings(0))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel52.Content) = String.Empty Then
                    ' Unactivated users are matched on the user name alone, with no separator or
                    ' id added. An entry in joined form is found here only if an unactivated user
                    ' name holds that same joined text. The loop runs through
                    ' UnactivatedUsers_Count inclusive.
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(0) Then
                            RankTitleLabel1.Content = "UserID/Names"
                            ' Here the identifier label shows the plain user name, which is also
                            ' the entry's text.
                            GetLabel52.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            GetLabel53.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            GetLabel54.Content = ScoreHelpers.FormatPlainNumber(recordings(0))
                            Exit For
                        End If
                    Next
                End If
                ' This is the last fallback. If it also finds nothing, this rank's identifier
                ' stays blank, its other three labels stay as they were and its total is not shown.
                If CStr(GetLabel52.Content) = String.Empty Then
                    ' Archived users are searched over the fixed range 0 to 250. They are matched
                    ' on the plain user name and shown without a real name.
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(0) Then
                            RankTitleLabel1.Content = "UserID/Names"
                            GetLabel52.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            GetLabel53.Content = String.Empty
                            GetLabel54.Content = ScoreHelpers.FormatPlainNumber(recordings(0))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Reached when there is no entry at index 0. All four rank-one labels are cleared,
                ' including the title, so an empty list shows no rows.
                RankTitleLabel1.Content = String.Empty
                GetLabel52.Content = String.Empty
                GetLabel53.Content = String.Empty
                GetLabel54.Content = String.Empty
            End If
            ' Rank two repeats rank one's lookup for usernames(1) and recordings(1). It writes
            ' GetLabel59 through GetLabel62, with GetLabel60 as the identifier and found flag.
            If usernames(1) <> String.Empty Then
                ' Each rank clears only its own identifier label before searching, so one rank's
                ' result never decides whether another rank's fallbacks run.
                GetLabel60.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(1) Then
                        GetLabel59.Content = "UserID/Names"
                        GetLabel60.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        GetLabel61.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        GetLabel62.Content = ScoreHelpers.FormatPlainNumber(recordings(1))
                        Exit For
                    End If
                Next
                ' If rank two's entry matched a current user, GetLabel60 already holds the joined
                ' text, and this fallback and every later one for the rank are skipped.
                If CStr(GetLabel60.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(1) Then
                            GetLabel59.Content = "UserID/Names"
                            GetLabel60.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            GetLabel61.Content = String.Empty
                            GetLabel62.Content = ScoreHelpers.FormatPlainNumber(recordings(1))
                            Exit For
                        End If
                    Next
                End If
                ' Because this list matches on the plain name, a rank-two entry found here shows
                ' an identifier without the separator and id.
                If CStr(GetLabel60.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(1) Then
                            GetLabel59.Content = "UserID/Names"
                            GetLabel60.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            GetLabel61.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            GetLabel62.Content = ScoreHelpers.FormatPlainNumber(recordings(1))
                            Exit For
                        End If
                    Next
                End If
                ' This is rank two's last fallback. If it finds nothing, GetLabel60 stays blank
                ' while GetLabel59, GetLabel61 and GetLabel62 keep their earlier content.
                If CStr(GetLabel60.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(1) Then
                            GetLabel59.Content = "UserID/Names"
                            GetLabel60.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            GetLabel61.Content = String.Empty
                            GetLabel62.Content = ScoreHelpers.FormatPlainNumber(recordings(1))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' There is no second entry, so the whole rank-two row is blanked.
                GetLabel59.Content = String.Empty
                GetLabel60.Content = String.Empty
                GetLabel61.Content = String.Empty
                GetLabel62.Content = String.Empty
            End If
            ' Rank three reads usernames(2) and recordings(2). Its labels are RankTitleLabel3 for
            ' the title, GetLabel64 for the identifier and found flag, GetLabel65 for the real
            ' name and RankTimeLabel3 for the total. These four must stay paired in every branch,
            ' or the row would show parts of another rank.
            If usernames(2) <> String.Empty Then
                ' Cleared so the fallback tests for rank three start from empty whatever an
                ' earlier call wrote.
                GetLabel64.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(2) Then
                        RankTitleLabel3.Content = "UserID/Names"
                        GetLabel64.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        GetLabel65.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        ' RankTimeLabel3 is this row's total label. It gets the same
                        ' FormatPlainNumber text of the summed payouts as the other ranks' total
                        ' labels.
                        RankTimeLabel3.Content = ScoreHelpers.FormatPlainNumber(recordings(2))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank three, run only while GetLabel64 is still empty
                ' after the current-user search.
                If CStr(GetLabel64.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(2) Then
                            RankTitleLabel3.Content = "UserID/Names"
                            GetLabel64.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            ' Stored users carry no real name, so GetLabel65 is blanked.
                            GetLabel65.Content = String.Empty
                            RankTimeLabel3.Content = ScoreHelpers.FormatPlainNumber(recordings(2))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank three, matched on the plain name.
                If CStr(GetLabel64.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(2) Then
                            RankTitleLabel3.Content = "UserID/Names"
                            GetLabel64.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            GetLabel65.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            RankTimeLabel3.Content = ScoreHelpers.FormatPlainNumber(recordings(2))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank three, over indices 0 to 250.
                If CStr(GetLabel64.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(2) Then
                            RankTitleLabel3.Content = "UserID/Names"
                            GetLabel64.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            GetLabel65.Content = String.Empty
                            RankTimeLabel3.Content = ScoreHelpers.FormatPlainNumber(recordings(2))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Fewer than three entries, so the rank-three row is cleared.
                RankTitleLabel3.Content = String.Empty
                GetLabel64.Content = String.Empty
                GetLabel65.Content = String.Empty
                RankTimeLabel3.Content = String.Empty
            End If
            ' Rank four reads usernames(3) and recordings(3). It writes GetLabel67, GetLabel68,
            ' GetLabel69 and RankTimeLabel4, with GetLabel68 as the found flag.
            If usernames(3) <> String.Empty Then
                GetLabel68.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    ' The current-user list is scanned once for each filled rank, up to fifteen
                    ' times per call, and the joined text is rebuilt on every comparison.
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(3) Then
                        GetLabel67.Content = "UserID/Names"
                        GetLabel68.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        GetLabel69.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        RankTimeLabel4.Content = ScoreHelpers.FormatPlainNumber(recordings(3))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank four, reached only when GetLabel68 is still empty.
                If CStr(GetLabel68.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(3) Then
                            GetLabel67.Content = "UserID/Names"
                            GetLabel68.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            GetLabel69.Content = String.Empty
                            RankTimeLabel4.Content = ScoreHelpers.FormatPlainNumber(recordings(3))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank four. A match keeps the real name, as at the
                ' current-user stage.
                If CStr(GetLabel68.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(3) Then
                            GetLabel67.Content = "UserID/Names"
                            GetLabel68.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            GetLabel69.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            RankTimeLabel4.Content = ScoreHelpers.FormatPlainNumber(recordings(3))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank four. Without a match, the row keeps its earlier
                ' title, real name and total.
                If CStr(GetLabel68.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(3) Then
                            GetLabel67.Content = "UserID/Names"
                            GetLabel68.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            GetLabel69.Content = String.Empty
                            RankTimeLabel4.Content = ScoreHelpers.FormatPlainNumber(recordings(3))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No fourth entry, so all four rank-four labels are cleared.
                GetLabel67.Content = String.Empty
                GetLabel68.Content = String.Empty
                GetLabel69.Content = String.Empty
                RankTimeLabel4.Content = String.Empty
            End If
            ' Rank five reads usernames(4) and recordings(4). It writes GetLabel71 through
            ' GetLabel74, with GetLabel72 as the found flag.
            If usernames(4) <> String.Empty Then
                GetLabel72.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(4) Then
                        GetLabel71.Content = "UserID/Names"
                        GetLabel72.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        GetLabel73.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        GetLabel74.Content = ScoreHelpers.FormatPlainNumber(recordings(4))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank five.
                If CStr(GetLabel72.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(4) Then
                            GetLabel71.Content = "UserID/Names"
                            GetLabel72.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            GetLabel73.Content = String.Empty
                            GetLabel74.Content = ScoreHelpers.FormatPlainNumber(recordings(4))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank five.
                If CStr(GetLabel72.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(4) Then
                            GetLabel71.Content = "UserID/Names"
                            GetLabel72.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            GetLabel73.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            GetLabel74.Content = ScoreHelpers.FormatPlainNumber(recordings(4))
                            Exit For
                        End If
                    Next
                End If
                ' Example: if usernames(4) is a name held only by an archived user, the three
                ' earlier searches leave GetLabel72 empty. This loop then fills the row with that
                ' name, an empty real name and the total.
                If CStr(GetLabel72.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(4) Then
                            GetLabel71.Content = "UserID/Names"
                            GetLabel72.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            GetLabel73.Content = String.Empty
                            GetLabel74.Content = ScoreHelpers.FormatPlainNumber(recordings(4))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No fifth entry, so the rank-five row is cleared.
                GetLabel71.Content = String.Empty
                GetLabel72.Content = String.Empty
                GetLabel73.Content = String.Empty
                GetLabel74.Content = String.Empty
            End If
            ' Rank six reads usernames(5) and recordings(5). It writes GetLabel75 through
            ' GetLabel78, with GetLabel76 as the found flag.
            If usernames(5) <> String.Empty Then
                GetLabel76.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(5) Then
                        GetLabel75.Content = "UserID/Names"
                        GetLabel76.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        GetLabel77.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        GetLabel78.Content = ScoreHelpers.FormatPlainNumber(recordings(5))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank six.
                If CStr(GetLabel76.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(5) Then
                            GetLabel75.Content = "UserID/Names"
                            GetLabel76.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            GetLabel77.Content = String.Empty
                            GetLabel78.Content = ScoreHelpers.FormatPlainNumber(recordings(5))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank six.
                If CStr(GetLabel76.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(5) Then
                            GetLabel75.Content = "UserID/Names"
                            GetLabel76.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            GetLabel77.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            GetLabel78.Content = ScoreHelpers.FormatPlainNumber(recordings(5))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank six. Its range is fixed at 0 to 250, while the
                ' unactivated search above runs to a count read at call time.
                If CStr(GetLabel76.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(5) Then
                            GetLabel75.Content = "UserID/Names"
                            GetLabel76.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            GetLabel77.Content = String.Empty
                            GetLabel78.Content = ScoreHelpers.FormatPlainNumber(recordings(5))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No sixth entry, so the rank-six row is cleared.
                GetLabel75.Content = String.Empty
                GetLabel76.Content = String.Empty
                GetLabel77.Content = String.Empty
                GetLabel78.Content = String.Empty
            End If
            ' Rank seven reads usernames(6) and recordings(6). It writes GetLabel79 through
            ' GetLabel82, with GetLabel80 as the found flag.
            If usernames(6) <> String.Empty Then
                GetLabel80.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(6) Then
                        GetLabel79.Content = "UserID/Names"
                        GetLabel80.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        GetLabel81.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        GetLabel82.Content = ScoreHelpers.FormatPlainNumber(recordings(6))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank seven.
                If CStr(GetLabel80.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(6) Then
                            GetLabel79.Content = "UserID/Names"
                            GetLabel80.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            GetLabel81.Content = String.Empty
                            GetLabel82.Content = ScoreHelpers.FormatPlainNumber(recordings(6))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel80.Content) = String.Empty Then
                    ' Example: an entry held only by an unactivated user reaches this loop after
                    ' the current and stored searches find nothing. The row then shows the plain
                    ' name, that user's real name and the total.
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(6) Then
                            GetLabel79.Content = "UserID/Names"
                            GetLabel80.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            GetLabel81.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            GetLabel82.Content = ScoreHelpers.FormatPlainNumber(recordings(6))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank seven.
                If CStr(GetLabel80.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(6) Then
                            GetLabel79.Content = "UserID/Names"
                            GetLabel80.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            GetLabel81.Content = String.Empty
                            GetLabel82.Content = ScoreHelpers.FormatPlainNumber(recordings(6))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No seventh entry, so the rank-seven row is cleared.
                GetLabel79.Content = String.Empty
                GetLabel80.Content = String.Empty
                GetLabel81.Content = String.Empty
                GetLabel82.Content = String.Empty
            End If
            ' Rank eight reads usernames(7) and recordings(7). It writes GetLabel83 and
            ' GetLabel84, with RankNameLabel8 for the real name and RankTimeLabel8 for the total;
            ' GetLabel84 is the found flag.
            If usernames(7) <> String.Empty Then
                GetLabel84.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(7) Then
                        GetLabel83.Content = "UserID/Names"
                        GetLabel84.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        ' RankNameLabel8 is rank eight's real-name label, filled here from the
                        ' current users.
                        RankNameLabel8.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        RankTimeLabel8.Content = ScoreHelpers.FormatPlainNumber(recordings(7))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank eight. It blanks RankNameLabel8 on a match.
                If CStr(GetLabel84.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(7) Then
                            GetLabel83.Content = "UserID/Names"
                            GetLabel84.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            RankNameLabel8.Content = String.Empty
                            RankTimeLabel8.Content = ScoreHelpers.FormatPlainNumber(recordings(7))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank eight.
                If CStr(GetLabel84.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(7) Then
                            GetLabel83.Content = "UserID/Names"
                            GetLabel84.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            RankNameLabel8.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            RankTimeLabel8.Content = ScoreHelpers.FormatPlainNumber(recordings(7))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank eight.
                If CStr(GetLabel84.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(7) Then
                            GetLabel83.Content = "UserID/Names"
                            GetLabel84.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            RankNameLabel8.Content = String.Empty
                            RankTimeLabel8.Content = ScoreHelpers.FormatPlainNumber(recordings(7))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No eighth entry, so the rank-eight row is cleared.
                GetLabel83.Content = String.Empty
                GetLabel84.Content = String.Empty
                RankNameLabel8.Content = String.Empty
                RankTimeLabel8.Content = String.Empty
            End If
            ' Rank nine reads usernames(8) and recordings(8). It writes GetLabel87 through
            ' GetLabel90, with GetLabel88 as the found flag.
            If usernames(8) <> String.Empty Then
                GetLabel88.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(8) Then
                        GetLabel87.Content = "UserID/Names"
                        GetLabel88.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        GetLabel89.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        GetLabel90.Content = ScoreHelpers.FormatPlainNumber(recordings(8))
                        Exit For
                    End If
                Next
                If CStr(GetLabel88.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        ' Example: an entry matching both a current user and a stored user is
                        ' shown from the current user, with a real name, because this search runs
                        ' only while GetLabel88 is empty.
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(8) Then
                            GetLabel87.Content = "UserID/Names"
                            GetLabel88.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            GetLabel89.Content = String.Empty
                            GetLabel90.Content = ScoreHelpers.FormatPlainNumber(recordings(8))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank nine.
                If CStr(GetLabel88.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(8) Then
                            GetLabel87.Content = "UserID/Names"
                            GetLabel88.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            GetLabel89.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            GetLabel90.Content = ScoreHelpers.FormatPlainNumber(recordings(8))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank nine.
                If CStr(GetLabel88.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(8) Then
                            GetLabel87.Content = "UserID/Names"
                            GetLabel88.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            GetLabel89.Content = String.Empty
                            GetLabel90.Content = ScoreHelpers.FormatPlainNumber(recordings(8))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No ninth entry, so the rank-nine row is cleared.
                GetLabel87.Content = String.Empty
                GetLabel88.Content = String.Empty
                GetLabel89.Content = String.Empty
                GetLabel90.Content = String.Empty
            End If
            ' Rank ten reads usernames(9) and recordings(9). It writes TopListLabel02 for the
            ' title, TopListLabel03 for the identifier and found flag, TopListLabel04 for the real
            ' name and TopListLabel052 for the total.
            If usernames(9) <> String.Empty Then
                TopListLabel03.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(9) Then
                        TopListLabel02.Content = "UserID/Names"
                        TopListLabel03.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        TopListLabel04.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        TopListLabel052.Content = ScoreHelpers.FormatPlainNumber(recordings(9))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank ten, tested on TopListLabel03.
                If CStr(TopListLabel03.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(9) Then
                            TopListLabel02.Content = "UserID/Names"
                            TopListLabel03.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            TopListLabel04.Content = String.Empty
                            TopListLabel052.Content = ScoreHelpers.FormatPlainNumber(recordings(9))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank ten.
                If CStr(TopListLabel03.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(9) Then
                            TopListLabel02.Content = "UserID/Names"
                            TopListLabel03.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            TopListLabel04.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            TopListLabel052.Content = ScoreHelpers.FormatPlainNumber(recordings(9))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank ten.
                If CStr(TopListLabel03.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(9) Then
                            TopListLabel02.Content = "UserID/Names"
                            TopListLabel03.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            TopListLabel04.Content = String.Empty
                            TopListLabel052.Content = ScoreHelpers.FormatPlainNumber(recordings(9))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No tenth entry, so the rank-ten row is cleared.
                TopListLabel02.Content = String.Empty
                TopListLabel03.Content = String.Empty
                TopListLabel04.Content = String.Empty
                TopListLabel052.Content = String.Empty
            End If
            ' Rank eleven reads usernames(10) and recordings(10). It writes TopListLabel063,
            ' TopListLabel072, TopListLabel08 and TopListLabel09, with TopListLabel072 as the
            ' found flag.
            If usernames(10) <> String.Empty Then
                TopListLabel072.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(10) Then
                        TopListLabel063.Content = "UserID/Names"
                        TopListLabel072.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        TopListLabel08.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        TopListLabel09.Content = ScoreHelpers.FormatPlainNumber(recordings(10))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank eleven.
                If CStr(TopListLabel072.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(10) Then
                            TopListLabel063.Content = "UserID/Names"
                            TopListLabel072.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            TopListLabel08.Content = String.Empty
                            TopListLabel09.Content = ScoreHelpers.FormatPlainNumber(recordings(10))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank eleven.
                If CStr(TopListLabel072.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(10) Then
                            TopListLabel063.Content = "UserID/Names"
                            TopListLabel072.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            TopListLabel08.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            TopListLabel09.Content = ScoreHelpers.FormatPlainNumber(recordings(10))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank eleven.
                If CStr(TopListLabel072.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(10) Then
                            TopListLabel063.Content = "UserID/Names"
                            TopListLabel072.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            TopListLabel08.Content = String.Empty
                            TopListLabel09.Content = ScoreHelpers.FormatPlainNumber(recordings(10))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No eleventh entry, so the rank-eleven row is cleared.
                TopListLabel063.Content = String.Empty
                TopListLabel072.Content = String.Empty
                TopListLabel08.Content = String.Empty
                TopListLabel09.Content = String.Empty
            End If
            ' Rank twelve reads usernames(11) and recordings(11). It writes TopListLabel103,
            ' TopListLabel112, TopListLabel122 and TopListLabel132, with TopListLabel112 as the
            ' found flag.
            If usernames(11) <> String.Empty Then
                TopListLabel112.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(11) Then
                        TopListLabel103.Content = "UserID/Names"
                        TopListLabel112.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        TopListLabel122.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        TopListLabel132.Content = ScoreHelpers.FormatPlainNumber(recordings(11))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank twelve.
                If CStr(TopListLabel112.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(11) Then
                            TopListLabel103.Content = "UserID/Names"
                            TopListLabel112.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            TopListLabel122.Content = String.Empty
                            TopListLabel132.Content = ScoreHelpers.FormatPlainNumber(recordings(11))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank twelve.
                If CStr(TopListLabel112.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(11) Then
                            TopListLabel103.Content = "UserID/Names"
                            TopListLabel112.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            TopListLabel122.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            TopListLabel132.Content = ScoreHelpers.FormatPlainNumber(recordings(11))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank twelve.
                If CStr(TopListLabel112.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(11) Then
                            TopListLabel103.Content = "UserID/Names"
                            TopListLabel112.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            TopListLabel122.Content = String.Empty
                            TopListLabel132.Content = ScoreHelpers.FormatPlainNumber(recordings(11))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No twelfth entry, so the rank-twelve row is cleared.
                TopListLabel103.Content = String.Empty
                TopListLabel112.Content = String.Empty
                TopListLabel122.Content = String.Empty
                TopListLabel132.Content = String.Empty
            End If
            ' Rank thirteen reads usernames(12) and recordings(12). It writes TopListLabel14,
            ' TopListLabel152, TopListLabel163 and RankTimeLabel13 for the total, with
            ' TopListLabel152 as the found flag.
            If usernames(12) <> String.Empty Then
                TopListLabel152.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(12) Then
                        TopListLabel14.Content = "UserID/Names"
                        TopListLabel152.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        TopListLabel163.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        RankTimeLabel13.Content = ScoreHelpers.FormatPlainNumber(recordings(12))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank thirteen.
                If CStr(TopListLabel152.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(12) Then
                            TopListLabel14.Content = "UserID/Names"
                            TopListLabel152.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            TopListLabel163.Content = String.Empty
                            RankTimeLabel13.Content = ScoreHelpers.FormatPlainNumber(recordings(12))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank thirteen.
                If CStr(TopListLabel152.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(12) Then
                            TopListLabel14.Content = "UserID/Names"
                            TopListLabel152.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            TopListLabel163.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            RankTimeLabel13.Content = ScoreHelpers.FormatPlainNumber(recordings(12))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank thirteen.
                If CStr(TopListLabel152.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(12) Then
                            TopListLabel14.Content = "UserID/Names"
                            TopListLabel152.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            TopListLabel163.Content = String.Empty
                            RankTimeLabel13.Content = ScoreHelpers.FormatPlainNumber(recordings(12))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No thirteenth entry, so the rank-thirteen row is cleared.
                TopListLabel14.Content = String.Empty
                TopListLabel152.Content = String.Empty
                TopListLabel163.Content = String.Empty
                RankTimeLabel13.Content = String.Empty
            End If
            ' Rank fourteen reads usernames(13) and recordings(13). It writes RankTitleLabel14,
            ' TopListLabel192, TopListLabel20 and TopListLabel213, with TopListLabel192 as the
            ' found flag.
            If usernames(13) <> String.Empty Then
                TopListLabel192.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(13) Then
                        RankTitleLabel14.Content = "UserID/Names"
                        TopListLabel192.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        TopListLabel20.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        TopListLabel213.Content = ScoreHelpers.FormatPlainNumber(recordings(13))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank fourteen.
                If CStr(TopListLabel192.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(13) Then
                            RankTitleLabel14.Content = "UserID/Names"
                            TopListLabel192.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            TopListLabel20.Content = String.Empty
                            TopListLabel213.Content = ScoreHelpers.FormatPlainNumber(recordings(13))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank fourteen.
                If CStr(TopListLabel192.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(13) Then
                            RankTitleLabel14.Content = "UserID/Names"
                            TopListLabel192.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            TopListLabel20.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            TopListLabel213.Content = ScoreHelpers.FormatPlainNumber(recordings(13))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank fourteen.
                If CStr(TopListLabel192.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(13) Then
                            RankTitleLabel14.Content = "UserID/Names"
                            TopListLabel192.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            TopListLabel20.Content = String.Empty
                            TopListLabel213.Content = ScoreHelpers.FormatPlainNumber(recordings(13))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No fourteenth entry, so the rank-fourteen row is cleared.
                RankTitleLabel14.Content = String.Empty
                TopListLabel192.Content = String.Empty
                TopListLabel20.Content = String.Empty
                TopListLabel213.Content = String.Empty
            End If
            ' Rank fifteen is the last row shown. It reads usernames(14) and recordings(14) and
            ' writes TopListLabel222, TopListLabel232, TopListLabel24 and TopListLabel252, with
            ' TopListLabel232 as the found flag. Entries at index 15 and beyond are summed and
            ' sorted but never displayed.
            If usernames(14) <> String.Empty Then
                TopListLabel232.Content = String.Empty
                For mainCount = 0 To RecordStore.MainLoadUsers_Count
                    If RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount) = usernames(14) Then
                        TopListLabel222.Content = "UserID/Names"
                        TopListLabel232.Content = RecordStore.CurrentUsers_UserNames(mainCount) & "_:_)" & RecordStore.CurrentUsers_UserIds(mainCount)
                        TopListLabel24.Content = RecordStore.CurrentUsers_RealNames(mainCount)
                        TopListLabel252.Content = ScoreHelpers.FormatPlainNumber(recordings(14))
                        Exit For
                    End If
                Next
                ' Stored-user fallback for rank fifteen.
                If CStr(TopListLabel232.Content) = String.Empty Then
                    For mainCount = 0 To 1000
                        If RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount) = usernames(14) Then
                            TopListLabel222.Content = "UserID/Names"
                            TopListLabel232.Content = RecordStore.StoredUsers_UserNames(mainCount) & "_:_)" & RecordStore.StoredUsers_UserIds(mainCount)
                            TopListLabel24.Content = String.Empty
                            TopListLabel252.Content = ScoreHelpers.FormatPlainNumber(recordings(14))
                            Exit For
                        End If
                    Next
                End If
                ' Unactivated-user fallback for rank fifteen.
                If CStr(TopListLabel232.Content) = String.Empty Then
                    For mainCount = 0 To RecordStore.UnactivatedUsers_Count
                        If RecordStore.UnactivatedUsers_UserNames(mainCount) = usernames(14) Then
                            TopListLabel222.Content = "UserID/Names"
                            TopListLabel232.Content = RecordStore.UnactivatedUsers_UserNames(mainCount)
                            TopListLabel24.Content = RecordStore.UnactivatedUsers_RealNames(mainCount)
                            TopListLabel252.Content = ScoreHelpers.FormatPlainNumber(recordings(14))
                            Exit For
                        End If
                    Next
                End If
                ' Archived fallback for rank fifteen.
                If CStr(TopListLabel232.Content) = String.Empty Then
                    For mainCount = 0 To 250
                        If RecordStore.ArchivedUsers_UserNames(mainCount) = usernames(14) Then
                            TopListLabel222.Content = "UserID/Names"
                            TopListLabel232.Content = RecordStore.ArchivedUsers_UserNames(mainCount)
                            TopListLabel24.Content = String.Empty
                            TopListLabel252.Content = ScoreHelpers.FormatPlainNumber(recordings(14))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' No fifteenth entry, so the last row is cleared.
                TopListLabel222.Content = String.Empty
                TopListLabel232.Content = String.Empty
                TopListLabel24.Content = String.Empty
                TopListLabel252.Content = String.Empty
            End If
        Catch ex As Exception
            ' Any exception from gathering, sorting or lookups ends here. It is written to the
            ' error log as its message and its full text, joined by the same separator used in
            ' user keys. Nothing is rethrown, so the caller sees a normal return, possibly with
            ' only some rows updated.
            ScoreHelpers.WriteErrorLog("Error loading recordings from database: " & ex.Message & "_:_)" & ex.ToString())
        Finally
            mainCount = Nothing
            usernames(3000) = Nothing
            recordings(3000) = Nothing
        End Try
    End Sub
End Class
