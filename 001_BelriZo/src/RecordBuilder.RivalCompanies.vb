' Generates three random rival teams and their members, and stores each one as a text row joined
' by a separator in shared tables. BuildRecords2 first reads four name lists from files in the
' application folder into fixed arrays. For each team it then draws a company name that is not yet
' used, picks a team size and a first-name source, and generates each member's name, birth date
' and scores. Member rows go into Options, team rows into LocalEntries, and each team name into
' the Cells grid. None of these tables is declared in the method, and what is written to them
' stays even if a later step fails.
Imports System.Globalization
Imports System.IO
Imports System.Threading

Partial Module RecordBuilder
    ''' <summary>
    ''' Takes no arguments and returns nothing. Its results are the rows added to Options,
    ''' LocalEntries and Cells and the entries cleared in RecordStore.MemberFlags. It reads
    ''' RecordStore.UsedNames, RecordStore.UsedNameLast, RecordStore.CurrentCategory,
    ''' RecordStore.Now2 and RecordStore.BonusEligible, so these must hold usable values before it
    ''' is called.
    ''' </summary>
    Public Sub BuildRecords2()
        ' Both cultures are set to the culture named by the StringDecoder value before any other
        ' step. CDate on the built birth-date text and the conversion of Date values during row
        ' concatenation both follow the current thread culture. The True argument lets user
        ' overrides of that culture apply. If this moved below the member loop, date parsing would
        ' depend on whatever culture the thread already had.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Running sums of the seven member scores for the team being built. They are divided by
        ' that team's member count when its members are done and reset to zero before the next
        ' team, so each team average covers only its own members.
        Dim totalScoreA, totalScoreB, totalScoreC, totalScoreD, totalScoreE, totalScoreF, totalScoreG As Integer
        ' Holds up to 971 company names, at indices 0 to 970. companyLast records the index of the
        ' most recently filled slot and is the upper bound for random draws. The other three lists
        ' follow the same pattern with 3,362, 3,906 and 7,256 slots.
        Dim companyNames(970) As String
        Dim companyLast, firstNamesALast, firstNamesBLast, lastNamesLast As Integer
        Dim firstNamesB(3905) As String
        Dim nameFree As Boolean = False
        Dim slot As Integer = 0
        Dim pick As Integer
        Dim index As Integer = 0
        Dim line As String
        Dim nameAccepted As Boolean
        Dim entry As Integer = 0
        Dim firstNamesA(3361), lastNames(7255) As String
        Dim birthDay, listPick, birthMonth, roll As Integer
        Dim memberCount As Integer
        Dim firstNameList As String
        Dim birthYear, choice As Integer
        Dim candidate, birthDateText As String
        Dim baseYear As Long
        Dim descriptionChoice As Integer
        Dim extraText As String

        ' Per-member fields with 21 slots each (0 to 20). They are not cleared between teams, so
        ' the members of all three teams share these arrays. At most 5 members per team means
        ' three teams fill at most 15 slots. The same slot index is also used for
        ' RecordStore.BonusEligible and RecordStore.MemberFlags.
        Dim memberFirstNames(20), memberLastNames(20), memberCategories(20), memberDescriptions(20), memberNameLists(20), memberNotes(20), memberTeams(20), memberStatus(20) As String
        Dim memberText1(20), memberText2(20), memberText3(20), memberText4(20), memberText5(20), memberText6(20), memberText7(20) As String
        ' memberTextGrid has 201 rows, but only rows 0 to 20 are reached through the member slot.
        ' All six of its columns go into each member row, and none is assigned in this method, so
        ' they come out as empty text.
        Dim memberTextGrid(200, 5) As String
        Dim memberBirthDates(20), memberDate1(20), memberDate2(20), memberDate3(20), memberDate4(20), memberDate5(20) As Date
        Dim memberActive(20), memberHasBonus(20), memberFlag1(20), memberFlag2(20), memberFlag3(20), memberFlag4(20), memberFlag5(20), memberFlag6(20), memberFlag7(20), memberFlag8(20) As Boolean
        Dim memberScoreA(20), memberScoreB(20), memberScoreC(20), memberScoreD(20), memberScoreE(20), memberScoreF(20), memberScoreG(20) As Integer
        Dim memberBonus(20), memberLevelA(20), memberLevelB(20), memberRank(20) As Integer
        Dim memberValue1(20), memberValue2(20), memberValue3(20), memberValue4(20), memberValue5(20), memberValue6(20), memberValue7(20), memberValue8(20), memberValue9(20), memberValue10(20) As Integer
        Dim memberValue11(20), memberValue12(20), memberValue13(20), memberValue14(20), memberValue15(20), memberValue16(20), memberValue17(20), memberValue18(20), memberValue19(20), memberValue20(20) As Integer
        Dim memberValue21(20), memberValue22(20), memberValue23(20), memberValue24(20), memberValue25(20), memberValue26(20), memberValue27(20), memberValue28(20), memberValue29(20), memberValue30(20) As Integer
        ' Each member has twelve columns (0 to 11) in each of the four monthly tables. All 48
        ' values are written into the member row in the order A, B, C, D, and they stay at zero in
        ' this method.
        Dim memberMonthlyA(20, 11), memberMonthlyB(20, 11), memberMonthlyC(20, 11), memberMonthlyD(20, 11) As Integer
        Dim memberAmount1(20), memberAmount2(20), memberAmount3(20), memberAmount4(20), memberAmount5(20), memberAmount6(20), memberAmount7(20), memberAmount8(20), memberAmount9(20), memberAmount10(20) As Long
        Dim memberAmount11(20), memberAmount12(20), memberAmount13(20), memberAmount14(20), memberAmount15(20), memberAmount16(20), memberAmount17(20), memberAmount18(20), memberAmount19(20), memberAmount20(20) As Long
        Dim memberAmount21(20), memberAmount22(20), memberAmount23(20), memberAmount24(20), memberAmount25(20), memberAmount26(20), memberAmount27(20), memberAmount28(20) As Long

        ' Team fields with four slots (0 to 3), but only indices 0 to 2 are filled because exactly
        ' three teams are built. teamNames also serves as the list of names already taken in this
        ' call when a new company name is checked.
        Dim teamNames(3), teamTypes(3), teamCategories(3), teamDescriptions(3) As String
        Dim teamText1(3), teamText2(3), teamText3(3), teamText4(3), teamText5(3), teamText6(3), teamText7(3), teamText8(3) As String
        Dim teamTextGrid1(3, 3), teamTextGrid2(3, 5) As String
        Dim teamSizes(3), teamScoreA(3), teamScoreB(3), teamScoreC(3), teamScoreD(3), teamScoreE(3), teamScoreF(3), teamScoreG(3) As Integer
        Dim teamFlag1(3), teamFlag2(3), teamFlag3(3), teamFlag4(3), teamFlag5(3), teamFlag6(3), teamFlag7(3), teamFlag8(3), teamFlag9(3) As Boolean
        Dim teamValue1(3), teamValue2(3), teamValue3(3), teamValue4(3), teamValue5(3), teamValue6(3), teamValue7(3), teamValue8(3), teamValue9(3), teamValue10(3), teamValue11(3) As Integer
        Dim teamValue12(3), teamValue13(3), teamValue14(3), teamValue15(3), teamValue16(3), teamValue17(3), teamValue18(3), teamValue19(3), teamValue20(3), teamValue21(3), teamValue22(3) As Integer
        Dim teamValue23(3), teamValue24(3), teamValue25(3), teamValue26(3), teamValue27(3), teamValue28(3), teamValue29(3), teamValue30(3), teamValue31(3), teamValue32(3), teamValue33(3) As Integer
        Dim teamMonthlyA(3, 11), teamMonthlyB(3, 11), teamMonthlyC(3, 11), teamMonthlyD(3, 11) As Integer
        Dim teamAmount1(3), teamAmount2(3), teamAmount3(3), teamAmount4(3), teamAmount5(3), teamAmount6(3), teamAmount7(3), teamAmount8(3), teamAmount9(3), teamAmount10(3), teamAmount11(3) As Long
        Dim teamAmount12(3), teamAmount13(3), teamAmount14(3), teamAmount15(3), teamAmount16(3), teamAmount17(3), teamAmount18(3), teamAmount19(3), teamAmount20(3), teamAmount21(3), teamAmount22(3) As Long
        ' These team dates are never assigned here, so the team row carries the default Date value
        ' as formatted by the current culture.
        Dim teamDate1(3), teamDate2(3), teamDate3(3) As Date

        totalScoreA = 0
        totalScoreB = 0
        totalScoreC = 0
        totalScoreD = 0
        totalScoreE = 0
        totalScoreF = 0
        totalScoreG = 0
        listPick = 0
        roll = 0
        firstNamesALast = 0
        firstNamesBLast = 0
        lastNamesLast = 0
        birthDay = 0
        birthMonth = 0
        birthYear = 0
        descriptionChoice = 0
        line = Nothing
        extraText = String.Empty
        baseYear = 0
        birthDateText = String.Empty
        companyLast = 0
        pick = 0
        memberCount = 0
        firstNameList = String.Empty
        choice = 0
        nameAccepted = False
        candidate = String.Empty
        Try
            ' Reads the company list from a file in the application's base directory. Each line
            ' goes into the first slot that compares equal to String.Empty, and in Visual Basic an
            ' unset (Nothing) string compares equal to it. So a blank line is stored but
            ' overwritten by the next line, and lines past the 971st find no free slot and are
            ' dropped. An empty file leaves companyLast at 0 with slot 0 unset. A missing file
            ' throws and jumps to the Catch, so no team is built.
            Using reader1 As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203324624))
                Do
                    line = reader1.ReadLine()
                    If line IsNot Nothing Then
                        ' The search restarts at slot 0 for every line, so the k-th line (counting
                        ' from 1) costs k comparisons. Filling all 971 slots takes 1 + 2 + … + 971
                        ' = 471,906 comparisons.
                        For slot = 0 To 970
                            If companyNames(slot) = String.Empty Then
                                companyNames(slot) = line
                                companyLast = slot
                                Exit For
                            End If
                        Next
                    End If
                Loop Until line Is Nothing
            End Using
            ' First-name list A is read in the same way into 3,362 slots. firstNamesALast bounds
            ' the draws for members whose first name comes from list A.
            Using reader2 As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203325726))
                Do
                    line = reader2.ReadLine()
                    If line IsNot Nothing Then
                        For slot = 0 To 3361
                            If firstNamesA(slot) = String.Empty Then
                                firstNamesA(slot) = line
                                firstNamesALast = slot
                                Exit For
                            End If
                        Next
                    End If
                Loop Until line Is Nothing
                reader2.Dispose()
            End Using
            ' First-name list B is read in the same way into 3,906 slots, and firstNamesBLast
            ' bounds the draws from it.
            Using reader3 As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203288106))
                Do
                    line = reader3.ReadLine()
                    If line IsNot Nothing Then
                        For slot = 0 To 3905
                            If firstNamesB(slot) = String.Empty Then
                                firstNamesB(slot) = line
                                firstNamesBLast = slot
                                Exit For
                            End If
                        Next
                    End If
                Loop Until line Is Nothing
                reader3.Dispose()
            End Using
            ' Last names are read in the same way into 7,256 slots. Every member draws from this
            ' single list, whatever first-name source the team uses.
            Using reader4 As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203325754))
                Do
                    line = reader4.ReadLine()
                    If line IsNot Nothing Then
                        For slot = 0 To 7255
                            If lastNames(slot) = String.Empty Then
                                lastNames(slot) = line
                                lastNamesLast = slot
                                Exit For
                            End If
                        Next
                    End If
                Loop Until line Is Nothing
                reader4.Dispose()
            End Using
            ' Exactly three teams are built, at team indices 0, 1 and 2. All four files must be
            ' loaded first, because the draws below use each list's Last index as an inclusive
            ' upper bound.
            For teamIndex As Integer = 0 To 2
                nameAccepted = False
                ' Retries until a company name matches no entry in RecordStore.UsedNames from 0 to
                ' RecordStore.UsedNameLast and no team already named in this call. nameAccepted
                ' becomes True only when the scan reaches index UsedNameLast without an early
                ' exit, so every used name is compared before a candidate is taken. With
                ' UsedNameLast = 9, a candidate equal to UsedNames(4) stops the scan at index 4,
                ' and the outer loop draws a new pick.
                Do Until nameAccepted
                    pick = 0
                    ' RandomBetween includes both bounds, so every stored name up to companyLast
                    ' can be drawn.
                    pick = CInt(ScoreHelpers.RandomBetween(0, companyLast))
                    candidate = companyNames(pick)
                    For index = 0 To RecordStore.UsedNameLast
                        If RecordStore.UsedNames(index) = candidate Then
                            nameAccepted = False
                            Exit For
                        End If
                        ' The check against this call's team names runs again at every used-name
                        ' index. If it finds no match, the loop finishes with entry at 4. A match
                        ' exits early and leaves entry at the matching index (0 to 3), which the
                        ' check after the loop uses to drop the candidate.
                        For entry = 0 To 3
                            ' Unset team slots are skipped by the first test, because an unset
                            ' slot compares equal to String.Empty.
                            If teamNames(entry) <> String.Empty AndAlso teamNames(entry) = candidate Then
                                nameAccepted = False
                                Exit For
                            End If
                        Next
                        ' entry can only be 0 to 3 here after an early exit from the team-name
                        ' loop, meaning the candidate is already a team name, so the used-name
                        ' scan stops and a new pick is drawn.
                        If entry <= 3 Then Exit For
                        ' Reaching the last used-name index means the candidate passed both checks
                        ' at every index, so it becomes this team's name and ends the retry loop.
                        If index = RecordStore.UsedNameLast Then
                            teamNames(teamIndex) = candidate
                            nameAccepted = True
                        End If
                    Next
                Loop
                ' Maps a draw from 1 to 7 onto team size. 1 to 3 give four members, 4 to 6 give
                ' three and 7 gives five, so four- and three-member teams each occur with
                ' probability 3/7 and five-member teams with 1/7. Every value from 1 to 7 is
                ' handled, so memberCount ends as 3, 4 or 5 and the division by it after the
                ' member loop never divides by zero.
                memberCount = CInt(ScoreHelpers.RandomBetween(1, 7))
                teamScoreB(teamIndex) = CInt(ScoreHelpers.RandomBetween(50, 100))
                Select Case memberCount
                    Case 1, 2, 3
                        memberCount = 4
                        ' In each size case the first-name source is drawn the same way. 1 selects
                        ' list A, 2 selects list B, and 3 selects the mode in which each member
                        ' separately picks A or B.
                        choice = CInt(ScoreHelpers.RandomBetween(1, 3))
                        Select Case choice
                            Case 1
                                firstNameList = StringDecoder.GetString(1203307816)
                            Case 2
                                firstNameList = StringDecoder.GetString(1203311156)
                            Case 3
                                firstNameList = StringDecoder.GetString(1203479905)
                        End Select
                        teamSizes(teamIndex) = 4
                    Case 4, 5, 6
                        memberCount = 3
                        choice = CInt(ScoreHelpers.RandomBetween(1, 3))
                        Select Case choice
                            Case 1
                                firstNameList = StringDecoder.GetString(1203307816)
                            Case 2
                                firstNameList = StringDecoder.GetString(1203311156)
                            Case 3
                                firstNameList = StringDecoder.GetString(1203479905)
                        End Select
                        teamSizes(teamIndex) = 3
                    Case 7
                        memberCount = 5
                        choice = CInt(ScoreHelpers.RandomBetween(1, 3))
                        Select Case choice
                            Case 1
                                firstNameList = StringDecoder.GetString(1203307816)
                            Case 2
                                firstNameList = StringDecoder.GetString(1203311156)
                            Case 3
                                firstNameList = StringDecoder.GetString(1203479905)
                        End Select
                        teamSizes(teamIndex) = 5
                End Select
                ' Team type is one of two StringDecoder values, each with probability 1/2.
                choice = CInt(ScoreHelpers.RandomBetween(1, 2))
                Select Case choice
                    Case 1
                        teamTypes(teamIndex) = StringDecoder.GetString(1203344493)
                    Case 2
                        teamTypes(teamIndex) = StringDecoder.GetString(1203344503)
                End Select
                ' Creates memberCount members for this team. Each one takes the first slot whose
                ' first name is still unset, so slot numbers continue from the previous team. If
                ' team 0 had 4 members in slots 0 to 3, team 1 starts at slot 4.
                For index = 0 To memberCount - 1
                    For slot = 0 To 20
                        If memberFirstNames(slot) = String.Empty Then
                            ' Category and description come from RecordStore.CurrentCategory. For
                            ' three of the four recognised categories the description is
                            ' BatchProcessor.ItemDescriptions(0). If the category matches none of
                            ' the four, both fields stay unset for this slot and the team copies
                            ' that unset value.
                            Select Case RecordStore.CurrentCategory
                                Case StringDecoder.GetString(1203340776)
                                    memberDescriptions(slot) = BatchProcessor.ItemDescriptions(0)
                                    memberCategories(slot) = StringDecoder.GetString(1203340776)
                                Case StringDecoder.GetString(1203340676)
                                    ' Cases 1 and 2 store the same description, so that
                                    ' description comes up with probability 2/5 and each of the
                                    ' other three with 1/5.
                                    descriptionChoice = CInt(ScoreHelpers.RandomBetween(1, 5))
                                    Select Case descriptionChoice
                                        Case 1
                                            memberDescriptions(slot) = StringDecoder.GetString(1203348678)
                                            memberCategories(slot) = StringDecoder.GetString(1203340676)
                                        Case 2
                                            memberDescriptions(slot) = StringDecoder.GetString(1203348678)
                                            memberCategories(slot) = StringDecoder.GetString(1203340676)
                                        Case 3
                                            memberDescriptions(slot) = StringDecoder.GetString(1203348692)
                                            memberCategories(slot) = StringDecoder.GetString(1203340676)
                                        Case 4
                                            memberDescriptions(slot) = StringDecoder.GetString(1203348696)
                                            memberCategories(slot) = StringDecoder.GetString(1203340676)
                                        Case 5
                                            memberDescriptions(slot) = StringDecoder.GetString(1203348719)
                                            memberCategories(slot) = StringDecoder.GetString(1203340676)
                                    End Select
                                Case StringDecoder.GetString(1203340685)
                                    memberDescriptions(slot) = BatchProcessor.ItemDescriptions(0)
                                    memberCategories(slot) = StringDecoder.GetString(1203340685)
                                Case StringDecoder.GetString(1203340690)
                                    memberDescriptions(slot) = BatchProcessor.ItemDescriptions(0)
                                    memberCategories(slot) = StringDecoder.GetString(1203340690)
                            End Select
                            ' The team takes the category and description of each member in turn,
                            ' so after the loop it holds the values of the last member created.
                            ' Outside the five-way draw, all members of a team share these values
                            ' anyway.
                            teamDescriptions(teamIndex) = memberDescriptions(slot)
                            teamCategories(teamIndex) = memberCategories(slot)
                            nameFree = False
                            ' Draws a first and last name and repeats both draws until
                            ' ScoreHelpers.IsUnregisteredUser returns True for the full name
                            ' joined by the StringDecoder separator. memberNameLists records which
                            ' list the first name actually came from. In the mixed mode this can
                            ' differ from member to member.
                            Do Until nameFree
                                Select Case firstNameList
                                    Case StringDecoder.GetString(1203307816)
                                        ' Names are drawn up to the last loaded index, so every
                                        ' stored line can be drawn.
                                        roll = CInt(ScoreHelpers.RandomBetween(0, firstNamesALast))
                                        memberFirstNames(slot) = firstNamesA(roll)
                                        memberNameLists(slot) = StringDecoder.GetString(1203307816)
                                    Case StringDecoder.GetString(1203311156)
                                        roll = CInt(ScoreHelpers.RandomBetween(0, firstNamesBLast))
                                        memberFirstNames(slot) = firstNamesB(roll)
                                        memberNameLists(slot) = StringDecoder.GetString(1203311156)
                                    Case StringDecoder.GetString(1203479905)
                                        ' In the mixed mode a new draw for each member picks list
                                        ' A on 0 or list B on 1, with equal chance.
                                        listPick = CInt(ScoreHelpers.RandomBetween(0, 1))
                                        Select Case listPick
                                            Case 0
                                                roll = CInt(ScoreHelpers.RandomBetween(0, firstNamesALast))
                                                memberFirstNames(slot) = firstNamesA(roll)
                                                memberNameLists(slot) = StringDecoder.GetString(1203307816)
                                            Case 1
                                                roll = CInt(ScoreHelpers.RandomBetween(0, firstNamesBLast))
                                                memberFirstNames(slot) = firstNamesB(roll)
                                                memberNameLists(slot) = StringDecoder.GetString(1203311156)
                                        End Select
                                End Select
                                ' The last name is redrawn on every retry together with the first
                                ' name, so a rejected full name is replaced as a whole.
                                roll = CInt(ScoreHelpers.RandomBetween(0, lastNamesLast))
                                memberLastNames(slot) = lastNames(roll)
                                nameFree = ScoreHelpers.IsUnregisteredUser(memberFirstNames(slot) & StringDecoder.GetString(1203339491) & memberLastNames(slot))
                            Loop
                            birthDateText = Nothing
                            ' baseYear is the number obtained from RecordStore.Now2, moved back 30
                            ' days and formatted with the StringDecoder pattern. The birth-year
                            ' draw below covers baseYear − 26 to baseYear − 17, ten values. For
                            ' example, a baseYear of 100 gives 74 to 83.
                            baseYear = CLng(RecordStore.Now2.AddDays(-30).ToString(StringDecoder.GetString(1203341465)))
                            ' Day is capped at 28 so that every month from 1 to 12 accepts it when
                            ' the date is parsed. CInt turns the padded text back into a number,
                            ' so birthDay holds 1 to 28 and birthMonth 1 to 12, without leading
                            ' zeros.
                            birthDay = CInt(ScoreHelpers.RandomBetween(1, 28).ToString().PadLeft(2, "0"c))
                            birthMonth = CInt(ScoreHelpers.RandomBetween(1, 12).ToString().PadLeft(2, "0"c))
                            birthYear = CInt(ScoreHelpers.RandomBetween(baseYear - 26, baseYear - 17))
                            ' Seven scores are drawn per member, each from its own inclusive
                            ' range: B 50–100, C 20–80, D 10–70, G 45–100, A 50–100, E 60–100 and
                            ' F 70–100.
                            roll = CInt(ScoreHelpers.RandomBetween(50, 100))
                            memberScoreB(slot) = roll
                            roll = CInt(ScoreHelpers.RandomBetween(20, 80))
                            memberScoreC(slot) = roll
                            roll = CInt(ScoreHelpers.RandomBetween(10, 70))
                            memberScoreD(slot) = roll
                            roll = CInt(ScoreHelpers.RandomBetween(45, 100))
                            memberScoreG(slot) = roll
                            ' Joins day, month and year with the StringDecoder separator and
                            ' parses the text with CDate under the culture set at the start. That
                            ' culture decides which field is read as the day and which as the
                            ' month. With day 20 and month 3, a culture that reads the month first
                            ' would see month 20, CDate would throw, and the Catch would end the
                            ' whole build.
                            birthDateText = birthDay & StringDecoder.GetString(1203311224) & birthMonth & StringDecoder.GetString(1203311224) & birthYear
                            memberBirthDates(slot) = CDate(birthDateText)
                            roll = CInt(ScoreHelpers.RandomBetween(50, 100))
                            memberScoreA(slot) = roll
                            roll = CInt(ScoreHelpers.RandomBetween(60, 100))
                            memberScoreE(slot) = roll
                            roll = CInt(ScoreHelpers.RandomBetween(70, 100))
                            memberScoreF(slot) = roll
                            ' Adds this member's scores to the team sums. For example, A scores of
                            ' 50, 61 and 70 in a three-member team bring totalScoreA to 181 before
                            ' averaging.
                            totalScoreA += memberScoreA(slot)
                            totalScoreB += memberScoreB(slot)
                            totalScoreC += memberScoreC(slot)
                            totalScoreD += memberScoreD(slot)
                            totalScoreE += memberScoreE(slot)
                            totalScoreF += memberScoreF(slot)
                            totalScoreG += memberScoreG(slot)
                            ' One draw in three sets the bonus flag. The other two values leave it
                            ' False.
                            roll = CInt(ScoreHelpers.RandomBetween(1, 3))
                            Select Case roll
                                Case 1
                                    memberHasBonus(slot) = True
                                Case 2
                                    memberHasBonus(slot) = False
                                Case 3
                                    memberHasBonus(slot) = False
                            End Select
                            ' A member without the flag gets a bonus of 0. A flagged member gets
                            ' 25 to 100 only when RecordStore.BonusEligible is True at this slot.
                            ' Otherwise memberBonus keeps the array's initial 0, while
                            ' memberHasBonus still reads True in the row.
                            If Not memberHasBonus(slot) Then
                                memberBonus(slot) = 0
                            ElseIf RecordStore.BonusEligible(slot) Then
                                roll = CInt(ScoreHelpers.RandomBetween(25, 100))
                                memberBonus(slot) = roll
                            End If
                            ' Each new member gets fixed starting values: both levels at 100,
                            ' memberAmount4 at 1,000,000, memberAmount5 at 100,000, memberAmount2
                            ' at 10 and memberValue28 at 85. Only memberRank is drawn, from 1 to
                            ' 75.
                            memberFlag2(slot) = False
                            memberLevelA(slot) = 100
                            memberLevelB(slot) = 100
                            roll = CInt(ScoreHelpers.RandomBetween(1, 75))
                            memberRank(slot) = roll
                            ' Clears RecordStore.MemberFlags at the same index as this member's
                            ' slot, so that shared table follows the slot numbering used here.
                            RecordStore.MemberFlags(slot) = False
                            memberActive(slot) = True
                            ' memberTeams links each member row to its team by name. The same text
                            ' comes first in the team row and is placed in the grid cells.
                            memberTeams(slot) = teamNames(teamIndex)
                            memberStatus(slot) = StringDecoder.GetString(1203324287)
                            memberValue4(slot) = 0
                            memberValue3(slot) = 0
                            memberValue5(slot) = 0
                            memberValue6(slot) = 0
                            memberFlag1(slot) = False
                            memberText2(slot) = String.Empty
                            memberValue11(slot) = 0
                            memberValue12(slot) = 0
                            memberFlag7(slot) = True
                            memberAmount4(slot) = 1000000
                            memberAmount2(slot) = 10
                            memberAmount5(slot) = 100000
                            memberValue28(slot) = 85
                            memberFlag6(slot) = False
                            memberNotes(slot) = String.Empty
                            memberFlag3(slot) = False
                            memberFlag4(slot) = False
                            ' Appends the member as one row in the first empty entry of Options (0
                            ' to 32). Fields are joined in a fixed order by the StringDecoder
                            ' separator, so this expression sets every field's position, and
                            ' adding or moving a field shifts all later ones. Fields not assigned
                            ' here come out as defaults: empty text, 0, False, and the default
                            ' Date formatted by the current culture. If all 33 entries are taken,
                            ' the row is not stored, but the member's scores still count toward
                            ' the team averages.
                            For entry = 0 To 32
                                If Options(entry) = String.Empty Then
                                    Options(entry) = memberFirstNames(slot) & StringDecoder.GetString(1203355583) & memberLastNames(slot) & StringDecoder.GetString(1203355583) &
                                        memberBirthDates(slot) & StringDecoder.GetString(1203355583) & memberCategories(slot) & StringDecoder.GetString(1203355583) &
                                        memberDescriptions(slot) & StringDecoder.GetString(1203355583) & memberNameLists(slot) & StringDecoder.GetString(1203355583) &
                                        memberNotes(slot) & StringDecoder.GetString(1203355583) & memberText1(slot) & StringDecoder.GetString(1203355583) &
                                        memberActive(slot) & StringDecoder.GetString(1203355583) & memberTeams(slot) & StringDecoder.GetString(1203355583) &
                                        memberStatus(slot) & StringDecoder.GetString(1203355583) & memberFlag1(slot) & StringDecoder.GetString(1203355583) &
                                        memberText2(slot) & StringDecoder.GetString(1203355583) & memberScoreA(slot) & StringDecoder.GetString(1203355583) &
                                        memberScoreB(slot) & StringDecoder.GetString(1203355583) & memberScoreC(slot) & StringDecoder.GetString(1203355583) &
                                        memberScoreD(slot) & StringDecoder.GetString(1203355583) & memberScoreE(slot) & StringDecoder.GetString(1203355583) &
                                        memberScoreF(slot) & StringDecoder.GetString(1203355583) & memberScoreG(slot) & StringDecoder.GetString(1203355583) &
                                        memberHasBonus(slot) & StringDecoder.GetString(1203355583) & memberBonus(slot) & StringDecoder.GetString(1203355583) &
                                        memberFlag2(slot) & StringDecoder.GetString(1203355583) &
                                        memberTextGrid(slot, 0) & StringDecoder.GetString(1203355583) & memberTextGrid(slot, 1) & StringDecoder.GetString(1203355583) &
                                        memberTextGrid(slot, 2) & StringDecoder.GetString(1203355583) & memberTextGrid(slot, 3) & StringDecoder.GetString(1203355583) &
                                        memberTextGrid(slot, 4) & StringDecoder.GetString(1203355583) & memberTextGrid(slot, 5) & StringDecoder.GetString(1203355583) &
                                        memberValue1(slot) & StringDecoder.GetString(1203355583) & memberValue2(slot) & StringDecoder.GetString(1203355583) &
                                        memberLevelA(slot) & StringDecoder.GetString(1203355583) & memberLevelB(slot) & StringDecoder.GetString(1203355583) &
                                        memberRank(slot) & StringDecoder.GetString(1203355583) & memberFlag3(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue3(slot) & StringDecoder.GetString(1203355583) & memberValue4(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue5(slot) & StringDecoder.GetString(1203355583) & memberValue6(slot) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyA(slot, 0) & StringDecoder.GetString(1203355583) & memberMonthlyA(slot, 1) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyA(slot, 2) & StringDecoder.GetString(1203355583) & memberMonthlyA(slot, 3) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyA(slot, 4) & StringDecoder.GetString(1203355583) & memberMonthlyA(slot, 5) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyA(slot, 6) & StringDecoder.GetString(1203355583) & memberMonthlyA(slot, 7) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyA(slot, 8) & StringDecoder.GetString(1203355583) & memberMonthlyA(slot, 9) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyA(slot, 10) & StringDecoder.GetString(1203355583) & memberMonthlyA(slot, 11) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyB(slot, 0) & StringDecoder.GetString(1203355583) & memberMonthlyB(slot, 1) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyB(slot, 2) & StringDecoder.GetString(1203355583) & memberMonthlyB(slot, 3) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyB(slot, 4) & StringDecoder.GetString(1203355583) & memberMonthlyB(slot, 5) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyB(slot, 6) & StringDecoder.GetString(1203355583) & memberMonthlyB(slot, 7) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyB(slot, 8) & StringDecoder.GetString(1203355583) & memberMonthlyB(slot, 9) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyB(slot, 10) & StringDecoder.GetString(1203355583) & memberMonthlyB(slot, 11) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyC(slot, 0) & StringDecoder.GetString(1203355583) & memberMonthlyC(slot, 1) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyC(slot, 2) & StringDecoder.GetString(1203355583) & memberMonthlyC(slot, 3) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyC(slot, 4) & StringDecoder.GetString(1203355583) & memberMonthlyC(slot, 5) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyC(slot, 6) & StringDecoder.GetString(1203355583) & memberMonthlyC(slot, 7) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyC(slot, 8) & StringDecoder.GetString(1203355583) & memberMonthlyC(slot, 9) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyC(slot, 10) & StringDecoder.GetString(1203355583) & memberMonthlyC(slot, 11) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyD(slot, 0) & StringDecoder.GetString(1203355583) & memberMonthlyD(slot, 1) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyD(slot, 2) & StringDecoder.GetString(1203355583) & memberMonthlyD(slot, 3) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyD(slot, 4) & StringDecoder.GetString(1203355583) & memberMonthlyD(slot, 5) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyD(slot, 6) & StringDecoder.GetString(1203355583) & memberMonthlyD(slot, 7) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyD(slot, 8) & StringDecoder.GetString(1203355583) & memberMonthlyD(slot, 9) & StringDecoder.GetString(1203355583) &
                                        memberMonthlyD(slot, 10) & StringDecoder.GetString(1203355583) & memberMonthlyD(slot, 11) & StringDecoder.GetString(1203355583) &
                                        memberDate1(slot) & StringDecoder.GetString(1203355583) & memberFlag4(slot) & StringDecoder.GetString(1203355583) &
                                        memberDate2(slot) & StringDecoder.GetString(1203355583) & memberValue7(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue8(slot) & StringDecoder.GetString(1203355583) & memberValue9(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue10(slot) & StringDecoder.GetString(1203355583) & memberValue11(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue12(slot) & StringDecoder.GetString(1203355583) & memberAmount1(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount2(slot) & StringDecoder.GetString(1203355583) & memberAmount3(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount4(slot) & StringDecoder.GetString(1203355583) & memberAmount5(slot) & StringDecoder.GetString(1203355583) &
                                        memberFlag5(slot) & StringDecoder.GetString(1203355583) & memberText3(slot) & StringDecoder.GetString(1203355583) &
                                        memberText4(slot) & StringDecoder.GetString(1203355583) & memberAmount6(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount7(slot) & StringDecoder.GetString(1203355583) & memberValue13(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue14(slot) & StringDecoder.GetString(1203355583) & memberValue15(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue16(slot) & StringDecoder.GetString(1203355583) & memberValue17(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue18(slot) & StringDecoder.GetString(1203355583) & memberValue19(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue20(slot) & StringDecoder.GetString(1203355583) & memberValue21(slot) & StringDecoder.GetString(1203355583) &
                                        memberDate3(slot) & StringDecoder.GetString(1203355583) & memberDate4(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount8(slot) & StringDecoder.GetString(1203355583) & memberAmount9(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount10(slot) & StringDecoder.GetString(1203355583) & memberAmount11(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount12(slot) & StringDecoder.GetString(1203355583) & memberAmount13(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount14(slot) & StringDecoder.GetString(1203355583) & memberAmount15(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount16(slot) & StringDecoder.GetString(1203355583) & memberAmount17(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount18(slot) & StringDecoder.GetString(1203355583) & memberAmount19(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount20(slot) & StringDecoder.GetString(1203355583) & memberAmount21(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount22(slot) & StringDecoder.GetString(1203355583) & memberAmount23(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount24(slot) & StringDecoder.GetString(1203355583) & memberValue22(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue23(slot) & StringDecoder.GetString(1203355583) & memberValue24(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue25(slot) & StringDecoder.GetString(1203355583) & memberValue26(slot) & StringDecoder.GetString(1203355583) &
                                        memberText5(slot) & StringDecoder.GetString(1203355583) & memberText6(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue27(slot) & StringDecoder.GetString(1203355583) & memberText7(slot) & StringDecoder.GetString(1203355583) &
                                        memberFlag6(slot) & StringDecoder.GetString(1203355583) & memberDate5(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue28(slot) & StringDecoder.GetString(1203355583) & memberFlag7(slot) & StringDecoder.GetString(1203355583) &
                                        memberFlag8(slot) & StringDecoder.GetString(1203355583) & memberAmount25(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount26(slot) & StringDecoder.GetString(1203355583) & memberAmount27(slot) & StringDecoder.GetString(1203355583) &
                                        memberAmount28(slot) & StringDecoder.GetString(1203355583) & memberValue29(slot) & StringDecoder.GetString(1203355583) &
                                        memberValue30(slot)
                                    Exit For
                                End If
                            Next
                            ' Ends the slot search once the member is placed, so each pass of the
                            ' member loop fills exactly one slot.
                            Exit For
                        End If
                    Next
                Next
                ' Team averages are rounded up. Each sum is divided by memberCount (3, 4 or 5) as
                ' a Double and then passed through Math.Ceiling. For example, 181 over three
                ' members is about 60.33 and becomes 61.
                totalScoreA = CInt(Math.Ceiling(totalScoreA / memberCount))
                totalScoreB = CInt(Math.Ceiling(totalScoreB / memberCount))
                totalScoreC = CInt(Math.Ceiling(totalScoreC / memberCount))
                totalScoreD = CInt(Math.Ceiling(totalScoreD / memberCount))
                totalScoreE = CInt(Math.Ceiling(totalScoreE / memberCount))
                totalScoreF = CInt(Math.Ceiling(totalScoreF / memberCount))
                totalScoreG = CInt(Math.Ceiling(totalScoreG / memberCount))
                teamScoreA(teamIndex) = totalScoreA
                teamScoreB(teamIndex) = totalScoreB
                teamScoreC(teamIndex) = totalScoreC
                teamScoreD(teamIndex) = totalScoreD
                teamScoreE(teamIndex) = totalScoreE
                teamScoreF(teamIndex) = totalScoreF
                teamScoreG(teamIndex) = totalScoreG
                ' Stores the team as one row in the first empty entry of LocalEntries (0 to 3),
                ' using the same separator and a fixed field order. Most team fields are never
                ' assigned in this method and come out as defaults. extraText is String.Empty, so
                ' the row ends with a separator followed by nothing. If all four entries are
                ' taken, both the team row and its grid cells are skipped.
                For index = 0 To 3
                    If LocalEntries(index) = String.Empty Then
                        LocalEntries(index) = teamNames(teamIndex) & StringDecoder.GetString(1203355583) & teamTypes(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamSizes(teamIndex) & StringDecoder.GetString(1203355583) & teamFlag1(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamText1(teamIndex) & StringDecoder.GetString(1203355583) & teamCategories(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamDescriptions(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamTextGrid1(teamIndex, 0) & StringDecoder.GetString(1203355583) & teamTextGrid1(teamIndex, 1) & StringDecoder.GetString(1203355583) &
                            teamTextGrid1(teamIndex, 2) & StringDecoder.GetString(1203355583) & teamTextGrid1(teamIndex, 3) & StringDecoder.GetString(1203355583) &
                            teamScoreA(teamIndex) & StringDecoder.GetString(1203355583) & teamScoreB(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamScoreC(teamIndex) & StringDecoder.GetString(1203355583) & teamScoreD(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamScoreE(teamIndex) & StringDecoder.GetString(1203355583) & teamScoreF(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamScoreG(teamIndex) & StringDecoder.GetString(1203355583) & teamFlag2(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamTextGrid2(teamIndex, 0) & StringDecoder.GetString(1203355583) & teamTextGrid2(teamIndex, 1) & StringDecoder.GetString(1203355583) &
                            teamTextGrid2(teamIndex, 2) & StringDecoder.GetString(1203355583) & teamTextGrid2(teamIndex, 3) & StringDecoder.GetString(1203355583) &
                            teamTextGrid2(teamIndex, 4) & StringDecoder.GetString(1203355583) & teamTextGrid2(teamIndex, 5) & StringDecoder.GetString(1203355583) &
                            teamValue1(teamIndex) & StringDecoder.GetString(1203355583) & teamValue2(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue3(teamIndex) & StringDecoder.GetString(1203355583) & teamValue4(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamFlag3(teamIndex) & StringDecoder.GetString(1203355583) & teamValue5(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue6(teamIndex) & StringDecoder.GetString(1203355583) & teamValue7(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue8(teamIndex) & StringDecoder.GetString(1203355583) & teamValue9(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue10(teamIndex) & StringDecoder.GetString(1203355583) & teamValue11(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue12(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamMonthlyA(teamIndex, 0) & StringDecoder.GetString(1203355583) & teamMonthlyA(teamIndex, 1) & StringDecoder.GetString(1203355583) &
                            teamMonthlyA(teamIndex, 2) & StringDecoder.GetString(1203355583) & teamMonthlyA(teamIndex, 3) & StringDecoder.GetString(1203355583) &
                            teamMonthlyA(teamIndex, 4) & StringDecoder.GetString(1203355583) & teamMonthlyA(teamIndex, 5) & StringDecoder.GetString(1203355583) &
                            teamMonthlyA(teamIndex, 6) & StringDecoder.GetString(1203355583) & teamMonthlyA(teamIndex, 7) & StringDecoder.GetString(1203355583) &
                            teamMonthlyA(teamIndex, 8) & StringDecoder.GetString(1203355583) & teamMonthlyA(teamIndex, 9) & StringDecoder.GetString(1203355583) &
                            teamMonthlyA(teamIndex, 10) & StringDecoder.GetString(1203355583) & teamMonthlyA(teamIndex, 11) & StringDecoder.GetString(1203355583) &
                            teamMonthlyB(teamIndex, 0) & StringDecoder.GetString(1203355583) & teamMonthlyB(teamIndex, 1) & StringDecoder.GetString(1203355583) &
                            teamMonthlyB(teamIndex, 2) & StringDecoder.GetString(1203355583) & teamMonthlyB(teamIndex, 3) & StringDecoder.GetString(1203355583) &
                            teamMonthlyB(teamIndex, 4) & StringDecoder.GetString(1203355583) & teamMonthlyB(teamIndex, 5) & StringDecoder.GetString(1203355583) &
                            teamMonthlyB(teamIndex, 6) & StringDecoder.GetString(1203355583) & teamMonthlyB(teamIndex, 7) & StringDecoder.GetString(1203355583) &
                            teamMonthlyB(teamIndex, 8) & StringDecoder.GetString(1203355583) & teamMonthlyB(teamIndex, 9) & StringDecoder.GetString(1203355583) &
                            teamMonthlyB(teamIndex, 10) & StringDecoder.GetString(1203355583) & teamMonthlyB(teamIndex, 11) & StringDecoder.GetString(1203355583) &
                            teamMonthlyC(teamIndex, 0) & StringDecoder.GetString(1203355583) & teamMonthlyC(teamIndex, 1) & StringDecoder.GetString(1203355583) &
                            teamMonthlyC(teamIndex, 2) & StringDecoder.GetString(1203355583) & teamMonthlyC(teamIndex, 3) & StringDecoder.GetString(1203355583) &
                            teamMonthlyC(teamIndex, 4) & StringDecoder.GetString(1203355583) & teamMonthlyC(teamIndex, 5) & StringDecoder.GetString(1203355583) &
                            teamMonthlyC(teamIndex, 6) & StringDecoder.GetString(1203355583) & teamMonthlyC(teamIndex, 7) & StringDecoder.GetString(1203355583) &
                            teamMonthlyC(teamIndex, 8) & StringDecoder.GetString(1203355583) & teamMonthlyC(teamIndex, 9) & StringDecoder.GetString(1203355583) &
                            teamMonthlyC(teamIndex, 10) & StringDecoder.GetString(1203355583) & teamMonthlyC(teamIndex, 11) & StringDecoder.GetString(1203355583) &
                            teamMonthlyD(teamIndex, 0) & StringDecoder.GetString(1203355583) & teamMonthlyD(teamIndex, 1) & StringDecoder.GetString(1203355583) &
                            teamMonthlyD(teamIndex, 2) & StringDecoder.GetString(1203355583) & teamMonthlyD(teamIndex, 3) & StringDecoder.GetString(1203355583) &
                            teamMonthlyD(teamIndex, 4) & StringDecoder.GetString(1203355583) & teamMonthlyD(teamIndex, 5) & StringDecoder.GetString(1203355583) &
                            teamMonthlyD(teamIndex, 6) & StringDecoder.GetString(1203355583) & teamMonthlyD(teamIndex, 7) & StringDecoder.GetString(1203355583) &
                            teamMonthlyD(teamIndex, 8) & StringDecoder.GetString(1203355583) & teamMonthlyD(teamIndex, 9) & StringDecoder.GetString(1203355583) &
                            teamMonthlyD(teamIndex, 10) & StringDecoder.GetString(1203355583) & teamMonthlyD(teamIndex, 11) & StringDecoder.GetString(1203355583) &
                            teamValue13(teamIndex) & StringDecoder.GetString(1203355583) & teamValue14(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount1(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount2(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue15(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount3(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue16(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount4(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamDate1(teamIndex) & StringDecoder.GetString(1203355583) & teamFlag4(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamText2(teamIndex) & StringDecoder.GetString(1203355583) & teamText3(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount5(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount6(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamFlag5(teamIndex) & StringDecoder.GetString(1203355583) & teamValue17(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamFlag6(teamIndex) & StringDecoder.GetString(1203355583) & teamValue18(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount7(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount8(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount9(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount10(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount11(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount12(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount13(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount14(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount15(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount16(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount17(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount18(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount19(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount20(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamAmount21(teamIndex) & StringDecoder.GetString(1203355583) & teamAmount22(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue19(teamIndex) & StringDecoder.GetString(1203355583) & teamValue20(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue21(teamIndex) & StringDecoder.GetString(1203355583) & teamValue22(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue23(teamIndex) & StringDecoder.GetString(1203355583) & teamValue24(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue25(teamIndex) & StringDecoder.GetString(1203355583) & teamValue26(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue27(teamIndex) & StringDecoder.GetString(1203355583) & teamDate2(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamDate3(teamIndex) & StringDecoder.GetString(1203355583) & teamFlag7(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamText4(teamIndex) & StringDecoder.GetString(1203355583) & teamValue28(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue29(teamIndex) & StringDecoder.GetString(1203355583) & teamValue30(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamValue31(teamIndex) & StringDecoder.GetString(1203355583) & teamText5(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamText6(teamIndex) & StringDecoder.GetString(1203355583) & teamValue32(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamText7(teamIndex) & StringDecoder.GetString(1203355583) & teamFlag8(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamFlag9(teamIndex) & StringDecoder.GetString(1203355583) & teamValue33(teamIndex) & StringDecoder.GetString(1203355583) &
                            teamText8(teamIndex) & StringDecoder.GetString(1203355583) & extraText
                        ' Writes the team name into the grid. In each of the eight rows, the first
                        ' empty column from 0 to 11 receives it, and its CellFlags entry is set to
                        ' False. The inner Exit For leaves only the column loop, so one team fills
                        ' up to eight cells, one per row. Starting from an empty grid, after three
                        ' teams columns 0, 1 and 2 of every row hold the three names. A row whose
                        ' twelve columns are all filled is left as it is.
                        For slot = 0 To 7
                            For column As Integer = 0 To 11
                                If Cells(slot, column) = String.Empty Then
                                    Cells(slot, column) = teamNames(teamIndex)
                                    CellFlags(slot, column) = False
                                    Exit For
                                End If
                            Next
                        Next
                        ' Leaves the LocalEntries scan after one row, so each team is stored only
                        ' once.
                        Exit For
                    End If
                Next
                ' Clears the sums so the next team's averages start from zero.
                totalScoreA = 0
                totalScoreB = 0
                totalScoreC = 0
                totalScoreD = 0
                totalScoreE = 0
                totalScoreF = 0
                totalScoreG = 0
            Next
        Catch ex As Exception
            ' Any exception in loading or building ends up here, for example a missing file, a
            ' date CDate cannot parse, or a failure inside a called helper. Only the fixed
            ' StringDecoder message is logged; the exception is not passed on, and the method
            ' returns normally. Rows already written to Options, LocalEntries and Cells for
            ' earlier members and teams stay in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203329900))
        Finally
            ' Runs after both success and a logged failure. It sets the method's own arrays to
            ' Nothing and its counters to zero. Options, LocalEntries, Cells and the RecordStore
            ' tables are not touched, so everything written during the build remains.
            slot = 0
            index = 0
            entry = 0
            nameFree = False
            memberFirstNames = Nothing
            memberLastNames = Nothing
            memberBirthDates = Nothing
            memberCategories = Nothing
            memberDescriptions = Nothing
            memberNameLists = Nothing
            memberNotes = Nothing
            memberText1 = Nothing
            memberActive = Nothing
            memberTeams = Nothing
            memberStatus = Nothing
            memberFlag1 = Nothing
            memberText2 = Nothing
            memberFlag6 = Nothing
            memberScoreA = Nothing
            memberScoreB = Nothing
            memberScoreC = Nothing
            memberScoreD = Nothing
            memberScoreE = Nothing
            memberScoreF = Nothing
            memberScoreG = Nothing
            memberHasBonus = Nothing
            memberBonus = Nothing
            memberFlag2 = Nothing
            memberTextGrid = Nothing
            memberValue1 = Nothing
            memberValue2 = Nothing
            memberLevelA = Nothing
            memberLevelB = Nothing
            memberRank = Nothing
            memberFlag3 = Nothing
            memberValue3 = Nothing
            memberValue4 = Nothing
            memberValue6 = Nothing
            memberValue5 = Nothing
            memberMonthlyA = Nothing
            memberMonthlyB = Nothing
            memberMonthlyD = Nothing
            memberMonthlyC = Nothing
            memberDate1 = Nothing
            memberFlag4 = Nothing
            memberDate2 = Nothing
            memberValue7 = Nothing
            memberValue8 = Nothing
            memberValue9 = Nothing
            memberValue10 = Nothing
            memberValue11 = Nothing
            memberValue12 = Nothing
            memberAmount1 = Nothing
            memberAmount2 = Nothing
            memberAmount3 = Nothing
            memberAmount4 = Nothing
            memberAmount5 = Nothing
            memberValue28 = Nothing
            memberDate5 = Nothing
            memberFlag5 = Nothing
            memberText3 = Nothing
            memberText4 = Nothing
            memberAmount7 = Nothing
            memberAmount6 = Nothing
            memberValue13 = Nothing
            memberValue14 = Nothing
            memberValue15 = Nothing
            memberValue16 = Nothing
            memberValue17 = Nothing
            memberValue18 = Nothing
            memberValue19 = Nothing
            memberValue20 = Nothing
            memberValue21 = Nothing
            memberDate3 = Nothing
            memberDate4 = Nothing
            memberAmount8 = Nothing
            memberAmount9 = Nothing
            memberAmount10 = Nothing
            memberAmount11 = Nothing
            memberAmount12 = Nothing
            memberAmount13 = Nothing
            memberAmount14 = Nothing
            memberAmount15 = Nothing
            memberAmount16 = Nothing
            memberAmount17 = Nothing
            memberAmount18 = Nothing
            memberAmount19 = Nothing
            memberAmount20 = Nothing
            memberAmount21 = Nothing
            memberAmount22 = Nothing
            memberAmount23 = Nothing
            memberAmount25 = Nothing
            memberAmount26 = Nothing
            memberAmount27 = Nothing
            memberAmount28 = Nothing
            memberAmount24 = Nothing
            memberValue22 = Nothing
            memberValue23 = Nothing
            memberValue24 = Nothing
            memberValue25 = Nothing
            memberValue26 = Nothing
            memberText5 = Nothing
            memberText6 = Nothing
            memberValue27 = Nothing
            memberText7 = Nothing
            memberFlag7 = Nothing
            memberFlag8 = Nothing
            memberValue29 = Nothing
            memberValue30 = Nothing
            ' The team arrays are released in the same way. Because teamNames is local, the names
            ' chosen in this call are not checked by a later call; that call consults only
            ' RecordStore.UsedNames.
            teamNames = Nothing
            teamTypes = Nothing
            teamSizes = Nothing
            teamFlag1 = Nothing
            teamText1 = Nothing
            teamCategories = Nothing
            teamDescriptions = Nothing
            teamTextGrid1 = Nothing
            teamScoreA = Nothing
            teamScoreB = Nothing
            teamScoreC = Nothing
            teamScoreD = Nothing
            teamScoreE = Nothing
            teamScoreF = Nothing
            teamScoreG = Nothing
            totalScoreA = 0
            totalScoreB = 0
            totalScoreC = 0
            totalScoreD = 0
            totalScoreE = 0
            totalScoreF = 0
            totalScoreG = 0
            teamFlag2 = Nothing
            teamTextGrid2 = Nothing
            teamValue1 = Nothing
            teamValue2 = Nothing
            teamValue3 = Nothing
            teamValue4 = Nothing
            teamFlag3 = Nothing
            teamValue5 = Nothing
            teamValue6 = Nothing
            teamValue7 = Nothing
            teamValue8 = Nothing
            teamValue9 = Nothing
            teamValue10 = Nothing
            teamValue11 = Nothing
            teamValue12 = Nothing
            teamMonthlyA = Nothing
            teamMonthlyB = Nothing
            teamMonthlyC = Nothing
            teamMonthlyD = Nothing
            teamValue13 = Nothing
            teamValue14 = Nothing
            teamAmount1 = Nothing
            teamAmount2 = Nothing
            teamValue15 = Nothing
            teamAmount3 = Nothing
            teamValue16 = Nothing
            teamAmount4 = Nothing
            teamDate1 = Nothing
            teamFlag4 = Nothing
            teamText2 = Nothing
            teamText3 = Nothing
            teamAmount5 = Nothing
            teamAmount6 = Nothing
            teamFlag5 = Nothing
            teamValue17 = Nothing
            teamFlag6 = Nothing
            teamValue18 = Nothing
            teamAmount7 = Nothing
            teamAmount8 = Nothing
            teamAmount9 = Nothing
            teamAmount10 = Nothing
            teamAmount11 = Nothing
            teamAmount12 = Nothing
            teamAmount13 = Nothing
            teamAmount14 = Nothing
            teamAmount15 = Nothing
            teamAmount16 = Nothing
            teamAmount17 = Nothing
            teamAmount18 = Nothing
            teamAmount19 = Nothing
            teamAmount20 = Nothing
            teamAmount21 = Nothing
            teamAmount22 = Nothing
            teamValue19 = Nothing
            teamValue20 = Nothing
            teamValue21 = Nothing
            teamValue22 = Nothing
            teamValue23 = Nothing
            teamValue24 = Nothing
            teamValue25 = Nothing
            teamValue26 = Nothing
            teamValue27 = Nothing
            teamDate2 = Nothing
            teamDate3 = Nothing
            teamFlag7 = Nothing
            teamText4 = Nothing
            teamValue28 = Nothing
            teamValue29 = Nothing
            teamValue30 = Nothing
            teamValue31 = Nothing
            teamText5 = Nothing
            teamText6 = Nothing
            teamValue32 = Nothing
            teamText7 = Nothing
            teamFlag8 = Nothing
            teamFlag9 = Nothing
            teamValue33 = Nothing
            teamText8 = Nothing
            listPick = 0
            roll = 0
            ' The loaded name lists and their Last indices are dropped, so each call reads all
            ' four files from disk again before building any team.
            firstNamesA = Nothing
            lastNames = Nothing
            firstNamesB = Nothing
            firstNamesALast = 0
            firstNamesBLast = 0
            lastNamesLast = 0
            birthDay = 0
            birthMonth = 0
            birthYear = 0
            descriptionChoice = 0
            line = Nothing
            extraText = Nothing
            baseYear = 0
            birthDateText = Nothing
            ' The company list and the remaining working values are cleared last. No value set in
            ' this block is read again before the method returns.
            companyNames = Nothing
            companyLast = 0
            pick = 0
            memberCount = 0
            firstNameList = Nothing
            choice = 0
            nameAccepted = False
            candidate = Nothing
        End Try
    End Sub
End Module
