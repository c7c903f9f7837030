Imports System.IO
Imports Microsoft.Data.Sqlite
Imports TalvoTor
Imports Xunit

Public Class TalvoTorTests

    Private Shared Function NewDatabase() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "talvotor_" & Guid.NewGuid().ToString("N") & ".db")
        Using connection As New SqliteConnection("Data Source=" & file)
            connection.Open()
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = IO.File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "TalvoTor.sql")) &
                    "INSERT INTO records (tbl, id, key1, key2, key3, key4, xall, xva, ydue) VALUES (1, 7, 0, 0, 0, 0, 42, NULL, 9);"
                command.ExecuteNonQuery()
            End Using
        End Using
        SqliteConnection.ClearAllPools()
        Return file
    End Function

    <Fact>
    Public Sub ReadValueReadsTheReleasedMembersStoredValues()
        TalvoTor.RecordBuffers.DatabaseFile = NewDatabase()
        ' As SaveBandSettings reads them back for a released member record.
        Assert.Equal(42L, TalvoTor.RecordBuffers.ReadValue(1, 7, "COALESCE(xall,0)", 0, 0, 0, 0))
        Assert.Equal(0L, TalvoTor.RecordBuffers.ReadValue(1, 7, "COALESCE(xva,0)", 0, 0, 0, 0))
        Assert.Equal(9L, TalvoTor.RecordBuffers.ReadValue(1, 7, "COALESCE(ydue,0)", 0, 0, 0, 0))
    End Sub

    <Fact>
    Public Sub ReadValueOfAMissingRecordReadsZeroAndIsLogged()
        ' The database that ships beside the program, as the band save reads it.
        TalvoTor.RecordBuffers.DatabaseFile = Path.Combine(AppContext.BaseDirectory, "TalvoTor.db")
        TalvoTor.RecordBuffers.ErrorLogFile = Path.Combine(Path.GetTempPath(), "talvotor_" & Guid.NewGuid().ToString("N") & ".log")
        Assert.Equal(0L, TalvoTor.RecordBuffers.ReadValue(1, 8, "COALESCE(xall,0)", 0, 0, 0, 0))
        Dim log As String = File.ReadAllText(TalvoTor.RecordBuffers.ErrorLogFile)
        Assert.Contains("Record not found", log)
        Assert.Contains("COALESCE(xall,0)", log)
    End Sub

    <Fact>
    Public Sub LoadItemListAddsTheEntriesStoredUnderTheKeyInOrder()
        Dim file As String = NewDatabase()
        Using connection As New SqliteConnection("Data Source=" & file)
            connection.Open()
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = "INSERT INTO item_lists (list_key, item) VALUES ('Rock', 'Vocals'), ('Pop', 'Keys'), ('Rock', 'Drums');"
                command.ExecuteNonQuery()
            End Using
        End Using
        SqliteConnection.ClearAllPools()
        TalvoTor.RecordBuffers.DatabaseFile = file
        ' As the band load fills ItemListBox from the band's category, adding to what it holds.
        Dim list = New With {.Items = New ArrayList From {"kept"}}
        TalvoTor.RecordBuffers.LoadItemList(list, "Rock", False)
        Assert.Equal(New Object() {"kept", "Vocals", "Drums"}, list.Items.ToArray())
    End Sub

    <Fact>
    Public Sub ScreensStartFromEmptyTablesOfTheirBounds()
        ' Until the main window names the editor's database in sv, the artist screen skips djk.
        Assert.True(String.IsNullOrEmpty(TalvoTor.AppState.sv))
        Assert.Equal(500, UBound(TalvoTor.AppState.BandNames))
        Assert.Equal(8000, UBound(TalvoTor.AppState.Prefixes))
        Assert.Equal(20, UBound(TalvoTor.AppState.slctn_name_award))
        Assert.Equal(19, UBound(TalvoTor.AppState.slctn_global_award, 2))
        Assert.Equal(300, UBound(TalvoTor.AppState.ID_Reference))
        Assert.Equal(35, UBound(TalvoTor.AppState.Val_pftl, 2))
    End Sub

    <Fact>
    Public Sub ABandSavedLoadsBackUnderTheNamesTheLoadReads()
        ' SaveBandSettings writes BandGroup1Values and BandBase01; OnBandSelectionChanged2 reads
        ' BandGroupA and BandSetting01.
        TalvoTor.AppState.BandGroup1Values(3, 28) = 65
        TalvoTor.AppState.BandBase01(3) = 12
        Assert.Equal(65, TalvoTor.AppState.BandGroupA(3, 28))
        Assert.Equal(12, TalvoTor.AppState.BandSetting01(3))
        ' ShowBandOneInputs shows BandGroup2Values under Val_pftl, column 35 included.
        TalvoTor.AppState.BandGroup2Values(3, 35) = 4
        Assert.Equal(4, TalvoTor.AppState.Val_pftl(3, 35))
    End Sub

    <Fact>
    Public Sub AnArtistSavedLoadsBackUnderTheNamesTheLoadReads()
        ' SaveArtist writes ux and vc; LoadArtistDetails reads Agencies and Detail02.
        TalvoTor.AppState.ux(4000) = "agency"
        TalvoTor.AppState.vc(4000) = 7
        Assert.Equal("agency", TalvoTor.AppState.Agencies(4000))
        Assert.Equal(7, TalvoTor.AppState.Detail02(4000))
        ' SaveArtist writes the start date into ul; LoadArtistDetails shows StartDates.
        TalvoTor.AppState.ul(4000) = #3/1/1990#
        Assert.Equal(#3/1/1990#, TalvoTor.AppState.StartDates(4000))
    End Sub

End Class
