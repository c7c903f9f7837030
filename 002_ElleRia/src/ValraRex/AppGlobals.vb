Imports System.Globalization
Imports System.IO
Imports Microsoft.Data.Sqlite

Namespace ValraRex
''' <summary>
''' The database being made or opened (UNewDatabase): its folder, file name and full name, and the
''' screen request (NextScreen names the screen, ScreenChanged asks the hosting window to show it).
''' A database file is CryptoHelper's (the editor's AppState tables) with, beside them, the tables
''' of what this program's screens keep: awards, award elements, CD prices and song genres.
''' </summary>
Friend Module AppGlobals

    Public DatabasePath As String
    Public DatabaseFileName As String
    Public DatabaseFullName As String
    Public NextScreen As String
    Public ScreenChanged As Boolean

    ''' <summary>
    ''' Table name; place of the list's flag in BuildDatabase (its check box on UNewDatabase; -1 for
    ''' the band editor's tables, which every database has, like CryptoHelper's); the key
    ''' array, whose empty slots are not written ("" for a table of single values, one row); the
    ''' arrays or values, a column each (a two-dimensional array a column per second index, as in
    ''' CryptoHelper's tables).
    ''' </summary>
    Private ReadOnly s_Tables As String(,) = {
        {"AwardList", "0", "arrayAwardnames", "arrayAwardnames arrayAwardDate arrayAwardContinent arrayAwardOpponentID arrayAwardLive arrayAwardImage arrayAwardARGenres"},
        {"AwardElements", "0", "vElementName", "vElementName vType vElement vGender vGenre vElementAorS"},
        {"CDPrices", "2", "", "PriceCDSingle PriceCDAlbum PriceDigitalSingle PriceDigitalAlbum"},
        {"SongGenres", "4", "arraySongGenres", "arraySongGenres arraySongGenresParentCategory"},
        {"BandMembers", "-1", "bk", "bk bl bu bs bt bv bw df dg dh di dj dk dl"},
        {"BandList", "-1", "fj", "fj fk fl fm fn fo fp fr fs ft fu fv fw fx gc gd gj gk gl gm gr gs gt gu gw gx ih"}}

    ''' <summary>
    ''' The resource texts follow the culture the resources name.
    ''' </summary>
    Public Sub SetResourceLanguage()
        My.Resources.Culture = New CultureInfo(My.Resources.curculture)
    End Sub

    ''' <summary>
    ''' Empties what a database holds, the editor's tables and this program's, before one is made.
    ''' </summary>
    Public Sub ResetDatabaseStructure()
        CryptoHelper.ClearData()
        For t As Integer = 0 To s_Tables.GetUpperBound(0)
            For Each name As String In TableFields(t)
                Dim f As Reflection.FieldInfo = Field(name)
                If f.FieldType.IsArray Then
                    Dim a As Array = CType(f.GetValue(Nothing), Array)
                    Array.Clear(a, 0, a.Length)
                Else
                    f.SetValue(Nothing, Nothing)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Makes the new database DatabasePath\DatabaseFileName (which becomes DatabaseFullName): the
    ''' tables every database has, and the ticked lists, copied from the official database; then it
    ''' is read in as the open database.
    ''' </summary>
    Public Sub BuildDatabase(ByVal officialPath As String, ByVal bAwards As Boolean?, ByVal bFestivals As Boolean?, ByVal bCDPrice As Boolean?,
                             ByVal bDistributor As Boolean?, ByVal bGenre As Boolean?, ByVal bLabel As Boolean?, ByVal bPromotion As Boolean?,
                             ByVal bVenues As Boolean?)
        Dim flags As Boolean?() = {bAwards, bFestivals, bCDPrice, bDistributor, bGenre, bLabel, bPromotion, bVenues}
        Try
            DatabaseFullName = Path.Combine(DatabasePath, DatabaseFileName)
            AppState.TextValue1 = DatabaseFullName
            CryptoHelper.SQLiteDB_New(True, officialPath, bAwards, bFestivals, bCDPrice, bDistributor, bGenre, bLabel, bPromotion, bVenues,
                                      False, False, False, False, False, False)
            ReadTables(officialPath, flags)
            WriteTables(DatabaseFullName, flags)
            ' The new database is the one open now: what the official one held beyond the ticked
            ' lists leaves memory.
            ResetDatabaseStructure()
            CryptoHelper.LoadFile(DatabaseFullName)
            ReadTables(DatabaseFullName, Nothing)
        Catch ex As Exception
            CryptoHelper.ReportError("Error: " & ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub

    Private Function TableFields(ByVal t As Integer) As String()
        Return s_Tables(t, 3).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Function Field(ByVal name As String) As Reflection.FieldInfo
        Dim f As Reflection.FieldInfo = GetType(AwardsData).GetField(name)
        If f Is Nothing Then f = GetType(Globals).GetField(name)
        If f Is Nothing Then f = GetType(d).GetField(name)
        Return f
    End Function

    Private Function Ticked(ByVal t As Integer, ByVal flags As Boolean?()) As Boolean
        Return flags Is Nothing OrElse s_Tables(t, 1) = "-1" OrElse flags(CInt(s_Tables(t, 1))).GetValueOrDefault
    End Function

    Private Function Connect(ByVal path As String, ByVal mode As SqliteOpenMode) As SqliteConnection
        Return New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = path, .Mode = mode, .Pooling = False}.ToString)
    End Function

    ''' <summary>
    ''' Writes this program's tables (all when flags is Nothing, else the ticked ones) into the file,
    ''' each replacing a table of its name.
    ''' </summary>
    Friend Sub WriteTables(ByVal path As String, ByVal flags As Boolean?())
        Using con As SqliteConnection = Connect(path, SqliteOpenMode.ReadWriteCreate)
            con.Open()
            Using tr As SqliteTransaction = con.BeginTransaction
                For t As Integer = 0 To s_Tables.GetUpperBound(0)
                    If Ticked(t, flags) Then CryptoHelper.WriteTable(con, s_Tables(t, 0), s_Tables(t, 2), TableFields(t), AddressOf Field)
                Next
                tr.Commit()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Fills this program's arrays and values from the tables the file holds (all when flags is
    ''' Nothing, else the ticked ones); a table the file lacks leaves its arrays as they are.
    ''' </summary>
    Friend Sub ReadTables(ByVal path As String, ByVal flags As Boolean?())
        Using con As SqliteConnection = Connect(path, SqliteOpenMode.ReadOnly)
            con.Open()
            For t As Integer = 0 To s_Tables.GetUpperBound(0)
                If Not Ticked(t, flags) Then Continue For
                CryptoHelper.ReadTable(con, s_Tables(t, 0), AddressOf Field)
            Next
        End Using
    End Sub

End Module
End Namespace
