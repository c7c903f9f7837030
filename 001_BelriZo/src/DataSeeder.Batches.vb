Imports System.Globalization
Imports System.IO
Imports System.Threading

Partial Friend Module DataSeeder

    ''' <summary>
    ''' Reads Naskah.TXT from the application folder into a 971-slot buffer. It then fills every
    ''' empty ReservedNames slot up to RecordStore.MaxData with a random line that no other slot
    ''' holds.
    ''' </summary>
    Public Sub LoadUniqueWords()
        ' The en-US culture is set on the thread and not restored here, so it stays in effect for
        ' later code on this thread.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)  'Menset culture info sementara terhadap bahasa inggris
        'deklarasi variabel 
        Dim fileLines(970) As String  'Variabel naskah mysql sementara
        Dim lastLineIndex As Integer = 0  'Kapasitas naskah

        'ReservedNames = Array tentang apa aja yang akan dibaca
        'MaxData = berapa banyak materi yang diproses
        Dim lineIndex As Integer = 0   'nomor urut data yang dipilih
        Dim slotIndex As Integer = 0  'Nomor urut data berjalan sesuai urutan 1,2,3,dst
        Dim scanIndex As Integer = 0 'Nomor urut lineIndex berjalan sesuai urutan 1,2,3,dst
        Dim pickedLine As String

        'deklarasi input
        Dim Control As Boolean = False 'akan true bila dimakan
        Dim Control_Cek As Boolean = False ' kontrol untuk inner loop

        ' There is no Catch, so a missing Naskah.TXT or any other error reaches the caller after
        ' Finally runs. In that case ReservedNames can be left partly filled.
        Try
            'ambil data naskah
            Using temp As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & "Naskah.TXT")
                Dim content As String

                Do
                    content = temp.ReadLine()
                    If content IsNot Nothing Then
                        slotIndex = 0
                        Do
                            ' VB string "=" treats Nothing and "" as equal, so unused array slots
                            ' count as empty. A blank line from the file is stored as "" and still
                            ' counts as empty, so the next line overwrites it. Each line takes the
                            ' first empty slot, which keeps the file order. Once 971 non-blank
                            ' lines are stored, further lines are read and dropped.
                            If fileLines(slotIndex) = String.Empty Then
                                fileLines(slotIndex) = content
                                ' This holds the index of the last slot written, not a count. For
                                ' example, three lines fill slots 0 to 2 and leave it at 2. It
                                ' stays 0 when the file has no lines.
                                lastLineIndex = slotIndex  're-used variabel fungsi dibawah
                                Exit Do
                            End If
                            slotIndex = slotIndex + 1
                        Loop Until slotIndex > 970
                    End If
                Loop Until content Is Nothing
            End Using

            'mengakumulasikan data menjadi jadwal
            For slotIndex = 0 To RecordStore.MaxData
                ' Slots that already hold a name are kept. Only slots that are "" or Nothing get a
                ' new pick. ReservedNames must have at least RecordStore.MaxData + 1 elements.
                If ReservedNames(slotIndex) = String.Empty Then 'ada data kosong
                    Control = False
                    ' A pick is kept only if no entry in ReservedNames equals it. The lines within
                    ' the drawn range must therefore include at least as many distinct non-blank
                    ' values as there are empty slots, or this loop never ends.
                    Do Until Control = True
                        lineIndex = 0  're-used variabel lineIndex
                        lineIndex = ScoreHelpers.RandomBetween(0, lastLineIndex)  're-used dari fungsi didalam
                        pickedLine = fileLines(lineIndex)
                        'cek apakah ada yang sama
                        For scanIndex = 0 To RecordStore.MaxData
                            ' The scan also compares against the current slot, which is still
                            ' empty. A blank pick therefore always matches and is redrawn, so
                            ' blank lines are never stored.
                            If ReservedNames(scanIndex) = pickedLine Then
                                Control = False 'input harus diganti
                                Exit For
                            ElseIf scanIndex = RecordStore.MaxData Then
                                ReservedNames(slotIndex) = pickedLine
                                Control = True
                            End If
                        Next scanIndex
                    Loop

                End If
            Next slotIndex

            'membersihkan memori bersama
            Array.Clear(fileLines, 0, fileLines.Length - 1)

            slotIndex = 0  're-used variabel
        Finally
            'destroy pointer & useless memory
            scanIndex = 0
            Control = Nothing
            ' The Array.Clear call above covers indexes 0 to 969, and this line sets slot 970.
            fileLines(970) = Nothing
            lastLineIndex = 0
            lineIndex = 0
            slotIndex = 0
            pickedLine = Nothing
            Control_Cek = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Tugas batch. For each slot from the first empty one through 500, it sets a unique
    ''' name and category, a type with its table name, a date, a teacher slot, three scores, and a
    ''' level and pay chosen from the score average.
    ''' </summary>
    Public Sub FillPrimaryBatch()
        ' The en-US culture is what makes CDate below read "month/day/year". Nothing here puts the
        ' previous culture back, so later code on this thread also runs under en-US.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)  'Menset culture info sementara terhadap bahasa inggris
        'deklarasi variabel dateText
        Dim dayNumber As Integer = 0
        Dim monthNumber As Integer = 0
        Dim yearNumber As Integer = 0
        Dim dateText As String = String.Empty
        'deklarasi variabel 
        Dim Control As Boolean = False 'akan true bila dimakan angkanya
        Dim Control2 As Boolean = False
        Dim urut_data As Integer = 0 'nomor urut data berjalan
        Dim startSlot As Integer = 0 ' nomor urut temp
        Dim roll As Integer = 0      'nomor roll pool
        Dim poolIndex As Integer = 0 'nomor roll pool temp
        Try
            ' This finds the first empty Tugas slot. Generation then starts there and runs to 500,
            ' overwriting every later slot whether it is filled or not. If no slot from 0 to 500
            ' is empty, startSlot stays 0 and all 501 records are regenerated. Tugas and every
            ' array written below need at least 501 elements.
            For urut_data = 0 To 500
                If RecordStore.Tugas(urut_data) = String.Empty Then
                    startSlot = urut_data
                    Exit For
                End If
            Next urut_data
            For urut_data = startSlot To 500
                Control = True : Control2 = False
                ' A name is redrawn until it differs from every other non-empty Tugas entry. Slots
                ' after the current one are checked as well, so names left there from an earlier
                ' fill also block a pick. The name pools must allow at least as many distinct
                ' "name factor" pairs as there are slots to fill, or this loop never ends.
                Do Until Control2 = True
                    Control = False
                    roll = 0
                    ' A pick of 1 takes a first name and marks the record "Guru", and a pick of 2
                    ' takes a tutor name and marks it "Tutor". Either way a factor word is
                    ' appended after one space.
                    roll = ScoreHelpers.RandomBetween(1, 2)
                    If roll = 1 Then
                        poolIndex = ScoreHelpers.RandomBetween(0, RecordStore.Reg_awal - 2)
                        RecordStore.Tugas(urut_data) = RecordStore.Reg_nama_awal(poolIndex)
                        poolIndex = ScoreHelpers.RandomBetween(0, RecordStore.Reg_faktor - 1)
                        RecordStore.Tugas(urut_data) = RecordStore.Tugas(urut_data) & " " & RecordStore.Reg_nama_faktor(poolIndex)
                        RecordStore.Kategori(urut_data) = "Guru"
                    ElseIf roll = 2 Then
                        poolIndex = ScoreHelpers.RandomBetween(0, RecordStore.Reg_Tutor - 2)
                        RecordStore.Tugas(urut_data) = RecordStore.Reg_nama_tutor(poolIndex)
                        poolIndex = ScoreHelpers.RandomBetween(0, RecordStore.Reg_faktor - 1)
                        RecordStore.Tugas(urut_data) = RecordStore.Tugas(urut_data) & " " & RecordStore.Reg_nama_faktor(poolIndex)
                        RecordStore.Kategori(urut_data) = "Tutor"
                    End If
                    'cek duplikat
                    For i As Integer = 0 To 500
                        ' The current slot is skipped here, because otherwise every name would
                        ' match itself and no pick could ever be accepted.
                        If RecordStore.Tugas(i) <> String.Empty And i <> urut_data Then
                            If RecordStore.Tugas(i) = RecordStore.Tugas(urut_data) Then
                                Control = True  'reset Looping
                                Exit For
                            End If
                        End If
                    Next
                    If Control = False Then
                        Control2 = True 'data tidak ada yang sama, allow break
                    End If
                Loop

                roll = 0
                ' Each type has its own list of Tabel names. The draws are 1 to 8, 1 to 31 and 1
                ' to 29, and each must stay in step with the Case list that follows it.
                roll = ScoreHelpers.RandomBetween(1, 3)
                Select Case roll
                    Case 1
                        RecordStore.Tipe(urut_data) = "Pelajaran"
                        poolIndex = 0
                        ' The draw covers 1 to 8, one value per Case, so every draw sets Tabel.
                        poolIndex = ScoreHelpers.RandomBetween(1, 8)
                        Select Case poolIndex
                            Case 1
                                RecordStore.Tabel(urut_data) = "mat"
                            Case 2
                                RecordStore.Tabel(urut_data) = "phy"
                            Case 3
                                RecordStore.Tabel(urut_data) = "chm"
                            Case 4
                                RecordStore.Tabel(urut_data) = "bio"
                            Case 5
                                RecordStore.Tabel(urut_data) = "acc"
                            Case 6
                                RecordStore.Tabel(urut_data) = "geo"
                            Case 7
                                RecordStore.Tabel(urut_data) = "eco"
                            Case 8
                                RecordStore.Tabel(urut_data) = "sos"
                        End Select
                    Case 2
                        RecordStore.Tipe(urut_data) = "Test Pack"
                        poolIndex = 0
                        poolIndex = ScoreHelpers.RandomBetween(1, 31)
                        Select Case poolIndex
                            Case 1
                                RecordStore.Tabel(urut_data) = "math"
                            Case 2
                                RecordStore.Tabel(urut_data) = "biology"
                            Case 3
                                RecordStore.Tabel(urut_data) = "chemistry"
                            Case 4
                                RecordStore.Tabel(urut_data) = "economy"
                            Case 5
                                RecordStore.Tabel(urut_data) = "geography"
                            Case 6
                                RecordStore.Tabel(urut_data) = "physics"
                            Case 7
                                RecordStore.Tabel(urut_data) = "accounting"
                            Case 8
                                RecordStore.Tabel(urut_data) = "bahasaindonesiaumum"
                            Case 9
                                RecordStore.Tabel(urut_data) = "matematikadasarumum"
                            Case 10
                                RecordStore.Tabel(urut_data) = "sosiologiumum"
                            Case 11
                                RecordStore.Tabel(urut_data) = "bimbel10"
                            Case 12
                                RecordStore.Tabel(urut_data) = "bimbelnet10"
                            Case 13
                                RecordStore.Tabel(urut_data) = "bimbelrecall10"
                            Case 14
                                RecordStore.Tabel(urut_data) = "matematikaipa"
                            Case 15
                                RecordStore.Tabel(urut_data) = "matematikaips"
                            Case 16
                                RecordStore.Tabel(urut_data) = "regulerii"
                            Case 17
                                RecordStore.Tabel(urut_data) = "doa"
                            Case 18
                                RecordStore.Tabel(urut_data) = "dol"
                            Case 19
                                RecordStore.Tabel(urut_data) = "jo"
                            Case 20
                                RecordStore.Tabel(urut_data) = "skh"
                            Case 21
                                RecordStore.Tabel(urut_data) = "ci"
                            Case 22
                                RecordStore.Tabel(urut_data) = "bahasadaerah"
                            Case 23
                                RecordStore.Tabel(urut_data) = "bahasainggris"
                            Case 24
                                RecordStore.Tabel(urut_data) = "bahasaindonesiab1"
                            Case 25
                                RecordStore.Tabel(urut_data) = "matematikad1"
                            Case 26
                                RecordStore.Tabel(urut_data) = "sosiologid1"
                            Case 27
                                RecordStore.Tabel(urut_data) = "bahasainggrisb1"
                            Case 28
                                RecordStore.Tabel(urut_data) = "pengetahuansosial1"
                            Case 29
                                RecordStore.Tabel(urut_data) = "pengetahuanalam1"
                            Case 30
                                RecordStore.Tabel(urut_data) = "ipdb"
                            Case 31
                                RecordStore.Tabel(urut_data) = "antropologi"
                        End Select
                    Case 3
                        RecordStore.Tipe(urut_data) = "Latsol"
                        poolIndex = 0
                        ' The Latsol list is the Test Pack list without "ipdb" and "antropologi".
                        ' The draw range must match the last Case here, because a value with no
                        ' Case leaves Tabel holding whatever the slot had before.
                        poolIndex = ScoreHelpers.RandomBetween(1, 29)
                        ' Every GoTo below jumps to Keluar_looping, which sits directly before the
                        ' outer End Select. That is the same place the code reaches by leaving
                        ' this Select normally, so Case 8 without a GoTo ends up at the same
                        ' point.
                        Select Case poolIndex
                            Case 1
                                RecordStore.Tabel(urut_data) = "math"
                                GoTo Keluar_looping
                            Case 2
                                RecordStore.Tabel(urut_data) = "biology"
                                GoTo Keluar_looping
                            Case 3
                                RecordStore.Tabel(urut_data) = "chemistry"
                                GoTo Keluar_looping
                            Case 4
                                RecordStore.Tabel(urut_data) = "economy"
                                GoTo Keluar_looping
                            Case 5
                                RecordStore.Tabel(urut_data) = "geography"
                                GoTo Keluar_looping
                            Case 6
                                RecordStore.Tabel(urut_data) = "physics"
                                GoTo Keluar_looping
                            Case 7
                                RecordStore.Tabel(urut_data) = "accounting"
                                GoTo Keluar_looping
                            Case 8
                                RecordStore.Tabel(urut_data) = "bahasaindonesiaumum"
                            Case 9
                                RecordStore.Tabel(urut_data) = "matematikadasarumum"
                                GoTo Keluar_looping
                            Case 10
                                RecordStore.Tabel(urut_data) = "sosiologiumum"
                                GoTo Keluar_looping
                            Case 11
                                RecordStore.Tabel(urut_data) = "bimbel10"
                                GoTo Keluar_looping
                            Case 12
                                RecordStore.Tabel(urut_data) = "bimbelnet10"
                                GoTo Keluar_looping
                            Case 13
                                RecordStore.Tabel(urut_data) = "bimbelrecall10"
                                GoTo Keluar_looping
                            Case 14
                                RecordStore.Tabel(urut_data) = "matematikaipa"
                                GoTo Keluar_looping
                            Case 15
                                RecordStore.Tabel(urut_data) = "matematikaips"
                                GoTo Keluar_looping
                            Case 16
                                RecordStore.Tabel(urut_data) = "regulerii"
                                GoTo Keluar_looping
                            Case 17
                                RecordStore.Tabel(urut_data) = "doa"
                                GoTo Keluar_looping
                            Case 18
                                RecordStore.Tabel(urut_data) = "dol"
                                GoTo Keluar_looping
                            Case 19
                                RecordStore.Tabel(urut_data) = "jo"
                                GoTo Keluar_looping
                            Case 20
                                RecordStore.Tabel(urut_data) = "skh"
                                GoTo Keluar_looping
                            Case 21
                                RecordStore.Tabel(urut_data) = "ci"
                                GoTo Keluar_looping
                            Case 22
                                RecordStore.Tabel(urut_data) = "bahasadaerah"
                                GoTo Keluar_looping
                            Case 23
                                RecordStore.Tabel(urut_data) = "bahasainggris"
                                GoTo Keluar_looping
                            Case 24
                                RecordStore.Tabel(urut_data) = "bahasaindonesiab1"
                                GoTo Keluar_looping
                            Case 25
                                RecordStore.Tabel(urut_data) = "matematikad1"
                                GoTo Keluar_looping
                            Case 26
                                RecordStore.Tabel(urut_data) = "sosiologid1"
                                GoTo Keluar_looping
                            Case 27
                                RecordStore.Tabel(urut_data) = "bahasainggrisb1"
                                GoTo Keluar_looping
                            Case 28
                                RecordStore.Tabel(urut_data) = "pengetahuansosial1"
                                GoTo Keluar_looping
                            Case 29
                                RecordStore.Tabel(urut_data) = "pengetahuanalam1"
                                GoTo Keluar_looping
                        End Select
