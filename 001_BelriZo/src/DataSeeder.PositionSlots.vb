' Fills empty slots of the RecordStore player arrays with generated players in four passes, each
' aiming at a set total. It first tallies the stored players into per-position counters (gktot,
' midtot, fowtot), grouped by the role and position strings each record holds. The gk, mid and fow
' passes then draw a random position, refuse it when its counter has reached its cap, and
' otherwise write one full record into the first slot with an empty name. The second pass writes
' 150 players under one fixed position with no cap check. Every created player gets a unique full
' name, a birth date parsed under the culture set at the start, a role, a position, a foot, skills
' and cleared team, contract and money fields. Any exception ends the remaining passes and goes to
' the error log, and players already written stay in RecordStore.
Imports System.Globalization
Imports System.Linq
Imports System.Threading

Partial Module DataSeeder
    ''' <summary>
    ''' Takes no arguments and returns nothing. Results land only in the RecordStore arrays, which
    ''' the loops index from 0 to 3000, so each player array must hold at least 3001 entries.
    ''' </summary>
    Sub Generate()
        ' CDate in each pass parses the assembled birth date text with the current thread culture,
        ' so the culture fixed here decides how the day, month and year parts are read. The True
        ' argument lets user overrides of that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Reset in Finally but not read or changed anywhere in the passes.
        Dim slotIndex As Integer = 0
        ' Shared counter of players created in the current pass; each pass compares it with its
        ' own max entry and it is zeroed before the next pass.
        Dim created As Integer = 0
        ' Index drawn for each round of a capped pass; it selects both the cap and tally entry to
        ' check and the position string to write.
        Dim positionIndex As Integer = 0
        Dim coinFlip As Integer = 0
        Dim footRoll As Integer = 0
        ' Declared Integer, so the zero-padded strings assigned to these later are converted back
        ' to numbers and lose the padding: the text 05 becomes 5.
        Dim birthDay As Integer = 0
        Dim birthMonth As Integer = 0
        Dim birthYear As Integer = 0
        ' Candidate surname, redrawn until the full name it forms is not already stored.
        Dim surname As String = String.Empty
        ' Text built from day, month and year, handed to CDate.
        Dim birthDateText As String = String.Empty

        ' Gate for writing a player in the current round; set False when the drawn position is
        ' already at its cap.
        Dim canCreate As Boolean = True
        ' Starts at 0 and nothing in this method changes it, so every pass takes the FirstNames
        ' branch and the nationality string paired with it.
        Dim nameSource As Integer = 0
        Dim nameIndex As Integer = 0
        ' Set when the candidate full name matches a stored one; uniqueName ends the surname loop
        ' once a candidate passes.
        Dim duplicateFound As Boolean = False
        Dim uniqueName As Boolean = False
        Dim i As Integer = 0
        ' Slot being filled; otherIndex walks the other slots during the name check.
        Dim playerIndex As Integer = 0
        Dim otherIndex As Integer = 0
        ' Count of slots that already had a name when Generate started, across all roles.
        Dim existingCount As Integer = 0
        Dim remainingPlayers As Integer = 3000

        ' Targets per pass: index 0 for gk, 1 for the second pass, 2 for mid and 3 for fow; index
        ' 0 is raised by 75 before the gk pass uses it.
        Dim max(3) As Integer
        'count gk,def,mid,for power levels inside field
        Dim gk(7) As Integer
        ' Each cap array pairs with a tot array of the same length. A tot entry first counts the
        ' stored players at that position and then grows as the pass creates more, so stored
        ' players use up room under the cap.
        Dim gktot(7) As Integer
        ' Four entries, indices 0 to 3, filled below; the second pass checks no cap.
        Dim def(3) As Integer
        Dim deftot(3) As Integer
        ' Thirty mid positions (indices 0 to 29) and 29 fow positions (0 to 28); the random draws
        ' in each pass use exactly these index ranges.
        Dim mid(29) As Integer
        Dim midtot(29) As Integer
        Dim fow(28) As Integer
        Dim fowtot(28) As Integer

        Try
            'somma su tutta la squadra
            max(0) = 300 'max gk sum
            max(1) = 150 'max def sum
            max(2) = 1275 'max mid sum
            max(3) = 1200 'max for sum

            'compute max averages
            For i = 0 To 7
                ' 300 / 8 is 37.5 and Math.Ceiling gives 38, so each of the eight gk caps starts
                ' at 38; the Double result is narrowed to Integer on assignment.
                gk(i) = Math.Ceiling(max(0) / 8)
                gktot(i) = 0
            Next
            ' Position 7 gets 75 extra room, a cap of 113, and the gk target rises by the same 75
            ' to 375. The caps then add to 7 × 38 + 113 = 379, four places above the target.
            gk(7) += 75
            max(0) = max(0) + 75
            For i = 0 To 3
                ' 150 / 3 is exactly 50, so all four entries, index 3 included, get 50.
                def(i) = Math.Ceiling(max(1) / 3)
                deftot(i) = 0
            Next
            For i = 0 To 29
                ' 1275 / 30 is 42.5, Math.Ceiling gives 43, and the 2 added next raises each mid
                ' cap to 45.
                [mid](i) = Math.Ceiling(max(2) / 30)
                [mid](i) += 2
                midtot(i) = 0
            Next
            For i = 0 To 28
                ' 1200 / 29 is about 41.38, Math.Ceiling gives 42, and the 2 added next raises
                ' each fow cap to 44.
                fow(i) = Math.Ceiling(max(3) / 29)
                fow(i) += 2
                fowtot(i) = 0
            Next

            'decremento numero fuori rosa e lego power alle linee giocatori
            For i = 0 To 3000
                ' A non-empty name is what marks a slot as taken, here and in every pass below,
                ' which looks for the first slot whose name is empty.
                If RecordStore.PlayerName(i) <> String.Empty Then
                    existingCount += 1
                    ' Players are sorted by role string, then by position string; a record whose
                    ' role or position matches none of these cases still counts in existingCount
                    ' but raises no tally.
                    Select Case RecordStore.PlayerRole(i)
                        Case StringDecoder.GetString(1203340776)
                            ' The eight gk cases map positions to gktot indices in the same order
                            ' the gk pass uses when writing, so the cap check and the stored data
                            ' agree on which index is which position.
                            Select Case RecordStore.PlayerPosition(i)
                                Case StringDecoder.GetString(1203311161)
                                    gktot(0) += 1
                                Case StringDecoder.GetString(1203311567)
                                    gktot(1) += 1
                                Case StringDecoder.GetString(1203311582)
                                    gktot(2) += 1
                                Case StringDecoder.GetString(1203311587)
                                    gktot(3) += 1
                                Case StringDecoder.GetString(1203311606)
                                    gktot(4) += 1
                                Case StringDecoder.GetString(1203311492)
                                    gktot(5) += 1
                                Case StringDecoder.GetString(1203311497)
                                    gktot(6) += 1
                                ' Three position strings all count toward gk index 7, while the gk
                                ' pass writes only the first of them for index 7.
                                Case StringDecoder.GetString(1203341545), StringDecoder.GetString(1203315758), StringDecoder.GetString(1203299222)
                                    gktot(7) += 1
                            End Select
                        ' This role string comes from the same id that both the second and the mid
                        ' pass write, so players from both passes reach this branch; only
                        ' positions matching one of the thirty cases raise a midtot entry.
                        Case StringDecoder.GetString(1203340685)
                            Select Case RecordStore.PlayerPosition(i)
                                Case StringDecoder.GetString(1203348735)
                                    midtot(0) += 1
                                Case StringDecoder.GetString(1203348620)
                                    midtot(1) += 1
                                Case StringDecoder.GetString(1203348626)
                                    midtot(2) += 1
                                Case StringDecoder.GetString(1203348652)
                                    midtot(3) += 1
                                Case StringDecoder.GetString(1203348659)
                                    midtot(4) += 1
                                Case StringDecoder.GetString(1203348551)
                                    midtot(5) += 1
                                Case StringDecoder.GetString(1203348555)
                                    midtot(6) += 1
                                Case StringDecoder.GetString(1203348568)
                                    midtot(7) += 1
                                Case StringDecoder.GetString(1203348590)
                                    midtot(8) += 1
                                Case StringDecoder.GetString(1203348595)
                                    midtot(9) += 1
                                Case StringDecoder.GetString(1203348480)
                                    midtot(10) += 1
                                Case StringDecoder.GetString(1203348502)
                                    midtot(11) += 1
                                Case StringDecoder.GetString(1203348516)
                                    midtot(12) += 1
                                Case StringDecoder.GetString(1203348521)
                                    midtot(13) += 1
                                Case StringDecoder.GetString(1203348543)
                                    midtot(14) += 1
                                Case StringDecoder.GetString(1203348941)
                                    midtot(15) += 1
                                Case StringDecoder.GetString(1203348962)
                                    midtot(16) += 1
                                Case StringDecoder.GetString(1203348977)
                                    midtot(17) += 1
                                Case StringDecoder.GetString(1203348871)
                                    midtot(18) += 1
                                Case StringDecoder.GetString(1203348892)
                                    midtot(19) += 1
                                Case StringDecoder.GetString(1203348898)
                                    midtot(20) += 1
                                Case StringDecoder.GetString(1203348912)
                                    midtot(21) += 1
                                Case StringDecoder.GetString(1203348806)
                                    midtot(22) += 1
                                Case StringDecoder.GetString(1203348811)
                                    midtot(23) += 1
                                Case StringDecoder.GetString(1203348827)
                                    midtot(24) += 1
                                Case StringDecoder.GetString(1203348843)
                                    midtot(25) += 1
                                Case StringDecoder.GetString(1203348863)
                                    midtot(26) += 1
                                Case StringDecoder.GetString(1203348749)
                                    midtot(27) += 1
                                Case StringDecoder.GetString(1203348769)
                                    midtot(28) += 1
                                Case StringDecoder.GetString(1203348784)
                                    midtot(29) += 1
                            End Select
                        Case StringDecoder.GetString(1203340690)
                            ' The 29 fow cases map positions to fowtot indices 0 to 28 in the same
                            ' order the fow pass writes them, keeping stored and created players
                            ' under the same caps.
                            Select Case RecordStore.PlayerPosition(i)
                                Case StringDecoder.GetString(1203349186)
                                    fowtot(0) += 1
                                Case StringDecoder.GetString(1203349206)
                                    fowtot(1) += 1
                                Case StringDecoder.GetString(1203349223)
                                    fowtot(2) += 1
                                Case StringDecoder.GetString(1203349238)
                                    fowtot(3) += 1
                                Case StringDecoder.GetString(1203349242)
                                    fowtot(4) += 1
                                Case StringDecoder.GetString(1203349134)
                                    fowtot(5) += 1
                                Case StringDecoder.GetString(1203349150)
                                    fowtot(6) += 1
                                Case StringDecoder.GetString(1203349155)
                                    fowtot(7) += 1
                                Case StringDecoder.GetString(1203349175)
                                    fowtot(8) += 1
                                Case StringDecoder.GetString(1203349060)
                                    fowtot(9) += 1
                                Case StringDecoder.GetString(1203349078)
                                    fowtot(10) += 1
                                Case StringDecoder.GetString(1203349083)
                                    fowtot(11) += 1
                                Case StringDecoder.GetString(1203349102)
                                    fowtot(12) += 1
                                Case StringDecoder.GetString(1203349116)
                                    fowtot(13) += 1
                                Case StringDecoder.GetString(1203348995)
                                    fowtot(14) += 1
                                Case StringDecoder.GetString(1203349014)
                                    fowtot(15) += 1
                                Case StringDecoder.GetString(1203349018)
                                    fowtot(16) += 1
                                Case StringDecoder.GetString(1203349033)
                                    fowtot(17) += 1
                                Case StringDecoder.GetString(1203349051)
                                    fowtot(18) += 1
                                Case StringDecoder.GetString(1203349455)
                                    fowtot(19) += 1
                                Case StringDecoder.GetString(1203349468)
                                    fowtot(20) += 1
                                Case StringDecoder.GetString(1203349487)
                                    fowtot(21) += 1
                                Case StringDecoder.GetString(1203349503)
                                    fowtot(22) += 1
                                Case StringDecoder.GetString(1203349391)
                                    fowtot(23) += 1
                                Case StringDecoder.GetString(1203349395)
                                    fowtot(24) += 1
                                Case StringDecoder.GetString(1203349410)
                                    fowtot(25) += 1
                                Case StringDecoder.GetString(1203349431)
                                    fowtot(26) += 1
                                Case StringDecoder.GetString(1203349322)
                                    fowtot(27) += 1
                                Case StringDecoder.GetString(1203349336)
                                    fowtot(28) += 1
                            End Select
                    End Select
                End If
            Next
            'decremento i fuori rosa
            remainingPlayers = remainingPlayers - existingCount
            ' A position already at its cap is redrawn without advancing created, so this loop
            ' reaches max(0) only while the open room left across the eight positions still covers
            ' what remains to create. Goalkeepers counted above use up that room. If more than 4 of
            ' them sit within their caps, fewer than 375 places remain and the loop stops once
            ' every position is full.
            While created <> max(0)
                ' Reset every round so a refusal for a full position does not carry over into the
                ' next draw.
                canCreate = True
                ' Draws one of the eight gk positions; the bounds 0 and 7 match the gk and gktot
                ' indices.
                positionIndex = ScoreHelpers.RandomBetween(0, 7)
                coinFlip = ScoreHelpers.RandomBetween(1, 2)
                ' A full position only refuses this round: created does not advance, and the next
                ' round draws again.
                If gktot(positionIndex) >= gk(positionIndex) Then
                    canCreate = False
                    ' Compares every gktot entry with its cap. When none has room the pass ends
                    ' with created below 375; without this exit a round with every position full
                    ' would keep redrawing and never end.
                    If Enumerable.Range(0, gk.Length).All(Function(k) gktot(k) >= gk(k)) Then Exit While
                End If
                If canCreate Then
                    ' Scans from slot 0 for the first empty name, so gaps left at low indices fill
                    ' before later slots.
                    For playerIndex = 0 To 3000
                        If RecordStore.PlayerName(playerIndex) = String.Empty Then
                            If nameSource = 0 Then
                                ' FirstNameCount - 2 is passed straight to RandomBetween as the
                                ' upper bound; which list entries can come up depends on how that
                                ' helper treats its bounds.
                                nameIndex = ScoreHelpers.RandomBetween(0, RecordStore.FirstNameCount - 2)
                                RecordStore.PlayerName(playerIndex) = RecordStore.FirstNames(nameIndex)
                                ' The nationality string is chosen together with the name list, so
                                ' name source and nationality always match.
                                RecordStore.PlayerNationality(playerIndex) = StringDecoder.GetString(1203307816)
                            ElseIf nameSource = 1 Then
                                nameIndex = ScoreHelpers.RandomBetween(0, RecordStore.OtherFirstNameCount - 2)
                                RecordStore.PlayerName(playerIndex) = RecordStore.OtherFirstNames(nameIndex)
                                RecordStore.PlayerNationality(playerIndex) = StringDecoder.GetString(1203311156)
                            End If
                            duplicateFound = False
                            uniqueName = False
                            ' Redraws a surname until the full name it forms matches no stored
                            ' name. If every surname drawn collides with that first name, this
                            ' loop keeps going, so it depends on free combinations existing.
                            While uniqueName = False
                                surname = String.Empty
                                ' Surnames are drawn by index between 1 and 5555, so the Surnames
                                ' array must reach that far.
                                surname = RecordStore.Surnames(ScoreHelpers.RandomBetween(1, 5555))
                                duplicateFound = False
                                ' Checks the candidate against every named slot from 0 to 3000 and
                                ' stops at the first exact match.
                                For otherIndex = 0 To 3000
                                    If RecordStore.PlayerName(otherIndex) <> String.Empty Then
                                        ' The candidate is built as first name, separator string
                                        ' and surname, the same way the name is stored below, so
                                        ' the comparison tests the exact text that would be saved.
                                        If RecordStore.PlayerName(otherIndex) = RecordStore.PlayerName(playerIndex) + StringDecoder.GetString(1203339491) + surname Then
                                            duplicateFound = True
                                            Exit For
                                        End If
                                    End If
                                Next
                                If duplicateFound = False Then
                                    uniqueName = True
                                End If
                            End While
                            ' The slot holds only the first name until the surname passes the
                            ' check; only then is the full name stored.
                            RecordStore.PlayerName(playerIndex) = RecordStore.PlayerName(playerIndex) + StringDecoder.GetString(1203339491) + surname
                            ' Days stop at 28 so every month, February included, gives a valid
                            ' date.
                            birthDay = ScoreHelpers.RandomBetween(1, 28).ToString.PadLeft(2, "0"c)
                            birthMonth = ScoreHelpers.RandomBetween(1, 12).ToString.PadLeft(2, "0"c)
                            ' The year bounds come from Now2 formatted and converted with CInt,
                            ' minus 42 and minus 21: a formatted value of 2020 gives bounds 1978
                            ' and 1999. If the formatted text is not a number, CInt throws and
                            ' Catch ends all passes.
                            birthYear = ScoreHelpers.RandomBetween(CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) - 42, CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) - 21)
                            ' The parts are joined day first, then month, then year, with the same
                            ' separator string between each pair, for example 7, separator, 3,
                            ' separator, 1990.
                            birthDateText = birthDay & StringDecoder.GetString(1203311224) & birthMonth & StringDecoder.GetString(1203311224) & birthYear
                            ' CDate reads this text under the culture set at the top; a culture
                            ' that reads the first part as the month would see days up to 28 as
                            ' months and throw, sending control to Catch.
                            RecordStore.PlayerBirthDate(playerIndex) = CDate(birthDateText)
                            ' The scan above tallies this role under the gk counters.
                            RecordStore.PlayerRole(playerIndex) = StringDecoder.GetString(1203340776)
                            ' Turns the drawn index back into the position string the scan counts
                            ' at that gktot index; index 7 writes the first of its three strings.
                            Select Case positionIndex
                                Case 0
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203311161)
                                Case 1
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203311567)
                                Case 2
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203311582)
                                Case 3
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203311587)
                                Case 4
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203311606)
                                Case 5
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203311492)
                                Case 6
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203311497)
                                Case 7
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203341545)
                            End Select
                            ' Only a roll of 2 picks the first foot string; every other roll picks
                            ' the second. Only column 0 of the two-dimensional PlayerFoot array is
                            ' set.
                            footRoll = ScoreHelpers.RandomBetween(1, 4)
                            If footRoll = 2 Then
                                RecordStore.PlayerFoot(playerIndex, 0) = StringDecoder.GetString(1203299253)
                            Else
                                RecordStore.PlayerFoot(playerIndex, 0) = StringDecoder.GetString(1203299256)
                            End If
                            ' A new player starts with no team, former team, tag or remark, a
                            ' contract end of DateTime.MaxValue, zero contract years, salary and
                            ' value, and no loan.
                            RecordStore.PlayerTeam(playerIndex) = String.Empty
                            RecordStore.PlayerFormerTeam(playerIndex) = String.Empty
                            RecordStore.PlayerContractEnd(playerIndex) = DateTime.MaxValue
                            RecordStore.PlayerContractYears(playerIndex) = 0
                            RecordStore.PlayerTag(playerIndex) = String.Empty
                            RecordStore.PlayerRemark(playerIndex) = String.Empty
                            RecordStore.PlayerSalary(playerIndex) = 0
                            RecordStore.PlayerValue(playerIndex) = 0
                            RecordStore.PlayerLoaned(playerIndex) = False
                            ' Each of the four skills is drawn separately between 25 and 100.
                            RecordStore.PlayerSkill1(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill2(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill3(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill4(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            ' Match count starts at 0 and the player starts off the list.
                            RecordStore.PlayerMatches(playerIndex) = 0
                            RecordStore.PlayerListed(playerIndex) = False
                            ' Stops after one slot is written, so each round creates at most one
                            ' player.
                            Exit For
                        End If
                    Next
                    ' The tally for the drawn position rises together with created, so the next
                    ' cap check counts this new player.
                    gktot(positionIndex) += 1
                    created += 1
                End If
            End While
            ' created is shared by all four passes, so it must be zeroed here or the next pass
            ' would start from the gk total.
            created = 0
            ' Runs until exactly 150 players are written. It draws no position and checks no cap,
            ' so it never stops early and stored players with this role do not reduce its count.
            While created <> max(1)
                canCreate = True
                coinFlip = ScoreHelpers.RandomBetween(1, 2)
                ' canCreate was set True just above, so this block runs on every round.
                If canCreate Then
                    ' Same first-empty-slot scan as the gk pass; slots the gk pass just filled are
                    ' skipped.
                    For playerIndex = 0 To 3000
                        If RecordStore.PlayerName(playerIndex) = String.Empty Then
                            If nameSource = 0 Then
                                ' Same first name draw as the gk pass, with FirstNameCount - 2 as
                                ' the upper bound.
                                nameIndex = ScoreHelpers.RandomBetween(0, RecordStore.FirstNameCount - 2)
                                RecordStore.PlayerName(playerIndex) = RecordStore.FirstNames(nameIndex)
                                RecordStore.PlayerNationality(playerIndex) = StringDecoder.GetString(1203307816)
                            ElseIf nameSource = 1 Then
                                nameIndex = ScoreHelpers.RandomBetween(0, RecordStore.OtherFirstNameCount - 2)
                                RecordStore.PlayerName(playerIndex) = RecordStore.OtherFirstNames(nameIndex)
                                RecordStore.PlayerNationality(playerIndex) = StringDecoder.GetString(1203311156)
                            End If
                            duplicateFound = False
                            uniqueName = False
                            ' Same surname retry as the gk pass; the check also sees the players
                            ' the gk pass just created.
                            While uniqueName = False
                                surname = String.Empty
                                surname = RecordStore.Surnames(ScoreHelpers.RandomBetween(1, 5555))
                                duplicateFound = False
                                For otherIndex = 0 To 3000
                                    If RecordStore.PlayerName(otherIndex) <> String.Empty Then
                                        If RecordStore.PlayerName(otherIndex) = RecordStore.PlayerName(playerIndex) + StringDecoder.GetString(1203339491) + surname Then
                                            duplicateFound = True
                                            Exit For
                                        End If
                                    End If
                                Next
                                If duplicateFound = False Then
                                    uniqueName = True
                                End If
                            End While
                            ' The full name is stored only after a surname passes the check above.
                            RecordStore.PlayerName(playerIndex) = RecordStore.PlayerName(playerIndex) + StringDecoder.GetString(1203339491) + surname
                            birthDay = ScoreHelpers.RandomBetween(1, 28).ToString.PadLeft(2, "0"c)
                            birthMonth = ScoreHelpers.RandomBetween(1, 12).ToString.PadLeft(2, "0"c)
                            ' Same year bounds as the gk pass, 42 to 21 below the number Now2
                            ' formats to.
                            birthYear = ScoreHelpers.RandomBetween(CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) - 42, CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) - 21)
                            birthDateText = birthDay & StringDecoder.GetString(1203311224) & birthMonth & StringDecoder.GetString(1203311224) & birthYear
                            ' Same CDate parse as the gk pass, under the culture set at the top.
                            RecordStore.PlayerBirthDate(playerIndex) = CDate(birthDateText)
                            ' The mid pass writes this same role id, so the scan in a later run
                            ' counts players from both passes in its mid branch.
                            RecordStore.PlayerRole(playerIndex) = StringDecoder.GetString(1203340685)
                            ' Every player of this pass gets the same fixed position string
                            ' instead of a drawn one.
                            RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203315552)
                            ' Same foot rule: only a roll of 2 gives the first string.
                            footRoll = ScoreHelpers.RandomBetween(1, 4)
                            If footRoll = 2 Then
                                RecordStore.PlayerFoot(playerIndex, 0) = StringDecoder.GetString(1203299253)
                            Else
                                RecordStore.PlayerFoot(playerIndex, 0) = StringDecoder.GetString(1203299256)
                            End If
                            ' Same cleared team, contract and money fields as the gk pass.
                            RecordStore.PlayerTeam(playerIndex) = String.Empty
                            RecordStore.PlayerFormerTeam(playerIndex) = String.Empty
                            RecordStore.PlayerContractEnd(playerIndex) = DateTime.MaxValue
                            RecordStore.PlayerContractYears(playerIndex) = 0
                            RecordStore.PlayerTag(playerIndex) = String.Empty
                            RecordStore.PlayerRemark(playerIndex) = String.Empty
                            RecordStore.PlayerSalary(playerIndex) = 0
                            RecordStore.PlayerValue(playerIndex) = 0
                            RecordStore.PlayerLoaned(playerIndex) = False
                            ' Four skills drawn separately between 25 and 100, as in every pass.
                            RecordStore.PlayerSkill1(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill2(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill3(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill4(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerMatches(playerIndex) = 0
                            RecordStore.PlayerListed(playerIndex) = False
                            ' One player per round, as in the gk pass.
                            Exit For
                        End If
                    Next
                    ' Only created advances here; this pass has no tally array to update.
                    created += 1
                End If
            End While
            ' Zeroed again so the mid pass counts from 0 toward 1275.
            created = 0
            ' Same steps as the goalkeeper pass, with 30 caps of 45 against 1275 to create. More
            ' than 75 counted players within their caps leave too little room, and the loop stops
            ' once every position is full.
            While created <> max(2)
                ' Reset each round, as in the gk pass, so a refusal does not carry over.
                canCreate = True
                ' Draws one of the 30 mid positions, indices 0 to 29, matching mid and midtot.
                positionIndex = ScoreHelpers.RandomBetween(0, 29)
                coinFlip = ScoreHelpers.RandomBetween(1, 2)
                ' A position at 45 or more refuses this round and another index is drawn; stored
                ' players counted by the scan make the limit come sooner.
                If midtot(positionIndex) >= mid(positionIndex) Then
                    canCreate = False
                    ' Checks all 30 tallies against their caps; without this exit a round with
                    ' every position full would keep redrawing.
                    If Enumerable.Range(0, mid.Length).All(Function(k) midtot(k) >= mid(k)) Then Exit While
                End If
                If canCreate Then
                    ' Starts from slot 0 again; slots taken by the first two passes are skipped.
                    For playerIndex = 0 To 3000
                        If RecordStore.PlayerName(playerIndex) = String.Empty Then
                            If nameSource = 0 Then
                                ' Same first name draw and nationality pairing as the gk pass.
                                nameIndex = ScoreHelpers.RandomBetween(0, RecordStore.FirstNameCount - 2)
                                RecordStore.PlayerName(playerIndex) = RecordStore.FirstNames(nameIndex)
                                RecordStore.PlayerNationality(playerIndex) = StringDecoder.GetString(1203307816)
                            ElseIf nameSource = 1 Then
                                nameIndex = ScoreHelpers.RandomBetween(0, RecordStore.OtherFirstNameCount - 2)
                                RecordStore.PlayerName(playerIndex) = RecordStore.OtherFirstNames(nameIndex)
                                RecordStore.PlayerNationality(playerIndex) = StringDecoder.GetString(1203311156)
                            End If
                            duplicateFound = False
                            uniqueName = False
                            ' Same surname retry as the gk pass; the check covers every player
                            ' written so far, including those from the first two passes.
                            While uniqueName = False
                                surname = String.Empty
                                surname = RecordStore.Surnames(ScoreHelpers.RandomBetween(1, 5555))
                                duplicateFound = False
                                For otherIndex = 0 To 3000
                                    If RecordStore.PlayerName(otherIndex) <> String.Empty Then
                                        If RecordStore.PlayerName(otherIndex) = RecordStore.PlayerName(playerIndex) + StringDecoder.GetString(1203339491) + surname Then
                                            duplicateFound = True
                                            Exit For
                                        End If
                                    End If
                                Next
                                If duplicateFound = False Then
                                    uniqueName = True
                                End If
                            End While
                            ' Full name stored only after the check passes.
                            RecordStore.PlayerName(playerIndex) = RecordStore.PlayerName(playerIndex) + StringDecoder.GetString(1203339491) + surname
                            ' Day kept to 28 so any month gives a valid date.
                            birthDay = ScoreHelpers.RandomBetween(1, 28).ToString.PadLeft(2, "0"c)
                            birthMonth = ScoreHelpers.RandomBetween(1, 12).ToString.PadLeft(2, "0"c)
                            ' Same year bounds as in the earlier passes.
                            birthYear = ScoreHelpers.RandomBetween(CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) - 42, CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) - 21)
                            birthDateText = birthDay & StringDecoder.GetString(1203311224) & birthMonth & StringDecoder.GetString(1203311224) & birthYear
                            ' Same CDate parse; a failure here ends the mid and fow passes through
                            ' Catch.
                            RecordStore.PlayerBirthDate(playerIndex) = CDate(birthDateText)
                            ' Same role id as the second pass.
                            RecordStore.PlayerRole(playerIndex) = StringDecoder.GetString(1203340685)
                            ' The 30 cases list the same position ids, in the same index order, as
                            ' the scan's mid branch, so midtot stays in step with stored data.
                            Select Case positionIndex
                                Case 0
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348735)
                                Case 1
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348620)
                                Case 2
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348626)
                                Case 3
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348652)
                                Case 4
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348659)
                                Case 5
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348551)
                                Case 6
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348555)
                                Case 7
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348568)
                                Case 8
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348590)
                                Case 9
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348595)
                                Case 10
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348480)
                                Case 11
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348502)
                                Case 12
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348516)
                                Case 13
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348521)
                                Case 14
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348543)
                                Case 15
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348941)
                                Case 16
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348962)
                                Case 17
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348977)
                                Case 18
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348871)
                                Case 19
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348892)
                                Case 20
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348898)
                                Case 21
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348912)
                                Case 22
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348806)
                                Case 23
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348811)
                                Case 24
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348827)
                                Case 25
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348843)
                                Case 26
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348863)
                                Case 27
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348749)
                                Case 28
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348769)
                                Case 29
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348784)
                            End Select
                            ' Same foot rule as the other passes.
                            footRoll = ScoreHelpers.RandomBetween(1, 4)
                            If footRoll = 2 Then
                                RecordStore.PlayerFoot(playerIndex, 0) = StringDecoder.GetString(1203299253)
                            Else
                                RecordStore.PlayerFoot(playerIndex, 0) = StringDecoder.GetString(1203299256)
                            End If
                            ' Same cleared team, contract and money fields.
                            RecordStore.PlayerTeam(playerIndex) = String.Empty
                            RecordStore.PlayerFormerTeam(playerIndex) = String.Empty
                            RecordStore.PlayerContractEnd(playerIndex) = DateTime.MaxValue
                            RecordStore.PlayerContractYears(playerIndex) = 0
                            RecordStore.PlayerTag(playerIndex) = String.Empty
                            RecordStore.PlayerRemark(playerIndex) = String.Empty
                            RecordStore.PlayerSalary(playerIndex) = 0
                            RecordStore.PlayerValue(playerIndex) = 0
                            RecordStore.PlayerLoaned(playerIndex) = False
                            ' Skills drawn between 25 and 100, as in the other passes.
                            RecordStore.PlayerSkill1(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill2(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill3(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill4(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerMatches(playerIndex) = 0
                            RecordStore.PlayerListed(playerIndex) = False
                            ' Stops after one slot is written.
                            Exit For
                        End If
                    Next
                    ' The tally rises with created, so the next cap check sees this player.
                    midtot(positionIndex) += 1
                    created += 1
                End If
            End While
            ' Zeroed so the fow pass counts from 0 toward 1200.
            created = 0
            ' Same steps as the goalkeeper pass, with 29 caps of 44 against 1200 to create. More
            ' than 76 counted players within their caps leave too little room, and the loop stops
            ' once every position is full.
            While created <> max(3)
                ' Reset each round, as in the other capped passes.
                canCreate = True
                ' Draws one of the 29 fow positions, indices 0 to 28, matching fow and fowtot.
                positionIndex = ScoreHelpers.RandomBetween(0, 28)
                coinFlip = ScoreHelpers.RandomBetween(1, 2)
                ' A position at 44 or more refuses this round without advancing created.
                If fowtot(positionIndex) >= fow(positionIndex) Then
                    canCreate = False
                    ' Ends the pass once every fowtot entry has reached its cap, so the loop
                    ' cannot keep redrawing without end.
                    If Enumerable.Range(0, fow.Length).All(Function(k) fowtot(k) >= fow(k)) Then Exit While
                End If
                If canCreate Then
                    ' First-empty-slot scan; by now the earlier passes may have filled many low
                    ' slots.
                    For playerIndex = 0 To 3000
                        If RecordStore.PlayerName(playerIndex) = String.Empty Then
                            If nameSource = 0 Then
                                ' Same first name draw and nationality pairing as before.
                                nameIndex = ScoreHelpers.RandomBetween(0, RecordStore.FirstNameCount - 2)
                                RecordStore.PlayerName(playerIndex) = RecordStore.FirstNames(nameIndex)
                                RecordStore.PlayerNationality(playerIndex) = StringDecoder.GetString(1203307816)
                            ElseIf nameSource = 1 Then
                                nameIndex = ScoreHelpers.RandomBetween(0, RecordStore.OtherFirstNameCount - 2)
                                RecordStore.PlayerName(playerIndex) = RecordStore.OtherFirstNames(nameIndex)
                                RecordStore.PlayerNationality(playerIndex) = StringDecoder.GetString(1203311156)
                            End If
                            duplicateFound = False
                            uniqueName = False
                            ' Same surname retry; it checks against all players written so far in
                            ' every pass.
                            While uniqueName = False
                                surname = String.Empty
                                surname = RecordStore.Surnames(ScoreHelpers.RandomBetween(1, 5555))
                                duplicateFound = False
                                For otherIndex = 0 To 3000
                                    If RecordStore.PlayerName(otherIndex) <> String.Empty Then
                                        If RecordStore.PlayerName(otherIndex) = RecordStore.PlayerName(playerIndex) + StringDecoder.GetString(1203339491) + surname Then
                                            duplicateFound = True
                                            Exit For
                                        End If
                                    End If
                                Next
                                If duplicateFound = False Then
                                    uniqueName = True
                                End If
                            End While
                            ' Full name stored only after the check passes.
                            RecordStore.PlayerName(playerIndex) = RecordStore.PlayerName(playerIndex) + StringDecoder.GetString(1203339491) + surname
                            ' Day kept to 28 so any month gives a valid date.
                            birthDay = ScoreHelpers.RandomBetween(1, 28).ToString.PadLeft(2, "0"c)
                            birthMonth = ScoreHelpers.RandomBetween(1, 12).ToString.PadLeft(2, "0"c)
                            ' Same year bounds as in the earlier passes.
                            birthYear = ScoreHelpers.RandomBetween(CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) - 42, CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) - 21)
                            birthDateText = birthDay & StringDecoder.GetString(1203311224) & birthMonth & StringDecoder.GetString(1203311224) & birthYear
                            ' Same CDate parse under the culture set at the top.
                            RecordStore.PlayerBirthDate(playerIndex) = CDate(birthDateText)
                            ' The scan above tallies this role under the fow counters.
                            RecordStore.PlayerRole(playerIndex) = StringDecoder.GetString(1203340690)
                            ' Case order matches the scan's fow branch index for index, so fowtot
                            ' counts the same position strings this writes.
                            Select Case positionIndex
                                Case 0
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349186)
                                Case 1
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349206)
                                Case 2
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349223)
                                Case 3
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349238)
                                Case 4
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349242)
                                Case 5
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349134)
                                Case 6
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349150)
                                Case 7
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349155)
                                Case 8
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349175)
                                Case 9
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349060)
                                Case 10
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349078)
                                Case 11
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349083)
                                Case 12
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349102)
                                Case 13
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349116)
                                Case 14
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203348995)
                                Case 15
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349014)
                                Case 16
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349018)
                                Case 17
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349033)
                                Case 18
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349051)
                                Case 19
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349455)
                                Case 20
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349468)
                                Case 21
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349487)
                                Case 22
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349503)
                                Case 23
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349391)
                                Case 24
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349395)
                                Case 25
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349410)
                                Case 26
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349431)
                                Case 27
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349322)
                                Case 28
                                    RecordStore.PlayerPosition(playerIndex) = StringDecoder.GetString(1203349336)
                            End Select
                            ' Same foot rule: a roll of 2 gives the first string.
                            footRoll = ScoreHelpers.RandomBetween(1, 4)
                            If footRoll = 2 Then
                                RecordStore.PlayerFoot(playerIndex, 0) = StringDecoder.GetString(1203299253)
                            Else
                                RecordStore.PlayerFoot(playerIndex, 0) = StringDecoder.GetString(1203299256)
                            End If
                            ' Same cleared team, contract and money fields as the other passes.
                            RecordStore.PlayerTeam(playerIndex) = String.Empty
                            RecordStore.PlayerFormerTeam(playerIndex) = String.Empty
                            RecordStore.PlayerContractEnd(playerIndex) = DateTime.MaxValue
                            RecordStore.PlayerContractYears(playerIndex) = 0
                            RecordStore.PlayerTag(playerIndex) = String.Empty
                            RecordStore.PlayerRemark(playerIndex) = String.Empty
                            RecordStore.PlayerSalary(playerIndex) = 0
                            RecordStore.PlayerValue(playerIndex) = 0
                            RecordStore.PlayerLoaned(playerIndex) = False
                            ' Skills drawn between 25 and 100.
                            RecordStore.PlayerSkill1(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill2(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill3(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerSkill4(playerIndex) = ScoreHelpers.RandomBetween(25, 100)
                            RecordStore.PlayerMatches(playerIndex) = 0
                            RecordStore.PlayerListed(playerIndex) = False
                            ' One player per round.
                            Exit For
                        End If
                    Next
                    ' The tally rises with created so the cap check counts this player on the next
                    ' round.
                    fowtot(positionIndex) += 1
                    created += 1
                End If
            End While
        Catch ex As Exception
            ' Any exception from any pass lands here, for example a failed CInt or CDate or an
            ' index past the end of a RecordStore array. The message and full exception text are
            ' written to the error log and Generate returns without rethrowing; players already
            ' written are not removed.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            ' Runs after success or after a logged failure. It clears only this method's own
            ' variables and arrays and writes nothing to RecordStore.
            i = 0
            playerIndex = 0
            otherIndex = 0
            existingCount = 0
            remainingPlayers = 0
            max = Nothing
            gk = Nothing
            gktot = Nothing
            def = Nothing
            deftot = Nothing
            mid = Nothing
            midtot = Nothing
            fow = Nothing
            fowtot = Nothing
            slotIndex = 0
            created = 0
            positionIndex = 0
            coinFlip = 0
            footRoll = 0
            canCreate = Nothing
            nameSource = Nothing
            nameIndex = Nothing
            duplicateFound = Nothing
            uniqueName = Nothing
            surname = Nothing
            birthDay = Nothing
            birthMonth = Nothing
            birthYear = Nothing
            birthDateText = Nothing
        End Try
    End Sub
End Module
