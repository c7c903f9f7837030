' Fills a 15-row ranking panel from two player tables held in fields. The main table has names,
' team names and points, and the 64 table has names and points only. PopulateTopLists2 copies
' every non-empty entry of both tables into one pair of name and point arrays, then sorts them
' together by points using a comparer from LegacyRecordTables. It takes the first 15 sorted names
' and looks each one up again, main table first and 64 table second, to fill that row's rank,
' name, team and points labels; a blank sorted slot clears the row. Failures are only written to
' the error log.
Imports System.Threading
Imports AutoUpdaterDotNET
Imports MySql.Data.MySqlClient
Imports Ionic.Zip
Imports System.Drawing
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Media.Animation

Partial Public NotInheritable Class User_TopLists
    Inherits System.Windows.Controls.UserControl

#Region " Top Listák "

    ''' <summary>
    ''' The two player tables PopulateTopLists2 ranks: names, team names and points, 0 to 500 in
    ''' the main table and 0 to 250 in the 64 table. Nothing in these files fills them, so the
    ''' panel lists no one until they are.
    ''' </summary>
    Dim TOP20_jatekosok(500) As String
    ''' <summary>
    ''' Team name for each main-table player, index-aligned with TOP20_jatekosok: slot i holds the
    ''' team of the player in slot i. It is read only when a ranked name is matched in the main
    ''' table.
    ''' </summary>
    Dim TOP20_csapatnevek(500) As String
    ''' <summary>
    ''' Points for the main table, aligned the same way. They become the sort keys of merged slots 0
    ''' to 500, and they are the values shown, through ScoreHelpers.FormatNumber, for rows matched
    ''' here.
    ''' </summary>
    Dim TOP20_k1pont(500) As Long
    ''' <summary>
    ''' Names of the 64 table. It has no team array, so a row filled from it shows a fixed caption
    ''' in the team column instead of a team.
    ''' </summary>
    Dim TOP20_jatekosok_64(250) As String
    ''' <summary>
    ''' Points for the 64 table, aligned with TOP20_jatekosok_64 by index; they become the sort keys
    ''' of merged slots 501 to 751.
    ''' </summary>
    Dim TOP20_k1pont_64(250) As Long

    ''' <summary>
    ''' A run that no exception ends early writes all four labels of each of the 15 rows, either
    ''' with a player's data or with empty text, so no row from an earlier call is left showing. It
    ''' reads the five fields above and assigns none of them.
    ''' </summary>
    Private Sub PopulateTopLists2()
        ' Both cultures of the current thread are set to hu-HU with user overrides on, so
        ' culture-aware formatting that runs later on this thread follows Hungarian rules. The old
        ' cultures are not put back, so these settings stay on the thread after the method
        ' returns.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("hu-HU", True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("hu-HU", True)

        Dim szamlalo As Integer = 0

        ' Both arrays hold 3001 slots, but only indices 0 to 751 are ever filled. The other 2249
        ' keep Nothing and 0 and still take part in the sort. The two arrays must stay the same
        ' length and index-aligned, since the sort pairs them slot by slot.
        Dim felhasznalonevek(3000) As String
        Dim top20k1_64_elok(3000) As Long

        Try
            ' Main-table entry i goes to merged slot i. VB's = treats Nothing as equal to
            ' String.Empty, so both unset and empty names are skipped, and their merged slot keeps
            ' Nothing with key 0. Because each slot position is fixed, names and points stay
            ' paired.
            For szamlalo = 0 To 500
                If Not TOP20_jatekosok(szamlalo) = String.Empty Then
                    felhasznalonevek(szamlalo) = TOP20_jatekosok(szamlalo)
                    top20k1_64_elok(szamlalo) = TOP20_k1pont(szamlalo)
                End If
            Next

            ' 64-table entry i goes to merged slot 501 + i, so its 251 entries take slots 501 to
            ' 751 and never overlap the main table's 0 to 500. For example, 64 index 0 lands in
            ' slot 501 and index 250 in slot 751. Blank names are skipped as above.
            For szamlalo = 0 To 250
                If Not TOP20_jatekosok_64(szamlalo) = String.Empty Then
                    felhasznalonevek(501 + szamlalo) = TOP20_jatekosok_64(szamlalo)
                    top20k1_64_elok(501 + szamlalo) = TOP20_k1pont_64(szamlalo)
                End If
            Next

            ' Sorting with a keys array and an items array reorders both by the keys, so each name
            ' moves with its points; direction and ties come from the comparer, and the sort is
            ' not stable, so equal points may come out in either order. Blank slots take part with
            ' key 0. Example: main slot 4 "A" with 120 and 64 slot 0 "B" with 300 sit at slots 4
            ' and 501 beforehand; which one comes first afterwards depends only on how the
            ' comparer orders 120 and 300.
            Array.Sort(top20k1_64_elok, felhasznalonevek, New LegacyRecordTables.ReverseCaseInsensitiveComparer())

            ' Rank 1 reads sorted slot 0, with TopListLabel412 as rank, TopListLabel42 as name,
            ' TopListLabel433 as team and TopListLabel443 as points. The name label is emptied
            ' first because the test before the 64-table search reads it as a found flag. A name
            ' left over from an earlier call would otherwise skip that search and leave the old
            ' row showing.
            If Not felhasznalonevek(0) = String.Empty Then
                TopListLabel42.Content = String.Empty

                ' Only the name survives the sort in a usable form, so team and points are fetched
                ' by matching the name again. The first match wins. If a name occurs twice, or in
                ' both tables, the row shows the first main-table entry: with "A" at 50 in main
                ' slot 2 and at 400 in 64 slot 7, rank 1 shows 50 and A's team even if the 400
                ' entry sorted there.
                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(0) Then

                        TopListLabel412.Content = "1."
                        TopListLabel42.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel433.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel443.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                ' True only when the main table had no match. CStr of empty or Nothing content
                ' equals String.Empty, so a label that was never set also counts as not found.
                ' Every non-blank sorted name was copied from one of the two tables, so one of the
                ' two searches matches it.
                If CStr(TopListLabel42.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(0) Then

                            TopListLabel412.Content = "1."
                            TopListLabel42.Content = TOP20_jatekosok_64(szamlalo)
                            ' The 64 table has no team names, so this fixed caption fills the team
                            ' column and marks the row as coming from that table.
                            TopListLabel433.Content = "64 - as jelenlegi tábla"
                            TopListLabel443.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                ' A blank sorted slot means there is no player for this rank, so all four labels
                ' are emptied rather than left holding a row from an earlier call.
                TopListLabel412.Content = String.Empty
                TopListLabel42.Content = String.Empty
                TopListLabel433.Content = String.Empty
                TopListLabel443.Content = String.Empty
            End If

            ' Rank 2 reads sorted slot 1 and follows the rank-1 steps. TopListLabel493 holds the
            ' rank, TopListLabel50 the name and found flag, TopListLabel51 the team and
            ' top20_v2t4_f the points.
            If Not felhasznalonevek(1) = String.Empty Then
                TopListLabel50.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(1) Then

                        TopListLabel493.Content = "2."
                        TopListLabel50.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel51.Content = TOP20_csapatnevek(szamlalo)
                        top20_v2t4_f.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                ' As for rank 1, an empty name label here means the main-table search missed, so
                ' the 64 table is searched instead.
                If CStr(TopListLabel50.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(1) Then

                            TopListLabel493.Content = "2."
                            TopListLabel50.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel51.Content = "64 - as jelenlegi tábla"
                            top20_v2t4_f.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel493.Content = String.Empty
                TopListLabel50.Content = String.Empty
                TopListLabel51.Content = String.Empty
                top20_v2t4_f.Content = String.Empty
            End If

            ' Rank 3 reads sorted slot 2, with TopListLabel53 as rank, TopListLabel54 as name and
            ' found flag, TopListLabel553 as team and TopListLabel56 as points.
            If Not felhasznalonevek(2) = String.Empty Then
                TopListLabel54.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(2) Then

                        TopListLabel53.Content = "3."
                        TopListLabel54.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel553.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel56.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel54.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(2) Then

                            TopListLabel53.Content = "3."
                            TopListLabel54.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel553.Content = "64 - as jelenlegi tábla"
                            TopListLabel56.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel53.Content = String.Empty
                TopListLabel54.Content = String.Empty
                TopListLabel553.Content = String.Empty
                TopListLabel56.Content = String.Empty
            End If

            ' Rank 4 reads sorted slot 3, with TopListLabel572 as rank, TopListLabel582 as name
            ' and found flag, TopListLabel592 as team and TopListLabel602 as points.
            If Not felhasznalonevek(3) = String.Empty Then
                TopListLabel582.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(3) Then

                        TopListLabel572.Content = "4."
                        TopListLabel582.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel592.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel602.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel582.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(3) Then

                            TopListLabel572.Content = "4."
                            TopListLabel582.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel592.Content = "64 - as jelenlegi tábla"
                            TopListLabel602.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel572.Content = String.Empty
                TopListLabel582.Content = String.Empty
                TopListLabel592.Content = String.Empty
                TopListLabel602.Content = String.Empty
            End If

            ' Rank 5 reads sorted slot 4, with TopListLabel612 as rank, TopListLabel622 as name
            ' and found flag, TopListLabel63 as team and TopListLabel642 as points.
            If Not felhasznalonevek(4) = String.Empty Then
                TopListLabel622.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(4) Then

                        TopListLabel612.Content = "5."
                        TopListLabel622.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel63.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel642.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel622.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(4) Then

                            TopListLabel612.Content = "5."
                            TopListLabel622.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel63.Content = "64 - as jelenlegi tábla"
                            TopListLabel642.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel612.Content = String.Empty
                TopListLabel622.Content = String.Empty
                TopListLabel63.Content = String.Empty
                TopListLabel642.Content = String.Empty
            End If

            ' Rank 6 reads sorted slot 5, with top20_v6t1_f as rank, TopListLabel66 as name and
            ' found flag, TopListLabel67 as team and TopListLabel682 as points.
            If Not felhasznalonevek(5) = String.Empty Then
                TopListLabel66.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(5) Then

                        top20_v6t1_f.Content = "6."
                        TopListLabel66.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel67.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel682.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                ' The fallback runs only while TopListLabel66 is still empty, so a row matched in
                ' the main table is never overwritten by a same-name 64-table entry.
                If CStr(TopListLabel66.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(5) Then

                            top20_v6t1_f.Content = "6."
                            TopListLabel66.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel67.Content = "64 - as jelenlegi tábla"
                            TopListLabel682.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else
                ' The clear also covers the rank label top20_v6t1_f, so an unused row shows no
                ' number.
                top20_v6t1_f.Content = String.Empty
                TopListLabel66.Content = String.Empty
                TopListLabel67.Content = String.Empty
                TopListLabel682.Content = String.Empty
            End If

            ' Rank 7 reads sorted slot 6, with TopListLabel693 as rank, TopListLabel703 as name
            ' and found flag, top20_v7t3_f as team and TopListLabel723 as points.
            If Not felhasznalonevek(6) = String.Empty Then
                TopListLabel703.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(6) Then

                        TopListLabel693.Content = "7."
                        TopListLabel703.Content = TOP20_jatekosok(szamlalo)
                        top20_v7t3_f.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel723.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel703.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(6) Then

                            TopListLabel693.Content = "7."
                            TopListLabel703.Content = TOP20_jatekosok_64(szamlalo)
                            top20_v7t3_f.Content = "64 - as jelenlegi tábla"
                            TopListLabel723.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else
                TopListLabel693.Content = String.Empty
                TopListLabel703.Content = String.Empty
                top20_v7t3_f.Content = String.Empty
                TopListLabel723.Content = String.Empty
            End If

            ' Rank 8 reads sorted slot 7, with TopListLabel732 as rank, TopListLabel743 as name
            ' and found flag, top20_v8t3_f as team and TopListLabel763 as points.
            If Not felhasznalonevek(7) = String.Empty Then
                TopListLabel743.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(7) Then

                        TopListLabel732.Content = "8."
                        TopListLabel743.Content = TOP20_jatekosok(szamlalo)
                        top20_v8t3_f.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel763.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel743.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(7) Then

                            TopListLabel732.Content = "8."
                            TopListLabel743.Content = TOP20_jatekosok_64(szamlalo)
                            top20_v8t3_f.Content = "64 - as jelenlegi tábla"
                            TopListLabel763.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel732.Content = String.Empty
                TopListLabel743.Content = String.Empty
                top20_v8t3_f.Content = String.Empty
                TopListLabel763.Content = String.Empty
            End If

            ' Rank 9 reads sorted slot 8. Here top20_v9t2_f holds the name and serves as the found
            ' flag, with TopListLabel772 as rank, TopListLabel792 as team and TopListLabel803 as
            ' points.
            If Not felhasznalonevek(8) = String.Empty Then
                top20_v9t2_f.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(8) Then

                        TopListLabel772.Content = "9."
                        top20_v9t2_f.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel792.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel803.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                ' This test must read the same label that receives the name in both searches. If
                ' another label took the name, the fallback would run, or be skipped, regardless
                ' of the match.
                If CStr(top20_v9t2_f.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(8) Then

                            TopListLabel772.Content = "9."
                            top20_v9t2_f.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel792.Content = "64 - as jelenlegi tábla"
                            TopListLabel803.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel772.Content = String.Empty
                top20_v9t2_f.Content = String.Empty
                TopListLabel792.Content = String.Empty
                TopListLabel803.Content = String.Empty
            End If

            ' Rank 10 reads sorted slot 9, with TopListLabel812 as rank, TopListLabel82 as name
            ' and found flag, TopListLabel832 as team and TopListLabel84 as points.
            If Not felhasznalonevek(9) = String.Empty Then
                TopListLabel82.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(9) Then

                        ' The rank text is written only together with a matched name, so the rank
                        ' and name labels are always filled or emptied as a pair.
                        TopListLabel812.Content = "10."
                        TopListLabel82.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel832.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel84.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel82.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(9) Then

                            TopListLabel812.Content = "10."
                            TopListLabel82.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel832.Content = "64 - as jelenlegi tábla"
                            TopListLabel84.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel812.Content = String.Empty
                TopListLabel82.Content = String.Empty
                TopListLabel832.Content = String.Empty
                TopListLabel84.Content = String.Empty
            End If

            ' Rank 11 reads sorted slot 10, with TopListLabel852 as rank, TopListLabel86 as name
            ' and found flag, TopListLabel872 as team and TopListLabel88 as points.
            If Not felhasznalonevek(10) = String.Empty Then
                TopListLabel86.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(10) Then

                        TopListLabel852.Content = "11."
                        TopListLabel86.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel872.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel88.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel86.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(10) Then

                            TopListLabel852.Content = "11."
                            TopListLabel86.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel872.Content = "64 - as jelenlegi tábla"
                            TopListLabel88.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel852.Content = String.Empty
                TopListLabel86.Content = String.Empty
                TopListLabel872.Content = String.Empty
                TopListLabel88.Content = String.Empty
            End If

            ' Rank 12 reads sorted slot 11, with top20_v12t1_f as rank, TopListLabel023 as name
            ' and found flag, TopListLabel032 as team and top20_v12t4_f as points.
            If Not felhasznalonevek(11) = String.Empty Then
                TopListLabel023.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(11) Then

                        top20_v12t1_f.Content = "12."
                        TopListLabel023.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel032.Content = TOP20_csapatnevek(szamlalo)
                        top20_v12t4_f.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel023.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(11) Then

                            top20_v12t1_f.Content = "12."
                            TopListLabel023.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel032.Content = "64 - as jelenlegi tábla"
                            top20_v12t4_f.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                top20_v12t1_f.Content = String.Empty
                TopListLabel023.Content = String.Empty
                TopListLabel032.Content = String.Empty
                top20_v12t4_f.Content = String.Empty
            End If

            ' Rank 13 reads sorted slot 12, with TopListLabel053 as rank, TopListLabel062 as name
            ' and found flag, top20_v13t3_f as team and TopListLabel082 as points.
            If Not felhasznalonevek(12) = String.Empty Then
                TopListLabel062.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(12) Then

                        TopListLabel053.Content = "13."
                        TopListLabel062.Content = TOP20_jatekosok(szamlalo)
                        top20_v13t3_f.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel082.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel062.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(12) Then

                            TopListLabel053.Content = "13."
                            TopListLabel062.Content = TOP20_jatekosok_64(szamlalo)
                            top20_v13t3_f.Content = "64 - as jelenlegi tábla"
                            TopListLabel082.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel053.Content = String.Empty
                TopListLabel062.Content = String.Empty
                top20_v13t3_f.Content = String.Empty
                TopListLabel082.Content = String.Empty
            End If

            ' Rank 14 reads sorted slot 13, with TopListLabel092 as rank, TopListLabel10 as name
            ' and found flag, TopListLabel11 as team and TopListLabel12 as points.
            If Not felhasznalonevek(13) = String.Empty Then
                TopListLabel10.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(13) Then

                        TopListLabel092.Content = "14."
                        TopListLabel10.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel11.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel12.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel10.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(13) Then

                            TopListLabel092.Content = "14."
                            TopListLabel10.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel11.Content = "64 - as jelenlegi tábla"
                            TopListLabel12.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel092.Content = String.Empty
                TopListLabel10.Content = String.Empty
                TopListLabel11.Content = String.Empty
                TopListLabel12.Content = String.Empty
            End If

            ' Rank 15 reads sorted slot 14 and is the last row shown; sorted slots from 15 onward
            ' are never displayed. Its labels are TopListLabel13 as rank, TopListLabel143 as name
            ' and found flag, TopListLabel153 as team and TopListLabel16 as points.
            If Not felhasznalonevek(14) = String.Empty Then
                TopListLabel143.Content = String.Empty

                For szamlalo = 0 To 500
                    If TOP20_jatekosok(szamlalo) = felhasznalonevek(14) Then

                        TopListLabel13.Content = "15."
                        TopListLabel143.Content = TOP20_jatekosok(szamlalo)
                        TopListLabel153.Content = TOP20_csapatnevek(szamlalo)
                        TopListLabel16.Content = ScoreHelpers.FormatNumber(TOP20_k1pont(szamlalo))
                        Exit For
                    End If
                Next

                If CStr(TopListLabel143.Content) = String.Empty Then
                    For szamlalo = 0 To 250
                        If TOP20_jatekosok_64(szamlalo) = felhasznalonevek(14) Then

                            TopListLabel13.Content = "15."
                            TopListLabel143.Content = TOP20_jatekosok_64(szamlalo)
                            TopListLabel153.Content = "64 - as jelenlegi tábla"
                            TopListLabel16.Content = ScoreHelpers.FormatNumber(TOP20_k1pont_64(szamlalo))
                            Exit For
                        End If
                    Next
                End If
            Else

                TopListLabel13.Content = String.Empty
                TopListLabel143.Content = String.Empty
                TopListLabel153.Content = String.Empty
                TopListLabel16.Content = String.Empty
            End If
        Catch ex As Exception
            ' An exception anywhere in the copy, sort or label writes ends up here and is only
            ' logged, with its message and full ToString text. It is not rethrown, so rows written
            ' before the failure keep their new text while later rows keep what they showed
            ' before.
            WriteErrorLog("Hiba Történt! Hibaüzenet: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            szamlalo = 0

            felhasznalonevek(3000) = Nothing
            top20k1_64_elok(3000) = Nothing
        End Try
    End Sub

#End Region

End Class
