' Handles the end of a vote round on a user control. It settles a stored bet, records which
' country came first, mails the nominations and a result summary, and registers a new member from
' a caret-separated record. RecordSelection and ShowSummary each sort _entryScores and
' _countryNames together, so index 0 of _countryNames is the country the comparer puts first. That
' name is then matched against the catalog's slot and description records. RegisterEntry fills
' _selectionKeys and _selectionLabels, which ShowSelections later turns into one message.
' SettlePurchase compares the stored bet against _selectedItem, which RecordSelection sets.
Imports System
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.ComponentModel
Imports System.Windows.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Effects
Imports System.Windows.Media.Animation

Partial Public NotInheritable Class User_Eurovision
    Inherits UserControl

    ''' <summary>
    ''' Country names, 47 entries (indexes 0 to 46), kept parallel to _entryScores because
    ''' Array.Sort reorders both arrays together.
    ''' </summary>
    Dim _countryNames(46) As String
    ''' <summary>
    ''' Score for the country at the same index in _countryNames; it is the sort key when the two
    ''' arrays are sorted as a pair.
    ''' </summary>
    Dim _entryScores(46) As Integer
    Dim _votedCountries(9) As String
    Dim _scoreOrder(9) As Integer
    Private WithEvents _countdownTimer As New DispatcherTimer
    Private WithEvents _hintTimer As New DispatcherTimer
    Dim _countdownTimer2 As New DispatcherTimer

    Dim _currentIndex As Integer = 0
    Dim _elapsedTicks As Integer = 0

    Dim _loadWorker As New BackgroundWorker
    Dim _isBusy As Boolean = False

    ''' <summary>
    ''' Six selection slots that RegisterEntry fills in order. An empty key marks a free slot, and
    ''' ShowSelections skips empty ones. _selectionLabels holds the slot tag at the same index.
    ''' </summary>
    Dim _selectionKeys(5) As String
    Dim _selectionLabels(5) As String

    Public Sub New()

        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Settles the bet held in ItemCatalog, where LastMessage holds the picked name, LastStatus the
    ''' odds text and ElapsedTicks the stake. When the pick matches _selectedItem, the prize is
    ''' posted and mailed; otherwise a different mail carrying the stake is sent.
    ''' </summary>
    Private Sub SettlePurchase()

        ' Switches the whole thread to en-US, and this stays in force after the method returns.
        ' The prize is concatenated into the mail text, so it is written with a period as the
        ' decimal separator.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim inizio_premio As Decimal = 0D
        Dim moltiplicatore_orchestra_premio As Decimal = 0D

        Try

            ' An empty LastMessage means no bet is pending, so nothing is posted, mailed or reset.
            If ItemCatalog.LastMessage <> String.Empty Then

                If ItemCatalog.LastMessage = _selectedItem Then

                    ' Odds are matched as exact strings, so a text such as "4/6 " or "4 / 6"
                    ' matches no case.
                    Select Case ItemCatalog.LastStatus

                        Case "4/6"

                            moltiplicatore_orchestra_premio = 0.5

                        Case "1/3"

                            moltiplicatore_orchestra_premio = 0.545454545454545D

                        Case "15/1"

                            moltiplicatore_orchestra_premio = 1.5

                        Case "10/1"

                            moltiplicatore_orchestra_premio = 1.5

                        Case "3/1"

                            moltiplicatore_orchestra_premio = 1.2

                        Case "22/1"

                            moltiplicatore_orchestra_premio = 1.25

                        Case "29/1"

                            moltiplicatore_orchestra_premio = 2

                        Case "33/1"

                            moltiplicatore_orchestra_premio = 2

                        Case "40/1"

                            moltiplicatore_orchestra_premio = 2.4

                        Case "150/1"

                            moltiplicatore_orchestra_premio = 4

                        Case "200/1"

                            moltiplicatore_orchestra_premio = 4

                        Case "500/1"

                            ' Worked example: a stake of 300 at "500/1" gives 300 *
                            ' 3.33333333333333 = 999.999999999999, since the multiplier is a
                            ' truncated decimal.
                            moltiplicatore_orchestra_premio = 3.33333333333333D

                        Case "1000/1"

                            moltiplicatore_orchestra_premio = 10

                        Case "2000/1"

                            moltiplicatore_orchestra_premio = 11

                        Case "5000/1"

                            moltiplicatore_orchestra_premio = 8.33333333333334D

                    End Select

                    ' The prize is the stake times the multiplier of the odds the bet screen stored. For example,
                    ' 200 at "4/6" pays 200 * 0.5 = 100. Any odds not listed leave the
                    ' multiplier at 0, so a zero amount is still posted and mailed.
                    inizio_premio = ItemCatalog.ElapsedTicks * moltiplicatore_orchestra_premio

                    ' Posts the prize to the first account code and then mails it; both calls use
                    ' the amount computed just above.
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), "denaro", inizio_premio, String.Empty, StringDecoder.GetString(1203245169))
                    SessionTables.SendMail(1, 1, StringDecoder.GetString(1203245179), StringDecoder.GetString(1203245093) & inizio_premio & StringDecoder.GetString(1203245312), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203335408), False, String.Empty, String.Empty)

                Else

                    SessionTables.SendMail(1, 1, StringDecoder.GetString(1203245339), StringDecoder.GetString(1203245372) & ItemCatalog.ElapsedTicks & StringDecoder.GetString(1203245747), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203335408), False, String.Empty, String.Empty)

                End If

                ' Clearing these three fields marks the bet as settled, so a second call does
                ' nothing. They are cleared only when the calls above finish; an exception jumps
                ' to the Catch and leaves the bet in place.
                ItemCatalog.ElapsedTicks = 0
                ItemCatalog.LastMessage = String.Empty
                ItemCatalog.LastStatus = String.Empty

            End If

        Catch ex As Exception

            ' Errors are logged and swallowed, so callers never see a failure from this method.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)

        Finally

            inizio_premio = Nothing
            moltiplicatore_orchestra_premio = Nothing

        End Try

        Exit Sub

    End Sub
    ''' <summary>
    ''' Picks the first-ranked country and finds its entry in the catalog. It raises that country's
    ''' level once, then appends a history row with the current country and artist, the year, the
    ''' entry details and the full ranked order.
    ''' </summary>
    Private Sub RecordSelection()

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim b As Integer = 0
        Dim a As Integer = 0
        Dim c As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim splitcanzone() As String = Nothing
        Dim parts As String = String.Empty

        Try

            ' Sorts the scores and reorders the names with them, using the shown comparer.
            ' Afterwards _countryNames(0) is paired with whichever score the comparer places
            ' first. For example, scores {3, 9} with names {"A","B"} leave "B" at index 0 if the
            ' comparer orders 9 first.
            Array.Sort(_entryScores, _countryNames, c)

            parts = String.Empty
            _selectedItem = _countryNames(0)

            For a = 0 To 46

                ' Slot records are caret-separated: field 8 holds the country name, and fields 0
                ' and 2 form the display text. A record with fewer than nine fields throws, and
                ' the Catch logs it, which ends the whole method.
                If ItemCatalog.SlotNames(a) <> String.Empty Then

                    splitcanzone = ItemCatalog.SlotNames(a).Split("^")

                    If splitcanzone(8) <> String.Empty And splitcanzone(8) = _countryNames(0) Then

                        ' The entry text is fields 0 and 2 joined by " - ", followed by nine slot
                        ' values taken from the same index a, all separated by carets.
                        parts = splitcanzone(0) & " - " & splitcanzone(2) & "^" & ItemCatalog.SlotTags(a) & "^" & ItemCatalog.Offsets(a) & "^" & ItemCatalog.Lengths(a) & "^" & ItemCatalog.Priorities(a) & "^" & ItemCatalog.SlotHeaders(a) & "^" & ItemCatalog.SlotFooters(a) & "^" & ItemCatalog.Notes(a) & "^" & ItemCatalog.SlotActive(a) & "^" & ItemCatalog.Orders(a)

                        ' Raises the level of the first ItemNames entry equal to the winner. Later
                        ' duplicates are left alone, and if nothing matches, no level changes.
                        For b = 0 To 46

                            If ItemCatalog.ItemNames(b) = _countryNames(0) Then

                                ItemCatalog.ItemLevels(b) = ItemCatalog.ItemLevels(b) + 1
                                Exit For

                            End If

                        Next

                        Exit For

                    End If

                    splitcanzone = Nothing

                End If

            Next

            ' When no slot record names the winner, the description records are searched instead.
            ' There the country is in field 12, and only field 0 is used as the entry name.
            If parts = String.Empty Then

                For a = 0 To 46

                    If ItemCatalog.Descriptions(a) <> String.Empty Then

                        splitcanzone = ItemCatalog.Descriptions(a).Split("^")

                        If splitcanzone(12) <> String.Empty And splitcanzone(12) = _countryNames(0) Then

                            parts = splitcanzone(0) & "^" & ItemCatalog.SlotTags(a) & "^" & ItemCatalog.Offsets(a) & "^" & ItemCatalog.Lengths(a) & "^" & ItemCatalog.Priorities(a) & "^" & ItemCatalog.SlotHeaders(a) & "^" & ItemCatalog.SlotFooters(a) & "^" & ItemCatalog.Notes(a) & "^" & ItemCatalog.SlotActive(a) & "^" & ItemCatalog.Orders(a)

                            For b = 0 To 46

                                If ItemCatalog.ItemNames(b) = _countryNames(0) Then

                                    ItemCatalog.ItemLevels(b) = ItemCatalog.ItemLevels(b) + 1
                                    Exit For

                                End If

                            Next

                            Exit For

                        End If

                        splitcanzone = Nothing

                    End If

                Next

            End If

            ' Appends to the first free row of the 251-row history; under VB string equality, a
            ' Nothing element also counts as free. When every row is full, nothing is appended and
            ' no error is raised.
            For b = 0 To 250

                If ItemCatalog.Phrases(b) = String.Empty Then

                    ItemCatalog.Phrases(b) = _selectedCountry
                    ItemCatalog.Alternates(b) = _selectedArtist
                    ItemCatalog.Codes(b) = RecordStore.Now2.Year
                    ItemCatalog.Aliases(b) = parts
                    ItemCatalog.Samples(b) = _countryNames(0)

                    ' Keywords holds all 47 names in ranked order joined by carets, for example
                    ' "B^A^..." after the sort above.
                    For a = 0 To 46

                        If a = 0 Then

                            ItemCatalog.Keywords(b) = _countryNames(a)

                        Else
                            ItemCatalog.Keywords(b) = ItemCatalog.Keywords(b) & "^" & _countryNames(a)

                        End If

                    Next

                    Exit For

                End If

            Next

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)

        Finally

            b = Nothing
            a = Nothing
            c = Nothing
            splitcanzone = Nothing
            parts = Nothing

        End Try
        Exit Sub

    End Sub
    ''' <summary>
    ''' Builds one message from the filled selection slots, starting with "NOMINATION^" and ending
    ''' with "TERMINATED", and mails it. Each filled slot adds its key and label with fixed
    ''' separators. Empty slots are skipped, so when all six are empty the message holds only the
    ''' two markers.
    ''' </summary>
    Private Sub ShowSelections()

        Dim a As Integer = 0
        Dim parts As String = String.Empty

        Try

            parts = "NOMINATION^"

            For a = 0 To 5

                If _selectionKeys(a) <> String.Empty Then

                    parts = parts & _selectionKeys(a) & StringDecoder.GetString(1203245918) & _selectionLabels(a) & StringDecoder.GetString(1203342781)

                End If

            Next

            parts = parts & "TERMINATED"

            SessionTables.SendMail(1, 1, "ESC REQUEST", parts, StringDecoder.GetString(1203310653), StringDecoder.GetString(1203339721), StringDecoder.GetString(1203246298), False, String.Empty, String.Empty)

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)

        Finally

            a = Nothing
            parts = Nothing

        End Try
        Exit Sub

    End Sub
    ''' <summary>
    ''' Mails a summary for the first-ranked country together with the caller's text in parts. It
    ''' sorts the pair again itself, so it does not depend on RecordSelection having sorted first.
    ''' The display name comes from the slot records (field 8) and then the description records
    ''' (field 12); if neither matches, the mail is sent with an empty name.
    ''' </summary>
    Private Sub ShowSummary(ByVal parts As String)

        Dim a As Integer = 0
        Dim c As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim splitcanzone() As String = Nothing
        Dim parts2 As String = String.Empty

        Try

            Array.Sort(_entryScores, _countryNames, c)

            For a = 0 To 46

                If ItemCatalog.SlotNames(a) <> String.Empty Then

                    splitcanzone = ItemCatalog.SlotNames(a).Split("^")

                    ' Unlike in RecordSelection, an empty field 8 is not skipped here, so it
                    ' matches when the first-ranked name is also empty.
                    If splitcanzone(8) = _countryNames(0) Then

                        parts2 = splitcanzone(0) & " - " & splitcanzone(2)

                        Exit For

                    End If

                    splitcanzone = Nothing

                End If

            Next

            If parts2 = String.Empty Then

                splitcanzone = Nothing

                For a = 0 To 46

                    If ItemCatalog.Descriptions(a) <> String.Empty Then

                        splitcanzone = ItemCatalog.Descriptions(a).Split("^")

                        If splitcanzone(12) = _countryNames(0) Then

                            parts2 = splitcanzone(0)

                            Exit For

                        End If

                        splitcanzone = Nothing

                    End If

                Next

            End If

            SessionTables.SendMail(1, 1, StringDecoder.GetString(1203246327), StringDecoder.GetString(1203246216) & ItemCatalog.ActiveKey & StringDecoder.GetString(1203246146) & parts2 & StringDecoder.GetString(1203246128) & _countryNames(0) & StringDecoder.GetString(1203246541) & parts & StringDecoder.GetString(1203246520), StringDecoder.GetString(1203246420), String.Empty, StringDecoder.GetString(1203246298), False, String.Empty, String.Empty)

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)

        Finally

            a = Nothing
            c = Nothing
            splitcanzone = Nothing
            parts2 = Nothing

        End Try
        Exit Sub

    End Sub
    ''' <summary>
    ''' Registers a member at memberIndex from the caret-separated record pt_parte, using catalog
    ''' slot slotIndex for the history row and the selection label. The record needs at least 67
    ''' fields, since index 66 is read. Fewer fields, or a value that CDate, CBool or CInt cannot
    ''' convert, throws out of the method because there is no Try. Fields set before the failing
    ''' line keep their new values.
    ''' </summary>
    Private Sub RegisterEntry(ByVal memberIndex As Integer, ByVal pt_parte As String, ByVal slotIndex As Integer)

        ' Sets en-US before CDate and the conversions below, so the date text in field 4 is read
        ' in en-US order (month first). It also means Now2 is written into the history row in
        ' en-US format.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim e As Integer
        Dim pt_team() As String = Nothing

        Dim lingua As Integer = 0

        StateUpdater.ApplyRecordChange(1, memberIndex, 1)
        pt_team = pt_parte.Split("^")

        e = 0

        ' Takes the first free slot of the six. When all six are taken, the member is still
        ' registered but is not listed by ShowSelections.
        Do While e <= 5

            If _selectionKeys(e) = String.Empty Then

                _selectionKeys(e) = pt_team(0) & " - " & pt_team(2)
                _selectionLabels(e) = ItemCatalog.SlotTags(slotIndex)

                Exit Do

            End If
            e = e + 1

        Loop

        e = 0

        ' Clears every non-empty history entry of this member, indexes 0 to 1000, so the previous
        ' history is dropped.
        Do While e <= 1000

            If RecordStore.HistoryEntries(memberIndex, e) <> String.Empty Then

                RecordStore.HistoryEntries(memberIndex, e) = Nothing

            End If
            e = e + 1

        Loop

        e = 0

        ' After the clear above, the first free index is 0, so the new row always lands there.
        Do While e <= 1000

            If RecordStore.HistoryEntries(memberIndex, e) = String.Empty Then

                RecordStore.HistoryEntries(memberIndex, e) = ItemCatalog.SlotTags(slotIndex) & "^" & pt_team(0) & " - " & pt_team(2) & "^" & memberIndex & "^" & 1 & "^" &
                    ItemCatalog.SlotHeaders(slotIndex) & StringDecoder.GetString(1203246437) & ItemCatalog.Offsets(slotIndex) & "^" & ItemCatalog.Lengths(slotIndex) & "^" & ItemCatalog.Priorities(slotIndex) & "^" &
                    RecordStore.Now2 & StringDecoder.GetString(1203337510) & pt_team(14) & "^" & True & "^" & True & "^" & 0 & "^" & 0 & "^" &
                    ItemCatalog.SlotFooters(slotIndex) & "^" & ItemCatalog.Notes(slotIndex) & "^" & True

                Exit Do

            End If
            e = e + 1

        Loop

        ' Appends a space and the current year on each call, building a space-separated list of
        ' years.
        RecordStore.HistoryYears(memberIndex) = RecordStore.HistoryYears(memberIndex) & " " & RecordStore.Now2.Year

        ' Field 8 decides the role. "Captain" gets charisma 15 to 60, reputation 15 to 50 and one
        ' of three texts. Any other value gets charisma 15 to 25, reputation 20 to 70, and field 8
        ' itself as the text.
        If pt_team(8) = "Captain" Then

            RecordStore.Talent(memberIndex) = CInt(ScoreHelpers.RandomBetween(1, 10))
            RecordStore.Charisma(memberIndex) = CInt(ScoreHelpers.RandomBetween(15, 60))
            RecordStore.Reputation(memberIndex) = CInt(ScoreHelpers.RandomBetween(15, 50))
            RecordStore.Ambition(memberIndex) = CInt(ScoreHelpers.RandomBetween(1, 5))
            RecordStore.RoleTypes(memberIndex) = StringDecoder.GetString(1203340676)
            ' Draws 1 to 4, and values 1 and 2 share the first text. A value outside the three
            ' tested branches leaves RoleTexts unchanged.
            lingua = CInt(ScoreHelpers.RandomBetween(1, 4))

            If lingua = 1 Or lingua = 2 Then

                RecordStore.RoleTexts(memberIndex) = StringDecoder.GetString(1203348678)

            ElseIf lingua = 3 Then

                RecordStore.RoleTexts(memberIndex) = StringDecoder.GetString(1203348696)

            ElseIf lingua = 4 Then

                RecordStore.RoleTexts(memberIndex) = StringDecoder.GetString(1203348692)

            End If

        Else

            RecordStore.Talent(memberIndex) = CInt(ScoreHelpers.RandomBetween(1, 10))
            RecordStore.Charisma(memberIndex) = CInt(ScoreHelpers.RandomBetween(15, 25))
            RecordStore.Reputation(memberIndex) = CInt(ScoreHelpers.RandomBetween(20, 70))
            RecordStore.Ambition(memberIndex) = CInt(ScoreHelpers.RandomBetween(1, 5))
            RecordStore.RoleTypes(memberIndex) = StringDecoder.GetString(1203340685)
            RecordStore.RoleTexts(memberIndex) = pt_team(8)

        End If

        ' Only even field positions of the record are read: 0 to 42, then 66.
        RecordStore.MemberIds(memberIndex) = memberIndex
        RecordStore.Names(memberIndex) = pt_team(0)
        RecordStore.Surnames(memberIndex) = pt_team(2)
        RecordStore.BirthDates(memberIndex) = CDate(pt_team(4))
        RecordStore.Countries(memberIndex) = pt_team(10)
        RecordStore.Cities(memberIndex) = pt_team(12)
        RecordStore.ExternalIds(memberIndex) = pt_team(14)
        RecordStore.IsActive(memberIndex) = CBool(pt_team(16))
        RecordStore.Languages(memberIndex) = pt_team(18)
        RecordStore.Genres(memberIndex) = pt_team(20)
        RecordStore.IsFeatured(memberIndex) = CBool(pt_team(22))
        RecordStore.Labels(memberIndex) = pt_team(24)
        RecordStore.Ranks(memberIndex) = CInt(pt_team(26))
        RecordStore.Tiers(memberIndex) = CInt(pt_team(28))
        RecordStore.Grades(memberIndex) = CInt(pt_team(30))
        RecordStore.Scores(memberIndex) = CInt(pt_team(32))
        RecordStore.Points(memberIndex) = CInt(pt_team(34))
        RecordStore.Votes(memberIndex) = CInt(pt_team(36))
        RecordStore.Ratings(memberIndex) = CInt(pt_team(38))
        RecordStore.IsLocked(memberIndex) = CBool(pt_team(40))
        RecordStore.Seasons(memberIndex) = CInt(pt_team(42))
        RecordStore.IsPending(memberIndex) = False

        ' From here on, counters, monthly tables and dates are reset to a fresh state: health,
        ' mood and fitness go to 100 and dates to Date.MinValue, while a few values are drawn at
        ' random.
        RecordStore.Remarks(memberIndex, 0) = String.Empty
        RecordStore.Remarks(memberIndex, 1) = String.Empty
        RecordStore.Remarks(memberIndex, 2) = String.Empty
        RecordStore.Remarks(memberIndex, 3) = String.Empty
        RecordStore.Remarks(memberIndex, 4) = String.Empty
        RecordStore.Remarks(memberIndex, 5) = String.Empty

        RecordStore.Warnings(memberIndex) = 0
        RecordStore.Health(memberIndex) = 100
        RecordStore.Mood(memberIndex) = 100
        RecordStore.Fitness(memberIndex) = 100
        RecordStore.Potential(memberIndex) = CInt(pt_team(66))
        RecordStore.IsInjured(memberIndex) = False

        ' Each monthly table has twelve slots, indexes 0 to 11, and every slot is zeroed.
        RecordStore.MonthlyAppearances(memberIndex, 0) = 0
        RecordStore.MonthlyAppearances(memberIndex, 1) = 0
        RecordStore.MonthlyAppearances(memberIndex, 2) = 0
        RecordStore.MonthlyAppearances(memberIndex, 3) = 0
        RecordStore.MonthlyAppearances(memberIndex, 4) = 0
        RecordStore.MonthlyAppearances(memberIndex, 5) = 0
        RecordStore.MonthlyAppearances(memberIndex, 6) = 0
        RecordStore.MonthlyAppearances(memberIndex, 7) = 0
        RecordStore.MonthlyAppearances(memberIndex, 8) = 0
        RecordStore.MonthlyAppearances(memberIndex, 9) = 0
        RecordStore.MonthlyAppearances(memberIndex, 10) = 0
        RecordStore.MonthlyAppearances(memberIndex, 11) = 0

        RecordStore.MonthlyWins(memberIndex, 0) = 0
        RecordStore.MonthlyWins(memberIndex, 1) = 0
        RecordStore.MonthlyWins(memberIndex, 2) = 0
        RecordStore.MonthlyWins(memberIndex, 3) = 0
        RecordStore.MonthlyWins(memberIndex, 4) = 0
        RecordStore.MonthlyWins(memberIndex, 5) = 0
        RecordStore.MonthlyWins(memberIndex, 6) = 0
        RecordStore.MonthlyWins(memberIndex, 7) = 0
        RecordStore.MonthlyWins(memberIndex, 8) = 0
        RecordStore.MonthlyWins(memberIndex, 9) = 0
        RecordStore.MonthlyWins(memberIndex, 10) = 0
        RecordStore.MonthlyWins(memberIndex, 11) = 0

        RecordStore.MonthlyLosses(memberIndex, 0) = 0
        RecordStore.MonthlyLosses(memberIndex, 1) = 0
        RecordStore.MonthlyLosses(memberIndex, 2) = 0
        RecordStore.MonthlyLosses(memberIndex, 3) = 0
        RecordStore.MonthlyLosses(memberIndex, 4) = 0
        RecordStore.MonthlyLosses(memberIndex, 5) = 0
        RecordStore.MonthlyLosses(memberIndex, 6) = 0
        RecordStore.MonthlyLosses(memberIndex, 7) = 0
        RecordStore.MonthlyLosses(memberIndex, 8) = 0
        RecordStore.MonthlyLosses(memberIndex, 9) = 0
        RecordStore.MonthlyLosses(memberIndex, 10) = 0
        RecordStore.MonthlyLosses(memberIndex, 11) = 0

        RecordStore.MonthlyPoints(memberIndex, 0) = 0
        RecordStore.MonthlyPoints(memberIndex, 1) = 0
        RecordStore.MonthlyPoints(memberIndex, 2) = 0
        RecordStore.MonthlyPoints(memberIndex, 3) = 0
        RecordStore.MonthlyPoints(memberIndex, 4) = 0
        RecordStore.MonthlyPoints(memberIndex, 5) = 0
        RecordStore.MonthlyPoints(memberIndex, 6) = 0
        RecordStore.MonthlyPoints(memberIndex, 7) = 0
        RecordStore.MonthlyPoints(memberIndex, 8) = 0
        RecordStore.MonthlyPoints(memberIndex, 9) = 0
        RecordStore.MonthlyPoints(memberIndex, 10) = 0
        RecordStore.MonthlyPoints(memberIndex, 11) = 0

        RecordStore.LastContractDates(memberIndex) = Date.MinValue
        RecordStore.HasContract(memberIndex) = False
        RecordStore.LastPaymentDates(memberIndex) = Date.MinValue

        RecordStore.Wins(memberIndex) = 0
        RecordStore.Losses(memberIndex) = 0
        RecordStore.Draws(memberIndex) = 0
        RecordStore.Titles(memberIndex) = 0
        RecordStore.Awards(memberIndex) = 0
        RecordStore.Nominations(memberIndex) = 0
        RecordStore.Earnings(memberIndex) = 0
        ' Discipline, salary, signing fee and condition are random draws in the ranges shown.
        ' Salary and fee are stored without the CInt conversion used for the other draws.
        RecordStore.Discipline(memberIndex) = CInt(ScoreHelpers.RandomBetween(8, 10))
        RecordStore.Savings(memberIndex) = 0
        RecordStore.Salaries(memberIndex) = ScoreHelpers.RandomBetween(400000, 700000)
        RecordStore.SigningFees(memberIndex) = ScoreHelpers.RandomBetween(150000, 250000)

        RecordStore.IsListed(memberIndex) = False
        RecordStore.AgentNames(memberIndex) = String.Empty
        RecordStore.AgentNotes(memberIndex) = String.Empty
        RecordStore.Debts(memberIndex) = 0
        RecordStore.Bonuses(memberIndex) = 0

        RecordStore.Appearances(memberIndex) = 0
        RecordStore.Assists(memberIndex) = 0
        RecordStore.Goals(memberIndex) = 0
        RecordStore.Fouls(memberIndex) = 0
        RecordStore.Cards(memberIndex) = 0
        RecordStore.Saves(memberIndex) = 0
        RecordStore.Passes(memberIndex) = 0
        RecordStore.Shots(memberIndex) = 0
        RecordStore.Tackles(memberIndex) = 0

        RecordStore.LastMatchDates(memberIndex) = Date.MinValue
        RecordStore.LastInjuryDates(memberIndex) = Date.MinValue

        RecordStore.GoalsFriendly(memberIndex) = 0
        RecordStore.GoalsChampions(memberIndex) = 0
        RecordStore.GoalsNationalCup(memberIndex) = 0
        RecordStore.GoalsDivisionCup(memberIndex) = 0
        RecordStore.GoalsLeagueCup(memberIndex) = 0
        RecordStore.GoalsClubWorldCup(memberIndex) = 0
        RecordStore.GoalsEuropaLeague(memberIndex) = 0
        RecordStore.GoalsPromotion(memberIndex) = 0
        RecordStore.GoalsRelegation(memberIndex) = 0
        RecordStore.GoalsNational(memberIndex) = 0
        RecordStore.GoalsNationalU21(memberIndex) = 0
        RecordStore.GoalsU18(memberIndex) = 0
        RecordStore.GoalsYouth(memberIndex) = 0
        RecordStore.GoalsSuperCup(memberIndex) = 0
        RecordStore.GoalsPlayoff(memberIndex) = 0
        RecordStore.GoalsTotal(memberIndex) = 0
        RecordStore.CareerEarnings(memberIndex) = 0

        RecordStore.LastSuperCupWin(memberIndex) = 0
        RecordStore.LastChampionsWin(memberIndex) = 0
        RecordStore.LastEuropaCupWin(memberIndex) = 0
        RecordStore.LastChampionshipWin(memberIndex) = 0
        RecordStore.LastSecondDivisionWin(memberIndex) = 0

        RecordStore.Nicknames(memberIndex) = String.Empty
        RecordStore.Mottos(memberIndex) = String.Empty
        RecordStore.CaptainSeasons(memberIndex) = 0
        RecordStore.AssignedCodes(memberIndex) = ScoreHelpers.PickRandomCode()
        RecordStore.IsCandidate(memberIndex) = False
        RecordStore.LastTransferDates(memberIndex) = Date.MinValue
        RecordStore.Conditions(memberIndex) = CInt(ScoreHelpers.RandomBetween(85, 90))
        RecordStore.IsImportant(memberIndex) = True
        RecordStore.IsNationalPlayer(memberIndex) = False

        RecordStore.PrizeMoney(memberIndex) = 0
        RecordStore.Sponsorships(memberIndex) = 0
        RecordStore.Royalties(memberIndex) = 0
        RecordStore.Fines(memberIndex) = 0

        RecordStore.EurovisionVotes(memberIndex) = 0
        RecordStore.EurovisionScores(memberIndex) = 0

        pt_team = Nothing

        Exit Sub

    End Sub

End Class
