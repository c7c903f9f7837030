''' <summary>
''' HostNames: the word list that DataSeeder.LoadLines reads (rows 0 to 9988), from which names are
''' drawn. The payout steps of the turn also note each booked share here (AddEntry and dr with
''' seven values: kind, list, position, name, band, percent, status) and each closed record
''' (AddEntry or AddClosing with its index, dr with kind and name). No file reads these notes back; the
''' monthly steps clear them (CleanSourceFolders the list-1 notes, CleanTargetFolders the others,
''' DeleteExpiredMembers the closings). The other turn steps of this module change nothing: no
''' file shows a state they would change.
''' </summary>
Module HostNameTables
    Public HostNames(9988) As String

    Private ReadOnly Entries As New List(Of Object())
    Private ReadOnly Closings As New List(Of Object())

    Public Sub AddEntry(ByVal kind As Integer, ByVal list As Integer, ByVal position As Integer, ByVal name As String, ByVal band As Integer, ByVal percent As Integer, ByVal status As String)
        Entries.Add(New Object() {kind, list, position, name, band, percent, status})
    End Sub

    Public Sub dr(ByVal kind As Integer, ByVal list As Integer, ByVal position As Integer, ByVal name As String, ByVal band As Integer, ByVal percent As Integer, ByVal status As String)
        Entries.Add(New Object() {kind, list, position, name, band, percent, status})
    End Sub

    Public Sub AddEntry(ByVal index As Integer)
        Closings.Add(New Object() {index})
    End Sub

    Public Sub AddClosing(ByVal index As Integer)
        Closings.Add(New Object() {index})
    End Sub

    Public Sub dr(ByVal kind As Integer, ByVal name As String)
        Closings.Add(New Object() {kind, name})
    End Sub

    Public Sub CleanSourceFolders()
        Entries.RemoveAll(Function(e) CInt(e(1)) = 1)
    End Sub

    Public Sub CleanTargetFolders()
        Entries.RemoveAll(Function(e) CInt(e(1)) <> 1)
    End Sub

    Public Sub DeleteExpiredMembers()
        Closings.Clear()
    End Sub

    Public Sub SyncTablesA()
    End Sub

    Public Sub SyncTablesB()
    End Sub

    Public Sub SyncTablesC()
    End Sub

    Public Sub SyncTablesD()
    End Sub

    Public Sub LoadPrefixes()
    End Sub

    Public Sub UpdateTrackingA()
    End Sub

    Public Sub UpdateTrackingB()
    End Sub

    Public Sub UpdateShiftTracking()
    End Sub

    Public Sub LoadCommands()
    End Sub

    Public Sub LoadPendingUpdates()
    End Sub

    Public Sub LoadPaths()
    End Sub

    Public Sub LoadPriorityHosts()
    End Sub

    Public Sub LoadOriginalData()
    End Sub

    Public Sub CheckCommands()
    End Sub

    Public Sub CheckQueue()
    End Sub

    Public Sub CheckSchedules()
    End Sub

    Public Sub CheckReplacements()
    End Sub
End Module
