' Loads an encrypted, line-based data file into the shared arrays of RecordStore, UserTables,
' LegacyRecordTables and BatchProcessor. LoadDataFile reads every line into memory first. It then
' decrypts each non-empty line to find start and end marker lines, and walks each section between
' its markers in a fixed order. Each row is decrypted, split on "#", and its even-indexed parts
' are copied into the first free slot of the matching arrays. DataSeeder routines are called
' between sections and after the last one, so each sees the tables filled up to that point.
' Exceptions in the main block are logged and not rethrown, so everything loaded before a failure
' stays in place.
Partial Module DataFileImporter

    ''' <summary>
    ''' filePath is read whole with a StreamReader. teacherUpperBound and studentUpperBound are
    ''' inclusive last slot indexes: teacher and student rows, and their schedule rows, are matched
    ''' only against slots 0 through that bound, so a value of 99 scans 100 slots. Nothing here
    ''' clears the target arrays first. Rows go into slots that are still empty, so entries already
    ''' present stay where they are and fill slots ahead of the file's rows.
    ''' </summary>
    Public Sub LoadDataFile(ByVal filePath As String, ByVal teacherUpperBound As Integer, ByVal studentUpperBound As Integer, ByVal reservedUpperBound As Integer)

        ' Both cultures are replaced on the calling thread, and the change stays in force after
        ' the method returns, so later formatting and parsing on that thread use it too. The
        ' second argument True lets the user's system overrides apply to that culture. This must
        ' happen before the parsing below, because CInt, CLng, CDbl and CDate read the decrypted
        ' text through the current culture. Decimal separators and date order in the file
        ' therefore have to match it.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim teacherAttendanceStart, teacherAttendanceEnd, teachersStart, teachersEnd, teacherScheduleStart, teacherScheduleEnd As Integer
        Dim loadedAssembly As System.Reflection.Assembly
        Dim assemblyNameInfo As System.Reflection.AssemblyName

        Dim legacyRecordsStart, legacyRecordsEnd, itemsStart, itemsEnd, studentAttendanceStart, studentAttendanceEnd, studentsStart, studentsEnd, studentScheduleStart, studentScheduleEnd, billedStart, billedEnd, generatedStart, generatedEnd, extrasStart, extrasEnd, othersStart, othersEnd, settingsViewStart, settingsViewEnd, usersStart, usersEnd As Integer
        Dim assemblyPath As String
        Dim subjectsStart As Integer = 0
        Dim subjectsEnd As Integer = 0
        Dim weaknessesStart, weaknessesEnd, emailsStart, emailsEnd, accountsStart, accountsEnd As Integer
        Dim lines As List(Of String)
        Dim studentLocationsStart, studentLocationsEnd, schoolDetailsStart, schoolDetailsEnd, timingsStart, timingsEnd As Integer
        Dim recordsStart As Integer = 0
        Dim recordsEnd As Integer = 0
        ' Every section is bounded by a start marker line and an end marker line, and these locals
        ' hold the list index of each marker. They begin at 0, so a section whose markers never
        ' appear runs its loop From 1 To -1 and reads nothing. The same happens when only the
        ' start marker is found, or when the end marker comes before the start. In each case that
        ' section is skipped without an error.
        teachersStart = 0
        teachersEnd = 0
        teacherAttendanceStart = 0
        teacherAttendanceEnd = 0
        teacherScheduleStart = 0
        teacherScheduleEnd = 0
        studentsStart = 0
        studentsEnd = 0
        studentAttendanceStart = 0
        studentAttendanceEnd = 0
        studentScheduleStart = 0
        studentScheduleEnd = 0

        Dim otherInfoStart As Integer = 0
        Dim otherInfoEnd As Integer = 0

        Dim dataStageStart, dataStageEnd As Integer
        Dim sortValues() As Integer
        Dim sortNames() As String
        Dim threshold, contributionsStart, contributionsEnd, weightsStart, weightsEnd As Integer
        Dim detailsStart As Integer = 0
        Dim detailsEnd As Integer = 0
        dataStageStart = 0
        dataStageEnd = 0
        Dim attendanceReportStart As Integer = 0
        Dim attendanceReportEnd As Integer = 0
        Dim appVersion As Version

        Dim teacherLocationsStart As Integer = 0
        Dim teacherLocationsEnd As Integer = 0
        studentLocationsStart = 0
        studentLocationsEnd = 0
        usersStart = 0
        usersEnd = 0
        legacyRecordsStart = 0
        legacyRecordsEnd = 0
        itemsStart = 0
        itemsEnd = 0
        accountsStart = 0
        accountsEnd = 0
        generatedStart = 0
        generatedEnd = 0
        othersStart = 0
        othersEnd = 0
        extrasStart = 0
        extrasEnd = 0
        weightsStart = 0
        weightsEnd = 0
        emailsStart = 0
        emailsEnd = 0
        weaknessesStart = 0
        weaknessesEnd = 0
        contributionsStart = 0
        contributionsEnd = 0
        timingsStart = 0
        timingsEnd = 0
        schoolDetailsStart = 0
        schoolDetailsEnd = 0
        settingsViewStart = 0
        settingsViewEnd = 0
        billedStart = 0
        billedEnd = 0

        ' Four-entry work arrays, indexes 0 to 3. They are reused for every teacher and student
        ' row, and all four entries are refilled before each sort, so values from the previous row
        ' never take part in the next ranking.
        sortValues = New Integer(3) {}
        sortNames = New String(3) {}
        threshold = 0

        ' The version shown in VersionText comes from an assembly file whose path is decoded here.
        ' ReflectionOnlyLoadFrom reads the file's metadata without running its code. These calls
        ' sit outside the Try, so a missing or unreadable file throws straight to the caller
        ' instead of reaching the error log below.
        assemblyPath = StringDecoder.GetString(1203308909)
        loadedAssembly = System.Reflection.Assembly.ReflectionOnlyLoadFrom(assemblyPath)
        assemblyNameInfo = loadedAssembly.GetName()
        appVersion = assemblyNameInfo.Version
        ' The list holds the raw, still encrypted text of the whole file. Marker indexes refer to
        ' positions in this list, so the section loops can return to any row after the scan.
        lines = New List(Of String)

        Try
            Dim fields() As String

            ' The threshold depends on RecordStore.sb and is used below to force the teacher flag
            ' yf and the student flag acs. The mapping is 1 to 60, 2 to 70 and 3 to 90. For any
            ' other value the threshold stays 0, and then any score of 0 or more sets the flag.
            If RecordStore.sb = 1 Then
                threshold = 60
            ElseIf RecordStore.sb = 2 Then
                threshold = 70
            ElseIf RecordStore.sb = 3 Then
                threshold = 90
            End If

            VersionText = StringDecoder.GetString(1203308804) & appVersion.Major & StringDecoder.GetString(1203347105) & appVersion.Minor & StringDecoder.GetString(1203347105) & appVersion.Build & StringDecoder.GetString(1203347105) & appVersion.MinorRevision
            ' Both counters restart at 0 on every call. After a failure they show how many rows
            ' were placed before the exception.
            ImportedTeacherCount = 0
            ImportedStudentCount = 0

            ' The whole file is read before any parsing, so the marker scan can record indexes and
            ' each section loop can go back to them. ReadLine removes the line endings. An empty
            ' line is still added as an entry, which keeps list indexes aligned with line
            ' positions in the file.
            Using sr As New System.IO.StreamReader(filePath)
                Dim _line As String = sr.ReadLine
                Do Until _line Is Nothing
                    lines.Add(_line)
                    _line = sr.ReadLine
                Loop
            End Using

            ' Each non-empty line is decrypted and compared against every marker string. On the
            ' first match its index is recorded and Continue For skips the remaining comparisons.
            ' Data rows match no marker and are passed over here. If a marker appears twice, the
            ' later index overwrites the earlier one. Empty lines are skipped without being
            ' decrypted.
            For index As Integer = 0 To lines.Count - 1
                If lines(index).ToString <> String.Empty Then
                    ' Every data row is decrypted here once for the comparison and again later by
                    ' its section loop. If Decrypt throws on a line, the scan stops and control
                    ' passes to the Catch at the end, so no section is loaded.
                    Dim marker As String = StringCipher.Decrypt(lines(index).ToString)

                    ' Each start and end index is found independently, so the order of sections in
                    ' the file does not matter. Only the rows strictly between a pair are read.
                    ' Example: a start marker at index 10 and its end marker at index 14 give the
                    ' rows at indexes 11, 12 and 13.
                    If marker = StringDecoder.GetString(1203290436) Then
                        timingsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203290455) Then
                        timingsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292784) Then
                        contributionsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292675) Then
                        contributionsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203290501) Then
                        subjectsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203290514) Then
                        subjectsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203290226) Then
                        recordsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203290127) Then
                        recordsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203290375) Then
                        teachersStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203290385) Then
                        teachersEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203295255) Then
                        teacherAttendanceStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203295276) Then
                        teacherAttendanceEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203295685) Then
                        teacherScheduleStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203295696) Then
                        teacherScheduleEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203290664) Then
                        studentsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203290680) Then
                        studentsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203295727) Then
                        studentAttendanceStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203295738) Then
                        studentAttendanceEnd = index
                        Continue For
                    End If
                    If marker = StringDecoder.GetString(1203291624) Then
                        otherInfoStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203291525) Then
                        otherInfoEnd = index
                        Continue For
                    End If
                    If marker = StringDecoder.GetString(1203291568) Then
                        detailsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203291459) Then
                        detailsEnd = index
                        Continue For
                    End If
                    If marker = StringDecoder.GetString(1203291731) Then
                        dataStageStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203291765) Then
                        dataStageEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203291692) Then
                        attendanceReportStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203291710) Then
                        attendanceReportEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292142) Then
                        teacherLocationsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292153) Then
                        teacherLocationsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292087) Then
                        studentLocationsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203291983) Then
                        studentLocationsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292355) Then
                        usersStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292376) Then
                        usersEnd = index
                        Continue For
                    End If
                    If marker = StringDecoder.GetString(1203292606) Then
                        legacyRecordsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292500) Then
                        legacyRecordsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292428) Then
                        itemsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292443) Then
                        itemsEnd = index
                        Continue For
                    End If
                    If marker = StringDecoder.GetString(1203310974) Then
                        accountsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203310856) Then
                        accountsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203293075) Then
                        generatedStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203293090) Then
                        generatedEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203293892) Then
                        othersStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203293916) Then
                        othersEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203293845) Then
                        extrasStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203293859) Then
                        extrasEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292848) Then
                        weightsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203292737) Then
                        weightsEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203291315) Then
                        emailsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203291209) Then
                        emailsEnd = index
                        Continue For
                    End If
                    If marker = StringDecoder.GetString(1203291235) Then
                        weaknessesStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203291256) Then
                        weaknessesEnd = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203293789) Then
                        schoolDetailsStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203293806) Then
                        schoolDetailsEnd = index
                        Continue For
                    End If
                    If marker = StringDecoder.GetString(1203294175) Then
                        settingsViewStart = index
                        Continue For
                    End If

                    If marker = StringDecoder.GetString(1203294191) Then
                        settingsViewEnd = index
                        Continue For
                    End If
                    If marker = StringDecoder.GetString(1203294645) Then
                        billedStart = index
                        Continue For
                    End If
                    If marker = StringDecoder.GetString(1203294530) Then
                        billedEnd = index
                        Continue For
                    End If

                End If
            Next

            ' This split gives fields an array before the first Array.Clear, which calls
            ' fields.GetLowerBound(0). Without it, fields would still be Nothing at that point
            ' whenever the subjects section placed no row. It reads the line right after the
            ' subjects start marker, or index 1 of the list when that marker is absent. A file of
            ' fewer than two lines therefore fails here, and the Catch ends the load.
            Dim firstLine As String = StringCipher.Decrypt(lines(subjectsStart + 1))
            fields = firstLine.Split("#")
            ' Subject rows go into the first of 17 slots, 0 through 16, whose tp is empty, and
            ' Exit For stops after one placement. Slots already named before this call are kept.
            ' Once all 17 are filled, further rows find no free slot and are dropped without
            ' notice.
            For row As Integer = subjectsStart + 1 To subjectsEnd - 1
                For slot As Integer = 0 To 16
                    If RecordStore.tp(slot) = String.Empty Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        ' Throughout this method, rows are read only at the even positions 0, 2, 4
                        ' and so on of the "#" split. The odd-indexed parts are never read. A row
                        ' that splits into too few parts throws an IndexOutOfRangeException, which
                        ' the Catch handles.
                        fields = decoded.Split("#")
                        RecordStore.tp(slot) = fields(0)
                        RecordStore.tq(slot) = CInt(fields(2))
                        RecordStore.tr(slot) = CInt(fields(4))
                        RecordStore.ts(slot) = CInt(fields(6))
                        RecordStore.tt(slot) = CInt(fields(8))
                        Exit For
                    End If
                Next
            Next

            ' Array.Clear sets the parts left over from the last row to Nothing but keeps the
            ' array itself. The next clear can then still call GetLowerBound even if the following
            ' section reads no rows. Each section reassigns fields through Split before it reads
            ' any part.
            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)

            ' A timings slot counts as free while tw is 0. A row whose part 4 parses to 0 leaves
            ' that slot free, so the next row overwrites all of its values. Example: rows whose tw
            ' values are 5, 0 and 7 end up in slots 0 and 1 holding 5 and 7, and the middle row's
            ' other values are replaced by the third row's.
            For row As Integer = timingsStart + 1 To timingsEnd - 1
                For slot As Integer = 0 To 9
                    If RecordStore.tw(slot) = 0 Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.tu(slot) = CInt(fields(0))
                        RecordStore.tv(slot) = CInt(fields(2))
                        RecordStore.tw(slot) = CLng(fields(4))
                        RecordStore.tx(slot) = CLng(fields(6))
                        RecordStore.ty(slot) = CLng(fields(8))
                        RecordStore.tz(slot) = CLng(fields(10))
                        RecordStore.ua(slot) = CInt(fields(12))
                        RecordStore.ub(slot) = CInt(fields(14))
                        Exit For
                    End If
                Next
            Next

            ' If any of the ten slots still has tw equal to 0, DataSeeder.InitializeTiers is
            ' called once for this check. The next two loops apply the same test to ty and ua, so
            ' it can run up to three times per load. Example: a timings section of 8 rows leaves
            ' slots 8 and 9 at 0 and triggers this call. The later checks fire as well unless
            ' InitializeTiers fills those slots.
            For slot As Integer = 0 To 9
                If RecordStore.tw(slot) = 0 Or RecordStore.tw(slot) = 0 Then
                    DataSeeder.InitializeTiers()
                    Exit For
                End If
            Next

            For slot As Integer = 0 To 9
                If RecordStore.ty(slot) = 0 Or RecordStore.ty(slot) = 0 Then
                    DataSeeder.InitializeTiers()
                    Exit For
                End If
            Next

            For slot As Integer = 0 To 9
                If RecordStore.ua(slot) = 0 Or RecordStore.ua(slot) = 0 Then
                    DataSeeder.InitializeTiers()
                    Exit For
                End If
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)

            ' Only the first row between the markers is read: Exit For leaves the row loop after
            ' it, and any further rows are ignored. The four integers come from parts 0, 2, 4 and
            ' 6 and replace whatever tl, tm, tn and to held before.
            For row As Integer = recordsStart + 1 To recordsEnd - 1
                Dim decoded As String = StringCipher.Decrypt(lines(row))
                fields = decoded.Split("#")
                RecordStore.tl = CInt(fields(0))
                RecordStore.tm = CInt(fields(2))
                RecordStore.tn = CInt(fields(4))
                RecordStore.[to] = CInt(fields(6))
                Exit For
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)

            ' ImportedTeacherCount counts only teacher rows that were actually placed. A row dropped
            ' because every slot up to teacherUpperBound is taken is not counted.
            For row As Integer = teachersStart + 1 To teachersEnd - 1
                ' A teacher slot is free while ud equals Nothing. In Visual Basic a String
                ' compared with Nothing is also equal when it is "", so a slot holding an empty
                ' name counts as free. Each row rescans from slot 0. The cost therefore grows with
                ' the number of rows already placed, and a row that finds every slot up to
                ' teacherUpperBound taken is skipped.
                For slot As Integer = 0 To teacherUpperBound
                    If RecordStore.ud(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        ImportedTeacherCount = ImportedTeacherCount + 1
                        ' yf is first set from part 294, the last part a teacher row always needs,
                        ' so every row must split into at least 295 parts. The threshold checks
                        ' below can only switch the flag on. A True read from the file is never
                        ' switched back to False.
                        RecordStore.yf(slot) = CBool(fields(294))
                        RecordStore.uc(slot) = CInt(fields(0))
                        RecordStore.ud(slot) = fields(2)
                        RecordStore.ue(slot) = fields(4)
                        RecordStore.uf(slot) = CDate(fields(6))
                        RecordStore.ug(slot) = fields(8)
                        RecordStore.uh(slot) = fields(10)
                        RecordStore.ui(slot) = fields(12)
                        RecordStore.uj(slot) = fields(14)
                        RecordStore.uk(slot) = fields(16)
                        RecordStore.ul(slot) = CBool(fields(18))
                        RecordStore.um(slot) = fields(20)
                        RecordStore.un(slot) = fields(22)
                        RecordStore.uo(slot) = CBool(fields(24))
                        RecordStore.up(slot) = fields(26)
                        RecordStore.ur(slot) = CInt(fields(28))
                        RecordStore.us(slot) = CInt(fields(30))
                        RecordStore.ut(slot) = CInt(fields(32))
                        RecordStore.uu(slot) = CInt(fields(34))
                        RecordStore.uv(slot) = CInt(fields(36))
                        RecordStore.uw(slot) = CInt(fields(38))
                        RecordStore.ux(slot) = CInt(fields(40))
                        RecordStore.uy(slot) = CBool(fields(42))
                        RecordStore.uz(slot) = CInt(fields(44))
                        RecordStore.va(slot) = CBool(fields(46))
                        RecordStore.vb(slot, 0) = fields(48)
                        RecordStore.vb(slot, 1) = fields(50)
                        RecordStore.vb(slot, 2) = fields(52)
                        RecordStore.vb(slot, 3) = fields(54)
                        RecordStore.vb(slot, 4) = fields(56)
                        RecordStore.vb(slot, 5) = fields(58)
                        RecordStore.vc(slot) = CInt(fields(60))
                        ' vd is always set to 100 for a loaded teacher, whatever the file holds.
                        ' Part 62 is not read.
                        RecordStore.vd(slot) = 100
                        RecordStore.ve(slot) = CInt(fields(64))
                        RecordStore.vf(slot) = CInt(fields(66))
                        RecordStore.vg(slot) = CInt(fields(68))
                        RecordStore.vh(slot) = CBool(fields(70))
                        RecordStore.vi(slot) = CInt(fields(72))
                        ' After the four checks, yf is True if the file said so or if any of vi,
                        ' vj, vl or vk reaches the threshold. Example with sb equal to 2, giving a
                        ' threshold of 70: scores 40, 65, 71 and 10 turn the flag on because 71 is
                        ' at least 70. Scores 40, 65, 69 and 10 leave it as read from part 294.
                        If RecordStore.vi(slot) >= threshold Then
                            RecordStore.yf(slot) = True
                        End If
                        RecordStore.vj(slot) = CInt(fields(74))
                        If RecordStore.vj(slot) >= threshold Then
                            RecordStore.yf(slot) = True
                        End If
                        RecordStore.vl(slot) = CInt(fields(76))
                        If RecordStore.vl(slot) >= threshold Then
                            RecordStore.yf(slot) = True
                        End If
                        RecordStore.vk(slot) = CInt(fields(78))
                        If RecordStore.vk(slot) >= threshold Then
                            RecordStore.yf(slot) = True
                        End If
                        RecordStore.vm(slot, 0) = CInt(fields(80))
                        RecordStore.vm(slot, 1) = CInt(fields(82))
                        RecordStore.vm(slot, 2) = CInt(fields(84))
                        RecordStore.vm(slot, 3) = CInt(fields(86))
                        RecordStore.vm(slot, 4) = CInt(fields(88))
                        RecordStore.vm(slot, 5) = CInt(fields(90))
                        RecordStore.vm(slot, 6) = CInt(fields(92))
                        RecordStore.vm(slot, 7) = CInt(fields(94))
                        RecordStore.vm(slot, 8) = CInt(fields(96))
                        RecordStore.vm(slot, 9) = CInt(fields(98))
                        RecordStore.vm(slot, 10) = CInt(fields(100))
                        RecordStore.vm(slot, 11) = CInt(fields(102))
                        RecordStore.vn(slot, 0) = CInt(fields(104))
                        RecordStore.vn(slot, 1) = CInt(fields(106))
                        RecordStore.vn(slot, 2) = CInt(fields(108))
                        RecordStore.vn(slot, 3) = CInt(fields(110))
                        RecordStore.vn(slot, 4) = CInt(fields(112))
                        RecordStore.vn(slot, 5) = CInt(fields(114))
                        RecordStore.vn(slot, 6) = CInt(fields(116))
                        RecordStore.vn(slot, 7) = CInt(fields(118))
                        RecordStore.vn(slot, 8) = CInt(fields(120))
                        RecordStore.vn(slot, 9) = CInt(fields(122))
                        RecordStore.vn(slot, 10) = CInt(fields(124))
                        RecordStore.vn(slot, 11) = CInt(fields(126))
                        RecordStore.vp(slot, 0) = CInt(fields(128))
                        RecordStore.vp(slot, 1) = CInt(fields(130))
                        RecordStore.vp(slot, 2) = CInt(fields(132))
                        RecordStore.vp(slot, 3) = CInt(fields(134))
                        RecordStore.vp(slot, 4) = CInt(fields(136))
                        RecordStore.vp(slot, 5) = CInt(fields(138))
                        RecordStore.vp(slot, 6) = CInt(fields(140))
                        RecordStore.vp(slot, 7) = CInt(fields(142))
                        RecordStore.vp(slot, 8) = CInt(fields(144))
                        RecordStore.vp(slot, 9) = CInt(fields(146))
                        RecordStore.vp(slot, 10) = CInt(fields(148))
                        RecordStore.vp(slot, 11) = CInt(fields(150))
                        RecordStore.vo(slot, 0) = CInt(fields(152))
                        RecordStore.vo(slot, 1) = CInt(fields(154))
                        RecordStore.vo(slot, 2) = CInt(fields(156))
                        RecordStore.vo(slot, 3) = CInt(fields(158))
                        RecordStore.vo(slot, 4) = CInt(fields(160))
                        RecordStore.vo(slot, 5) = CInt(fields(162))
                        RecordStore.vo(slot, 6) = CInt(fields(164))
                        RecordStore.vo(slot, 7) = CInt(fields(166))
                        RecordStore.vo(slot, 8) = CInt(fields(168))
                        RecordStore.vo(slot, 9) = CInt(fields(170))
                        RecordStore.vo(slot, 10) = CInt(fields(172))
                        RecordStore.vo(slot, 11) = CInt(fields(174))
                        RecordStore.vq(slot) = CDate(fields(176))
                        RecordStore.vr(slot) = CBool(fields(178))
                        RecordStore.vs(slot) = CDate(fields(180))
                        RecordStore.vt(slot) = CInt(fields(182))
                        RecordStore.vu(slot) = CInt(fields(184))
                        RecordStore.vv(slot) = CInt(fields(186))
                        RecordStore.vw(slot) = CInt(fields(188))
                        RecordStore.vx(slot) = CInt(fields(190))
                        RecordStore.vy(slot) = CInt(fields(192))
                        RecordStore.vz(slot) = CLng(fields(194))
                        RecordStore.wa(slot) = CLng(fields(196))
                        RecordStore.wb(slot) = CLng(fields(198))
                        RecordStore.wc(slot) = CLng(fields(200))
                        RecordStore.wd(slot) = CLng(fields(202))
                        RecordStore.wg(slot) = CBool(fields(204))
                        RecordStore.wh(slot) = fields(206)
                        RecordStore.wi(slot) = fields(208)
                        RecordStore.wk(slot) = CLng(fields(210))
                        RecordStore.wj(slot) = CLng(fields(212))
                        RecordStore.wp(slot) = CInt(fields(214))
                        RecordStore.wq(slot) = CInt(fields(216))
                        RecordStore.wr(slot) = CInt(fields(218))
                        RecordStore.ws(slot) = CInt(fields(220))
                        RecordStore.wt(slot) = CInt(fields(222))
                        RecordStore.wu(slot) = CInt(fields(224))
                        RecordStore.wv(slot) = CInt(fields(226))
                        RecordStore.ww(slot) = CInt(fields(228))
                        RecordStore.wx(slot) = CInt(fields(230))
                        RecordStore.wy(slot) = CDate(fields(232))
                        RecordStore.wz(slot) = CDate(fields(234))
                        RecordStore.xa(slot) = CLng(fields(236))
                        RecordStore.xb(slot) = CLng(fields(238))
                        RecordStore.xc(slot) = CLng(fields(240))
                        RecordStore.xd(slot) = CLng(fields(242))
                        RecordStore.xe(slot) = CLng(fields(244))
                        RecordStore.xf(slot) = CLng(fields(246))
                        RecordStore.xg(slot) = CLng(fields(248))
                        RecordStore.xh(slot) = CLng(fields(250))
                        RecordStore.xi(slot) = CLng(fields(252))
                        RecordStore.xj(slot) = CLng(fields(254))
                        RecordStore.xk(slot) = CLng(fields(256))
                        RecordStore.xl(slot) = CLng(fields(258))
                        RecordStore.xm(slot) = CLng(fields(260))
                        RecordStore.xn(slot) = CLng(fields(262))
                        RecordStore.xo(slot) = CLng(fields(264))
                        RecordStore.xp(slot) = CLng(fields(266))
                        RecordStore.xu(slot) = CLng(fields(268))
                        RecordStore.xv(slot) = CInt(fields(270))
                        RecordStore.xw(slot) = CInt(fields(272))
                        RecordStore.xx(slot) = CInt(fields(274))
                        RecordStore.xy(slot) = CInt(fields(276))
                        RecordStore.xz(slot) = CInt(fields(278))
                        RecordStore.ya(slot) = fields(280)
                        RecordStore.yc(slot) = fields(282)
                        RecordStore.yd(slot) = CInt(fields(284))
                        RecordStore.ye(slot) = fields(286)
                        RecordStore.uq(slot) = CBool(fields(288))
                        RecordStore.wf(slot) = CDate(fields(290))
                        RecordStore.we(slot) = CInt(fields(292))
                        ' we is recomputed only when the value read from part 292 is below 85, so
                        ' a stored 85 or more is kept. The four scores from parts 72, 74, 76 and
                        ' 78 are sorted in place with ReverseCaseInsensitiveComparer, and
                        ' sortNames is rearranged in step with them. Whichever value lands at
                        ' index 0 picks the band below.
                        If RecordStore.we(slot) < 85 Then
                            sortValues(0) = CInt(fields(72))
                            sortValues(1) = CInt(fields(74))
                            sortValues(2) = CInt(fields(76))
                            sortValues(3) = CInt(fields(78))
                            sortNames(0) = StringDecoder.GetString(1203340776)
                            sortNames(1) = StringDecoder.GetString(1203340676)
                            sortNames(2) = StringDecoder.GetString(1203340685)
                            sortNames(3) = StringDecoder.GetString(1203340690)
                            Dim teacherComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                            System.Array.Sort(sortValues, sortNames, teacherComparer)
                            ' The bands cover every integer from 0 to 100 with no gaps: 0 to 20,
                            ' 21 to 40, 41 to 60, 61 to 80, 81 to 90 and 91 to 100. Example: a
                            ' leading value of 75 falls in the fourth band, so we becomes CInt of
                            ' ScoreHelpers.RandomBetween(88, 90). A leading value below 0 or above
                            ' 100 matches no band and leaves the stored value below 85 unchanged.
                            If sortValues(0) >= 0 And sortValues(0) <= 20 Then
                                RecordStore.we(slot) = CInt(ScoreHelpers.RandomBetween(85, 86))
                            ElseIf sortValues(0) >= 21 And sortValues(0) <= 40 Then
                                RecordStore.we(slot) = CInt(ScoreHelpers.RandomBetween(86, 87))
                            ElseIf sortValues(0) >= 41 And sortValues(0) <= 60 Then
                                RecordStore.we(slot) = CInt(ScoreHelpers.RandomBetween(87, 88))
                            ElseIf sortValues(0) >= 61 And sortValues(0) <= 80 Then
                                RecordStore.we(slot) = CInt(ScoreHelpers.RandomBetween(88, 90))
                            ElseIf sortValues(0) >= 81 And sortValues(0) <= 90 Then
                                RecordStore.we(slot) = CInt(ScoreHelpers.RandomBetween(90, 92))
                            ElseIf sortValues(0) >= 91 And sortValues(0) <= 100 Then
                                RecordStore.we(slot) = CInt(ScoreHelpers.RandomBetween(92, 95))
                            End If
                        End If
                        ' yg starts False for every teacher loaded, regardless of the file.
                        RecordStore.yg(slot) = False

                        ' The trailing block is read only when the split gives more than 297
                        ' parts, so shorter rows still load. For those rows, xq through zd for
                        ' this slot are not touched and keep whatever they held before the call.
                        If fields.Length > 297 Then
                            RecordStore.xq(slot) = CLng(fields(298))
                            RecordStore.xr(slot) = CLng(fields(300))
                            RecordStore.xs(slot) = CLng(fields(302))
                            RecordStore.xt(slot) = CLng(fields(304))
                            RecordStore.yi(slot) = CInt(fields(306))
                            RecordStore.yj(slot) = CInt(fields(308))
                            RecordStore.yk(slot) = fields(310)
                            RecordStore.yh(slot) = fields(312)
                            RecordStore.ym(slot) = CInt(fields(314))
                            RecordStore.yn(slot) = CInt(fields(316))
                            RecordStore.yo(slot) = CBool(fields(318))
                            RecordStore.yp(slot) = CBool(fields(320))
                            RecordStore.yq(slot) = CLng(fields(322))
                            RecordStore.yr(slot) = CDate(fields(324))
                            RecordStore.ys(slot) = CDate(fields(326))
                            RecordStore.yt(slot) = CBool(fields(328))
                            RecordStore.yu(slot) = CBool(fields(330))
                            RecordStore.yv(slot) = CBool(fields(332))
                            RecordStore.yw(slot) = fields(334)
                            RecordStore.yx(slot) = CInt(fields(336))
                            RecordStore.yy(slot) = CInt(fields(338))
                            RecordStore.yz(slot) = CLng(fields(340))
                            RecordStore.za(slot) = CBool(fields(342))
                            RecordStore.zb(slot) = CBool(fields(344))
                            RecordStore.zc(slot) = fields(346)
                            RecordStore.zd(slot) = fields(348)
                        End If
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)

            ' Schedule rows are matched to teachers by part 0, compared with ud, a decoded
            ' separator and ue joined together. This must run after the teacher section, because
            ' it reads the names stored there. Every slot up to teacherUpperBound is checked, so
            ' when two teachers produce the same joined key, both receive the entry.
            For row As Integer = teacherScheduleStart + 1 To teacherScheduleEnd - 1
                Dim decoded As String = StringCipher.Decrypt(lines(row))
                fields = decoded.Split("#")
                ' Rows whose part 0 is empty are skipped entirely. Otherwise part 2 is appended to
                ' the first empty cell among entries 0 to 500 of that teacher's yb row. A 502nd
                ' entry for the same teacher is dropped.
                If fields(0) <> String.Empty Then
                    For slot As Integer = 0 To teacherUpperBound
                        If fields(0) = RecordStore.ud(slot) + StringDecoder.GetString(1203339491) + RecordStore.ue(slot) Then
                            For entry As Integer = 0 To 500
                                If RecordStore.yb(slot, entry) = String.Empty Then
                                    RecordStore.yb(slot, entry) = fields(2)
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
                ' The parts are cleared after each schedule row. The next row replaces the array
                ' through Split anyway, and the clear also leaves fields non-empty for the clear
                ' after the loop.
                System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            Next
            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)

            ' Students follow the same first-free-slot rule as teachers, keyed on zf. ImportedStudentCount
            ' counts only rows actually placed.
            For row As Integer = studentsStart + 1 To studentsEnd - 1
                ' Students follow the same free-slot test as teachers, with zf in place of ud, so
                ' an empty name also marks a free slot. Slots are scanned from 0 through
                ' studentUpperBound inclusive. Rows beyond that capacity are skipped without being
                ' counted.
                For slot As Integer = 0 To studentUpperBound
                    If RecordStore.zf(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        ImportedStudentCount = ImportedStudentCount + 1
                        ' acs is first taken from part 274 and can afterwards only be switched on,
                        ' either by the threshold checks below or by the account-code pass at the
                        ' end of the load.
                        RecordStore.acs(slot) = CBool(fields(274))
                        RecordStore.ze(slot) = CInt(fields(0))
                        RecordStore.zf(slot) = fields(2)
                        RecordStore.zg(slot) = fields(4)
                        RecordStore.zh(slot) = CInt(fields(6))
                        RecordStore.zi(slot) = CBool(fields(8))
                        RecordStore.zj(slot) = fields(10)
                        RecordStore.zk(slot) = fields(12)
                        RecordStore.zl(slot) = fields(14)
                        RecordStore.zm(slot, 0) = fields(16)
                        RecordStore.zm(slot, 1) = fields(18)
                        RecordStore.zm(slot, 2) = fields(20)
                        RecordStore.zm(slot, 3) = fields(22)
                        RecordStore.zo(slot) = CInt(fields(24))
                        RecordStore.zp(slot) = CInt(fields(26))
                        RecordStore.zq(slot) = CInt(fields(28))
                        RecordStore.zr(slot) = CInt(fields(30))
                        RecordStore.zs(slot) = CInt(fields(32))
                        RecordStore.zt(slot) = CInt(fields(34))
                        RecordStore.zu(slot) = CInt(fields(36))
                        RecordStore.zv(slot) = CBool(fields(38))
                        RecordStore.zw(slot, 0) = fields(40)
                        RecordStore.zw(slot, 1) = fields(42)
                        RecordStore.zw(slot, 2) = fields(44)
                        RecordStore.zw(slot, 3) = fields(46)
                        RecordStore.zw(slot, 4) = fields(48)
                        RecordStore.zw(slot, 5) = fields(50)
                        RecordStore.zx(slot) = CInt(fields(52))
                        ' zy is always 100 for a loaded student. Part 54 is not read.
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = CInt(fields(56))
                        RecordStore.aaa(slot) = CInt(fields(58))
                        RecordStore.aab(slot) = CBool(fields(60))
                        RecordStore.aac(slot) = CInt(fields(62))
                        RecordStore.aad(slot) = CInt(fields(64))
                        RecordStore.aae(slot) = CInt(fields(66))
                        RecordStore.aaf(slot) = CInt(fields(68))
                        RecordStore.aag(slot) = CInt(fields(70))
                        ' The student flag follows the same rule as the teacher flag. acs becomes
                        ' True when any of aag, aah, aai or aaj reaches the threshold chosen from
                        ' RecordStore.sb.
                        If RecordStore.aag(slot) >= threshold Then
                            RecordStore.acs(slot) = True
                        End If
                        RecordStore.aah(slot) = CInt(fields(72))
                        If RecordStore.aah(slot) >= threshold Then
                            RecordStore.acs(slot) = True
                        End If
                        RecordStore.aai(slot) = CInt(fields(74))
                        If RecordStore.aai(slot) >= threshold Then
                            RecordStore.acs(slot) = True
                        End If
                        RecordStore.aaj(slot) = CInt(fields(76))
                        If RecordStore.aaj(slot) >= threshold Then
                            RecordStore.acs(slot) = True
                        End If
                        RecordStore.aak(slot, 0) = CInt(fields(78))
                        RecordStore.aak(slot, 1) = CInt(fields(80))
                        RecordStore.aak(slot, 2) = CInt(fields(82))
                        RecordStore.aak(slot, 3) = CInt(fields(84))
                        RecordStore.aak(slot, 4) = CInt(fields(86))
                        RecordStore.aak(slot, 5) = CInt(fields(88))
                        RecordStore.aak(slot, 6) = CInt(fields(90))
                        RecordStore.aak(slot, 7) = CInt(fields(92))
                        RecordStore.aak(slot, 8) = CInt(fields(94))
                        RecordStore.aak(slot, 9) = CInt(fields(96))
                        RecordStore.aak(slot, 10) = CInt(fields(98))
                        RecordStore.aak(slot, 11) = CInt(fields(100))
                        RecordStore.aal(slot, 0) = CInt(fields(102))
                        RecordStore.aal(slot, 1) = CInt(fields(104))
                        RecordStore.aal(slot, 2) = CInt(fields(106))
                        RecordStore.aal(slot, 3) = CInt(fields(108))
                        RecordStore.aal(slot, 4) = CInt(fields(110))
                        RecordStore.aal(slot, 5) = CInt(fields(112))
                        RecordStore.aal(slot, 6) = CInt(fields(114))
                        RecordStore.aal(slot, 7) = CInt(fields(116))
                        RecordStore.aal(slot, 8) = CInt(fields(118))
                        RecordStore.aal(slot, 9) = CInt(fields(120))
                        RecordStore.aal(slot, 10) = CInt(fields(122))
                        RecordStore.aal(slot, 11) = CInt(fields(124))
                        RecordStore.aam(slot, 0) = CInt(fields(126))
                        RecordStore.aam(slot, 1) = CInt(fields(128))
                        RecordStore.aam(slot, 2) = CInt(fields(130))
                        RecordStore.aam(slot, 3) = CInt(fields(132))
                        RecordStore.aam(slot, 4) = CInt(fields(134))
                        RecordStore.aam(slot, 5) = CInt(fields(136))
                        RecordStore.aam(slot, 6) = CInt(fields(138))
                        RecordStore.aam(slot, 7) = CInt(fields(140))
                        RecordStore.aam(slot, 8) = CInt(fields(142))
                        RecordStore.aam(slot, 9) = CInt(fields(144))
                        RecordStore.aam(slot, 10) = CInt(fields(146))
                        RecordStore.aam(slot, 11) = CInt(fields(148))
                        RecordStore.aan(slot, 0) = CInt(fields(150))
                        RecordStore.aan(slot, 1) = CInt(fields(152))
                        RecordStore.aan(slot, 2) = CInt(fields(154))
                        RecordStore.aan(slot, 3) = CInt(fields(156))
                        RecordStore.aan(slot, 4) = CInt(fields(158))
                        RecordStore.aan(slot, 5) = CInt(fields(160))
                        RecordStore.aan(slot, 6) = CInt(fields(162))
                        RecordStore.aan(slot, 7) = CInt(fields(164))
                        RecordStore.aan(slot, 8) = CInt(fields(166))
                        RecordStore.aan(slot, 9) = CInt(fields(168))
                        RecordStore.aan(slot, 10) = CInt(fields(170))
                        RecordStore.aan(slot, 11) = CInt(fields(172))
                        RecordStore.aao(slot) = CInt(fields(174))
                        RecordStore.aap(slot) = CInt(fields(176))
                        RecordStore.aaq(slot) = CLng(fields(178))
                        RecordStore.aar(slot) = CLng(fields(180))
                        RecordStore.aas(slot) = CInt(fields(182))
                        RecordStore.aat(slot) = CLng(fields(184))
                        RecordStore.aax(slot) = CBool(fields(186))
                        RecordStore.aay(slot) = fields(188)
                        RecordStore.aaz(slot) = fields(190)
                        RecordStore.aba(slot) = CLng(fields(192))
                        RecordStore.abb(slot) = CLng(fields(194))
                        RecordStore.aav(slot) = CLng(fields(196))
                        RecordStore.abg(slot) = CLng(fields(198))
                        RecordStore.abh(slot) = CLng(fields(200))
                        RecordStore.abi(slot) = CLng(fields(202))
                        RecordStore.abj(slot) = CLng(fields(204))
                        RecordStore.abk(slot) = CLng(fields(206))
                        RecordStore.abl(slot) = CLng(fields(208))
                        RecordStore.abm(slot) = CLng(fields(210))
                        RecordStore.abn(slot) = CLng(fields(212))
                        RecordStore.abo(slot) = CLng(fields(214))
                        RecordStore.abp(slot) = CLng(fields(216))
                        RecordStore.abq(slot) = CLng(fields(218))
                        RecordStore.abr(slot) = CLng(fields(220))
                        RecordStore.abs(slot) = CLng(fields(222))
                        RecordStore.abt(slot) = CLng(fields(224))
                        RecordStore.abu(slot) = CLng(fields(226))
                        RecordStore.abv(slot) = CLng(fields(228))
                        RecordStore.abw(slot) = CInt(fields(230))
                        RecordStore.abx(slot) = CInt(fields(232))
                        RecordStore.aby(slot) = CInt(fields(234))
                        RecordStore.abz(slot) = CInt(fields(236))
                        RecordStore.aca(slot) = CInt(fields(238))
                        RecordStore.acb(slot) = CInt(fields(240))
                        RecordStore.acc(slot) = CInt(fields(242))
                        RecordStore.acd(slot) = CInt(fields(244))
                        RecordStore.ace(slot) = CInt(fields(246))
                        RecordStore.acf(slot) = CDate(fields(248))
                        RecordStore.acg(slot) = CDate(fields(250))
                        RecordStore.ach(slot) = CBool(fields(252))
                        RecordStore.aci(slot) = fields(254)
                        RecordStore.acj(slot) = CInt(fields(256))
                        RecordStore.ack(slot) = CInt(fields(258))
                        RecordStore.acl(slot) = CInt(fields(260))
                        RecordStore.acm(slot) = CInt(fields(262))
                        RecordStore.acp(slot) = fields(264)
                        RecordStore.acq(slot) = CInt(fields(266))
                        RecordStore.acr(slot) = fields(268)
                        RecordStore.aaw(slot) = CDate(fields(270))
                        RecordStore.aau(slot) = CInt(fields(272))
                        ' Unlike the teacher rule, aau is recomputed for every student, not only
                        ' when the stored value is below 85. The scores are entered in the order
                        ' aag, aah, aaj, aai, then sorted with the same comparer, and the value at
                        ' index 0 picks the same bands as for teachers. The value read from part
                        ' 272 survives only when that leading value lies outside 0 to 100.
                        ' Example: a leading 95 gives CInt of RandomBetween(92, 95).
                        sortValues(0) = RecordStore.aag(slot)
                        sortValues(1) = RecordStore.aah(slot)
                        sortValues(2) = RecordStore.aaj(slot)
                        sortValues(3) = RecordStore.aai(slot)
                        sortNames(0) = StringDecoder.GetString(1203340776)
                        sortNames(1) = StringDecoder.GetString(1203340676)
                        sortNames(2) = StringDecoder.GetString(1203340685)
                        sortNames(3) = StringDecoder.GetString(1203340690)
                        Dim studentComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                        System.Array.Sort(sortValues, sortNames, studentComparer)
                        If sortValues(0) >= 0 And sortValues(0) <= 20 Then
                            RecordStore.aau(slot) = CInt(ScoreHelpers.RandomBetween(85, 86))
                        ElseIf sortValues(0) >= 21 And sortValues(0) <= 40 Then
                            RecordStore.aau(slot) = CInt(ScoreHelpers.RandomBetween(86, 87))
                        ElseIf sortValues(0) >= 41 And sortValues(0) <= 60 Then
                            RecordStore.aau(slot) = CInt(ScoreHelpers.RandomBetween(87, 88))
                        ElseIf sortValues(0) >= 61 And sortValues(0) <= 80 Then
                            RecordStore.aau(slot) = CInt(ScoreHelpers.RandomBetween(88, 90))
                        ElseIf sortValues(0) >= 81 And sortValues(0) <= 90 Then
                            RecordStore.aau(slot) = CInt(ScoreHelpers.RandomBetween(90, 92))
                        ElseIf sortValues(0) >= 91 And sortValues(0) <= 100 Then
                            RecordStore.aau(slot) = CInt(ScoreHelpers.RandomBetween(92, 95))
                        End If
                        ' act starts False for every student loaded.
                        RecordStore.act(slot) = False
                        ' The optional block is read only when the split gives more than 277
                        ' parts. Otherwise acu through adb for this slot keep their previous
                        ' contents.
                        If fields.Length > 277 Then
                            RecordStore.acu(slot) = CInt(fields(278))
                            RecordStore.acw(slot) = fields(280)
                            RecordStore.acv(slot) = fields(282)
                            RecordStore.acy(slot) = CInt(fields(284))
                            RecordStore.acz(slot) = CInt(fields(286))
                            RecordStore.ada(slot) = CBool(fields(288))
                            RecordStore.adb(slot) = CBool(fields(290))
                        End If
                        ' These four assignments lie outside the length check. Each student row
                        ' must therefore split into at least 299 parts. A shorter row throws at
                        ' this point, after the earlier values for the slot are already stored,
                        ' and the Catch ends the load.
                        RecordStore.zm(slot, 4) = fields(292)
                        RecordStore.zm(slot, 5) = fields(294)
                        RecordStore.zm(slot, 6) = fields(296)
                        RecordStore.zn(slot) = fields(298)
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Student schedule rows match on part 0 equal to zf alone, with no second name joined
            ' to it. This must run after the student section. Part 2 is appended to the first
            ' empty cell among entries 0 to 500 of aco for every matching slot up to
            ' studentUpperBound.
            For row As Integer = studentScheduleStart + 1 To studentScheduleEnd - 1
                Dim decoded As String = StringCipher.Decrypt(lines(row))
                fields = decoded.Split("#")
                If fields(0) <> String.Empty Then
                    For slot As Integer = 0 To studentUpperBound
                        If fields(0) = RecordStore.zf(slot) Then
                            For entry As Integer = 0 To 500
                                If RecordStore.aco(slot, entry) = String.Empty Then
                                    RecordStore.aco(slot, entry) = fields(2)
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If

                System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            Next
            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)

            ' Rows go into the first of 501 slots whose amo is empty. amx through anb are set to 0
            ' instead of being read, and parts 18 to 26 are skipped. Reading resumes at part 28.
            For row As Integer = otherInfoStart + 1 To otherInfoEnd - 1
                For slot As Integer = 0 To 500
                    If RecordStore.amo(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.amo(slot) = fields(0)
                        RecordStore.amp(slot) = CInt(fields(2))
                        RecordStore.amq(slot) = CInt(fields(4))
                        RecordStore.amr(slot) = CInt(fields(6))
                        RecordStore.ams(slot) = CInt(fields(8))
                        RecordStore.amt(slot) = CLng(fields(10))
                        RecordStore.amu(slot) = CInt(fields(12))
                        RecordStore.amv(slot) = CLng(fields(14))
                        RecordStore.amw(slot) = fields(16)
                        RecordStore.amx(slot) = 0
                        RecordStore.amy(slot) = 0
                        RecordStore.amz(slot) = 0
                        RecordStore.ana(slot) = 0
                        RecordStore.anb(slot) = 0
                        RecordStore.anc(slot) = fields(28)
                        RecordStore.ane(slot) = CDate(fields(30))
                        RecordStore.anf(slot) = fields(32)
                        RecordStore.ang(slot) = fields(34)
                        Exit For
                    End If
                Next
            Next

            ' DataSeeder.FillSecondaryBatch runs at this fixed point: after the amo rows are
            ' stored and before the studio, stage, report and location sections are read. Moving
            ' the call changes which of these tables are already filled when it runs.
            DataSeeder.FillSecondaryBatch()

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Studio rows take the first of 251 slots whose BookedStudioNames entry is empty. ans
            ' is always set False for a loaded row. Both amounts, parts 18 and 20, are parsed as
            ' Long.
            For row As Integer = detailsStart + 1 To detailsEnd - 1
                For slot As Integer = 0 To 250
                    If RecordStore.BookedStudioNames(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.anh(slot) = CInt(fields(0))
                        RecordStore.BookedStudioNames(slot) = fields(2)
                        RecordStore.anj(slot) = CInt(fields(4))
                        RecordStore.ank(slot) = CInt(fields(6))
                        RecordStore.anl(slot) = CInt(fields(8))
                        RecordStore.anm(slot) = CInt(fields(10))
                        RecordStore.ann(slot) = fields(12)
                        RecordStore.ano(slot) = fields(14)
                        RecordStore.BookedStudioOwners(slot) = fields(16)
                        RecordStore.anq(slot) = CLng(fields(18))
                        RecordStore.BookedStudioPrices(slot) = CLng(fields(20))
                        RecordStore.ans(slot) = False
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Stage rows take the first of 501 slots whose anz is empty. Parts 0 to 14 fill eight
            ' arrays, and part 10 is converted with CBool.
            For row As Integer = dataStageStart + 1 To dataStageEnd - 1
                For slot As Integer = 0 To 500
                    If RecordStore.anz(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.any(slot) = CInt(fields(0))
                        RecordStore.anz(slot) = fields(2)
                        RecordStore.aoa(slot) = fields(4)
                        RecordStore.aob(slot) = fields(6)
                        RecordStore.aoc(slot) = CInt(fields(8))
                        RecordStore.aod(slot) = CBool(fields(10))
                        RecordStore.aoe(slot) = fields(12)
                        RecordStore.aof(slot) = fields(14)
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Report rows take the first of 2001 slots whose aoh is empty. HotelDepositPercents is
            ' filled from part 14 alongside the other values.
            For row As Integer = attendanceReportStart + 1 To attendanceReportEnd - 1
                For slot As Integer = 0 To 2000
                    If RecordStore.aoh(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.aog(slot) = CInt(fields(0))
                        RecordStore.aoh(slot) = fields(2)
                        RecordStore.aoi(slot) = fields(4)
                        RecordStore.aoj(slot) = fields(6)
                        RecordStore.aok(slot) = CLng(fields(8))
                        RecordStore.aol(slot) = CLng(fields(10))
                        RecordStore.aom(slot) = CInt(fields(12))
                        RecordStore.HotelDepositPercents(slot) = CInt(fields(14))
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Location rows take the first of 501 slots whose aow is empty. ape through aph are
            ' always reset to 0 rather than read, and the date in part 18 is parsed through the
            ' thread culture set at the top.
            For row As Integer = teacherLocationsStart + 1 To teacherLocationsEnd - 1
                For slot As Integer = 0 To 500
                    If RecordStore.aow(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.aov(slot) = CInt(fields(0))
                        RecordStore.aow(slot) = fields(2)
                        RecordStore.aox(slot) = CInt(fields(4))
                        RecordStore.aoy(slot) = CInt(fields(6))
                        RecordStore.aoz(slot) = CInt(fields(8))
                        RecordStore.apa(slot) = fields(10)
                        RecordStore.apb(slot) = CLng(fields(12))
                        RecordStore.apc(slot) = CInt(fields(14))
                        RecordStore.apd(slot) = CLng(fields(16))
                        RecordStore.ape(slot) = 0
                        RecordStore.apf(slot) = 0
                        RecordStore.apg(slot) = 0
                        RecordStore.aph(slot) = 0
                        RecordStore.api(slot) = CDate(fields(18))
                        RecordStore.apj(slot) = fields(20)
                        RecordStore.apk(slot) = fields(22)
                        RecordStore.apl(slot) = fields(24)
                        Exit For
                    End If
                Next
            Next

            ' DataSeeder.FillPrimaryBatch runs after the location rows above and before the
            ' manufacturer, user, legacy and account sections.
            DataSeeder.FillPrimaryBatch()

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Manufacturer rows take the first of 151 slots whose ManufacturerNames entry is
            ' empty. ManufacturerPriceFactors receives part 4 as text with no numeric conversion.
            ' aqh is always set False.
            For row As Integer = studentLocationsStart + 1 To studentLocationsEnd - 1
                For slot As Integer = 0 To 150
                    If RecordStore.ManufacturerNames(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.ManufacturerNames(slot) = fields(0)
                        RecordStore.aqb(slot) = CLng(fields(2))
                        RecordStore.ManufacturerPriceFactors(slot) = fields(4)
                        RecordStore.ManufacturerCategories(slot) = fields(6)
                        RecordStore.aqe(slot) = fields(8)
                        RecordStore.aqf(slot) = fields(10)
                        RecordStore.ManufacturerOwners(slot) = fields(12)
                        RecordStore.aqh(slot) = False
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' User rows take the first of 21 slots, 0 through 20, whose UserNames entry is empty.
            ' A 22nd user row is dropped.
            For row As Integer = usersStart + 1 To usersEnd - 1
                For slot As Integer = 0 To 20
                    If UserTables.UserNames(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        UserTables.UserNames(slot) = fields(0)
                        UserTables.UserCreated(slot) = CDate(fields(2))
                        UserTables.UserLevels(slot) = CInt(fields(4))
                        UserTables.UserEmails(slot) = fields(6)
                        UserTables.UserPhones(slot) = fields(8)
                        UserTables.UserGroups(slot) = CInt(fields(10))
                        UserTables.UserStates(slot) = CInt(fields(12))
                        UserTables.UserRanks(slot) = CInt(fields(14))
                        UserTables.UserCodes(slot) = fields(16)
                        Exit For
                    End If

                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Legacy rows fill the first of 21 slots whose Titles entry is empty. Each row carries
            ' ten scores, parts 8 through 26, stored in Scores(slot, 0) to Scores(slot, 9).
            For row As Integer = legacyRecordsStart + 1 To legacyRecordsEnd - 1
                For slot As Integer = 0 To 20
                    If LegacyRecordTables.Titles(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        LegacyRecordTables.Titles(slot) = fields(0)
                        LegacyRecordTables.Stamps(slot) = CDate(fields(2))
                        LegacyRecordTables.Codes(slot) = fields(4)
                        LegacyRecordTables.Levels(slot) = CInt(fields(6))
                        LegacyRecordTables.Scores(slot, 0) = CInt(fields(8))
                        LegacyRecordTables.Scores(slot, 1) = CInt(fields(10))
                        LegacyRecordTables.Scores(slot, 2) = CInt(fields(12))
                        LegacyRecordTables.Scores(slot, 3) = CInt(fields(14))
                        LegacyRecordTables.Scores(slot, 4) = CInt(fields(16))
                        LegacyRecordTables.Scores(slot, 5) = CInt(fields(18))
                        LegacyRecordTables.Scores(slot, 6) = CInt(fields(20))
                        LegacyRecordTables.Scores(slot, 7) = CInt(fields(22))
                        LegacyRecordTables.Scores(slot, 8) = CInt(fields(24))
                        LegacyRecordTables.Scores(slot, 9) = CInt(fields(26))
                        LegacyRecordTables.Flags(slot) = CBool(fields(28))
                        LegacyRecordTables.Labels(slot) = fields(30)
                        Exit For
                    End If

                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Item rows take the first of 101 slots whose ItemNames entry is empty. ItemNotes is
            ' read only when the split gives more than 11 parts. Otherwise it keeps its previous
            ' value for that slot.
            For row As Integer = itemsStart + 1 To itemsEnd - 1
                For slot As Integer = 0 To 100
                    If LegacyRecordTables.ItemNames(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        LegacyRecordTables.ItemNames(slot) = fields(0)
                        LegacyRecordTables.ItemCounts(slot) = CInt(fields(2))
                        LegacyRecordTables.ItemCodes(slot) = fields(4)
                        LegacyRecordTables.ItemLabels(slot) = fields(6)
                        LegacyRecordTables.ItemLevels(slot) = CInt(fields(8))
                        LegacyRecordTables.ItemTags(slot) = fields(10)
                        If fields.Length > 11 Then
                            LegacyRecordTables.ItemNotes(slot) = fields(12)
                        End If

                        Exit For
                    End If

                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Account rows go into slots 1 through RecordStore.MaxIndex, so slot 0 of every
            ' account array is never written by this section. The final passes compare against
            ' AccountCodes(0), so that entry must come from elsewhere. A row is skipped once all
            ' slots up to MaxIndex are taken.
            For row As Integer = accountsStart + 1 To accountsEnd - 1
                For slot As Integer = 1 To RecordStore.MaxIndex
                    If BatchProcessor.AccountCodes(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        BatchProcessor.AccountCodes(slot) = fields(0)
                        BatchProcessor.PrimaryNames(slot) = fields(2)
                        BatchProcessor.AccountTypes(slot) = fields(4)
                        BatchProcessor.TertiaryNames(slot) = fields(6)
                        BatchProcessor.UnitDates(slot) = CDate(fields(8))
                        BatchProcessor.CurrentNames(slot) = fields(10)
                        BatchProcessor.AlternateNames(slot) = fields(12)
                        BatchProcessor.CreditRatings(slot) = CInt(fields(14))
                        BatchProcessor.IncomeRatings(slot) = CInt(fields(16))
                        BatchProcessor.ExpenseRatings(slot) = CInt(fields(18))
                        BatchProcessor.Agility(slot) = CInt(fields(20))
                        BatchProcessor.UnitSkillLevels(slot, 0) = CInt(fields(22))
                        BatchProcessor.UnitSkillLevels(slot, 1) = CInt(fields(24))
                        BatchProcessor.UnitSkillLevels(slot, 2) = CInt(fields(26))
                        BatchProcessor.UnitSkillLevels(slot, 3) = CInt(fields(28))
                        BatchProcessor.UnitSkillLevels(slot, 4) = CInt(fields(30))
                        BatchProcessor.UnitSkillLevels(slot, 5) = CInt(fields(32))
                        BatchProcessor.UnitSkillLevels(slot, 6) = CInt(fields(34))
                        BatchProcessor.UnitSkillLevels(slot, 7) = CInt(fields(36))
                        BatchProcessor.UnitSkillLevels(slot, 8) = CInt(fields(38))
                        BatchProcessor.UnitSkillLevels(slot, 9) = CInt(fields(40))
                        BatchProcessor.UnitSkillLevels(slot, 10) = CInt(fields(42))
                        BatchProcessor.UnitSkillLevels(slot, 11) = CInt(fields(44))
                        BatchProcessor.UnitSkillExperience(slot, 0) = CInt(fields(46))
                        BatchProcessor.UnitSkillExperience(slot, 1) = CInt(fields(48))
                        BatchProcessor.UnitSkillExperience(slot, 2) = CInt(fields(50))
                        BatchProcessor.UnitSkillExperience(slot, 3) = CInt(fields(52))
                        BatchProcessor.UnitSkillExperience(slot, 4) = CInt(fields(54))
                        BatchProcessor.UnitSkillExperience(slot, 5) = CInt(fields(56))
                        BatchProcessor.UnitSkillExperience(slot, 6) = CInt(fields(58))
                        BatchProcessor.UnitSkillExperience(slot, 7) = CInt(fields(60))
                        BatchProcessor.UnitSkillExperience(slot, 8) = CInt(fields(62))
                        BatchProcessor.UnitSkillExperience(slot, 9) = CInt(fields(64))
                        BatchProcessor.UnitSkillExperience(slot, 10) = CInt(fields(66))
                        BatchProcessor.UnitSkillExperience(slot, 11) = CInt(fields(68))
                        BatchProcessor.UnitSkillRanks(slot, 0) = CInt(fields(70))
                        BatchProcessor.UnitSkillRanks(slot, 1) = CInt(fields(72))
                        BatchProcessor.UnitSkillRanks(slot, 2) = CInt(fields(74))
                        BatchProcessor.UnitSkillRanks(slot, 3) = CInt(fields(76))
                        BatchProcessor.UnitSkillRanks(slot, 4) = CInt(fields(78))
                        BatchProcessor.UnitSkillRanks(slot, 5) = CInt(fields(80))
                        BatchProcessor.UnitSkillRanks(slot, 6) = CInt(fields(82))
                        BatchProcessor.UnitSkillRanks(slot, 7) = CInt(fields(84))
                        BatchProcessor.UnitSkillRanks(slot, 8) = CInt(fields(86))
                        BatchProcessor.UnitSkillRanks(slot, 9) = CInt(fields(88))
                        BatchProcessor.UnitSkillRanks(slot, 10) = CInt(fields(90))
                        BatchProcessor.UnitSkillRanks(slot, 11) = CInt(fields(92))
                        BatchProcessor.UnitSkillFlags(slot, 0) = CInt(fields(94))
                        BatchProcessor.UnitSkillFlags(slot, 1) = CInt(fields(96))
                        BatchProcessor.UnitSkillFlags(slot, 2) = CInt(fields(98))
                        BatchProcessor.UnitSkillFlags(slot, 3) = CInt(fields(100))
                        BatchProcessor.UnitSkillFlags(slot, 4) = CInt(fields(102))
                        BatchProcessor.UnitSkillFlags(slot, 5) = CInt(fields(104))
                        BatchProcessor.UnitSkillFlags(slot, 6) = CInt(fields(106))
                        BatchProcessor.UnitSkillFlags(slot, 7) = CInt(fields(108))
                        BatchProcessor.UnitSkillFlags(slot, 8) = CInt(fields(110))
                        BatchProcessor.UnitSkillFlags(slot, 9) = CInt(fields(112))
                        BatchProcessor.UnitSkillFlags(slot, 10) = CInt(fields(114))
                        BatchProcessor.UnitSkillFlags(slot, 11) = CInt(fields(116))
                        BatchProcessor.UnitTitles(slot) = fields(118)
                        BatchProcessor.UnitCosts(slot) = CInt(fields(120))
                        BatchProcessor.UnitHealth(slot) = CLng(fields(122))
                        BatchProcessor.UnitMaxHealth(slot) = CLng(fields(124))
                        BatchProcessor.UnitAttack(slot) = CLng(fields(126))
                        BatchProcessor.UnitDefense(slot) = CLng(fields(128))
                        BatchProcessor.UnitSpeed(slot) = CLng(fields(130))
                        BatchProcessor.UnitMagic(slot) = CLng(fields(132))
                        BatchProcessor.UnitLuck(slot) = CLng(fields(134))
                        BatchProcessor.UnitGold(slot) = CLng(fields(136))
                        BatchProcessor.UnitKills(slot) = CLng(fields(138))
                        BatchProcessor.UnitDeaths(slot) = CLng(fields(140))
                        BatchProcessor.UnitWins(slot) = CLng(fields(142))
                        BatchProcessor.UnitLosses(slot) = CLng(fields(144))
                        BatchProcessor.UnitDraws(slot) = CLng(fields(146))
                        BatchProcessor.UnitTurnsPlayed(slot) = CLng(fields(148))
                        BatchProcessor.UnitGamesPlayed(slot) = CLng(fields(150))
                        BatchProcessor.UnitBestScore(slot) = CLng(fields(152))
                        BatchProcessor.BalanceTotals(slot) = CLng(fields(154))
                        BatchProcessor.History01(slot, 0) = CLng(fields(156))
                        BatchProcessor.History01(slot, 1) = CLng(fields(158))
                        BatchProcessor.History01(slot, 2) = CLng(fields(160))
                        BatchProcessor.DebitTotals(slot, 0) = CLng(fields(162))
                        BatchProcessor.DebitTotals(slot, 1) = CLng(fields(164))
                        BatchProcessor.DebitTotals(slot, 2) = CLng(fields(166))
                        BatchProcessor.CreditTotals(slot, 0) = CLng(fields(168))
                        BatchProcessor.CreditTotals(slot, 1) = CLng(fields(170))
                        BatchProcessor.CreditTotals(slot, 2) = CLng(fields(172))
                        BatchProcessor.History04(slot, 0) = CLng(fields(174))
                        BatchProcessor.History04(slot, 1) = CLng(fields(176))
                        BatchProcessor.History04(slot, 2) = CLng(fields(178))
                        BatchProcessor.DeferredDebits(slot, 0) = CLng(fields(180))
                        BatchProcessor.DeferredDebits(slot, 1) = CLng(fields(182))
                        BatchProcessor.DeferredDebits(slot, 2) = CLng(fields(184))
                        BatchProcessor.DeferredCredits(slot, 0) = CLng(fields(186))
                        BatchProcessor.DeferredCredits(slot, 1) = CLng(fields(188))
                        BatchProcessor.DeferredCredits(slot, 2) = CLng(fields(190))
                        BatchProcessor.AdjustedDebits(slot, 0) = CLng(fields(192))
                        BatchProcessor.AdjustedDebits(slot, 1) = CLng(fields(194))
                        BatchProcessor.AdjustedDebits(slot, 2) = CLng(fields(196))
                        BatchProcessor.AdjustedCredits(slot, 0) = CLng(fields(198))
                        BatchProcessor.AdjustedCredits(slot, 1) = CLng(fields(200))
                        BatchProcessor.AdjustedCredits(slot, 2) = CLng(fields(202))
                        BatchProcessor.History09(slot, 0) = CLng(fields(204))
                        BatchProcessor.History09(slot, 1) = CLng(fields(206))
                        BatchProcessor.History09(slot, 2) = CLng(fields(208))
                        BatchProcessor.History10(slot, 0) = CLng(fields(210))
                        BatchProcessor.History10(slot, 1) = CLng(fields(212))
                        BatchProcessor.History10(slot, 2) = CLng(fields(214))
                        BatchProcessor.History11(slot, 0) = CLng(fields(216))
                        BatchProcessor.History11(slot, 1) = CLng(fields(218))
                        BatchProcessor.History11(slot, 2) = CLng(fields(220))
                        BatchProcessor.History26(slot, 0) = CLng(fields(222))
                        BatchProcessor.History26(slot, 1) = CLng(fields(224))
                        BatchProcessor.History26(slot, 2) = CLng(fields(226))
                        BatchProcessor.ClearingDebits(slot, 0) = CLng(fields(228))
                        BatchProcessor.ClearingDebits(slot, 1) = CLng(fields(230))
                        BatchProcessor.ClearingDebits(slot, 2) = CLng(fields(232))
                        BatchProcessor.ClearingCredits(slot, 0) = CLng(fields(234))
                        BatchProcessor.ClearingCredits(slot, 1) = CLng(fields(236))
                        BatchProcessor.ClearingCredits(slot, 2) = CLng(fields(238))
                        BatchProcessor.History17(slot, 0) = CLng(fields(240))
                        BatchProcessor.History17(slot, 1) = CLng(fields(242))
                        BatchProcessor.History17(slot, 2) = CLng(fields(244))
                        BatchProcessor.History18(slot, 0) = CLng(fields(246))
                        BatchProcessor.History18(slot, 1) = CLng(fields(248))
                        BatchProcessor.History18(slot, 2) = CLng(fields(250))
                        BatchProcessor.AccruedDebits(slot, 0) = CLng(fields(252))
                        BatchProcessor.AccruedDebits(slot, 1) = CLng(fields(254))
                        BatchProcessor.AccruedDebits(slot, 2) = CLng(fields(256))
                        BatchProcessor.AccruedCreditsFirst(slot, 0) = CLng(fields(258))
                        BatchProcessor.AccruedCreditsFirst(slot, 1) = CLng(fields(260))
                        BatchProcessor.AccruedCreditsFirst(slot, 2) = CLng(fields(262))
                        BatchProcessor.AccruedCreditsSecond(slot, 0) = CLng(fields(264))
                        BatchProcessor.AccruedCreditsSecond(slot, 1) = CLng(fields(266))
                        BatchProcessor.AccruedCreditsSecond(slot, 2) = CLng(fields(268))
                        BatchProcessor.History22(slot, 0) = CLng(fields(270))
                        BatchProcessor.History22(slot, 1) = CLng(fields(272))
                        BatchProcessor.History22(slot, 2) = CLng(fields(274))
                        BatchProcessor.History23(slot, 0) = CLng(fields(276))
                        BatchProcessor.History23(slot, 1) = CLng(fields(278))
                        BatchProcessor.History23(slot, 2) = CLng(fields(280))
                        BatchProcessor.ChargebackDebits(slot, 0) = CLng(fields(282))
                        BatchProcessor.ChargebackDebits(slot, 1) = CLng(fields(284))
                        BatchProcessor.ChargebackDebits(slot, 2) = CLng(fields(286))
                        BatchProcessor.DepreciationLedger(slot, 0) = CLng(fields(288))
                        BatchProcessor.DepreciationLedger(slot, 1) = CLng(fields(290))
                        BatchProcessor.DepreciationLedger(slot, 2) = CLng(fields(292))
                        BatchProcessor.ExpenseDebits(slot, 0) = CLng(fields(294))
                        BatchProcessor.ExpenseDebits(slot, 1) = CLng(fields(296))
                        BatchProcessor.ExpenseDebits(slot, 2) = CLng(fields(298))
                        BatchProcessor.GrandTotals(slot, 0) = CLng(fields(300))
                        BatchProcessor.GrandTotals(slot, 1) = CLng(fields(302))
                        BatchProcessor.GrandTotals(slot, 2) = CLng(fields(304))
                        BatchProcessor.CostLedger(slot, 0) = CLng(fields(306))
                        BatchProcessor.CostLedger(slot, 1) = CLng(fields(308))
                        BatchProcessor.CostLedger(slot, 2) = CLng(fields(310))
                        BatchProcessor.UnitMeta1(slot) = CInt(fields(312))
                        BatchProcessor.StaffLevels(slot) = CInt(fields(314))
                        BatchProcessor.MachineLevels(slot) = CInt(fields(316))
                        BatchProcessor.StorageLevels(slot) = CInt(fields(318))
                        BatchProcessor.MarketingLevels(slot) = CInt(fields(320))
                        BatchProcessor.ResearchLevels(slot) = CInt(fields(322))
                        BatchProcessor.ExpansionLevels(slot) = CInt(fields(324))
                        BatchProcessor.BaseValues(slot) = CLng(fields(326))
                        BatchProcessor.CategoryScoresA(slot, 0) = CInt(fields(328))
                        BatchProcessor.CategoryScoresA(slot, 1) = CInt(fields(330))
                        BatchProcessor.CategoryScoresA(slot, 2) = CInt(fields(332))
                        BatchProcessor.CategoryScoresA(slot, 3) = CInt(fields(334))
                        BatchProcessor.CategoryScoresB(slot, 0) = CInt(fields(336))
                        BatchProcessor.CategoryScoresB(slot, 1) = CInt(fields(338))
                        BatchProcessor.CategoryScoresB(slot, 2) = CInt(fields(340))
                        BatchProcessor.CategoryScoresB(slot, 3) = CInt(fields(342))
                        BatchProcessor.CategoryScoresC(slot, 0) = CInt(fields(344))
                        BatchProcessor.CategoryScoresC(slot, 1) = CInt(fields(346))
                        BatchProcessor.CategoryScoresC(slot, 2) = CInt(fields(348))
                        BatchProcessor.CategoryScoresC(slot, 3) = CInt(fields(350))
                        BatchProcessor.CategoryScoresD(slot, 0) = CInt(fields(352))
                        BatchProcessor.CategoryScoresD(slot, 1) = CInt(fields(354))
                        BatchProcessor.CategoryScoresD(slot, 2) = CInt(fields(356))
                        BatchProcessor.CategoryScoresD(slot, 3) = CInt(fields(358))
                        BatchProcessor.CategoryScoresE(slot, 0) = CInt(fields(360))
                        BatchProcessor.CategoryScoresE(slot, 1) = CInt(fields(362))
                        BatchProcessor.CategoryScoresE(slot, 2) = CInt(fields(364))
                        BatchProcessor.CategoryScoresE(slot, 3) = CInt(fields(366))
                        BatchProcessor.Incomes(slot) = CLng(fields(368))
                        BatchProcessor.Bonuses(slot) = CLng(fields(370))
                        BatchProcessor.DemandTotals(slot) = CLng(fields(372))
                        BatchProcessor.Interests(slot) = CLng(fields(374))
                        BatchProcessor.Expenses(slot) = CLng(fields(376))
                        ' These per-account values are reset on load instead of read: UnitIsActive
                        ' starts False and UnitSlot1 and UnitSlot2 start at 0. Parts 378 and 380
                        ' are not read.
                        BatchProcessor.UnitIsActive(slot) = False
                        BatchProcessor.UnitSlot1(slot) = 0
                        BatchProcessor.UnitSlot2(slot) = 0
                        BatchProcessor.UnitNotes2(slot) = fields(382)
                        BatchProcessor.UnitNotes3(slot) = fields(384)
                        BatchProcessor.UnitNotes4(slot) = fields(386)
                        BatchProcessor.UnitNotes5(slot) = fields(388)
                        BatchProcessor.UnitNotes6(slot) = fields(390)
                        BatchProcessor.UnitNotes1(slot) = fields(392)
                        BatchProcessor.History27(slot, 0) = CLng(fields(394))
                        BatchProcessor.History27(slot, 1) = CLng(fields(396))
                        BatchProcessor.History27(slot, 2) = CLng(fields(398))
                        BatchProcessor.UnitTags(slot) = fields(400)
                        BatchProcessor.History12(slot, 0) = CLng(fields(402))
                        BatchProcessor.History12(slot, 1) = CLng(fields(404))
                        BatchProcessor.History12(slot, 2) = CLng(fields(406))
                        BatchProcessor.UnitSlot3(slot) = 100
                        BatchProcessor.UnitSlot4(slot) = 0
                        ' ComputeValue runs after every file value above has been stored for this
                        ' slot. Anything it reads from this slot therefore reflects the row just
                        ' loaded, not the slot's earlier contents.
                        BatchProcessor.UnitSlot5(slot) = EconomyUpdater.ComputeValue(slot)
                        ' The text grid, value grid and History13 and History28 start empty or
                        ' zero for every loaded account. None of them comes from the file.
                        BatchProcessor.UnitTextGrid(slot, 0) = String.Empty
                        BatchProcessor.UnitTextGrid(slot, 1) = String.Empty
                        BatchProcessor.UnitTextGrid(slot, 2) = String.Empty
                        BatchProcessor.UnitTextGrid(slot, 3) = String.Empty
                        BatchProcessor.UnitTextGrid(slot, 4) = String.Empty
                        BatchProcessor.UnitTextGrid(slot, 5) = String.Empty
                        BatchProcessor.UnitTextGrid(slot, 6) = String.Empty
                        BatchProcessor.UnitTextGrid(slot, 7) = String.Empty
                        BatchProcessor.UnitTextGrid(slot, 8) = String.Empty
                        BatchProcessor.UnitTextGrid(slot, 9) = String.Empty
                        BatchProcessor.UnitValueGrid(slot, 0) = 0
                        BatchProcessor.UnitValueGrid(slot, 1) = 0
                        BatchProcessor.UnitValueGrid(slot, 2) = 0
                        BatchProcessor.UnitValueGrid(slot, 3) = 0
                        BatchProcessor.UnitValueGrid(slot, 4) = 0
                        BatchProcessor.UnitValueGrid(slot, 5) = 0
                        BatchProcessor.UnitValueGrid(slot, 6) = 0
                        BatchProcessor.UnitValueGrid(slot, 7) = 0
                        BatchProcessor.UnitValueGrid(slot, 8) = 0
                        BatchProcessor.UnitValueGrid(slot, 9) = 0
                        BatchProcessor.History13(slot, 0) = 0
                        BatchProcessor.History13(slot, 1) = 0
                        BatchProcessor.History13(slot, 2) = 0
                        BatchProcessor.History28(slot, 0) = 0
                        BatchProcessor.History28(slot, 1) = 0
                        BatchProcessor.History28(slot, 2) = 0

                        ' When part 400 is empty, UnitTags gets a decoded default text, so a
                        ' loaded account never keeps an empty tag.
                        If BatchProcessor.UnitTags(slot) = String.Empty Then
                            BatchProcessor.UnitTags(slot) = StringDecoder.GetString(1203310886)

                        End If
                        ' These ledgers are zeroed on load, and parts 408 through 494 are skipped.
                        ' Reading resumes at part 496.
                        BatchProcessor.AdjustmentLedger(slot, 0) = 0
                        BatchProcessor.AdjustmentLedger(slot, 1) = 0
                        BatchProcessor.AdjustmentLedger(slot, 2) = 0
                        BatchProcessor.History32(slot, 0) = 0
                        BatchProcessor.History32(slot, 1) = 0
                        BatchProcessor.History32(slot, 2) = 0
                        BatchProcessor.DiscountCredits(slot, 0) = 0
                        BatchProcessor.DiscountCredits(slot, 1) = 0
                        BatchProcessor.DiscountCredits(slot, 2) = 0
                        BatchProcessor.BonusLedger(slot, 0) = 0
                        BatchProcessor.BonusLedger(slot, 1) = 0
                        BatchProcessor.BonusLedger(slot, 2) = 0
                        BatchProcessor.CommissionDebits(slot, 0) = 0
                        BatchProcessor.CommissionDebits(slot, 1) = 0
                        BatchProcessor.CommissionDebits(slot, 2) = 0
                        ' History14 and History29 come from parts 496 to 506. Every account row
                        ' must therefore split into at least 507 parts before the optional block
                        ' is even considered.
                        BatchProcessor.History14(slot, 0) = CLng(fields(496))
                        BatchProcessor.History14(slot, 1) = CLng(fields(498))
                        BatchProcessor.History14(slot, 2) = CLng(fields(500))
                        BatchProcessor.History29(slot, 0) = CLng(fields(502))
                        BatchProcessor.History29(slot, 1) = CLng(fields(504))
                        BatchProcessor.History29(slot, 2) = CLng(fields(506))

                        ' The trailing stamp, code and label values are read only when the split
                        ' gives more than 507 parts. Shorter rows leave those arrays unchanged for
                        ' this slot.
                        If fields.Length > 507 Then
                            BatchProcessor.UnitStamp6(slot) = CLng(fields(508))
                            BatchProcessor.UnitCode(slot) = fields(510)
                            BatchProcessor.UnitCodeTime(slot) = CLng(fields(512))
                            BatchProcessor.UnitCodeAlternate(slot) = fields(514)
                            BatchProcessor.UnitCodeAlternateTime(slot) = CLng(fields(516))
                            BatchProcessor.UnitLabel(slot) = fields(518)
                            BatchProcessor.UnitLabelTime(slot) = CLng(fields(520))
                            BatchProcessor.UnitSummary(slot) = fields(522)
                        End If
                        Exit For

                    End If

                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)

            ' IntValueEight is set to 95 on every load, whatever the file holds.
            IntValueEight = 95
            ' A weight slot counts as free while QualityWeights is 0, and only slots 0 to 3 exist.
            ' A row whose part 0 parses to 0 leaves its slot free, so the next row overwrites all
            ' five of its values. A fifth row with every slot taken is dropped.
            For row As Integer = weightsStart + 1 To weightsEnd - 1
                For slot As Integer = 0 To 3
                    If BatchProcessor.QualityWeights(slot) = 0 Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        BatchProcessor.QualityWeights(slot) = CLng(fields(0))
                        BatchProcessor.PriceWeights(slot) = CLng(fields(2))
                        BatchProcessor.DemandWeights(slot) = CLng(fields(4))
                        BatchProcessor.SlotFourTotals(slot) = CLng(fields(6))
                        BatchProcessor.RiskWeights(slot) = CLng(fields(8))
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Only part 0 of each row is used. As with the weights, a slot whose stored value is 0
            ' is reused by the next row, so six nonzero rows fill slots 0 to 5 and any later row
            ' is dropped.
            For row As Integer = contributionsStart + 1 To contributionsEnd - 1
                For slot As Integer = 0 To 5
                    If BatchProcessor.ContributionWeights(slot) = 0 Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        BatchProcessor.ContributionWeights(slot) = CLng(fields(0))
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Generated rows fill slots 1 through 250, so slot 0 of these arrays is not written
            ' here. The free test is an empty GeneratedNames entry.
            For row As Integer = generatedStart + 1 To generatedEnd - 1
                For slot As Integer = 1 To 250
                    If BatchProcessor.GeneratedNames(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        BatchProcessor.GeneratedNames(slot) = fields(0)
                        BatchProcessor.ItemDates(slot) = CDate(fields(2))
                        BatchProcessor.ItemCodes(slot) = fields(4)
                        BatchProcessor.ItemDescriptions(slot) = fields(6)
                        BatchProcessor.BaseScores(slot) = CInt(fields(8))
                        BatchProcessor.ItemStock(slot) = CInt(fields(10))
                        BatchProcessor.ItemLevels(slot) = CInt(fields(12))
                        BatchProcessor.ItemFlags(slot) = CInt(fields(14))
                        BatchProcessor.ItemRanks(slot) = CInt(fields(16))
                        BatchProcessor.Claims(slot) = fields(18)
                        BatchProcessor.ItemSlots(slot) = CInt(fields(20))
                        BatchProcessor.ItemCharges(slot) = CInt(fields(22))
                        Exit For
                    End If

                Next
            Next

            ' DataSeeder.GenerateRecords is called right after the generated rows above are stored
            ' and before the remaining sections are read.
            DataSeeder.GenerateRecords()

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Rows take the first of 11 slots whose apw is empty, and each stores one text and
            ' three integers.
            For row As Integer = othersStart + 1 To othersEnd - 1
                For slot As Integer = 0 To 10
                    If RecordStore.apw(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.apw(slot) = fields(0)
                        RecordStore.apx(slot) = CInt(fields(2))
                        RecordStore.apy(slot) = CInt(fields(4))
                        RecordStore.apz(slot) = CInt(fields(6))
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Rows take the first of 301 slots whose avx is empty. awh is filled from part 34,
            ' after awo, not in alphabetical order.
            For row As Integer = extrasStart + 1 To extrasEnd - 1
                For slot As Integer = 0 To 300
                    If RecordStore.avx(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.avx(slot) = fields(0)
                        RecordStore.avy(slot) = CDate(fields(2))
                        RecordStore.avz(slot) = fields(4)
                        RecordStore.awa(slot) = fields(6)
                        RecordStore.awb(slot) = CInt(fields(8))
                        RecordStore.awc(slot) = CInt(fields(10))
                        RecordStore.awd(slot) = CInt(fields(12))
                        RecordStore.awe(slot) = CInt(fields(14))
                        RecordStore.awf(slot) = CInt(fields(16))
                        RecordStore.awg(slot) = CInt(fields(18))
                        RecordStore.awi(slot) = CInt(fields(20))
                        RecordStore.awj(slot) = CInt(fields(22))
                        RecordStore.awk(slot) = CInt(fields(24))
                        RecordStore.awl(slot) = CInt(fields(26))
                        RecordStore.awm(slot) = fields(28)
                        RecordStore.awn(slot) = CInt(fields(30))
                        RecordStore.awo(slot) = CDate(fields(32))
                        RecordStore.awh(slot) = CInt(fields(34))
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' These rows are not split. The encrypted line is stored, then decrypted in place, so
            ' if Decrypt throws, the slot keeps the encrypted text. Each row rescans from slot 0.
            ' The work therefore grows with the square of the row count: 60,001 slots filled in
            ' turn take about 1.8 billion free-slot tests.
            For row As Integer = emailsStart + 1 To emailsEnd - 1
                For slot As Integer = 0 To 60000
                    If RecordStore.OldSingleRecords(slot) = Nothing Then
                        RecordStore.OldSingleRecords(slot) = lines(row)
                        RecordStore.OldSingleRecords(slot) = StringCipher.Decrypt(RecordStore.OldSingleRecords(slot))
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' This section follows the same store-then-decrypt pattern as the one above, with
            ' 35,001 slots in OldAlbumRecords. Each row again rescans from slot 0.
            For row As Integer = weaknessesStart + 1 To weaknessesEnd - 1
                For slot As Integer = 0 To 35000
                    If RecordStore.OldAlbumRecords(slot) = Nothing Then
                        RecordStore.OldAlbumRecords(slot) = lines(row)
                        RecordStore.OldAlbumRecords(slot) = StringCipher.Decrypt(RecordStore.OldAlbumRecords(slot))
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Rows take the first of 26 slots whose aop is empty. TourCommissionPercents is filled
            ' from part 6 as an integer.
            For row As Integer = schoolDetailsStart + 1 To schoolDetailsEnd - 1
                For slot As Integer = 0 To 25
                    If RecordStore.aop(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.aoo(slot) = CInt(fields(0))
                        RecordStore.aop(slot) = fields(2)
                        RecordStore.aoq(slot) = CLng(fields(4))
                        RecordStore.TourCommissionPercents(slot) = CInt(fields(6))
                        RecordStore.aos(slot) = CLng(fields(8))
                        RecordStore.aot(slot) = fields(10)
                        RecordStore.aou(slot) = fields(12)
                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Rows take the first of 101 slots whose aqr is empty. CDbl parses parts 8 and 10
            ' through the thread culture, so they need that culture's decimal separator. The four
            ' aqx flags come from parts 12 to 18, and aqy always starts False.
            For row As Integer = settingsViewStart + 1 To settingsViewEnd - 1
                For slot As Integer = 0 To 100
                    If RecordStore.aqr(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.aqr(slot) = fields(0)
                        RecordStore.aqs(slot) = fields(2)
                        RecordStore.aqt(slot) = CLng(fields(4))
                        RecordStore.aqu(slot) = CLng(fields(6))
                        RecordStore.aqv(slot) = CDbl(fields(8))
                        RecordStore.aqw(slot) = CDbl(fields(10))
                        RecordStore.aqx(slot, 0) = CBool(fields(12))
                        RecordStore.aqx(slot, 1) = CBool(fields(14))
                        RecordStore.aqx(slot, 2) = CBool(fields(16))
                        RecordStore.aqx(slot, 3) = CBool(fields(18))
                        RecordStore.aqy(slot) = False

                        Exit For
                    End If
                Next
            Next

            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)
            ' Rows take the first of 3001 slots whose awt is empty. Each needs at least 51 parts,
            ' because part 50 is always read.
            For row As Integer = billedStart + 1 To billedEnd - 1
                For slot As Integer = 0 To 3000
                    If RecordStore.awt(slot) = Nothing Then
                        Dim decoded As String = StringCipher.Decrypt(lines(row))
                        fields = decoded.Split("#")
                        RecordStore.awt(slot) = fields(0)
                        RecordStore.awu(slot) = fields(2)
                        RecordStore.awv(slot) = CDate(fields(4))
                        RecordStore.aww(slot) = fields(6)
                        RecordStore.awx(slot) = fields(8)
                        RecordStore.awy(slot, 0) = fields(10)
                        RecordStore.awy(slot, 1) = fields(12)
                        RecordStore.awy(slot, 2) = fields(14)
                        RecordStore.awy(slot, 3) = fields(16)
                        RecordStore.awy(slot, 4) = fields(18)
                        RecordStore.awy(slot, 5) = fields(20)
                        RecordStore.awz(slot) = fields(22)
                        RecordStore.axa(slot) = fields(24)
                        RecordStore.axb(slot) = CDate(fields(26))
                        RecordStore.axc(slot) = CInt(fields(28))
                        RecordStore.axf(slot) = CLng(fields(30))
                        RecordStore.axg(slot) = CLng(fields(32))
                        RecordStore.axh(slot) = CBool(fields(34))
                        RecordStore.axi(slot) = CInt(fields(36))
                        RecordStore.axj(slot) = CInt(fields(38))
                        RecordStore.axk(slot) = CInt(fields(40))
                        RecordStore.axl(slot) = CInt(fields(42))
                        RecordStore.axd(slot) = fields(44)
                        RecordStore.axe(slot) = fields(46)
                        RecordStore.axm(slot) = CInt(fields(48))
                        RecordStore.axn(slot) = CBool(fields(50))
                        Exit For
                    End If
                Next
            Next

            ' This is the last clear, made after every section has been read and before the
            ' follow-up seeding calls.
            System.Array.Clear(fields, fields.GetLowerBound(0), fields.Length)

            ' DataSeeder.LoadLimits is called once all file sections are loaded.
            DataSeeder.LoadLimits()

            ' Only when BoolFlagOne is set, the labels are loaded and MergeEntries is called with
            ' AccountCodes(IntValueOne). IntValueOne must therefore be a valid index into
            ' AccountCodes at this point.
            If BoolFlagOne Then
                DataSeeder.LoadLabels()
                BatchProcessor.MergeEntries(0, IntValueOne, BatchProcessor.AccountCodes(IntValueOne), True)
            End If

            ' DataSeeder.GenerateSquads runs after every section and the merge above. The flag
            ' passes below come after it.
            DataSeeder.GenerateSquads()

            ' The raw text is released here, because the remaining passes work only on the filled
            ' arrays.
            lines = Nothing

            ' Any student slot from 0 to 500 with a non-empty zf whose zj equals AccountCodes(0)
            ' gets acs set True, whether the slot came from the file or was filled earlier. Not
            ' applies only to the empty-name test. And evaluates both comparisons.
            For slot As Integer = 0 To 500
                If Not RecordStore.zf(slot) = String.Empty And RecordStore.zj(slot) = BatchProcessor.AccountCodes(0) Then
                    RecordStore.acs(slot) = True
                End If
            Next

            ' Likewise, any teacher slot from 0 to 3000 with a non-empty ud whose up equals
            ' AccountCodes(0) gets yf set True, on top of the threshold rule applied during
            ' loading.
            For slot As Integer = 0 To 3000
                If Not RecordStore.ud(slot) = String.Empty And RecordStore.up(slot) = BatchProcessor.AccountCodes(0) Then
                    RecordStore.yf(slot) = True
                End If
            Next

        Catch ex As Exception
            ' The log entry joins a decoded prefix, the message, a decoded separator and
            ' ex.ToString, which adds the exception type and stack trace. The exception is not
            ' rethrown, so the caller cannot tell success from failure by the call alone. Sections
            ' before the failing row stay loaded and later ones stay untouched.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' This runs on success and failure alike. Assigning Nothing sets the Integer locals to
            ' 0 and drops this method's references to the line list, the work arrays and the
            ' assembly objects.
            subjectsStart = Nothing
            subjectsEnd = Nothing
            recordsStart = Nothing
            recordsEnd = Nothing
            teachersStart = Nothing
            teachersEnd = Nothing
            teacherAttendanceStart = Nothing
            teacherAttendanceEnd = Nothing
            teacherScheduleStart = Nothing
            teacherScheduleEnd = Nothing
            studentsStart = Nothing
            studentsEnd = Nothing
            studentAttendanceStart = Nothing
            studentAttendanceEnd = Nothing
            studentScheduleStart = Nothing
            studentScheduleEnd = Nothing
            otherInfoStart = Nothing
            otherInfoEnd = Nothing
            detailsStart = Nothing
            detailsEnd = Nothing
            dataStageStart = Nothing
            dataStageEnd = Nothing
            attendanceReportStart = Nothing
            attendanceReportEnd = Nothing
            teacherLocationsStart = Nothing
            teacherLocationsEnd = Nothing
            studentLocationsStart = Nothing
            studentLocationsEnd = Nothing
            usersStart = Nothing
            usersEnd = Nothing
            legacyRecordsStart = Nothing
            legacyRecordsEnd = Nothing
            itemsStart = Nothing
            itemsEnd = Nothing
            accountsStart = Nothing
            accountsEnd = Nothing
            generatedStart = Nothing
            generatedEnd = Nothing
            othersStart = Nothing
            othersEnd = Nothing
            extrasStart = Nothing
            extrasEnd = Nothing
            weightsStart = Nothing
            weightsEnd = Nothing
            emailsStart = Nothing
            emailsEnd = Nothing
            weaknessesStart = Nothing
            weaknessesEnd = Nothing
            contributionsStart = Nothing
            contributionsEnd = Nothing
            timingsStart = Nothing
            timingsEnd = Nothing
            schoolDetailsStart = Nothing
            schoolDetailsEnd = Nothing
            settingsViewStart = Nothing
            settingsViewEnd = Nothing
            billedStart = Nothing
            billedEnd = Nothing
            sortValues = Nothing
            sortNames = Nothing
            threshold = Nothing
            assemblyPath = Nothing
            loadedAssembly = Nothing
            assemblyNameInfo = Nothing
            appVersion = Nothing
            lines = Nothing
        End Try
    End Sub
End Module
