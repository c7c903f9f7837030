Imports BelriZo
Imports Xunit

' The global records: BatchProcessor.ResetPlayer, which reaches RecordStore under its other name
' `o`, releases every row of the shared tables that the leaving player owns, from row 0 up to the
' ta and tb bounds, and leaves other players' rows as they are.
<Collection("BelriZo game state")>
Public Class BelriZoStateTests

    <Fact>
    Public Sub ResetPlayerReleasesThePlayersRowsUpToTheTableBounds()
        RecordStore.ta = 3000
        RecordStore.tb = 500
        BatchProcessor.AccountCodes(3) = "P3"
        For Each row As Integer In {0, 1500, 3000}
            RecordStore.up(row) = "P3"
            RecordStore.vx(row) = 7
            RecordStore.vy(row) = 9
            RecordStore.uo(row) = True
        Next
        RecordStore.up(10) = "P4"
        RecordStore.vx(10) = 5
        RecordStore.zj(500) = "P3"
        RecordStore.aao(500) = 4
        RecordStore.zi(500) = True

        BatchProcessor.ResetPlayer(3)

        For Each row As Integer In {0, 1500, 3000}
            Assert.Equal(String.Empty, RecordStore.up(row))
            Assert.Equal(0, RecordStore.vx(row))
            Assert.Equal(0, RecordStore.vy(row))
            Assert.False(RecordStore.uo(row))
            Assert.Equal("P3", RecordStore.yc(row))
        Next
        Assert.Equal("P4", RecordStore.up(10))
        Assert.Equal(5, RecordStore.vx(10))
        Assert.Equal(String.Empty, RecordStore.zj(500))
        Assert.Equal(0, RecordStore.aao(500))
        Assert.False(RecordStore.zi(500))
        Assert.Equal("P3", RecordStore.acp(500))
        Assert.Equal(10000000L, BatchProcessor.BalanceTotals(3))
    End Sub

End Class
