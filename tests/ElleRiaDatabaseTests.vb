Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' The editor's database file, through CryptoHelper as Control_New (SQLiteDB_New) and Control_Main
''' (ClearData, LoadFile) call it, and bRandom as the bands editor calls it.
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
    Public Sub EditSavedIntoTheOpenDatabaseIsReadBack()
        Dim db As String = NewPath()
        Try
            CryptoHelper.ClearData()
            AppState.CelebNames(1) = "Celeb"
            AppState.TextGrid35(1, 0) = "Y"
            AppState.TextList92(0) = "Writer"
            AppState.IntList208(0) = 10
            CreateAs_Control_New(db, festivals:=False, producers:=False, writers:=True)
            OpenAs_Control_Main(db)

            ' An editor's save writes the form into the slot; the menu's Save database (Window1)
            ' writes the open database over its own file.
            AppState.TextList92(0) = "Writer renamed"
            AppState.IntList208(0) = 77
            AppState.TextGrid35(1, 0) = "U.S"
            ValraRex.DBSettings.DBLocation = Path.GetDirectoryName(db)
            ValraRex.DBSettings.DBName = Path.GetFileName(db)
            ValraRex.DBSettings.SaveDB()
            OpenAs_Control_Main(db)

            Assert.Equal("Writer renamed", AppState.TextList92(0))
            Assert.Equal(77, AppState.IntList208(0))
            Assert.Equal("Celeb", AppState.CelebNames(1))
            Assert.Equal("U.S", AppState.TextGrid35(1, 0))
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

    <Fact>
    Public Sub BadPathForNewDatabaseIsLoggedNotThrown()
        Dim log As String = AppDomain.CurrentDomain.BaseDirectory & "ErrorLog.txt"
        Dim before As Long = If(File.Exists(log), New FileInfo(log).Length, 0L)
        Dim db As String = Path.Combine(Path.GetTempPath(), "elleria-no-such-folder-" & Guid.NewGuid.ToString("N"), "x.db")

        CreateAs_Control_New(db, festivals:=True, producers:=True, writers:=True)

        Assert.False(File.Exists(db))
        Assert.True(New FileInfo(log).Length > before)
    End Sub

    <Fact>
    Public Sub RandomDrawsStayWithinBounds()
        GetType(CryptoHelper).GetField("s_Random", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New Random(7))
        Dim seen As New HashSet(Of Integer)
        For n As Integer = 1 To 2000
            Dim day As Integer = CryptoHelper.bRandom(1, 28)
            Assert.InRange(day, 1, 28)
            seen.Add(day)
            Assert.InRange(CryptoHelper.bRandom(1, n Mod 3000, String.Empty, 0, 0, 0, 0), 1L, 100L)
        Next
        Assert.Contains(1, seen)
        Assert.Contains(28, seen)
    End Sub

End Class
