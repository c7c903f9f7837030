' Generates nine randomised candidate records and publishes each one into the shared Options and
' Cells tables. BuildRecords first loads three name lists from text files beside the executable.
' Then, for each row from 0 to 8, it chooses a category by row band, a mode-dependent detail, a
' name that ScoreHelpers.IsUnregisteredUser accepts, a birth date and category-dependent scores.
' Each finished row is flattened into one delimited string in the first free Options slot, and its
' full name is also written into Cells. Any exception stops the build at that point and is written
' to the error log, and the Finally block releases every local array.
Imports System.IO
Imports System.Threading

Partial Module RecordBuilder

    ''' <summary>
    ''' Fills rows one at a time and never clears Options, Cells or CellFlags first, so a second
    ''' call with those tables unchanged adds another batch after the existing entries.
    ''' RecordStore.SelectedMode, RecordStore.Now2, RecordStore.BonusEligible and
    ''' BatchProcessor.ItemDescriptions are all read during the loop, so they must be set up before
    ''' this runs.
    ''' </summary>
    Public Sub BuildRecords()

        ' The culture is set before any parsing because CDate further down reads the assembled
        ' day, month and year text through the thread culture. The Date fields concatenated into
        ' Options are also formatted through it, so another culture could swap day and month or
        ' reject the text.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Only the thread that runs BuildRecords is switched; other threads keep their own culture
        ' and UI culture.
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' row is reused: first as the scan index while the name files load, then as the record
        ' index 0 to 8 that addresses every per-row array.
        Dim row As Integer = 0
        ' slot indexes Options while a free entry is searched for, from 0 up to 32.
        Dim slot As Integer = 0
        Dim counterB As Integer = 0
        ' done controls the name redraw loop and is reset to False before each row.
        Dim done As Boolean = False
        Dim tempCount As Integer = 0
        ' Per-row field arrays have bounds 0 to 11, room for twelve rows, but the main loop fills
        ' only rows 0 to 8. Each array supplies one field of the record flattened into Options.
        ' Fields this method never assigns keep their type default: Nothing for strings, 0 for
        ' numbers, False for Booleans.
        Dim firstName(11) As String
        Dim lastName(11) As String
        Dim birthDate(11) As Date
        Dim recordMode(11) As String
        Dim recordDetail(11) As String
        Dim groupLabel(11) As String
        Dim col06(11) As String
        Dim col07(11) As String
        Dim col08(11) As Boolean
        Dim col09(11) As String
        Dim col10(11) As String
        Dim col11(11) As Boolean
        Dim col12(11) As String
        Dim col143(11) As Boolean
        Dim col13(11) As Integer
        Dim col14(11) As Integer
        Dim col15(11) As Integer
        Dim col16(11) As Integer
        Dim col17(11) As Integer
        Dim col18(11) As Integer
        Dim col19(11) As Integer
        Dim col20(11) As Boolean
        Dim col21(11) As Integer
        Dim col22(11) As Boolean
        ' Unlike the other field arrays, this one has 201 rows and 6 columns. Only entries (row,
        ' 0) to (row, 5) are read, and nothing here assigns them, so they concatenate as empty
        ' text.
        Dim col23to28(200, 5) As String
        Dim col29(11) As Integer
        Dim col30(11) As Integer
        Dim col31(11) As Integer
        Dim col32(11) As Integer
        Dim col33(11) As Integer
        Dim col34(11) As Boolean
        Dim col35(11) As Integer
        Dim col36(11) As Integer
        Dim col38(11) As Integer
        Dim col37(11) As Integer
        ' Each of these four two-dimensional arrays holds twelve integers per row. They are
        ' serialised in the order 39-50, 51-62, 63-74, 75-86, whatever their declaration order.
        ' None is assigned here, so each contributes twelve zeros to the record.
        Dim col39to50(11, 11) As Integer
        Dim col51to62(11, 11) As Integer
        Dim col75to86(11, 11) As Integer
        Dim col63to74(11, 11) As Integer
        ' Date fields left unassigned, such as col87, col89, col115, col116 and col144, keep the
        ' default Date value, which is still concatenated into Options in the current culture's
        ' format.
        Dim col87(11) As Date
        Dim col88(11) As Boolean
        Dim col89(11) As Date
        Dim col90(11) As Integer
        Dim col91(11) As Integer
        Dim col92(11) As Integer
        Dim col93(11) As Integer
        Dim col94(11) As Integer
        Dim col95(11) As Integer
        Dim col96(11) As Long
        Dim col97(11) As Long
        Dim col98(11) As Long
        Dim col99(11) As Long
        Dim col100(11) As Long
        Dim col145(11) As Integer
        Dim col144(11) As Date
        Dim col101(11) As Boolean
        Dim col102(11) As String
        Dim col103(11) As String
        Dim col105(11) As Long
        Dim col104(11) As Long
        Dim extraFlagA(11) As Boolean
        Dim extraValueA(11) As Integer
        Dim extraFlagB(11) As Boolean
        Dim extraValueB(11) As Integer
        Dim col106(11) As Integer
        Dim col107(11) As Integer
        Dim col108(11) As Integer
        Dim col109(11) As Integer
        Dim col110(11) As Integer
        Dim col111(11) As Integer
        Dim col112(11) As Integer
        Dim col113(11) As Integer
        Dim col114(11) As Integer
        Dim col115(11) As Date
        Dim col116(11) As Date
        Dim col117(11) As Long
        Dim col118(11) As Long
        Dim col119(11) As Long
        Dim col120(11) As Long
        Dim col121(11) As Long
        Dim col122(11) As Long
        Dim col123(11) As Long
        Dim col124(11) As Long
        Dim col125(11) As Long
        Dim col126(11) As Long
        Dim col127(11) As Long
        Dim col128(11) As Long
        Dim col129(11) As Long
        Dim col130(11) As Long
        Dim col131(11) As Long
        Dim col132(11) As Long
        Dim col148(11) As Long
        Dim col149(11) As Long
        Dim col150(11) As Long
        Dim col151(11) As Long
        Dim col133(11) As Long
        Dim col134(11) As Integer
        Dim col135(11) As Integer
        Dim col136(11) As Integer
        Dim col137(11) As Integer
        Dim col138(11) As Integer
        Dim col139(11) As String
        Dim col140(11) As String
        Dim col141(11) As Integer
        Dim col142(11) As String
        Dim col146(11) As Boolean
        Dim col147(11) As Boolean
        Dim extraText(11) As String
        Dim col152(11) As Integer
        Dim col153(11) As Integer
        Dim counterA As Integer = 0
        Dim coin As Integer = 0
        Dim temp As Integer = 0
        ' The three name lists hold 3362, 3906 and 7256 entries. Lines beyond a list's capacity
        ' are read but not stored, because the slot scan runs out without finding a free entry.
        Dim firstNamesA(3361) As String
        Dim surnames(7255) As String
        Dim firstNamesB(3905) As String
        ' These hold the highest index filled in each list and are the upper bounds for random
        ' name picks. They stay 0 when a file has no lines.
        Dim lastIndexA As Integer = 0
        Dim lastIndexB As Integer = 0
        Dim lastIndexC As Integer = 0
        Dim birthDay As Integer = 0
        Dim birthMonth As Integer = 0
        Dim birthYear As Integer = 0
        Dim pick As Integer = 0
        Dim line As String = Nothing
        Dim category As String = String.Empty
        ' baseYear is the reference year from which birth years are offset.
        Dim baseYear As Long = 0
        Dim dateText As String = String.Empty
        ' Everything below, including the three file reads, runs inside one Try. A missing name
        ' file or an unparsable date therefore stops the whole build, and only the log entry
        ' remains. Rows finished before the failure stay in Options and Cells.
        Try
            Dim cellRow As Integer
            Dim cellCol As Integer
            ' The decoded file name is appended to the application base directory, so the file
            ' must sit next to the executable.
            Using sr As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203325726))
                Do
                    line = sr.ReadLine()
                    If line IsNot Nothing Then
                        row = 0
                        Do
                            ' A slot counts as free when it equals String.Empty, and VB string
                            ' comparison treats an unassigned (Nothing) element as equal to empty
                            ' text. Each line rescans from index 0, so loading n lines costs about
                            ' n*n/2 comparisons. An empty line is stored as empty text, so the
                            ' next line overwrites that same slot.
                            If firstNamesA(row) = String.Empty Then
                                firstNamesA(row) = line
                                ' After loading, lastIndexA is the index of the last line stored.
                                ' For example, a file of three non-empty lines leaves it at 2.
                                lastIndexA = row
                                Exit Do
                            End If
                            row = row + 1
                        Loop While row <= 3361
                    End If
                Loop While (line IsNot Nothing)
                sr.Dispose()
            End Using
            ' The second first-name list uses the same slot-filling scheme, filling firstNamesB
            ' and lastIndexB.
            Using sr As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203288106))
                Do
                    line = sr.ReadLine()
                    If line IsNot Nothing Then
                        row = 0
                        Do
                            If firstNamesB(row) = String.Empty Then
                                firstNamesB(row) = line
                                lastIndexB = row
                                Exit Do
                            End If
                            row = row + 1
                        Loop While row <= 3905
                    End If
                Loop While (line IsNot Nothing)
                sr.Dispose()
            End Using
            ' The surname list is loaded the same way and is used by every category.
            Using sr As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203325754))
                Do
                    line = sr.ReadLine()
                    If line IsNot Nothing Then
                        row = 0
                        Do
                            If surnames(row) = String.Empty Then
                                surnames(row) = line
                                lastIndexC = row
                                Exit Do
                            End If
                            row = row + 1
                        Loop While row <= 7255
                    End If
                Loop While (line IsNot Nothing)
                sr.Dispose()
            End Using
            category = StringDecoder.GetString(1203265983)
            ' row is reset to 0 because it still holds the last scan index from loading the name
            ' files.
            row = 0
            ' Builds one record per pass for rows 0 through 8. The band test maps rows 0-2, 3-5
            ' and 6-8 to three categories, giving three records per category.
            Do
                If row >= 0 And row <= 2 Then
                    category = StringDecoder.GetString(1203265983)
                ElseIf row >= 3 And row <= 5 Then
                    category = StringDecoder.GetString(1203265858)
                ElseIf row >= 6 And row <= 8 Then
                    category = StringDecoder.GetString(1203265961)
                End If
                ' recordDetail and recordMode depend on RecordStore.SelectedMode. Three modes take
                ' the first BatchProcessor.ItemDescriptions entry, and one picks a detail at
                ' random. A mode matching no case leaves both fields Nothing, which serialise as
                ' empty text.
                Select Case RecordStore.SelectedMode
                    Case StringDecoder.GetString(1203340776)
                        recordDetail(row) = BatchProcessor.ItemDescriptions(0)
                        recordMode(row) = StringDecoder.GetString(1203340776)
                    Case StringDecoder.GetString(1203340676)
                        ' Pick values 1 and 2 share the same detail, so that detail covers two of
                        ' the five listed values while each other detail covers one. A value
                        ' outside 1 to 5 would leave both fields unset for this row.
                        pick = CInt(ScoreHelpers.RandomBetween(1, 5))
                        Select Case pick
                            Case 1
                                recordDetail(row) = StringDecoder.GetString(1203348678)
                                recordMode(row) = StringDecoder.GetString(1203340676)
                            Case 2
                                recordDetail(row) = StringDecoder.GetString(1203348678)
                                recordMode(row) = StringDecoder.GetString(1203340676)
                            Case 3
                                recordDetail(row) = StringDecoder.GetString(1203348692)
                                recordMode(row) = StringDecoder.GetString(1203340676)
                            Case 4
                                recordDetail(row) = StringDecoder.GetString(1203348696)
                                recordMode(row) = StringDecoder.GetString(1203340676)
                            Case 5
                                recordDetail(row) = StringDecoder.GetString(1203348719)
                                recordMode(row) = StringDecoder.GetString(1203340676)
                        End Select
                    Case StringDecoder.GetString(1203340685)
                        recordDetail(row) = BatchProcessor.ItemDescriptions(0)
                        recordMode(row) = StringDecoder.GetString(1203340685)
                    Case StringDecoder.GetString(1203340690)
                        recordDetail(row) = BatchProcessor.ItemDescriptions(0)
                        recordMode(row) = StringDecoder.GetString(1203340690)
                End Select
                done = False
                ' Redraws the whole name, first name and surname, until
                ' ScoreHelpers.IsUnregisteredUser returns True for the first name, separator and
                ' surname joined together. The loop has no attempt limit, so it only ends once a
                ' drawn name is accepted.
                Do Until done = True
                    Select Case category
                        Case StringDecoder.GetString(1203265983)
                            ' The first category draws only from firstNamesA, with indices bounded
                            ' by lastIndexA so that unfilled entries past the loaded lines are not
                            ' used.
                            temp = CInt(ScoreHelpers.RandomBetween(0, lastIndexA))
                            firstName(row) = firstNamesA(temp)
                            groupLabel(row) = StringDecoder.GetString(1203307816)
                        Case StringDecoder.GetString(1203265858)
                            temp = CInt(ScoreHelpers.RandomBetween(0, lastIndexB))
                            firstName(row) = firstNamesB(temp)
                            groupLabel(row) = StringDecoder.GetString(1203311156)
                        Case StringDecoder.GetString(1203265961)
                            ' The third category flips a coin between the two first-name lists.
                            ' For coin 0 or 1, groupLabel is set to the label of the list the
                            ' first name came from, matching the labels the first two categories
                            ' use.
                            coin = CInt(ScoreHelpers.RandomBetween(0, 1))
                            If coin = 0 Then
                                temp = CInt(ScoreHelpers.RandomBetween(0, lastIndexA))
                                firstName(row) = firstNamesA(temp)
                                groupLabel(row) = StringDecoder.GetString(1203307816)
                            ElseIf coin = 1 Then
                                temp = CInt(ScoreHelpers.RandomBetween(0, lastIndexB))
                                firstName(row) = firstNamesB(temp)
                                groupLabel(row) = StringDecoder.GetString(1203311156)
                            End If
                    End Select
                    ' The surname is drawn from the shared list on every attempt, whatever the
                    ' category.
                    temp = CInt(ScoreHelpers.RandomBetween(0, lastIndexC))
                    lastName(row) = surnames(temp)
                    done = ScoreHelpers.IsUnregisteredUser(firstName(row) & StringDecoder.GetString(1203339491) & lastName(row))
                Loop
                dateText = Nothing
                ' baseYear is Now2 minus thirty days, formatted with a decoded format string and
                ' converted to Long, so that format must yield plain digits or CLng throws. If the
                ' formatted value is Y, the first two categories draw birth years between Y-24 and
                ' Y-17, and the third between Y-40 and Y-25.
                baseYear = CLng(RecordStore.Now2.AddDays(-30).ToString(StringDecoder.GetString(1203341465)))
                Select Case category
                    Case StringDecoder.GetString(1203265983)
                        ' The day is drawn from 1 to 28 so the date is valid in every month. The
                        ' padded text is converted straight back with CInt, so birthDay holds a
                        ' plain number.
                        birthDay = CInt(ScoreHelpers.RandomBetween(1, 28).ToString.PadLeft(2, "0"c))
                        birthMonth = CInt(ScoreHelpers.RandomBetween(1, 12).ToString.PadLeft(2, "0"c))
                        birthYear = CInt(ScoreHelpers.RandomBetween(baseYear - 24, baseYear - 17))
                        temp = CInt(ScoreHelpers.RandomBetween(75, 100))
                        col14(row) = temp
                        temp = CInt(ScoreHelpers.RandomBetween(30, 80))
                        col15(row) = temp
                        temp = CInt(ScoreHelpers.RandomBetween(20, 70))
                        col16(row) = temp
                        temp = CInt(ScoreHelpers.RandomBetween(55, 100))
                        col19(row) = temp
                    ' The second category repeats the first one's date and score ranges, except
                    ' that col19 starts at 45 instead of 55.
                    Case StringDecoder.GetString(1203265858)
                        birthDay = CInt(ScoreHelpers.RandomBetween(1, 28).ToString.PadLeft(2, "0"c))
                        birthMonth = CInt(ScoreHelpers.RandomBetween(1, 12).ToString.PadLeft(2, "0"c))
                        birthYear = CInt(ScoreHelpers.RandomBetween(baseYear - 24, baseYear - 17))
                        temp = CInt(ScoreHelpers.RandomBetween(75, 100))
                        col14(row) = temp
                        temp = CInt(ScoreHelpers.RandomBetween(30, 80))
                        col15(row) = temp
                        temp = CInt(ScoreHelpers.RandomBetween(20, 70))
                        col16(row) = temp
                        temp = CInt(ScoreHelpers.RandomBetween(45, 100))
                        col19(row) = temp
                    ' The third category has older birth years and different ranges: col14 30-80,
                    ' col15 60-100, col16 45-100, col19 30-75.
                    Case StringDecoder.GetString(1203265961)
                        birthDay = CInt(ScoreHelpers.RandomBetween(1, 28).ToString.PadLeft(2, "0"c))
                        birthMonth = CInt(ScoreHelpers.RandomBetween(1, 12).ToString.PadLeft(2, "0"c))
                        birthYear = CInt(ScoreHelpers.RandomBetween(baseYear - 40, baseYear - 25))
                        temp = CInt(ScoreHelpers.RandomBetween(30, 80))
                        col14(row) = temp
                        temp = CInt(ScoreHelpers.RandomBetween(60, 100))
                        col15(row) = temp
                        temp = CInt(ScoreHelpers.RandomBetween(45, 100))
                        col16(row) = temp
                        temp = CInt(ScoreHelpers.RandomBetween(30, 75))
                        col19(row) = temp
                End Select
                ' With day 7, month 3 and year Y, the text is 7, separator, 3, separator, Y. CDate
                ' parses it with the thread culture set at the top, and text it cannot parse
                ' throws, ending the build through the Catch.
                dateText = CStr(birthDay) & StringDecoder.GetString(1203311224) & CStr(birthMonth) & StringDecoder.GetString(1203311224) & CStr(birthYear)
                birthDate(row) = CDate(dateText)
                ' col13, col17 and col18 use the same ranges for every category: 50-100, 60-100
                ' and 70-100.
                temp = CInt(ScoreHelpers.RandomBetween(50, 100))
                col13(row) = temp
                temp = CInt(ScoreHelpers.RandomBetween(60, 100))
                col17(row) = temp
                temp = CInt(ScoreHelpers.RandomBetween(70, 100))
                col18(row) = temp
                ' col20 is True only for draw 1 of 1 to 3; draws 2 and 3 set it False.
                temp = CInt(ScoreHelpers.RandomBetween(1, 3))
                Select Case temp
                    Case 1
                        col20(row) = True
                    Case 2
                        col20(row) = False
                    Case 3
                        col20(row) = False
                End Select
                ' col21 stays 0 when col20 is False. When col20 is True, it gets a 25-100 value
                ' only if RecordStore.BonusEligible(row) is True; otherwise it keeps its initial
                ' 0.
                If col20(row) = False Then
                    col21(row) = 0
                Else
                    If RecordStore.BonusEligible(row) = True Then
                        temp = CInt(ScoreHelpers.RandomBetween(25, 100))
                        col21(row) = temp
                    End If
                End If
                ' Fixed starting values follow. col31 and col32 start at 100, col33 is drawn from
                ' 1 to 75, and RecordStore.PendingFlags(row) is cleared in the shared store rather
                ' than in a local array.
                col22(row) = False
                col31(row) = 100
                col32(row) = 100
                temp = CInt(ScoreHelpers.RandomBetween(1, 75))
                col33(row) = temp
                RecordStore.PendingFlags(row) = False
                col08(row) = False
                col09(row) = String.Empty
                col10(row) = StringDecoder.GetString(1203324287)
                ' Draws 1 to 8 map onto four values. Draws 1, 2 and 8 give the first, 3-4 the
                ' second, 5-6 the third and 7 the fourth. Case 9 is reached only if the draw can
                ' return 9, and a value outside 1 to 9 leaves col07 Nothing.
                temp = CInt(ScoreHelpers.RandomBetween(1, 8))
                Select Case temp
                    Case 1
                        col07(row) = StringDecoder.GetString(1203344493)
                    Case 2
                        col07(row) = StringDecoder.GetString(1203344493)
                    Case 3
                        col07(row) = StringDecoder.GetString(1203344503)
                    Case 4
                        col07(row) = StringDecoder.GetString(1203344503)
                    Case 5
                        col07(row) = StringDecoder.GetString(1203344418)
                    Case 6
                        col07(row) = StringDecoder.GetString(1203344418)
                    Case 7
                        col07(row) = StringDecoder.GetString(1203344412)
                    Case 8
                        col07(row) = StringDecoder.GetString(1203344493)
                    Case 9
                        col07(row) = StringDecoder.GetString(1203344493)
                End Select
                extraFlagA(row) = False
                extraValueA(row) = 0
                extraFlagB(row) = False
                extraValueB(row) = 0
                col36(row) = 0
                col35(row) = 0
                col37(row) = 0
                col38(row) = 0
                col11(row) = False
                col12(row) = String.Empty
                col94(row) = 0
                col95(row) = 0
                col146(row) = True
                ' col99, col97, col100 and col145 get the same constant for every row, and col146
                ' starts True while the other flags here start False.
                col99(row) = 1000000
                col97(row) = 10
                col100(row) = 100000
                col145(row) = 85
                col143(row) = False
                col06(row) = String.Empty
                col34(row) = False
                col88(row) = False
                ' slot restarts at 0 for every row, so each record goes into the lowest free
                ' Options entry, whatever entries earlier rows used.
                slot = 0
                Do
                    If Options(slot) = String.Empty Then
                        ' The field order in this string is fixed by this concatenation: first
                        ' name, surname, birth date, mode, detail, group label, then col06 onward,
                        ' with the two-dimensional arrays expanded column by column and the
                        ' category last. Any code that splits these entries must use the same
                        ' order and the same decoded separator. Booleans concatenate as True or
                        ' False text, and Nothing as empty text.
                        Options(slot) = firstName(row) & StringDecoder.GetString(1203355583) & lastName(row) & StringDecoder.GetString(1203355583) &
                            birthDate(row) & StringDecoder.GetString(1203355583) & recordMode(row) & StringDecoder.GetString(1203355583) &
                            recordDetail(row) & StringDecoder.GetString(1203355583) & groupLabel(row) & StringDecoder.GetString(1203355583) &
                            col06(row) & StringDecoder.GetString(1203355583) & col07(row) & StringDecoder.GetString(1203355583) &
                            col08(row) & StringDecoder.GetString(1203355583) & col09(row) & StringDecoder.GetString(1203355583) &
                            col10(row) & StringDecoder.GetString(1203355583) & col11(row) & StringDecoder.GetString(1203355583) &
                            col12(row) & StringDecoder.GetString(1203355583) & col13(row) & StringDecoder.GetString(1203355583) &
                            col14(row) & StringDecoder.GetString(1203355583) & col15(row) & StringDecoder.GetString(1203355583) &
                            col16(row) & StringDecoder.GetString(1203355583) & col17(row) & StringDecoder.GetString(1203355583) &
                            col18(row) & StringDecoder.GetString(1203355583) & col19(row) & StringDecoder.GetString(1203355583) &
                            col20(row) & StringDecoder.GetString(1203355583) & col21(row) & StringDecoder.GetString(1203355583) &
                            col22(row) & StringDecoder.GetString(1203355583) &
                            col23to28(row, 0) & StringDecoder.GetString(1203355583) & col23to28(row, 1) & StringDecoder.GetString(1203355583) &
                            col23to28(row, 2) & StringDecoder.GetString(1203355583) & col23to28(row, 3) & StringDecoder.GetString(1203355583) &
                            col23to28(row, 4) & StringDecoder.GetString(1203355583) & col23to28(row, 5) & StringDecoder.GetString(1203355583) &
                            col29(row) & StringDecoder.GetString(1203355583) & col30(row) & StringDecoder.GetString(1203355583) &
                            col31(row) & StringDecoder.GetString(1203355583) & col32(row) & StringDecoder.GetString(1203355583) &
                            col33(row) & StringDecoder.GetString(1203355583) & col34(row) & StringDecoder.GetString(1203355583) &
                            col35(row) & StringDecoder.GetString(1203355583) & col36(row) & StringDecoder.GetString(1203355583) &
                            col37(row) & StringDecoder.GetString(1203355583) & col38(row) & StringDecoder.GetString(1203355583) &
                            col39to50(row, 0) & StringDecoder.GetString(1203355583) & col39to50(row, 1) & StringDecoder.GetString(1203355583) &
                            col39to50(row, 2) & StringDecoder.GetString(1203355583) & col39to50(row, 3) & StringDecoder.GetString(1203355583) &
                            col39to50(row, 4) & StringDecoder.GetString(1203355583) & col39to50(row, 5) & StringDecoder.GetString(1203355583) &
                            col39to50(row, 6) & StringDecoder.GetString(1203355583) & col39to50(row, 7) & StringDecoder.GetString(1203355583) &
                            col39to50(row, 8) & StringDecoder.GetString(1203355583) & col39to50(row, 9) & StringDecoder.GetString(1203355583) &
                            col39to50(row, 10) & StringDecoder.GetString(1203355583) & col39to50(row, 11) & StringDecoder.GetString(1203355583) &
                            col51to62(row, 0) & StringDecoder.GetString(1203355583) & col51to62(row, 1) & StringDecoder.GetString(1203355583) &
                            col51to62(row, 2) & StringDecoder.GetString(1203355583) & col51to62(row, 3) & StringDecoder.GetString(1203355583) &
                            col51to62(row, 4) & StringDecoder.GetString(1203355583) & col51to62(row, 5) & StringDecoder.GetString(1203355583) &
                            col51to62(row, 6) & StringDecoder.GetString(1203355583) & col51to62(row, 7) & StringDecoder.GetString(1203355583) &
                            col51to62(row, 8) & StringDecoder.GetString(1203355583) & col51to62(row, 9) & StringDecoder.GetString(1203355583) &
                            col51to62(row, 10) & StringDecoder.GetString(1203355583) & col51to62(row, 11) & StringDecoder.GetString(1203355583) &
                            col63to74(row, 0) & StringDecoder.GetString(1203355583) & col63to74(row, 1) & StringDecoder.GetString(1203355583) &
                            col63to74(row, 2) & StringDecoder.GetString(1203355583) & col63to74(row, 3) & StringDecoder.GetString(1203355583) &
                            col63to74(row, 4) & StringDecoder.GetString(1203355583) & col63to74(row, 5) & StringDecoder.GetString(1203355583) &
                            col63to74(row, 6) & StringDecoder.GetString(1203355583) & col63to74(row, 7) & StringDecoder.GetString(1203355583) &
                            col63to74(row, 8) & StringDecoder.GetString(1203355583) & col63to74(row, 9) & StringDecoder.GetString(1203355583) &
                            col63to74(row, 10) & StringDecoder.GetString(1203355583) & col63to74(row, 11) & StringDecoder.GetString(1203355583) &
                            col75to86(row, 0) & StringDecoder.GetString(1203355583) & col75to86(row, 1) & StringDecoder.GetString(1203355583) &
                            col75to86(row, 2) & StringDecoder.GetString(1203355583) & col75to86(row, 3) & StringDecoder.GetString(1203355583) &
                            col75to86(row, 4) & StringDecoder.GetString(1203355583) & col75to86(row, 5) & StringDecoder.GetString(1203355583) &
                            col75to86(row, 6) & StringDecoder.GetString(1203355583) & col75to86(row, 7) & StringDecoder.GetString(1203355583) &
                            col75to86(row, 8) & StringDecoder.GetString(1203355583) & col75to86(row, 9) & StringDecoder.GetString(1203355583) &
                            col75to86(row, 10) & StringDecoder.GetString(1203355583) & col75to86(row, 11) & StringDecoder.GetString(1203355583) &
                            col87(row) & StringDecoder.GetString(1203355583) & col88(row) & StringDecoder.GetString(1203355583) &
                            col89(row) & StringDecoder.GetString(1203355583) & col90(row) & StringDecoder.GetString(1203355583) &
                            col91(row) & StringDecoder.GetString(1203355583) & col92(row) & StringDecoder.GetString(1203355583) &
                            col93(row) & StringDecoder.GetString(1203355583) & col94(row) & StringDecoder.GetString(1203355583) &
                            col95(row) & StringDecoder.GetString(1203355583) & col96(row) & StringDecoder.GetString(1203355583) &
                            col97(row) & StringDecoder.GetString(1203355583) & col98(row) & StringDecoder.GetString(1203355583) &
                            col99(row) & StringDecoder.GetString(1203355583) & col100(row) & StringDecoder.GetString(1203355583) &
                            col101(row) & StringDecoder.GetString(1203355583) & col102(row) & StringDecoder.GetString(1203355583) &
                            col103(row) & StringDecoder.GetString(1203355583) & col104(row) & StringDecoder.GetString(1203355583) &
                            col105(row) & StringDecoder.GetString(1203355583) & col106(row) & StringDecoder.GetString(1203355583) &
                            col107(row) & StringDecoder.GetString(1203355583) & col108(row) & StringDecoder.GetString(1203355583) &
                            col109(row) & StringDecoder.GetString(1203355583) & col110(row) & StringDecoder.GetString(1203355583) &
                            col111(row) & StringDecoder.GetString(1203355583) & col112(row) & StringDecoder.GetString(1203355583) &
                            col113(row) & StringDecoder.GetString(1203355583) & col114(row) & StringDecoder.GetString(1203355583) &
                            col115(row) & StringDecoder.GetString(1203355583) & col116(row) & StringDecoder.GetString(1203355583) &
                            col117(row) & StringDecoder.GetString(1203355583) & col118(row) & StringDecoder.GetString(1203355583) &
                            col119(row) & StringDecoder.GetString(1203355583) & col120(row) & StringDecoder.GetString(1203355583) &
                            col121(row) & StringDecoder.GetString(1203355583) & col122(row) & StringDecoder.GetString(1203355583) &
                            col123(row) & StringDecoder.GetString(1203355583) & col124(row) & StringDecoder.GetString(1203355583) &
                            col125(row) & StringDecoder.GetString(1203355583) & col126(row) & StringDecoder.GetString(1203355583) &
                            col127(row) & StringDecoder.GetString(1203355583) & col128(row) & StringDecoder.GetString(1203355583) &
                            col129(row) & StringDecoder.GetString(1203355583) & col130(row) & StringDecoder.GetString(1203355583) &
                            col131(row) & StringDecoder.GetString(1203355583) & col132(row) & StringDecoder.GetString(1203355583) &
                            col133(row) & StringDecoder.GetString(1203355583) & col134(row) & StringDecoder.GetString(1203355583) &
                            col135(row) & StringDecoder.GetString(1203355583) & col136(row) & StringDecoder.GetString(1203355583) &
                            col137(row) & StringDecoder.GetString(1203355583) & col138(row) & StringDecoder.GetString(1203355583) &
                            col139(row) & StringDecoder.GetString(1203355583) & col140(row) & StringDecoder.GetString(1203355583) &
                            col141(row) & StringDecoder.GetString(1203355583) & col142(row) & StringDecoder.GetString(1203355583) &
                            col143(row) & StringDecoder.GetString(1203355583) & col144(row) & StringDecoder.GetString(1203355583) &
                            col145(row) & StringDecoder.GetString(1203355583) & col146(row) & StringDecoder.GetString(1203355583) &
                            col147(row) & StringDecoder.GetString(1203355583) & col148(row) & StringDecoder.GetString(1203355583) &
                            col149(row) & StringDecoder.GetString(1203355583) & col150(row) & StringDecoder.GetString(1203355583) &
                            col151(row) & StringDecoder.GetString(1203355583) & col152(row) & StringDecoder.GetString(1203355583) &
                            col153(row) & StringDecoder.GetString(1203355583) & category
                        ' col08 was set False earlier in this pass, so this exit is not taken
                        ' here, and the row continues to the Cells placement.
                        If col08(row) = True Then
                            Exit Do
                        End If
                        ' Scans Cells rows 0 to 7 and columns 0 to 11 for an empty cell, writing
                        ' the full name there and clearing the matching CellFlags entry. Exit Do
                        ' leaves only the column loop, so the scan carries on with the next
                        ' cellRow. The name is therefore written into the first empty cell of
                        ' every one of the eight rows that still has one.
                        cellRow = 0
                        Do
                            cellCol = 0
                            Do
                                If Cells(cellRow, cellCol) = String.Empty Then
                                    Cells(cellRow, cellCol) = firstName(row) & StringDecoder.GetString(1203339491) & lastName(row)
                                    CellFlags(cellRow, cellCol) = False
                                    Exit Do
                                End If
                                cellCol = cellCol + 1
                            Loop While (cellCol <= 11)
                            cellRow = cellRow + 1
                        Loop While (cellRow <= 7)
                        ' Leaves the slot loop once the record is stored, so each row takes
                        ' exactly one Options slot.
                        Exit Do
                    End If
                    ' If slots 0 to 32 are all occupied, the record is dropped without error and
                    ' the loop moves on to the next row. In that case the name is not added to
                    ' Cells either.
                    slot = slot + 1
                Loop While (slot <= 32)
                ' The next row reuses the same local arrays at a new index, so fields left unset
                ' for one row are not carried over from another.
                row = row + 1
            Loop While (row <= 8)
        Catch ex As Exception
            ' Logs a decoded prefix, the message, a separator and the full exception text,
            ' including the stack trace. The exception does not propagate, so the caller cannot
            ' tell from the call alone that the build stopped early.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Runs after both success and failure, resetting counters and setting the local arrays
            ' to Nothing. The shared Options, Cells, CellFlags and RecordStore.PendingFlags keep
            ' whatever was written before the end or the failure.
            row = 0
            slot = 0
            counterB = 0
            done = False
            tempCount = 0
            firstName = Nothing
            lastName = Nothing
            birthDate = Nothing
            recordMode = Nothing
            recordDetail = Nothing
            groupLabel = Nothing
            col06 = Nothing
            col07 = Nothing
            col08 = Nothing
            col09 = Nothing
            col10 = Nothing
            col11 = Nothing
            col12 = Nothing
            col143 = Nothing
            col13 = Nothing
            col14 = Nothing
            col15 = Nothing
            col16 = Nothing
            col17 = Nothing
            col18 = Nothing
            col19 = Nothing
            col20 = Nothing
            col21 = Nothing
            col22 = Nothing
            col23to28 = Nothing
            col29 = Nothing
            col30 = Nothing
            col31 = Nothing
            col32 = Nothing
            col33 = Nothing
            col34 = Nothing
            col35 = Nothing
            col36 = Nothing
            col38 = Nothing
            col37 = Nothing
            col39to50 = Nothing
            col51to62 = Nothing
            col75to86 = Nothing
            col63to74 = Nothing
            col87 = Nothing
            col88 = Nothing
            col89 = Nothing
            col90 = Nothing
            col91 = Nothing
            col92 = Nothing
            col93 = Nothing
            col94 = Nothing
            col95 = Nothing
            col96 = Nothing
            col97 = Nothing
            col98 = Nothing
            col99 = Nothing
            col100 = Nothing
            col145 = Nothing
            col144 = Nothing
            col101 = Nothing
            col102 = Nothing
            col103 = Nothing
            col105 = Nothing
            col104 = Nothing
            extraFlagA = Nothing
            extraValueA = Nothing
            extraFlagB = Nothing
            extraValueB = Nothing
            col106 = Nothing
            col107 = Nothing
            col108 = Nothing
            col109 = Nothing
            col110 = Nothing
            col111 = Nothing
            col112 = Nothing
            col113 = Nothing
            col114 = Nothing
            col115 = Nothing
            col116 = Nothing
            col117 = Nothing
            col118 = Nothing
            col119 = Nothing
            col120 = Nothing
            col121 = Nothing
            col122 = Nothing
            col123 = Nothing
            col124 = Nothing
            col125 = Nothing
            col126 = Nothing
            col127 = Nothing
            col128 = Nothing
            col129 = Nothing
            col130 = Nothing
            col131 = Nothing
            col132 = Nothing
            col148 = Nothing
            col150 = Nothing
            col151 = Nothing
            col133 = Nothing
            col134 = Nothing
            col135 = Nothing
            col136 = Nothing
            col137 = Nothing
            col138 = Nothing
            col139 = Nothing
            col140 = Nothing
            col141 = Nothing
            col142 = Nothing
            col146 = Nothing
            col147 = Nothing
            extraText = Nothing
            col152 = Nothing
            col153 = Nothing
            counterA = 0
            coin = 0
            temp = 0
            firstNamesA = Nothing
            surnames = Nothing
            firstNamesB = Nothing
            lastIndexA = 0
            lastIndexB = 0
            lastIndexC = 0
            birthDay = 0
            birthMonth = 0
            birthYear = 0
            pick = 0
            line = Nothing
            category = Nothing
            baseYear = 0
            dateText = Nothing
        End Try

    End Sub

End Module
