Imports System.Threading
Imports System.Globalization

Partial Module ItemCatalog

    Public Sub GenerateRecords()

        ' The thread culture is set before any date is parsed or printed. CDate on the birth-date
        ' text, CStr on TeamSince and the implicit conversion of every Date field in the records
        ' all follow the current culture. Changing or removing this line changes both what parses
        ' and the text stored in the records. The culture is not restored when the method ends, so
        ' later code on this thread keeps it. This line is outside the Try: an unknown culture
        ' name throws straight to the caller with no log entry.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture uses the same name as CurrentCulture, so text formatted through either
        ' one stays consistent. Passing True lets the user's own settings for that culture apply.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim Index As Integer = 0
        Dim Slot As Integer = 0
        Dim Check As Integer = 0
        Dim Inner As Integer = 0
        Dim Line As String
        Dim SlotPool(47) As String
        Dim Found As Boolean = False
        Dim HostIndex As Integer = 0
        Dim EmptyName As String = String.Empty

        ' Each player array has 201 slots, and one player is the set of entries sharing a slot
        ' across all of them. Free players take slots 0 to CurrentRow − 1, and team members take
        ' the slots after them. The total is 235 − 4 × CurrentRow: 40 free players plus 7 teams of
        ' up to 5 gives 75 at most. So the member search never reaches slot 200.
        Dim PlayerFirstNames(200) As String
        Dim PlayerSurnames(200) As String
        Dim PlayerBirthDates(200) As Date
        Dim PlayerStatus(200) As String
        Dim PlayerClubs(200) As String
        Dim PlayerNationalities(200) As String
        Dim PlayerRemarks(200) As String
        Dim PlayerRoles(200) As String
        Dim PlayerInTeam(200) As Boolean
        Dim PlayerTeamNames(200) As String
        Dim PlayerRoleDetails(200) As String
        Dim PlayerFlagged(200) As Boolean
        Dim PlayerFlagTexts(200) As String
        Dim PlayerField143(200) As Boolean
        Dim PlayerRatings(200) As Integer
        Dim PlayerField14(200) As Integer
        Dim PlayerField15(200) As Integer
        Dim PlayerField16(200) As Integer
        Dim PlayerField17(200) As Integer
        Dim PlayerPotentials(200) As Integer
        Dim PlayerField19(200) As Integer
        Dim PlayerHasBonus(200) As Boolean
        Dim PlayerBonus(200) As Integer
        Dim PlayerField22(200) As Boolean
        Dim PlayerExtras(200, 5) As String
        Dim PlayerField29(200) As Integer
        Dim PlayerField30(200) As Integer
        Dim PlayerFitness(200) As Integer
        Dim PlayerMorale(200) As Integer
        Dim PlayerNumbers(200) As Integer
        Dim PlayerField34(200) As Boolean
        Dim PlayerField35(200) As Integer
        Dim PlayerField36(200) As Integer
        Dim PlayerField38(200) As Integer
        Dim PlayerField37(200) As Integer
        Dim PlayerHistoryA(200, 11) As Integer
        Dim PlayerHistoryB(200, 11) As Integer
        Dim PlayerHistoryD(200, 11) As Integer
        Dim PlayerHistoryC(200, 11) As Integer
        Dim PlayerField87(200) As Date
        Dim PlayerField88(200) As Boolean
        Dim PlayerField89(200) As Date
        Dim PlayerField90(200) As Integer
        Dim PlayerField91(200) As Integer
        Dim PlayerField92(200) As Integer
        Dim PlayerField93(200) As Integer
        Dim PlayerField94(200) As Integer
        Dim PlayerField95(200) As Integer
        Dim PlayerField96(200) As Long
        Dim PlayerField97(200) As Long
        Dim PlayerField98(200) As Long
        Dim PlayerField99(200) As Long
        Dim PlayerField100(200) As Long
        Dim PlayerField145(200) As Integer
        Dim PlayerField144(200) As Date
        Dim PlayerField101(200) As Boolean
        Dim PlayerField102(200) As String
        Dim PlayerField103(200) As String
        Dim PlayerField105(200) As Long
        Dim PlayerField104(200) As Long
        Dim PlayerFlagA(200) As Boolean
        Dim PlayerCountA(200) As Integer
        Dim PlayerFlagB(200) As Boolean
        Dim PlayerCountB(200) As Integer
        Dim PlayerField106(200) As Integer
        Dim PlayerField107(200) As Integer
        Dim PlayerField108(200) As Integer
        Dim PlayerField109(200) As Integer
        Dim PlayerField110(200) As Integer
        Dim PlayerField111(200) As Integer
        Dim PlayerField112(200) As Integer
        Dim PlayerField113(200) As Integer
        Dim PlayerField114(200) As Integer
        Dim PlayerField115(200) As Date
        Dim PlayerField116(200) As Date
        Dim PlayerField117(200) As Long
        Dim PlayerField118(200) As Long
        Dim PlayerField119(200) As Long
        Dim PlayerField120(200) As Long
        Dim PlayerField121(200) As Long
        Dim PlayerField122(200) As Long
        Dim PlayerField123(200) As Long
        Dim PlayerField124(200) As Long
        Dim PlayerField125(200) As Long
        Dim PlayerField126(200) As Long
        Dim PlayerField127(200) As Long
        Dim PlayerField128(200) As Long
        Dim PlayerField129(200) As Long
        Dim PlayerField130(200) As Long
        Dim PlayerField131(200) As Long
        Dim PlayerField132(200) As Long
        Dim PlayerField148(200) As Long
        Dim PlayerField149(200) As Long
        Dim PlayerField150(200) As Long
        Dim PlayerField151(200) As Long
        Dim PlayerField133(200) As Long
        Dim PlayerField134(200) As Integer
        Dim PlayerField135(200) As Integer
        Dim PlayerField136(200) As Integer
        Dim PlayerField137(200) As Integer
        Dim PlayerField138(200) As Integer
        Dim PlayerField139(200) As String
        Dim PlayerField140(200) As String
        Dim PlayerField141(200) As Integer
        Dim PlayerField142(200) As String
        Dim PlayerField146(200) As Boolean
        Dim PlayerField147(200) As Boolean
        Dim PlayerSpareTexts(200) As String
        Dim PlayerField152(200) As Integer
        Dim PlayerField153(200) As Integer
        Dim PlayerIsMember(200) As Boolean

        ' Each team array has 21 entries. Only 0 to Position − 1 are used, and Position is at most
        ' 7.
        Dim TeamNames(20) As String
        Dim TeamTypes(20) As String
        Dim TeamSizes(20) As Integer
        Dim TeamField3(20) As Boolean
        Dim TeamField4(20) As String
        Dim TeamStatus(20) As String
        Dim TeamField6(20) As String
        Dim TeamExtras(20, 3) As String
        Dim TeamRatings(20) As Integer
        Dim TeamField12(20) As Integer
        Dim TeamField13(20) As Integer
        Dim TeamField14(20) As Integer
        Dim TeamField15(20) As Integer
        Dim TeamPotentials(20) As Integer
        Dim TeamField17(20) As Integer
        Dim TeamField18(20) As Boolean
        Dim TeamDetails(20, 5) As String
        Dim TeamField25(20) As Integer
        Dim TeamField26(20) As Integer
        Dim TeamField27(20) As Integer
        Dim TeamField28(20) As Integer
        Dim TeamField29(20) As Boolean
        Dim TeamField30(20) As Integer
        Dim TeamField31(20) As Integer
        Dim TeamField32(20) As Integer
        Dim TeamField33(20) As Integer
        Dim TeamField34(20) As Integer
        Dim TeamField35(20) As Integer
        Dim TeamField36(20) As Integer
        Dim TeamField37(20) As Integer
        Dim TeamHistoryA(20, 11) As Integer
        Dim TeamHistoryB(20, 11) As Integer
        Dim TeamHistoryC(20, 11) As Integer
        Dim TeamHistoryD(20, 11) As Integer
        Dim TeamField86(20) As Integer
        Dim TeamField87(20) As Integer
        Dim TeamField88(20) As Long
        Dim TeamField89(20) As Long
        Dim TeamField90(20) As Integer
        Dim TeamField91(20) As Long
        Dim TeamField135(20) As Integer
        Dim TeamField97(20) As Long
        Dim TeamField134(20) As Date
        Dim TeamField92(20) As Boolean
        Dim TeamField93(20) As String
        Dim TeamField94(20) As String
        Dim TeamField95(20) As Long
        Dim TeamField96(20) As Long
        Dim TeamFlagA(20) As Boolean
        Dim TeamCountA(20) As Integer
        Dim TeamFlagB(20) As Boolean
        Dim TeamCountB(20) As Integer
        Dim TeamField98(20) As Long
        Dim TeamField99(20) As Long
        Dim TeamField100(20) As Long
        Dim TeamField101(20) As Long
        Dim TeamField102(20) As Long
        Dim TeamField103(20) As Long
        Dim TeamField104(20) As Long
        Dim TeamField105(20) As Long
        Dim TeamField106(20) As Long
        Dim TeamField107(20) As Long
        Dim TeamField108(20) As Long
        Dim TeamField109(20) As Long
        Dim TeamField110(20) As Long
        Dim TeamField111(20) As Long
        Dim TeamField112(20) As Long
        Dim TeamField113(20) As Long
        Dim TeamField114(20) As Integer
        Dim TeamField115(20) As Integer
        Dim TeamField116(20) As Integer
        Dim TeamField117(20) As Integer
        Dim TeamField118(20) As Integer
        Dim TeamField119(20) As Integer
        Dim TeamField120(20) As Integer
        Dim TeamField121(20) As Integer
        Dim TeamField122(20) As Integer
        Dim TeamField123(20) As Date
        Dim TeamField124(20) As Date
        Dim TeamActive(20) As Boolean
        Dim TeamSince(20) As String
        Dim TeamField127(20) As Integer
        Dim TeamField128(20) As Integer
        Dim TeamField129(20) As Integer
        Dim TeamField130(20) As Integer
        Dim TeamSpareTexts(20) As String
        Dim TeamField131(20) As String
        Dim TeamField132(20) As Integer
        Dim TeamField133(20) As String
        Dim TeamField136(20) As Boolean
        Dim TeamField137(20) As Boolean
        Dim TeamField138(20) As Integer
        Dim TeamSpareNotes(20) As String

        Dim PickIndex As Integer = 0
        Dim NameOrigin As Integer = 0
        Dim Roll As Integer = 0
        ' Array sizes cap what each file can supply: 3,362 first names, 7,256 surnames, 3,906
        ' alternate first names and 971 dictionary words.
        Dim FirstNameList(3361) As String
        Dim SurnameList(7255) As String
        Dim AltFirstNameList(3905) As String
        Dim LastFirstName As Integer = 0
        Dim LastAltFirstName As Integer = 0
        Dim LastSurname As Integer = 0
        Dim BirthDay As Integer = 0
        Dim BirthMonth As Integer = 0
        Dim BirthYear As Integer = 0
        Dim SlotIndex As Integer = 0
        Dim FooterPool(500) As String
        Dim FooterCount As Integer = 0
        Dim NotePool(270) As String
        Dim NoteCount As Integer = 0
        Dim HeaderPool(500) As String
        Dim HeaderCount As Integer = 0
        Dim SpareText As String = String.Empty
        Dim DictionaryWords(970) As String
        Dim LastDictionaryWord As Integer = 0
        Dim SpareCounter As Integer = 0
        Dim BirthDateText As String = String.Empty
        ' This also runs outside the Try. A date thirty days before RecordStore.Now2, formatted
        ' with the given pattern, must convert to a whole number with CLng. If it does not, the
        ' exception reaches the caller unlogged. The value is the reference for birth years:
        ' players are born between BaseYear − 30 and BaseYear − 18.
        Dim BaseYear As Long = CLng(RecordStore.Now2.AddDays(-30).ToString(StringDecoder.GetString(1203341465)))
        Dim SpareFlag As Integer
        Dim MemberCount As Integer

        Try

            ' Every list file is read from the application folder. A missing or unreadable file
            ' throws inside the Try: the error is logged and nothing is generated.
            Using FirstNameReader As New System.IO.StreamReader(AppDomain.CurrentDomain.BaseDirectory & "Firstnames.txt")
                Do
                    Line = FirstNameReader.ReadLine()
                    If Not (Line Is Nothing) Then
                        Index = 0
                        Do
                            ' In Visual Basic, comparing a string with String.Empty using = treats
                            ' Nothing as equal, so fresh array entries count as free. Each line
                            ' goes into the first free entry found by scanning from 0, which keeps
                            ' the list packed from the start. A blank line is stored as an empty
                            ' string and the next line overwrites it. A blank last line stays as
                            ' an empty entry at LastFirstName. Because each line scans again from
                            ' 0, 7,256 lines cost about 26 million comparisons.
                            If FirstNameList(Index) = String.Empty Then
                                FirstNameList(Index) = Line
                                ' LastFirstName ends as the number of stored names minus one. With
                                ' an empty file it stays 0.
                                LastFirstName = Index
                                Exit Do
                            Else
                                Index += 1
                            End If
                        Loop While Index <= 3361
                    End If
                Loop While Not (Line Is Nothing)
                FirstNameReader.Dispose()
            End Using

            ' Loaded the same way as the first-name list; LastAltFirstName ends as the last filled
            ' index.
            Using AltFirstNameReader As New System.IO.StreamReader(AppDomain.CurrentDomain.BaseDirectory & "FirstnamesTa.txt")
                Do
                    Line = AltFirstNameReader.ReadLine()
                    If Not (Line Is Nothing) Then
                        Index = 0
                        Do
                            If AltFirstNameList(Index) = String.Empty Then
                                AltFirstNameList(Index) = Line
                                LastAltFirstName = Index
                                Exit Do
                            Else
                                Index += 1
                            End If
                        Loop While Index <= 3905
                    End If
                Loop While Not (Line Is Nothing)
                AltFirstNameReader.Dispose()
            End Using

            ' Loaded the same way; LastSurname ends as the last filled index.
            Using SurnameReader As New System.IO.StreamReader(AppDomain.CurrentDomain.BaseDirectory & "Surnames.txt")
                Do
                    Line = SurnameReader.ReadLine()
                    If Not (Line Is Nothing) Then
                        Index = 0
                        Do
                            If SurnameList(Index) = String.Empty Then
                                SurnameList(Index) = Line
                                LastSurname = Index
                                Exit Do
                            Else
                                Index += 1
                            End If
                        Loop While Index <= 7255
                    End If
                Loop While Not (Line Is Nothing)
                SurnameReader.Dispose()
            End Using

            Using DictionaryReader As New System.IO.StreamReader(AppDomain.CurrentDomain.BaseDirectory & "dictionary.txt")
                Do
                    Line = DictionaryReader.ReadLine()
                    If Not (Line Is Nothing) Then
                        Index = 0
                        Do
                            If DictionaryWords(Index) = String.Empty Then
                                DictionaryWords(Index) = Line
                                LastDictionaryWord = Index
                                Exit Do
                            Else
                                Index += 1
                            End If
                        Loop While Index <= 970
                    End If
                Loop While Not (Line Is Nothing)
            End Using

            Line = Nothing

            For Index = 0 To 46
                SlotPool(Index) = String.Empty
            Next
            ' The 47 item names are copied into a working pool, so blanking a drawn name does not
            ' touch ItemNames.
            For Index = 0 To 46
                SlotPool(Index) = ItemNames(Index)
            Next
            ' The module arrays are cleared only after all four files have been read, so a failed
            ' read leaves the previous records in place. SlotNames must be emptied because
            ' free-player records go into its first empty entry; a leftover entry would keep its
            ' place. Offsets, Lengths and Priorities restart at 0 because the rating bands below
            ' overwrite them only for item slots that get drawn.
            For Index = 0 To 46
                SlotNames(Index) = Nothing
                Descriptions(Index) = Nothing
                SlotTags(Index) = Nothing
                Offsets(Index) = 0
                Lengths(Index) = 0
                Priorities(Index) = 0
                SlotHeaders(Index) = Nothing
                SlotFooters(Index) = Nothing
                Notes(Index) = Nothing
            Next

            ' CurrentRow free players are generated, and Position = 47 − CurrentRow teams. The two
            ' always add up to the 47 entries of the item-name pool; for example, 42 players leave
            ' 5 teams.
            CurrentRow = CInt(ScoreHelpers.RandomBetween(40, 44))
            Position = 47 - CurrentRow

            Dim RandomValue As Long

            ' One pass per free player. Each pass draws an item slot, a name, a birth date and
            ' ratings, then derives that item slot's values from the ratings.
            For Index = 0 To CurrentRow - 1
                For Inner = 0 To 500
                    FooterPool(Inner) = String.Empty
                Next
                For Inner = 0 To 270
                    NotePool(Inner) = String.Empty
                Next
                For Inner = 0 To 270
                    HeaderPool(Inner) = String.Empty
                Next
                SlotIndex = 0
                Found = False
                ' Item slots are drawn at random until one is still filled; that slot is then
                ' blanked so no later player can draw it. ItemNames 0 to 46 must hold at least
                ' CurrentRow non-empty names; with fewer, a later player finds only blanks and
                ' this loop never ends. SlotIndex links the player to that item slot in Tooltips,
                ' Lengths, Priorities, Offsets, SlotHeaders, SlotFooters, Notes and SlotTags.
                Do While Not Found
                    PickIndex = CInt(ScoreHelpers.RandomBetween(0, 46))
                    PlayerClubs(Index) = SlotPool(PickIndex)
                    If PlayerClubs(Index) <> String.Empty Then
                        SlotIndex = PickIndex
                        SlotPool(PickIndex) = String.Empty
                        Found = True
                    End If
                Loop
                Found = False
                ' One NameOrigin roll picks the first-name list, and the same value later picks
                ' the nationality, so both must come from that one roll. The whole name is drawn
                ' again until ScoreHelpers.IsUnregisteredUser returns True for first name,
                ' separator and surname. If it never does, the loop does not end.
                Do While Not Found
                    NameOrigin = CInt(ScoreHelpers.RandomBetween(0, 1))
                    If NameOrigin = 0 Then
                        Roll = CInt(ScoreHelpers.RandomBetween(0, LastFirstName))
                        PlayerFirstNames(Index) = FirstNameList(Roll)
                    ElseIf NameOrigin = 1 Then
                        Roll = CInt(ScoreHelpers.RandomBetween(0, LastAltFirstName))
                        PlayerFirstNames(Index) = AltFirstNameList(Roll)
                    End If
                    Roll = CInt(ScoreHelpers.RandomBetween(0, LastSurname))
                    PlayerSurnames(Index) = SurnameList(Roll)
                    Found = ScoreHelpers.IsUnregisteredUser(PlayerFirstNames(Index) & StringDecoder.GetString(1203339491) & PlayerSurnames(Index))
                Loop
                PlayerStatus(Index) = StringDecoder.GetString(1203340685)
                BirthDateText = String.Empty
                ' BaseYear is taken again for each player from RecordStore.Now2. The member
                ' branches reuse the last value computed here.
                BaseYear = CLng(RecordStore.Now2.AddDays(-30).ToString(StringDecoder.GetString(1203341465)))
                ' Days stop at 28 so that every month, February included, accepts the day. CInt
                ' drops the zero padding again, so the date text carries one-digit days and
                ' months.
                RandomValue = ScoreHelpers.RandomBetween(1, 28)
                BirthDay = CInt(RandomValue.ToString().PadLeft(2, "0"c))
                RandomValue = ScoreHelpers.RandomBetween(1, 12)
                BirthMonth = CInt(RandomValue.ToString().PadLeft(2, "0"c))
                BirthYear = CInt(ScoreHelpers.RandomBetween(BaseYear - 30, BaseYear - 18))
                ' The text is day, separator, month, separator, year, and CDate reads it with the
                ' thread culture set at the start. That culture's date order must put the day
                ' first. Under a month-first order, a day above 12 throws an InvalidCastException
                ' into the Catch, and a day of 12 or less is read as the month without any error.
                BirthDateText = CStr(BirthDay) & StringDecoder.GetString(1203311224) & CStr(BirthMonth) & StringDecoder.GetString(1203311224) & CStr(BirthYear)
                PlayerBirthDates(Index) = CDate(BirthDateText)
                ' Seven independent rolls of 15 to 100, so ratings and potentials never fall below
                ' 15.
                Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                PlayerRatings(Index) = Roll
                Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                PlayerField14(Index) = Roll
                Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                PlayerField15(Index) = Roll
                Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                PlayerField16(Index) = Roll
                Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                PlayerField17(Index) = Roll
                Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                PlayerPotentials(Index) = Roll
                Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                PlayerField19(Index) = Roll
                Roll = CInt(ScoreHelpers.RandomBetween(1, 2))
                If Roll = 1 Then
                    PlayerHasBonus(Index) = True
                ElseIf Roll = 2 Then
                    PlayerHasBonus(Index) = False
                End If
                ' If the coin flip grants a bonus but RecordStore.BonusAllowed is False for this
                ' slot, neither branch runs. PlayerBonus then keeps its initial 0 while
                ' PlayerHasBonus stays True, and the record carries True with a bonus of 0.
                ' BonusAllowed is indexed by player slot, not by item slot.
                If Not PlayerHasBonus(Index) Then
                    PlayerBonus(Index) = 0
                ElseIf RecordStore.BonusAllowed(Index) Then
                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                    PlayerBonus(Index) = Roll
                End If
                PlayerField22(Index) = False
                PlayerFitness(Index) = CInt(ScoreHelpers.RandomBetween(80, 100))
                PlayerMorale(Index) = CInt(ScoreHelpers.RandomBetween(80, 100))
                ' Numbers are rolled independently, so two players can share one.
                Roll = CInt(ScoreHelpers.RandomBetween(1, 75))
                PlayerNumbers(Index) = Roll
                ' The nationality follows the list the first name came from.
                If NameOrigin = 0 Then
                    PlayerNationalities(Index) = StringDecoder.GetString(1203307816)
                ElseIf NameOrigin = 1 Then
                    PlayerNationalities(Index) = StringDecoder.GetString(1203311156)
                End If
                ' RecordStore.Locked is indexed by player slot and needs an entry for every slot
                ' filled here, members included, up to 74.
                RecordStore.Locked(Index) = False
                PlayerInTeam(Index) = False
                PlayerTeamNames(Index) = String.Empty
                PlayerRoleDetails(Index) = StringDecoder.GetString(1203324287)
                ' A non-empty hint on the drawn item slot fixes the role; only without one is a
                ' role rolled. Rolls 1 and 7 give the same role, so it is twice as likely as each
                ' other role. Cases 5 and 6 also replace the default role detail set just above.
                If Hints(SlotIndex) <> String.Empty Then
                    PlayerRoles(Index) = Hints(SlotIndex)
                Else
                    Roll = CInt(ScoreHelpers.RandomBetween(1, 8))
                    Select Case Roll
                        Case 1, 7
                            PlayerRoles(Index) = StringDecoder.GetString(1203344493)
                        Case 2
                            PlayerRoles(Index) = StringDecoder.GetString(1203344503)
                        Case 3
                            PlayerRoles(Index) = StringDecoder.GetString(1203344418)
                        Case 4, 9
                            PlayerRoles(Index) = StringDecoder.GetString(1203344412)
                        Case 5
                            PlayerRoles(Index) = StringDecoder.GetString(1203344390)
                            PlayerRoleDetails(Index) = StringDecoder.GetString(1203324177)
                        Case 6
                            PlayerRoles(Index) = StringDecoder.GetString(1203344394)
                            PlayerRoleDetails(Index) = StringDecoder.GetString(1203324172)
                    End Select
                End If
                PlayerFlagA(Index) = False
                PlayerCountA(Index) = 0
                PlayerFlagB(Index) = False
                PlayerCountB(Index) = 0
                PlayerField36(Index) = 0
                PlayerField35(Index) = 0
                PlayerField37(Index) = 0
                PlayerField38(Index) = 0
                PlayerFlagged(Index) = False
                PlayerFlagTexts(Index) = String.Empty
                PlayerField94(Index) = 0
                PlayerField95(Index) = 0
                PlayerField146(Index) = True
                PlayerField143(Index) = False
                PlayerRemarks(Index) = String.Empty
                PlayerField34(Index) = False
                PlayerField88(Index) = False
                ' The pools are filled by first-empty search, with counts starting at 0. Any
                ' entries left from the previous player would be kept, counted as drawable, and
                ' sit ahead of the new ones.
                For Inner = 0 To 500
                    FooterPool(Inner) = String.Empty
                Next
                For Inner = 0 To 270
                    NotePool(Inner) = String.Empty
                Next
                For Inner = 0 To 270
                    HeaderPool(Inner) = String.Empty
                Next
                ' Rating bands give the drawn item slot the same range for Lengths and Priorities,
                ' plus a base Offsets; each higher band raises both ends. For example, rating 55
                ' falls in 51 to 60: Lengths and Priorities 40 to 85, base Offsets 34 to 48.
                ' Ratings are rolled from 15, so the first band only ever sees 15 to 20. The bands
                ' must stay contiguous; a rating in a gap would match no branch and leave the
                ' zeros from the clearing step.
                If PlayerRatings(Index) >= 0 And PlayerRatings(Index) <= 20 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(10, 40))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(10, 40))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(28, 36))
                ElseIf PlayerRatings(Index) >= 21 And PlayerRatings(Index) <= 30 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(20, 50))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(20, 50))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(30, 42))
                ElseIf PlayerRatings(Index) >= 31 And PlayerRatings(Index) <= 40 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(25, 60))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(25, 60))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(30, 46))
                ElseIf PlayerRatings(Index) >= 41 And PlayerRatings(Index) <= 50 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(35, 75))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(35, 75))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(32, 48))
                ElseIf PlayerRatings(Index) >= 51 And PlayerRatings(Index) <= 60 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(40, 85))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(40, 85))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(34, 48))
                ElseIf PlayerRatings(Index) >= 61 And PlayerRatings(Index) <= 70 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(45, 90))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(45, 90))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(36, 50))
                ElseIf PlayerRatings(Index) >= 71 And PlayerRatings(Index) <= 80 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(50, 95))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(50, 95))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(40, 50))
                ElseIf PlayerRatings(Index) >= 81 And PlayerRatings(Index) <= 90 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(65, 100))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(65, 100))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(45, 50))
                ElseIf PlayerRatings(Index) >= 91 And PlayerRatings(Index) <= 1000 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(75, 100))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(75, 100))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(48, 50))
                End If
                ' Potential adds a second, smaller random step on top of the base Offsets, and
                ' this step also rises with the band.
                If PlayerPotentials(Index) >= 0 And PlayerPotentials(Index) <= 20 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(10, 21))
                ElseIf PlayerPotentials(Index) >= 21 And PlayerPotentials(Index) <= 30 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(12, 22))
                ElseIf PlayerPotentials(Index) >= 31 And PlayerPotentials(Index) <= 40 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(13, 23))
                ElseIf PlayerPotentials(Index) >= 41 And PlayerPotentials(Index) <= 50 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(16, 24))
                ElseIf PlayerPotentials(Index) >= 51 And PlayerPotentials(Index) <= 60 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(18, 25))
                ElseIf PlayerPotentials(Index) >= 61 And PlayerPotentials(Index) <= 70 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(21, 30))
                ElseIf PlayerPotentials(Index) >= 71 And PlayerPotentials(Index) <= 80 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(23, 30))
                ElseIf PlayerPotentials(Index) >= 81 And PlayerPotentials(Index) <= 90 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(26, 30))
                ElseIf PlayerPotentials(Index) >= 91 And PlayerPotentials(Index) <= 1000 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(28, 30))
                End If
                ' The fixed 20 is added after both bands. Example with inclusive bounds: rating 55
                ' and potential 75 give (34 to 48) + (23 to 30) + 20, that is 77 to 98. Across all
                ' bands the span runs from 28 + 10 + 20 = 58 up to 50 + 30 + 20 = 100.
                Offsets(SlotIndex) = Offsets(SlotIndex) + 20
                FooterCount = 0
                For Slot = 0 To 500
                    ' Only footer texts with a level of at least the rating minus 10 are kept, so
                    ' stronger players get a narrower pool; a rating of 55 accepts levels from 45
                    ' up. Empty texts are passed over because an empty pool entry marks free
                    ' space. And does not short-circuit, so FooterLevels is read at every index 0
                    ' to 500 and must have that many entries.
                    If Not RecordStore.FooterTexts(Slot) = String.Empty And RecordStore.FooterLevels(Slot) >= PlayerRatings(Index) - 10 Then
                        For Inner = 0 To 500
                            If FooterPool(Inner) = String.Empty Then
                                FooterPool(Inner) = RecordStore.FooterTexts(Slot)
                                FooterCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                NoteCount = 0
                For Slot = 0 To 270
                    ' Notes use the same rating − 10 threshold over 271 entries. NoteTexts and
                    ' NoteLevels are read at every index 0 to 270.
                    If Not RecordStore.NoteTexts(Slot) = String.Empty And RecordStore.NoteLevels(Slot) >= PlayerRatings(Index) - 10 Then
                        For Inner = 0 To 270
                            If NotePool(Inner) = String.Empty Then
                                NotePool(Inner) = RecordStore.NoteTexts(Slot)
                                NoteCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                HeaderCount = 0
                For Slot = 0 To 500
                    ' Headers allow a wider margin, a level of at least the rating minus 40. A
                    ' rating of 40 or less therefore accepts any header with a non-negative level.
                    If Not RecordStore.HeaderTexts(Slot) = String.Empty And RecordStore.HeaderLevels(Slot) >= PlayerRatings(Index) - 40 Then
                        For Inner = 0 To 500
                            If HeaderPool(Inner) = String.Empty Then
                                HeaderPool(Inner) = RecordStore.HeaderTexts(Slot)
                                HeaderCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                SlotHeaders(SlotIndex) = HeaderPool(CInt(ScoreHelpers.RandomBetween(0, HeaderCount - 1)))
                SlotFooters(SlotIndex) = FooterPool(CInt(ScoreHelpers.RandomBetween(0, FooterCount - 1)))
                Notes(SlotIndex) = FooterPool(CInt(ScoreHelpers.RandomBetween(0, NoteCount - 1)))
                ' HostNameTables.HostNames must have an entry at every index up to 9988.
                HostIndex = CInt(ScoreHelpers.RandomBetween(0, 9988))
                SlotTags(SlotIndex) = HostNameTables.HostNames(HostIndex)
            Next

            ' Teams are built one at a time, and each team's members are generated inside its type
            ' branch right after the free players.
            For Index = 0 To Position - 1
                TeamNames(Index) = EmptyName
                TeamActive(Index) = True
                ' TeamSince is 3 to 24 months before RecordStore.Now2. CStr formats it with the
                ' thread culture, so the stored text depends on the culture set at the start.
                TeamSince(Index) = CStr(RecordStore.Now2.AddMonths(-CInt(ScoreHelpers.RandomBetween(3, 24))))
                TeamStatus(Index) = StringDecoder.GetString(1203340685)
                ' Rolls 2 and 6 give the same type, so it is twice as likely as each other type.
                ' The type on roll 1 uses the same id as the role given on rolls 1 and 7 to free
                ' players.
                Roll = CInt(ScoreHelpers.RandomBetween(1, 6))
                Select Case Roll
                    Case 1
                        TeamTypes(Index) = StringDecoder.GetString(1203344493)
                    Case 2
                        TeamTypes(Index) = StringDecoder.GetString(1203344868)
                    Case 3
                        TeamTypes(Index) = StringDecoder.GetString(1203344879)
                    Case 4
                        TeamTypes(Index) = StringDecoder.GetString(1203344883)
                    Case 5
                        TeamTypes(Index) = StringDecoder.GetString(1203344799)
                    Case 6
                        TeamTypes(Index) = StringDecoder.GetString(1203344868)
                End Select
                TeamField34(Index) = 0
                TeamField35(Index) = 0
                TeamField37(Index) = 0
                TeamField36(Index) = 0
                TeamField89(Index) = 0
                TeamField88(Index) = 0
                TeamField91(Index) = 0
                TeamFlagA(Index) = False
                TeamCountA(Index) = 0
                TeamFlagB(Index) = False
                TeamCountB(Index) = 0
                TeamField86(Index) = 0
                TeamField87(Index) = 0
                TeamField3(Index) = False
                TeamField4(Index) = String.Empty
                ' RecordStore.TeamCounters is indexed by team and needs entries up to Position −
                ' 1, at most 6.
                RecordStore.TeamCounters(Index) = 0
                SpareFlag = 0
                MemberCount = 0
                ' The Case values must be exactly the ids assigned just above. A type that matches
                ' neither branch gets no members, a size of 0 and zero ratings, but its record is
                ' still written.
                Select Case TeamTypes(Index)
                    Case StringDecoder.GetString(1203344493)
                        ' This type gets 4 or 5 members and a wider TeamRatings range, 30 to 100,
                        ' than the other types, which get 60 to 100.
                        MemberCount = CInt(ScoreHelpers.RandomBetween(4, 5))
                        TeamSizes(Index) = MemberCount
                        TeamRatings(Index) = CInt(ScoreHelpers.RandomBetween(30, 100))
                        TeamField12(Index) = CInt(ScoreHelpers.RandomBetween(70, 100))
                        TeamField13(Index) = CInt(ScoreHelpers.RandomBetween(20, 80))
                        TeamField14(Index) = CInt(ScoreHelpers.RandomBetween(10, 60))
                        TeamField15(Index) = CInt(ScoreHelpers.RandomBetween(30, 80))
                        TeamPotentials(Index) = CInt(ScoreHelpers.RandomBetween(15, 75))
                        TeamField17(Index) = CInt(ScoreHelpers.RandomBetween(80, 100))
                        ' Each member takes the first slot whose first name is still empty. Free
                        ' players fill 0 to CurrentRow − 1 first, so members of all teams follow
                        ' in order from CurrentRow. Exit For after filling one slot keeps each
                        ' pass to a single member.
                        For Inner = 1 To MemberCount
                            For Slot = 0 To 200
                                If PlayerFirstNames(Slot) = String.Empty Then
                                    Found = False
                                    Do While Not Found
                                        ' NameOrigin is not rolled again here. Every member draws
                                        ' from the list chosen for the last free player.
                                        If NameOrigin = 0 Then
                                            Roll = CInt(ScoreHelpers.RandomBetween(0, LastFirstName))
                                            PlayerFirstNames(Slot) = FirstNameList(Roll)
                                        ElseIf NameOrigin = 1 Then
                                            Roll = CInt(ScoreHelpers.RandomBetween(0, LastAltFirstName))
                                            PlayerFirstNames(Slot) = AltFirstNameList(Roll)
                                        End If
                                        Roll = CInt(ScoreHelpers.RandomBetween(0, LastSurname))
                                        PlayerSurnames(Slot) = SurnameList(Roll)
                                        ' The name is kept only if it matches none of the
                                        ' first-name and surname pairs in RecordStore at 0 to
                                        ' LastRecordIndex. A match leaves the scan early with
                                        ' Found still False, which forces a new draw. Found is set
                                        ' only when the last index is reached without a match.
                                        ' Entries with an empty first name are passed over. If
                                        ' LastRecordIndex is below 0, the scan never runs, Found
                                        ' stays False and the loop never ends. Names generated
                                        ' earlier in this run are not part of the comparison.
                                        For Check = 0 To RecordStore.LastRecordIndex
                                            If RecordStore.RecordFirstNames(Check) <> String.Empty Then
                                                If RecordStore.RecordFirstNames(Check) & StringDecoder.GetString(1203339491) & RecordStore.RecordSurnames(Check) = PlayerFirstNames(Slot) & StringDecoder.GetString(1203339491) & PlayerSurnames(Slot) Then
                                                    Exit For
                                                End If
                                                If Check = RecordStore.LastRecordIndex Then
                                                    Found = True
                                                End If
                                            ElseIf Check = RecordStore.LastRecordIndex Then
                                                Found = True
                                            End If
                                        Next
                                    Loop
                                    PlayerStatus(Slot) = StringDecoder.GetString(1203340685)
                                    RandomValue = ScoreHelpers.RandomBetween(1, 28)
                                    BirthDay = CInt(RandomValue.ToString().PadLeft(2, "0"c))
                                    RandomValue = ScoreHelpers.RandomBetween(1, 12)
                                    BirthMonth = CInt(RandomValue.ToString().PadLeft(2, "0"c))
                                    BirthYear = CInt(ScoreHelpers.RandomBetween(BaseYear - 30, BaseYear - 18))
                                    ' Same date rules as for free players: day first, read with
                                    ' the thread culture.
                                    BirthDateText = CStr(BirthDay) & StringDecoder.GetString(1203311224) & CStr(BirthMonth) & StringDecoder.GetString(1203311224) & CStr(BirthYear)
                                    PlayerBirthDates(Slot) = CDate(BirthDateText)
                                    ' PlayerIsMember keeps members out of the free-player records
                                    ' in SlotNames, and PlayerInTeam selects them for Prefixes.
                                    ' Free players have both flags False, so the two record sets
                                    ' never share a player.
                                    PlayerIsMember(Slot) = True
                                    PlayerInTeam(Slot) = True
                                    ' TeamNames(Index) is copied here, so a team's name must be
                                    ' set before its members are generated.
                                    PlayerTeamNames(Slot) = TeamNames(Index)
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerRatings(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField14(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField15(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField16(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField17(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerPotentials(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField19(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(1, 2))
                                    If Roll = 1 Then
                                        PlayerHasBonus(Slot) = True
                                    ElseIf Roll = 2 Then
                                        PlayerHasBonus(Slot) = False
                                    End If
                                    If Not PlayerHasBonus(Slot) Then
                                        PlayerBonus(Slot) = 0
                                    ElseIf RecordStore.BonusAllowed(Slot) Then
                                        Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                        PlayerBonus(Slot) = Roll
                                    End If
                                    PlayerField22(Slot) = False
                                    PlayerFitness(Slot) = CInt(ScoreHelpers.RandomBetween(80, 100))
                                    PlayerMorale(Slot) = CInt(ScoreHelpers.RandomBetween(80, 100))
                                    Roll = CInt(ScoreHelpers.RandomBetween(1, 75))
                                    PlayerNumbers(Slot) = Roll
                                    ' Members get this nationality whichever name list NameOrigin
                                    ' selected.
                                    PlayerNationalities(Slot) = StringDecoder.GetString(1203307816)
                                    RecordStore.Locked(Slot) = False
                                    PlayerInTeam(Slot) = True
                                    PlayerTeamNames(Slot) = TeamNames(Index)
                                    PlayerRoleDetails(Slot) = StringDecoder.GetString(1203324287)
                                    ' In this branch the team type is this same id, so members
                                    ' carry the team type as their role, as the other branch does
                                    ' by copying TeamTypes.
                                    PlayerRoles(Slot) = StringDecoder.GetString(1203344493)
                                    PlayerFlagA(Slot) = False
                                    PlayerCountA(Slot) = 0
                                    PlayerFlagB(Slot) = False
                                    PlayerCountB(Slot) = 0
                                    PlayerField36(Slot) = 0
                                    PlayerField35(Slot) = 0
                                    PlayerField37(Slot) = 0
                                    PlayerField38(Slot) = 0
                                    PlayerFlagged(Slot) = False
                                    PlayerFlagTexts(Slot) = String.Empty
                                    PlayerField94(Slot) = 0
                                    PlayerField95(Slot) = 0
                                    PlayerField146(Slot) = True
                                    PlayerField143(Slot) = False
                                    PlayerRemarks(Slot) = String.Empty
                                    PlayerField34(Slot) = False
                                    PlayerField88(Slot) = False
                                    Exit For
                                End If
                            Next
                        Next
                    Case StringDecoder.GetString(1203344868), StringDecoder.GetString(1203344879), StringDecoder.GetString(1203344883), StringDecoder.GetString(1203344799)
                        ' The remaining types get 3 or 4 members.
                        MemberCount = CInt(ScoreHelpers.RandomBetween(3, 4))
                        TeamSizes(Index) = MemberCount
                        TeamRatings(Index) = CInt(ScoreHelpers.RandomBetween(60, 100))
                        TeamField12(Index) = CInt(ScoreHelpers.RandomBetween(10, 60))
                        TeamField13(Index) = CInt(ScoreHelpers.RandomBetween(30, 80))
                        TeamField14(Index) = CInt(ScoreHelpers.RandomBetween(50, 100))
                        TeamField15(Index) = CInt(ScoreHelpers.RandomBetween(65, 100))
                        TeamPotentials(Index) = CInt(ScoreHelpers.RandomBetween(55, 100))
                        TeamField17(Index) = CInt(ScoreHelpers.RandomBetween(5, 50))
                        For Inner = 1 To MemberCount
                            For Slot = 0 To 200
                                If PlayerFirstNames(Slot) = String.Empty Then
                                    Found = False
                                    Do While Not Found
                                        If NameOrigin = 0 Then
                                            Roll = CInt(ScoreHelpers.RandomBetween(0, LastFirstName))
                                            PlayerFirstNames(Slot) = FirstNameList(Roll)
                                        ElseIf NameOrigin = 1 Then
                                            Roll = CInt(ScoreHelpers.RandomBetween(0, LastAltFirstName))
                                            PlayerFirstNames(Slot) = AltFirstNameList(Roll)
                                        End If
                                        Roll = CInt(ScoreHelpers.RandomBetween(0, LastSurname))
                                        PlayerSurnames(Slot) = SurnameList(Roll)
                                        For Check = 0 To RecordStore.LastRecordIndex
                                            If RecordStore.RecordFirstNames(Check) <> String.Empty Then
                                                If RecordStore.RecordFirstNames(Check) & StringDecoder.GetString(1203339491) & RecordStore.RecordSurnames(Check) = PlayerFirstNames(Slot) & StringDecoder.GetString(1203339491) & PlayerSurnames(Slot) Then
                                                    Exit For
                                                End If
                                                If Check = RecordStore.LastRecordIndex Then
                                                    Found = True
                                                End If
                                            ElseIf Check = RecordStore.LastRecordIndex Then
                                                Found = True
                                            End If
                                        Next
                                    Loop
                                    PlayerStatus(Slot) = StringDecoder.GetString(1203340685)
                                    RandomValue = ScoreHelpers.RandomBetween(1, 28)
                                    BirthDay = CInt(RandomValue.ToString().PadLeft(2, "0"c))
                                    RandomValue = ScoreHelpers.RandomBetween(1, 12)
                                    BirthMonth = CInt(RandomValue.ToString().PadLeft(2, "0"c))
                                    BirthYear = CInt(ScoreHelpers.RandomBetween(BaseYear - 30, BaseYear - 18))
                                    BirthDateText = CStr(BirthDay) & StringDecoder.GetString(1203311224) & CStr(BirthMonth) & StringDecoder.GetString(1203311224) & CStr(BirthYear)
                                    PlayerBirthDates(Slot) = CDate(BirthDateText)
                                    PlayerIsMember(Slot) = True
                                    PlayerInTeam(Slot) = True
                                    PlayerTeamNames(Slot) = TeamNames(Index)
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerRatings(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField14(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField15(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField16(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField17(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerPotentials(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                    PlayerField19(Slot) = Roll
                                    Roll = CInt(ScoreHelpers.RandomBetween(1, 2))
                                    If Roll = 1 Then
                                        PlayerHasBonus(Slot) = True
                                    ElseIf Roll = 2 Then
                                        PlayerHasBonus(Slot) = False
                                    End If
                                    If Not PlayerHasBonus(Slot) Then
                                        PlayerBonus(Slot) = 0
                                    ElseIf RecordStore.BonusAllowed(Slot) Then
                                        Roll = CInt(ScoreHelpers.RandomBetween(15, 100))
                                        PlayerBonus(Slot) = Roll
                                    End If
                                    PlayerField22(Slot) = False
                                    PlayerFitness(Slot) = CInt(ScoreHelpers.RandomBetween(80, 100))
                                    PlayerMorale(Slot) = CInt(ScoreHelpers.RandomBetween(80, 100))
                                    Roll = CInt(ScoreHelpers.RandomBetween(1, 75))
                                    PlayerNumbers(Slot) = Roll
                                    PlayerNationalities(Slot) = StringDecoder.GetString(1203307816)
                                    RecordStore.Locked(Slot) = False
                                    PlayerInTeam(Slot) = True
                                    PlayerTeamNames(Slot) = TeamNames(Index)
                                    ' Role details follow the member's place in the team. The
                                    ' first member gets the default detail given to free players,
                                    ' and the second to fourth each get their own. Both branches
                                    ' map places the same way; the fourth place occurs only when
                                    ' MemberCount is 4.
                                    If MemberCount = 3 Then
                                        Select Case Inner
                                            Case 1
                                                PlayerRoleDetails(Slot) = StringDecoder.GetString(1203324287)
                                            Case 2
                                                PlayerRoleDetails(Slot) = StringDecoder.GetString(1203288528)
                                            Case 3
                                                PlayerRoleDetails(Slot) = StringDecoder.GetString(1203288544)
                                            Case 4
                                                PlayerRoleDetails(Slot) = StringDecoder.GetString(1203288566)
                                        End Select
                                    ElseIf MemberCount = 4 Then
                                        Select Case Inner
                                            Case 1
                                                PlayerRoleDetails(Slot) = StringDecoder.GetString(1203324287)
                                            Case 2
                                                PlayerRoleDetails(Slot) = StringDecoder.GetString(1203288528)
                                            Case 3
                                                PlayerRoleDetails(Slot) = StringDecoder.GetString(1203288544)
                                            Case 4
                                                PlayerRoleDetails(Slot) = StringDecoder.GetString(1203288566)
                                        End Select
                                    End If
                                    PlayerRoles(Slot) = TeamTypes(Index)
                                    PlayerFlagA(Slot) = False
                                    PlayerCountA(Slot) = 0
                                    PlayerFlagB(Slot) = False
                                    PlayerCountB(Slot) = 0
                                    PlayerField36(Slot) = 0
                                    PlayerField35(Slot) = 0
                                    PlayerField37(Slot) = 0
                                    PlayerField38(Slot) = 0
                                    PlayerFlagged(Slot) = False
                                    PlayerFlagTexts(Slot) = String.Empty
                                    PlayerField94(Slot) = 0
                                    PlayerField95(Slot) = 0
                                    PlayerField146(Slot) = True
                                    PlayerField143(Slot) = False
                                    PlayerRemarks(Slot) = String.Empty
                                    PlayerField34(Slot) = False
                                    PlayerField88(Slot) = False
                                    Exit For
                                End If
                            Next
                        Next
                End Select
                If TeamRatings(Index) >= 0 And TeamRatings(Index) <= 20 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(10, 40))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(10, 40))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(28, 36))
                ElseIf TeamRatings(Index) >= 21 And TeamRatings(Index) <= 30 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(20, 50))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(20, 50))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(30, 42))
                ElseIf TeamRatings(Index) >= 31 And TeamRatings(Index) <= 40 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(25, 60))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(25, 60))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(30, 46))
                ElseIf TeamRatings(Index) >= 41 And TeamRatings(Index) <= 50 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(35, 75))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(35, 75))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(32, 48))
                ElseIf TeamRatings(Index) >= 51 And TeamRatings(Index) <= 60 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(40, 85))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(40, 85))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(34, 48))
                ElseIf TeamRatings(Index) >= 61 And TeamRatings(Index) <= 70 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(45, 90))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(45, 90))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(36, 50))
                ElseIf TeamRatings(Index) >= 71 And TeamRatings(Index) <= 80 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(50, 95))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(50, 95))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(40, 50))
                ElseIf TeamRatings(Index) >= 81 And TeamRatings(Index) <= 90 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(65, 100))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(65, 100))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(45, 50))
                ElseIf TeamRatings(Index) >= 91 And TeamRatings(Index) <= 1000 Then
                    Lengths(SlotIndex) = CInt(ScoreHelpers.RandomBetween(75, 100))
                    Priorities(SlotIndex) = CInt(ScoreHelpers.RandomBetween(75, 100))
                    Offsets(SlotIndex) = CInt(ScoreHelpers.RandomBetween(48, 50))
                End If
                If TeamPotentials(Index) >= 0 And TeamPotentials(Index) <= 20 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(10, 21))
                ElseIf TeamPotentials(Index) >= 21 And TeamPotentials(Index) <= 30 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(12, 22))
                ElseIf TeamPotentials(Index) >= 31 And TeamPotentials(Index) <= 40 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(13, 23))
                ElseIf TeamPotentials(Index) >= 41 And TeamPotentials(Index) <= 50 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(16, 24))
                ElseIf TeamPotentials(Index) >= 51 And TeamPotentials(Index) <= 60 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(18, 25))
                ElseIf TeamPotentials(Index) >= 61 And TeamPotentials(Index) <= 70 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(21, 30))
                ElseIf TeamPotentials(Index) >= 71 And TeamPotentials(Index) <= 80 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(23, 30))
                ElseIf TeamPotentials(Index) >= 81 And TeamPotentials(Index) <= 90 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(26, 30))
                ElseIf TeamPotentials(Index) >= 91 And TeamPotentials(Index) <= 1000 Then
                    Offsets(SlotIndex) = Offsets(SlotIndex) + CInt(ScoreHelpers.RandomBetween(28, 30))
                End If
                Offsets(SlotIndex) = Offsets(SlotIndex) + 20
                FooterCount = 0
                For Slot = 0 To 500
                    If Not RecordStore.FooterTexts(Slot) = String.Empty And RecordStore.FooterLevels(Slot) >= TeamRatings(Index) - 10 Then
                        For Inner = 0 To 500
                            If FooterPool(Inner) = String.Empty Then
                                FooterPool(Inner) = RecordStore.FooterTexts(Slot)
                                FooterCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                NoteCount = 0
                For Slot = 0 To 270
                    If Not RecordStore.NoteTexts(Slot) = String.Empty And RecordStore.NoteLevels(Slot) >= TeamRatings(Index) - 10 Then
                        For Inner = 0 To 270
                            If NotePool(Inner) = String.Empty Then
                                NotePool(Inner) = RecordStore.NoteTexts(Slot)
                                NoteCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                HeaderCount = 0
                For Slot = 0 To 500
                    ' Teams filter headers at rating − 10, not the looser rating − 40 used for
                    ' free players.
                    If Not RecordStore.HeaderTexts(Slot) = String.Empty And RecordStore.HeaderLevels(Slot) >= TeamRatings(Index) - 10 Then
                        For Inner = 0 To 500
                            If HeaderPool(Inner) = String.Empty Then
                                HeaderPool(Inner) = RecordStore.HeaderTexts(Slot)
                                HeaderCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                SlotHeaders(SlotIndex) = HeaderPool(CInt(ScoreHelpers.RandomBetween(0, HeaderCount - 1)))
                SlotFooters(SlotIndex) = FooterPool(CInt(ScoreHelpers.RandomBetween(0, FooterCount - 1)))
                Notes(SlotIndex) = FooterPool(CInt(ScoreHelpers.RandomBetween(0, NoteCount - 1)))
                HostIndex = CInt(ScoreHelpers.RandomBetween(0, 9988))
                SlotTags(SlotIndex) = HostNameTables.HostNames(HostIndex)
            Next

            ' Free players are exactly the non-members that have a name, and they sit in slots 0
            ' to CurrentRow − 1 in order. SlotNames was cleared first, so the first empty entry
            ' found for each one is at the same index as Slot. That is why the record below can
            ' read the player arrays through Index. Keep that order if the player loop or the
            ' member search changes. Exit For stops after one record per player.
            For Slot = 0 To 200
                If Not PlayerIsMember(Slot) And Not PlayerFirstNames(Slot) = String.Empty Then
                    For Index = 0 To CurrentRow - 1
                        If SlotNames(Index) = String.Empty Then
                            ' Player record layout: 154 fields joined by one separator and told
                            ' apart only by position. PlayerFieldN sits at zero-based position N.
                            ' The first name is at 0, PlayerRatings at 13, PlayerExtras at 23 to
                            ' 28, and the four 12-entry history blocks at 39 to 86 in the order A,
                            ' B, C, D. So the order here must not follow declaration order, where
                            ' HistoryD comes before HistoryC and Field38 before Field37.
                            ' PlayerSpareTexts is not part of the record. Booleans print as True
                            ' or False, and Dates print in the format of the thread culture set at
                            ' the start. No text field may contain the separator, or splitting on
                            ' it would shift every later field.
                            SlotNames(Index) = PlayerFirstNames(Index) & StringDecoder.GetString(1203355583) &
                                PlayerSurnames(Index) & StringDecoder.GetString(1203355583) &
                                PlayerBirthDates(Index) & StringDecoder.GetString(1203355583) &
                                PlayerStatus(Index) & StringDecoder.GetString(1203355583) &
                                PlayerClubs(Index) & StringDecoder.GetString(1203355583) &
                                PlayerNationalities(Index) & StringDecoder.GetString(1203355583) &
                                PlayerRemarks(Index) & StringDecoder.GetString(1203355583) &
                                PlayerRoles(Index) & StringDecoder.GetString(1203355583) &
                                PlayerInTeam(Index) & StringDecoder.GetString(1203355583) &
                                PlayerTeamNames(Index) & StringDecoder.GetString(1203355583) &
                                PlayerRoleDetails(Index) & StringDecoder.GetString(1203355583) &
                                PlayerFlagged(Index) & StringDecoder.GetString(1203355583) &
                                PlayerFlagTexts(Index) & StringDecoder.GetString(1203355583) &
                                PlayerRatings(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField14(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField15(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField16(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField17(Index) & StringDecoder.GetString(1203355583) &
                                PlayerPotentials(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField19(Index) & StringDecoder.GetString(1203355583) &
                                PlayerHasBonus(Index) & StringDecoder.GetString(1203355583) &
                                PlayerBonus(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField22(Index) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Index, 0) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Index, 1) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Index, 2) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Index, 3) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Index, 4) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Index, 5) & StringDecoder.GetString(1203355583) &
                                PlayerField29(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField30(Index) & StringDecoder.GetString(1203355583) &
                                PlayerFitness(Index) & StringDecoder.GetString(1203355583) &
                                PlayerMorale(Index) & StringDecoder.GetString(1203355583) &
                                PlayerNumbers(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField34(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField35(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField36(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField37(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField38(Index) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 0) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 1) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 2) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 3) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 4) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 5) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 6) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 7) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 8) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 9) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 10) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Index, 11) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 0) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 1) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 2) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 3) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 4) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 5) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 6) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 7) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 8) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 9) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 10) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Index, 11) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 0) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 1) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 2) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 3) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 4) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 5) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 6) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 7) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 8) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 9) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 10) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Index, 11) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 0) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 1) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 2) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 3) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 4) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 5) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 6) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 7) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 8) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 9) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 10) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Index, 11) & StringDecoder.GetString(1203355583) &
                                PlayerField87(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField88(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField89(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField90(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField91(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField92(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField93(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField94(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField95(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField96(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField97(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField98(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField99(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField100(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField101(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField102(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField103(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField104(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField105(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField106(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField107(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField108(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField109(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField110(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField111(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField112(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField113(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField114(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField115(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField116(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField117(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField118(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField119(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField120(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField121(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField122(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField123(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField124(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField125(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField126(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField127(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField128(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField129(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField130(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField131(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField132(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField133(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField134(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField135(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField136(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField137(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField138(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField139(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField140(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField141(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField142(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField143(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField144(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField145(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField146(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField147(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField148(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField149(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField150(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField151(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField152(Index) & StringDecoder.GetString(1203355583) &
                                PlayerField153(Index)
                            Exit For
                        End If
                    Next
                End If
            Next

            ' Team k's record goes to Descriptions(k) for every k below Position; higher entries
            ' keep the value from the clearing step.
            For Index = 0 To Position - 1
                ' Team record layout: 139 fields. TeamFieldN sits at zero-based position N: name
                ' at 0, type at 1, size at 2, TeamRatings at 11, TeamPotentials at 16, TeamDetails
                ' at 19 to 24, the history blocks at 38 to 85, TeamActive at 125 and TeamSince at
                ' 126. TeamSpareTexts and TeamSpareNotes are not included. The same separator rule
                ' applies as for player records.
                Descriptions(Index) = TeamNames(Index) & StringDecoder.GetString(1203355583) &
                    TeamTypes(Index) & StringDecoder.GetString(1203355583) &
                    TeamSizes(Index) & StringDecoder.GetString(1203355583) &
                    TeamField3(Index) & StringDecoder.GetString(1203355583) &
                    TeamField4(Index) & StringDecoder.GetString(1203355583) &
                    TeamStatus(Index) & StringDecoder.GetString(1203355583) &
                    TeamField6(Index) & StringDecoder.GetString(1203355583) &
                    TeamExtras(Index, 0) & StringDecoder.GetString(1203355583) &
                    TeamExtras(Index, 1) & StringDecoder.GetString(1203355583) &
                    TeamExtras(Index, 2) & StringDecoder.GetString(1203355583) &
                    TeamExtras(Index, 3) & StringDecoder.GetString(1203355583) &
                    TeamRatings(Index) & StringDecoder.GetString(1203355583) &
                    TeamField12(Index) & StringDecoder.GetString(1203355583) &
                    TeamField13(Index) & StringDecoder.GetString(1203355583) &
                    TeamField14(Index) & StringDecoder.GetString(1203355583) &
                    TeamField15(Index) & StringDecoder.GetString(1203355583) &
                    TeamPotentials(Index) & StringDecoder.GetString(1203355583) &
                    TeamField17(Index) & StringDecoder.GetString(1203355583) &
                    TeamField18(Index) & StringDecoder.GetString(1203355583) &
                    TeamDetails(Index, 0) & StringDecoder.GetString(1203355583) &
                    TeamDetails(Index, 1) & StringDecoder.GetString(1203355583) &
                    TeamDetails(Index, 2) & StringDecoder.GetString(1203355583) &
                    TeamDetails(Index, 3) & StringDecoder.GetString(1203355583) &
                    TeamDetails(Index, 4) & StringDecoder.GetString(1203355583) &
                    TeamDetails(Index, 5) & StringDecoder.GetString(1203355583) &
                    TeamField25(Index) & StringDecoder.GetString(1203355583) &
                    TeamField26(Index) & StringDecoder.GetString(1203355583) &
                    TeamField27(Index) & StringDecoder.GetString(1203355583) &
                    TeamField28(Index) & StringDecoder.GetString(1203355583) &
                    TeamField29(Index) & StringDecoder.GetString(1203355583) &
                    TeamField30(Index) & StringDecoder.GetString(1203355583) &
                    TeamField31(Index) & StringDecoder.GetString(1203355583) &
                    TeamField32(Index) & StringDecoder.GetString(1203355583) &
                    TeamField33(Index) & StringDecoder.GetString(1203355583) &
                    TeamField34(Index) & StringDecoder.GetString(1203355583) &
                    TeamField35(Index) & StringDecoder.GetString(1203355583) &
                    TeamField36(Index) & StringDecoder.GetString(1203355583) &
                    TeamField37(Index) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 0) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 1) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 2) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 3) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 4) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 5) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 6) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 7) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 8) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 9) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 10) & StringDecoder.GetString(1203355583) &
                    TeamHistoryA(Index, 11) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 0) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 1) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 2) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 3) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 4) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 5) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 6) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 7) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 8) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 9) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 10) & StringDecoder.GetString(1203355583) &
                    TeamHistoryB(Index, 11) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 0) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 1) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 2) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 3) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 4) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 5) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 6) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 7) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 8) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 9) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 10) & StringDecoder.GetString(1203355583) &
                    TeamHistoryC(Index, 11) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 0) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 1) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 2) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 3) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 4) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 5) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 6) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 7) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 8) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 9) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 10) & StringDecoder.GetString(1203355583) &
                    TeamHistoryD(Index, 11) & StringDecoder.GetString(1203355583) &
                    TeamField86(Index) & StringDecoder.GetString(1203355583) &
                    TeamField87(Index) & StringDecoder.GetString(1203355583) &
                    TeamField88(Index) & StringDecoder.GetString(1203355583) &
                    TeamField89(Index) & StringDecoder.GetString(1203355583) &
                    TeamField90(Index) & StringDecoder.GetString(1203355583) &
                    TeamField91(Index) & StringDecoder.GetString(1203355583) &
                    TeamField92(Index) & StringDecoder.GetString(1203355583) &
                    TeamField93(Index) & StringDecoder.GetString(1203355583) &
                    TeamField94(Index) & StringDecoder.GetString(1203355583) &
                    TeamField95(Index) & StringDecoder.GetString(1203355583) &
                    TeamField96(Index) & StringDecoder.GetString(1203355583) &
                    TeamField97(Index) & StringDecoder.GetString(1203355583) &
                    TeamField98(Index) & StringDecoder.GetString(1203355583) &
                    TeamField99(Index) & StringDecoder.GetString(1203355583) &
                    TeamField100(Index) & StringDecoder.GetString(1203355583) &
                    TeamField101(Index) & StringDecoder.GetString(1203355583) &
                    TeamField102(Index) & StringDecoder.GetString(1203355583) &
                    TeamField103(Index) & StringDecoder.GetString(1203355583) &
                    TeamField104(Index) & StringDecoder.GetString(1203355583) &
                    TeamField105(Index) & StringDecoder.GetString(1203355583) &
                    TeamField106(Index) & StringDecoder.GetString(1203355583) &
                    TeamField107(Index) & StringDecoder.GetString(1203355583) &
                    TeamField108(Index) & StringDecoder.GetString(1203355583) &
                    TeamField109(Index) & StringDecoder.GetString(1203355583) &
                    TeamField110(Index) & StringDecoder.GetString(1203355583) &
                    TeamField111(Index) & StringDecoder.GetString(1203355583) &
                    TeamField112(Index) & StringDecoder.GetString(1203355583) &
                    TeamField113(Index) & StringDecoder.GetString(1203355583) &
                    TeamField114(Index) & StringDecoder.GetString(1203355583) &
                    TeamField115(Index) & StringDecoder.GetString(1203355583) &
                    TeamField116(Index) & StringDecoder.GetString(1203355583) &
                    TeamField117(Index) & StringDecoder.GetString(1203355583) &
                    TeamField118(Index) & StringDecoder.GetString(1203355583) &
                    TeamField119(Index) & StringDecoder.GetString(1203355583) &
                    TeamField120(Index) & StringDecoder.GetString(1203355583) &
                    TeamField121(Index) & StringDecoder.GetString(1203355583) &
                    TeamField122(Index) & StringDecoder.GetString(1203355583) &
                    TeamField123(Index) & StringDecoder.GetString(1203355583) &
                    TeamField124(Index) & StringDecoder.GetString(1203355583) &
                    TeamActive(Index) & StringDecoder.GetString(1203355583) &
                    TeamSince(Index) & StringDecoder.GetString(1203355583) &
                    TeamField127(Index) & StringDecoder.GetString(1203355583) &
                    TeamField128(Index) & StringDecoder.GetString(1203355583) &
                    TeamField129(Index) & StringDecoder.GetString(1203355583) &
                    TeamField130(Index) & StringDecoder.GetString(1203355583) &
                    TeamField131(Index) & StringDecoder.GetString(1203355583) &
                    TeamField132(Index) & StringDecoder.GetString(1203355583) &
                    TeamField133(Index) & StringDecoder.GetString(1203355583) &
                    TeamField134(Index) & StringDecoder.GetString(1203355583) &
                    TeamField135(Index) & StringDecoder.GetString(1203355583) &
                    TeamField136(Index) & StringDecoder.GetString(1203355583) &
                    TeamField137(Index) & StringDecoder.GetString(1203355583) &
                    TeamField138(Index)
            Next

            For Slot = 0 To 200
                ' Members go into the first empty Prefixes entry among 0 to 46, in slot order, so
                ' they come out grouped team by team in build order. They use the same 154-field
                ' layout as SlotNames, read through Slot. At most 35 members are made, which fits
                ' in the 47 entries.
                If PlayerInTeam(Slot) And Not PlayerFirstNames(Slot) = String.Empty Then
                    For Index = 0 To 46
                        If Prefixes(Index) = String.Empty Then
                            Prefixes(Index) = PlayerFirstNames(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerSurnames(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerBirthDates(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerStatus(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerClubs(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerNationalities(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerRemarks(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerRoles(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerInTeam(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerTeamNames(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerRoleDetails(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerFlagged(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerFlagTexts(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerRatings(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField14(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField15(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField16(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField17(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerPotentials(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField19(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerHasBonus(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerBonus(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField22(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Slot, 0) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Slot, 1) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Slot, 2) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Slot, 3) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Slot, 4) & StringDecoder.GetString(1203355583) &
                                PlayerExtras(Slot, 5) & StringDecoder.GetString(1203355583) &
                                PlayerField29(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField30(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerFitness(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerMorale(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerNumbers(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField34(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField35(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField36(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField37(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField38(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 0) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 1) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 2) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 3) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 4) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 5) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 6) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 7) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 8) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 9) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 10) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryA(Slot, 11) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 0) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 1) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 2) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 3) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 4) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 5) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 6) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 7) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 8) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 9) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 10) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryB(Slot, 11) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 0) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 1) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 2) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 3) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 4) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 5) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 6) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 7) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 8) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 9) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 10) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryC(Slot, 11) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 0) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 1) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 2) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 3) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 4) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 5) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 6) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 7) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 8) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 9) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 10) & StringDecoder.GetString(1203355583) &
                                PlayerHistoryD(Slot, 11) & StringDecoder.GetString(1203355583) &
                                PlayerField87(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField88(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField89(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField90(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField91(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField92(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField93(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField94(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField95(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField96(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField97(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField98(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField99(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField100(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField101(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField102(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField103(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField104(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField105(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField106(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField107(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField108(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField109(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField110(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField111(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField112(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField113(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField114(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField115(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField116(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField117(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField118(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField119(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField120(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField121(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField122(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField123(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField124(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField125(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField126(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField127(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField128(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField129(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField130(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField131(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField132(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField133(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField134(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField135(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField136(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField137(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField138(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField139(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField140(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField141(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField142(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField143(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField144(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField145(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField146(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField147(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField148(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField149(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField150(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField151(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField152(Slot) & StringDecoder.GetString(1203355583) &
                                PlayerField153(Slot)
                            Exit For
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            ' The log entry holds a fixed prefix, the message, a separator and the full exception
            ' text. Nothing is rethrown, so the caller returns normally. Records already written
            ' to SlotNames, Descriptions or Prefixes stay as they are, which can leave a partial
            ' set.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            ' Only locals are reset here. The module arrays filled above keep their records, and
            ' the thread culture stays as set.
            NotePool = Nothing
            FooterPool = Nothing
            NoteCount = Nothing
            FooterCount = Nothing
            Index = Nothing
            Slot = Nothing
            Check = Nothing
            Inner = Nothing
            SlotPool = Nothing
            Found = Nothing
            EmptyName = Nothing
            PlayerFirstNames = Nothing
            PlayerSurnames = Nothing
            PlayerBirthDates = Nothing
            PlayerStatus = Nothing
            PlayerClubs = Nothing
            PlayerNationalities = Nothing
            PlayerRemarks = Nothing
            PlayerRoles = Nothing
            PlayerInTeam = Nothing
            PlayerTeamNames = Nothing
            PlayerRoleDetails = Nothing
            PlayerFlagged = Nothing
            PlayerFlagTexts = Nothing
            PlayerField143 = Nothing
            PlayerRatings = Nothing
            PlayerField14 = Nothing
            PlayerField15 = Nothing
            PlayerField16 = Nothing
            PlayerField17 = Nothing
            PlayerPotentials = Nothing
            PlayerField19 = Nothing
            PlayerHasBonus = Nothing
            PlayerBonus = Nothing
            PlayerField22 = Nothing
            PlayerExtras = Nothing
            PlayerField29 = Nothing
            PlayerField30 = Nothing
            PlayerFitness = Nothing
            PlayerMorale = Nothing
            PlayerNumbers = Nothing
            PlayerField34 = Nothing
            PlayerField35 = Nothing
            PlayerField36 = Nothing
            PlayerField38 = Nothing
            PlayerField37 = Nothing
            PlayerHistoryA = Nothing
            PlayerHistoryB = Nothing
            PlayerHistoryD = Nothing
            PlayerHistoryC = Nothing
            PlayerField87 = Nothing
            PlayerField88 = Nothing
            PlayerField89 = Nothing
            PlayerField90 = Nothing
            PlayerField91 = Nothing
            PlayerField92 = Nothing
            PlayerField93 = Nothing
            PlayerField94 = Nothing
            PlayerField95 = Nothing
            PlayerField96 = Nothing
            PlayerField97 = Nothing
            PlayerField98 = Nothing
            PlayerField99 = Nothing
            PlayerField100 = Nothing
            PlayerField145 = Nothing
            PlayerField144 = Nothing
            PlayerField101 = Nothing
            PlayerField102 = Nothing
            PlayerField103 = Nothing
            PlayerField105 = Nothing
            PlayerField104 = Nothing
            PlayerFlagA = Nothing
            PlayerCountA = Nothing
            PlayerFlagB = Nothing
            PlayerCountB = Nothing
            PlayerField106 = Nothing
            PlayerField107 = Nothing
            PlayerField108 = Nothing
            PlayerField109 = Nothing
            PlayerField110 = Nothing
            PlayerField111 = Nothing
            PlayerField112 = Nothing
            PlayerField113 = Nothing
            PlayerField114 = Nothing
            PlayerField115 = Nothing
            PlayerField116 = Nothing
            PlayerField117 = Nothing
            PlayerField118 = Nothing
            PlayerField119 = Nothing
            PlayerField120 = Nothing
            PlayerField121 = Nothing
            PlayerField122 = Nothing
            PlayerField123 = Nothing
            PlayerField124 = Nothing
            PlayerField125 = Nothing
            PlayerField126 = Nothing
            PlayerField127 = Nothing
            PlayerField128 = Nothing
            PlayerField129 = Nothing
            PlayerField130 = Nothing
            PlayerField131 = Nothing
            PlayerField132 = Nothing
            PlayerField148 = Nothing
            PlayerField149 = Nothing
            PlayerField150 = Nothing
            PlayerField151 = Nothing
            PlayerField133 = Nothing
            PlayerField134 = Nothing
            PlayerField135 = Nothing
            PlayerField136 = Nothing
            PlayerField137 = Nothing
            PlayerField138 = Nothing
            PlayerField139 = Nothing
            PlayerField140 = Nothing
            PlayerField141 = Nothing
            PlayerField142 = Nothing
            PlayerField146 = Nothing
            PlayerField147 = Nothing
            PlayerSpareTexts = Nothing
            PlayerField152 = Nothing
            PlayerField153 = Nothing
            TeamNames = Nothing
            TeamTypes = Nothing
            TeamSizes = Nothing
            TeamField3 = Nothing
            TeamField4 = Nothing
            TeamStatus = Nothing
            TeamField6 = Nothing
            TeamExtras = Nothing
            TeamRatings = Nothing
            TeamField12 = Nothing
            TeamField13 = Nothing
            TeamField14 = Nothing
            TeamField15 = Nothing
            TeamPotentials = Nothing
            TeamField17 = Nothing
            TeamField18 = Nothing
            TeamDetails = Nothing
            TeamField25 = Nothing
            TeamField26 = Nothing
            TeamField27 = Nothing
            TeamField28 = Nothing
            TeamField29 = Nothing
            TeamField30 = Nothing
            TeamField31 = Nothing
            TeamField32 = Nothing
            TeamField33 = Nothing
            TeamField34 = Nothing
            TeamField35 = Nothing
            TeamField36 = Nothing
            TeamField37 = Nothing
            TeamHistoryA = Nothing
            TeamHistoryB = Nothing
            TeamHistoryC = Nothing
            TeamHistoryD = Nothing
            TeamField86 = Nothing
            TeamField87 = Nothing
            TeamField88 = Nothing
            TeamField89 = Nothing
            TeamField90 = Nothing
            TeamField91 = Nothing
            TeamField135 = Nothing
            TeamField97 = Nothing
            TeamField134 = Nothing
            TeamField92 = Nothing
            TeamField93 = Nothing
            TeamField94 = Nothing
            TeamField95 = Nothing
            TeamField96 = Nothing
            TeamFlagA = Nothing
            TeamCountA = Nothing
            TeamFlagB = Nothing
            TeamCountB = Nothing
            TeamField98 = Nothing
            TeamField99 = Nothing
            TeamField100 = Nothing
            TeamField101 = Nothing
            TeamField102 = Nothing
            TeamField103 = Nothing
            TeamField104 = Nothing
            TeamField105 = Nothing
            TeamField106 = Nothing
            TeamField107 = Nothing
            TeamField108 = Nothing
            TeamField109 = Nothing
            TeamField110 = Nothing
            TeamField111 = Nothing
            TeamField112 = Nothing
            TeamField113 = Nothing
            TeamField114 = Nothing
            TeamField115 = Nothing
            TeamField116 = Nothing
            TeamField117 = Nothing
            TeamField118 = Nothing
            TeamField119 = Nothing
            TeamField120 = Nothing
            TeamField121 = Nothing
            TeamField122 = Nothing
            TeamField123 = Nothing
            TeamField124 = Nothing
            TeamActive = Nothing
            TeamSince = Nothing
            TeamField127 = Nothing
            TeamField128 = Nothing
            TeamField129 = Nothing
            TeamField130 = Nothing
            TeamSpareTexts = Nothing
            TeamField131 = Nothing
            TeamField132 = Nothing
            TeamField133 = Nothing
            TeamField136 = Nothing
            TeamField137 = Nothing
            TeamField138 = Nothing
            TeamSpareNotes = Nothing
            PickIndex = Nothing
            NameOrigin = Nothing
            Roll = Nothing
            FirstNameList = Nothing
            SurnameList = Nothing
            AltFirstNameList = Nothing
            LastFirstName = Nothing
            LastAltFirstName = Nothing
            LastSurname = Nothing
            BirthDay = Nothing
            BirthMonth = Nothing
            BirthYear = Nothing
            SlotIndex = Nothing
            Line = Nothing
            DictionaryWords = Nothing
            LastDictionaryWord = Nothing
            SpareCounter = Nothing
        End Try

    End Sub

End Module
