' Builds the ranking views of a user control from the shared tables in BatchProcessor and
' RecordStore. LoadEntries copies every named entry with a positive ItemCharges value into the two
' 251-slot fields, sorts them by score, fills the first ten rows and sets the page range of
' TopUsersScrollBar. ShowPage then reads those same sorted fields to show any ten-row page.
' ShowRankingByTotalsA and ShowRankingByTotalsB work alone on local 41-slot arrays: each sums four
' per-account values and shows the top fifteen. Every ranking method sets the thread culture first
' and sends any exception to ScoreHelpers.WriteErrorLog instead of letting it escape.
Imports System.Threading
Imports System.Windows
Imports System.Globalization
Imports System.Windows.Controls

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl
    ''' <summary>
    ''' Holds one combined text line per entry in 251 slots, indices 0 to 250, matching the source
    ''' loop in LoadEntries. Readers split it on "~" and put field 0 in a user name label and field
    ''' 2 in an avatar label. Slot n pairs with _entryScores(n), and the two-array sort in
    ''' LoadEntries keeps that pairing.
    ''' </summary>
    Dim _entryLines(250) As String
    ''' <summary>
    ''' Holds the score for the line in the same slot of _entryLines, copied from
    ''' BatchProcessor.ItemCharges. It is the sort key, so its order decides the rank each line
    ''' gets.
    ''' </summary>
    Dim _entryScores(250) As Long

    ''' <summary>
    ''' InitializeComponent creates the named labels and the scroll bar, so it must run before any
    ''' method here touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills the ten ranking rows for the page chosen in TopUsersScrollBar. It reads the arrays
    ''' that LoadEntries filled and sorted, so if that has not run, every slot is Nothing and all
    ''' rows stay blank.
    ''' </summary>
    Private Sub ShowPage()

        ' Sets both cultures on the current thread, so the change outlasts this method and applies
        ' to any later formatting on the same thread. The other three methods repeat the same two
        ' lines.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0
        Dim intRecordIndex As Integer = 0

        Dim arrTemp() As String = Nothing
        Dim intCount As Integer = 0

        Try

            ' Clears all forty labels first, so a page with fewer than ten entries leaves its
            ' lower rows blank instead of keeping the previous page's values. Row 1's points go to
            ' TopListLabel874, since there is no lbl_Points1 here.
            lbl_star1.Content = String.Empty
            lbl_Username1.Content = String.Empty
            lbl_Avatar1.Content = String.Empty
            TopListLabel874.Content = String.Empty
            lbl_star2.Content = String.Empty
            lbl_Username2.Content = String.Empty
            lbl_Avatar2.Content = String.Empty
            lbl_Points2.Content = String.Empty
            lbl_star3.Content = String.Empty
            lbl_Username3.Content = String.Empty
            lbl_Avatar3.Content = String.Empty
            lbl_Points3.Content = String.Empty
            lbl_star4.Content = String.Empty
            lbl_Username4.Content = String.Empty
            lbl_Avatar4.Content = String.Empty
            lbl_Points4.Content = String.Empty
            lbl_star5.Content = String.Empty
            lbl_Username5.Content = String.Empty
            lbl_Avatar5.Content = String.Empty
            lbl_Points5.Content = String.Empty
            lbl_star6.Content = String.Empty
            lbl_Username6.Content = String.Empty
            lbl_Avatar6.Content = String.Empty
            lbl_Points6.Content = String.Empty
            lbl_star7.Content = String.Empty
            lbl_Username7.Content = String.Empty
            lbl_Avatar7.Content = String.Empty
            lbl_Points7.Content = String.Empty
            lbl_star8.Content = String.Empty
            lbl_Username8.Content = String.Empty
            lbl_Avatar8.Content = String.Empty
            lbl_Points8.Content = String.Empty
            lbl_star9.Content = String.Empty
            lbl_Username9.Content = String.Empty
            lbl_Avatar9.Content = String.Empty
            lbl_Points9.Content = String.Empty
            lbl_star10.Content = String.Empty
            lbl_Username10.Content = String.Empty
            lbl_Avatar10.Content = String.Empty
            lbl_Points10.Content = String.Empty

            ' The page number maps to a start index of (page - 1) * 10, so page 3 starts at index
            ' 20 and shows ranks 21 to 30. A value below 1, or one up to 10 that is not whole, keeps
            ' the start at 0, which is the first page.
            If TopUsersScrollBar.Value = 1 Then
                intRecordIndex = 0
            ElseIf TopUsersScrollBar.Value = 2 Then
                intRecordIndex = 10
            ElseIf TopUsersScrollBar.Value = 3 Then
                intRecordIndex = 20
            ElseIf TopUsersScrollBar.Value = 4 Then
                intRecordIndex = 30
            ElseIf TopUsersScrollBar.Value = 5 Then
                intRecordIndex = 40
            ElseIf TopUsersScrollBar.Value = 6 Then
                intRecordIndex = 50
            ElseIf TopUsersScrollBar.Value = 7 Then
                intRecordIndex = 60
            ElseIf TopUsersScrollBar.Value = 8 Then
                intRecordIndex = 70
            ElseIf TopUsersScrollBar.Value = 9 Then
                intRecordIndex = 80
            ElseIf TopUsersScrollBar.Value = 10 Then
                intRecordIndex = 90
            ElseIf TopUsersScrollBar.Value > 10 Then
                ' TopUsersScrollBar.Value is a Double and is rounded when stored in the Integer. A
                ' value of 12 gives 110, while 11.5 gives 105, so a fractional value above 10
                ' starts the page between two multiples of ten.
                intRecordIndex = (TopUsersScrollBar.Value - 1) * 10
            End If

            ' intCount counts the filled entries placed so far and picks the row. It differs from
            ' i minus the start index whenever an empty slot has been skipped.
            intCount = 0
            ' The range covers the page's ten slots, from start to start + 9, so the last page of
            ' a full list ends at index 250. Empty slots are skipped and do not use up a row; the
            ' sort puts them after every entry.
            For i = intRecordIndex To intRecordIndex + 9
                ' In Visual Basic, Nothing compares equal to String.Empty, so slots LoadEntries
                ' never filled are skipped just like empty ones.
                If _entryLines(i) <> String.Empty Then
                    ' An entry with fewer than three "~"-separated fields makes arrTemp(2) throw.
                    ' The Catch then ends the loop, and the rows filled up to that point stay
                    ' shown.
                    arrTemp = _entryLines(i).Split("~"c)
                    If intCount = 0 Then
                        ' The rank shown is the slot index plus one, not the row number, so the
                        ' first row of page 2 shows 11.
                        lbl_star1.Content = (i + 1)
                        lbl_Username1.Content = arrTemp(0)
                        lbl_Avatar1.Content = arrTemp(2)
                        ' _entryScores(i) comes from the same slot as the line just split, because
                        ' the sort in LoadEntries moved lines and scores together.
                        TopListLabel874.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    If intCount = 1 Then
                        lbl_star2.Content = i + 1
                        lbl_Username2.Content = arrTemp(0)
                        lbl_Avatar2.Content = arrTemp(2)
                        lbl_Points2.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    If intCount = 2 Then
                        lbl_star3.Content = i + 1
                        lbl_Username3.Content = arrTemp(0)
                        lbl_Avatar3.Content = arrTemp(2)
                        lbl_Points3.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    If intCount = 3 Then
                        lbl_star4.Content = (i + 1)
                        lbl_Username4.Content = arrTemp(0)
                        lbl_Avatar4.Content = arrTemp(2)
                        lbl_Points4.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    If intCount = 4 Then
                        lbl_star5.Content = (i + 1)
                        lbl_Username5.Content = arrTemp(0)
                        lbl_Avatar5.Content = arrTemp(2)
                        lbl_Points5.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    If intCount = 5 Then
                        lbl_star6.Content = (i + 1)
                        lbl_Username6.Content = arrTemp(0)
                        lbl_Avatar6.Content = arrTemp(2)
                        lbl_Points6.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    If intCount = 6 Then
                        lbl_star7.Content = (i + 1)
                        lbl_Username7.Content = arrTemp(0)
                        lbl_Avatar7.Content = arrTemp(2)
                        lbl_Points7.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    If intCount = 7 Then
                        lbl_star8.Content = (i + 1)
                        lbl_Username8.Content = arrTemp(0)
                        lbl_Avatar8.Content = arrTemp(2)
                        lbl_Points8.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    If intCount = 8 Then
                        lbl_star9.Content = (i + 1)
                        lbl_Username9.Content = arrTemp(0)
                        lbl_Avatar9.Content = arrTemp(2)
                        lbl_Points9.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    If intCount = 9 Then
                        lbl_star10.Content = (i + 1)
                        lbl_Username10.Content = arrTemp(0)
                        lbl_Avatar10.Content = arrTemp(2)
                        lbl_Points10.Content = ScoreHelpers.FormatPlainNumber(_entryScores(i))
                    End If
                    intCount = intCount + 1
                End If
            Next

        Catch ex As Exception
            ' Builds the log text from two decoded strings around ex.Message, followed by the full
            ' ex.ToString. Each method here logs with the same pattern.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            ' Resets only locals; the fields and the labels keep whatever state the Try had
            ' reached.
            i = 0
            intRecordIndex = 0

            arrTemp = Nothing
            intCount = 0

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the ranking from BatchProcessor: copies qualifying entries, sorts them by score,
    ''' fills the first ten rows and sets the page range that ShowPage uses. It also shows a
    ''' separate row with RecordStore's admin name when that name is not among the first ten. It
    ''' must run before ShowPage, which only reads the fields filled here.
    ''' </summary>
    Private Sub LoadEntries()

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Becomes True when any of the first ten names matches the admin name, not only the top
        ' one. It decides whether the separate admin row is shown at the end.
        Dim blnTopIsAdmin As Boolean
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim arrTemp() As String = Nothing

        ' Passed to Array.Sort as the key comparer, so it alone decides the order of the scores
        ' and therefore the ranks.
        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim intRecorded As Integer = 0

        Try

            blnTopIsAdmin = False
            intRecorded = 0
            ' Both fields are cleared before refilling, so nothing from an earlier call survives.
            ' It also means the first empty slot found below is always at index intRecorded, since
            ' each stored line is non-empty.
            System.Array.Clear(_entryLines, 0, _entryLines.Length)
            System.Array.Clear(_entryScores, 0, _entryScores.Length)

            For x = 0 To 250
                ' Reads as (name = String.Empty) = False, so the name must be non-empty, and the
                ' ItemCharges value must be above zero. For example, a name with ItemCharges 0 is
                ' skipped, and one with 500 is stored. `And` evaluates both sides even when the
                ' first is False.
                If (BatchProcessor.GeneratedNames(x) = String.Empty = False) _
                And BatchProcessor.ItemCharges(x) > 0 Then

                    y = 0
                    ' Scans for the first free slot. There are 251 source indices and 251 slots,
                    ' so a free slot is always found before y passes 250.
                    Do While y <= 250
                        If _entryLines(y) = String.Empty = True Then
                            ' Builds the line as the name, then a decoded separator, then the
                            ' Claims value. Readers take field 0 and field 2 after splitting it on
                            ' "~".
                            _entryLines(y) = BatchProcessor.GeneratedNames(x) + StringDecoder.GetString(1203340608) + BatchProcessor.Claims(x)
                            _entryScores(y) = BatchProcessor.ItemCharges(x)
                            intRecorded = intRecorded + 1
                            Exit Do
                        End If
                        y = y + 1
                    Loop

                End If
            Next

            ' Maximum is the page count. In Visual Basic, intRecorded / 10 is floating division,
            ' so 23 entries give Ceiling(2.3) = 3 pages and 30 entries also give 3. With no
            ' entries the result is 0, below Minimum, and WPF's RangeBase coerces Maximum up to
            ' Minimum, leaving one page.
            TopUsersScrollBar.Minimum = 1
            TopUsersScrollBar.Maximum = Math.Ceiling(intRecorded / 10)

            'sort lists
            Array.Sort(_entryScores, _entryLines, comparer)

            ' The sort just above ran over all 251 slots and carried each line with its score, so
            ' the rows filled below come straight from sorted indices 0 to 9.
            lbl_Username1.Content = String.Empty
            lbl_Username2.Content = String.Empty
            lbl_Username3.Content = String.Empty
            lbl_Username4.Content = String.Empty
            lbl_Username5.Content = String.Empty
            lbl_Username6.Content = String.Empty
            lbl_Username7.Content = String.Empty
            lbl_Username8.Content = String.Empty
            lbl_Username9.Content = String.Empty
            lbl_Username10.Content = String.Empty

            ' The three tlp_name labels and User_TopLists_thanks are cleared and hidden here. They
            ' are shown again only at the end, when no name in the first ten matches the admin
            ' name.
            tlp_name5.Content = String.Empty
            tlp_name5.Visibility = Visibility.Hidden
            lbl_Avatar1.Content = String.Empty
            lbl_Avatar2.Content = String.Empty
            lbl_Avatar3.Content = String.Empty
            lbl_Avatar4.Content = String.Empty
            lbl_Avatar5.Content = String.Empty
            lbl_Avatar6.Content = String.Empty
            lbl_Avatar7.Content = String.Empty
            lbl_Avatar8.Content = String.Empty
            lbl_Avatar9.Content = String.Empty
            lbl_Avatar10.Content = String.Empty

            tlp_name8.Content = String.Empty
            tlp_name8.Visibility = Visibility.Hidden
            TopListLabel874.Content = String.Empty
            lbl_Points2.Content = String.Empty
            lbl_Points3.Content = String.Empty
            lbl_Points4.Content = String.Empty
            lbl_Points5.Content = String.Empty
            lbl_Points6.Content = String.Empty
            lbl_Points7.Content = String.Empty
            lbl_Points8.Content = String.Empty
            lbl_Points9.Content = String.Empty
            lbl_Points10.Content = String.Empty

            tlp_name12.Content = String.Empty
            tlp_name12.Visibility = Visibility.Hidden

            ' The star labels get fixed decoded texts here; ShowPage later overwrites them with
            ' numeric ranks.
            lbl_star1.Content = StringDecoder.GetString(1203265434)
            lbl_star2.Content = StringDecoder.GetString(1203265443)
            lbl_star3.Content = StringDecoder.GetString(1203265460)
            lbl_star4.Content = StringDecoder.GetString(1203265469)
            lbl_star5.Content = StringDecoder.GetString(1203265350)
            lbl_star6.Content = StringDecoder.GetString(1203265359)
            lbl_star7.Content = StringDecoder.GetString(1203265360)
            lbl_star8.Content = StringDecoder.GetString(1203265369)
            lbl_star9.Content = StringDecoder.GetString(1203265378)
            lbl_star10.Content = StringDecoder.GetString(1203265387)

            User_TopLists_thanks.Content = String.Empty
            User_TopLists_thanks.Visibility = Visibility.Hidden

            ' Unlike ShowPage, row n shows slot n directly. An empty slot among the first ten
            ' therefore leaves its own row blank instead of moving later entries up.
            For x = 0 To 9
                If _entryLines(x) = String.Empty = False Then

                    'break combined fields
                    arrTemp = _entryLines(x).Split("~"c)
                    If arrTemp(0) = RecordStore.AdminFirstName + StringDecoder.GetString(1203339491) + RecordStore.AdminLastName Then
                        blnTopIsAdmin = True
                    End If

                    If x = 0 Then
                        lbl_Username1.Content = arrTemp(0)
                        lbl_Avatar1.Content = arrTemp(2)
                        TopListLabel874.Content = ScoreHelpers.FormatPlainNumber(_entryScores(0))
                    End If
                    If x = 1 Then
                        lbl_Username2.Content = arrTemp(0)
                        lbl_Avatar2.Content = arrTemp(2)
                        lbl_Points2.Content = ScoreHelpers.FormatPlainNumber(_entryScores(1))
                    End If
                    If x = 2 Then
                        lbl_Username3.Content = arrTemp(0)
                        lbl_Avatar3.Content = arrTemp(2)
                        lbl_Points3.Content = ScoreHelpers.FormatPlainNumber(_entryScores(2))
                    End If
                    If x = 3 Then
                        lbl_Username4.Content = arrTemp(0)
                        lbl_Avatar4.Content = arrTemp(2)
                        lbl_Points4.Content = ScoreHelpers.FormatPlainNumber(_entryScores(3))
                    End If
                    If x = 4 Then
                        lbl_Username5.Content = arrTemp(0)
                        lbl_Avatar5.Content = arrTemp(2)
                        lbl_Points5.Content = ScoreHelpers.FormatPlainNumber(_entryScores(4))
                    End If
                    If x = 5 Then
                        lbl_Username6.Content = arrTemp(0)
                        lbl_Avatar6.Content = arrTemp(2)
                        lbl_Points6.Content = ScoreHelpers.FormatPlainNumber(_entryScores(5))
                    End If
                    If x = 6 Then
                        lbl_Username7.Content = arrTemp(0)
                        lbl_Avatar7.Content = arrTemp(2)
                        lbl_Points7.Content = ScoreHelpers.FormatPlainNumber(_entryScores(6))
                    End If
                    If x = 7 Then
                        lbl_Username8.Content = arrTemp(0)
                        lbl_Avatar8.Content = arrTemp(2)
                        lbl_Points8.Content = ScoreHelpers.FormatPlainNumber(_entryScores(7))
                    End If
                    If x = 8 Then
                        lbl_Username9.Content = arrTemp(0)
                        lbl_Avatar9.Content = arrTemp(2)
                        lbl_Points9.Content = ScoreHelpers.FormatPlainNumber(_entryScores(8))
                    End If
                    If x = 9 Then
                        lbl_Username10.Content = arrTemp(0)
                        lbl_Avatar10.Content = arrTemp(2)
                        lbl_Points10.Content = ScoreHelpers.FormatPlainNumber(_entryScores(9))
                    End If

                End If
            Next

            ' With no admin match, the extra row shows the admin name with BatchProcessor's
            ' AccountCodes(0) and ItemCharges(0). Both are read at raw index 0, not from the
            ' sorted fields.
            If blnTopIsAdmin = False Then

                User_TopLists_thanks.Visibility = Visibility.Visible
                tlp_name5.Visibility = Visibility.Visible
                tlp_name8.Visibility = Visibility.Visible
                tlp_name12.Visibility = Visibility.Visible
                User_TopLists_thanks.Content = String.Empty
                tlp_name5.Content = RecordStore.AdminFirstName + StringDecoder.GetString(1203339491) + RecordStore.AdminLastName
                tlp_name8.Content = BatchProcessor.AccountCodes(0)
                tlp_name12.Content = ScoreHelpers.FormatPlainNumber(CLng(BatchProcessor.ItemCharges(0)))

            End If

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)


        Finally

            x = 0
            y = 0
            arrTemp = Nothing
            comparer = Nothing

            intRecorded = 0

        End Try

    End Sub

    ''' <summary>
    ''' Ranks up to 41 accounts by the sum of UnitSpeed, UnitMagic, UnitGold and UnitLuck and shows
    ''' the top fifteen. Names go to lbl_nameAnalyse1 to 15 and totals to lbl_pointsAnalyse1 to 15.
    ''' It reads BatchProcessor directly and keeps its results in locals, so it does not depend on
    ''' LoadEntries or the fields.
    ''' </summary>
    Private Sub ShowRankingByTotalsA()

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)


        Dim i As Integer = 0
        Dim x As Integer = 0

        ' The arrays have 41 local slots, indices 0 to 40, and new arrays are made on each call.
        ' Once all 41 are filled, later non-empty account codes find no free slot and are left out
        ' of the ranking.
        Dim sa_TotalList_monthlyCombined(40) As String
        Dim lng_TotalList_monthlypoints(40) As Long

        Try

            ' Walks every index up to RecordStore.MaxIndex inclusive, so each BatchProcessor array
            ' read here needs at least MaxIndex + 1 entries.
            For x = 0 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(x) = String.Empty = False Then

                    i = 0
                    ' Slots fill in order, so the first empty slot equals the number of accounts
                    ' stored so far. The bound of 40 lets a full table skip the account instead of
                    ' reading past the end.
                    Do While i <= 40
                        If sa_TotalList_monthlyCombined(i) = String.Empty = True Then

                            sa_TotalList_monthlyCombined(i) = BatchProcessor.AccountCodes(x)
                            ' Example: speed 5, magic 3, gold 10 and luck 2 give that account's
                            ' slot a total of 20.
                            lng_TotalList_monthlypoints(i) = BatchProcessor.UnitSpeed(x) + _
                                                                BatchProcessor.UnitMagic(x) + _
                                                                BatchProcessor.UnitGold(x) + _
                                                                BatchProcessor.UnitLuck(x)

                            Exit Do
                        End If
                        i = i + 1
                    Loop

                End If

            Next

            'sort list
            Dim xT As New LegacyRecordTables.ReverseCaseInsensitiveComparer
            ' Sorts the totals and moves each account code with its total, so name row n and
            ' points row n stay paired. Only the filled slots at the front are sorted, so empty
            ' ones stay last.
            Array.Sort(lng_TotalList_monthlypoints, sa_TotalList_monthlyCombined, 0, sa_TotalList_monthlyCombined.Count(Function(n) n IsNot Nothing), xT)

            ' Fifteen rank labels get fixed decoded texts. ShowRankingByTotalsB uses the same IDs
            ' for its own fifteen rows.
            lbl_star31.Content = StringDecoder.GetString(1203265434)
            lbl_star32.Content = StringDecoder.GetString(1203265443)
            lbl_star33.Content = StringDecoder.GetString(1203265460)
            lbl_star34.Content = StringDecoder.GetString(1203265469)
            lbl_star35.Content = StringDecoder.GetString(1203265350)
            lbl_star36.Content = StringDecoder.GetString(1203265359)
            lbl_star37.Content = StringDecoder.GetString(1203265360)
            lbl_star38.Content = StringDecoder.GetString(1203265369)
            lbl_star39.Content = StringDecoder.GetString(1203265378)
            lbl_star40.Content = StringDecoder.GetString(1203265387)
            lbl_star41.Content = StringDecoder.GetString(1203265405)
            lbl_star42.Content = StringDecoder.GetString(1203265287)
            lbl_star43.Content = StringDecoder.GetString(1203265289)
            lbl_star44.Content = StringDecoder.GetString(1203265299)
            lbl_star45.Content = StringDecoder.GetString(1203265317)

            ' Slots past the last stored account are Nothing, so their name labels show nothing,
            ' while their points labels get FormatPlainNumber(0).
            lbl_nameAnalyse1.Content = sa_TotalList_monthlyCombined(0)
            lbl_nameAnalyse2.Content = sa_TotalList_monthlyCombined(1)
            lbl_nameAnalyse3.Content = sa_TotalList_monthlyCombined(2)
            lbl_nameAnalyse4.Content = sa_TotalList_monthlyCombined(3)
            lbl_nameAnalyse5.Content = sa_TotalList_monthlyCombined(4)
            lbl_nameAnalyse6.Content = sa_TotalList_monthlyCombined(5)
            lbl_nameAnalyse7.Content = sa_TotalList_monthlyCombined(6)
            lbl_nameAnalyse8.Content = sa_TotalList_monthlyCombined(7)
            lbl_nameAnalyse9.Content = sa_TotalList_monthlyCombined(8)
            lbl_nameAnalyse10.Content = sa_TotalList_monthlyCombined(9)
            lbl_nameAnalyse11.Content = sa_TotalList_monthlyCombined(10)
            lbl_nameAnalyse12.Content = sa_TotalList_monthlyCombined(11)
            lbl_nameAnalyse13.Content = sa_TotalList_monthlyCombined(12)
            lbl_nameAnalyse14.Content = sa_TotalList_monthlyCombined(13)
            lbl_nameAnalyse15.Content = sa_TotalList_monthlyCombined(14)

            lbl_pointsAnalyse1.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(0))
            lbl_pointsAnalyse2.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(1))
            lbl_pointsAnalyse3.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(2))
            lbl_pointsAnalyse4.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(3))
            lbl_pointsAnalyse5.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(4))
            lbl_pointsAnalyse6.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(5))
            lbl_pointsAnalyse7.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(6))
            lbl_pointsAnalyse8.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(7))
            lbl_pointsAnalyse9.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(8))
            lbl_pointsAnalyse10.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(9))
            lbl_pointsAnalyse11.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(10))
            lbl_pointsAnalyse12.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(11))
            lbl_pointsAnalyse13.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(12))
            lbl_pointsAnalyse14.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(13))
            lbl_pointsAnalyse15.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_monthlypoints(14))

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        Finally

            i = 0
            x = 0
            sa_TotalList_monthlyCombined = Nothing
            lng_TotalList_monthlypoints = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same steps as ShowRankingByTotalsA, but each total is UnitHealth + UnitMaxHealth
    ''' + UnitDefense + UnitAttack, and the fifteen rows use a different set of labels. For example,
    ''' health 40, max health 50, defense 6 and attack 9 total 105.
    ''' </summary>
    Private Sub ShowRankingByTotalsB()

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)


        Dim i As Integer = 0
        Dim x As Integer = 0

        Dim sa_TotalList_weeklyCombined(40) As String
        Dim lng_TotalList_weeklyPoints(40) As Long

        Try

            ' The same 41-slot limit as in ShowRankingByTotalsA applies: only the first 41
            ' non-empty account codes up to RecordStore.MaxIndex are ranked.
            For x = 0 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(x) = String.Empty = False Then

                    i = 0
                    Do While i <= 40
                        If sa_TotalList_weeklyCombined(i) = String.Empty = True Then

                            sa_TotalList_weeklyCombined(i) = BatchProcessor.AccountCodes(x)
                            lng_TotalList_weeklyPoints(i) = BatchProcessor.UnitHealth(x) + _
                                                                BatchProcessor.UnitMaxHealth(x) + _
                                                                BatchProcessor.UnitDefense(x) + _
                                                                BatchProcessor.UnitAttack(x)

                            Exit Do
                        End If
                        i = i + 1
                    Loop

                End If

            Next

            'sort list
            Dim xT As New LegacyRecordTables.ReverseCaseInsensitiveComparer
            ' Sorts the totals and carries each account code with its total, so each name keeps
            ' its score. Only the filled slots at the front are sorted, so empty ones stay last.
            Array.Sort(lng_TotalList_weeklyPoints, sa_TotalList_weeklyCombined, 0, sa_TotalList_weeklyCombined.Count(Function(n) n IsNot Nothing), xT)

            ' Rows 1 to 4 show their rank in TopListLabel74, 802, 83 and 863, and lbl_star50 to 60
            ' continue from row 5.
            TopListLabel74.Content = StringDecoder.GetString(1203265434)
            TopListLabel802.Content = StringDecoder.GetString(1203265443)
            TopListLabel83.Content = StringDecoder.GetString(1203265460)
            TopListLabel863.Content = StringDecoder.GetString(1203265469)
            lbl_star50.Content = StringDecoder.GetString(1203265350)
            lbl_star51.Content = StringDecoder.GetString(1203265359)
            lbl_star52.Content = StringDecoder.GetString(1203265360)
            lbl_star53.Content = StringDecoder.GetString(1203265369)
            lbl_star54.Content = StringDecoder.GetString(1203265378)
            lbl_star55.Content = StringDecoder.GetString(1203265387)
            lbl_star56.Content = StringDecoder.GetString(1203265405)
            lbl_star57.Content = StringDecoder.GetString(1203265287)
            lbl_star58.Content = StringDecoder.GetString(1203265289)
            lbl_star59.Content = StringDecoder.GetString(1203265299)
            lbl_star60.Content = StringDecoder.GetString(1203265317)

            ' Names follow the same split: rows 1 to 4 use TopListLabel controls and rows 5 to 15
            ' use lbl_nameAnalyse20 to 30. Rows past the last stored account show nothing.
            TopListLabel75.Content = sa_TotalList_weeklyCombined(0)
            TopListLabel81.Content = sa_TotalList_weeklyCombined(1)
            TopListLabel843.Content = sa_TotalList_weeklyCombined(2)
            TopListLabel873.Content = sa_TotalList_weeklyCombined(3)
            lbl_nameAnalyse20.Content = sa_TotalList_weeklyCombined(4)
            lbl_nameAnalyse21.Content = sa_TotalList_weeklyCombined(5)
            lbl_nameAnalyse22.Content = sa_TotalList_weeklyCombined(6)
            lbl_nameAnalyse23.Content = sa_TotalList_weeklyCombined(7)
            lbl_nameAnalyse24.Content = sa_TotalList_weeklyCombined(8)
            lbl_nameAnalyse25.Content = sa_TotalList_weeklyCombined(9)
            lbl_nameAnalyse26.Content = sa_TotalList_weeklyCombined(10)
            lbl_nameAnalyse27.Content = sa_TotalList_weeklyCombined(11)
            lbl_nameAnalyse28.Content = sa_TotalList_weeklyCombined(12)
            lbl_nameAnalyse29.Content = sa_TotalList_weeklyCombined(13)
            lbl_nameAnalyse30.Content = sa_TotalList_weeklyCombined(14)

            ' Points labels mix both kinds too. Rows 1 and 3 use TopListLabel762 and
            ' TopListLabel85, rows 2 and 4 use lbl_pointsAnalyse17 and 19, and rows 5 to 15 use
            ' lbl_pointsAnalyse20 to 30.
            TopListLabel762.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(0))
            lbl_pointsAnalyse17.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(1))
            TopListLabel85.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(2))
            lbl_pointsAnalyse19.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(3))
            lbl_pointsAnalyse20.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(4))
            lbl_pointsAnalyse21.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(5))
            lbl_pointsAnalyse22.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(6))
            lbl_pointsAnalyse23.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(7))
            lbl_pointsAnalyse24.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(8))
            lbl_pointsAnalyse25.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(9))
            lbl_pointsAnalyse26.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(10))
            lbl_pointsAnalyse27.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(11))
            lbl_pointsAnalyse28.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(12))
            lbl_pointsAnalyse29.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(13))
            lbl_pointsAnalyse30.Content = ScoreHelpers.FormatPlainNumber(lng_TotalList_weeklyPoints(14))

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        Finally

            ' Resets only locals. Labels already set before an exception keep their new values,
            ' because the Catch only logs.
            i = 0
            x = 0
            sa_TotalList_weeklyCombined = Nothing
            lng_TotalList_weeklyPoints = Nothing

        End Try

    End Sub

End Class
