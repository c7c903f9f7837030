' Rebuilds two selection lists on the tour-booking control from shared in-memory tables.
' RefreshBookLists fills listBox05 with other persons or teams that share the group of the record
' at DataFileImporter.IntValueTwo. DataFileImporter.IntValueThree chooses between persons and
' teams. A candidate is listed only if its score falls within a window at or above that record's
' score and it has nothing booked on any date in _selectedDates. FilterItems fills courseList from
' the parallel product arrays by code, detail and minimum price. Both methods set the thread
' culture first and log any exception instead of rethrowing it.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls

Partial Public NotInheritable Class User_BookTour
    Inherits UserControl

    Private ProductCategories As String()


    Private Sub RefreshBookLists()
        ' The culture is set on the current thread, not just for this method, so it stays in
        ' effect for later code on the same thread. Passing True lets the user's own settings for
        ' that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim groupKey As String
        Dim isBooked As Boolean
        Dim index As Integer = 0
        Dim slot As Integer = 0
        Dim dateIndex, slotIndex As Integer
        Dim ownScore As Integer = 0
        Dim otherScore As Integer = 0
        dateIndex = 0
        slotIndex = 0
        isBooked = False
        groupKey = String.Empty

        Try
            ' The score selection is read from listBox05 before the list is cleared, because Clear
            ' empties the items that the selected index and current item refer to. The list is
            ' then reused for the names found below.
            Dim scoreChoice As Integer = listBox05.SelectedIndex
            Dim scoreItem As Object = listBox05.Items.CurrentItem
            listBox05.Items.Clear()
            listBox07.Items.Clear()
            ' The detail labels are emptied so nothing from the previous selection remains shown.
            label182.Content = String.Empty
            label192.Content = String.Empty
            label262.Content = String.Empty
            label202.Content = String.Empty
            label212.Content = String.Empty
            label222.Content = String.Empty
            label232.Content = String.Empty
            label242.Content = String.Empty

            ' Mode 1 compares persons and mode 2 compares teams, and IntValueTwo is the own
            ' record's index in the matching arrays. Any other mode leaves groupKey empty and adds
            ' nothing.
            If DataFileImporter.IntValueThree = 1 Then
                groupKey = RecordStore.GroupCodes(DataFileImporter.IntValueTwo)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                groupKey = RecordStore.TeamGroupCodes(DataFileImporter.IntValueTwo)
            End If

            If DataFileImporter.IntValueThree = 1 Then
                ' The loop bound is inclusive, so the person arrays must hold PersonCount + 1
                ' entries.
                For index = 0 To RecordStore.PersonCount
                    ' The flag is reset for each candidate so that a booking found for one person
                    ' does not exclude the next.
                    isBooked = False
                    ' A person qualifies only if the joined name differs from SelectedKey, the
                    ' first name is nonempty, the group matches, IsSpecialCode accepts the status
                    ' and the person is not inactive. The name is built as first name, decoded
                    ' separator and last name, the same form that is matched against SlotNames
                    ' below.
                    If String.Concat(RecordStore.FirstNames(index), StringDecoder.GetString(1203339491), RecordStore.LastNames(index)) <> SelectedKey _
                        AndAlso (Not RecordStore.FirstNames(index) = String.Empty And RecordStore.GroupCodes(index) = groupKey) _
                            AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.StatusCodes(index)) And Not RecordStore.IsInactive(index)) Then

                        ' Indexes 0 and 1 both use Score1. If scoreChoice is outside 0 to 4, for
                        ' example -1 when nothing was selected, both scores keep their values from
                        ' the previous candidate. At the start those values are 0 and 0, so they
                        ' pass the window test.
                        Select Case scoreChoice
                            Case 0
                                ownScore = RecordStore.Score1(DataFileImporter.IntValueTwo)
                                otherScore = RecordStore.Score1(index)
                            Case 1
                                ownScore = RecordStore.Score1(DataFileImporter.IntValueTwo)
                                otherScore = RecordStore.Score1(index)
                            Case 2
                                ownScore = RecordStore.Score2(DataFileImporter.IntValueTwo)
                                otherScore = RecordStore.Score2(index)
                            Case 3
                                ownScore = RecordStore.Score4(DataFileImporter.IntValueTwo)
                                otherScore = RecordStore.Score4(index)
                            Case 4
                                ownScore = RecordStore.Score3(DataFileImporter.IntValueTwo)
                                otherScore = RecordStore.Score3(index)
                        End Select

                        ' The candidate's score must lie from the own score up to 10 above it.
                        ' With an own score of 50, candidates scoring 50 through 60 pass, while 49
                        ' or 61 fail.
                        If ownScore <= otherScore AndAlso otherScore - 10 <= ownScore Then
                            ' Slots 0 to 1000 are scanned inclusive, and each slot holds up to 20
                            ' scheduled dates, with Date.MinValue marking an unused one. Exit For
                            ' leaves only the innermost loop, so scanning goes on, but isBooked
                            ' stays True once set.
                            For slot = 0 To 1000
                                If SlotScheduler.SlotNames(slot) = String.Concat(RecordStore.FirstNames(index), StringDecoder.GetString(1203339491), RecordStore.LastNames(index)) Then
                                    For slotIndex = 0 To 19
                                        If Date.Compare(SlotScheduler.SlotSchedule(slot, slotIndex), Date.MinValue) <> 0 Then
                                            For dateIndex = 0 To 19
                                                If Date.Compare(_selectedDates(dateIndex), SlotScheduler.SlotSchedule(slot, slotIndex)) = 0 Then
                                                    isBooked = True
                                                    Exit For
                                                End If
                                            Next dateIndex
                                        End If
                                    Next slotIndex
                                End If
                            Next slot

                            ' Continue For moves on to the next candidate, so anyone with a date
                            ' in _selectedDates is left out.
                            If isBooked Then
                                Continue For
                            End If

                            listBox05.Items.Add(String.Concat(RecordStore.FirstNames(index), StringDecoder.GetString(1203339491), RecordStore.LastNames(index)))
                        End If
                    End If
                Next index

            ElseIf DataFileImporter.IntValueThree = 2 Then

                ' The loop bound is inclusive, so the team arrays must hold TeamCount + 1 entries.
                For index = 0 To RecordStore.TeamCount
                    isBooked = False
                    If RecordStore.TeamNames(index) <> SelectedKey _
                        AndAlso (Not RecordStore.TeamNames(index) = String.Empty And RecordStore.TeamGroupCodes(index) = groupKey) Then

                        ' Team mode picks the score by comparing the captured list item with
                        ' decoded labels rather than by index, and the last label also maps to
                        ' TeamScore1. When no label matches, the scores from the previous team
                        ' remain in use.
                        If Object.Equals(scoreItem, StringDecoder.GetString(1203340776)) Then
                            ownScore = RecordStore.TeamScore1(DataFileImporter.IntValueTwo)
                            otherScore = RecordStore.TeamScore1(index)
                        ElseIf Object.Equals(scoreItem, StringDecoder.GetString(1203340676)) Then
                            ownScore = RecordStore.TeamScore2(DataFileImporter.IntValueTwo)
                            otherScore = RecordStore.TeamScore2(index)
                        ElseIf Object.Equals(scoreItem, StringDecoder.GetString(1203340685)) Then
                            ownScore = RecordStore.TeamScore4(DataFileImporter.IntValueTwo)
                            otherScore = RecordStore.TeamScore4(index)
                        ElseIf Object.Equals(scoreItem, StringDecoder.GetString(1203340690)) Then
                            ownScore = RecordStore.TeamScore3(DataFileImporter.IntValueTwo)
                            otherScore = RecordStore.TeamScore3(index)
                        ElseIf Object.Equals(scoreItem, StringDecoder.GetString(1203324620)) Then
                            ownScore = RecordStore.TeamScore1(DataFileImporter.IntValueTwo)
                            otherScore = RecordStore.TeamScore1(index)
                        End If

                        ' The window is wider here: with an own score of 100, teams scoring 100
                        ' through 140 pass.
                        If ownScore <= otherScore AndAlso ownScore >= otherScore - 40 Then
                            ' Teams are checked against two sources: first the booking table,
                            ' entries 0 to 6000 with one date each, then the slot schedule as in
                            ' person mode. A match in either one excludes the team.
                            For slot = 0 To 6000
                                If RecordStore.BookingNames(slot) = RecordStore.TeamNames(index) Then
                                    For dateIndex = 0 To 19
                                        If Date.Compare(_selectedDates(dateIndex), RecordStore.BookingDates(slot)) = 0 Then
                                            isBooked = True
                                            Exit For
                                        End If
                                    Next dateIndex
                                End If
                            Next slot

                            For slot = 0 To 1000
                                If SlotScheduler.SlotNames(slot) = RecordStore.TeamNames(index) Then
                                    For slotIndex = 0 To 19
                                        If Date.Compare(SlotScheduler.SlotSchedule(slot, slotIndex), Date.MinValue) <> 0 Then
                                            For dateIndex = 0 To 19
                                                If Date.Compare(_selectedDates(dateIndex), SlotScheduler.SlotSchedule(slot, slotIndex)) = 0 Then
                                                    isBooked = True
                                                    Exit For
                                                End If
                                            Next dateIndex
                                        End If
                                    Next slotIndex
                                End If
                            Next slot

                            If isBooked Then
                                Continue For
                            End If

                            listBox05.Items.Add(RecordStore.TeamNames(index))
                        End If
                    End If
                Next index

            End If

        Catch ex As Exception
            ' Failures are only logged, so listBox05 may be left partly filled, since it was
            ' cleared before the loops.
            ScoreHelpers.WriteErrorLog(String.Concat(StringDecoder.GetString(1203341522), ex.Message, StringDecoder.GetString(1203339491), ex.ToString()))
        Finally
            index = Nothing
            slot = Nothing
            ownScore = Nothing
            otherScore = Nothing
            dateIndex = Nothing
            slotIndex = Nothing
            isBooked = Nothing
            groupKey = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills courseList with the names of products that match the given filters; products with an
    ''' empty name are treated as unused entries and skipped.
    ''' </summary>
    Private Sub FilterItems(ByVal productCode As String, ByVal productDetail As String, ByVal minimumPrice As Long, ByVal codeOnly As Boolean)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0
        Try
            courseList.Items.Clear()

            ' With codeOnly True, only the code is matched, and productDetail and minimumPrice are ignored.
            If codeOnly = True Then
                ' The product arrays are scanned from 0 to 2000 inclusive, so they must hold at
                ' least 2001 entries.
                For i = 0 To 2000
                    If ProductNames(i) <> String.Empty Then
                        If ProductCodes(i) = productCode Then
                            courseList.Items.Add(ProductNames(i))
                        End If
                    End If
                Next i

            ElseIf codeOnly = False Then

                ' When productCode equals this decoded value, the product code is not checked, and only
                ' category and minimum price filter the list.
                If productCode = StringDecoder.GetString(1203324620) Then
                    For i = 0 To 2000
                        ' The minimum price is inclusive: with minimumPrice 500, a product priced exactly
                        ' 500 is listed.
                        If ProductNames(i) <> String.Empty AndAlso (ProductDetails(i) = productDetail And ProductPrices(i) >= minimumPrice) Then
                            courseList.Items.Add(ProductNames(i))
                        End If
                    Next i
                Else
                    For i = 0 To 2000
                        ' Here the code, the detail and the minimum price must all match.
                        If ProductNames(i) <> String.Empty AndAlso (ProductCodes(i) = productCode And ProductDetails(i) = productDetail And ProductPrices(i) >= minimumPrice) Then
                            courseList.Items.Add(ProductNames(i))
                        End If
                    Next i
                End If
            End If

        Catch ex As Exception
            ' As above, errors are only logged, and courseList keeps whatever was added before the
            ' failure.
            ScoreHelpers.WriteErrorLog(String.Concat(StringDecoder.GetString(1203341522), ex.Message, StringDecoder.GetString(1203339491), ex.ToString()))
        Finally
            i = Nothing
        End Try
    End Sub

End Class
