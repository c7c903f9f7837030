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

End Class
