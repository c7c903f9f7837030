Partial Module RecordBuilder
    ''' <summary>
    ''' New season, after the reset: the active slots and the current page are filled again.
    ''' </summary>
    Public Sub Initialize()
        InitializeEntries()
    End Sub

    ''' <summary>
    ''' Week weekIndex (0 to 7) of the season: its featured places are built.
    ''' </summary>
    Public Sub ProcessTeam(ByVal weekIndex As Integer)
        BuildRankedList(weekIndex)
    End Sub
End Module
