''' <summary>
''' The free-agent queue that DataSeeder.RegisterNames fills (JobNames = name, JobLevels = record
''' index, JobCounts = 1 for a member, 2 for a group; PendingCount = how many), the offer queue
''' that the admin tools count (Queue* rows) and the task rows that ResetAllState clears.
''' </summary>
Module QueueTables
    Public JobNames(1700) As String, JobLevels(1700) As Integer, JobCounts(1700) As Integer
    Public PendingCount As Integer
    Public QueueIds(2500) As Integer, QueueNames(2500) As String, QueueStamps(2500) As Long, QueuePriorities(2500) As Integer
    Public QueueOwners(2500) As String, QueueSizes(2500) As Long, QueueRetries(2500) As Integer, QueueDeadlines(2500) As Long
    Public QueueStates(2500) As Integer, QueueWeights(2500) As Integer, QueueOffsets(2500) As Long, QueueTimes(2500) As Date
    Public QueueTicks(2500) As Long, QueueKinds(2500) As String
    Public TaskNames(2000) As String, TaskDetails(2000) As String

    ''' <summary>
    ''' True when the unit title and the item name are the same text.
    ''' </summary>
    Public Function TitleMatchesItem(ByVal title As String, ByVal item As String) As Boolean
        Return IsMatch(title, item)
    End Function

    ''' <summary>
    ''' True when the unit title and the role are the same text.
    ''' </summary>
    Public Function IsMatch(ByVal title As String, ByVal role As String) As Boolean
        Return title = role
    End Function

    ''' <summary>
    ''' Drops from the free-agent queue every member or group that has since got a contract or an
    ''' assignment, so the queue keeps only those RegisterNames would queue now.
    ''' </summary>
    Public Sub ProcessQueue()
        For k As Integer = 0 To 1700
            If JobNames(k) <> String.Empty Then
                Dim taken As Boolean = False
                If JobCounts(k) = 1 Then
                    taken = RecordStore.MemberContract(JobLevels(k)) <> 0 Or RecordStore.MemberAssigned(JobLevels(k))
                ElseIf JobCounts(k) = 2 Then
                    taken = RecordStore.GroupContract(JobLevels(k)) <> 0 Or RecordStore.GroupAssigned(JobLevels(k))
                End If
                If taken Then
                    JobNames(k) = Nothing
                    JobLevels(k) = 0
                    JobCounts(k) = 0
                    PendingCount -= 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each turn the offer queue is made a copy of the free-agent queue: name and record index
    ''' of every queued member or group, in the same rows.
    ''' </summary>
    Public Sub CopyQueueFiles()
        For k As Integer = 0 To 2500
            If k <= 1700 Then
                QueueNames(k) = JobNames(k)
                QueueIds(k) = JobLevels(k)
            Else
                QueueNames(k) = Nothing
                QueueIds(k) = 0
            End If
        Next
    End Sub
End Module
