' Builds the fifteen-row top-wins table shown by this user control from two in-memory score lists.
' LoadTopLists3 copies every non-empty name and its running total from SlotScheduler's slot list,
' then its history list, into two paired local arrays. It sorts the filled part by total with a
' comparer from LegacyRecordTables, then handles ranks 1 to 15 one at a time. For each rank it
' resolves the name against RecordStore's members, then guests, then partners, then visitors, and
' writes rank, name, profile id and formatted total into that row's four labels; ranks with no
' entry are blanked. Any exception is logged and not passed on, so rows already written keep their
' new values.
Imports System.Net.Mail
Imports System.Threading
Imports System.Globalization
Imports System.Windows.Controls

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl

#Region "TOP LISTS"
    ''' <summary>
    ''' Sets label content directly, so it must run on the thread that owns these WPF labels; from
    ''' any other thread WPF throws, and that exception ends up in the Catch and is only logged. The
    ''' work arrays are rebuilt on every call, so the only state that lasts from one call to the
    ''' next is the label content and the thread culture set below.
    ''' </summary>
    Private Sub LoadTopLists3()

        ' The culture is set on the calling thread and stays set after the method returns, because
        ' nothing restores it. Any formatting this thread does later that reads the current
        ' culture, including during this call, follows en-US rules and not the machine's. Passing
        ' True lets the user's own overrides of that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        ' The UI culture controls resource lookups on this thread; setting it to the same culture
        ' keeps both settings in agreement.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        ' cnt indexes whichever source list is being read, and it is reused as the loop variable
        ' in every lookup further down.
        Dim cnt As Integer = 0
        ' cnt2 is the write position in arr; it restarts at 0 for each name that is added.
        Dim cnt2 As Integer = 0
        ' VB array bounds are inclusive, so each array holds 12001 entries. At most 1001 slot
        ' entries plus 10001 history entries, 11002 in all, can be added, which always fits.
        ' Unused elements keep Nothing as name and 0 as total, and are left out of the sort.
        Dim arr(12000) As String
        ' arr2(i) holds the running total for the name in arr(i). The pair stays aligned because
        ' both values are written at the same index and the sort moves them together.
        Dim arr2(12000) As Long

        ' One Try covers the whole fill, the sort and all fifteen rows. A failure at any step
        ' therefore stops every later step for this call.
        Try

            'Top Wins
            'توب الفائزين
            For cnt = 0 To 1000
                ' VB treats a Nothing string as equal to String.Empty, so a Nothing slot name is
                ' skipped just like an empty one. The slot arrays are read at indexes 0 to 1000,
                ' so each needs at least 1001 elements. A shorter array throws into the Catch
                ' before any label has changed.
                If SlotScheduler.SlotNames(cnt) <> String.Empty Then
                    cnt2 = 0
                    ' Each name scans arr from index 0 up to the first unused element, so entries
                    ' fill consecutive positions in the order they are found. With k entries
                    ' already stored, the scan takes k + 1 steps. For example, after P at 0 and Q
                    ' at 1, the next name stops at cnt2 = 2.
                    Do While cnt2 <= 12000
                        ' The unused test relies on the same rule that Nothing equals empty. Every
                        ' stored name is non-empty, so an element that has been filled is never
                        ' chosen again.
                        If arr(cnt2) = String.Empty Then
                            arr(cnt2) = SlotScheduler.SlotNames(cnt)
                            ' Name and total go to the same cnt2, and that shared index is what
                            ' the paired sort later depends on.
                            arr2(cnt2) = SlotScheduler.SlotRunningTotals(cnt)

                            ' Leaving the scan right after the write stores each source entry
                            ' exactly once.
                            Exit Do
                        End If
                        cnt2 += 1
                    Loop

                End If
            Next
            ' History entries go after every slot entry. A name that appears in both the slot list
            ' and the history list is stored twice, each copy with its own total. Nothing merges
            ' the two, so that name can take two ranks. The history arrays are read at indexes 0
            ' to 10000 and need at least 10001 elements.
            For cnt = 0 To 10000
                If SlotScheduler.HistoryKeys(cnt) <> String.Empty Then
                    cnt2 = 0
                    Do While cnt2 <= 12000
                        If arr(cnt2) = String.Empty Then
                            ' A history key is stored as the display name and is matched against
                            ' full names below in the same way as a slot name.
                            arr(cnt2) = SlotScheduler.HistoryKeys(cnt)
                            arr2(cnt2) = SlotScheduler.HistoryRunningTotals(cnt)

                            Exit Do
                        End If
                        cnt2 += 1
                    Loop
                End If
            Next


            ' Array.Sort with a keys array and an items array compares only the keys, here the
            ' boxed Long totals in arr2, and moves arr in step with them. The ranks written below
            ' follow whatever order this comparer gives those totals. Worked example: slot P with
            ' 500 sits at arr(0) and history Q with 900 at arr(1). IndexOf then finds Nothing at
            ' index 2, so the sort covers two elements. With no entries at all, IndexOf returns 0,
            ' the sort covers nothing, and every row below is blanked.
            Dim myComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer()
            ' Totals and names are sorted together over the filled elements at the front only, so
            ' unused ones stay after every real entry. Array.Sort is not stable, so names with
            ' equal totals can come out in any order.
            Array.Sort(arr2, arr, 0, Array.IndexOf(Of String)(arr, Nothing), myComparer)

            ' Row 1 is cleared when the top entry has no name. When it has one, only the name label
            ' is cleared first. The fallback checks below read the name label, so that label must be
            ' empty on entry for guests, partners and visitors to be searched. A name found in no
            ' list leaves the name blank and the other labels as they were.
            If arr(0) <> String.Empty Then
                GetTopListLabel60().Content = String.Empty
                ' MemberCount is used as the last index read, not as a count. The loop runs
                ' MemberCount + 1 times, so the member arrays need an element at index
                ' MemberCount. A zero still reads index 0, and a negative value skips the member
                ' search entirely.
                For cnt = 0 To RecordStore.MemberCount
                    ' A member matches only when first name, one space and last name together
                    ' equal the ranked name; first name P and last name Q give P Q. A member with
                    ' an empty last name produces a trailing space, so the ranked name would need
                    ' that space too.
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(0) Then
                        ' Members are searched first. When a member shares a name with a guest,
                        ' partner or visitor, the member's row and profile id are the ones shown.
                        GetTopListLabel59().Content = "1"
                        GetTopListLabel60().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetTopListLabel61().Content = RecordStore.MemberProfileIds(cnt)
                        ' The total is read from arr2 at the same index as the name, which the
                        ' paired sort kept aligned with arr(0).
                        GetTopListLabel62().Content = ScoreHelpers.FormatNumber(arr2(0))
                        ' The loop stops at the first matching member, so when two members share a
                        ' full name, the lower index wins.
                        Exit For
                    End If
                Next

                ' Reading the name label back is how the method learns that the member search
                ' found nothing. A match always writes a non-empty name there, because it equals
                ' the non-empty arr(0). Nothing content also passes this test, since CStr of
                ' Nothing compares equal to String.Empty.
                If CStr(GetTopListLabel60().Content) = String.Empty Then
                    ' Guests are read at fixed indexes 0 to 1000, so the guest arrays need at
                    ' least 1001 elements. Their names are built from first and last name just
                    ' like member names.
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(0) Then
                            GetTopListLabel59().Content = "1"
                            GetTopListLabel60().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            ' Guests have no profile id. The id label is blanked on a match so
                            ' that an id from an earlier call is not left next to a guest's name.
                            GetTopListLabel61().Content = String.Empty
                            GetTopListLabel62().Content = ScoreHelpers.FormatNumber(arr2(0))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetTopListLabel60().Content) = String.Empty Then
                    ' Partners are matched on one stored name instead of first plus last name.
                    ' PartnerCount is again treated as the last index read, so a value of 0 still
                    ' checks index 0.
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(0) Then
                            GetTopListLabel59().Content = "1"
                            GetTopListLabel60().Content = RecordStore.PartnerNames(cnt)
                            ' A partner's id goes to the same label as a member's id, so the id
                            ' column can hold either kind.
                            GetTopListLabel61().Content = RecordStore.PartnerProfileIds(cnt)
                            GetTopListLabel62().Content = ScoreHelpers.FormatNumber(arr2(0))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetTopListLabel60().Content) = String.Empty Then
                    ' Visitors are searched last, at fixed indexes 0 to 250. Like guests, they
                    ' carry no profile id.
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(0) Then
                            GetTopListLabel59().Content = "1"
                            GetTopListLabel60().Content = RecordStore.VisitorNames(cnt)
                            GetTopListLabel61().Content = String.Empty
                            GetTopListLabel62().Content = ScoreHelpers.FormatNumber(arr2(0))
                            Exit For
                        End If
                    Next
                End If

            Else
                ' An empty or Nothing name at this rank clears all four labels. This is the only
                ' place a whole row is reset.
                GetTopListLabel59().Content = String.Empty
                GetTopListLabel60().Content = String.Empty
                GetTopListLabel61().Content = String.Empty
                GetTopListLabel62().Content = String.Empty
            End If

            ' Rank 2 runs the same four-step lookup as rank 1, using arr(1) and arr2(1), and
            ' writes rank, name, id and total to labels 67, 68, 69 and 70. Ranks 3 to 15 follow
            ' the same pattern; only the array index, the rank text and the four labels change.
            If arr(1) <> String.Empty Then
                GetTopListLabel68().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(1) Then
                        GetTopListLabel67().Content = "2"
                        GetTopListLabel68().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetTopListLabel69().Content = RecordStore.MemberProfileIds(cnt)
                        GetTopListLabel70().Content = ScoreHelpers.FormatNumber(arr2(1))
                        Exit For
                    End If
                Next
                ' Example: arr(1) is P Q and no member has that full name, so label 68 is still
                ' empty at this point and the guests are searched. If guest 7 is P Q, rank 2 shows
                ' 2, P Q, an empty id and the formatted arr2(1).
                If CStr(GetTopListLabel68().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(1) Then
                            GetTopListLabel67().Content = "2"
                            GetTopListLabel68().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetTopListLabel69().Content = String.Empty
                            GetTopListLabel70().Content = ScoreHelpers.FormatNumber(arr2(1))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetTopListLabel68().Content) = String.Empty Then
                    ' If a guest had matched, label 68 would no longer be empty and this partner
                    ' search would be skipped. A partner who shares a guest's name is therefore
                    ' never the one shown at this rank.
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(1) Then
                            GetTopListLabel67().Content = "2"
                            GetTopListLabel68().Content = RecordStore.PartnerNames(cnt)
                            GetTopListLabel69().Content = RecordStore.PartnerProfileIds(cnt)
                            GetTopListLabel70().Content = ScoreHelpers.FormatNumber(arr2(1))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetTopListLabel68().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(1) Then
                            GetTopListLabel67().Content = "2"
                            GetTopListLabel68().Content = RecordStore.VisitorNames(cnt)
                            GetTopListLabel69().Content = String.Empty
                            GetTopListLabel70().Content = ScoreHelpers.FormatNumber(arr2(1))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Filled elements sit at the front of arr, so an empty arr(1) means fewer than two
                ' names were collected, and the second row is blanked.
                GetTopListLabel67().Content = String.Empty
                GetTopListLabel68().Content = String.Empty
                GetTopListLabel69().Content = String.Empty
                GetTopListLabel70().Content = String.Empty
            End If

            ' Rank 3 writes rank, name, id and total to labels 71, 72, 73 and 74. Label 72 is the
            ' one cleared here and read back before each fallback.
            If arr(2) <> String.Empty Then
                GetTopListLabel72().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(2) Then
                        GetTopListLabel71().Content = "3"
                        GetTopListLabel72().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetTopListLabel73().Content = RecordStore.MemberProfileIds(cnt)
                        GetTopListLabel74().Content = ScoreHelpers.FormatNumber(arr2(2))
                        Exit For
                    End If
                Next
                ' Because every fallback tests label 72 again, at most one of the four searches
                ' writes this row.
                If CStr(GetTopListLabel72().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(2) Then
                            GetTopListLabel71().Content = "3"
                            GetTopListLabel72().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetTopListLabel73().Content = String.Empty
                            GetTopListLabel74().Content = ScoreHelpers.FormatNumber(arr2(2))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetTopListLabel72().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(2) Then
                            GetTopListLabel71().Content = "3"
                            GetTopListLabel72().Content = RecordStore.PartnerNames(cnt)
                            GetTopListLabel73().Content = RecordStore.PartnerProfileIds(cnt)
                            GetTopListLabel74().Content = ScoreHelpers.FormatNumber(arr2(2))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetTopListLabel72().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(2) Then
                            GetTopListLabel71().Content = "3"
                            GetTopListLabel72().Content = RecordStore.VisitorNames(cnt)
                            GetTopListLabel73().Content = String.Empty
                            GetTopListLabel74().Content = ScoreHelpers.FormatNumber(arr2(2))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' With fewer than three names collected, the third row is blanked.
                GetTopListLabel71().Content = String.Empty
                GetTopListLabel72().Content = String.Empty
                GetTopListLabel73().Content = String.Empty
                GetTopListLabel74().Content = String.Empty
            End If

            ' From rank 4 on, each row uses the GetLabel accessors in groups of four: rank n
            ' writes labels 4n - 14 to 4n - 11, and its name label is 4n - 13. For rank 4 that
            ' gives labels 2 to 5, with label 3 as the name.
            If arr(3) <> String.Empty Then
                GetLabel3().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(3) Then
                        ' The rank text is a fixed string in each block and is not derived from
                        ' the array index, so moving a block to another rank means changing this
                        ' text as well.
                        GetLabel2().Content = "4"
                        GetLabel3().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel4().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel5().Content = ScoreHelpers.FormatNumber(arr2(3))
                        Exit For
                    End If
                Next
                ' Only label 3 is tested before each fallback. Labels 2, 4 and 5 are never read
                ' back, so their old content cannot stop a search from running.
                If CStr(GetLabel3().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(3) Then
                            GetLabel2().Content = "4"
                            GetLabel3().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel4().Content = String.Empty
                            GetLabel5().Content = ScoreHelpers.FormatNumber(arr2(3))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel3().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(3) Then
                            GetLabel2().Content = "4"
                            GetLabel3().Content = RecordStore.PartnerNames(cnt)
                            GetLabel4().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel5().Content = ScoreHelpers.FormatNumber(arr2(3))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel3().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(3) Then
                            GetLabel2().Content = "4"
                            GetLabel3().Content = RecordStore.VisitorNames(cnt)
                            GetLabel4().Content = String.Empty
                            GetLabel5().Content = ScoreHelpers.FormatNumber(arr2(3))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel2().Content = String.Empty
                GetLabel3().Content = String.Empty
                GetLabel4().Content = String.Empty
                GetLabel5().Content = String.Empty
            End If

            ' Rank 5 reads arr(4) and uses labels 6 to 9. Each rank looks only at its own index,
            ' so a name stored once from the slot list and once from history appears at two ranks
            ' with its two totals, and both rows resolve to the same member.
            If arr(4) <> String.Empty Then
                GetLabel7().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(4) Then
                        GetLabel6().Content = "5"
                        GetLabel7().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel8().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel9().Content = ScoreHelpers.FormatNumber(arr2(4))
                        Exit For
                    End If
                Next
                ' Label 7 was cleared at the start of this block, so it is still empty here
                ' exactly when no member matched.
                If CStr(GetLabel7().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(4) Then
                            GetLabel6().Content = "5"
                            GetLabel7().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel8().Content = String.Empty
                            GetLabel9().Content = ScoreHelpers.FormatNumber(arr2(4))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel7().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(4) Then
                            GetLabel6().Content = "5"
                            GetLabel7().Content = RecordStore.PartnerNames(cnt)
                            GetLabel8().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel9().Content = ScoreHelpers.FormatNumber(arr2(4))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel7().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(4) Then
                            GetLabel6().Content = "5"
                            GetLabel7().Content = RecordStore.VisitorNames(cnt)
                            GetLabel8().Content = String.Empty
                            GetLabel9().Content = ScoreHelpers.FormatNumber(arr2(4))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel6().Content = String.Empty
                GetLabel7().Content = String.Empty
                GetLabel8().Content = String.Empty
                GetLabel9().Content = String.Empty
            End If

            ' Rank 6 uses labels 10 to 13. The lookup runs again for every rank, so each row can
            ' compare against up to MemberCount + 1 members, 1001 guests, PartnerCount + 1
            ' partners and 251 visitors.
            If arr(5) <> String.Empty Then
                GetLabel11().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(5) Then
                        GetLabel10().Content = "6"
                        GetLabel11().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel12().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel13().Content = ScoreHelpers.FormatNumber(arr2(5))
                        Exit For
                    End If
                Next
                If CStr(GetLabel11().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(5) Then
                            GetLabel10().Content = "6"
                            GetLabel11().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            ' Clearing label 12 on a guest match keeps an id from an earlier call,
                            ' possibly a member's id, from staying beside this guest's name.
                            GetLabel12().Content = String.Empty
                            GetLabel13().Content = ScoreHelpers.FormatNumber(arr2(5))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel11().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(5) Then
                            GetLabel10().Content = "6"
                            GetLabel11().Content = RecordStore.PartnerNames(cnt)
                            GetLabel12().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel13().Content = ScoreHelpers.FormatNumber(arr2(5))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel11().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(5) Then
                            GetLabel10().Content = "6"
                            GetLabel11().Content = RecordStore.VisitorNames(cnt)
                            GetLabel12().Content = String.Empty
                            GetLabel13().Content = ScoreHelpers.FormatNumber(arr2(5))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel10().Content = String.Empty
                GetLabel11().Content = String.Empty
                GetLabel12().Content = String.Empty
                GetLabel13().Content = String.Empty
            End If

            ' Rank 7 uses labels 14 to 17. When two guests, two partners or two visitors share the
            ' ranked name, the lower index in the first list that has it wins, because each loop
            ' stops at its first match.
            If arr(6) <> String.Empty Then
                GetLabel15().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(6) Then
                        GetLabel14().Content = "7"
                        GetLabel15().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel16().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel17().Content = ScoreHelpers.FormatNumber(arr2(6))
                        Exit For
                    End If
                Next

                If CStr(GetLabel15().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(6) Then
                            GetLabel14().Content = "7"
                            GetLabel15().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel16().Content = String.Empty
                            GetLabel17().Content = ScoreHelpers.FormatNumber(arr2(6))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel15().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(6) Then
                            GetLabel14().Content = "7"
                            GetLabel15().Content = RecordStore.PartnerNames(cnt)
                            GetLabel16().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel17().Content = ScoreHelpers.FormatNumber(arr2(6))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel15().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(6) Then
                            GetLabel14().Content = "7"
                            GetLabel15().Content = RecordStore.VisitorNames(cnt)
                            GetLabel16().Content = String.Empty
                            GetLabel17().Content = ScoreHelpers.FormatNumber(arr2(6))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel14().Content = String.Empty
                GetLabel15().Content = String.Empty
                GetLabel16().Content = String.Empty
                GetLabel17().Content = String.Empty
            End If

            ' Rank 8 uses labels 18 to 21. An empty arr(7) means fewer than eight names were
            ' collected, and in that case this row and every later row are blanked.
            If arr(7) <> String.Empty Then
                GetLabel19().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(7) Then
                        GetLabel18().Content = "8"
                        GetLabel19().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel20().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel21().Content = ScoreHelpers.FormatNumber(arr2(7))
                        Exit For
                    End If
                Next
                ' If a search here reads past the end of a RecordStore array, the exception skips
                ' this row's remaining steps and all later rows, and the Catch logs it.
                If CStr(GetLabel19().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(7) Then
                            GetLabel18().Content = "8"
                            GetLabel19().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel20().Content = String.Empty
                            GetLabel21().Content = ScoreHelpers.FormatNumber(arr2(7))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel19().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(7) Then
                            GetLabel18().Content = "8"
                            GetLabel19().Content = RecordStore.PartnerNames(cnt)
                            GetLabel20().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel21().Content = ScoreHelpers.FormatNumber(arr2(7))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel19().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(7) Then
                            GetLabel18().Content = "8"
                            GetLabel19().Content = RecordStore.VisitorNames(cnt)
                            GetLabel20().Content = String.Empty
                            GetLabel21().Content = ScoreHelpers.FormatNumber(arr2(7))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel18().Content = String.Empty
                GetLabel19().Content = String.Empty
                GetLabel20().Content = String.Empty
                GetLabel21().Content = String.Empty
            End If

            ' Rank 9 uses labels 22 to 25. The Long total reaches label 25 only as the text
            ' returned by ScoreHelpers.FormatNumber for arr2(8).
            If arr(8) <> String.Empty Then
                GetLabel23().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(8) Then
                        GetLabel22().Content = "9"
                        GetLabel23().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel24().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel25().Content = ScoreHelpers.FormatNumber(arr2(8))
                        Exit For
                    End If
                Next
                If CStr(GetLabel23().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(8) Then
                            GetLabel22().Content = "9"
                            GetLabel23().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel24().Content = String.Empty
                            GetLabel25().Content = ScoreHelpers.FormatNumber(arr2(8))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel23().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(8) Then
                            GetLabel22().Content = "9"
                            GetLabel23().Content = RecordStore.PartnerNames(cnt)
                            GetLabel24().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel25().Content = ScoreHelpers.FormatNumber(arr2(8))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel23().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(8) Then
                            GetLabel22().Content = "9"
                            GetLabel23().Content = RecordStore.VisitorNames(cnt)
                            GetLabel24().Content = String.Empty
                            GetLabel25().Content = ScoreHelpers.FormatNumber(arr2(8))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel22().Content = String.Empty
                GetLabel23().Content = String.Empty
                GetLabel24().Content = String.Empty
                GetLabel25().Content = String.Empty
            End If

            ' Rank 10 uses labels 26 to 29, and its rank text is the two-character string 10.
            If arr(9) <> String.Empty Then
                GetLabel27().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(9) Then
                        GetLabel26().Content = "10"
                        GetLabel27().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel28().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel29().Content = ScoreHelpers.FormatNumber(arr2(9))
                        Exit For
                    End If
                Next
                If CStr(GetLabel27().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(9) Then
                            GetLabel26().Content = "10"
                            GetLabel27().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel28().Content = String.Empty
                            GetLabel29().Content = ScoreHelpers.FormatNumber(arr2(9))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel27().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(9) Then
                            GetLabel26().Content = "10"
                            GetLabel27().Content = RecordStore.PartnerNames(cnt)
                            GetLabel28().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel29().Content = ScoreHelpers.FormatNumber(arr2(9))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel27().Content) = String.Empty Then
                    ' All visitor slots from 0 to 250 are compared, including unused ones. A
                    ' Nothing visitor name compares equal to String.Empty, so it can never equal
                    ' the non-empty arr(9).
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(9) Then
                            GetLabel26().Content = "10"
                            GetLabel27().Content = RecordStore.VisitorNames(cnt)
                            GetLabel28().Content = String.Empty
                            GetLabel29().Content = ScoreHelpers.FormatNumber(arr2(9))
                            Exit For
                        End If
                    Next
                End If

            Else
                GetLabel26().Content = String.Empty
                GetLabel27().Content = String.Empty
                GetLabel28().Content = String.Empty
                GetLabel29().Content = String.Empty
            End If

            ' Rank 11 uses labels 30 to 33 and reads arr(10) and arr2(10).
            If arr(10) <> String.Empty Then
                GetLabel31().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(10) Then
                        GetLabel30().Content = "11"
                        GetLabel31().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel32().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel33().Content = ScoreHelpers.FormatNumber(arr2(10))
                        Exit For
                    End If
                Next
                If CStr(GetLabel31().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(10) Then
                            GetLabel30().Content = "11"
                            GetLabel31().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel32().Content = String.Empty
                            GetLabel33().Content = ScoreHelpers.FormatNumber(arr2(10))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel31().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(10) Then
                            GetLabel30().Content = "11"
                            GetLabel31().Content = RecordStore.PartnerNames(cnt)
                            GetLabel32().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel33().Content = ScoreHelpers.FormatNumber(arr2(10))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel31().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(10) Then
                            GetLabel30().Content = "11"
                            GetLabel31().Content = RecordStore.VisitorNames(cnt)
                            GetLabel32().Content = String.Empty
                            GetLabel33().Content = ScoreHelpers.FormatNumber(arr2(10))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel30().Content = String.Empty
                GetLabel31().Content = String.Empty
                GetLabel32().Content = String.Empty
                GetLabel33().Content = String.Empty
            End If

            ' Rank 12 uses labels 34 to 37 and reads arr(11) and arr2(11).
            If arr(11) <> String.Empty Then
                GetLabel35().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(11) Then
                        GetLabel34().Content = "12"
                        GetLabel35().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel36().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel37().Content = ScoreHelpers.FormatNumber(arr2(11))
                        Exit For
                    End If
                Next
                If CStr(GetLabel35().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(11) Then
                            GetLabel34().Content = "12"
                            GetLabel35().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel36().Content = String.Empty
                            GetLabel37().Content = ScoreHelpers.FormatNumber(arr2(11))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel35().Content) = String.Empty Then
                    ' A negative PartnerCount makes this loop run zero times, which leaves only
                    ' the visitor search as a fallback.
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(11) Then
                            GetLabel34().Content = "12"
                            GetLabel35().Content = RecordStore.PartnerNames(cnt)
                            GetLabel36().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel37().Content = ScoreHelpers.FormatNumber(arr2(11))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel35().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(11) Then
                            GetLabel34().Content = "12"
                            GetLabel35().Content = RecordStore.VisitorNames(cnt)
                            GetLabel36().Content = String.Empty
                            GetLabel37().Content = ScoreHelpers.FormatNumber(arr2(11))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel34().Content = String.Empty
                GetLabel35().Content = String.Empty
                GetLabel36().Content = String.Empty
                GetLabel37().Content = String.Empty
            End If

            ' Rank 13 uses labels 38 to 41 and reads arr(12) and arr2(12).
            If arr(12) <> String.Empty Then
                GetLabel39().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(12) Then
                        GetLabel38().Content = "13"
                        GetLabel39().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel40().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel41().Content = ScoreHelpers.FormatNumber(arr2(12))
                        Exit For
                    End If
                Next
                If CStr(GetLabel39().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(12) Then
                            GetLabel38().Content = "13"
                            GetLabel39().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel40().Content = String.Empty
                            GetLabel41().Content = ScoreHelpers.FormatNumber(arr2(12))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel39().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(12) Then
                            GetLabel38().Content = "13"
                            GetLabel39().Content = RecordStore.PartnerNames(cnt)
                            GetLabel40().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel41().Content = ScoreHelpers.FormatNumber(arr2(12))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel39().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(12) Then
                            GetLabel38().Content = "13"
                            GetLabel39().Content = RecordStore.VisitorNames(cnt)
                            GetLabel40().Content = String.Empty
                            GetLabel41().Content = ScoreHelpers.FormatNumber(arr2(12))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel38().Content = String.Empty
                GetLabel39().Content = String.Empty
                GetLabel40().Content = String.Empty
                GetLabel41().Content = String.Empty
            End If

            ' Rank 14 uses labels 42 to 45 and reads arr(13) and arr2(13).
            If arr(13) <> String.Empty Then
                GetLabel43().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(13) Then
                        GetLabel42().Content = "14"
                        GetLabel43().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel44().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel45().Content = ScoreHelpers.FormatNumber(arr2(13))
                        Exit For
                    End If
                Next
                If CStr(GetLabel43().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(13) Then
                            GetLabel42().Content = "14"
                            GetLabel43().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel44().Content = String.Empty
                            GetLabel45().Content = ScoreHelpers.FormatNumber(arr2(13))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel43().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(13) Then
                            GetLabel42().Content = "14"
                            GetLabel43().Content = RecordStore.PartnerNames(cnt)
                            GetLabel44().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel45().Content = ScoreHelpers.FormatNumber(arr2(13))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel43().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(13) Then
                            GetLabel42().Content = "14"
                            GetLabel43().Content = RecordStore.VisitorNames(cnt)
                            GetLabel44().Content = String.Empty
                            GetLabel45().Content = ScoreHelpers.FormatNumber(arr2(13))
                            Exit For
                        End If
                    Next
                End If
            Else
                GetLabel42().Content = String.Empty
                GetLabel43().Content = String.Empty
                GetLabel44().Content = String.Empty
                GetLabel45().Content = String.Empty
            End If

            ' Rank 15 is the last row written and uses labels 46 to 49. Entries sorted beyond
            ' arr(14) stay in the arrays but are never shown.
            If arr(14) <> String.Empty Then
                GetLabel47().Content = String.Empty
                For cnt = 0 To RecordStore.MemberCount
                    If RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt) = arr(14) Then
                        GetLabel46().Content = "15"
                        GetLabel47().Content = RecordStore.MemberFirstNames(cnt) & " " & RecordStore.MemberLastNames(cnt)
                        GetLabel48().Content = RecordStore.MemberProfileIds(cnt)
                        GetLabel49().Content = ScoreHelpers.FormatNumber(arr2(14))
                        Exit For
                    End If
                Next
                If CStr(GetLabel47().Content) = String.Empty Then
                    For cnt = 0 To 1000
                        If RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt) = arr(14) Then
                            GetLabel46().Content = "15"
                            GetLabel47().Content = RecordStore.GuestFirstNames(cnt) & " " & RecordStore.GuestLastNames(cnt)
                            GetLabel48().Content = String.Empty
                            GetLabel49().Content = ScoreHelpers.FormatNumber(arr2(14))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel47().Content) = String.Empty Then
                    For cnt = 0 To RecordStore.PartnerCount
                        If RecordStore.PartnerNames(cnt) = arr(14) Then
                            GetLabel46().Content = "15"
                            GetLabel47().Content = RecordStore.PartnerNames(cnt)
                            GetLabel48().Content = RecordStore.PartnerProfileIds(cnt)
                            GetLabel49().Content = ScoreHelpers.FormatNumber(arr2(14))
                            Exit For
                        End If
                    Next
                End If
                If CStr(GetLabel47().Content) = String.Empty Then
                    For cnt = 0 To 250
                        If RecordStore.VisitorNames(cnt) = arr(14) Then
                            GetLabel46().Content = "15"
                            GetLabel47().Content = RecordStore.VisitorNames(cnt)
                            GetLabel48().Content = String.Empty
                            GetLabel49().Content = ScoreHelpers.FormatNumber(arr2(14))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Clearing all four labels is what removes a fifteenth entry left over from an
                ' earlier call when fewer than fifteen names are collected now.
                GetLabel46().Content = String.Empty
                GetLabel47().Content = String.Empty
                GetLabel48().Content = String.Empty
                GetLabel49().Content = String.Empty
            End If

        Catch ex As Exception
            ' The exception is logged with its message and its full ToString, and it is not
            ' rethrown, so the caller sees a normal return. Rows written before the failure keep
            ' their new values, and later rows keep the values from the previous call.
            ScoreHelpers.WriteErrorLog("Problem in statistics:" & ex.Message & " " & ex.ToString)
        Finally
            cnt = Nothing
            cnt2 = Nothing
            arr(3000) = Nothing
            arr2(3000) = Nothing
        End Try
    End Sub
#End Region

End Class
