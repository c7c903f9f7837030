Imports BelriZo
Imports Xunit

' The schedule slots: AssignSlot books a date for a person or group as the project and release
' code calls it, and TurnProcessor.HasDatedEntry then finds the date taken; the turn's
' ProcessSlots and RenewExpiredSlots move a slot whose dates are past into the History rows that
' the top lists and admin tools read, which frees the person again.
<Collection("BelriZo game state")>
Public Class BelriZoSlotSchedulerTests

    Private Shared Function SlotOf(name As String) As Integer
        Return Array.IndexOf(SlotScheduler.SlotNames, name)
    End Function

    <Fact>
    Public Sub AnAssignedDateIsTakenForThatPerson()
        RecordStore.FirstNames(7) = "Ada"
        RecordStore.LastNames(7) = "Quill"
        SlotScheduler.AssignSlot(1, 7, New Date(2021, 5, 1), "First Light", "Ada Quill")
        SlotScheduler.AssignSlot(1, 7, New Date(2021, 5, 8), "First Light", "Ada Quill")
        SlotScheduler.AssignSlot(1, 7, New Date(2021, 5, 8), "First Light", "Ada Quill")

        Assert.True(TurnProcessor.HasDatedEntry(New Date(2021, 5, 1), 1, 7))
        Assert.True(TurnProcessor.HasDatedEntry(New Date(2021, 5, 8), 1, 7))
        Assert.False(TurnProcessor.HasDatedEntry(New Date(2021, 5, 2), 1, 7))
        Dim slot As Integer = SlotOf("Ada" & StringDecoder.GetString(1203339491) & "Quill")
        Assert.Equal("First Light", SlotScheduler.SlotStatuses(slot))
        Assert.True(SlotScheduler.SlotSchedule(slot, 2) = Nothing)
        Assert.Equal(New Date(2021, 5, 8), SlotScheduler.SlotDueDates(slot))
    End Sub

    <Fact>
    Public Sub APastSlotMovesToHistoryAndFreesTheGroup()
        RecordStore.GroupNames(4) = "The Lanterns"
        SlotScheduler.AssignSlot(2, 4, New Date(2021, 2, 1), "Winter Run", "Label A")
        SlotScheduler.AssignSlot(2, 4, New Date(2021, 2, 3), "Winter Run", "Label A")

        RecordStore.Now2 = New Date(2021, 2, 3)
        SlotScheduler.ProcessSlots()
        SlotScheduler.RenewExpiredSlots()
        Assert.True(TurnProcessor.HasDatedEntry(New Date(2021, 2, 3), 2, 4))

        RecordStore.Now2 = New Date(2021, 2, 4)
        SlotScheduler.ProcessSlots()
        SlotScheduler.RenewExpiredSlots()
        Assert.False(TurnProcessor.HasDatedEntry(New Date(2021, 2, 3), 2, 4))
        Assert.Equal(-1, SlotOf("The Lanterns"))
        Dim h As Integer = Array.IndexOf(SlotScheduler.HistoryKeys, "The Lanterns")
        Assert.True(h >= 0)
        Assert.Equal("Winter Run", SlotScheduler.HistoryStatuses(h))
        Assert.Equal(New Date(2021, 2, 3), SlotScheduler.HistorySchedule(h, 1))
    End Sub

End Class