' Labels are scoped to their procedure, so FillSecondaryBatch can declare its own Keluar_looping
' without a clash.
Keluar_looping:
                End Select

                ' The day is capped at 28, so it is valid in every month, February included, and
                ' the month length never needs checking.
                Dim day As Long = ScoreHelpers.RandomBetween(1, 28)
                dayNumber = day.ToString.PadLeft(2, "0")
                day = ScoreHelpers.RandomBetween(1, 12)
                monthNumber = day.ToString.PadLeft(2, "0")
                ' The year falls between 45 and 28 below ScoreHelpers.LastResultCode. That result
                ' has to be a year CDate accepts.
                yearNumber = ScoreHelpers.RandomBetween(ScoreHelpers.LastResultCode - 45, ScoreHelpers.LastResultCode - 28)

                ' dayNumber and monthNumber are Integers, so the zero padding above is lost and the text has
                ' no leading zeros, for example "3/7/Y". CDate reads it under the thread culture,
                ' en-US from the top of this method, so the month comes first: day 7 of March.
                ' Under a day-first culture the same text would mean 3 July, and a day above 12
                ' would not parse.
                dateText = monthNumber & "/" & dayNumber & "/" & yearNumber
                RecordStore.Date_add(urut_data) = CDate(dateText)
                ' Both 1 and 16 map to "1 - Reguler", so Reguler takes two of the sixteen possible
                ' values and each numbered Tutor slot takes one.
                poolIndex = ScoreHelpers.RandomBetween(1, 16)
                Select Case poolIndex
                    Case 1, 16
                        RecordStore.Pengajar(urut_data) = "1 - Reguler"
                    Case 2
                        RecordStore.Pengajar(urut_data) = "2 - Tutor"
                    Case 3
                        RecordStore.Pengajar(urut_data) = "3 - Tutor"
                    Case 4
                        RecordStore.Pengajar(urut_data) = "4 - Tutor"
                    Case 5
                        RecordStore.Pengajar(urut_data) = "5 - Tutor"
                    Case 6
                        RecordStore.Pengajar(urut_data) = "6 - Tutor"
                    Case 7
                        RecordStore.Pengajar(urut_data) = "7 - Tutor"
                    Case 8
                        RecordStore.Pengajar(urut_data) = "8 - Tutor"
                    Case 9
                        RecordStore.Pengajar(urut_data) = "9 - Tutor"
                    Case 10
                        RecordStore.Pengajar(urut_data) = "10 - Tutor"
                    Case 11
                        RecordStore.Pengajar(urut_data) = "11 - Tutor"
                    Case 12
                        RecordStore.Pengajar(urut_data) = "12 - Tutor"
                    Case 13
                        RecordStore.Pengajar(urut_data) = "13 - Tutor"
                    Case 14
                        RecordStore.Pengajar(urut_data) = "14 - Tutor"
                    Case 15
                        RecordStore.Pengajar(urut_data) = "15 - Tutor"
                End Select
                RecordStore.Behaviour(urut_data) = ScoreHelpers.RandomBetween(20, 100)
                RecordStore.Participation(urut_data) = ScoreHelpers.RandomBetween(20, 100)
                RecordStore.Attitude(urut_data) = ScoreHelpers.RandomBetween(20, 100)
                ' The bands are tested top to bottom and the first match wins. Each band sets a
                ' Level range and a Gaji range, and always sets gaji_tambahan to 0.
                Dim temp As Integer
                ' The sum divided by three is a Double, and storing it in an Integer rounds to the
                ' nearest whole number. Example: 20 + 21 + 21 = 62, and 62 / 3 = 20.67 is stored
                ' as 21, which lands in the 21 to 40 band rather than 0 to 20.
                temp = (RecordStore.Behaviour(urut_data) + RecordStore.Participation(urut_data) + RecordStore.Attitude(urut_data)) / 3
                'cek level
                If temp >= 0 And temp <= 20 Then
                    RecordStore.Level(urut_data) = ScoreHelpers.RandomBetween(1, 2)
                    RecordStore.Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(5000, 8000), 1))
                    RecordStore.gaji_tambahan(urut_data) = 0
                ElseIf temp >= 21 And temp <= 40 Then
                    RecordStore.Level(urut_data) = ScoreHelpers.RandomBetween(2, 2)
                    RecordStore.Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(15000, 20000), 1))
                    RecordStore.gaji_tambahan(urut_data) = 0
                ElseIf temp >= 41 And temp <= 60 Then
                    RecordStore.Level(urut_data) = ScoreHelpers.RandomBetween(2, 3)
                    RecordStore.Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(25000, 50000), 1))
                    RecordStore.gaji_tambahan(urut_data) = 0
                ElseIf temp >= 61 And temp <= 70 Then
                    RecordStore.Level(urut_data) = ScoreHelpers.RandomBetween(3, 3)
                    RecordStore.Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(50000, 75000), 1))
                    RecordStore.gaji_tambahan(urut_data) = 0
                ElseIf temp >= 71 And temp <= 81 Then
                    ' An average of exactly 81 passes this test and the next one too. ElseIf stops
                    ' at the first match, so 81 always lands here, and the next band only receives
                    ' 82 to 90. Reordering the branches would move 81 into the higher band.
                    RecordStore.Level(urut_data) = ScoreHelpers.RandomBetween(3, 4)
                    RecordStore.Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(75000, 150000), 1))
                    RecordStore.gaji_tambahan(urut_data) = 0
                ElseIf temp >= 81 And temp <= 90 Then
                    RecordStore.Level(urut_data) = ScoreHelpers.RandomBetween(4, 5)
                    RecordStore.Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(150000, 250000), 1))
                    RecordStore.gaji_tambahan(urut_data) = 0
                ElseIf temp >= 91 And temp <= 95 Then
                    RecordStore.Level(urut_data) = ScoreHelpers.RandomBetween(4, 6)
                    RecordStore.Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(250000, 400000), 1))
                    RecordStore.gaji_tambahan(urut_data) = 0
                ElseIf temp >= 96 Then
                    RecordStore.Level(urut_data) = ScoreHelpers.RandomBetween(5, 7)
                    RecordStore.Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(400000, 700000), 1))
                    RecordStore.gaji_tambahan(urut_data) = 0
                End If
            Next
        Finally
            'destroy pointer & useless memory
            urut_data = 0
            startSlot = 0
            roll = 0
            poolIndex = 0
        End Try
    End Sub

    ''' <summary>
    ''' This runs the same steps as FillPrimaryBatch on the Exam_ arrays, with two differences: a
    ''' fourth score, Exam_Subject, joins the average, and the level ranges per band are wider.
    ''' Duplicate names are checked only within Exam_Tugas, so a name may appear in both batches.
    ''' </summary>
    Public Sub FillSecondaryBatch()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)  'Menset culture info sementara terhadap bahasa inggris
        'deklarasi variabel dateText
        Dim dayNumber As Integer = 0
        Dim monthNumber As Integer = 0
        Dim yearNumber As Integer = 0
        Dim dateText As String = String.Empty
        'deklarasi variabel 
        Dim Control As Boolean = False 'akan true bila dimakan angkanya
        Dim Control2 As Boolean = False
        Dim urut_data As Integer = 0 'nomor urut data berjalan
        Dim startSlot As Integer = 0 ' nomor urut temp
        Dim roll As Integer = 0      'nomor roll pool
        Dim poolIndex As Integer = 0 'nomor roll pool temp
        Try
            For urut_data = 0 To 500
                ' Generation starts at the first empty Exam_Tugas slot and overwrites everything
                ' after it up to 500. If none is empty, it starts at 0. The Exam_ arrays need at
                ' least 501 elements.
                If RecordStore.Exam_Tugas(urut_data) = String.Empty Then
                    startSlot = urut_data
                    Exit For
                End If
            Next urut_data
            For urut_data = startSlot To 500
                Control = True : Control2 = False
                ' This redraws until the name differs from every other non-empty Exam_Tugas entry.
                ' It never ends if the pools cannot supply enough distinct pairs.
                Do Until Control2 = True
                    Control = False
                    roll = 0
                    roll = ScoreHelpers.RandomBetween(1, 2)
                    If roll = 1 Then
                        poolIndex = ScoreHelpers.RandomBetween(0, RecordStore.Reg_awal - 2)
                        RecordStore.Exam_Tugas(urut_data) = RecordStore.Reg_nama_awal(poolIndex)
                        poolIndex = ScoreHelpers.RandomBetween(0, RecordStore.Reg_faktor - 1)
                        RecordStore.Exam_Tugas(urut_data) = RecordStore.Exam_Tugas(urut_data) & " " & RecordStore.Reg_nama_faktor(poolIndex)
                        RecordStore.Exam_Kategori(urut_data) = "Guru"
                    ElseIf roll = 2 Then
                        poolIndex = ScoreHelpers.RandomBetween(0, RecordStore.Reg_Tutor - 2)
                        RecordStore.Exam_Tugas(urut_data) = RecordStore.Reg_nama_tutor(poolIndex)
                        poolIndex = ScoreHelpers.RandomBetween(0, RecordStore.Reg_faktor - 1)
                        RecordStore.Exam_Tugas(urut_data) = RecordStore.Exam_Tugas(urut_data) & " " & RecordStore.Reg_nama_faktor(poolIndex)
                        RecordStore.Exam_Kategori(urut_data) = "Tutor"
                    End If
                    'cek duplikat
                    For i As Integer = 0 To 500
                        ' The current slot is excluded, otherwise each name would match itself.
                        If RecordStore.Exam_Tugas(i) <> String.Empty And i <> urut_data Then
                            If RecordStore.Exam_Tugas(i) = RecordStore.Exam_Tugas(urut_data) Then
                                Control = True  'reset Looping
                                Exit For
                            End If
                        End If
                    Next
                    If Control = False Then
                        Control2 = True 'data tidak ada yang sama, allow break
                    End If
                Loop

                roll = 0
                roll = ScoreHelpers.RandomBetween(1, 3)
                Select Case roll
                    Case 1
                        RecordStore.Exam_Tipe(urut_data) = "Pelajaran"
                        poolIndex = 0
                        poolIndex = ScoreHelpers.RandomBetween(1, 8)
                        Select Case poolIndex
                            Case 1
                                RecordStore.Exam_Tabel(urut_data) = "mat"
                            Case 2
                                RecordStore.Exam_Tabel(urut_data) = "phy"
                            Case 3
                                RecordStore.Exam_Tabel(urut_data) = "chm"
                            Case 4
                                RecordStore.Exam_Tabel(urut_data) = "bio"
                            Case 5
                                RecordStore.Exam_Tabel(urut_data) = "acc"
                            Case 6
                                RecordStore.Exam_Tabel(urut_data) = "geo"
                            Case 7
                                RecordStore.Exam_Tabel(urut_data) = "eco"
                            Case 8
                                RecordStore.Exam_Tabel(urut_data) = "sos"
                        End Select
                    Case 2
                        RecordStore.Exam_Tipe(urut_data) = "Test Pack"
                        poolIndex = 0
                        poolIndex = ScoreHelpers.RandomBetween(1, 31)
                        Select Case poolIndex
                            Case 1
                                RecordStore.Exam_Tabel(urut_data) = "math"
                            Case 2
                                RecordStore.Exam_Tabel(urut_data) = "biology"
                            Case 3
                                RecordStore.Exam_Tabel(urut_data) = "chemistry"
                            Case 4
                                RecordStore.Exam_Tabel(urut_data) = "economy"
                            Case 5
                                RecordStore.Exam_Tabel(urut_data) = "geography"
                            Case 6
                                RecordStore.Exam_Tabel(urut_data) = "physics"
                            Case 7
                                RecordStore.Exam_Tabel(urut_data) = "accounting"
                            Case 8
                                RecordStore.Exam_Tabel(urut_data) = "bahasaindonesiaumum"
                            Case 9
                                RecordStore.Exam_Tabel(urut_data) = "matematikadasarumum"
                            Case 10
                                RecordStore.Exam_Tabel(urut_data) = "sosiologiumum"
                            Case 11
                                RecordStore.Exam_Tabel(urut_data) = "bimbel10"
                            Case 12
                                RecordStore.Exam_Tabel(urut_data) = "bimbelnet10"
                            Case 13
                                RecordStore.Exam_Tabel(urut_data) = "bimbelrecall10"
                            Case 14
                                RecordStore.Exam_Tabel(urut_data) = "matematikaipa"
                            Case 15
                                RecordStore.Exam_Tabel(urut_data) = "matematikaips"
                            Case 16
                                RecordStore.Exam_Tabel(urut_data) = "regulerii"
                            Case 17
                                RecordStore.Exam_Tabel(urut_data) = "doa"
                            Case 18
                                RecordStore.Exam_Tabel(urut_data) = "dol"
                            Case 19
                                RecordStore.Exam_Tabel(urut_data) = "jo"
                            Case 20
                                RecordStore.Exam_Tabel(urut_data) = "skh"
                            Case 21
                                RecordStore.Exam_Tabel(urut_data) = "ci"
                            Case 22
                                RecordStore.Exam_Tabel(urut_data) = "bahasadaerah"
                            Case 23
                                RecordStore.Exam_Tabel(urut_data) = "bahasainggris"
                            Case 24
                                RecordStore.Exam_Tabel(urut_data) = "bahasaindonesiab1"
                            Case 25
                                RecordStore.Exam_Tabel(urut_data) = "matematikad1"
                            Case 26
                                RecordStore.Exam_Tabel(urut_data) = "sosiologid1"
                            Case 27
                                RecordStore.Exam_Tabel(urut_data) = "bahasainggrisb1"
                            Case 28
                                RecordStore.Exam_Tabel(urut_data) = "pengetahuansosial1"
                            Case 29
                                RecordStore.Exam_Tabel(urut_data) = "pengetahuanalam1"
                            Case 30
                                RecordStore.Exam_Tabel(urut_data) = "ipdb"
                            Case 31
                                RecordStore.Exam_Tabel(urut_data) = "antropologi"
                        End Select
                    Case 3
                        RecordStore.Exam_Tipe(urut_data) = "Latsol"
                        poolIndex = 0
                        poolIndex = ScoreHelpers.RandomBetween(1, 29)
                        ' As in the first batch, each GoTo lands just before the outer End Select,
                        ' the same point Case 8 reaches without one.
                        Select Case poolIndex
                            Case 1
                                RecordStore.Exam_Tabel(urut_data) = "math"
                                GoTo Keluar_looping
                            Case 2
                                RecordStore.Exam_Tabel(urut_data) = "biology"
                                GoTo Keluar_looping
                            Case 3
                                RecordStore.Exam_Tabel(urut_data) = "chemistry"
                                GoTo Keluar_looping
                            Case 4
                                RecordStore.Exam_Tabel(urut_data) = "economy"
                                GoTo Keluar_looping
                            Case 5
                                RecordStore.Exam_Tabel(urut_data) = "geography"
                                GoTo Keluar_looping
                            Case 6
                                RecordStore.Exam_Tabel(urut_data) = "physics"
                                GoTo Keluar_looping
                            Case 7
                                RecordStore.Exam_Tabel(urut_data) = "accounting"
                                GoTo Keluar_looping
                            Case 8
                                RecordStore.Exam_Tabel(urut_data) = "bahasaindonesiaumum"
                            Case 9
                                RecordStore.Exam_Tabel(urut_data) = "matematikadasarumum"
                                GoTo Keluar_looping
                            Case 10
                                RecordStore.Exam_Tabel(urut_data) = "sosiologiumum"
                                GoTo Keluar_looping
                            Case 11
                                RecordStore.Exam_Tabel(urut_data) = "bimbel10"
                                GoTo Keluar_looping
                            Case 12
                                RecordStore.Exam_Tabel(urut_data) = "bimbelnet10"
                                GoTo Keluar_looping
                            Case 13
                                RecordStore.Exam_Tabel(urut_data) = "bimbelrecall10"
                                GoTo Keluar_looping
                            Case 14
                                RecordStore.Exam_Tabel(urut_data) = "matematikaipa"
                                GoTo Keluar_looping
                            Case 15
                                RecordStore.Exam_Tabel(urut_data) = "matematikaips"
                                GoTo Keluar_looping
                            Case 16
                                RecordStore.Exam_Tabel(urut_data) = "regulerii"
                                GoTo Keluar_looping
                            Case 17
                                RecordStore.Exam_Tabel(urut_data) = "doa"
                                GoTo Keluar_looping
                            Case 18
                                RecordStore.Exam_Tabel(urut_data) = "dol"
                                GoTo Keluar_looping
                            Case 19
                                RecordStore.Exam_Tabel(urut_data) = "jo"
                                GoTo Keluar_looping
                            Case 20
                                RecordStore.Exam_Tabel(urut_data) = "skh"
                                GoTo Keluar_looping
                            Case 21
                                RecordStore.Exam_Tabel(urut_data) = "ci"
                                GoTo Keluar_looping
                            Case 22
                                RecordStore.Exam_Tabel(urut_data) = "bahasadaerah"
                                GoTo Keluar_looping
                            Case 23
                                RecordStore.Exam_Tabel(urut_data) = "bahasainggris"
                                GoTo Keluar_looping
                            Case 24
                                RecordStore.Exam_Tabel(urut_data) = "bahasaindonesiab1"
                                GoTo Keluar_looping
                            Case 25
                                RecordStore.Exam_Tabel(urut_data) = "matematikad1"
                                GoTo Keluar_looping
                            Case 26
                                RecordStore.Exam_Tabel(urut_data) = "sosiologid1"
                                GoTo Keluar_looping
                            Case 27
                                RecordStore.Exam_Tabel(urut_data) = "bahasainggrisb1"
                                GoTo Keluar_looping
                            Case 28
                                RecordStore.Exam_Tabel(urut_data) = "pengetahuansosial1"
                                GoTo Keluar_looping
                            Case 29
                                RecordStore.Exam_Tabel(urut_data) = "pengetahuanalam1"
                                GoTo Keluar_looping
                        End Select
Keluar_looping:
                End Select

                Dim day As Long = ScoreHelpers.RandomBetween(1, 28)
                dayNumber = day.ToString.PadLeft(2, "0")
                day = ScoreHelpers.RandomBetween(1, 12)
                monthNumber = day.ToString.PadLeft(2, "0")
                yearNumber = ScoreHelpers.RandomBetween(ScoreHelpers.LastResultCode - 45, ScoreHelpers.LastResultCode - 28)

                ' The text has no leading zeros and is parsed month first under the en-US culture
                ' set at the top of this method.
                dateText = monthNumber & "/" & dayNumber & "/" & yearNumber
                RecordStore.Exam_Date_add(urut_data) = CDate(dateText)
                ' Values 1 and 16 both give "1 - Reguler".
                poolIndex = ScoreHelpers.RandomBetween(1, 16)
                Select Case poolIndex
                    Case 1, 16
                        RecordStore.Exam_Pengajar(urut_data) = "1 - Reguler"
                    Case 2
                        RecordStore.Exam_Pengajar(urut_data) = "2 - Tutor"
                    Case 3
                        RecordStore.Exam_Pengajar(urut_data) = "3 - Tutor"
                    Case 4
                        RecordStore.Exam_Pengajar(urut_data) = "4 - Tutor"
                    Case 5
                        RecordStore.Exam_Pengajar(urut_data) = "5 - Tutor"
                    Case 6
                        RecordStore.Exam_Pengajar(urut_data) = "6 - Tutor"
                    Case 7
                        RecordStore.Exam_Pengajar(urut_data) = "7 - Tutor"
                    Case 8
                        RecordStore.Exam_Pengajar(urut_data) = "8 - Tutor"
                    Case 9
                        RecordStore.Exam_Pengajar(urut_data) = "9 - Tutor"
                    Case 10
                        RecordStore.Exam_Pengajar(urut_data) = "10 - Tutor"
                    Case 11
                        RecordStore.Exam_Pengajar(urut_data) = "11 - Tutor"
                    Case 12
                        RecordStore.Exam_Pengajar(urut_data) = "12 - Tutor"
                    Case 13
                        RecordStore.Exam_Pengajar(urut_data) = "13 - Tutor"
                    Case 14
                        RecordStore.Exam_Pengajar(urut_data) = "14 - Tutor"
                    Case 15
                        RecordStore.Exam_Pengajar(urut_data) = "15 - Tutor"
                End Select
                RecordStore.Exam_Behaviour(urut_data) = ScoreHelpers.RandomBetween(20, 100)
                RecordStore.Exam_Participation(urut_data) = ScoreHelpers.RandomBetween(20, 100)
                RecordStore.Exam_Attitude(urut_data) = ScoreHelpers.RandomBetween(20, 100)
                ' Exam_Subject is the fourth score, and it takes part in the average below.
                RecordStore.Exam_Subject(urut_data) = ScoreHelpers.RandomBetween(20, 100)
                Dim temp As Integer
                ' Four scores are averaged, so results ending in .5 occur, and an exact half
                ' rounds to the even neighbour. Example: 20 + 20 + 21 + 21 = 82, and 82 / 4 = 20.5
                ' is stored as 20, the lowest band. Also 22 + 22 + 23 + 23 = 90 gives 22.5, which
                ' is stored as 22.
                temp = (RecordStore.Exam_Behaviour(urut_data) + RecordStore.Exam_Participation(urut_data) + RecordStore.Exam_Attitude(urut_data) + RecordStore.Exam_Subject(urut_data)) / 4
                'cek level
                If temp >= 0 And temp <= 20 Then
                    RecordStore.Exam_Level(urut_data) = ScoreHelpers.RandomBetween(1, 4)
                    RecordStore.Exam_Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(5000, 8000), 1))
                    RecordStore.Exam_gaji_tambahan(urut_data) = 0
                ElseIf temp >= 21 And temp <= 40 Then
                    RecordStore.Exam_Level(urut_data) = ScoreHelpers.RandomBetween(2, 4)
                    RecordStore.Exam_Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(15000, 20000), 1))
                    RecordStore.Exam_gaji_tambahan(urut_data) = 0
                ElseIf temp >= 41 And temp <= 60 Then
                    RecordStore.Exam_Level(urut_data) = ScoreHelpers.RandomBetween(2, 6)
                    RecordStore.Exam_Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(25000, 50000), 1))
                    RecordStore.Exam_gaji_tambahan(urut_data) = 0
                ElseIf temp >= 61 And temp <= 70 Then
                    RecordStore.Exam_Level(urut_data) = ScoreHelpers.RandomBetween(3, 6)
                    RecordStore.Exam_Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(50000, 75000), 1))
                    RecordStore.Exam_gaji_tambahan(urut_data) = 0
                ElseIf temp >= 71 And temp <= 81 Then
                    ' As in the first batch, an average of exactly 81 stops here, so the next band
                    ' only gets 82 to 90.
                    RecordStore.Exam_Level(urut_data) = ScoreHelpers.RandomBetween(3, 7)
                    RecordStore.Exam_Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(75000, 150000), 1))
                    RecordStore.Exam_gaji_tambahan(urut_data) = 0
                ElseIf temp >= 81 And temp <= 90 Then
                    RecordStore.Exam_Level(urut_data) = ScoreHelpers.RandomBetween(4, 8)
                    RecordStore.Exam_Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(150000, 250000), 1))
                    RecordStore.Exam_gaji_tambahan(urut_data) = 0
                ElseIf temp >= 91 And temp <= 95 Then
                    RecordStore.Exam_Level(urut_data) = ScoreHelpers.RandomBetween(4, 10)
                    RecordStore.Exam_Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(250000, 400000), 1))
                    RecordStore.Exam_gaji_tambahan(urut_data) = 0
                ElseIf temp >= 96 Then
                    ' The top band here allows levels 8 to 12 and pays 400000 to 600000, against 5
                    ' to 7 and up to 700000 in the first batch.
                    RecordStore.Exam_Level(urut_data) = ScoreHelpers.RandomBetween(8, 12)
                    RecordStore.Exam_Gaji(urut_data) = CLng(Math.Round(ScoreHelpers.RandomBetween(400000, 600000), 1))
                    RecordStore.Exam_gaji_tambahan(urut_data) = 0
                End If
            Next
        Finally
            'destroy pointer & useless memory
            urut_data = 0
            startSlot = 0
            roll = 0
            poolIndex = 0
        End Try
    End Sub
End Module
