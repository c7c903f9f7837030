' Provides the lookups, random pickers, scoring formulas, formatters, file loaders and full reset
' that work on the shared tables of RecordStore, BatchProcessor and related modules. Lookups scan
' fixed index ranges or split '#'- and '^'-separated text rows by field position, and they treat
' Nothing and an empty string alike as an unused slot. Scoring and money routines turn ratings
' into banded points, many of them drawn through RandomBetween from one shared Random. Most
' routines first switch the thread to one fixed culture, so parsing and formatting ignore machine
' settings. Failures are either logged through WriteErrorLog or propagate to the caller, depending
' on whether the routine has a Catch.
Imports System.Net
Imports System.Threading
Imports System.Globalization
Imports System.IO
Imports System.Windows.Controls

Partial Module ScoreHelpers

#Region "Function Methoden"
    ''' <summary>
    ''' Returns True when a read stream to one fixed address, taken from StringDecoder, can be
    ''' opened, and False on any exception. The stream is opened and closed again without reading
    ''' any data, so the check costs one request and says nothing about the content. Unlike most
    ''' routines in this module, it does not change the thread culture.
    ''' </summary>
    Function CheckInternetConnection() As Boolean
        Try
            Using client = New WebClient()
                ' OpenRead sends the request and waits for a response before it returns, so
                ' reaching the Return is enough to count as connected. The two Using blocks
                ' dispose the stream and the client even though the function leaves from inside
                ' them.
                Using stream = client.OpenRead(StringDecoder.GetString(1203308289))
                    Return True
                End Using
            End Using
        Catch
            ' The bare Catch treats every failure as no connection, whether it is name resolution,
            ' a timeout or an HTTP error status, and nothing is written to the log.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True when no row 0..ta has a key, built as ud &amp; separator &amp; ue, equal to
    ''' vx_Username. It returns False when such a row exists or when the scan throws. Rows whose ud
    ''' is empty or Nothing are skipped before the key is built. Example: with ta = 2 and a match at
    ''' row 1, the loop stops at row 1, row 2 is never read, and the result is False.
    ''' </summary>
    Function IsUnregisteredUser(ByVal vx_Username As String) As Boolean
        ' Sets the current thread's culture and UI culture to one fixed culture, with user
        ' overrides allowed, before anything is parsed or formatted. Most routines in this module
        ' repeat these two lines. The change stays on the thread after the routine returns, so
        ' later code on the same thread also runs under that culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Available As Boolean
        Dim a As Integer = 0
        vx_Available = True

        Try
            ' The upper bound is read from RecordStore.ta when the loop starts. An index beyond
            ' the size of ud or ue throws, and the Catch below then reports the name as taken.
            For a = 0 To RecordStore.ta
                If Not RecordStore.ud(a) = String.Empty Then
                    ' The same key format, ud plus the fixed separator plus ue, is built in
                    ' RemoveExpiredEntries, BuildPeriodLabel, BuildRecordKey, BuildTitleString and
                    ' ApplyScoreTotals. A change to the separator or to the order of the parts
                    ' here must be made in all of them, or keys stop matching between routines.
                    If RecordStore.ud(a) & StringDecoder.GetString(1203339491) & RecordStore.ue(a) = vx_Username Then
                        vx_Available = False
                        Exit For
                    End If
                End If
            Next
            ' The Return captures vx_Available before the Finally block runs, so setting it to
            ' False there does not change what the caller receives.
            Return vx_Available
        Catch ex As Exception
            ' The handler logs a fixed prefix, the message and the full exception text, then
            ' returns False, so a caller treats an unreadable table as the name being in use. Most
            ' handlers in this module use the same prefix, GetString(1203341522), so a log line is
            ' told apart by the stack trace that ex.ToString includes.
            Call WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
            Return False
        Finally
            vx_Available = False
            a = 0
        End Try
    End Function
    ''' <summary>
    ''' Returns one apm entry chosen at random. An entry qualifies once for every empty slot among
    ''' its five apv slots, apv(a, 0..4). An entry with three empty slots is copied into the
    ''' candidate list three times, so it is three times as likely to be picked as an entry with one
    ''' empty slot. Rows whose apm is empty are ignored.
    ''' </summary>
    Function PickRandomCode() As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim a As Integer = 0
        Dim b As Integer = 0
        ' Holds the weighted candidates in slots 0..1500. With 1501 rows and 5 slots each, there
        ' can be more qualifying hits than slots; once all 1501 slots are filled, the inner search
        ' finds no free place, further hits are dropped, and vx_Count stops at 1501.
        Dim vx_Temp(1500) As String
        Dim vx_Count As Integer = 0
        Dim vx_Result As String = String.Empty

        Try
            For a = 0 To 1500
                If Not RecordStore.apm(a) = String.Empty Then
                    For b = 0 To 4
                        ' A copy is added for an empty apv slot, not for a filled one, so a row
                        ' whose five slots are all filled is never chosen.
                        If RecordStore.apv(a, b) = String.Empty Then
                            ' Each hit goes into the first empty slot of vx_Temp, searched again
                            ' from 0 for every hit. The list therefore stays packed from index 0,
                            ' and vx_Count equals the number of filled slots.
                            For c As Integer = 0 To 1500
                                If vx_Temp(c) = String.Empty Then
                                    vx_Temp(c) = RecordStore.apm(a)
                                    vx_Count = vx_Count + 1
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' RandomBetween includes both bounds, so the index runs over 0..vx_Count-1, the filled
            ' part of vx_Temp. With no candidates, vx_Count is 0 and RandomBetween(0, -1) calls
            ' Random.Next(0, 0), which returns 0. Because vx_Temp(0) is still Nothing, the
            ' function then returns Nothing, not an empty string.
            vx_Result = vx_Temp(CInt(RandomBetween(0, vx_Count - 1)))

            Return vx_Result

        Catch ex As Exception
            ' On any exception the error is logged and an empty string is returned. Clearing
            ' vx_Temp and vx_Result in Finally happens after the return value is fixed, so it does
            ' not change the result.
            Call WriteErrorLog(StringDecoder.GetString(1203340709) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
            Return String.Empty
        Finally
            a = 0
            b = 0
            vx_Temp = Nothing
            vx_Count = 0
            vx_Result = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fills RecordStore.sn from a text file, one line per slot in file order. The path is the
    ''' application base directory, then a fixed prefix, then RecordStore.si, then a fixed ending.
    ''' There is no Catch, so a missing file or an invalid path throws to the caller after sn has
    ''' already been cleared.
    ''' </summary>
    Sub LoadLinesFromFile()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Array.Clear sets every element to Nothing, which the empty-string test below treats as a
        ' free slot. Without this step, lines would be added after whatever an earlier load left
        ' behind.
        Array.Clear(RecordStore.sn, RecordStore.sn.GetLowerBound(0), RecordStore.sn.Length)
        ' RecordStore.si has to be set before the call. When it is Nothing, for example right
        ' after ResetAllState, the & operator treats it as empty text and the path is built
        ' without that part.
        Using reader As StreamReader = New StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203324074) & RecordStore.si & StringDecoder.GetString(1203323972))
            Dim vx_s As String

            Do
                ' ReadLine returns Nothing only at the end of the file. An empty line comes back
                ' as an empty string and still goes through the slot search below.
                vx_s = reader.ReadLine
                If vx_s IsNot Nothing Then
                    Dim i = 0
                    Do
                        ' Each line goes into the first slot that compares equal to an empty
                        ' string, searched again from 0 for every line. A blank line stored here
                        ' still counts as free, so the next line overwrites it. A file with the
                        ' lines A, blank, B leaves sn(0) = A and sn(1) = B.
                        If RecordStore.sn(i) = String.Empty Then
                            RecordStore.sn(i) = vx_s
                            Exit Do
                        End If
                        ' The search stops after index 2000. Once slots 0..2000 are all filled,
                        ' any further lines are still read but are discarded without an error.
                        i = i + 1
                    Loop While i <= 2000
                End If
            Loop While vx_s IsNot Nothing
        End Using
    End Sub
    ''' <summary>
    ''' Appends one line to a log file under the application base directory: the current time, a
    ''' fixed separator and the message. The StreamWriter opens in append mode, which also creates
    ''' the file when it does not exist, and it is closed after each line. There is no Catch, so a
    ''' file that cannot be opened raises an exception, and that exception also escapes from the
    ''' Catch blocks of the routines that call this one.
    ''' </summary>
    Sub WriteErrorLog(ByVal et_Errormessage As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Using writer As StreamWriter = New StreamWriter(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203323976), True)
            ' Now is turned into text under the culture set just above, so every entry's timestamp
            ' has the same format whatever the machine's regional settings are.
            writer.WriteLine(Now & StringDecoder.GetString(1203324004) & et_Errormessage)
        End Using
    End Sub
    ''' <summary>
    ''' Adds 1 to one counter of the first BatchProcessor unit, among rows 0..tc, whose AccountCodes
    ''' entry equals vx_AccountCode. vx_Group chooses one of two groups of four counters. vx_Field
    ''' chooses the counter inside that group by one of four fixed keys, the same four keys that
    ''' LookupTableValue and PopulateComboBox switch on. A group or field that is not recognised
    ''' changes nothing.
    ''' </summary>
    Sub RecordSiteVisit(ByVal vx_AccountCode As String, ByVal vx_Group As String, ByVal vx_Field As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim a As Integer = 0

        Try
            ' RecordStore.tc sets how many unit rows are searched. It has to stay within the size
            ' of AccountCodes and of the counter arrays, or the index error is caught below and
            ' logged.
            For a = 0 To RecordStore.tc
                ' When the code matches but the group or field is not recognised, no Exit For runs
                ' and the scan continues through the remaining rows. A later row with the same
                ' code is then tested as well, with the same result.
                If BatchProcessor.AccountCodes(a) = vx_AccountCode Then
                    If vx_Group = StringDecoder.GetString(1203324013) Then
                        ' Exit For inside each Case leaves the row loop, not only the Select, so
                        ' only the first row with a matching code is counted. For example, with
                        ' field key GetString(1203340776) in the first group, UnitDeaths(a) goes
                        ' from 4 to 5 and the routine ends.
                        Select Case vx_Field
                            Case StringDecoder.GetString(1203340776)
                                BatchProcessor.UnitDeaths(a) = BatchProcessor.UnitDeaths(a) + 1
                                Exit For
                            Case StringDecoder.GetString(1203340676)
                                BatchProcessor.UnitKills(a) = BatchProcessor.UnitKills(a) + 1
                                Exit For
                            Case StringDecoder.GetString(1203340685)
                                BatchProcessor.UnitWins(a) = BatchProcessor.UnitWins(a) + 1
                                Exit For
                            Case StringDecoder.GetString(1203340690)
                                BatchProcessor.UnitLosses(a) = BatchProcessor.UnitLosses(a) + 1
                                Exit For
                        End Select
                    ElseIf vx_Group = StringDecoder.GetString(1203324028) Then
                        Select Case vx_Field
                            Case StringDecoder.GetString(1203340776)
                                BatchProcessor.UnitTurnsPlayed(a) = BatchProcessor.UnitTurnsPlayed(a) + 1
                                Exit For
                            Case StringDecoder.GetString(1203340676)
                                BatchProcessor.UnitDraws(a) = BatchProcessor.UnitDraws(a) + 1
                                Exit For
                            Case StringDecoder.GetString(1203340685)
                                BatchProcessor.UnitGamesPlayed(a) = BatchProcessor.UnitGamesPlayed(a) + 1
                                Exit For
                            Case StringDecoder.GetString(1203340690)
                                BatchProcessor.UnitBestScore(a) = BatchProcessor.UnitBestScore(a) + 1
                                Exit For
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' An index beyond an array's size, for example a tc larger than AccountCodes allows,
            ' is logged here and the visit is not counted.
            Call WriteErrorLog(StringDecoder.GetString(1203340709) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            a = 0
        End Try
    End Sub
    ''' <summary>
    ''' Removes DatabaseSongs rows whose date field is at least 18 months older than RecordStore.td. A row is
    ''' removed only when its owner in field 2 is still a known name: either a ud/ue key in 0..ta or
    ''' a zf entry in 0..tb. Old rows whose owner matches neither are kept. Removal sets the slot to
    ''' Nothing and leaves a gap; later scans skip it because Nothing compares equal to an empty
    ''' string.
    ''' </summary>
    Sub RemoveExpiredEntries()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Check As Boolean
        Dim a As Integer = 0
        Dim b As Integer = 0
        vx_Check = False
        Dim strArr As String() = Nothing

        Try
            For a = 0 To 30000
                If Not RecordStore.DatabaseSongs(a) = String.Empty Then
                    strArr = Nothing
                    ' Field 26 is read as the date and field 2 as the owner, so every filled row
                    ' must split into at least 27 fields. A shorter row throws, and the Catch
                    ' below then ends the whole scan, leaving the rows after it unchecked.
                    Dim Chars() As Char = {"^"c}
                    strArr = RecordStore.DatabaseSongs(a).Split(Chars)
                    ' An empty field 26 skips the rewrite below but still reaches CDate.
                    If Not strArr(26) = String.Empty Then
                        ' When the last character of field 26 equals one fixed string, the last
                        ' two characters are replaced by another fixed string before parsing. The
                        ' test looks at one character but the cut removes two: for a field of
                        ' length 10, the first 8 characters are kept and the replacement is
                        ' appended to them.
                        If strArr(26).Substring(strArr(26).Length - 1) = StringDecoder.GetString(1203323911) Then
                            strArr(26) = strArr(26).Substring(0, strArr(26).Length - 2) & StringDecoder.GetString(1203323919)
                        End If
                    End If
                    ' CDate parses with the culture set at the top of the method. An empty field
                    ' 26 is not rewritten and CDate fails on it, which also ends the scan through
                    ' the Catch. The cutoff is 18 calendar months before RecordStore.td. AddMonths
                    ' clamps the day, so when td is on the 31st, the cutoff falls on the last day
                    ' of the shorter month.
                    If CDate(strArr(26)) <= RecordStore.td.AddMonths(-18) Then
                        vx_Check = False
                        ' vx_Check records a match in the first table so the zf search is skipped.
                        ' By the time vx_Check is set, the row has already been cleared.
                        For b = 0 To RecordStore.ta
                            If strArr(2) = RecordStore.ud(b) & StringDecoder.GetString(1203339491) & RecordStore.ue(b) Then
                                vx_Check = True
                                RecordStore.DatabaseSongs(a) = Nothing
                                Exit For
                            End If
                        Next
                        If vx_Check = False Then
                            For b = 0 To RecordStore.tb
                                ' zf is searched over 0..tb, the same bound that IsNotInBlockList
                                ' and ApplyScoreTotals use for it.
                                If strArr(2) = RecordStore.zf(b) Then
                                    RecordStore.DatabaseSongs(a) = Nothing
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' A failure on any row stops the loop at that row. Rows before it have already been
            ' cleared, and rows after it are left as they were.
            Call WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            a = 0
            b = 0
            vx_Check = False
            strArr = Nothing
        End Try
    End Sub
#End Region


#Region "Function Output"
    ''' <summary>
    ''' Returns vx_Number as text followed by one of four fixed suffix strings. Below 20 the suffix
    ''' is chosen by the value itself, and from 20 up by the last digit. A negative number returns a
    ''' separate fixed string without the number. Zero matches no Case, so it comes back with no
    ''' suffix at all.
    ''' </summary>
    Function OrdinalSuffix(ByVal vx_Number As Integer) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim a As String
        Dim vx_Suffix As String = String.Empty

        If vx_Number < 0 Then
            Return StringDecoder.GetString(1203323920)
        End If

        ' Below 20, the values 1, 2 and 3 each have their own suffix and 4..19 share the fourth
        ' one. This keeps 11, 12 and 13 on the fourth suffix.
        If vx_Number < 20 Then
            Select Case vx_Number
                Case 1
                    vx_Suffix = StringDecoder.GetString(1203323940)
                Case 2
                    vx_Suffix = StringDecoder.GetString(1203323949)
                Case 3
                    vx_Suffix = StringDecoder.GetString(1203323958)
                Case 4 To 19
                    vx_Suffix = StringDecoder.GetString(1203323967)
            End Select
        Else
            ' From 20 up, only the last character of the decimal text counts. So 21 gets the first
            ' suffix, and 111 also gets the first suffix because its last digit is 1.
            ' FormatOrdinal checks the last two digits first and gives 111 the fourth suffix.
            Select Case System.Convert.ToString(vx_Number)(System.Convert.ToString(vx_Number).Length - 1)
                Case "1"c
                    vx_Suffix = StringDecoder.GetString(1203323940)
                Case "2"c
                    vx_Suffix = StringDecoder.GetString(1203323949)
                Case "3"c
                    vx_Suffix = StringDecoder.GetString(1203323958)
                Case Else
                    vx_Suffix = StringDecoder.GetString(1203323967)
            End Select
        End If

        ' System.Convert.ToString gives the plain digits of the Integer, so for 42 the result is
        ' the digits 42 followed by the second suffix.
        a = System.Convert.ToString(vx_Number) & vx_Suffix
        Return a
    End Function
    ''' <summary>
    ''' Returns a whole number from t_Lo to t_Hi inclusive, drawn from the module's shared
    ''' RandomGenerator. Random.Next leaves out its upper bound, hence the + 1: RandomBetween(5, 8)
    ''' yields 5, 6, 7 or 8. Both bounds pass through CInt, so they must fit in Integer. A t_Hi + 1
    ''' smaller than t_Lo makes Next throw, while t_Hi = t_Lo - 1 is allowed and returns t_Lo.
    ''' </summary>
    Function RandomBetween(ByVal t_Lo As Long, ByVal t_Hi As Long) As Long
        Return RandomGenerator.Next(CInt(t_Lo), CInt(t_Hi + 1))
    End Function
    ''' <summary>
    ''' Returns the number of whole years from t_BirthDay to the date in RecordStore.td. When the
    ''' reference date's month and day come before the birthday's, the reference is moved back one
    ''' year before the years are subtracted. The count therefore only goes up on or after the
    ''' anniversary.
    ''' </summary>
    Function YearsSince(ByVal t_BirthDay As DateTime) As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim Date1, Date2 As DateTime

        ' DateTime is a value type, so Date1 is a copy, and moving it back a year does not change
        ' RecordStore.td.
        Date1 = RecordStore.td
        Date2 = t_BirthDay
        Dim vx_Years As Integer

        Try
            ' VB's And binds tighter than Or, so this reads as (earlier month) Or (same month And
            ' earlier day). Example: a reference of month 3 day 10 against a birthday of month 3
            ' day 15 takes the second branch. The reference moves back a year, and a gap of 24
            ' calendar years gives 23. The non-short-circuit operators evaluate every part, which
            ' has no side effects here.
            If Date1.Month < Date2.Month Or Date1.Month = Date2.Month And Date1.Day < Date2.Day Then
                Date1 = Date1.AddYears(-1)
            End If
            ' Example without adjustment: a reference in month 7 against a birthday in month 5, 30
            ' calendar years apart, gives 30.
            vx_Years = Date1.Year - Date2.Year
        Catch ex As System.Exception
            ' A failure, such as AddYears going below the first representable year, yields 0
            ' instead of an exception.
            vx_Years = 0
        End Try

        Return vx_Years
    End Function
    ''' <summary>
    ''' Returns False when a non-empty t_Name equals zf(a) for some a in 0..tb, and True when
    ''' Check_Code never receives the marker. An empty or Nothing name skips the search. There is no
    ''' Catch, so a tb beyond zf's size throws to the caller.
    ''' </summary>
    Function IsNotInBlockList(ByVal t_Name As String) As Boolean
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim a As Integer = 0
        Dim Check_Code As String = String.Empty

        Try
            If Not t_Name = String.Empty Then
                For a = 0 To RecordStore.tb
                    If RecordStore.zf(a) = t_Name Then
                        ' The result depends only on whether this assignment happened: the final
                        ' test compares Check_Code against the same fixed marker.
                        Check_Code = StringDecoder.GetString(1203324352)
                        Exit For
                    End If
                Next
            ElseIf t_Name = String.Empty Then
                Check_Code = String.Empty
            End If

            If Check_Code = StringDecoder.GetString(1203324352) Then
                Return False
            End If

            Return True
        Finally
            a = 0
            Check_Code = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns True when t_Code is one of the codes stored for owner t_Name. The fixed ahp tables
    ''' are searched first: rows 0..2000, 16 slots each. Only when nothing matches there are the
    ''' '#'-separated rows in OldAlbumRecords(0..35000) parsed. Neither part has a Catch, so a malformed row
    ''' throws to the caller.
    ''' </summary>
    Function HasMatchingEntry(ByVal t_Name As String, ByVal t_Code As String) As Boolean
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim a As Integer = 0
        Dim b As Integer = 0
        Dim Check_NameCode As Boolean
        Check_NameCode = False
        Dim strArr As String()

        Try
            For a = 0 To 2000
                ' Not applies only to the first comparison, and And does not short-circuit. Each
                ' row therefore needs a non-empty ahn and an aib equal to t_Name, and a row with
                ' an empty ahn is skipped even when its aib matches.
                If Not (RecordStore.ahn(a) = String.Empty) And RecordStore.aib(a) = t_Name Then
                    ' Each row holds up to 16 codes in ahp(a, 0..15). Empty slots are skipped
                    ' instead of ending the scan, so codes do not need to be packed from slot 0.
                    ' An empty t_Code never matches here, because empty slots are skipped before
                    ' the comparison.
                    For b = 0 To 15
                        If Not RecordStore.ahp(a, b) = String.Empty Then
                            If RecordStore.ahp(a, b) = t_Code Then
                                Check_NameCode = True
                                Return Check_NameCode
                            End If
                        End If
                    Next
                End If
            Next
            If Not Check_NameCode = True Then
                For a = 0 To 35000
                    If Not RecordStore.OldAlbumRecords(a) = String.Empty Then
                        Dim Chars() As Char = {"#"c}
                        strArr = RecordStore.OldAlbumRecords(a).Split(Chars)
                        ' Field 2 must be non-empty and field 138 holds the owner, so every filled
                        ' OldAlbumRecords row must split into at least 139 fields, or the access
                        ' throws. Both sides of And are evaluated for every row.
                        If Not (strArr(2) = String.Empty) And strArr(138) = t_Name Then
                            ' Fields 6, 8, ..., 36 hold the codes: (36 - 6) / 2 + 1 = 16 values,
                            ' the same count as the ahp slots above. The odd fields between them
                            ' are never compared.
                            For b = 6 To 36 Step 2
                                If Not strArr(b) = String.Empty Then
                                    If strArr(b) = t_Code Then
                                        Check_NameCode = True
                                        Return Check_NameCode
                                    End If
                                End If
                            Next
                        End If
                        ' strArr is cleared only for rows that did not return, and it is assigned
                        ' again for the next filled row in any case.
                        strArr = Nothing
                    End If
                Next
            End If
            Return Check_NameCode
        Finally
            ' Resets in Finally run after the return value is captured, including for the early
            ' Returns inside the loops, so they never change the result.
            a = 0
            b = 0
            Check_NameCode = False
            strArr = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns the first index whose owner and type both match. The fixed tables EventArtists/EventTitles (0..2000)
    ''' are tried before the '#'-separated rows of OldSingleRecords (0..60000), where field 12 is the owner and
    ''' field 2 the type. The returned number does not say which table matched, and an index up to
    ''' 2000 can come from either. When nothing matches the result is 999999; the b = 0 in Finally
    ''' runs after that value is captured.
    ''' </summary>
    Function FindRowIndex(ByVal vx_Owner As String, ByVal vx_Type As String) As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim a As Integer = 0
        Dim b As Integer
        b = 999999
        Dim strArr As String()
        Try
            For a = 0 To 2000
                ' Both comparisons are evaluated for every row because And does not short-circuit.
                ' Index 0 is a valid result, so callers must test for 999999, not for 0.
                If (RecordStore.EventArtists(a) = vx_Owner) And (RecordStore.EventTitles(a) = vx_Type) Then
                    b = a
                    Return b
                End If
            Next
            ' These rows are searched only when no row 0..2000 of the fixed tables matched. The
            ' returned a is then an index into OldSingleRecords rather than into EventArtists.
            For a = 0 To 60000
                If Not RecordStore.OldSingleRecords(a) = String.Empty Then
                    Dim Chars() As Char = {"#"c}
                    strArr = RecordStore.OldSingleRecords(a).Split(Chars)
                    ' Every filled row needs at least 13 '#'-separated fields for field 12 to
                    ' exist. A shorter row throws out of the function, because the Try has only a
                    ' Finally.
                    If strArr(12) = vx_Owner And strArr(2) = vx_Type Then
                        b = a
                        strArr = Nothing
                        Return b
                    End If
                    ' strArr is cleared before the next filled row is split; the matching branch
                    ' above clears it before returning.
                    strArr = Nothing
                End If
            Next
            Return b
        Finally
            a = 0
            b = 0
            strArr = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns one of four fixed codes. The code tells which date field of which table equals
    ''' t_Start for the owner chosen by t_OwnerKind and t_OwnerRow. An empty string means no match.
    ''' t_OwnerKind 1 builds the owner from ud/ue at row t_OwnerRow; 2 takes zf(t_OwnerRow); any other value
    ''' skips both searches and returns an empty string.
    ''' </summary>
    Function BuildPeriodLabel(ByVal t_Start As Date, ByVal t_OwnerKind As Integer, ByVal t_OwnerRow As Integer) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim periodCode As String
        Dim a, b As Integer
        Dim vx_Parts As String()
        Dim c As Integer = 0
        b = 0
        a = 0
        vx_Parts = Nothing
        periodCode = String.Empty

        Try
            ' The row t_OwnerRow must exist in ud and ue, or in zf for kind 2. An out-of-range row
            ' throws out of the function, because the Try has no Catch.
            If t_OwnerKind = 1 Then
                For a = 0 To 2000
                    ' Dates are compared as text in one fixed format. Two values match when they
                    ' agree in every part that format shows, and any part it leaves out is
                    ' ignored. For each row, afe is checked before EventReleaseDates.
                    If RecordStore.EventArtists(a) = RecordStore.ud(t_OwnerRow) & StringDecoder.GetString(1203339491) & RecordStore.ue(t_OwnerRow) And RecordStore.afe(a).ToString(StringDecoder.GetString(1203324372)) = t_Start.ToString(StringDecoder.GetString(1203324372)) Then
                        periodCode = StringDecoder.GetString(1203324389)
                        Return periodCode
                    End If
                    If RecordStore.EventArtists(a) = RecordStore.ud(t_OwnerRow) & StringDecoder.GetString(1203339491) & RecordStore.ue(t_OwnerRow) And RecordStore.EventReleaseDates(a).ToString(StringDecoder.GetString(1203324372)) = t_Start.ToString(StringDecoder.GetString(1203324372)) Then
                        periodCode = StringDecoder.GetString(1203324288)
                        Return periodCode
                    End If
                Next
                ' The aib table is searched only after the whole EventArtists table, with ajn checked
                ' before ajm for each row. The first hit in this overall order decides which code
                ' is returned.
                For a = 0 To 2000
                    If RecordStore.aib(a) = RecordStore.ud(t_OwnerRow) & StringDecoder.GetString(1203339491) & RecordStore.ue(t_OwnerRow) And RecordStore.ajn(a).ToString(StringDecoder.GetString(1203324372)) = t_Start.ToString(StringDecoder.GetString(1203324372)) Then
                        periodCode = StringDecoder.GetString(1203324312)
                        Return periodCode
                    End If
                    If RecordStore.aib(a) = RecordStore.ud(t_OwnerRow) & StringDecoder.GetString(1203339491) & RecordStore.ue(t_OwnerRow) And RecordStore.ajm(a).ToString(StringDecoder.GetString(1203324372)) = t_Start.ToString(StringDecoder.GetString(1203324372)) Then
                        periodCode = StringDecoder.GetString(1203324346)
                        Return periodCode
                    End If
                Next
            ElseIf t_OwnerKind = 2 Then
                ' Same search as in the branch above, with zf(t_OwnerRow) as the owner.
                For a = 0 To 2000
                    If RecordStore.EventArtists(a) = RecordStore.zf(t_OwnerRow) And RecordStore.afe(a).ToString(StringDecoder.GetString(1203324372)) = t_Start.ToString(StringDecoder.GetString(1203324372)) Then
                        periodCode = StringDecoder.GetString(1203324389)
                        Return periodCode
                    End If
                    If RecordStore.EventArtists(a) = RecordStore.zf(t_OwnerRow) And RecordStore.EventReleaseDates(a).ToString(StringDecoder.GetString(1203324372)) = t_Start.ToString(StringDecoder.GetString(1203324372)) Then
                        periodCode = StringDecoder.GetString(1203324288)
                        Return periodCode
                    End If
                Next
                For a = 0 To 2000
                    If RecordStore.aib(a) = RecordStore.zf(t_OwnerRow) And RecordStore.ajn(a).ToString(StringDecoder.GetString(1203324372)) = t_Start.ToString(StringDecoder.GetString(1203324372)) Then
                        periodCode = StringDecoder.GetString(1203324312)
                        Return periodCode
                    End If
                    If RecordStore.aib(a) = RecordStore.zf(t_OwnerRow) And RecordStore.ajm(a).ToString(StringDecoder.GetString(1203324372)) = t_Start.ToString(StringDecoder.GetString(1203324372)) Then
                        periodCode = StringDecoder.GetString(1203324346)
                        Return periodCode
                    End If
                Next
            End If
            ' periodCode still holds the empty string set before the Try, which is the no-match
            ' result.
            Return periodCode
        Finally
            c = 0
            b = 0
            a = 0
            vx_Parts = Nothing
            periodCode = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Formats a Long with RecordStore.tf placed in front of a fixed custom format string, so tf
    ''' becomes part of the format pattern. Zero does not go through ToString: it returns tf
    ''' followed by a fixed text, so the pattern never shapes the zero case.
    ''' </summary>
    Function FormatNumber(ByVal vx_Variable As Long) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        If vx_Variable = 0 Then
            Return RecordStore.tf & StringDecoder.GetString(1203363732)
        Else
            ' Characters in tf that .NET custom numeric formatting treats as placeholders or
            ' specifiers, such as 0, #, a period or a percent sign, change how the number is
            ' formatted instead of being copied literally.
            Return vx_Variable.ToString(RecordStore.tf & StringDecoder.GetString(1203324241))
        End If
    End Function
    ''' <summary>
    ''' Same behaviour as FormatNumber for unsigned values, covering the full ULong range, with tf
    ''' placed in front of the same fixed format string.
    ''' </summary>
    Function FormatUnsignedNumber(ByVal vx_Variable As ULong) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        If vx_Variable = 0 Then
            Return RecordStore.tf & StringDecoder.GetString(1203363732)
        Else
            Return vx_Variable.ToString(RecordStore.tf & StringDecoder.GetString(1203324241))
        End If
    End Function
    ''' <summary>
    ''' Like FormatNumber without RecordStore.tf: zero gives the fixed text on its own, and any
    ''' other value uses a different fixed format string.
    ''' </summary>
    Function FormatPlainNumber(ByVal vx_Variable As Long) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        If vx_Variable = 0 Then
            Return StringDecoder.GetString(1203363732)
        Else
            Return vx_Variable.ToString(StringDecoder.GetString(1203324270))
        End If
    End Function
    ''' <summary>
    ''' Returns one of four counters, tq, tr, ts or tt, at an index chosen by vx_Location among 17
    ''' fixed location keys, indexes 0..16. vx_Field_Name chooses the array with the same four field
    ''' keys that RecordSiteVisit and PopulateComboBox use. An unknown location or field returns 0.
    ''' </summary>
    Function LookupTableValue(ByVal vx_Location As String, ByVal vx_Field_Name As String) As Long
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Count As Integer = 0

        Try
            ' Location keys map to indexes 0 through 16 in the order of the Case list. Fifteen of
            ' them are also the titles IsCodeAllowed switches on. The other two are
            ' GetString(1203344799) and GetString(1203344775).
            Select Case vx_Location
                Case StringDecoder.GetString(1203344493)
                    Select Case vx_Field_Name
                        ' Inside every location the field order is the same: GetString(1203340676)
                        ' reads tq, 1203340776 reads tr, 1203340685 reads ts and 1203340690 reads
                        ' tt. This mapping differs from the one RecordSiteVisit uses for the same
                        ' keys.
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(0)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(0)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(0)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(0)
                    End Select
                Case StringDecoder.GetString(1203344394)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(1)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(1)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(1)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(1)
                    End Select
                Case StringDecoder.GetString(1203344412)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(2)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(2)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(2)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(2)
                    End Select
                Case StringDecoder.GetString(1203344390)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(3)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(3)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(3)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(3)
                    End Select
                Case StringDecoder.GetString(1203344436)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(4)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(4)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(4)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(4)
                    End Select
                Case StringDecoder.GetString(1203344846)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(5)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(5)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(5)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(5)
                    End Select
                Case StringDecoder.GetString(1203344849)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(6)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(6)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(6)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(6)
                    End Select
                Case StringDecoder.GetString(1203344868)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(7)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(7)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(7)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(7)
                    End Select
                Case StringDecoder.GetString(1203344879)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(8)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(8)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(8)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(8)
                    End Select
                Case StringDecoder.GetString(1203344883)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(9)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(9)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(9)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(9)
                    End Select
                Case StringDecoder.GetString(1203341555)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(10)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(10)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(10)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(10)
                    End Select
                Case StringDecoder.GetString(1203344441)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(11)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(11)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(11)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(11)
                    End Select
                Case StringDecoder.GetString(1203344778)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(12)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(12)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(12)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(12)
                    End Select
                Case StringDecoder.GetString(1203344503)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(13)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(13)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(13)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(13)
                    End Select
                Case StringDecoder.GetString(1203344418)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(14)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(14)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(14)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(14)
                    End Select
                Case StringDecoder.GetString(1203344799)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(15)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(15)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(15)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(15)
                    End Select
                ' The last location key maps to index 16, the top of the 0..16 range that
                ' ResetAllState clears for tq, tr, ts and tt.
                Case StringDecoder.GetString(1203344775)
                    Select Case vx_Field_Name
                        Case StringDecoder.GetString(1203340676)
                            Return RecordStore.tq(16)
                        Case StringDecoder.GetString(1203340776)
                            Return RecordStore.tr(16)
                        Case StringDecoder.GetString(1203340685)
                            Return RecordStore.ts(16)
                        Case StringDecoder.GetString(1203340690)
                            Return RecordStore.tt(16)
                    End Select
            End Select

            ' This is reached only when no Case returned, and vx_Count is still 0 at this point.
            Return vx_Count

        Finally
            vx_Count = 0
        End Try
    End Function
    ''' <summary>
    ''' Returns True when vx_WhichText equals one of three fixed strings, and False for anything
    ''' else. The Try has only a Finally, and clearing vx_CheckedInput there cannot change a value
    ''' already returned.
    ''' </summary>
    Function IsSpecialCode(ByVal vx_WhichText As String) As Boolean
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_CheckedInput As Boolean = False

        Try
            Select Case vx_WhichText
                Case StringDecoder.GetString(1203324287)
                    Return True
                Case StringDecoder.GetString(1203324172)
                    Return True
                Case StringDecoder.GetString(1203324177)
                    Return True
            End Select
            Return vx_CheckedInput
        Finally
            vx_CheckedInput = False
        End Try
    End Function
    ''' <summary>
    ''' Returns False for an empty string and for Nothing, because VB string comparison in Select
    ''' Case treats Nothing as empty text. Any other text, including a string of spaces, returns
    ''' True.
    ''' </summary>
    Function HasText(ByVal vx_WhichText As String) As Boolean
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_CheckedInput As Boolean = False

        Try
            Select Case vx_WhichText
                Case Is <> String.Empty
                    Return True
                Case String.Empty
                    Return False
            End Select
            Return vx_CheckedInput
        Finally
            vx_CheckedInput = False
        End Try
    End Function
    ''' <summary>
    ''' Sets slot 0 of CategoryScoreA..D to shares of RecordStore.ta: 32%, 15%, 32% and 21%, plus
    ''' one extra for A. Slot 1 of each array is left at 0. The division gives a Double, and CInt
    ''' rounds a half to the even neighbour. Example with ta = 50: A = 16 + 1 = 17, B = 7.5 rounded
    ''' to 8, C = 16, D = 10.5 rounded to 10, 51 in all.
    ''' </summary>
    Sub InitializeCategoryCounts()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        CategoryScoreA(0) = 0
        CategoryScoreB(0) = 0
        CategoryScoreC(0) = 0
        CategoryScoreD(0) = 0
        CategoryScoreA(1) = 0
        CategoryScoreB(1) = 0
        CategoryScoreC(1) = 0
        CategoryScoreD(1) = 0

        CategoryScoreA(0) = CInt(RecordStore.ta * 32 / 100)
        CategoryScoreB(0) = CInt(RecordStore.ta * 15 / 100)
        CategoryScoreC(0) = CInt(RecordStore.ta * 32 / 100)
        CategoryScoreD(0) = CInt(RecordStore.ta * 21 / 100)
        ' The extra 1 goes to A only, so with ta = 0 the four shares come out as 1, 0, 0 and 0.
        CategoryScoreA(0) = CategoryScoreA(0) + 1
    End Sub
    ''' <summary>
    ''' Fills the four label arrays with fixed strings over exactly the bounds declared for them
    ''' with this module's variables: LabelsA 0..7, LabelsB 0..3, LabelsC 0..14 and LabelsD 0..11.
    ''' Many of the same strings also appear in the lists of PopulateComboBox, sometimes in a
    ''' different order.
    ''' </summary>
    Sub LoadLabelTables()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            ' LabelsA(0) gets the string that PopulateComboBox adds last to its eight-item list.
            ' LabelsA(1..7) get that list's first seven items in the same order.
            LabelsA(0) = StringDecoder.GetString(1203341545)
            LabelsA(1) = StringDecoder.GetString(1203311161)
            LabelsA(2) = StringDecoder.GetString(1203311567)
            LabelsA(3) = StringDecoder.GetString(1203311582)
            LabelsA(4) = StringDecoder.GetString(1203311587)
            LabelsA(5) = StringDecoder.GetString(1203311606)
            LabelsA(6) = StringDecoder.GetString(1203311492)
            LabelsA(7) = StringDecoder.GetString(1203311497)

            ' LabelsB holds the four strings of PopulateComboBox's four-item list, with the second
            ' and third in swapped order.
            LabelsB(0) = StringDecoder.GetString(1203348678)
            LabelsB(1) = StringDecoder.GetString(1203348696)
            LabelsB(2) = StringDecoder.GetString(1203348692)
            LabelsB(3) = StringDecoder.GetString(1203348719)

            ' Twelve of the fifteen LabelsC strings also occur in PopulateComboBox's 30-item list,
            ' in a different order; the other three are used only here.
            LabelsC(0) = StringDecoder.GetString(1203315202)
            LabelsC(1) = StringDecoder.GetString(1203348568)
            LabelsC(2) = StringDecoder.GetString(1203348480)
            LabelsC(3) = StringDecoder.GetString(1203348898)
            LabelsC(4) = StringDecoder.GetString(1203348735)
            LabelsC(5) = StringDecoder.GetString(1203348620)
            LabelsC(6) = StringDecoder.GetString(1203348659)
            LabelsC(7) = StringDecoder.GetString(1203348551)
            LabelsC(8) = StringDecoder.GetString(1203348555)
            LabelsC(9) = StringDecoder.GetString(1203348502)
            LabelsC(10) = StringDecoder.GetString(1203348595)
            LabelsC(11) = StringDecoder.GetString(1203348516)
            LabelsC(12) = StringDecoder.GetString(1203315615)
            LabelsC(13) = StringDecoder.GetString(1203348590)
            LabelsC(14) = StringDecoder.GetString(1203315378)

            ' All twelve LabelsD strings also occur in PopulateComboBox's 29-item list, in a
            ' different order.
            LabelsD(0) = StringDecoder.GetString(1203349238)
            LabelsD(1) = StringDecoder.GetString(1203349242)
            LabelsD(2) = StringDecoder.GetString(1203349150)
            LabelsD(3) = StringDecoder.GetString(1203349155)
            LabelsD(4) = StringDecoder.GetString(1203349060)
            LabelsD(5) = StringDecoder.GetString(1203349116)
            LabelsD(6) = StringDecoder.GetString(1203349487)
            LabelsD(7) = StringDecoder.GetString(1203349395)
            LabelsD(8) = StringDecoder.GetString(1203349410)
            LabelsD(9) = StringDecoder.GetString(1203349431)
            LabelsD(10) = StringDecoder.GetString(1203349322)
            LabelsD(11) = StringDecoder.GetString(1203349033)
        Catch ex As Exception
            ' A failure, such as an array declared smaller than these indexes, is logged, and the
            ' arrays stay filled up to the failing assignment.
            Call WriteErrorLog(StringDecoder.GetString(1203340617) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Puts the shared tables of RecordStore, BatchProcessor, SessionTables, LegacyRecordTables,
    ''' QueueTables, UserTables, SlotScheduler and RecordBuilder back to Nothing, 0, 0L, 0.0 or
    ''' False, slot by slot over fixed index ranges. The ranges are written out here rather than
    ''' read from the arrays, so an array resized elsewhere needs its bound changed here too.
    ''' Everything runs in one Try: the first failing assignment is logged, every later step is
    ''' skipped, and the rest of the state is left as it was.
    ''' </summary>
    Sub ResetAllState()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim c As Integer = 0
        Dim b As Integer = 0
        Dim a As Integer = 0
        Try
            ' Scalars are cleared first, so they are reset even when a later array loop fails.
            RecordStore.rq = Nothing
            RecordStore.rr = Nothing
            RecordStore.rs = 0
            RecordStore.rt = Nothing
            RecordStore.ru = Nothing
            RecordStore.rv = Nothing
            RecordStore.rw = Nothing
            RecordStore.rx = Nothing
            RecordStore.ry = Nothing
            RecordStore.rz = Nothing
            RecordStore.sa = Nothing
            RecordStore.sb = 0
            RecordStore.sc = False
            RecordStore.sd = False
            RecordStore.se = False
            RecordStore.sf = Nothing
            RecordStore.sg = Nothing
            RecordStore.sh = Nothing
            RecordStore.si = Nothing
            RecordStore.sj = False
            ' The ranges 0..3361, 0..7255 and 0..3905 belong to qr, qs and qt alone. Each loop
            ' needs its array to have at least that many elements.
            For c = 0 To 3361
                RecordStore.qr(c) = Nothing
            Next
            For c = 0 To 7255
                RecordStore.qs(c) = Nothing
            Next
            For c = 0 To 3905
                RecordStore.qt(c) = Nothing
            Next
            RecordStore.qu = 0
            RecordStore.qv = 0
            RecordStore.qw = 0
            ' sn is the table that LoadLinesFromFile fills. Clearing it to Nothing here leaves it
            ' in the same state that routine's Array.Clear produces.
            For c = 0 To 2000
                RecordStore.sn(c) = Nothing
            Next
            For c = 0 To 1000
                BatchProcessor.EntryNames(c) = Nothing
                BatchProcessor.EntryTimes(c) = Nothing
            Next
            ' ta and tb become 0, not -1, so loops written as For a = 0 To ta, such as those in
            ' IsUnregisteredUser and ApplyScoreTotals, still visit row 0 after a reset; that row
            ' now holds Nothing.
            RecordStore.ta = 0
            RecordStore.tb = 0
            ' td is the value that RemoveExpiredEntries, YearsSince, MonthsBetween and
            ' PurgeOldEntries read as a date. After this assignment it holds the type's default
            ' value until it is set again.
            RecordStore.td = Nothing
            RecordStore.te = Nothing
            ' tf is the text that FormatNumber and FormatUnsignedNumber put in front of their
            ' format strings. While it is Nothing, concatenation treats it as empty.
            RecordStore.tf = Nothing
            RecordStore.tg = 0
            RecordStore.th = 0
            RecordStore.ti = Nothing
            For c = 0 To 200
                RecordStore.tj(c) = Nothing
                RecordStore.tk(c) = Nothing
            Next
            For c = 0 To 1000
                SessionTables.SessionTokens(c) = Nothing
                SessionTables.SessionStarts(c) = Nothing
                SessionTables.SessionUsers(c) = Nothing
                SessionTables.SessionHosts(c) = Nothing
                SessionTables.SessionAgents(c) = Nothing
                SessionTables.SessionActive(c) = False
                SessionTables.SessionLocked(c) = False
            Next
            RecordStore.tl = 0
            RecordStore.tm = 0
            RecordStore.tn = 0
            RecordStore.[to] = 0
            ' Indexes 0..16 match the 17 location keys of LookupTableValue, which reads tq, tr, ts
            ' and tt.
            For c = 0 To 16
                RecordStore.tp(c) = Nothing
                RecordStore.tq(c) = 0
                RecordStore.tr(c) = 0
                RecordStore.ts(c) = 0
                RecordStore.tt(c) = 0
            Next
            For c = 0 To 9
                RecordStore.tu(c) = 0
                RecordStore.tv(c) = 0
                RecordStore.tw(c) = 0L
                RecordStore.tx(c) = 0L
                RecordStore.ty(c) = 0L
                RecordStore.tz(c) = 0L
                RecordStore.ua(c) = 0
                RecordStore.ub(c) = 0
            Next
            ' The 0..3000 block clears the per-row arrays indexed like ud and ue. Those are the
            ' rows that other routines here key by ud & separator & ue.
            For c = 0 To 3000
                RecordStore.uc(c) = 0
                RecordStore.ud(c) = Nothing
                RecordStore.ue(c) = Nothing
                RecordStore.uf(c) = Nothing
                RecordStore.ug(c) = Nothing
                RecordStore.uh(c) = Nothing
                RecordStore.ui(c) = Nothing
                RecordStore.uj(c) = Nothing
                RecordStore.uk(c) = Nothing
                RecordStore.ul(c) = False
                RecordStore.um(c) = Nothing
                RecordStore.un(c) = Nothing
                RecordStore.uo(c) = False
                RecordStore.up(c) = Nothing
                RecordStore.uq(c) = False
                RecordStore.ur(c) = 0
                RecordStore.us(c) = 0
                RecordStore.ut(c) = 0
                RecordStore.uu(c) = 0
                RecordStore.uv(c) = 0
                RecordStore.uw(c) = 0
                RecordStore.ux(c) = 0
                RecordStore.uy(c) = False
                RecordStore.uz(c) = 0
                RecordStore.va(c) = False
                ' Two-dimensional arrays are cleared column by column with explicit indexes: 6
                ' columns for vb and 12 each for vm, vn, vo and vp.
                RecordStore.vb(c, 0) = Nothing
                RecordStore.vb(c, 1) = Nothing
                RecordStore.vb(c, 2) = Nothing
                RecordStore.vb(c, 3) = Nothing
                RecordStore.vb(c, 4) = Nothing
                RecordStore.vb(c, 5) = Nothing
                RecordStore.vc(c) = 0
                RecordStore.vd(c) = 0
                RecordStore.ve(c) = 0
                RecordStore.vf(c) = 0
                RecordStore.vg(c) = 0
                RecordStore.vh(c) = False
                RecordStore.vi(c) = 0
                RecordStore.vj(c) = 0
                RecordStore.vk(c) = 0
                RecordStore.vl(c) = 0
                RecordStore.vm(c, 0) = 0
                RecordStore.vm(c, 1) = 0
                RecordStore.vm(c, 2) = 0
                RecordStore.vm(c, 3) = 0
                RecordStore.vm(c, 4) = 0
                RecordStore.vm(c, 5) = 0
                RecordStore.vm(c, 6) = 0
                RecordStore.vm(c, 7) = 0
                RecordStore.vm(c, 8) = 0
                RecordStore.vm(c, 9) = 0
                RecordStore.vm(c, 10) = 0
                RecordStore.vm(c, 11) = 0
                RecordStore.vn(c, 0) = 0
                RecordStore.vn(c, 1) = 0
                RecordStore.vn(c, 2) = 0
                RecordStore.vn(c, 3) = 0
                RecordStore.vn(c, 4) = 0
                RecordStore.vn(c, 5) = 0
                RecordStore.vn(c, 6) = 0
                RecordStore.vn(c, 7) = 0
                RecordStore.vn(c, 8) = 0
                RecordStore.vn(c, 9) = 0
                RecordStore.vn(c, 10) = 0
                RecordStore.vn(c, 11) = 0
                RecordStore.vo(c, 0) = 0
                RecordStore.vo(c, 1) = 0
                RecordStore.vo(c, 2) = 0
                RecordStore.vo(c, 3) = 0
                RecordStore.vo(c, 4) = 0
                RecordStore.vo(c, 5) = 0
                RecordStore.vo(c, 6) = 0
                RecordStore.vo(c, 7) = 0
                RecordStore.vo(c, 8) = 0
                RecordStore.vo(c, 9) = 0
                RecordStore.vo(c, 10) = 0
                RecordStore.vo(c, 11) = 0
                RecordStore.vp(c, 0) = 0
                RecordStore.vp(c, 1) = 0
                RecordStore.vp(c, 2) = 0
                RecordStore.vp(c, 3) = 0
                RecordStore.vp(c, 4) = 0
                RecordStore.vp(c, 5) = 0
                RecordStore.vp(c, 6) = 0
                RecordStore.vp(c, 7) = 0
                RecordStore.vp(c, 8) = 0
                RecordStore.vp(c, 9) = 0
                RecordStore.vp(c, 10) = 0
                RecordStore.vp(c, 11) = 0
                RecordStore.vq(c) = Nothing
                RecordStore.vr(c) = False
                RecordStore.vs(c) = Nothing
                RecordStore.vt(c) = 0
                RecordStore.vu(c) = 0
                RecordStore.vv(c) = 0
                RecordStore.vw(c) = 0
                RecordStore.vx(c) = 0
                RecordStore.vy(c) = 0
                RecordStore.vz(c) = 0L
                RecordStore.wa(c) = 0L
                RecordStore.wb(c) = 0L
                RecordStore.wc(c) = 0L
                RecordStore.wd(c) = 0L
                RecordStore.we(c) = 0
                RecordStore.wf(c) = Nothing
                RecordStore.wg(c) = False
                RecordStore.wh(c) = Nothing
                RecordStore.wi(c) = Nothing
                RecordStore.wj(c) = 0L
                RecordStore.wk(c) = 0L
                RecordStore.wp(c) = 0
                RecordStore.wq(c) = 0
                RecordStore.wr(c) = 0
                RecordStore.ws(c) = 0
                RecordStore.wt(c) = 0
                RecordStore.wu(c) = 0
                RecordStore.wv(c) = 0
                RecordStore.ww(c) = 0
                RecordStore.wx(c) = 0
                RecordStore.wy(c) = Nothing
                RecordStore.wz(c) = Nothing
                RecordStore.xa(c) = 0L
                RecordStore.xb(c) = 0L
                RecordStore.xc(c) = 0L
                RecordStore.xd(c) = 0L
                RecordStore.xe(c) = 0L
                RecordStore.xf(c) = 0L
                RecordStore.xg(c) = 0L
                RecordStore.xh(c) = 0L
                RecordStore.xi(c) = 0L
                RecordStore.xj(c) = 0L
                RecordStore.xk(c) = 0L
                RecordStore.xl(c) = 0L
                RecordStore.xm(c) = 0L
                RecordStore.xn(c) = 0L
                RecordStore.xo(c) = 0L
                RecordStore.xp(c) = 0L
                RecordStore.xu(c) = 0L
                RecordStore.xv(c) = 0
                RecordStore.xw(c) = 0
                RecordStore.xx(c) = 0
                RecordStore.xy(c) = 0
                RecordStore.xz(c) = 0
                RecordStore.ya(c) = Nothing
                ' yl is cleared over 1001 columns for each of the 3001 rows, 3,004,001
                ' assignments, which dominates the running time of this loop.
                For b = 0 To 1000
                    RecordStore.yl(c, b) = Nothing
                Next
                RecordStore.yc(c) = Nothing
                RecordStore.yd(c) = 0
                RecordStore.ye(c) = Nothing
                RecordStore.yf(c) = False
                RecordStore.yg(c) = False
                RecordStore.yh(c) = Nothing
                RecordStore.yi(c) = 0
                RecordStore.yj(c) = 0
                RecordStore.yk(c) = Nothing
                RecordStore.ym(c) = 0
                RecordStore.yn(c) = 0
                RecordStore.yo(c) = False
                RecordStore.yp(c) = False
                RecordStore.yq(c) = 0L
                RecordStore.yr(c) = Nothing
                RecordStore.ys(c) = Nothing
                RecordStore.yt(c) = False
                RecordStore.yu(c) = False
                RecordStore.yv(c) = False
                RecordStore.yw(c) = Nothing
                RecordStore.yx(c) = 0
                RecordStore.yy(c) = 0
                RecordStore.yz(c) = 0L
                RecordStore.za(c) = False
                RecordStore.zb(c) = False
                RecordStore.zc(c) = Nothing
            Next
            ' Rows 0..500 hold the arrays indexed like zf, the column that IsNotInBlockList,
            ' RemoveExpiredEntries and the mode 2 branches compare with owner keys.
            For c = 0 To 500
                RecordStore.ze(c) = 0
                RecordStore.zf(c) = Nothing
                RecordStore.zg(c) = Nothing
                RecordStore.zh(c) = 0
                RecordStore.zi(c) = False
                RecordStore.zj(c) = Nothing
                RecordStore.zk(c) = Nothing
                RecordStore.zl(c) = Nothing
                For b = 0 To 3
                    RecordStore.zm(c, b) = Nothing
                Next
                RecordStore.zo(c) = 0
                RecordStore.zp(c) = 0
                RecordStore.zq(c) = 0
                RecordStore.zr(c) = 0
                RecordStore.zs(c) = 0
                RecordStore.zt(c) = 0
                RecordStore.zu(c) = 0
                RecordStore.zv(c) = False
                For b = 0 To 5
                    RecordStore.zw(c, b) = Nothing
                Next
                RecordStore.zx(c) = 0
                RecordStore.zy(c) = 0
                RecordStore.zz(c) = 0
                RecordStore.aaa(c) = 0
                RecordStore.aab(c) = False
                RecordStore.aac(c) = 0
                RecordStore.aad(c) = 0
                RecordStore.aae(c) = 0
                RecordStore.aaf(c) = 0
                RecordStore.aag(c) = 0
                RecordStore.aah(c) = 0
                RecordStore.aai(c) = 0
                RecordStore.aaj(c) = 0
                For b = 0 To 11
                    RecordStore.aak(c, b) = 0
                    RecordStore.aal(c, b) = 0
                    RecordStore.aam(c, b) = 0
                    RecordStore.aan(c, b) = 0
                Next
                RecordStore.aao(c) = 0
                RecordStore.aap(c) = 0
                RecordStore.aaq(c) = 0L
                RecordStore.aar(c) = 0L
                RecordStore.aas(c) = 0
                RecordStore.aat(c) = 0L
                RecordStore.aau(c) = 0
                RecordStore.aav(c) = 0L
                RecordStore.aaw(c) = Nothing
                RecordStore.aax(c) = False
                RecordStore.aay(c) = Nothing
                RecordStore.aaz(c) = Nothing
                RecordStore.aba(c) = 0L
                RecordStore.abb(c) = 0L
                RecordStore.abg(c) = 0L
                RecordStore.abh(c) = 0L
                RecordStore.abi(c) = 0L
                RecordStore.abj(c) = 0L
                RecordStore.abk(c) = 0L
                RecordStore.abl(c) = 0L
                RecordStore.abm(c) = 0L
                RecordStore.abn(c) = 0L
                RecordStore.abo(c) = 0L
                RecordStore.abp(c) = 0L
                RecordStore.abq(c) = 0L
                RecordStore.abr(c) = 0L
                RecordStore.abs(c) = 0L
                RecordStore.abt(c) = 0L
                RecordStore.abu(c) = 0L
                RecordStore.abv(c) = 0L
                RecordStore.abw(c) = 0
                RecordStore.abx(c) = 0
                RecordStore.aby(c) = 0
                RecordStore.abz(c) = 0
                RecordStore.aca(c) = 0
                RecordStore.acb(c) = 0
                RecordStore.acc(c) = 0
                RecordStore.acd(c) = 0
                RecordStore.ace(c) = 0
                RecordStore.acf(c) = Nothing
                RecordStore.acg(c) = Nothing
                RecordStore.ach(c) = False
                RecordStore.aci(c) = Nothing
                RecordStore.acj(c) = 0
                RecordStore.ack(c) = 0
                RecordStore.acl(c) = 0
                RecordStore.acm(c) = 0
                RecordStore.acn(c) = Nothing
                ' aco, which the mode 2 branch of BuildTitleString checks for codes already used,
                ' is cleared over 501 columns per row.
                For b = 0 To 500
                    RecordStore.aco(c, b) = Nothing
                Next
                RecordStore.acp(c) = Nothing
                RecordStore.acq(c) = 0
                RecordStore.acr(c) = Nothing
                RecordStore.acs(c) = False
                RecordStore.act(c) = False
                RecordStore.acu(c) = 0
                RecordStore.acv(c) = Nothing
                RecordStore.acw(c) = Nothing
            Next
            ' EventArtists, EventTitles and the related date and rating fields over 0..2000. This is the range
            ' FindRowIndex, BuildPeriodLabel and ApplyScoreTotals read.
            For c = 0 To 2000
                RecordStore.adf(c) = 0
                RecordStore.EventTitles(c) = Nothing
                RecordStore.EventOwners(c) = Nothing
                RecordStore.adi(c) = Nothing
                RecordStore.EventGenres(c) = Nothing
                RecordStore.adk(c) = Nothing
                RecordStore.EventArtists(c) = Nothing
                RecordStore.EventPerformerIndexes(c) = 0
                RecordStore.EventPerformerKinds(c) = 0
                For b = 0 To 5
                    RecordStore.ado(c, b) = Nothing
                    RecordStore.adp(c, b) = False
                    RecordStore.adq(c, b) = 0
                Next
                RecordStore.adr(c) = Nothing
                RecordStore.ads(c) = False
                RecordStore.adt(c) = False
                RecordStore.adu(c, 0) = Nothing
                RecordStore.adu(c, 1) = Nothing
                RecordStore.adu(c, 2) = Nothing
                RecordStore.adv(c, 0) = 0
                RecordStore.adv(c, 1) = 0
                RecordStore.adv(c, 2) = 0
                RecordStore.adw(c) = 0
                RecordStore.adx(c) = Nothing
                RecordStore.EventVenueNames(c) = Nothing
                RecordStore.EventManufacturers(c, 0) = Nothing
                RecordStore.EventManufacturers(c, 1) = Nothing
                RecordStore.EventManufacturers(c, 2) = Nothing
                RecordStore.EventManufacturers(c, 3) = Nothing
                For b = 0 To 10
                    RecordStore.EventExpenseNames(c, b) = Nothing
                    RecordStore.EventExpenseValues(c, b) = Nothing
                Next
                RecordStore.EventRates(c) = 0.0
                RecordStore.EventBudgets(c) = 0L
                RecordStore.EventCostA(c) = 0
                RecordStore.EventCostB(c) = 0
                RecordStore.EventCostC(c) = 0
                RecordStore.EventCostD(c) = 0
                RecordStore.EventFeeA(c) = 0L
                RecordStore.EventFeeB(c) = 0L
                RecordStore.EventFeeC(c) = 0L
                RecordStore.EventFeeD(c) = 0L
                RecordStore.EventQualityA(c) = 0
                RecordStore.EventQualityC(c) = 0
                RecordStore.EventQualityB(c) = 0
                RecordStore.aep(c) = 0
                RecordStore.aeq(c) = 0L
                RecordStore.aer(c) = False
                RecordStore.aes(c) = False
                RecordStore.aet(c) = False
                RecordStore.aeu(c) = 0L
                RecordStore.aev(c) = Nothing
                RecordStore.aew(c) = False
                RecordStore.EventTargetA(c) = 0L
                RecordStore.EventTargetB(c) = 0L
                RecordStore.EventTargetC(c) = 0L
                RecordStore.EventTargetD(c) = 0L
                RecordStore.afb(c, 0) = 0
                RecordStore.afb(c, 1) = 0
                RecordStore.afb(c, 2) = 0
                RecordStore.afb(c, 3) = 0
                RecordStore.afc(c, 0) = Nothing
                RecordStore.afc(c, 1) = Nothing
                RecordStore.afc(c, 2) = Nothing
                RecordStore.afc(c, 3) = Nothing
                RecordStore.EventReleaseDates(c) = Nothing
                RecordStore.afe(c) = Nothing
                RecordStore.aff(c) = Nothing
                RecordStore.afg(c) = Nothing
                RecordStore.Chart2Figure(c) = 0L
                RecordStore.Chart1Figure(c) = 0L
                RecordStore.Chart3Figure(c) = 0L
                RecordStore.Chart4Figure(c) = 0L
                RecordStore.afl(c) = 0L
                RecordStore.afm(c) = 0L
                RecordStore.afn(c) = 0L
                RecordStore.afo(c) = 0L
                RecordStore.afp(c) = 0L
                RecordStore.afq(c) = 0L
                RecordStore.afr(c) = 0L
                RecordStore.afs(c) = 0L
                RecordStore.aft(c) = 0L
                RecordStore.afu(c) = 0L
                RecordStore.afv(c) = 0L
                RecordStore.afw(c) = 0L
                RecordStore.afx(c) = False
                RecordStore.afy(c) = 0
                RecordStore.Chart2BestPlacing(c) = 0
                RecordStore.Chart2Placing(c) = 0
                RecordStore.Chart2PreviousPlacing(c) = 0
                RecordStore.Chart2Weeks(c) = 0
                RecordStore.Chart1BestPlacing(c) = 0
                RecordStore.Chart1Placing(c) = 0
                RecordStore.Chart1PreviousPlacing(c) = 0
                RecordStore.Chart1Weeks(c) = 0
                RecordStore.Chart3BestPlacing(c) = 0
                RecordStore.Chart3Placing(c) = 0
                RecordStore.Chart3PreviousPlacing(c) = 0
                RecordStore.Chart3Weeks(c) = 0
                RecordStore.Chart4BestPlacing(c) = 0
                RecordStore.Chart4Placing(c) = 0
                RecordStore.Chart4PreviousPlacing(c) = 0
                RecordStore.Chart4Weeks(c) = 0
                RecordStore.agp(c) = 0L
                RecordStore.agq(c) = 0L
                RecordStore.SongSalesTotal(c) = 0L
                RecordStore.Chart1MajorMilestone(c) = 0
                RecordStore.Chart1MinorMilestone(c) = 0
                RecordStore.Chart2MajorMilestone(c) = 0
                RecordStore.Chart2MinorMilestone(c) = 0
                RecordStore.Chart3MajorMilestone(c) = 0
                RecordStore.Chart3MinorMilestone(c) = 0
                RecordStore.Chart4MajorMilestone(c) = 0
                RecordStore.Chart4MinorMilestone(c) = 0
                RecordStore.aha(c) = False
                RecordStore.ahb(c) = Nothing
                RecordStore.ahc(c) = Nothing
                RecordStore.ahd(c, 0) = Nothing
                RecordStore.ahd(c, 1) = Nothing
                RecordStore.ahd(c, 2) = Nothing
                RecordStore.ahe(c) = Nothing
                RecordStore.ahf(c) = Nothing
                RecordStore.EventSponsorNames(c, 0) = Nothing
                RecordStore.EventSponsorNames(c, 1) = Nothing
                RecordStore.EventSponsorNames(c, 2) = Nothing
                RecordStore.EventSponsorNames(c, 3) = Nothing
                RecordStore.EventExtraCosts(c) = 0L
                RecordStore.EventSponsorTotals(c) = 0L
                RecordStore.ahj(c) = False
                RecordStore.ahk(c) = Nothing
                RecordStore.ahl(c) = 0
            Next
            ' The 0..2000 rows of ahn, aib and ahp are the fixed tables that HasMatchingEntry,
            ' BuildRecordKey and BuildTitleString search before they fall back to OldAlbumRecords.
            ' ahp's 16 columns match the 16 code fields those routines read from text rows.
            For c = 0 To 2000
                RecordStore.ahm(c) = 0
                RecordStore.ahn(c) = Nothing
                RecordStore.aho(c) = Nothing
                For b = 0 To 15
                    RecordStore.ahp(c, b) = Nothing
                    RecordStore.ahq(c, b) = 0
                    RecordStore.ahr(c, b) = 0
                    RecordStore.ahs(c, b) = 0
                Next
                RecordStore.ahz(c) = Nothing
                RecordStore.aia(c) = Nothing
                RecordStore.aib(c) = Nothing
                RecordStore.aic(c) = 0
                RecordStore.aid(c) = 0
                RecordStore.aie(c, 0) = Nothing
                RecordStore.aie(c, 1) = Nothing
                RecordStore.aie(c, 2) = Nothing
                RecordStore.aie(c, 3) = Nothing
                RecordStore.aie(c, 4) = Nothing
                RecordStore.aie(c, 5) = Nothing
                RecordStore.aif(c) = Nothing
                RecordStore.aig(c) = False
                RecordStore.aih(c) = False
                RecordStore.aii(c, 0) = Nothing
                RecordStore.aii(c, 1) = Nothing
                RecordStore.aii(c, 2) = Nothing
                RecordStore.aij(c, 0) = 0
                RecordStore.aij(c, 1) = 0
                RecordStore.aij(c, 2) = 0
                RecordStore.aik(c) = 0L
                RecordStore.ail(c) = Nothing
                RecordStore.aim(c, 0) = Nothing
                RecordStore.aim(c, 1) = Nothing
                RecordStore.aim(c, 2) = Nothing
                RecordStore.aim(c, 3) = Nothing
                RecordStore.ain(c) = Nothing
                RecordStore.aio(c) = Nothing
                For b = 0 To 10
                    RecordStore.aip(c, b) = Nothing
                    RecordStore.aiq(c, b) = Nothing
                Next
                RecordStore.air(c) = 0.0
                RecordStore.ais(c) = 0L
                RecordStore.ait(c) = 0
                RecordStore.aiu(c) = 0
                RecordStore.aiv(c) = 0
                RecordStore.aiw(c) = 0
                RecordStore.aix(c) = 0L
                RecordStore.aiy(c) = 0L
                RecordStore.aiz(c) = 0L
                RecordStore.aja(c) = 0L
                RecordStore.ajb(c) = 0
                RecordStore.ajc(c) = 0
                RecordStore.ajd(c) = 0
                RecordStore.aje(c) = 0
                RecordStore.ajf(c) = False
                RecordStore.ajg(c, 0) = 0
                RecordStore.ajg(c, 1) = 0
                RecordStore.ajg(c, 2) = 0
                RecordStore.ajg(c, 3) = 0
                RecordStore.ajh(c, 0) = Nothing
                RecordStore.ajh(c, 1) = Nothing
                RecordStore.ajh(c, 2) = Nothing
                RecordStore.ajh(c, 3) = Nothing
                RecordStore.aji(c) = 0L
                RecordStore.ajj(c) = 0L
                RecordStore.ajk(c) = 0L
                RecordStore.ajl(c) = 0L
                ' ajm and ajn are the two date columns that BuildPeriodLabel formats and compares
                ' for aib owners.
                RecordStore.ajm(c) = Nothing
                RecordStore.ajn(c) = Nothing
                RecordStore.ajo(c) = Nothing
                RecordStore.ajp(c) = Nothing
                RecordStore.Chart6Figure(c) = 0L
                RecordStore.Chart5Figure(c) = 0L
                RecordStore.Chart7Figure(c) = 0L
                RecordStore.Chart8Figure(c) = 0L
                RecordStore.aju(c) = 0L
                RecordStore.ajv(c) = 0L
                RecordStore.ajw(c) = 0L
                RecordStore.ajx(c) = 0L
                RecordStore.Chart6NetTotal(c) = 0L
                RecordStore.Chart5NetTotal(c) = 0L
                RecordStore.Chart7NetTotal(c) = 0L
                RecordStore.Chart8NetTotal(c) = 0L
                RecordStore.Chart6CutTotal(c) = 0L
                RecordStore.Chart5CutTotal(c) = 0L
                RecordStore.Chart7CutTotal(c) = 0L
                RecordStore.Chart8CutTotal(c) = 0L
                RecordStore.akg(c) = False
                RecordStore.akh(c) = 0
                RecordStore.Chart6BestPlacing(c) = 0
                RecordStore.Chart6Placing(c) = 0
                RecordStore.Chart6PreviousPlacing(c) = 0
                RecordStore.Chart6Weeks(c) = 0
                RecordStore.Chart5BestPlacing(c) = 0
                RecordStore.Chart5Placing(c) = 0
                RecordStore.Chart5PreviousPlacing(c) = 0
                RecordStore.Chart5Weeks(c) = 0
                RecordStore.Chart7BestPlacing(c) = 0
                RecordStore.Chart7Placing(c) = 0
                RecordStore.Chart7PreviousPlacing(c) = 0
                RecordStore.Chart7Weeks(c) = 0
                RecordStore.Chart8BestPlacing(c) = 0
                RecordStore.Chart8Placing(c) = 0
                RecordStore.Chart8PreviousPlacing(c) = 0
                RecordStore.Chart8Weeks(c) = 0
                RecordStore.AlbumDaySales(c) = 0L
                RecordStore.akz(c) = 0L
                RecordStore.AlbumSalesTotal(c) = 0L
                RecordStore.Chart5MajorMilestone(c) = 0
                RecordStore.Chart5MinorMilestone(c) = 0
                RecordStore.Chart6MajorMilestone(c) = 0
                RecordStore.Chart6MinorMilestone(c) = 0
                RecordStore.Chart7MajorMilestone(c) = 0
                RecordStore.Chart7MinorMilestone(c) = 0
                RecordStore.Chart8MajorMilestone(c) = 0
                RecordStore.Chart8MinorMilestone(c) = 0
                RecordStore.alj(c) = False
                RecordStore.alk(c) = Nothing
                RecordStore.all(c) = Nothing
                RecordStore.alm(c, 0) = Nothing
                RecordStore.alm(c, 1) = Nothing
                RecordStore.alm(c, 2) = Nothing
                RecordStore.alm(c, 3) = Nothing
                RecordStore.aln(c) = 0L
                RecordStore.alo(c) = 0L
                RecordStore.alp(c) = 0
                RecordStore.alq(c) = False
            Next
            ' alr and alv over rows 0..200 are the pair that RemoveDuplicateEntries joins into its
            ' key. The amb..amj columns 0..15 are the same 16 columns it clears when it removes a
            ' duplicate.
            For c = 0 To 200
                RecordStore.alr(c) = Nothing
                RecordStore.als(c) = Nothing
                RecordStore.alt(c) = Nothing
                RecordStore.alu(c) = Nothing
                RecordStore.alv(c) = Nothing
                RecordStore.alw(c) = 0
                RecordStore.alx(c) = 0
                RecordStore.aly(c) = 0
                RecordStore.alz(c) = 0
                RecordStore.ama(c) = False
                For b = 0 To 15
                    RecordStore.amb(c, b) = Nothing
                    RecordStore.amc(c, b) = False
                    RecordStore.amd(c, b) = Nothing
                    RecordStore.ame(c, b) = Nothing
                    RecordStore.amf(c, b) = Nothing
                    RecordStore.amg(c, b) = Nothing
                    RecordStore.amh(c, b) = 0
                    RecordStore.ami(c, b) = 0
                    RecordStore.amj(c, b) = 0
                Next
                RecordStore.amk(c) = False
                RecordStore.aml(c) = False
                RecordStore.amm(c) = 0
            Next
            ' DatabaseSongs rows 0..30000, the range RemoveExpiredEntries scans.
            For c = 0 To 30000
                RecordStore.DatabaseSongs(c) = Nothing
            Next
            For c = 0 To 500
                RecordStore.amo(c) = Nothing
                RecordStore.amp(c) = 0
                RecordStore.amq(c) = 0
                RecordStore.amr(c) = 0
                RecordStore.ams(c) = 0
                RecordStore.amt(c) = 0L
                RecordStore.amu(c) = 0
                RecordStore.amv(c) = 0L
                RecordStore.amw(c) = Nothing
                RecordStore.amx(c) = 0
                RecordStore.amy(c) = 0
                RecordStore.amz(c) = 0
                RecordStore.ana(c) = 0
                RecordStore.anb(c) = 0
                RecordStore.anc(c) = Nothing
                RecordStore.ane(c) = Nothing
                RecordStore.anf(c) = Nothing
                RecordStore.ang(c) = Nothing
            Next
            For c = 0 To 270
                RecordStore.anh(c) = 0
                RecordStore.BookedStudioNames(c) = Nothing
                RecordStore.anj(c) = 0
                RecordStore.ank(c) = 0
                RecordStore.anl(c) = 0
                RecordStore.anm(c) = 0
                RecordStore.ann(c) = Nothing
                RecordStore.ano(c) = Nothing
                RecordStore.BookedStudioOwners(c) = Nothing
                RecordStore.anq(c) = 0L
                RecordStore.BookedStudioPrices(c) = 0L
            Next
            ' Rows 0..6000 of ant through anx are the ones PurgeOldEntries ages out by anw. Both
            ' routines must keep the same upper bound.
            For c = 0 To 6000
                RecordStore.ant(c) = 0
                RecordStore.PromotionBookings(c) = Nothing
                RecordStore.anv(c) = Nothing
                RecordStore.anw(c) = Nothing
                RecordStore.anx(c) = 0
            Next
            For c = 0 To 500
                RecordStore.any(c) = 0
                RecordStore.anz(c) = Nothing
                RecordStore.aoa(c) = Nothing
                RecordStore.aob(c) = Nothing
                RecordStore.aoc(c) = 0
                RecordStore.aod(c) = False
                RecordStore.aoe(c) = Nothing
            Next
            For c = 0 To 2000
                RecordStore.aog(c) = 0
                RecordStore.aoh(c) = Nothing
                RecordStore.aoi(c) = Nothing
                RecordStore.aoj(c) = Nothing
                RecordStore.aok(c) = 0L
                RecordStore.aol(c) = 0L
                RecordStore.aom(c) = 0
                RecordStore.HotelDepositPercents(c) = 0
            Next
            For c = 0 To 25
                RecordStore.aoo(c) = 0
                RecordStore.aop(c) = Nothing
                RecordStore.aoq(c) = 0L
                RecordStore.TourCommissionPercents(c) = 0
                RecordStore.aos(c) = 0L
                RecordStore.aot(c) = Nothing
                RecordStore.aou(c) = Nothing
            Next
            For c = 0 To 500
                RecordStore.aov(c) = 0
                RecordStore.aow(c) = Nothing
                RecordStore.aox(c) = 0
                RecordStore.aoy(c) = 0
                RecordStore.aoz(c) = 0
                RecordStore.apa(c) = Nothing
                RecordStore.apb(c) = 0L
                RecordStore.apc(c) = 0
                RecordStore.apd(c) = 0L
                RecordStore.ape(c) = 0
                RecordStore.apf(c) = 0
                RecordStore.apg(c) = 0
                RecordStore.aph(c) = 0
                RecordStore.api(c) = Nothing
                RecordStore.apj(c) = Nothing
                RecordStore.apk(c) = Nothing
                RecordStore.apl(c) = Nothing
            Next
            ' apm and apv over 0..1500 are what PickRandomCode reads. apv's five columns 0..4 are
            ' the five slots that routine tests.
            For c = 0 To 1500
                RecordStore.apm(c) = Nothing
                RecordStore.apn(c) = Nothing
                RecordStore.apo(c) = Nothing
                RecordStore.app(c) = Nothing
                RecordStore.apq(c) = 0
                RecordStore.apr(c) = 0
                RecordStore.aps(c) = 0
                RecordStore.CommissionPercents(c) = 0
                RecordStore.CommissionEarned(c) = 0L
                RecordStore.apv(c, 0) = Nothing
                RecordStore.apv(c, 1) = Nothing
                RecordStore.apv(c, 2) = Nothing
                RecordStore.apv(c, 3) = Nothing
                RecordStore.apv(c, 4) = Nothing
            Next
            For c = 0 To 10
                RecordStore.apw(c) = Nothing
                RecordStore.apx(c) = 0
                RecordStore.apy(c) = 0
                RecordStore.apz(c) = 0
            Next
            For c = 0 To 170
                RecordStore.ManufacturerNames(c) = Nothing
                RecordStore.aqb(c) = 0L
                RecordStore.ManufacturerPriceFactors(c) = Nothing
                RecordStore.ManufacturerCategories(c) = Nothing
                RecordStore.aqe(c) = Nothing
                RecordStore.aqf(c) = Nothing
                RecordStore.ManufacturerOwners(c) = Nothing
            Next
            ' The OldSingleRecords rows here and the OldAlbumRecords rows below are the delimited text rows that
            ' FindRowIndex, HasMatchingEntry, BuildRecordKey and BuildTitleString split and parse.
            For c = 0 To 60000
                RecordStore.OldSingleRecords(c) = Nothing
            Next
            For c = 0 To 35000
                RecordStore.OldAlbumRecords(c) = Nothing
            Next
            For c = 0 To 100
                RecordStore.aqk(c) = Nothing
                RecordStore.aql(c) = 0
                RecordStore.aqm(c) = 0
                RecordStore.ManufacturerOrders(c) = Nothing
                RecordStore.aqo(c) = 0L
                RecordStore.aqp(c) = 0
                RecordStore.aqq(c) = 0
            Next
            For c = 0 To 6000
                RecordStore.TourPractices(c) = Nothing
                RecordStore.ara(c) = Nothing
                RecordStore.arb(c) = 0
            Next
            For c = 0 To 100
                RecordStore.aqr(c) = Nothing
                RecordStore.aqs(c) = Nothing
                RecordStore.aqt(c) = 0L
                RecordStore.aqu(c) = 0L
                RecordStore.aqv(c) = 0.0
                RecordStore.aqw(c) = 0.0
                For b = 0 To 3
                    RecordStore.aqx(c, b) = False
                Next
                RecordStore.aqy(c) = False
            Next
            ' Rows 0..1000 of the arc..atm block are cleared in one pass; as with every loop here,
            ' each array must hold at least 1001 elements.
            For c = 0 To 1000
                RecordStore.arc(c) = 0
                RecordStore.RetiredArtistFirstNames(c) = Nothing
                RecordStore.are(c) = Nothing
                RecordStore.arf(c) = Nothing
                RecordStore.arg(c) = Nothing
                RecordStore.arh(c) = Nothing
                RecordStore.ari(c) = Nothing
                RecordStore.arj(c) = Nothing
                RecordStore.RetiredArtistGenres(c) = Nothing
                RecordStore.arl(c) = False
                RecordStore.arm(c) = Nothing
                RecordStore.arn(c) = Nothing
                RecordStore.RetiredArtistStatus(c) = 0
                RecordStore.arp(c) = 0
                RecordStore.arq(c) = 0
                RecordStore.arr(c) = 0
                RecordStore.ars(c) = 0
                RecordStore.art(c) = 0
                RecordStore.aru(c) = 0
                RecordStore.arv(c) = 0
                RecordStore.arw(c) = False
                RecordStore.arx(c) = 0
                RecordStore.ary(c) = 0
                RecordStore.arz(c) = 0
                RecordStore.asa(c) = 0
                RecordStore.asb(c) = 0
                RecordStore.asc(c) = 0
                RecordStore.asd(c) = 0
                RecordStore.ase(c) = 0
                RecordStore.asf(c) = Nothing
                RecordStore.asg(c) = False
                RecordStore.ash(c) = Nothing
                RecordStore.asi(c) = 0
                RecordStore.asj(c) = 0
                RecordStore.ask(c) = 0
                RecordStore.asl(c) = 0
                RecordStore.asm(c) = 0
                RecordStore.asn(c) = 0
                RecordStore.aso(c) = 0
                RecordStore.asp(c) = 0
                RecordStore.asq(c) = 0
                RecordStore.asr(c) = 0
                RecordStore.ass(c) = 0
                RecordStore.ast(c) = 0
                RecordStore.asu(c) = 0
                RecordStore.asv(c) = 0L
                RecordStore.asw(c) = 0L
                RecordStore.asx(c) = 0L
                RecordStore.asy(c) = 0L
                RecordStore.asz(c) = 0L
                RecordStore.ata(c) = 0L
                RecordStore.atb(c) = 0L
                RecordStore.atc(c) = 0L
                RecordStore.atd(c) = 0L
                RecordStore.ate(c) = 0L
                RecordStore.atf(c) = 0L
                RecordStore.atg(c) = 0L
                RecordStore.ath(c) = 0L
                RecordStore.ati(c) = 0L
                RecordStore.atj(c) = 0L
                RecordStore.atk(c) = 0L
                RecordStore.atl(c) = 0L
                RecordStore.atm(c) = Nothing
            Next
            For c = 0 To 250
                RecordStore.atn(c) = 0
                RecordStore.RetiredBandNames(c) = Nothing
                RecordStore.atp(c) = Nothing
                RecordStore.atq(c) = 0
                RecordStore.atr(c) = Nothing
                RecordStore.ats(c) = Nothing
                RecordStore.att(c, 0) = Nothing
                RecordStore.att(c, 1) = Nothing
                RecordStore.att(c, 2) = Nothing
                RecordStore.att(c, 3) = Nothing
                RecordStore.atu(c) = 0
                RecordStore.atv(c) = 0
                RecordStore.atw(c) = 0
                RecordStore.atx(c) = 0
                RecordStore.aty(c) = 0
                RecordStore.atz(c) = 0
                RecordStore.aua(c) = 0
                RecordStore.aub(c) = 0
                RecordStore.auc(c) = 0
                RecordStore.aud(c) = 0
                RecordStore.aue(c) = 0
                RecordStore.auf(c) = 0
                RecordStore.aug(c) = 0
                RecordStore.auh(c) = 0
                RecordStore.aui(c) = 0
                RecordStore.auj(c) = 0
                RecordStore.auk(c) = 0L
                RecordStore.aul(c) = Nothing
                RecordStore.aum(c) = 0
                RecordStore.aun(c) = 0
                RecordStore.auo(c) = 0
                RecordStore.aup(c) = 0
                RecordStore.auq(c) = 0L
                RecordStore.aur(c) = 0L
                RecordStore.aus(c) = 0L
                RecordStore.aut(c) = 0L
                RecordStore.auu(c) = 0L
                RecordStore.auv(c) = 0L
                RecordStore.auw(c) = 0L
                RecordStore.aux(c) = 0L
                RecordStore.auy(c) = 0L
                RecordStore.auz(c) = 0L
                RecordStore.ava(c) = 0L
                RecordStore.avb(c) = 0L
                RecordStore.avc(c) = 0L
                RecordStore.avd(c) = 0L
                RecordStore.ave(c) = 0L
                RecordStore.avf(c) = 0L
                RecordStore.avg(c) = 0L
                RecordStore.avh(c) = 0
                RecordStore.avi(c) = 0
                RecordStore.avj(c) = 0
                RecordStore.avk(c) = 0
                RecordStore.avl(c) = 0
                RecordStore.avm(c) = 0
                RecordStore.avn(c) = 0
                RecordStore.avo(c) = 0
                RecordStore.avp(c) = 0
                RecordStore.avq(c) = False
                RecordStore.avr(c) = Nothing
                RecordStore.avs(c) = 0
                RecordStore.avt(c) = 0
                RecordStore.avu(c) = 0
                RecordStore.avv(c) = 0
                RecordStore.avw(c) = Nothing
            Next
            For c = 0 To 300
                RecordStore.avx(c) = Nothing
                RecordStore.avy(c) = Nothing
                RecordStore.avz(c) = Nothing
                RecordStore.awa(c) = Nothing
                RecordStore.awb(c) = 0
                RecordStore.awc(c) = 0
                RecordStore.awd(c) = 0
                RecordStore.awe(c) = 0
                RecordStore.awf(c) = 0
                RecordStore.awg(c) = 0
                RecordStore.awi(c) = 0
                RecordStore.awj(c) = 0
                RecordStore.awk(c) = 0
                RecordStore.awl(c) = 0
                RecordStore.awm(c) = Nothing
                RecordStore.awn(c) = 0L
                RecordStore.awo(c) = Nothing
                RecordStore.awh(c) = 0
            Next
            ' LegacyRecordTables is cleared in three blocks with their own ranges: rows 0..20,
            ' rows 0..100, and rows 0..1000 with ten columns each.
            For c = 0 To 20
                LegacyRecordTables.Titles(c) = Nothing
                LegacyRecordTables.Stamps(c) = Nothing
                LegacyRecordTables.Codes(c) = Nothing
                LegacyRecordTables.Levels(c) = 0
                For b = 0 To 9
                    LegacyRecordTables.Scores(c, b) = 0
                Next
                LegacyRecordTables.Flags(c) = False
                LegacyRecordTables.Labels(c) = Nothing
            Next
            For c = 0 To 100
                LegacyRecordTables.ItemNames(c) = Nothing
                LegacyRecordTables.ItemCounts(c) = 0
                LegacyRecordTables.ItemCodes(c) = Nothing
                LegacyRecordTables.ItemLabels(c) = Nothing
                LegacyRecordTables.ItemLevels(c) = 0
                LegacyRecordTables.ItemTags(c) = Nothing
                LegacyRecordTables.ItemNotes(c) = Nothing
            Next
            For c = 0 To 1000
                LegacyRecordTables.RecordNames(c) = Nothing
                LegacyRecordTables.RecordSizes(c) = 0
                For b = 0 To 9
                    LegacyRecordTables.RecordCells(c, b) = Nothing
                    LegacyRecordTables.RecordValues(c, b) = Nothing
                    LegacyRecordTables.RecordKeys(c, b) = Nothing
                    LegacyRecordTables.RecordSlots(c, b) = Nothing
                    LegacyRecordTables.RecordDetails(c, b) = Nothing
                    LegacyRecordTables.RecordExtras(c, b) = Nothing
                    LegacyRecordTables.RecordMarks(c, b) = Nothing
                    LegacyRecordTables.RecordLinks(c, b) = Nothing
                    LegacyRecordTables.RecordAliases(c, b) = Nothing
                    LegacyRecordTables.RecordOwners(c, b) = Nothing
                    LegacyRecordTables.RecordRefs(c, b) = Nothing
                    LegacyRecordTables.RecordTexts(c, b) = Nothing
                    LegacyRecordTables.RecordBlobs(c, b) = Nothing
                Next
            Next
            ' QueueTables is cleared in three steps: rows 0..2500, then TaskNames and TaskDetails
            ' over 0..2000, then the PendingCount scalar and JobNames..JobCounts over 0..1700.
            For c = 0 To 2500
                QueueTables.QueueIds(c) = 0
                QueueTables.QueueNames(c) = Nothing
                QueueTables.QueueStamps(c) = 0L
                QueueTables.QueuePriorities(c) = 0
                QueueTables.QueueOwners(c) = Nothing
                QueueTables.QueueSizes(c) = 0L
                QueueTables.QueueRetries(c) = 0
                QueueTables.QueueDeadlines(c) = 0L
                QueueTables.QueueStates(c) = 0
                QueueTables.QueueWeights(c) = 0
                QueueTables.QueueOffsets(c) = 0L
                QueueTables.QueueTimes(c) = Nothing
                QueueTables.QueueTicks(c) = 0L
                QueueTables.QueueKinds(c) = Nothing
            Next
            For c = 0 To 2000
                QueueTables.TaskNames(c) = Nothing
                QueueTables.TaskDetails(c) = Nothing
            Next
            QueueTables.PendingCount = 0
            For c = 0 To 1700
                QueueTables.JobNames(c) = Nothing
                QueueTables.JobLevels(c) = 0
                QueueTables.JobCounts(c) = 0
            Next
            ' UserNames through UserRanks use rows 0..20, while UserBios through UserTags use rows
            ' 0..1000.
            For c = 0 To 20
                UserTables.UserNames(c) = Nothing
                UserTables.UserCreated(c) = Nothing
                UserTables.UserLevels(c) = 0
                UserTables.UserEmails(c) = Nothing
                UserTables.UserPhones(c) = Nothing
                UserTables.UserGroups(c) = 0
                UserTables.UserStates(c) = 0
                UserTables.UserRanks(c) = 0
            Next
            For c = 0 To 1000
                UserTables.UserBios(c) = Nothing
                UserTables.UserAvatars(c) = Nothing
                UserTables.UserTokens(c) = Nothing
                UserTables.UserCounts(c) = 0
                UserTables.UserPrefs(c) = Nothing
                UserTables.UserTags(c) = Nothing
            Next
            For c = 0 To 3
                BatchProcessor.QualityWeights(c) = 0L
                BatchProcessor.PriceWeights(c) = 0L
                BatchProcessor.DemandWeights(c) = 0L
                BatchProcessor.SlotFourTotals(c) = 0L
                BatchProcessor.RiskWeights(c) = 0L
            Next
            For c = 0 To 5
                BatchProcessor.ContributionWeights(c) = 0L
            Next
            ' BatchProcessor units 0..40. AccountCodes here is the column that RecordSiteVisit
            ' matches on, and UnitDeaths through UnitBestScore are the counters it increments.
            For c = 0 To 40
                BatchProcessor.AccountCodes(c) = Nothing
                BatchProcessor.PrimaryNames(c) = Nothing
                BatchProcessor.AccountTypes(c) = Nothing
                BatchProcessor.TertiaryNames(c) = Nothing
                BatchProcessor.UnitDates(c) = Nothing
                BatchProcessor.CurrentNames(c) = Nothing
                BatchProcessor.AlternateNames(c) = Nothing
                BatchProcessor.CreditRatings(c) = 0
                BatchProcessor.IncomeRatings(c) = 0
                BatchProcessor.ExpenseRatings(c) = 0
                BatchProcessor.Agility(c) = 0
                For b = 0 To 11
                    BatchProcessor.UnitSkillLevels(c, b) = 0
                    BatchProcessor.UnitSkillExperience(c, b) = 0
                    BatchProcessor.UnitSkillRanks(c, b) = 0
                    BatchProcessor.UnitSkillFlags(c, b) = 0
                Next
                BatchProcessor.UnitTitles(c) = Nothing
                BatchProcessor.UnitCosts(c) = 0
                BatchProcessor.UnitHealth(c) = 0L
                BatchProcessor.UnitMaxHealth(c) = 0L
                BatchProcessor.UnitAttack(c) = 0L
                BatchProcessor.UnitDefense(c) = 0L
                BatchProcessor.UnitSpeed(c) = 0L
                BatchProcessor.UnitMagic(c) = 0L
                BatchProcessor.UnitLuck(c) = 0L
                BatchProcessor.UnitGold(c) = 0L
                BatchProcessor.UnitKills(c) = 0L
                BatchProcessor.UnitDeaths(c) = 0L
                BatchProcessor.UnitWins(c) = 0L
                BatchProcessor.UnitLosses(c) = 0L
                BatchProcessor.UnitDraws(c) = 0L
                BatchProcessor.UnitTurnsPlayed(c) = 0L
                BatchProcessor.UnitGamesPlayed(c) = 0L
                BatchProcessor.UnitBestScore(c) = 0L
                BatchProcessor.BalanceTotals(c) = 0L
                For b = 0 To 2
                    BatchProcessor.History01(c, b) = 0L
                    BatchProcessor.DebitTotals(c, b) = 0L
                    BatchProcessor.CreditTotals(c, b) = 0L
                    BatchProcessor.History04(c, b) = 0L
                    BatchProcessor.DeferredDebits(c, b) = 0L
                    BatchProcessor.DeferredCredits(c, b) = 0L
                    BatchProcessor.AdjustedDebits(c, b) = 0L
                    BatchProcessor.AdjustedCredits(c, b) = 0L
                    BatchProcessor.History09(c, b) = 0L
                    BatchProcessor.History10(c, b) = 0L
                    BatchProcessor.History11(c, b) = 0L
                    BatchProcessor.ClearingDebits(c, b) = 0L
                    BatchProcessor.History12(c, b) = 0L
                    BatchProcessor.ClearingCredits(c, b) = 0L
                    BatchProcessor.History17(c, b) = 0L
                    BatchProcessor.History18(c, b) = 0L
                    BatchProcessor.AccruedDebits(c, b) = 0L
                    BatchProcessor.AccruedCreditsFirst(c, b) = 0L
                    BatchProcessor.AccruedCreditsSecond(c, b) = 0L
                    BatchProcessor.History22(c, b) = 0L
                    BatchProcessor.History23(c, b) = 0L
                    BatchProcessor.ChargebackDebits(c, b) = 0L
                    BatchProcessor.DepreciationLedger(c, b) = 0L
                    BatchProcessor.History26(c, b) = 0L
                    BatchProcessor.History27(c, b) = 0L
                    BatchProcessor.ExpenseDebits(c, b) = 0L
                    BatchProcessor.GrandTotals(c, b) = 0L
                    BatchProcessor.CostLedger(c, b) = 0L
                Next
                BatchProcessor.UnitTags(c) = Nothing
                BatchProcessor.UnitMeta1(c) = 0
                BatchProcessor.StaffLevels(c) = 0
                BatchProcessor.MachineLevels(c) = 0
                BatchProcessor.StorageLevels(c) = 0
                BatchProcessor.MarketingLevels(c) = 0
                BatchProcessor.ResearchLevels(c) = 0
                BatchProcessor.ExpansionLevels(c) = 0
                BatchProcessor.BaseValues(c) = 0L
                For b = 0 To 3
                    BatchProcessor.CategoryScoresA(c, b) = 0
                    BatchProcessor.CategoryScoresB(c, b) = 0
                    BatchProcessor.CategoryScoresC(c, b) = 0
                    BatchProcessor.CategoryScoresD(c, b) = 0
                    BatchProcessor.CategoryScoresE(c, b) = 0
                Next
                BatchProcessor.UnitNotes1(c) = Nothing
                BatchProcessor.UnitNotes2(c) = Nothing
                BatchProcessor.UnitNotes3(c) = Nothing
                BatchProcessor.UnitNotes4(c) = Nothing
                BatchProcessor.UnitNotes5(c) = Nothing
                BatchProcessor.UnitNotes6(c) = Nothing
                BatchProcessor.Incomes(c) = 0L
                BatchProcessor.Bonuses(c) = 0L
                BatchProcessor.DemandTotals(c) = 0L
                BatchProcessor.Interests(c) = 0L
                BatchProcessor.Expenses(c) = 0L
                BatchProcessor.UnitIsActive(c) = False
                BatchProcessor.UnitSlot1(c) = 0
                ' LogLines has 501 columns for each of the 41 units.
                For b = 0 To 500
                    BatchProcessor.LogLines(c, b) = Nothing
                Next
                ' These four scalars are inside the unit loop, so they are set to 0 on each of its
                ' 41 passes, with the same end state as setting them once.
                BatchProcessor.FirstPercent = 0
                BatchProcessor.RoundNumber = 0
                BatchProcessor.ThirdPercent = 0
                BatchProcessor.FourthPercent = 0
            Next
            ' ChoiceLabel1..4 and their counts, stamps and weights use rows 0..3.
            For c = 0 To 3
                BatchProcessor.ChoiceLabel1(c) = Nothing
                BatchProcessor.ChoiceLabel2(c) = Nothing
                BatchProcessor.ChoiceLabel3(c) = Nothing
                BatchProcessor.ChoiceLabel4(c) = Nothing
                BatchProcessor.ChoiceCount(c) = 0
                BatchProcessor.ChoiceStamp(c) = 0L
                BatchProcessor.ChoiceWeight1(c) = 0
                BatchProcessor.ChoiceWeight2(c) = 0
                BatchProcessor.ChoiceWeight3(c) = 0
            Next
            For c = 0 To 20
                BatchProcessor.LabelTable(c) = Nothing
            Next
            For c = 0 To 250
                BatchProcessor.GeneratedNames(c) = Nothing
                BatchProcessor.ItemDates(c) = Nothing
                BatchProcessor.ItemCodes(c) = Nothing
                BatchProcessor.ItemDescriptions(c) = Nothing
                BatchProcessor.BaseScores(c) = 0
                BatchProcessor.ItemStock(c) = 0
                BatchProcessor.ItemLevels(c) = 0
                BatchProcessor.ItemFlags(c) = 0
                BatchProcessor.ItemRanks(c) = 0
                BatchProcessor.Claims(c) = Nothing
                BatchProcessor.ItemSlots(c) = 0
                BatchProcessor.ItemCharges(c) = 0
            Next
            ' SlotScheduler's current slots cover rows 0..1000, with 20 schedule columns and 5
            ' period columns each. The History arrays below have the same layout over rows 0..500.
            For c = 0 To 1000
                SlotScheduler.SlotNames(c) = Nothing
                SlotScheduler.SlotStatuses(c) = Nothing
                SlotScheduler.SlotLevels(c) = 0
                SlotScheduler.SlotDueDates(c) = Nothing
                SlotScheduler.SlotEndDates(c) = Nothing
                For b = 0 To 19
                    SlotScheduler.SlotSchedule(c, b) = Nothing
                    SlotScheduler.SlotTiers(c, b) = Nothing
                    SlotScheduler.SlotGroups(c, b) = Nothing
                    SlotScheduler.SlotProductCodes(c, b) = Nothing
                    SlotScheduler.SlotScoreTexts(c, b) = Nothing
                    SlotScheduler.SlotPayouts(c, b) = 0L
                    SlotScheduler.SlotBonuses(c, b) = 0L
                Next
                SlotScheduler.SlotPeakTotals(c) = 0L
                SlotScheduler.SlotPeakLimits(c) = 0L
                SlotScheduler.SlotRunningTotals(c) = 0L
                SlotScheduler.SlotCodes(c) = Nothing
                SlotScheduler.SlotTargets(c) = 0L
                SlotScheduler.SlotCarryOvers(c) = 0L
                SlotScheduler.SlotLimits(c) = 0L
                SlotScheduler.SlotOwners(c) = Nothing
                SlotScheduler.SlotClosed(c) = False
                SlotScheduler.SlotLabels(c) = Nothing
                SlotScheduler.SlotFinished(c) = False
                SlotScheduler.SlotRuleIndexes(c) = 0
                SlotScheduler.SlotShares(c) = 0L
                SlotScheduler.SlotNotes(c) = Nothing
                SlotScheduler.SlotFees(c) = 0L
                SlotScheduler.SlotMemos(c) = Nothing
                SlotScheduler.SlotCommissions(c) = 0L
                SlotScheduler.SlotExtras(c) = Nothing
                SlotScheduler.SlotBonusCaps(c) = 0L
                SlotScheduler.SlotHasCap(c) = False
                SlotScheduler.SlotIsPaid(c) = False
                SlotScheduler.SlotIsLocked(c) = False
                SlotScheduler.SlotPeriodNames(c, 0) = Nothing
                SlotScheduler.SlotPeriodNames(c, 1) = Nothing
                SlotScheduler.SlotPeriodNames(c, 2) = Nothing
                SlotScheduler.SlotPeriodNames(c, 3) = Nothing
                SlotScheduler.SlotPeriodNames(c, 4) = Nothing
                SlotScheduler.SlotPeriodAmounts(c, 0) = 0L
                SlotScheduler.SlotPeriodAmounts(c, 1) = 0L
                SlotScheduler.SlotPeriodAmounts(c, 2) = 0L
                SlotScheduler.SlotPeriodAmounts(c, 3) = 0L
                SlotScheduler.SlotPeriodAmounts(c, 4) = 0L
            Next
            For c = 0 To 500
                SlotScheduler.HistoryKeys(c) = Nothing
                SlotScheduler.HistoryStatuses(c) = Nothing
                SlotScheduler.HistoryLevels(c) = 0
                For b = 0 To 19
                    SlotScheduler.HistorySchedule(c, b) = Nothing
                    SlotScheduler.HistoryTiers(c, b) = Nothing
                    SlotScheduler.HistoryGroups(c, b) = Nothing
                    SlotScheduler.HistoryProductCodes(c, b) = Nothing
                    SlotScheduler.HistoryScoreTexts(c, b) = Nothing
                    SlotScheduler.HistoryPayouts(c, b) = 0L
                    SlotScheduler.HistoryBonuses(c, b) = 0L
                Next
                SlotScheduler.HistoryEndDates(c) = Nothing
                SlotScheduler.HistoryPeakTotals(c) = 0L
                SlotScheduler.HistoryPeakLimits(c) = 0L
                SlotScheduler.HistoryRunningTotals(c) = 0L
                SlotScheduler.HistoryCodes(c) = Nothing
                SlotScheduler.HistoryTargets(c) = 0L
                SlotScheduler.HistoryCarryOvers(c) = 0L
                SlotScheduler.HistoryLimits(c) = 0L
                SlotScheduler.HistoryOwners(c) = Nothing
                SlotScheduler.HistoryClosed(c) = False
                SlotScheduler.HistoryLabels(c) = Nothing
                SlotScheduler.HistoryRuleIndexes(c) = 0
                SlotScheduler.HistoryShares(c) = 0L
                SlotScheduler.HistoryNotes(c) = Nothing
                SlotScheduler.HistoryFees(c) = 0L
                SlotScheduler.HistoryMemos(c) = Nothing
                SlotScheduler.HistoryCommissions(c) = 0L
                SlotScheduler.HistoryExtras(c) = Nothing
                SlotScheduler.HistoryBonusCaps(c) = 0L
                SlotScheduler.HistoryHasCap(c) = False
                SlotScheduler.HistoryIsPaid(c) = False
                SlotScheduler.HistoryIsLocked(c) = False
                SlotScheduler.HistoryPeriodNames(c, 0) = Nothing
                SlotScheduler.HistoryPeriodNames(c, 1) = Nothing
                SlotScheduler.HistoryPeriodNames(c, 2) = Nothing
                SlotScheduler.HistoryPeriodNames(c, 3) = Nothing
                SlotScheduler.HistoryPeriodNames(c, 4) = Nothing
                SlotScheduler.HistoryPeriodAmounts(c, 0) = 0L
                SlotScheduler.HistoryPeriodAmounts(c, 1) = 0L
                SlotScheduler.HistoryPeriodAmounts(c, 2) = 0L
                SlotScheduler.HistoryPeriodAmounts(c, 3) = 0L
                SlotScheduler.HistoryPeriodAmounts(c, 4) = 0L
            Next
            For c = 0 To 500
                SlotScheduler.QueueSlots(c) = 0
                SlotScheduler.QueueRuleIndexes(c) = 0
                SlotScheduler.QueueShares(c) = 0
                SlotScheduler.QueueDates(c) = Nothing
                SlotScheduler.QueueKeys(c) = Nothing
                SlotScheduler.QueueAmounts(c) = 0L
                SlotScheduler.QueueLabels(c) = Nothing
            Next
            For c = 0 To 500
                SlotScheduler.RecentKeys(c) = Nothing
                SlotScheduler.RecentLevels(c) = 0
                SlotScheduler.RecentLabels(c) = Nothing
            Next
            For c = 0 To 1000
                UserTables.UserBios(c) = Nothing
                UserTables.UserAvatars(c) = Nothing
                UserTables.UserTokens(c) = Nothing
                UserTables.UserCounts(c) = 0
                UserTables.UserPrefs(c) = Nothing
                UserTables.UserTags(c) = Nothing
            Next
            For c = 0 To 500
                SlotScheduler.RecentKeys(c) = Nothing
                SlotScheduler.RecentLevels(c) = 0
                SlotScheduler.RecentLabels(c) = Nothing
            Next
            For c = 0 To 3
                BatchProcessor.QualityWeights(c) = 0L
                BatchProcessor.PriceWeights(c) = 0L
                BatchProcessor.DemandWeights(c) = 0L
                BatchProcessor.SlotFourTotals(c) = 0L
                BatchProcessor.RiskWeights(c) = 0L
            Next
            For c = 0 To 5
                BatchProcessor.ContributionWeights(c) = 0L
            Next
            ' RecordBuilder uses categories 0..9 with 31 columns each.
            For c = 0 To 9
                RecordBuilder.Categories(c) = Nothing
                For b = 0 To 30
                    RecordBuilder.Labels(c, b) = Nothing
                    RecordBuilder.Codes(c, b) = Nothing
                    RecordBuilder.Notes(c, b) = Nothing
                Next
            Next
            ' awt through axm over rows 0..250 form the last block, so it is skipped whenever any
            ' earlier step fails.
            For c = 0 To 250
                RecordStore.awt(c) = Nothing
                RecordStore.awu(c) = Nothing
                RecordStore.awv(c) = Nothing
                RecordStore.aww(c) = Nothing
                RecordStore.awx(c) = Nothing
                RecordStore.awy(c, 0) = Nothing
                RecordStore.awy(c, 1) = Nothing
                RecordStore.awy(c, 2) = Nothing
                RecordStore.awy(c, 3) = Nothing
                RecordStore.awy(c, 4) = Nothing
                RecordStore.awy(c, 5) = Nothing
                RecordStore.awz(c) = Nothing
                RecordStore.axa(c) = Nothing
                RecordStore.axb(c) = Nothing
                RecordStore.axc(c) = 0
                RecordStore.axd(c) = Nothing
                RecordStore.axe(c) = Nothing
                RecordStore.axf(c) = 0L
                RecordStore.axg(c) = 0L
                RecordStore.axh(c) = False
                RecordStore.axi(c) = 0
                RecordStore.axj(c) = 0
                RecordStore.axk(c) = 0
                RecordStore.axl(c) = 0
                RecordStore.axm(c) = 0
            Next
        Catch ex As Exception
            ' The log prefix is the same one LoadLabelTables' handler uses, so only the stack
            ' trace in ex.ToString tells the two apart.
            Call WriteErrorLog(StringDecoder.GetString(1203340617) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            c = 0
            b = 0
            a = 0
        End Try
    End Sub
    ''' <summary>
    ''' Draws random names from HostNameTables.HostNames(0..9988) until one is free for the owner of
    ''' row vx_Row. A free name is not among that owner's ahp codes and not among the codes in that
    ''' owner's OldAlbumRecords rows; in mode 1 it must also be absent from vx_Exclusions. Mode 1 takes the
    ''' owner from ud/ue at vx_Row, and mode 2 from zf(vx_Row) and ignores vx_Exclusions. Any other
    ''' mode returns an empty string.
    ''' </summary>
    Function BuildRecordKey(ByVal vx_Mode As Integer, ByVal vx_Row As Integer, ByVal vx_Exclusions As String) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Result As String
        Dim vx_Done, vx_Free As Boolean
        Dim a As Integer = 0
        Dim vx_Pick As Integer
        Dim b As Integer = 0
        vx_Pick = 0
        vx_Done = False
        vx_Free = False
        Dim vx_Name As String = String.Empty
        Dim vx_Parts As String()

        Try
            Dim vx_Excluded As String()
            Dim vx_Chars As Char()
            ' Mode 1 tests each drawn name against three sources in turn and stops at the first
            ' that rejects it: the ahp table, then the OldAlbumRecords rows, then the exclusion
            ' list.
            If vx_Mode = 1 Then
                ' There is no attempt limit; the loop ends only when a free name is drawn. If
                ' every one of the 9989 names is taken for this owner, it never returns. Each
                ' attempt rescans up to 2001 ahp rows and 35001 OldAlbumRecords rows.
                Do While Not vx_Done
                    vx_Pick = 0
                    ' RandomBetween(0, 9988) includes 9988, so every index of HostNames from 0 to
                    ' 9988 can be drawn. Nothing remembers earlier tries, so a rejected name can
                    ' be drawn again.
                    vx_Pick = CInt(RandomBetween(0, 9988))
                    vx_Name = HostNameTables.HostNames(vx_Pick)
                    vx_Free = True
                    For a = 0 To 2000
                        ' All 2001 rows are scanned even after a hit, because Exit For leaves only
                        ' the inner slot loop. A name is rejected if it appears in any row owned
                        ' by this owner.
                        If RecordStore.aib(a) = RecordStore.ud(vx_Row) & StringDecoder.GetString(1203339491) & RecordStore.ue(vx_Row) Then
                            For b = 0 To 15
                                If RecordStore.ahp(a, b) = vx_Name Then
                                    vx_Free = False
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    ' The text rows are parsed only when the fixed table did not already reject
                    ' the name, which avoids splitting up to 35001 rows for those names.
                    If vx_Free Then
                        For a = 0 To 35000
                            If Not RecordStore.OldAlbumRecords(a) = String.Empty Then
                                vx_Chars = {"#"c}
                                vx_Parts = RecordStore.OldAlbumRecords(a).Split(vx_Chars)
                                ' As in HasMatchingEntry, field 2 must be non-empty and field 138
                                ' must equal the owner key. A filled row shorter than 139 fields
                                ' throws out of the function, because this Try has no Catch.
                                If Not (vx_Parts(2) = String.Empty) And vx_Parts(138) = RecordStore.ud(vx_Row) & StringDecoder.GetString(1203339491) & RecordStore.ue(vx_Row) Then
                                    ' Fields 6..36 step 2 are the 16 codes. Unlike
                                    ' HasMatchingEntry, empty fields are compared here as well.
                                    For b = 6 To 36 Step 2
                                        If vx_Parts(b) = vx_Name Then
                                            vx_Free = False
                                            Exit For
                                        End If
                                    Next
                                End If
                                vx_Parts = Nothing
                            End If
                        Next
                    End If
                    If vx_Free Then
                        vx_Chars = {"?"c}
                        ' vx_Exclusions is split on '?' and only the parts at even positions 0, 2,
                        ' 4, ... are compared: with A?x?B the names A and B are excluded, but x is
                        ' not. In mode 1, vx_Exclusions must not be Nothing, or Split throws once
                        ' a name gets past the two table checks.
                        vx_Excluded = vx_Exclusions.Split(vx_Chars)
                        For b = 0 To vx_Excluded.Length - 1 Step 2
                            If Not vx_Excluded(b) = String.Empty Then
                                If vx_Excluded(b) = vx_Name Then
                                    vx_Free = False
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If vx_Free Then
                        vx_Done = True
                    Else
                        vx_Name = String.Empty
                    End If
                Loop
            ElseIf vx_Mode = 2 Then
                ' Mode 2 repeats the loop with zf(vx_Row) as the owner and no exclusion list, so
                ' vx_Exclusions may be Nothing in this mode.
                Do While Not vx_Done
                    vx_Pick = 0
                    vx_Pick = CInt(RandomBetween(0, 9988))
                    vx_Name = HostNameTables.HostNames(vx_Pick)
                    vx_Free = True
                    For a = 0 To 2000
                        If RecordStore.aib(a) = RecordStore.zf(vx_Row) Then
                            For b = 0 To 15
                                If RecordStore.ahp(a, b) = vx_Name Then
                                    vx_Free = False
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    If vx_Free Then
                        For a = 0 To 35000
                            If Not RecordStore.OldAlbumRecords(a) = String.Empty Then
                                vx_Chars = {"#"c}
                                vx_Parts = RecordStore.OldAlbumRecords(a).Split(vx_Chars)
                                If Not (vx_Parts(2) = String.Empty) And vx_Parts(138) = RecordStore.zf(vx_Row) Then
                                    For b = 6 To 36 Step 2
                                        If vx_Parts(b) = vx_Name Then
                                            vx_Free = False
                                            Exit For
                                        End If
                                    Next
                                End If
                                vx_Parts = Nothing
                            End If
                        Next
                    End If
                    If vx_Free Then
                        vx_Done = True
                    Else
                        vx_Name = String.Empty
                    End If
                Loop
            End If
            ' For a mode other than 1 or 2, neither loop runs and vx_Name is still the empty
            ' string it started with.
            vx_Result = vx_Name
        Finally
            a = 0
            b = 0
            vx_Pick = 0
            vx_Done = False
            vx_Free = False
            vx_Name = Nothing
            vx_Parts = Nothing
        End Try
        ' vx_Result is assigned inside the Try, so a failed split or index leaves the function
        ' before this Return. Clearing vx_Name in Finally does not affect vx_Result.
        Return vx_Result
    End Function
    ''' <summary>
    ''' Picks one code for the owner of row vx_Row and returns it with its stored values as one
    ''' string of 12 fields joined by a fixed separator. Mode 1 uses the ud/ue owner and the type
    ''' ya(vx_Row), draws until it finds a code not yet in yb(vx_Row, 0..500), and records that code
    ''' there. Mode 2 uses zf(vx_Row) and acn(vx_Row) and checks aco(vx_Row, 0..500), but it records
    ''' nothing.
    ''' </summary>
    Function BuildTitleString(ByVal vx_Mode As Integer, ByVal vx_Row As Integer) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Numbers() As Integer
        Dim vx_Dates() As DateTime
        Dim vx_Done As Boolean = False
        vx_Numbers = New Integer(20) {}
        vx_Dates = New DateTime(20) {}
        Dim vx_Found As Boolean
        Dim a, c As Integer
        ' The candidate arrays have 16 slots, 0..15, one for each ahp column and one for each code
        ' field of a text row.
        Dim vx_Codes(15) As String
        Dim vx_ExtraT() As String
        Dim vx_ValueS(), vx_ValueR() As Integer
        Dim vx_ValueQ(15) As Integer
        vx_ValueS = New Integer(15) {}
        vx_ValueR = New Integer(15) {}
        Dim vx_ExtraU() As String
        Dim vx_Info0(15) As String
        Dim vx_Info1(15) As String
        Dim vx_Info2(15) As String
        Dim vx_Info3(15) As String
        Dim vx_Info4(15) As String
        Dim vx_Info5(15) As String
        vx_ExtraT = New String(15) {}
        vx_ExtraU = New String(15) {}
        Dim vx_Result As String
        Dim vx_Pick As Integer
        Dim vx_PickT, vx_PickU, vx_PickCode As String
        Dim vx_PickS, vx_PickR, vx_PickQ As Integer
        Dim vx_PickInfo0, vx_PickInfo1, vx_PickInfo2, vx_PickInfo3, vx_PickInfo4, vx_PickInfo5 As String
        Dim vx_Count As Integer = 0
        vx_Pick = 0
        vx_PickCode = String.Empty
        vx_PickS = 0
        vx_PickR = 0
        vx_PickQ = 0
        vx_PickInfo0 = String.Empty
        vx_PickInfo1 = String.Empty
        vx_PickInfo2 = String.Empty
        vx_PickInfo3 = String.Empty
        vx_PickInfo4 = String.Empty
        vx_PickInfo5 = String.Empty
        vx_PickT = String.Empty
        vx_PickU = String.Empty
        vx_Found = False
        a = 0
        c = 0
        Dim vx_Parts As String()
        Dim vx_Slot As Integer = 0

        Try
            Dim vx_Chars As Char()
            If vx_Mode = 1 Then
                For c = 0 To 2000
                    ' The first row 0..2000 whose aib equals the owner key and whose ahn equals
                    ' ya(vx_Row) is used. The Exit For below stops there, so later rows with the
                    ' same owner and type are never read.
                    If RecordStore.aib(c) = RecordStore.ud(vx_Row) & StringDecoder.GetString(1203339491) & RecordStore.ue(vx_Row) And RecordStore.ahn(c) = RecordStore.ya(vx_Row) Then
                        ' Slots keep their ahp column index, so an empty ahp(c, 2) leaves
                        ' vx_Codes(2) empty while vx_Count counts only the filled slots. The draw
                        ' below covers indexes 0..vx_Count-1, so with codes in columns 0, 1 and 3
                        ' it can land on the empty column 2 and never on column 3.
                        For a = 0 To 15
                            If Not RecordStore.ahp(c, a) = String.Empty Then
                                vx_Codes(a) = RecordStore.ahp(c, a)
                                vx_ValueQ(a) = RecordStore.ahq(c, a)
                                vx_ValueR(a) = RecordStore.ahr(c, a)
                                vx_ValueS(a) = RecordStore.ahs(c, a)
                                ' The six info values come from aie(c, 0..5), which hold one value
                                ' per row, so every candidate slot of that row receives the same
                                ' six texts.
                                vx_Info0(a) = RecordStore.aie(c, 0)
                                vx_Info1(a) = RecordStore.aie(c, 1)
                                vx_Info2(a) = RecordStore.aie(c, 2)
                                vx_Info3(a) = RecordStore.aie(c, 3)
                                vx_Info4(a) = RecordStore.aie(c, 4)
                                vx_Info5(a) = RecordStore.aie(c, 5)
                                ' aht and ahu are read per column, like ahp, so each code keeps
                                ' its own two extra texts.
                                vx_ExtraT(a) = RecordStore.aht(c, a)
                                vx_ExtraU(a) = RecordStore.ahu(c, a)
                                If Not vx_Codes(a) = String.Empty Then
                                    vx_Count = vx_Count + 1
                                End If
                            End If
                        Next
                        Exit For
                    End If
                Next
                ' The OldAlbumRecords rows are parsed only when the ahp search left slot 0 empty. This
                ' fallback fills codes only, packed from index 0 through vx_Slot. For codes found
                ' this way, the numeric values, the info parts and the two extra texts of the
                ' result stay 0 or empty.
                If Not vx_Codes(0) = String.Empty Then
                Else
                    For c = 0 To 35000
                        If Not RecordStore.OldAlbumRecords(c) = String.Empty Then
                            ' vx_Slot starts again at 0 for every filled row, but only the
                            ' matching row writes codes, and the loop exits right after it.
                            vx_Slot = 0
                            vx_Chars = {"#"c}
                            vx_Parts = RecordStore.OldAlbumRecords(c).Split(vx_Chars)
                            ' Unlike HasMatchingEntry, there is no check that field 2 is
                            ' non-empty. Field 138 is read from every filled row up to the match,
                            ' so each of those rows needs at least 139 fields.
                            If vx_Parts(138) = RecordStore.ud(vx_Row) & StringDecoder.GetString(1203339491) & RecordStore.ue(vx_Row) And vx_Parts(2) = RecordStore.ya(vx_Row) Then
                                ' Example: with fields 6 and 10 filled and field 8 empty, the two
                                ' codes land in vx_Codes(0) and vx_Codes(1), and vx_Count becomes
                                ' 2.
                                For a = 6 To 36 Step 2
                                    If Not vx_Parts(a) = String.Empty Then
                                        vx_Codes(vx_Slot) = vx_Parts(a)
                                        If Not vx_Codes(vx_Slot) = String.Empty Then
                                            vx_Count = vx_Count + 1
                                            vx_Slot = vx_Slot + 1
                                        End If
                                    End If
                                Next
                                Exit For
                            End If
                            vx_Parts = Nothing
                        End If
                    Next
                End If
                vx_Done = False
                Do While Not vx_Done
                    vx_Found = False
                    ' Each pass draws a new index in 0..vx_Count-1. Indexes already tried are not
                    ' tracked, so the same code can be drawn many times.
                    vx_Pick = CInt(RandomBetween(0, vx_Count - 1))
                    vx_PickCode = vx_Codes(vx_Pick)
                    vx_PickS = vx_ValueS(vx_Pick)
                    vx_PickR = vx_ValueR(vx_Pick)
                    vx_PickQ = vx_ValueQ(vx_Pick)
                    vx_PickInfo0 = vx_Info0(vx_Pick)
                    vx_PickInfo1 = vx_Info1(vx_Pick)
                    vx_PickInfo2 = vx_Info2(vx_Pick)
                    vx_PickInfo3 = vx_Info3(vx_Pick)
                    vx_PickInfo4 = vx_Info4(vx_Pick)
                    vx_PickInfo5 = vx_Info5(vx_Pick)
                    vx_PickT = vx_ExtraT(vx_Pick)
                    vx_PickU = vx_ExtraU(vx_Pick)
                    ' yb(vx_Row, 0..500) lists the codes this row has already received. A drawn
                    ' code found there sends the loop round again, and if every candidate is
                    ' already listed, the loop never ends.
                    For a = 0 To 500
                        If Not (RecordStore.yb(vx_Row, a) = String.Empty) And RecordStore.yb(vx_Row, a) = vx_PickCode Then
                            vx_Found = True
                            Exit For
                        End If
                    Next
                    If vx_Found Then
                    Else
                        ' A drawn code that is empty always ends the loop here. This happens with
                        ' no candidates, where RandomBetween(0, -1) gives 0, or when the draw
                        ' lands on a gap. Empty yb slots never match, so the empty code is written
                        ' into the first free slot, which stays empty, and the result starts with
                        ' an empty code.
                        For a = 0 To 500
                            If RecordStore.yb(vx_Row, a) = String.Empty Then
                                RecordStore.yb(vx_Row, a) = vx_PickCode
                                Exit For
                            End If
                        Next
                        ' The loop ends after the first code that is not yet in yb, whether or not
                        ' a free yb slot was found. When all 501 slots are already filled, the
                        ' code is returned without being recorded.
                        vx_Done = True
                    End If
                Loop
            ElseIf vx_Mode = 2 Then
                For c = 0 To 2000
                    ' Mode 2 matches aib against zf(vx_Row) and ahn against acn(vx_Row). Apart
                    ' from that, it copies the slots exactly as mode 1 does.
                    If RecordStore.aib(c) = RecordStore.zf(vx_Row) And RecordStore.ahn(c) = RecordStore.acn(vx_Row) Then
                        For a = 0 To 15
                            If Not RecordStore.ahp(c, a) = String.Empty Then
                                vx_Codes(a) = RecordStore.ahp(c, a)
                                vx_ValueQ(a) = RecordStore.ahq(c, a)
                                vx_ValueR(a) = RecordStore.ahr(c, a)
                                vx_ValueS(a) = RecordStore.ahs(c, a)
                                vx_Info0(a) = RecordStore.aie(c, 0)
                                vx_Info1(a) = RecordStore.aie(c, 1)
                                vx_Info2(a) = RecordStore.aie(c, 2)
                                vx_Info3(a) = RecordStore.aie(c, 3)
                                vx_Info4(a) = RecordStore.aie(c, 4)
                                vx_Info5(a) = RecordStore.aie(c, 5)
                                vx_ExtraT(a) = RecordStore.aht(c, a)
                                vx_ExtraU(a) = RecordStore.ahu(c, a)
                                If Not vx_Codes(a) = String.Empty Then
                                    vx_Count = vx_Count + 1
                                End If
                            End If
                        Next
                        Exit For
                    End If
                Next
                If Not vx_Codes(0) = String.Empty Then
                Else
                    For c = 0 To 35000
                        If Not RecordStore.OldAlbumRecords(c) = String.Empty Then
                            vx_Slot = 0
                            vx_Chars = {"#"c}
                            vx_Parts = RecordStore.OldAlbumRecords(c).Split(vx_Chars)
                            If vx_Parts(138) = RecordStore.zf(vx_Row) And vx_Parts(2) = RecordStore.acn(vx_Row) Then
                                For a = 6 To 36 Step 2
                                    If Not vx_Parts(a) = String.Empty Then
                                        vx_Codes(vx_Slot) = vx_Parts(a)
                                        If Not vx_Codes(vx_Slot) = String.Empty Then
                                            vx_Count = vx_Count + 1
                                            vx_Slot = vx_Slot + 1
                                        End If
                                    End If
                                Next
                                Exit For
                            End If
                            vx_Parts = Nothing
                        End If
                    Next
                End If
                ' vx_Done is still False from its declaration, so this loop starts without the
                ' explicit reset that mode 1 has.
                Do While Not vx_Done
                    vx_Found = False
                    vx_Pick = CInt(RandomBetween(0, vx_Count - 1))
                    vx_PickCode = vx_Codes(vx_Pick)
                    vx_PickS = vx_ValueS(vx_Pick)
                    vx_PickR = vx_ValueR(vx_Pick)
                    vx_PickQ = vx_ValueQ(vx_Pick)
                    vx_PickInfo0 = vx_Info0(vx_Pick)
                    vx_PickInfo1 = vx_Info1(vx_Pick)
                    vx_PickInfo2 = vx_Info2(vx_Pick)
                    vx_PickInfo3 = vx_Info3(vx_Pick)
                    vx_PickInfo4 = vx_Info4(vx_Pick)
                    vx_PickInfo5 = vx_Info5(vx_Pick)
                    vx_PickT = vx_ExtraT(vx_Pick)
                    vx_PickU = vx_ExtraU(vx_Pick)
                    For a = 0 To 500
                        ' aco(vx_Row, 0..500) is only read: the chosen code is not added to it.
                        ' Two calls in mode 2 can therefore return the same code, and when every
                        ' candidate is already in aco, the loop does not end.
                        If Not (RecordStore.aco(vx_Row, a) = String.Empty) And RecordStore.aco(vx_Row, a) = vx_PickCode Then
                            vx_Found = True
                            Exit For
                        End If
                    Next
                    If vx_Found Then
                    Else
                        vx_Done = True
                    End If
                Loop
            End If
            ' The & operator turns the numbers into decimal text. The order is S, R, Q, although
            ' the arrays were filled Q, R, S. For a mode other than 1 or 2, nothing is drawn, and
            ' the result is an empty code, three zeros and eight empty texts joined by the
            ' separator.
            vx_Result = vx_PickCode & StringDecoder.GetString(1203361185) & vx_PickS & StringDecoder.GetString(1203361185) & vx_PickR & StringDecoder.GetString(1203361185) & vx_PickQ & StringDecoder.GetString(1203361185) & vx_PickInfo0 & StringDecoder.GetString(1203361185) & vx_PickInfo1 & StringDecoder.GetString(1203361185) & vx_PickInfo2 & StringDecoder.GetString(1203361185) & vx_PickInfo3 & StringDecoder.GetString(1203361185) & vx_PickInfo4 & StringDecoder.GetString(1203361185) & vx_PickInfo5 & StringDecoder.GetString(1203361185) & vx_PickT & StringDecoder.GetString(1203361185) & vx_PickU
        Finally
            ' Finally runs after vx_Result is built and before the Return below, so clearing the
            ' locals cannot change the result.
            vx_Done = False
            vx_Numbers = Nothing
            vx_Dates = Nothing
            vx_Codes = Nothing
            vx_ValueQ = Nothing
            vx_ValueS = Nothing
            vx_ValueR = Nothing
            vx_Count = 0
            vx_Pick = 0
            vx_PickCode = Nothing
            vx_PickS = 0
            vx_PickR = 0
            vx_PickQ = 0
            vx_PickInfo0 = Nothing
            vx_PickInfo1 = Nothing
            vx_PickInfo2 = Nothing
            vx_PickInfo3 = Nothing
            vx_PickInfo4 = Nothing
            vx_PickInfo5 = Nothing
            vx_PickT = Nothing
            vx_PickU = Nothing
            vx_Found = False
            vx_Parts = Nothing
            c = 0
            a = 0
            vx_Slot = 0
        End Try
        Return vx_Result
    End Function
    ''' <summary>
    ''' Returns vx_Number's text followed by one of the four suffix strings that OrdinalSuffix uses.
    ''' The last two digits are checked first, so 11, 12, 13, 111 and 212 take the fourth suffix.
    ''' Otherwise the last digit decides: 1, 2 and 3 get their own suffix and any other digit gets
    ''' the fourth. Zero gets the fourth suffix here, while OrdinalSuffix gives it none.
    ''' </summary>
    Function FormatOrdinal(ByVal vx_Number As Integer) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Select Case vx_Number Mod 100
            Case 11, 12, 13
                Return vx_Number.ToString() & StringDecoder.GetString(1203323967)
            Case Else
                ' For a negative input, Mod keeps the sign of the dividend, so -1 Mod 10 is -1,
                ' and the fourth suffix follows the minus sign that ToString adds.
                Select Case vx_Number Mod 10
                    Case 1
                        Return vx_Number.ToString() & StringDecoder.GetString(1203323940)
                    Case 2
                        Return vx_Number.ToString() & StringDecoder.GetString(1203323949)
                    Case 3
                        Return vx_Number.ToString() & StringDecoder.GetString(1203323958)
                    Case Else
                        Return vx_Number.ToString() & StringDecoder.GetString(1203323967)
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Returns, as text, the number of whole years between t_Start and t_End, and uses
    ''' RecordStore.td when t_End is left at its default. The year count is the calendar month
    ''' difference divided by 12 and rounded down. One is subtracted when both dates fall in the
    ''' same month and the end day is before the start day.
    ''' </summary>
    Function MonthsBetween(ByVal t_Start As DateTime, Optional ByVal t_End As DateTime = #1/1/1700#) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Result As String
        Dim vx_Years As Decimal
        Dim vx_MonthEnd, vx_MonthStart, vx_MonthDiff, vx_Floor As Integer
        Dim vx_DayEnd, vx_DayStart As Long

        Try
            ' The default parameter value marks an end date that was not supplied. Passing that
            ' exact date explicitly also switches to RecordStore.td.
            If t_End = #1/1/1700# Then
                t_End = RecordStore.td
            End If
            vx_DayStart = DatePart(DateInterval.Day, t_Start)
            vx_DayEnd = DatePart(DateInterval.Day, t_End)
            vx_MonthStart = DatePart(DateInterval.Month, t_Start)
            vx_MonthEnd = DatePart(DateInterval.Month, t_End)
            ' DateDiff with DateInterval.Month counts the month boundaries crossed and ignores the
            ' day, so from day 31 of one month to day 1 of the next it returns 1.
            vx_MonthDiff = CInt(DateDiff(DateInterval.Month, t_Start, t_End))
            ' Example: 26 months gives 26 / 12 = 2.1666..., rounded down to 2. A negative
            ' difference rounds downward as well, so -1 month gives -0.083, which becomes -1.
            vx_Years = CDec(vx_MonthDiff / 12)
            vx_Floor = System.Convert.ToInt32(Math.Floor(vx_Years))
            ' Only the same-month case is corrected. With a start of month 3 day 20 and an end of
            ' month 3 day 10, 24 months apart, DateDiff gives 24, the floor is 2, and this rule
            ' lowers it to 1. When the months differ, the month count already shows whether the
            ' anniversary month has been reached.
            If vx_MonthStart = vx_MonthEnd AndAlso vx_DayEnd < vx_DayStart Then
                vx_Floor = vx_Floor - 1
            End If
            ' CStr converts the Integer to plain digits, with a leading minus sign when it is
            ' negative.
            vx_Result = CStr(vx_Floor)
        Finally
            vx_MonthDiff = 0
            vx_Floor = 0
            vx_Years = 0
            vx_DayStart = 0
            vx_DayEnd = 0
            vx_MonthStart = 0
            vx_MonthEnd = 0
        End Try
        Return vx_Result
    End Function
    ''' <summary>
    ''' Returns whether vx_Code is accepted for the BatchProcessor unit at vx_Index, based on that
    ''' unit's UnitTitles entry. Each of the 15 listed titles accepts its own key plus a fixed set
    ''' of other keys. A title that is not listed accepts nothing, because vx_Allowed then stays
    ''' False. The table is not symmetric: the title keyed GetString(1203344493) does not accept
    ''' 1203344849, but the title keyed 1203344849 accepts 1203344493.
    ''' </summary>
    Function IsCodeAllowed(ByVal vx_Code As String, ByVal vx_Index As Integer) As Boolean
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Result, vx_Allowed As Boolean
        Try
            ' The Try has only a Finally, so a vx_Index outside UnitTitles throws to the caller.
            Select Case BatchProcessor.UnitTitles(vx_Index)
                Case StringDecoder.GetString(1203344493)
                    If vx_Code = StringDecoder.GetString(1203344493) Or vx_Code = StringDecoder.GetString(1203344503) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                ' The titles GetString(1203344394) and 1203344418 accept the same five keys. The
                ' title 1203344412 accepts four of them, all except 1203344418.
                Case StringDecoder.GetString(1203344394)
                    If vx_Code = StringDecoder.GetString(1203344394) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344412) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344778) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344846) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344418) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203344412)
                    If vx_Code = StringDecoder.GetString(1203344394) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344412) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344778) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344846) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                ' The titles 1203344390, 1203344436 and 1203344441 each accept exactly those three
                ' keys.
                Case StringDecoder.GetString(1203344390)
                    If vx_Code = StringDecoder.GetString(1203344390) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344436) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344441) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203344436)
                    If vx_Code = StringDecoder.GetString(1203344390) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344436) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344441) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                ' The title 1203344846 accepts itself and 1203344778. The title 1203344778 in turn
                ' accepts 1203344394, itself and 1203344846.
                Case StringDecoder.GetString(1203344846)
                    If vx_Code = StringDecoder.GetString(1203344846) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344778) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203344849)
                    If vx_Code = StringDecoder.GetString(1203344849) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344493) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344503) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                ' The titles 1203344868 and 1203344879 accept 1203344868, 1203344879, 1203344883
                ' and 1203341555. The title 1203344883 accepts the first three of those, and
                ' 1203341555 accepts all of them except 1203344883.
                Case StringDecoder.GetString(1203344868)
                    If vx_Code = StringDecoder.GetString(1203344868) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344879) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344883) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203341555) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203344879)
                    If vx_Code = StringDecoder.GetString(1203344868) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344879) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344883) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203341555) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203344883)
                    If vx_Code = StringDecoder.GetString(1203344868) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344879) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344883) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203341555)
                    If vx_Code = StringDecoder.GetString(1203344868) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344879) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203341555) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203344441)
                    If vx_Code = StringDecoder.GetString(1203344390) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344436) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344441) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203344778)
                    If vx_Code = StringDecoder.GetString(1203344394) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344778) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344846) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203344503)
                    If vx_Code = StringDecoder.GetString(1203344849) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344493) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344503) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
                Case StringDecoder.GetString(1203344418)
                    If vx_Code = StringDecoder.GetString(1203344394) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344412) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344778) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344846) Then
                        vx_Allowed = True
                    ElseIf vx_Code = StringDecoder.GetString(1203344418) Then
                        vx_Allowed = True
                    Else
                        vx_Allowed = False
                    End If
            End Select
            vx_Result = vx_Allowed
        Finally
            vx_Allowed = False
        End Try
        Return vx_Result
    End Function
    ''' <summary>
    ''' Moves the score that AdjustScore keeps for the owner of row vx_Row, once for each of four
    ''' ratings of that row. Mode 1 reads the owner from EventArtists(vx_Row) and the ratings Chart1BestPlacing, Chart2BestPlacing, Chart3BestPlacing
    ''' and Chart4BestPlacing. Mode 2 reads the owner from aib(vx_Row) and the ratings Chart5BestPlacing, Chart6BestPlacing, Chart7BestPlacing and Chart8BestPlacing.
    ''' vx_Row is a Long, but every use converts it with CInt, so it must fit in Integer.
    ''' </summary>
    Sub ApplyScoreTotals(ByVal vx_Row As Long, ByVal vx_Mode As Integer)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Index, vx_Kind As Integer
        Dim a As Integer = 0
        Dim vx_Decrease As Boolean
        Dim b As Integer = 0
        Dim vx_Points As Integer = 0
        vx_Kind = 0
        vx_Index = 0
        vx_Decrease = False

        Try
            If vx_Mode = 1 Then
                ' The owner is looked up first by the ud/ue key among rows 0..ta, and only then
                ' among zf rows 0..tb. The first match fixes vx_Kind and vx_Index. With no match,
                ' vx_Kind stays 0 and AdjustScore changes nothing, although the random draws below
                ' still take place.
                For a = 0 To RecordStore.ta
                    If RecordStore.ud(a) & StringDecoder.GetString(1203339491) & RecordStore.ue(a) = RecordStore.EventArtists(CInt(vx_Row)) Then
                        vx_Index = a
                        vx_Kind = 1
                        Exit For
                    End If
                Next
                If vx_Kind = 0 Then
                    For a = 0 To RecordStore.tb
                        If RecordStore.zf(a) = RecordStore.EventArtists(CInt(vx_Row)) Then
                            vx_Index = a
                            vx_Kind = 2
                            Exit For
                        End If
                    Next
                End If
                ' The bands are tested in order and the first true one wins. Because 70..89 is
                ' tested before 50..79, the third band only receives 50..69. Placings from 30 to
                ' 100 lower the score, 11..29 raise it, and any placing of 10 or less, including 0
                ' and negative values, raises it by 4..8.
                If RecordStore.Chart1BestPlacing(CInt(vx_Row)) <= 100 And RecordStore.Chart1BestPlacing(CInt(vx_Row)) >= 90 Then
                    vx_Points = CInt(RandomBetween(5, 8))
                    vx_Decrease = True
                ElseIf RecordStore.Chart1BestPlacing(CInt(vx_Row)) <= 89 And RecordStore.Chart1BestPlacing(CInt(vx_Row)) >= 70 Then
                    vx_Points = CInt(RandomBetween(3, 5))
                    vx_Decrease = True
                ElseIf RecordStore.Chart1BestPlacing(CInt(vx_Row)) <= 79 And RecordStore.Chart1BestPlacing(CInt(vx_Row)) >= 50 Then
                    vx_Points = CInt(RandomBetween(1, 3))
                    vx_Decrease = True
                ElseIf RecordStore.Chart1BestPlacing(CInt(vx_Row)) <= 49 And RecordStore.Chart1BestPlacing(CInt(vx_Row)) >= 30 Then
                    vx_Points = CInt(RandomBetween(1, 2))
                    vx_Decrease = True
                ElseIf RecordStore.Chart1BestPlacing(CInt(vx_Row)) <= 29 And RecordStore.Chart1BestPlacing(CInt(vx_Row)) >= 20 Then
                    ' From this band on, vx_Decrease stays False, so the drawn points raise the
                    ' score.
                    vx_Points = CInt(RandomBetween(2, 5))
                ElseIf RecordStore.Chart1BestPlacing(CInt(vx_Row)) <= 19 And RecordStore.Chart1BestPlacing(CInt(vx_Row)) >= 11 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                ElseIf RecordStore.Chart1BestPlacing(CInt(vx_Row)) <= 10 Then
                    vx_Points = CInt(RandomBetween(4, 8))
                End If
                ' A placing above 100 matches no band. vx_Points then keeps its previous value,
                ' which is 0 before the first rating, and is applied as an increase because
                ' vx_Decrease is False. Example: a Chart1BestPlacing of 15 draws 3..6, say 4, and
                ' the owner's score rises by 4, capped at 100.
                AdjustScore(vx_Kind, vx_Index, vx_Points, vx_Decrease)
                ' The flag has to be cleared before the next rating, because only the lowering
                ' bands set it. Without the reset, a raising band would keep the previous rating's
                ' decrease.
                vx_Decrease = False
                If RecordStore.Chart2BestPlacing(CInt(vx_Row)) <= 100 And RecordStore.Chart2BestPlacing(CInt(vx_Row)) >= 90 Then
                    vx_Points = CInt(RandomBetween(5, 8))
                    vx_Decrease = True
                ElseIf RecordStore.Chart2BestPlacing(CInt(vx_Row)) <= 89 And RecordStore.Chart2BestPlacing(CInt(vx_Row)) >= 70 Then
                    vx_Points = CInt(RandomBetween(3, 5))
                    vx_Decrease = True
                ElseIf RecordStore.Chart2BestPlacing(CInt(vx_Row)) <= 79 And RecordStore.Chart2BestPlacing(CInt(vx_Row)) >= 50 Then
                    vx_Points = CInt(RandomBetween(1, 3))
                    vx_Decrease = True
                ElseIf RecordStore.Chart2BestPlacing(CInt(vx_Row)) <= 49 And RecordStore.Chart2BestPlacing(CInt(vx_Row)) >= 30 Then
                    vx_Points = CInt(RandomBetween(1, 2))
                    vx_Decrease = True
                ElseIf RecordStore.Chart2BestPlacing(CInt(vx_Row)) <= 29 And RecordStore.Chart2BestPlacing(CInt(vx_Row)) >= 20 Then
                    vx_Points = CInt(RandomBetween(2, 5))
                ElseIf RecordStore.Chart2BestPlacing(CInt(vx_Row)) <= 19 And RecordStore.Chart2BestPlacing(CInt(vx_Row)) >= 11 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                ElseIf RecordStore.Chart2BestPlacing(CInt(vx_Row)) <= 10 Then
                    vx_Points = CInt(RandomBetween(4, 8))
                End If
                AdjustScore(vx_Kind, vx_Index, vx_Points, vx_Decrease)
                vx_Decrease = False
                If RecordStore.Chart3BestPlacing(CInt(vx_Row)) <= 100 And RecordStore.Chart3BestPlacing(CInt(vx_Row)) >= 90 Then
                    vx_Points = CInt(RandomBetween(5, 8))
                    vx_Decrease = True
                ElseIf RecordStore.Chart3BestPlacing(CInt(vx_Row)) <= 89 And RecordStore.Chart3BestPlacing(CInt(vx_Row)) >= 70 Then
                    vx_Points = CInt(RandomBetween(3, 5))
                    vx_Decrease = True
                ElseIf RecordStore.Chart3BestPlacing(CInt(vx_Row)) <= 79 And RecordStore.Chart3BestPlacing(CInt(vx_Row)) >= 50 Then
                    vx_Points = CInt(RandomBetween(1, 3))
                    vx_Decrease = True
                ElseIf RecordStore.Chart3BestPlacing(CInt(vx_Row)) <= 49 And RecordStore.Chart3BestPlacing(CInt(vx_Row)) >= 30 Then
                    vx_Points = CInt(RandomBetween(1, 2))
                    vx_Decrease = True
                ElseIf RecordStore.Chart3BestPlacing(CInt(vx_Row)) <= 29 And RecordStore.Chart3BestPlacing(CInt(vx_Row)) >= 20 Then
                    vx_Points = CInt(RandomBetween(2, 5))
                ElseIf RecordStore.Chart3BestPlacing(CInt(vx_Row)) <= 19 And RecordStore.Chart3BestPlacing(CInt(vx_Row)) >= 11 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                ElseIf RecordStore.Chart3BestPlacing(CInt(vx_Row)) <= 10 Then
                    vx_Points = CInt(RandomBetween(4, 8))
                End If
                AdjustScore(vx_Kind, vx_Index, vx_Points, vx_Decrease)
                vx_Decrease = False
                If RecordStore.Chart4BestPlacing(CInt(vx_Row)) <= 100 And RecordStore.Chart4BestPlacing(CInt(vx_Row)) >= 90 Then
                    vx_Points = CInt(RandomBetween(5, 8))
                    vx_Decrease = True
                ElseIf RecordStore.Chart4BestPlacing(CInt(vx_Row)) <= 89 And RecordStore.Chart4BestPlacing(CInt(vx_Row)) >= 70 Then
                    vx_Points = CInt(RandomBetween(3, 5))
                    vx_Decrease = True
                ElseIf RecordStore.Chart4BestPlacing(CInt(vx_Row)) <= 79 And RecordStore.Chart4BestPlacing(CInt(vx_Row)) >= 50 Then
                    vx_Points = CInt(RandomBetween(1, 3))
                    vx_Decrease = True
                ElseIf RecordStore.Chart4BestPlacing(CInt(vx_Row)) <= 49 And RecordStore.Chart4BestPlacing(CInt(vx_Row)) >= 30 Then
                    vx_Points = CInt(RandomBetween(1, 2))
                    vx_Decrease = True
                ElseIf RecordStore.Chart4BestPlacing(CInt(vx_Row)) <= 29 And RecordStore.Chart4BestPlacing(CInt(vx_Row)) >= 20 Then
                    vx_Points = CInt(RandomBetween(2, 5))
                ElseIf RecordStore.Chart4BestPlacing(CInt(vx_Row)) <= 19 And RecordStore.Chart4BestPlacing(CInt(vx_Row)) >= 11 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                ElseIf RecordStore.Chart4BestPlacing(CInt(vx_Row)) <= 10 Then
                    vx_Points = CInt(RandomBetween(4, 8))
                End If
                AdjustScore(vx_Kind, vx_Index, vx_Points, vx_Decrease)
            ElseIf vx_Mode = 2 Then
                ' Mode 2 finds the owner in the same way, starting from aib(vx_Row) instead of
                ' EventArtists(vx_Row).
                For a = 0 To RecordStore.ta
                    If RecordStore.ud(a) & StringDecoder.GetString(1203339491) & RecordStore.ue(a) = RecordStore.aib(CInt(vx_Row)) Then
                        vx_Index = a
                        vx_Kind = 1
                        Exit For
                    End If
                Next
                If vx_Kind = 0 Then
                    For a = 0 To RecordStore.tb
                        If RecordStore.zf(a) = RecordStore.aib(CInt(vx_Row)) Then
                            vx_Index = a
                            vx_Kind = 2
                            Exit For
                        End If
                    Next
                End If
                ' Mode 2 keeps mode 1's band limits and their order but uses wider point ranges:
                ' 5..10, 3..6, 1..4 and 1..3 for the lowering bands, and 3..6, 4..8 and 4..10 for
                ' the raising bands.
                If RecordStore.Chart5BestPlacing(CInt(vx_Row)) <= 100 And RecordStore.Chart5BestPlacing(CInt(vx_Row)) >= 90 Then
                    vx_Points = CInt(RandomBetween(5, 10))
                    vx_Decrease = True
                ElseIf RecordStore.Chart5BestPlacing(CInt(vx_Row)) <= 89 And RecordStore.Chart5BestPlacing(CInt(vx_Row)) >= 70 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                    vx_Decrease = True
                ElseIf RecordStore.Chart5BestPlacing(CInt(vx_Row)) <= 79 And RecordStore.Chart5BestPlacing(CInt(vx_Row)) >= 50 Then
                    vx_Points = CInt(RandomBetween(1, 4))
                    vx_Decrease = True
                ElseIf RecordStore.Chart5BestPlacing(CInt(vx_Row)) <= 49 And RecordStore.Chart5BestPlacing(CInt(vx_Row)) >= 30 Then
                    vx_Points = CInt(RandomBetween(1, 3))
                    vx_Decrease = True
                ElseIf RecordStore.Chart5BestPlacing(CInt(vx_Row)) <= 29 And RecordStore.Chart5BestPlacing(CInt(vx_Row)) >= 20 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                ElseIf RecordStore.Chart5BestPlacing(CInt(vx_Row)) <= 19 And RecordStore.Chart5BestPlacing(CInt(vx_Row)) >= 11 Then
                    vx_Points = CInt(RandomBetween(4, 8))
                ElseIf RecordStore.Chart5BestPlacing(CInt(vx_Row)) <= 10 Then
                    vx_Points = CInt(RandomBetween(4, 10))
                End If
                AdjustScore(vx_Kind, vx_Index, vx_Points, vx_Decrease)
                vx_Decrease = False
                If RecordStore.Chart6BestPlacing(CInt(vx_Row)) <= 100 And RecordStore.Chart6BestPlacing(CInt(vx_Row)) >= 90 Then
                    vx_Points = CInt(RandomBetween(5, 10))
                    vx_Decrease = True
                ElseIf RecordStore.Chart6BestPlacing(CInt(vx_Row)) <= 89 And RecordStore.Chart6BestPlacing(CInt(vx_Row)) >= 70 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                    vx_Decrease = True
                ElseIf RecordStore.Chart6BestPlacing(CInt(vx_Row)) <= 79 And RecordStore.Chart6BestPlacing(CInt(vx_Row)) >= 50 Then
                    vx_Points = CInt(RandomBetween(1, 4))
                    vx_Decrease = True
                ElseIf RecordStore.Chart6BestPlacing(CInt(vx_Row)) <= 49 And RecordStore.Chart6BestPlacing(CInt(vx_Row)) >= 30 Then
                    vx_Points = CInt(RandomBetween(1, 3))
                    vx_Decrease = True
                ElseIf RecordStore.Chart6BestPlacing(CInt(vx_Row)) <= 29 And RecordStore.Chart6BestPlacing(CInt(vx_Row)) >= 20 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                ElseIf RecordStore.Chart6BestPlacing(CInt(vx_Row)) <= 19 And RecordStore.Chart6BestPlacing(CInt(vx_Row)) >= 11 Then
                    vx_Points = CInt(RandomBetween(4, 8))
                ElseIf RecordStore.Chart6BestPlacing(CInt(vx_Row)) <= 10 Then
                    vx_Points = CInt(RandomBetween(4, 10))
                End If
                AdjustScore(vx_Kind, vx_Index, vx_Points, vx_Decrease)
                vx_Decrease = False
                If RecordStore.Chart7BestPlacing(CInt(vx_Row)) <= 100 And RecordStore.Chart7BestPlacing(CInt(vx_Row)) >= 90 Then
                    vx_Points = CInt(RandomBetween(5, 10))
                    vx_Decrease = True
                ElseIf RecordStore.Chart7BestPlacing(CInt(vx_Row)) <= 89 And RecordStore.Chart7BestPlacing(CInt(vx_Row)) >= 70 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                    vx_Decrease = True
                ElseIf RecordStore.Chart7BestPlacing(CInt(vx_Row)) <= 79 And RecordStore.Chart7BestPlacing(CInt(vx_Row)) >= 50 Then
                    vx_Points = CInt(RandomBetween(1, 4))
                    vx_Decrease = True
                ElseIf RecordStore.Chart7BestPlacing(CInt(vx_Row)) <= 49 And RecordStore.Chart7BestPlacing(CInt(vx_Row)) >= 30 Then
                    vx_Points = CInt(RandomBetween(1, 3))
                    vx_Decrease = True
                ElseIf RecordStore.Chart7BestPlacing(CInt(vx_Row)) <= 29 And RecordStore.Chart7BestPlacing(CInt(vx_Row)) >= 20 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                ElseIf RecordStore.Chart7BestPlacing(CInt(vx_Row)) <= 19 And RecordStore.Chart7BestPlacing(CInt(vx_Row)) >= 11 Then
                    vx_Points = CInt(RandomBetween(4, 8))
                ElseIf RecordStore.Chart7BestPlacing(CInt(vx_Row)) <= 10 Then
                    vx_Points = CInt(RandomBetween(4, 10))
                End If
                AdjustScore(vx_Kind, vx_Index, vx_Points, vx_Decrease)
                vx_Decrease = False
                If RecordStore.Chart8BestPlacing(CInt(vx_Row)) <= 100 And RecordStore.Chart8BestPlacing(CInt(vx_Row)) >= 90 Then
                    vx_Points = CInt(RandomBetween(5, 10))
                    vx_Decrease = True
                ElseIf RecordStore.Chart8BestPlacing(CInt(vx_Row)) <= 89 And RecordStore.Chart8BestPlacing(CInt(vx_Row)) >= 70 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                    vx_Decrease = True
                ElseIf RecordStore.Chart8BestPlacing(CInt(vx_Row)) <= 79 And RecordStore.Chart8BestPlacing(CInt(vx_Row)) >= 50 Then
                    vx_Points = CInt(RandomBetween(1, 4))
                    vx_Decrease = True
                ElseIf RecordStore.Chart8BestPlacing(CInt(vx_Row)) <= 49 And RecordStore.Chart8BestPlacing(CInt(vx_Row)) >= 30 Then
                    vx_Points = CInt(RandomBetween(1, 3))
                    vx_Decrease = True
                ElseIf RecordStore.Chart8BestPlacing(CInt(vx_Row)) <= 29 And RecordStore.Chart8BestPlacing(CInt(vx_Row)) >= 20 Then
                    vx_Points = CInt(RandomBetween(3, 6))
                ElseIf RecordStore.Chart8BestPlacing(CInt(vx_Row)) <= 19 And RecordStore.Chart8BestPlacing(CInt(vx_Row)) >= 11 Then
                    vx_Points = CInt(RandomBetween(4, 8))
                ElseIf RecordStore.Chart8BestPlacing(CInt(vx_Row)) <= 10 Then
                    vx_Points = CInt(RandomBetween(4, 10))
                End If
                AdjustScore(vx_Kind, vx_Index, vx_Points, vx_Decrease)
            End If
        Finally
            a = 0
            b = 0
            vx_Points = 0
            vx_Kind = 0
            vx_Index = 0
            vx_Decrease = False
        End Try
    End Sub
    ''' <summary>
    ''' Moves vf(vx_Index) for vx_Kind 1, or aaa(vx_Index) for vx_Kind 2, by vx_Points and clamps
    ''' the result to 0..100. Any other kind changes nothing. Example: vf = 97 raised by 5 becomes
    ''' 100, and vf = 3 lowered by 5 becomes 0. vx_Index is a Long but goes through CInt, so it must
    ''' fit in Integer.
    ''' </summary>
    Private Sub AdjustScore(ByVal vx_Kind As Integer, ByVal vx_Index As Long, ByVal vx_Points As Integer, ByVal vx_Decrease As Boolean)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            If vx_Kind = 1 Then
                If Not vx_Decrease Then
                    ' The test uses >= 100, so a sum of exactly 100 also takes this branch and
                    ' stores the same value.
                    If RecordStore.vf(CInt(vx_Index)) + vx_Points >= 100 Then
                        RecordStore.vf(CInt(vx_Index)) = 100
                    Else
                        RecordStore.vf(CInt(vx_Index)) = RecordStore.vf(CInt(vx_Index)) + vx_Points
                    End If
                ElseIf vx_Decrease Then
                    ' The current score is read before it is written, so the clamp applies to the
                    ' new total: 10 lowered by 12 gives -2, which is stored as 0.
                    If RecordStore.vf(CInt(vx_Index)) - vx_Points < 0 Then
                        RecordStore.vf(CInt(vx_Index)) = 0
                    Else
                        RecordStore.vf(CInt(vx_Index)) = RecordStore.vf(CInt(vx_Index)) - vx_Points
                    End If
                End If
            ElseIf vx_Kind = 2 Then
                If Not vx_Decrease Then
                    If RecordStore.aaa(CInt(vx_Index)) + vx_Points >= 100 Then
                        RecordStore.aaa(CInt(vx_Index)) = 100
                    Else
                        RecordStore.aaa(CInt(vx_Index)) = RecordStore.aaa(CInt(vx_Index)) + vx_Points
                    End If
                ElseIf vx_Decrease Then
                    If RecordStore.aaa(CInt(vx_Index)) - vx_Points < 0 Then
                        RecordStore.aaa(CInt(vx_Index)) = 0
                    Else
                        RecordStore.aaa(CInt(vx_Index)) = RecordStore.aaa(CInt(vx_Index)) - vx_Points
                    End If
                End If
            End If
        Catch ex As Exception
            ' An error such as an index outside vf or aaa is logged, and the score is left
            ' unchanged.
            Call WriteErrorLog(StringDecoder.GetString(1203324186) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Builds a score from three banded random parts: one from the average of up to six members'
    ''' values, one from the row's average of four ratings, and one from its level. Mode 1 reads the
    ''' row at vx_Index from vi, vj, vk, vl and uw, and mode 2 from aag, aah, aai, aaj and zt. Each
    ''' member value is aoz at the first row 0..500 whose aow equals that name.
    ''' </summary>
    Function ComputeWeightedScore(ByVal vx_Mode As Integer, ByVal vx_OwnName As String, ByVal vx_Index As Integer, ByVal vx_OwnValue As Integer, ByVal vx_Name1 As String, ByVal vx_Name2 As String, ByVal vx_Name3 As String, ByVal vx_Name4 As String, ByVal vx_Name5 As String, ByVal vx_Name6 As String) As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Base, vx_Result As Integer
        Dim a As Integer = 0
        Dim vx_Sum, vx_Level, vx_Score, vx_Average As Integer
        Dim vx_Found As Integer = 0
        vx_Score = 0
        vx_Average = 0
        vx_Level = 0
        vx_Base = 0

        Try
            ' For a mode other than 1 or 2, the average and level stay 0 and fall into the lowest
            ' bands.
            If vx_Mode = 1 Then
                ' The four ratings are summed, divided by 4 as a Double, and CInt rounds a half to
                ' the even neighbour: 70 + 71 + 72 + 73 = 286, and 286 / 4 = 71.5 becomes 72.
                vx_Average = CInt((RecordStore.vi(vx_Index) + RecordStore.vj(vx_Index) + RecordStore.vl(vx_Index) + RecordStore.vk(vx_Index)) / 4)
                vx_Level = RecordStore.uw(vx_Index)
                vx_Base = RecordStore.ur(vx_Index)
            ElseIf vx_Mode = 2 Then
                vx_Average = CInt((RecordStore.aag(vx_Index) + RecordStore.aah(vx_Index) + RecordStore.aaj(vx_Index) + RecordStore.aai(vx_Index)) / 4)
                vx_Level = RecordStore.zt(vx_Index)
                vx_Base = RecordStore.zo(vx_Index)
            End If
            ' Only the first name is compared with vx_OwnName. If both are empty they are equal,
            ' so an empty vx_Name1 still adds vx_OwnValue and is counted as found.
            If Not vx_Name1 = vx_OwnName Then
                If Not vx_Name1 = String.Empty Then
                    For a = 0 To 500
                        If RecordStore.aow(a) = vx_Name1 Then
                            vx_Sum = vx_Sum + RecordStore.aoz(a)
                            vx_Found = vx_Found + 1
                            Exit For
                        End If
                    Next
                End If
            Else
                vx_Sum = vx_Sum + vx_OwnValue
                vx_Found = vx_Found + 1
            End If
            ' Names 2..6 are looked up the same way. An empty name is skipped, a name missing from
            ' aow adds nothing and is not counted, and a name given twice is counted twice.
            If Not vx_Name2 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name2 Then
                        vx_Sum = vx_Sum + RecordStore.aoz(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name3 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name3 Then
                        vx_Sum = vx_Sum + RecordStore.aoz(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name4 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name4 Then
                        vx_Sum = vx_Sum + RecordStore.aoz(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name5 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name5 Then
                        vx_Sum = vx_Sum + RecordStore.aoz(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name6 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name6 Then
                        vx_Sum = vx_Sum + RecordStore.aoz(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            ' Integer / Integer gives a Double, and CInt rounds a half to the even neighbour:
            ' member values 60 and 75 give 135 / 2 = 67.5, which becomes 68. vx_Found is the
            ' divisor, so the caller must supply at least one name that is counted.
            vx_Sum = CInt(vx_Sum / vx_Found)
            ' Member bands: 0..30 adds 8..15, 31..50 adds 20..26, 51..70 adds 32..38, 71..80 adds
            ' 32..42, 81..90 adds 38..45, 91..95 adds 45..54 and 96..1000 adds 54..60. A negative
            ' average or one above 1000 adds nothing.
            If vx_Sum >= 0 And vx_Sum <= 30 Then
                vx_Score = CInt(vx_Score + RandomBetween(8, 15))
            ElseIf vx_Sum >= 31 And vx_Sum <= 50 Then
                vx_Score = CInt(vx_Score + RandomBetween(20, 26))
            ElseIf vx_Sum >= 51 And vx_Sum <= 70 Then
                vx_Score = CInt(vx_Score + RandomBetween(32, 38))
            ElseIf vx_Sum >= 71 And vx_Sum <= 80 Then
                vx_Score = CInt(vx_Score + RandomBetween(32, 42))
            ElseIf vx_Sum >= 81 And vx_Sum <= 90 Then
                vx_Score = CInt(vx_Score + RandomBetween(38, 45))
            ElseIf vx_Sum >= 91 And vx_Sum <= 95 Then
                vx_Score = CInt(vx_Score + RandomBetween(45, 54))
            ElseIf vx_Sum >= 96 And vx_Sum <= 1000 Then
                vx_Score = CInt(vx_Score + RandomBetween(54, 60))
            End If
            ' Rating bands: the rounded average adds 1..2 up to 10, rising step by step to 17..20
            ' for 96 and above. A negative average adds nothing.
            If vx_Average >= 0 And vx_Average <= 10 Then
                vx_Score = CInt(vx_Score + RandomBetween(1, 2))
            ElseIf vx_Average >= 11 And vx_Average <= 20 Then
                vx_Score = CInt(vx_Score + RandomBetween(1, 4))
            ElseIf vx_Average >= 21 And vx_Average <= 30 Then
                vx_Score = CInt(vx_Score + RandomBetween(2, 4))
            ElseIf vx_Average >= 31 And vx_Average <= 40 Then
                vx_Score = CInt(vx_Score + RandomBetween(3, 5))
            ElseIf vx_Average >= 41 And vx_Average <= 50 Then
                vx_Score = CInt(vx_Score + RandomBetween(4, 6))
            ElseIf vx_Average >= 51 And vx_Average <= 60 Then
                vx_Score = CInt(vx_Score + RandomBetween(6, 8))
            ElseIf vx_Average >= 61 And vx_Average <= 70 Then
                vx_Score = CInt(vx_Score + RandomBetween(8, 10))
            ElseIf vx_Average >= 71 And vx_Average <= 80 Then
                vx_Score = CInt(vx_Score + RandomBetween(10, 13))
            ElseIf vx_Average >= 81 And vx_Average <= 90 Then
                vx_Score = CInt(vx_Score + RandomBetween(12, 15))
            ElseIf vx_Average >= 91 And vx_Average <= 95 Then
                vx_Score = CInt(vx_Score + RandomBetween(15, 18))
            ElseIf vx_Average >= 96 Then
                vx_Score = CInt(vx_Score + RandomBetween(17, 20))
            End If
            ' Level bands run from 1..2 for 0..20 up to 7..15 for 91 and above. Worked example: a
            ' member average of 68 draws 32..38, say 35; a rating average of 72 draws 10..13, say
            ' 11; level 50 draws 2..4, say 3. The score is 49.
            If vx_Level >= 0 And vx_Level <= 20 Then
                vx_Score = vx_Score + CInt(RandomBetween(1, 2))
            ElseIf vx_Level >= 21 And vx_Level <= 40 Then
                vx_Score = vx_Score + CInt(RandomBetween(2, 3))
            ElseIf vx_Level >= 41 And vx_Level <= 60 Then
                vx_Score = vx_Score + CInt(RandomBetween(2, 4))
            ElseIf vx_Level >= 61 And vx_Level <= 80 Then
                vx_Score = vx_Score + CInt(RandomBetween(3, 5))
            ElseIf vx_Level >= 81 And vx_Level <= 90 Then
                vx_Score = vx_Score + CInt(RandomBetween(5, 7))
            ElseIf vx_Level >= 91 Then
                vx_Score = vx_Score + CInt(RandomBetween(7, 15))
            End If
            If vx_Score > 100 Then
                vx_Score = 100
            End If
            vx_Result = vx_Score
        Finally
            ' The result was copied into vx_Result inside the Try, so these resets do not affect
            ' it.
            a = 0
            vx_Sum = 0
            vx_Found = 0
            vx_Score = 0
        End Try
        Return vx_Result
    End Function
    ''' <summary>
    ''' Same steps as ComputeWeightedScore, with these differences: member values come from aoy
    ''' instead of aoz, the 91..95 member band draws 48..54 instead of 45..54, and a score above 100
    ''' is replaced by a random 98..100 instead of being set to 100.
    ''' </summary>
    Function ComputeWeightedScoreAlt(ByVal vx_Mode As Integer, ByVal vx_OwnName As String, ByVal vx_Index As Integer, ByVal vx_OwnValue As Integer, ByVal vx_Name1 As String, ByVal vx_Name2 As String, ByVal vx_Name3 As String, ByVal vx_Name4 As String, ByVal vx_Name5 As String, ByVal vx_Name6 As String) As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Result As Integer
        Dim a As Integer = 0
        Dim vx_Sum, vx_Level, vx_Score, vx_Average As Integer
        Dim vx_Found As Integer = 0
        vx_Score = 0
        vx_Average = 0
        vx_Level = 0

        Try
            If vx_Mode = 1 Then
                vx_Average = CInt((RecordStore.vi(vx_Index) + RecordStore.vj(vx_Index) + RecordStore.vl(vx_Index) + RecordStore.vk(vx_Index)) / 4)
                vx_Level = RecordStore.uw(vx_Index)
            ElseIf vx_Mode = 2 Then
                vx_Average = CInt((RecordStore.aag(vx_Index) + RecordStore.aah(vx_Index) + RecordStore.aaj(vx_Index) + RecordStore.aai(vx_Index)) / 4)
                vx_Level = RecordStore.zt(vx_Index)
            End If
            If Not vx_Name1 = vx_OwnName Then
                If Not vx_Name1 = String.Empty Then
                    For a = 0 To 500
                        If RecordStore.aow(a) = vx_Name1 Then
                            vx_Sum = vx_Sum + RecordStore.aoy(a)
                            vx_Found = vx_Found + 1
                            Exit For
                        End If
                    Next
                End If
            Else
                vx_Sum = vx_Sum + vx_OwnValue
                vx_Found = vx_Found + 1
            End If
            If Not vx_Name2 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name2 Then
                        vx_Sum = vx_Sum + RecordStore.aoy(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name3 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name3 Then
                        vx_Sum = vx_Sum + RecordStore.aoy(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name4 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name4 Then
                        vx_Sum = vx_Sum + RecordStore.aoy(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name5 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name5 Then
                        vx_Sum = vx_Sum + RecordStore.aoy(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name6 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name6 Then
                        vx_Sum = vx_Sum + RecordStore.aoy(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            ' Same rounding as in ComputeWeightedScore: the Double quotient is rounded half to
            ' even. vx_Found is the divisor, so at least one name must be counted.
            vx_Sum = CInt(vx_Sum / vx_Found)
            If vx_Sum >= 0 And vx_Sum <= 30 Then
                vx_Score = CInt(vx_Score + RandomBetween(8, 15))
            ElseIf vx_Sum >= 31 And vx_Sum <= 50 Then
                vx_Score = CInt(vx_Score + RandomBetween(20, 26))
            ElseIf vx_Sum >= 51 And vx_Sum <= 70 Then
                vx_Score = CInt(vx_Score + RandomBetween(32, 38))
            ElseIf vx_Sum >= 71 And vx_Sum <= 80 Then
                vx_Score = CInt(vx_Score + RandomBetween(32, 42))
            ElseIf vx_Sum >= 81 And vx_Sum <= 90 Then
                vx_Score = CInt(vx_Score + RandomBetween(38, 45))
            ElseIf vx_Sum >= 91 And vx_Sum <= 95 Then
                ' This band starts at 48 here, three points higher than in ComputeWeightedScore.
                vx_Score = CInt(vx_Score + RandomBetween(48, 54))
            ElseIf vx_Sum >= 96 And vx_Sum <= 1000 Then
                vx_Score = CInt(vx_Score + RandomBetween(54, 60))
            End If
            If vx_Average >= 0 And vx_Average <= 10 Then
                vx_Score = CInt(vx_Score + RandomBetween(1, 2))
            ElseIf vx_Average >= 11 And vx_Average <= 20 Then
                vx_Score = CInt(vx_Score + RandomBetween(1, 4))
            ElseIf vx_Average >= 21 And vx_Average <= 30 Then
                vx_Score = CInt(vx_Score + RandomBetween(2, 4))
            ElseIf vx_Average >= 31 And vx_Average <= 40 Then
                vx_Score = CInt(vx_Score + RandomBetween(3, 5))
            ElseIf vx_Average >= 41 And vx_Average <= 50 Then
                vx_Score = CInt(vx_Score + RandomBetween(4, 6))
            ElseIf vx_Average >= 51 And vx_Average <= 60 Then
                vx_Score = CInt(vx_Score + RandomBetween(6, 8))
            ElseIf vx_Average >= 61 And vx_Average <= 70 Then
                vx_Score = CInt(vx_Score + RandomBetween(8, 10))
            ElseIf vx_Average >= 71 And vx_Average <= 80 Then
                vx_Score = CInt(vx_Score + RandomBetween(10, 13))
            ElseIf vx_Average >= 81 And vx_Average <= 90 Then
                vx_Score = CInt(vx_Score + RandomBetween(12, 15))
            ElseIf vx_Average >= 91 And vx_Average <= 95 Then
                vx_Score = CInt(vx_Score + RandomBetween(15, 18))
            ElseIf vx_Average >= 96 Then
                vx_Score = CInt(vx_Score + RandomBetween(17, 20))
            End If
            If vx_Level >= 0 And vx_Level <= 20 Then
                vx_Score = vx_Score + CInt(RandomBetween(1, 2))
            ElseIf vx_Level >= 21 And vx_Level <= 40 Then
                vx_Score = vx_Score + CInt(RandomBetween(2, 3))
            ElseIf vx_Level >= 41 And vx_Level <= 60 Then
                vx_Score = vx_Score + CInt(RandomBetween(2, 4))
            ElseIf vx_Level >= 61 And vx_Level <= 80 Then
                vx_Score = vx_Score + CInt(RandomBetween(3, 5))
            ElseIf vx_Level >= 81 And vx_Level <= 90 Then
                vx_Score = vx_Score + CInt(RandomBetween(5, 7))
            ElseIf vx_Level >= 91 Then
                vx_Score = vx_Score + CInt(RandomBetween(7, 15))
            End If
            ' Because of the new draw, a score over 100 does not always become 100: 104, for
            ' example, turns into 98, 99 or 100.
            If vx_Score > 100 Then
                vx_Score = CInt(RandomBetween(98, 100))
            End If
            vx_Result = vx_Score
        Finally
            a = 0
            vx_Sum = 0
            vx_Found = 0
            vx_Score = 0
        End Try
        Return vx_Result
    End Function
    ''' <summary>
    ''' Like ComputeWeightedScoreAlt, but member values come from aox, and the rating average is
    ''' scored twice: once with the usual eleven bands and again with a coarser table of six bands.
    ''' The extra part lets the total go above 100, which is then replaced by a random 98..100.
    ''' </summary>
    Function ComputeWeightedScoreExtended(ByVal vx_Mode As Integer, ByVal vx_OwnName As String, ByVal vx_Index As Integer, ByVal vx_OwnValue As Integer, ByVal vx_Name1 As String, ByVal vx_Name2 As String, ByVal vx_Name3 As String, ByVal vx_Name4 As String, ByVal vx_Name5 As String, ByVal vx_Name6 As String) As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Result As Integer
        Dim a As Integer = 0
        Dim vx_Sum, vx_Level, vx_Score, vx_Average As Integer
        Dim vx_Found As Integer = 0
        vx_Score = 0
        vx_Average = 0
        vx_Level = 0

        Try
            If vx_Mode = 1 Then
                vx_Average = CInt((RecordStore.vi(vx_Index) + RecordStore.vj(vx_Index) + RecordStore.vl(vx_Index) + RecordStore.vk(vx_Index)) / 4)
                vx_Level = RecordStore.uw(vx_Index)
            ElseIf vx_Mode = 2 Then
                vx_Average = CInt((RecordStore.aag(vx_Index) + RecordStore.aah(vx_Index) + RecordStore.aaj(vx_Index) + RecordStore.aai(vx_Index)) / 4)
                vx_Level = RecordStore.zt(vx_Index)
            End If
            If Not vx_Name1 = vx_OwnName Then
                If Not vx_Name1 = String.Empty Then
                    For a = 0 To 500
                        If RecordStore.aow(a) = vx_Name1 Then
                            ' aox is the only member column that differs from
                            ' ComputeWeightedScoreAlt. The substitution of vx_OwnValue for the
                            ' first name follows the same rule.
                            vx_Sum = vx_Sum + RecordStore.aox(a)
                            vx_Found = vx_Found + 1
                            Exit For
                        End If
                    Next
                End If
            Else
                vx_Sum = vx_Sum + vx_OwnValue
                vx_Found = vx_Found + 1
            End If
            If Not vx_Name2 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name2 Then
                        vx_Sum = vx_Sum + RecordStore.aox(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name3 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name3 Then
                        vx_Sum = vx_Sum + RecordStore.aox(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name4 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name4 Then
                        vx_Sum = vx_Sum + RecordStore.aox(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name5 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name5 Then
                        vx_Sum = vx_Sum + RecordStore.aox(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            If Not vx_Name6 = String.Empty Then
                For a = 0 To 500
                    If RecordStore.aow(a) = vx_Name6 Then
                        vx_Sum = vx_Sum + RecordStore.aox(a)
                        vx_Found = vx_Found + 1
                        Exit For
                    End If
                Next
            End If
            vx_Sum = CInt(vx_Sum / vx_Found)
            If vx_Sum >= 0 And vx_Sum <= 30 Then
                vx_Score = CInt(vx_Score + RandomBetween(8, 15))
            ElseIf vx_Sum >= 31 And vx_Sum <= 50 Then
                vx_Score = CInt(vx_Score + RandomBetween(20, 26))
            ElseIf vx_Sum >= 51 And vx_Sum <= 70 Then
                vx_Score = CInt(vx_Score + RandomBetween(32, 38))
            ElseIf vx_Sum >= 71 And vx_Sum <= 80 Then
                vx_Score = CInt(vx_Score + RandomBetween(32, 42))
            ElseIf vx_Sum >= 81 And vx_Sum <= 90 Then
                vx_Score = CInt(vx_Score + RandomBetween(38, 45))
            ElseIf vx_Sum >= 91 And vx_Sum <= 95 Then
                vx_Score = CInt(vx_Score + RandomBetween(48, 54))
            ElseIf vx_Sum >= 96 And vx_Sum <= 1000 Then
                vx_Score = CInt(vx_Score + RandomBetween(54, 60))
            End If
            If vx_Average >= 0 And vx_Average <= 10 Then
                vx_Score = CInt(vx_Score + RandomBetween(1, 2))
            ElseIf vx_Average >= 11 And vx_Average <= 20 Then
                vx_Score = CInt(vx_Score + RandomBetween(1, 4))
            ElseIf vx_Average >= 21 And vx_Average <= 30 Then
                vx_Score = CInt(vx_Score + RandomBetween(2, 4))
            ElseIf vx_Average >= 31 And vx_Average <= 40 Then
                vx_Score = CInt(vx_Score + RandomBetween(3, 5))
            ElseIf vx_Average >= 41 And vx_Average <= 50 Then
                vx_Score = CInt(vx_Score + RandomBetween(4, 6))
            ElseIf vx_Average >= 51 And vx_Average <= 60 Then
                vx_Score = CInt(vx_Score + RandomBetween(6, 8))
            ElseIf vx_Average >= 61 And vx_Average <= 70 Then
                vx_Score = CInt(vx_Score + RandomBetween(8, 10))
            ElseIf vx_Average >= 71 And vx_Average <= 80 Then
                vx_Score = CInt(vx_Score + RandomBetween(10, 13))
            ElseIf vx_Average >= 81 And vx_Average <= 90 Then
                vx_Score = CInt(vx_Score + RandomBetween(12, 15))
            ElseIf vx_Average >= 91 And vx_Average <= 95 Then
                vx_Score = CInt(vx_Score + RandomBetween(15, 18))
            ElseIf vx_Average >= 96 Then
                vx_Score = CInt(vx_Score + RandomBetween(17, 20))
            End If
            ' Second rating bands: 0..30 adds 2..4, 31..50 adds 4..8, 51..70 adds 8..12, 71..90
            ' adds 13..15, 91..95 adds 15..17 and 96..100 adds 17..20. Unlike the first table this
            ' one stops at 100, so an average above 100 adds nothing here.
            If vx_Average >= 0 And vx_Average <= 30 Then
                vx_Score = CInt(vx_Score + RandomBetween(2, 4))
            ElseIf vx_Average >= 31 And vx_Average <= 50 Then
                vx_Score = CInt(vx_Score + RandomBetween(4, 8))
            ElseIf vx_Average >= 51 And vx_Average <= 70 Then
                vx_Score = CInt(vx_Score + RandomBetween(8, 12))
            ElseIf vx_Average >= 71 And vx_Average <= 90 Then
                vx_Score = CInt(vx_Score + RandomBetween(13, 15))
            ElseIf vx_Average >= 91 And vx_Average <= 95 Then
                vx_Score = CInt(vx_Score + RandomBetween(15, 17))
            ElseIf vx_Average >= 96 And vx_Average <= 100 Then
                vx_Score = CInt(vx_Score + RandomBetween(17, 20))
            End If
            If vx_Level >= 0 And vx_Level <= 20 Then
                vx_Score = vx_Score + CInt(RandomBetween(1, 2))
            ElseIf vx_Level >= 21 And vx_Level <= 40 Then
                vx_Score = vx_Score + CInt(RandomBetween(2, 3))
            ElseIf vx_Level >= 41 And vx_Level <= 60 Then
                vx_Score = vx_Score + CInt(RandomBetween(2, 4))
            ElseIf vx_Level >= 61 And vx_Level <= 80 Then
                vx_Score = vx_Score + CInt(RandomBetween(3, 5))
            ElseIf vx_Level >= 81 And vx_Level <= 90 Then
                vx_Score = vx_Score + CInt(RandomBetween(5, 7))
            ElseIf vx_Level >= 91 Then
                vx_Score = vx_Score + CInt(RandomBetween(7, 15))
            End If
            ' The four parts can add up to 60 + 20 + 20 + 15 = 115, so scores above 100 do occur
            ' in this variant and are replaced by 98..100.
            If vx_Score > 100 Then
                vx_Score = CInt(RandomBetween(98, 100))
            End If
            vx_Result = vx_Score
        Finally
            a = 0
            vx_Sum = 0
            vx_Found = 0
            vx_Score = 0
        End Try
        Return vx_Result
    End Function
    ''' <summary>
    ''' Clears every row 0..6000 of ant, PromotionBookings, anv, anw and anx whose anw value is more
    ''' than 180 days before RecordStore.td. A row dated exactly 180 days back is kept, because the
    ''' test is strictly less than. There is no Catch, so a failure on one row stops the purge there
    ''' and throws to the caller.
    ''' </summary>
    Sub PurgeOldEntries()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim a As Integer = 0
        Try
            For a = 0 To 6000
                ' The cutoff is worked out from td again on every pass, but td does not change
                ' inside the loop, so all rows share one cutoff.
                If RecordStore.anw(a) < RecordStore.td.AddDays(-180) Then
                    RecordStore.ant(a) = 0
                    RecordStore.PromotionBookings(a) = Nothing
                    RecordStore.anv(a) = Nothing
                    RecordStore.anw(a) = Nothing
                    RecordStore.anx(a) = 0
                End If
            Next
        Finally
            a = 0
        End Try
    End Sub
    ''' <summary>
    ''' Returns a percentage of 400000. The percentage is the sum of three banded point values: the
    ''' average of vi, vj, vk and vl, then ur, then uw, each read at vx_Index. Example: an average
    ''' of 65 gives 20, ur 45 adds 9 and uw 85 adds 20, 49 in all, so the result is 400000 * 49 /
    ''' 100 = 196000.
    ''' </summary>
    Function ComputeBaseAmount(ByVal vx_Index As Integer) As Long
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Average As Integer
        Dim b As Integer = 0
        Dim vx_Amount As Long = 0L
        ' The average is computed before the Try, so an index outside vi..vl throws to the caller
        ' instead of being logged.
        vx_Average = CInt((RecordStore.vi(vx_Index) + RecordStore.vj(vx_Index) + RecordStore.vl(vx_Index) + RecordStore.vk(vx_Index)) / 4)

        Try
            ' A value outside 0..100 matches no band and adds 0. This holds for each of the three
            ' tables.
            If vx_Average >= 0 And vx_Average <= 20 Then
                vx_Amount = 4
            ElseIf vx_Average >= 21 And vx_Average <= 30 Then
                vx_Amount = 5
            ElseIf vx_Average >= 31 And vx_Average <= 40 Then
                vx_Amount = 8
            ElseIf vx_Average >= 41 And vx_Average <= 50 Then
                vx_Amount = 10
            ElseIf vx_Average >= 51 And vx_Average <= 60 Then
                vx_Amount = 15
            ElseIf vx_Average >= 61 And vx_Average <= 70 Then
                vx_Amount = 20
            ElseIf vx_Average >= 71 And vx_Average <= 80 Then
                vx_Amount = 25
            ElseIf vx_Average >= 81 And vx_Average <= 90 Then
                vx_Amount = 35
            ElseIf vx_Average >= 91 And vx_Average <= 100 Then
                vx_Amount = 50
            End If
            If RecordStore.ur(vx_Index) >= 0 And RecordStore.ur(vx_Index) <= 20 Then
                vx_Amount = vx_Amount + 2
            ElseIf RecordStore.ur(vx_Index) >= 21 And RecordStore.ur(vx_Index) <= 30 Then
                vx_Amount = vx_Amount + 5
            ElseIf RecordStore.ur(vx_Index) >= 31 And RecordStore.ur(vx_Index) <= 40 Then
                vx_Amount = vx_Amount + 7
            ElseIf RecordStore.ur(vx_Index) >= 41 And RecordStore.ur(vx_Index) <= 50 Then
                vx_Amount = vx_Amount + 9
            ElseIf RecordStore.ur(vx_Index) >= 51 And RecordStore.ur(vx_Index) <= 60 Then
                vx_Amount = vx_Amount + 12
            ElseIf RecordStore.ur(vx_Index) >= 61 And RecordStore.ur(vx_Index) <= 70 Then
                vx_Amount = vx_Amount + 15
            ElseIf RecordStore.ur(vx_Index) >= 71 And RecordStore.ur(vx_Index) <= 80 Then
                vx_Amount = vx_Amount + 18
            ElseIf RecordStore.ur(vx_Index) >= 81 And RecordStore.ur(vx_Index) <= 90 Then
                vx_Amount = vx_Amount + 20
            ElseIf RecordStore.ur(vx_Index) >= 91 And RecordStore.ur(vx_Index) <= 100 Then
                vx_Amount = vx_Amount + 25
            End If
            If RecordStore.uw(vx_Index) >= 0 And RecordStore.uw(vx_Index) <= 20 Then
                vx_Amount = vx_Amount + 2
            ElseIf RecordStore.uw(vx_Index) >= 21 And RecordStore.uw(vx_Index) <= 30 Then
                vx_Amount = vx_Amount + 5
            ElseIf RecordStore.uw(vx_Index) >= 31 And RecordStore.uw(vx_Index) <= 40 Then
                vx_Amount = vx_Amount + 7
            ElseIf RecordStore.uw(vx_Index) >= 41 And RecordStore.uw(vx_Index) <= 50 Then
                vx_Amount = vx_Amount + 9
            ElseIf RecordStore.uw(vx_Index) >= 51 And RecordStore.uw(vx_Index) <= 60 Then
                vx_Amount = vx_Amount + 12
            ElseIf RecordStore.uw(vx_Index) >= 61 And RecordStore.uw(vx_Index) <= 70 Then
                vx_Amount = vx_Amount + 15
            ElseIf RecordStore.uw(vx_Index) >= 71 And RecordStore.uw(vx_Index) <= 80 Then
                vx_Amount = vx_Amount + 18
            ElseIf RecordStore.uw(vx_Index) >= 81 And RecordStore.uw(vx_Index) <= 90 Then
                vx_Amount = vx_Amount + 20
            ElseIf RecordStore.uw(vx_Index) >= 91 And RecordStore.uw(vx_Index) <= 100 Then
                vx_Amount = vx_Amount + 25
            End If
            ' 400000L * vx_Amount is computed as a Long, / then gives a Double, and CLng rounds
            ' it. The largest sum, 50 + 25 + 25 = 100, gives exactly 400000.
            vx_Amount = CLng(400000L * vx_Amount / 100)
            Return vx_Amount
        Catch ex As Exception
            ' A failure inside the Try, such as an index outside ur or uw, is logged, and the
            ' partial point sum is returned without being scaled.
            Call WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
            Return vx_Amount
        Finally
            b = 0
            vx_Amount = 0L
        End Try
    End Function
    ''' <summary>
    ''' Like ComputeBaseAmount, but it scales to 1000000 and takes the second factor from vx_Rating
    ''' instead of ur and uw. The average bands give 1, 2, 3, 5, 7, 9, 25, 35 or 50 points, and the
    ''' rating bands add 2, 3, 4, 6, 8, 28, 35, 42 or 50. Example: an average of 75 gives 25 and a
    ''' rating of 55 adds 8, so the result is 1000000 * 33 / 100 = 330000.
    ''' </summary>
    Function ComputePremium(ByVal vx_Index As Integer, ByVal vx_Rating As Integer) As Long
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Average As Integer
        Dim b As Integer = 0
        Dim vx_Amount As Long = 0L
        ' As in ComputeBaseAmount, the average is computed outside the Try, so a bad index is not
        ' logged but thrown.
        vx_Average = CInt((RecordStore.vi(vx_Index) + RecordStore.vj(vx_Index) + RecordStore.vl(vx_Index) + RecordStore.vk(vx_Index)) / 4)

        Try
            If vx_Average >= 0 And vx_Average <= 20 Then
                vx_Amount = 1
            ElseIf vx_Average >= 21 And vx_Average <= 30 Then
                vx_Amount = 2
            ElseIf vx_Average >= 31 And vx_Average <= 40 Then
                vx_Amount = 3
            ElseIf vx_Average >= 41 And vx_Average <= 50 Then
                vx_Amount = 5
            ElseIf vx_Average >= 51 And vx_Average <= 60 Then
                vx_Amount = 7
            ElseIf vx_Average >= 61 And vx_Average <= 70 Then
                vx_Amount = 9
            ElseIf vx_Average >= 71 And vx_Average <= 80 Then
                vx_Amount = 25
            ElseIf vx_Average >= 81 And vx_Average <= 90 Then
                vx_Amount = 35
            ElseIf vx_Average >= 91 And vx_Average <= 100 Then
                vx_Amount = 50
            End If
            If vx_Rating >= 0 And vx_Rating <= 20 Then
                vx_Amount = vx_Amount + 2
            ElseIf vx_Rating >= 21 And vx_Rating <= 30 Then
                vx_Amount = vx_Amount + 3
            ElseIf vx_Rating >= 31 And vx_Rating <= 40 Then
                vx_Amount = vx_Amount + 4
            ElseIf vx_Rating >= 41 And vx_Rating <= 50 Then
                vx_Amount = vx_Amount + 6
            ElseIf vx_Rating >= 51 And vx_Rating <= 60 Then
                vx_Amount = vx_Amount + 8
            ElseIf vx_Rating >= 61 And vx_Rating <= 70 Then
                vx_Amount = vx_Amount + 28
            ElseIf vx_Rating >= 71 And vx_Rating <= 80 Then
                vx_Amount = vx_Amount + 35
            ElseIf vx_Rating >= 81 And vx_Rating <= 90 Then
                vx_Amount = vx_Amount + 42
            ElseIf vx_Rating >= 91 And vx_Rating <= 100 Then
                vx_Amount = vx_Amount + 50
            End If
            ' The maximum, 50 + 50 = 100 points, gives exactly 1000000. An average and a rating
            ' that are both outside 0..100 give 0.
            vx_Amount = CLng(1000000L * vx_Amount / 100)
            Return vx_Amount
        Catch ex As Exception
            Call WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
            Return vx_Amount
        Finally
            b = 0
            vx_Amount = 0L
        End Try
    End Function
    ''' <summary>
    ''' Returns a random bonus drawn from the band of the row's average rating, the mean of vi, vj,
    ''' vk and vl at vx_Index: 30..74 draws 2..5, rising to 20..28 for 96..1000. An average below 30
    ''' gets 0. The average is taken before the Try, so a bad index throws to the caller.
    ''' </summary>
    Function ComputeBonus(ByVal vx_Index As Integer) As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Bonus, vx_Average As Integer
        Dim b As Integer = 0
        vx_Bonus = 0
        vx_Average = CInt((RecordStore.vi(vx_Index) + RecordStore.vj(vx_Index) + RecordStore.vl(vx_Index) + RecordStore.vk(vx_Index)) / 4)

        Try
            If vx_Average >= 30 And vx_Average <= 74 Then
                vx_Bonus = CInt(RandomBetween(2, 5))
            ElseIf vx_Average >= 75 And vx_Average <= 80 Then
                vx_Bonus = CInt(RandomBetween(3, 6))
            ElseIf vx_Average >= 81 And vx_Average <= 85 Then
                vx_Bonus = CInt(RandomBetween(6, 10))
            ElseIf vx_Average >= 86 And vx_Average <= 91 Then
                vx_Bonus = CInt(RandomBetween(10, 15))
            ElseIf vx_Average >= 92 And vx_Average <= 95 Then
                vx_Bonus = CInt(RandomBetween(15, 20))
            ElseIf vx_Average >= 96 And vx_Average <= 1000 Then
                vx_Bonus = CInt(RandomBetween(20, 28))
            End If
            ' Return copies vx_Bonus before Finally resets it to 0.
            Return vx_Bonus
        Catch ex As Exception
            Call WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
            Return vx_Bonus
        Finally
            b = 0
            vx_Bonus = 0
        End Try
    End Function
    ''' <summary>
    ''' Returns a share of a fixed base of 500000. The percentage is the sum of five banded parts
    ''' taken from BaseScores, ItemStock, ItemLevels, ItemFlags and ItemRanks at vx_Index. Each part
    ''' ranges from 1..3 for values 0..10 up to a fixed 20 for 91..10000, so with all five values in
    ''' range the percentage lies between 5 and 100.
    ''' </summary>
    Function ComputeTotal(ByVal vx_Index As Integer) As Long
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Base As Long
        Dim b, vx_Percent As Integer
        Dim vx_Amount As Long = 0L
        vx_Percent = 0
        b = 0
        vx_Base = 500000L

        Try
            ' In each of the five tables, a value below 0 or above 10000 adds nothing.
            If BatchProcessor.BaseScores(vx_Index) >= 0 And BatchProcessor.BaseScores(vx_Index) <= 10 Then
                vx_Percent = CInt(RandomBetween(1, 3))
            ElseIf BatchProcessor.BaseScores(vx_Index) >= 11 And BatchProcessor.BaseScores(vx_Index) <= 20 Then
                vx_Percent = CInt(RandomBetween(2, 4))
            ElseIf BatchProcessor.BaseScores(vx_Index) >= 21 And BatchProcessor.BaseScores(vx_Index) <= 30 Then
                vx_Percent = CInt(RandomBetween(3, 5))
            ElseIf BatchProcessor.BaseScores(vx_Index) >= 31 And BatchProcessor.BaseScores(vx_Index) <= 40 Then
                vx_Percent = CInt(RandomBetween(5, 7))
            ElseIf BatchProcessor.BaseScores(vx_Index) >= 41 And BatchProcessor.BaseScores(vx_Index) <= 50 Then
                vx_Percent = CInt(RandomBetween(7, 9))
            ElseIf BatchProcessor.BaseScores(vx_Index) >= 51 And BatchProcessor.BaseScores(vx_Index) <= 60 Then
                vx_Percent = CInt(RandomBetween(9, 12))
            ElseIf BatchProcessor.BaseScores(vx_Index) >= 61 And BatchProcessor.BaseScores(vx_Index) <= 70 Then
                vx_Percent = CInt(RandomBetween(12, 15))
            ElseIf BatchProcessor.BaseScores(vx_Index) >= 71 And BatchProcessor.BaseScores(vx_Index) <= 80 Then
                vx_Percent = CInt(RandomBetween(15, 17))
            ElseIf BatchProcessor.BaseScores(vx_Index) >= 81 And BatchProcessor.BaseScores(vx_Index) <= 90 Then
                vx_Percent = CInt(RandomBetween(17, 19))
            ElseIf BatchProcessor.BaseScores(vx_Index) >= 91 And BatchProcessor.BaseScores(vx_Index) <= 10000 Then
                vx_Percent = 20
            End If
            If BatchProcessor.ItemStock(vx_Index) >= 0 And BatchProcessor.ItemStock(vx_Index) <= 10 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(1, 3))
            ElseIf BatchProcessor.ItemStock(vx_Index) >= 11 And BatchProcessor.ItemStock(vx_Index) <= 20 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(2, 4))
            ElseIf BatchProcessor.ItemStock(vx_Index) >= 21 And BatchProcessor.ItemStock(vx_Index) <= 30 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(3, 5))
            ElseIf BatchProcessor.ItemStock(vx_Index) >= 31 And BatchProcessor.ItemStock(vx_Index) <= 40 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(5, 7))
            ElseIf BatchProcessor.ItemStock(vx_Index) >= 41 And BatchProcessor.ItemStock(vx_Index) <= 50 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(7, 9))
            ElseIf BatchProcessor.ItemStock(vx_Index) >= 51 And BatchProcessor.ItemStock(vx_Index) <= 60 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(9, 12))
            ElseIf BatchProcessor.ItemStock(vx_Index) >= 61 And BatchProcessor.ItemStock(vx_Index) <= 70 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(12, 15))
            ElseIf BatchProcessor.ItemStock(vx_Index) >= 71 And BatchProcessor.ItemStock(vx_Index) <= 80 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(15, 17))
            ElseIf BatchProcessor.ItemStock(vx_Index) >= 81 And BatchProcessor.ItemStock(vx_Index) <= 90 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(17, 19))
            ElseIf BatchProcessor.ItemStock(vx_Index) >= 91 And BatchProcessor.ItemStock(vx_Index) <= 10000 Then
                vx_Percent = vx_Percent + 20
            End If
            If BatchProcessor.ItemLevels(vx_Index) >= 0 And BatchProcessor.ItemLevels(vx_Index) <= 10 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(1, 3))
            ElseIf BatchProcessor.ItemLevels(vx_Index) >= 11 And BatchProcessor.ItemLevels(vx_Index) <= 20 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(2, 4))
            ElseIf BatchProcessor.ItemLevels(vx_Index) >= 21 And BatchProcessor.ItemLevels(vx_Index) <= 30 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(3, 5))
            ElseIf BatchProcessor.ItemLevels(vx_Index) >= 31 And BatchProcessor.ItemLevels(vx_Index) <= 40 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(5, 7))
            ElseIf BatchProcessor.ItemLevels(vx_Index) >= 41 And BatchProcessor.ItemLevels(vx_Index) <= 50 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(7, 9))
            ElseIf BatchProcessor.ItemLevels(vx_Index) >= 51 And BatchProcessor.ItemLevels(vx_Index) <= 60 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(9, 12))
            ElseIf BatchProcessor.ItemLevels(vx_Index) >= 61 And BatchProcessor.ItemLevels(vx_Index) <= 70 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(12, 15))
            ElseIf BatchProcessor.ItemLevels(vx_Index) >= 71 And BatchProcessor.ItemLevels(vx_Index) <= 80 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(15, 17))
            ElseIf BatchProcessor.ItemLevels(vx_Index) >= 81 And BatchProcessor.ItemLevels(vx_Index) <= 90 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(17, 19))
            ElseIf BatchProcessor.ItemLevels(vx_Index) >= 91 And BatchProcessor.ItemLevels(vx_Index) <= 10000 Then
                vx_Percent = vx_Percent + 20
            End If
            If BatchProcessor.ItemFlags(vx_Index) >= 0 And BatchProcessor.ItemFlags(vx_Index) <= 10 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(1, 3))
            ElseIf BatchProcessor.ItemFlags(vx_Index) >= 11 And BatchProcessor.ItemFlags(vx_Index) <= 20 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(2, 4))
            ElseIf BatchProcessor.ItemFlags(vx_Index) >= 21 And BatchProcessor.ItemFlags(vx_Index) <= 30 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(3, 5))
            ElseIf BatchProcessor.ItemFlags(vx_Index) >= 31 And BatchProcessor.ItemFlags(vx_Index) <= 40 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(5, 7))
            ElseIf BatchProcessor.ItemFlags(vx_Index) >= 41 And BatchProcessor.ItemFlags(vx_Index) <= 50 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(7, 9))
            ElseIf BatchProcessor.ItemFlags(vx_Index) >= 51 And BatchProcessor.ItemFlags(vx_Index) <= 60 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(9, 12))
            ElseIf BatchProcessor.ItemFlags(vx_Index) >= 61 And BatchProcessor.ItemFlags(vx_Index) <= 70 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(12, 15))
            ElseIf BatchProcessor.ItemFlags(vx_Index) >= 71 And BatchProcessor.ItemFlags(vx_Index) <= 80 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(15, 17))
            ElseIf BatchProcessor.ItemFlags(vx_Index) >= 81 And BatchProcessor.ItemFlags(vx_Index) <= 90 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(17, 19))
            ElseIf BatchProcessor.ItemFlags(vx_Index) >= 91 And BatchProcessor.ItemFlags(vx_Index) <= 10000 Then
                vx_Percent = vx_Percent + 20
            End If
            If BatchProcessor.ItemRanks(vx_Index) >= 0 And BatchProcessor.ItemRanks(vx_Index) <= 10 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(1, 3))
            ElseIf BatchProcessor.ItemRanks(vx_Index) >= 11 And BatchProcessor.ItemRanks(vx_Index) <= 20 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(2, 4))
            ElseIf BatchProcessor.ItemRanks(vx_Index) >= 21 And BatchProcessor.ItemRanks(vx_Index) <= 30 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(3, 5))
            ElseIf BatchProcessor.ItemRanks(vx_Index) >= 31 And BatchProcessor.ItemRanks(vx_Index) <= 40 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(5, 7))
            ElseIf BatchProcessor.ItemRanks(vx_Index) >= 41 And BatchProcessor.ItemRanks(vx_Index) <= 50 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(7, 9))
            ElseIf BatchProcessor.ItemRanks(vx_Index) >= 51 And BatchProcessor.ItemRanks(vx_Index) <= 60 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(9, 12))
            ElseIf BatchProcessor.ItemRanks(vx_Index) >= 61 And BatchProcessor.ItemRanks(vx_Index) <= 70 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(12, 15))
            ElseIf BatchProcessor.ItemRanks(vx_Index) >= 71 And BatchProcessor.ItemRanks(vx_Index) <= 80 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(15, 17))
            ElseIf BatchProcessor.ItemRanks(vx_Index) >= 81 And BatchProcessor.ItemRanks(vx_Index) <= 90 Then
                vx_Percent = vx_Percent + CInt(RandomBetween(17, 19))
            ElseIf BatchProcessor.ItemRanks(vx_Index) >= 91 And BatchProcessor.ItemRanks(vx_Index) <= 10000 Then
                vx_Percent = vx_Percent + 20
            End If
            ' Example: parts of 8, 10, 20, 4 and 6 add up to 48 percent, and 500000 * 48 / 100 =
            ' 240000.
            vx_Amount = CLng(vx_Base * vx_Percent / 100)
            Return vx_Amount
        Catch ex As Exception
            ' A failure is logged and 0 is returned, because vx_Amount is only set on the line
            ' just before the normal Return.
            Call WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
            Return vx_Amount
        Finally
            b = 0
            vx_Amount = 0L
            vx_Percent = 0
            vx_Base = 0L
        End Try
    End Function
    ''' <summary>
    ''' Clears vx_ComboBox and fills it with a fixed list chosen by vx_Which, then sets its Text.
    ''' One key gives the full list of 71 items. The four field keys also used by LookupTableValue
    ''' and RecordSiteVisit each give one part of it. An unknown key leaves the box unchanged, and
    ''' any failure, such as a call from a thread that does not own the control, is logged rather
    ''' than thrown.
    ''' </summary>
    Sub PopulateComboBox(ByVal vx_ComboBox As ComboBox, ByVal vx_Which As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            Select Case vx_Which
                ' The full list is the four shorter lists below joined in order, 8 + 4 + 30 + 29 =
                ' 71 items. An item added to one of them has to be added here too, at the matching
                ' place.
                Case StringDecoder.GetString(1203324620)
                    vx_ComboBox.Items.Clear()
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311161))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311567))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311582))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311587))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311606))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311492))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311497))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203341545))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348678))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348692))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348696))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348719))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348735))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348620))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348626))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348652))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348659))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348551))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348555))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348568))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348590))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348595))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348480))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348502))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348516))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348521))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348543))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348941))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348962))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348977))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348871))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348892))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348898))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348912))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348806))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348811))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348827))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348843))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348863))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348749))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348769))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348784))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349186))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349206))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349223))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349238))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349242))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349134))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349150))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349155))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349175))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349060))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349078))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349083))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349102))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349116))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348995))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349014))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349018))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349033))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349051))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349455))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349468))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349487))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349503))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349391))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349395))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349410))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349431))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349322))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349336))
                    ' Text is set to the eighth item, the same string that the eight-item list
                    ' adds last.
                    vx_ComboBox.Text = StringDecoder.GetString(1203341545)
                Case StringDecoder.GetString(1203340776)
                    vx_ComboBox.Items.Clear()
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311161))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311567))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311582))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311587))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311606))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311492))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203311497))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203341545))
                    vx_ComboBox.SelectedItem = vx_ComboBox.Items(6)
                    vx_ComboBox.Text = StringDecoder.GetString(1203341545)
                ' This list holds the same four strings as LabelsB, with the second and third
                ' entries swapped.
                Case StringDecoder.GetString(1203340676)
                    vx_ComboBox.Items.Clear()
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348678))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348692))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348696))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348719))
                    vx_ComboBox.Text = StringDecoder.GetString(1203348678)
                ' These 30 items are in the same order as positions 13 to 42 of the full list.
                Case StringDecoder.GetString(1203340685)
                    vx_ComboBox.Items.Clear()
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348735))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348620))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348626))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348652))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348659))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348551))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348555))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348568))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348590))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348595))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348480))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348502))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348516))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348521))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348543))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348941))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348962))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348977))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348871))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348892))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348898))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348912))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348806))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348811))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348827))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348843))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348863))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348749))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348769))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348784))
                    vx_ComboBox.Text = StringDecoder.GetString(1203348735)
                ' These 29 items match positions 43 to 71 of the full list. The Text set at the
                ' end is the eighth item of this list.
                Case StringDecoder.GetString(1203340690)
                    vx_ComboBox.Items.Clear()
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349186))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349206))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349223))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349238))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349242))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349134))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349150))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349155))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349175))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349060))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349078))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349083))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349102))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349116))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203348995))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349014))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349018))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349033))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349051))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349455))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349468))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349487))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349503))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349391))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349395))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349410))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349431))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349322))
                    vx_ComboBox.Items.Add(StringDecoder.GetString(1203349336))
                    vx_ComboBox.Text = StringDecoder.GetString(1203349155)
            End Select
        Catch ex As Exception
            Call WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Keeps the first row of every group of rows 0..200 that share the same alv &amp; alr key, and
    ''' clears each later row, including its 16 columns of amb..amj. Rows are compared pairwise,
    ''' about 201 × 201 comparisons. A row with an empty alr is never used as a key, but it can
    ''' still be cleared when its joined key matches.
    ''' </summary>
    Sub RemoveDuplicateEntries()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Key As String
        Dim b As Integer
        Dim a As Integer = 0
        b = 0
        Dim c As Integer = 0
        vx_Key = String.Empty

        Try
            For a = 0 To 200
                If Not RecordStore.alr(a) = String.Empty Then
                    ' alv and alr are joined with no separator, so rows whose parts differ but
                    ' whose joined texts are equal count as duplicates: alv ab with alr c matches
                    ' alv a with alr bc.
                    vx_Key = RecordStore.alv(a) & RecordStore.alr(a)
                    For b = 0 To 200
                        ' AndAlso short-circuits, so the pair with b = a is rejected before the
                        ' key of row b is built.
                        If Not RecordStore.alr(a) = String.Empty AndAlso b <> a AndAlso RecordStore.alv(b) & RecordStore.alr(b) = vx_Key Then
                            ' Clearing sets alr(b) to Nothing, so when the outer loop reaches b it
                            ' is skipped and cannot clear the row that was kept.
                            RecordStore.alr(b) = Nothing
                            RecordStore.als(b) = Nothing
                            RecordStore.alt(b) = Nothing
                            RecordStore.alu(b) = Nothing
                            RecordStore.alv(b) = Nothing
                            RecordStore.alw(b) = 0
                            RecordStore.alx(b) = 0
                            RecordStore.aly(b) = 0
                            RecordStore.alz(b) = 0
                            RecordStore.ama(b) = False
                            RecordStore.aml(b) = False
                            RecordStore.amk(b) = False
                            RecordStore.amm(b) = 0
                            For c = 0 To 15
                                RecordStore.amb(b, c) = Nothing
                                RecordStore.amc(b, c) = False
                                RecordStore.amd(b, c) = Nothing
                                RecordStore.ame(b, c) = Nothing
                                RecordStore.amf(b, c) = Nothing
                                RecordStore.amg(b, c) = Nothing
                                RecordStore.amh(b, c) = 0
                                RecordStore.ami(b, c) = 0
                                RecordStore.amj(b, c) = 0
                            Next
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' A failure is logged. Rows cleared before it stay cleared, and later groups are left
            ' unchecked.
            Call WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            a = 0
            b = 0
            c = 0
            vx_Key = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Fills DataSeeder.ReservedNames(0..970) from a text file in the application base directory,
    ''' one line per slot in file order, after first setting every slot to an empty string. Lines
    ''' after the 971st are read and dropped. Unlike LoadLinesFromFile, a missing or unreadable file
    ''' is logged, not thrown, and the slots then stay empty.
    ''' </summary>
    Sub LoadNameList()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim vx_Last As Integer = 0
        Dim a As Integer = 0

        Try
            For a = 0 To 970
                DataSeeder.ReservedNames(a) = String.Empty
            Next
            Using reader As StreamReader = New StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203324624))
                Dim vx_s As String
                Do
                    vx_s = reader.ReadLine
                    If vx_s IsNot Nothing Then
                        ' The search for the first empty slot starts from 0 for every line, so an
                        ' empty line in the file is overwritten by the next line, as in
                        ' LoadLinesFromFile.
                        For a = 0 To 970
                            If DataSeeder.ReservedNames(a) = String.Empty Then
                                DataSeeder.ReservedNames(a) = vx_s
                                vx_Last = a
                                Exit For
                            End If
                        Next
                    End If
                Loop While vx_s IsNot Nothing
            End Using
        Catch ex As Exception
            Call WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            a = 0
            vx_Last = 0
        End Try
    End Sub
#End Region

End Module
