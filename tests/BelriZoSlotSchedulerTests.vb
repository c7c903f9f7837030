Imports BelriZo
Imports Xunit

' The schedule slots: AssignSlot books a date for a person as the project and release code calls
' it; the turn's ProcessSlots and RenewExpiredSlots move a slot whose dates are past into the
' History rows that the top lists and admin tools read.
<Collection("BelriZo game state")>
Public Class BelriZoSlotSchedulerTests

    Private Shared Function SlotOf(name As String) As Integer
        Return Array.IndexOf(SlotScheduler.SlotNames, name)
    End Function

    <Fact>
    Public Sub AssignSlotBooksTheDateUnderThePersonsName()
        RecordStore.FirstNames(7) = "Ada"
        RecordStore.LastNames(7) = "Quill"
        Dim name As String = "Ada" & StringDecoder.GetString(1203339491) & "Quill"
        SlotScheduler.AssignSlot(1, 7, New Date(2021, 5, 1), "First Light", "Ada Quill")
        SlotScheduler.AssignSlot(1, 7, New Date(2021, 5, 8), "First Light", "Ada Quill")
        SlotScheduler.AssignSlot(1, 7, New Date(2021, 5, 8), "First Light", "Ada Quill")

        Dim slot As Integer = SlotOf(name)
        Assert.True(slot >= 0)
        Assert.Equal("First Light", SlotScheduler.SlotStatuses(slot))
        Assert.Equal(New Date(2021, 5, 1), SlotScheduler.SlotSchedule(slot, 0))
        Assert.Equal(New Date(2021, 5, 8), SlotScheduler.SlotSchedule(slot, 1))
        Assert.True(SlotScheduler.SlotSchedule(slot, 2) = Nothing)
        Assert.Equal(New Date(2021, 5, 8), SlotScheduler.SlotDueDates(slot))
    End Sub

    <Fact>
    Public Sub APastSlotMovesToHistoryAndFreesItsPlace()
        RecordStore.GroupNames(4) = "The Lanterns"
        SlotScheduler.AssignSlot(2, 4, New Date(2021, 2, 1), "Winter Run", "Label A")
        SlotScheduler.AssignSlot(2, 4, New Date(2021, 2, 3), "Winter Run", "Label A")
        Dim slot As Integer = SlotOf("The Lanterns")

        RecordStore.Now2 = New Date(2021, 2, 3)
        SlotScheduler.ProcessSlots()
        SlotScheduler.RenewExpiredSlots()
        Assert.Equal(slot, SlotOf("The Lanterns"))

        RecordStore.Now2 = New Date(2021, 2, 4)
        SlotScheduler.ProcessSlots()
        SlotScheduler.RenewExpiredSlots()
        Assert.Equal(-1, SlotOf("The Lanterns"))
        Dim h As Integer = Array.IndexOf(SlotScheduler.HistoryKeys, "The Lanterns")
        Assert.True(h >= 0)
        Assert.Equal("Winter Run", SlotScheduler.HistoryStatuses(h))
        Assert.Equal(New Date(2021, 2, 3), SlotScheduler.HistorySchedule(h, 1))
    End Sub

End Class
