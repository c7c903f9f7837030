Imports System.Globalization
Imports System.IO
Imports Microsoft.Data.Sqlite

Friend Module CryptoHelper

    Public ConfigText As String
    Public IsConfigured As Boolean
    Public ConfigPath As String
    Public RetryCount As Integer
    Public Timeout As Integer

    Private s_Key As Byte() = New Byte() {}
    Private s_IV As Byte() = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
    ''' <summary>
    ''' Mod 2147483647 keeps the seed between 0 and 2147483646, so CInt cannot overflow.
    ''' </summary>
    Private s_Random As New Random(CInt(DateTime.Now.Ticks Mod 2147483647L))

    Public NotInheritable Class ReverseCaseInsensitiveComparer
        Implements IComparer

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim comparer As New CaseInsensitiveComparer()
            ' Swapped arguments give descending, case-insensitive order.
            Return comparer.Compare(y, x)
        End Function

    End Class

    ''' <summary>
    ''' The database file's tables. Each holds one group of AppState arrays that share a slot index:
    ''' a row per slot in use (its key array, the name, is not empty), keyed by the column Slot, and a
    ''' column per array; a two-dimensional array has a column per second index (TextGrid3_0 ...).
    ''' The second value is the place of the table's flag in SQLiteDB_New, in the order of
    ''' Control_New's check boxes; -1 marks the tables every database has. Tables whose arrays no
    ''' screen of this editor keeps are made with the Slot column alone.
    ''' </summary>
    Private ReadOnly s_Tables As String(,) = {
        {"Artists", "-1", "TextList8",
            "IntList9 TextList8 TextList9 StampList2 TextList10 TextList11 TextList12 TextList13 TextList14 FlagList3 " &
            "TextList15 TextList16 FlagList4 TextList17 FlagList5 IntList10 IntList11 IntList12 IntList13 IntList14 " &
            "IntList15 IntList16 FlagList6 IntList17 FlagList7 TextGrid1 IntList18 IntList19 IntList20 IntList21 " &
            "IntList22 FlagList8 IntList23 IntList24 IntList25 IntList26 IntGrid1 IntGrid2 IntGrid3 IntGrid4 " &
            "StampList3 FlagList9 StampList4 IntList27 IntList28 IntList29 IntList30 IntList31 IntList32 LongList5 " &
            "LongList6 LongList7 LongList8 LongList9 IntList33 StampList5 FlagList10 TextList18 TextList19 LongList10 " &
            "LongList11 FlagList11 IntList34 FlagList12 IntList35 IntList36 IntList37 IntList38 IntList39 IntList40 " &
            "IntList41 IntList42 IntList43 IntList44 StampList6 StampList7 LongList12 LongList13 LongList14 LongList15 " &
            "LongList16 LongList17 LongList18 LongList19 LongList20 LongList21 LongList22 LongList23 LongList24 LongList25 " &
            "LongList26 LongList27 LongList28 LongList29 LongList30 LongList31 LongList32 IntList45 IntList46 IntList47 " &
            "IntList48 IntList49 TextList20 TextGrid2 TextList21 IntList50 TextList22 FlagList13 FlagList14 TextList23 " &
            "IntList51 IntList52 TextList24 IntList53 IntList54 FlagList15 FlagList16 LongList33 StampList8 StampList9 " &
            "FlagList17 FlagList18 FlagList19 TextList25 IntList55 IntList56 LongList34 FlagList20 FlagList21 TextList26 " &
            "TextList27"},
        {"Bands", "-1", "TextList28",
            "IntList57 TextList28 TextList29 IntList58 FlagList22 TextList30 TextList31 TextList32 TextGrid3 TextList33 " &
            "IntList59 IntList60 IntList61 IntList62 IntList63 IntList64 IntList65 FlagList23 TextGrid4 IntList66 " &
            "IntList67 IntList68 IntList69 FlagList24 IntList70 IntList71 IntList72 IntList73 IntList74 IntList75 " &
            "IntList76 IntList77 IntGrid5 IntGrid6 IntGrid7 IntGrid8 IntList78 IntList79 LongList35 LongList36 " &
            "IntList80 LongList37 IntList81 LongList38 StampList10 FlagList25 TextList34 TextList35 LongList39 LongList40 " &
            "FlagList26 IntList82 FlagList27 IntList83 LongList41 LongList42 LongList43 LongList44 LongList45 LongList46 " &
            "LongList47 LongList48 LongList49 LongList50 LongList51 LongList52 LongList53 LongList54 LongList55 LongList56 " &
            "IntList84 IntList85 IntList86 IntList87 IntList88 IntList89 IntList90 IntList91 IntList92 StampList11 " &
            "StampList12 FlagList28 TextList36 IntList93 IntList94 IntList95 IntList96 TextList37 TextGrid5 TextList38 " &
            "IntList97 TextList39 FlagList29 FlagList30 IntList98 TextList40 TextList41 IntList99 IntList100 FlagList31 " &
            "FlagList32"},
        {"Celebs", "-1", "CelebNames",
            "CelebNames TextList180 StampList39 TextList181 TextList182 TextGrid35 TextList183 TextList184 StampList40 IntList341 " &
            "TextList185 TextList186 LongList205 LongList206 FlagList58 IntList342 IntList343 IntList344 IntList345 IntList346 " &
            "FlagList59"},
        {"Awards", "0", "TextList163",
            "TextList163 IntList333 TextList164 TextList165 IntList334 TextList166 TextList167"},
        {"Festivals", "1", "TextList168",
            "TextList168 StampList38 IntList335 TextList169 TextList170 IntList336 IntList337 IntList338 TextList171"},
        {"CDPrice", "2", "",
            ""},
        {"Distributor", "3", "",
            ""},
        {"Genre", "4", "",
            ""},
        {"Label", "5", "TextList137",
            "TextList137 TextList138 TextList139 TextList140 StampList35 TextList141 TextList142 IntList304 IntList305 IntList306 " &
            "IntList307 IntGrid20 IntGrid21 IntGrid22 IntGrid23 TextList143 IntList308 LongList173 LongList174 LongList175 " &
            "LongList176 LongList177 LongList178 LongList179 LongList180 LongList181 LongList182 LongList183 LongList184 LongList185 " &
            "LongList186 LongList187 LongList188 LongList189 LongGrid1 LongGrid2 LongGrid3 LongGrid4 LongGrid5 LongGrid6 " &
            "LongGrid7 LongGrid8 LongGrid9 LongGrid10 LongGrid11 LongGrid12 LongGrid13 LongGrid14 LongGrid15 LongGrid16 " &
            "LongGrid17 LongGrid18 LongGrid19 LongGrid20 LongGrid21 LongGrid22 LongGrid23 LongGrid24 LongGrid25 LongGrid26 " &
            "LongGrid27 LongGrid28 LongGrid29 LongGrid30 LongGrid31 LongGrid32 LongGrid33 LongGrid34 LongGrid35 LongGrid36 " &
            "LongGrid37 TextList144 IntList309 IntList310 IntList311 IntList312 IntList313 IntList314 IntList315 LongList190 " &
            "IntGrid24 IntGrid25 IntGrid26 IntGrid27 IntGrid28 TextList145 TextList146 TextList147 TextList148 TextList149 " &
            "TextList150 LongList191 LongList192 LongList193 LongList194 LongList195 FlagList56 IntList316 IntList317 IntList318 " &
            "IntList319 IntList320 TextGrid33 IntGrid29 TextGrid34"},
        {"Promotion", "6", "TextList81",
            "IntList198 TextList81 TextList82 TextList83 IntList199 FlagList51 TextList84 TextList85"},
        {"Venues", "7", "",
            ""},
        {"Producers", "8", "TextList70",
            "TextList70 IntList181 IntList182 IntList183 IntList184 LongList122 IntList185 LongList123 TextList71 IntList186 " &
            "IntList187 IntList188 IntList189 IntList190 TextList72 StampList25 TextList73 TextList74"},
        {"Writers", "9", "TextList92",
            "IntList205 TextList92 IntList206 IntList207 IntList208 TextList93 LongList130 IntList209 LongList131 IntList210 " &
            "IntList211 IntList212 IntList213 StampList27 TextList94 TextList95 TextList96"},
        {"Manufacturers", "10", "",
            ""},
        {"Studios", "11", "",
            ""},
        {"Merchandisers", "12", "",
            ""},
        {"DistributorPhysical", "13", "",
            ""}}

    Private Function TableFields(ByVal t As Integer) As String()
        Return s_Tables(t, 3).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Function StateField(ByVal field As String) As Reflection.FieldInfo
        Return GetType(AppState).GetField(field)
    End Function

    Private Function StateArray(ByVal field As String) As Array
        Return CType(StateField(field).GetValue(Nothing), Array)
    End Function

    ''' <summary>
    ''' Fills the fields that fieldOf finds (AppState's here, ValraRex's in AppGlobals) from the table
    ''' of that name in the open file, a row per slot; a table the file lacks leaves them as they are.
    ''' </summary>
    Friend Sub ReadTable(ByVal con As SqliteConnection, ByVal table As String, ByVal fieldOf As Func(Of String, Reflection.FieldInfo))
        Using cmd As SqliteCommand = con.CreateCommand
            cmd.CommandText = "SELECT COUNT(*) FROM sqlite_master WHERE type = 'table' AND name = $name"
            cmd.Parameters.AddWithValue("$name", table)
            If CLng(cmd.ExecuteScalar) = 0 Then Exit Sub
            cmd.CommandText = "SELECT * FROM [" & table & "]"
            Using rd As SqliteDataReader = cmd.ExecuteReader
                Dim iSlot As Integer = rd.GetOrdinal("Slot")
                Do While rd.Read
                    Dim slot As Integer = rd.GetInt32(iSlot)
                    For c As Integer = 0 To rd.FieldCount - 1
                        If c = iSlot OrElse rd.IsDBNull(c) Then Continue For
                        Dim col As String() = rd.GetName(c).Split("_"c)
                        Dim f As Reflection.FieldInfo = fieldOf(col(0))
                        If Not f.FieldType.IsArray Then
                            f.SetValue(Nothing, Convert.ChangeType(rd.GetValue(c), f.FieldType, CultureInfo.InvariantCulture))
                            Continue For
                        End If
                        Dim a As Array = CType(f.GetValue(Nothing), Array)
                        Dim v As Object = Convert.ChangeType(rd.GetValue(c), a.GetType.GetElementType, CultureInfo.InvariantCulture)
                        If col.Length = 1 Then
                            If slot <= a.GetUpperBound(0) Then a.SetValue(v, slot)
                        ElseIf slot <= a.GetUpperBound(0) AndAlso CInt(col(1)) <= a.GetUpperBound(1) Then
                            a.SetValue(v, slot, CInt(col(1)))
                        End If
                    Next
                Loop
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Empties every AppState array that the database tables hold, so the next file loads into clean
    ''' tables.
    ''' </summary>
    Public Sub ClearData()
        For t As Integer = 0 To s_Tables.GetUpperBound(0)
            For Each field As String In TableFields(t)
                Dim a As Array = StateArray(field)
                Array.Clear(a, 0, a.Length)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills the AppState arrays from the tables the database file holds; tables it lacks leave their
    ''' arrays as they are. A missing or unreadable file throws, which the caller's Catch reports.
    ''' </summary>
    Public Sub LoadFile(ByVal path As String)
        Using con As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = path, .Mode = SqliteOpenMode.ReadOnly, .Pooling = False}.ToString)
            con.Open()
            For t As Integer = 0 To s_Tables.GetUpperBound(0)
                ReadTable(con, s_Tables(t, 0), AddressOf StateField)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Writes a new database file at AppState.TextValue1, which the caller sets first: the tables every
    ''' database has and those whose flag is ticked, each holding what AppState holds, so a database
    ''' made after editing keeps the edits. A file of that name is replaced. With bFromSource the data
    ''' is first read from the database at sSource. Failures are reported, not thrown, as Control_New
    ''' has no Catch of its own.
    ''' </summary>
    Public Sub SQLiteDB_New(ByVal bFromSource As Boolean, ByVal sSource As String,
                            ByVal bAwards As Boolean?, ByVal bFestivals As Boolean?, ByVal bCDPrice As Boolean?, ByVal bDistributor As Boolean?,
                            ByVal bGenre As Boolean?, ByVal bLabel As Boolean?, ByVal bPromotion As Boolean?, ByVal bVenues As Boolean?,
                            ByVal bProducers As Boolean?, ByVal bWriters As Boolean?, ByVal bManufacturers As Boolean?, ByVal bStudios As Boolean?,
                            ByVal bMerchandisers As Boolean?, ByVal bDistributorPhysical As Boolean?)
        Dim flags As Boolean?() = {bAwards, bFestivals, bCDPrice, bDistributor, bGenre, bLabel, bPromotion, bVenues,
                                   bProducers, bWriters, bManufacturers, bStudios, bMerchandisers, bDistributorPhysical}
        Try
            If bFromSource Then
                ClearData()
                LoadFile(sSource)
            End If
            If File.Exists(AppState.TextValue1) Then File.Delete(AppState.TextValue1)
            Using con As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = AppState.TextValue1, .Mode = SqliteOpenMode.ReadWriteCreate, .Pooling = False}.ToString)
                con.Open()
                Using tr As SqliteTransaction = con.BeginTransaction
                    For t As Integer = 0 To s_Tables.GetUpperBound(0)
                        Dim flag As Integer = CInt(s_Tables(t, 1))
                        If flag = -1 OrElse flags(flag).GetValueOrDefault Then WriteTable(con, s_Tables(t, 0), s_Tables(t, 2), TableFields(t), AddressOf StateField)
                    Next
                    tr.Commit()
                End Using
            End Using
        Catch ex As Exception
            ReportError("Error: " & ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the table of that name in the open file, replacing one of that name: a column per field
    ''' that fieldOf finds (a two-dimensional array a column per second index), and a row per slot
    ''' whose entry in the key array is not empty, or with no key one row of single values. A table
    ''' without fields stays empty.
    ''' </summary>
    Friend Sub WriteTable(ByVal con As SqliteConnection, ByVal table As String, ByVal keyName As String, ByVal fields As String(),
                          ByVal fieldOf As Func(Of String, Reflection.FieldInfo))
        Dim cols As New List(Of String)
        Dim cells As New List(Of Object())
        For Each name As String In fields
            Dim f As Reflection.FieldInfo = fieldOf(name)
            Dim el As Type = If(f.FieldType.IsArray, f.FieldType.GetElementType, f.FieldType)
            Dim sqlType As String = "TEXT"
            If el Is GetType(Integer) OrElse el Is GetType(Long) OrElse el Is GetType(Boolean) Then sqlType = "INTEGER"
            If el Is GetType(Double) Then sqlType = "REAL"
            Dim a As Array = If(f.FieldType.IsArray, CType(f.GetValue(Nothing), Array), Nothing)
            If a IsNot Nothing AndAlso a.Rank = 2 Then
                For j As Integer = 0 To a.GetUpperBound(1)
                    cols.Add(name & "_" & j & " " & sqlType)
                    cells.Add(New Object() {f, j})
                Next
            Else
                cols.Add(name & " " & sqlType)
                cells.Add(New Object() {f, -1})
            End If
        Next
        Using cmd As SqliteCommand = con.CreateCommand
            cmd.CommandText = "DROP TABLE IF EXISTS [" & table & "]"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "CREATE TABLE [" & table & "] (Slot INTEGER PRIMARY KEY" & If(cols.Count > 0, ", " & String.Join(", ", cols), "") & ")"
            cmd.ExecuteNonQuery()
        End Using
        If cells.Count = 0 Then Exit Sub

        Using cmd As SqliteCommand = con.CreateCommand
            Dim names As New List(Of String)
            For c As Integer = 0 To cells.Count
                names.Add("$p" & c)
                cmd.Parameters.Add(New SqliteParameter With {.ParameterName = "$p" & c})
            Next
            cmd.CommandText = "INSERT INTO [" & table & "] VALUES (" & String.Join(", ", names) & ")"
            Dim last As Integer = 0
            Dim key As Array = Nothing
            If keyName <> String.Empty Then
                key = CType(fieldOf(keyName).GetValue(Nothing), Array)
                last = key.GetUpperBound(0)
            End If
            For slot As Integer = 0 To last
                If key IsNot Nothing AndAlso CStr(key.GetValue(slot)) = String.Empty Then Continue For
                cmd.Parameters(0).Value = slot
                For c As Integer = 0 To cells.Count - 1
                    Dim f As Reflection.FieldInfo = CType(cells(c)(0), Reflection.FieldInfo)
                    Dim j As Integer = CInt(cells(c)(1))
                    Dim v As Object = f.GetValue(Nothing)
                    If key IsNot Nothing Then v = If(j = -1, CType(v, Array).GetValue(slot), CType(v, Array).GetValue(slot, j))
                    cmd.Parameters(c + 1).Value = If(v, DBNull.Value)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A whole number from iMin to iMax, both included.
    ''' </summary>
    Public Function bRandom(ByVal iMin As Integer, ByVal iMax As Integer) As Integer
        Return s_Random.Next(iMin, iMax + 1)
    End Function

    ''' <summary>
    ''' The draw the bands editor makes for an artist's field when the artist is new or leaves a band
    ''' (record iIndex, field named by sKey): a number from iMin up to lMax, or up to 100 when lMax is
    ''' 0, the range of the editor's other draws. The last three values come as 0 and are not read.
    ''' </summary>
    Public Function bRandom(ByVal iMin As Integer, ByVal iIndex As Integer, ByVal sKey As String, ByVal lMax As Long,
                            ByVal l2 As Long, ByVal l3 As Long, ByVal l4 As Long) As Long
        If lMax = 0 Then lMax = 100
        Return CLng(s_Random.Next(iMin, CInt(lMax) + 1))
    End Function

    ''' <summary>
    ''' The one way errors are reported: each screen's Catch calls it by its own name. The text goes
    ''' with the time to the error log beside the program; the user sees no message.
    ''' </summary>
    Public Sub LogError(ByVal text As String)
        Try
            File.AppendAllText(AppDomain.CurrentDomain.BaseDirectory & "ErrorLog.txt", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & text & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub bMsg(ByVal text As String)
        LogError(text)
    End Sub

    Public Sub cjh(ByVal text As String)
        LogError(text)
    End Sub

    Public Sub ShowError(ByVal text As String)
        LogError(text)
    End Sub

    Public Sub ReportBug(ByVal text As String)
        LogError(text)
    End Sub

    Public Sub ReportError(ByVal text As String)
        LogError(text)
    End Sub

    Public Sub ThrowError(ByVal text As String)
        LogError(text)
    End Sub

    Public Sub MsgBox_Error(ByVal text As String)
        LogError(text)
    End Sub

    Public Sub MessageBox1(ByVal text As String)
        LogError(text)
    End Sub

    Public Sub Write_IssueReport(ByVal text As String)
        LogError(text)
    End Sub

End Module
