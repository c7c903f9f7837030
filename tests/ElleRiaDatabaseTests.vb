Imports System.IO
Imports Xunit

''' <summary>
''' The editor's database file, through CryptoHelper as Control_New (SQLiteDB_New) and Control_Main
''' (ClearData, LoadFile) call it.
''' </summary>
<Collection("ElleRia database")>
Public Class ElleRiaDatabaseTests

    Private Shared Function NewPath() As String
        Return Path.Combine(Path.GetTempPath(), "elleria-" & Guid.NewGuid.ToString("N") & ".db")
    End Function

    ''' <summary>Control_New's call: the fourteen flags in its check-box order.</summary>
    Private Shared Sub CreateAs_Control_New(ByVal path As String, ByVal festivals As Boolean, ByVal producers As Boolean, ByVal writers As Boolean)
        AppState.TextValue1 = path
        CryptoHelper.SQLiteDB_New(False, String.Empty, False, festivals, False, False, False, False, False, False,
                                  producers, writers, False, False, False, False)
    End Sub

    Private Shared Sub OpenAs_Control_Main(ByVal path As String)
        CryptoHelper.ClearData()
        AppState.TextValue1 = path
        CryptoHelper.LoadFile(AppState.TextValue1)
    End Sub

    <Fact>
    Public Sub NewDatabaseHoldsTheTickedTablesAndLoadsBack()
        Dim db As String = NewPath()
        Try
            CryptoHelper.ClearData()
            AppState.TextList92(3) = "Writer A"
            AppState.IntList206(3) = 42
            AppState.LongList130(3) = 120000
            AppState.StampList27(3) = New Date(1980, 5, 17)
            AppState.TextList168(0) = "Festival A"
            AppState.IntList335(0) = 3
            AppState.TextList70(0) = "Producer A"
            AppState.TextList8(7) = "Artist"
            AppState.FlagList4(7) = True
            AppState.IntGrid5(2, 11) = 9
            AppState.TextList28(2) = "Band A"

            CreateAs_Control_New(db, festivals:=True, producers:=False, writers:=True)
            OpenAs_Control_Main(db)

            Assert.Equal("Writer A", AppState.TextList92(3))
            Assert.Equal(42, AppState.IntList206(3))
            Assert.Equal(120000L, AppState.LongList130(3))
            Assert.Equal(New Date(1980, 5, 17), AppState.StampList27(3))
            Assert.Equal("Festival A", AppState.TextList168(0))
            Assert.Equal(3, AppState.IntList335(0))
            Assert.Equal("Artist", AppState.TextList8(7))
            Assert.True(AppState.FlagList4(7))
            Assert.Equal(9, AppState.IntGrid5(2, 11))
            Assert.Equal("Band A", AppState.TextList28(2))
            ' Producers was not ticked, so the file has no such table and the slot stays empty.
            Assert.Null(AppState.TextList70(0))
            Assert.Null(AppState.TextList92(0))
        Finally
            File.Delete(db)
        End Try
    End Sub

    <Fact>
    Public Sub MissingFileThrowsToControlMainsCatchAndIsNotCreated()
        Dim db As String = NewPath()
        Assert.ThrowsAny(Of Exception)(Sub() OpenAs_Control_Main(db))
        Assert.False(File.Exists(db))
    End Sub

End Class
