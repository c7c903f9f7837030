Imports BelriZo
Imports Xunit

' The global records: BatchProcessor.ResetPlayer, which reaches RecordStore under its other name
' `o`, releases every row of the shared tables that the leaving player owns, from row 0 up to the
' ta and tb bounds (the new game's last person and staff rows), and leaves other players' rows as
' they are.
<Collection("BelriZo game state")>
Public Class BelriZoStateTests

    <Fact>
    Public Sub ResetPlayerReleasesThePlayersRowsUpToTheTableBounds()
        ' The sizes frmLoadNewgame.CreateDB sets for a Large world.
        RecordStore.NumTeams = 1999
        RecordStore.NumTeamsStaff = 99
        BatchProcessor.AccountCodes(3) = "P3"
        For Each row As Integer In {0, 1000, 1999}
            RecordStore.up(row) = "P3"
            RecordStore.vx(row) = 7
            RecordStore.vy(row) = 9
            RecordStore.uo(row) = True
        Next
        RecordStore.up(10) = "P4"
        RecordStore.vx(10) = 5
        RecordStore.zj(99) = "P3"
        RecordStore.aao(99) = 4
        RecordStore.zi(99) = True

        BatchProcessor.ResetPlayer(3)

        For Each row As Integer In {0, 1000, 1999}
            Assert.Equal(String.Empty, RecordStore.up(row))
            Assert.Equal(0, RecordStore.vx(row))
            Assert.Equal(0, RecordStore.vy(row))
            Assert.False(RecordStore.uo(row))
            Assert.Equal("P3", RecordStore.yc(row))
        Next
        Assert.Equal("P4", RecordStore.up(10))
        Assert.Equal(5, RecordStore.vx(10))
        Assert.Equal(String.Empty, RecordStore.zj(99))
        Assert.Equal(0, RecordStore.aao(99))
        Assert.False(RecordStore.zi(99))
        Assert.Equal("P3", RecordStore.acp(99))
        Assert.Equal(10000000L, BatchProcessor.BalanceTotals(3))
    End Sub

    <Fact>
    Public Sub NewGameSplitsItsPeopleIntoTheFourShares()
        ' CreateDB sets a Micro world's size, then splits rows 0 to 799: 32, 15, 32 and 21
        ' percent (255.68, 119.85, 255.68, 167.79), the first share one more.
        RecordStore.NumTeams = 799
        ScoreHelpers.InitializeCategoryCounts()
        Assert.Equal(257, ScoreHelpers.CategoryScoreA(0))
        Assert.Equal(120, ScoreHelpers.CategoryScoreB(0))
        Assert.Equal(256, ScoreHelpers.CategoryScoreC(0))
        Assert.Equal(168, ScoreHelpers.CategoryScoreD(0))
    End Sub

End Class
