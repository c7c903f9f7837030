''' <summary>
''' Steps of the new game (PrepareStorage) and of the turn (LoadGroups, RefreshGroups). No file
''' reads anything these steps would change, and they touch no state of their own, so they
''' change nothing.
''' </summary>
Module Gateway
    Public Sub LoadGroups()
    End Sub

    Public Sub RefreshGroups()
    End Sub

    Public Sub PrepareStorage()
    End Sub
End Module
