' Fills four material combo boxes from RecordStore's parallel name and type arrays, and turns the
' chosen materials into day counts and dates relative to RecordStore.Now2. CalculateReleaseDates
' reads the selections in GroupMaterialBox and SlotCanvas32, so it relies on LoadSelectionLists
' having filled those boxes first. Both methods log any exception instead of throwing it, and the
' calculation always ends by passing StartDate2 to UpdateReleaseSchedule.
Imports System.Globalization

Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl

    Private Sub LoadSelectionLists()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        'Lists the Materials into the ComboBoxes according to their Type

        Dim i As Integer = 0

        Try
            SlotCanvas32.Items.Clear()
            GroupMaterialBox.Items.Clear()
            SlotCanvas35.Items.Clear()
            SlotCanvas38.Items.Clear()

            ' Indices 0 to 150 inclusive are scanned, and each material lands in at most one box
            ' because Select Case stops at the first matching type.
            For i = 0 To 150

                Select Case RecordStore._MaterialType(i)

                    Case StringDecoder.GetString(1203340676) : SlotCanvas32.Items.Add(RecordStore._MaterialName(i))
                    Case StringDecoder.GetString(1203340776) : GroupMaterialBox.Items.Add(RecordStore._MaterialName(i))
                    Case StringDecoder.GetString(1203340685) : SlotCanvas35.Items.Add(RecordStore._MaterialName(i))
                    Case StringDecoder.GetString(1203340690) : SlotCanvas38.Items.Add(RecordStore._MaterialName(i))

                End Select

            Next

            ' An empty box makes Items(0) throw, so the remaining selections and the SlotCanvas23
            ' fill are skipped and the error is only logged.
            SlotCanvas32.SelectedItem = SlotCanvas32.Items(0)
            GroupMaterialBox.SelectedItem = GroupMaterialBox.Items(0)
            SlotCanvas35.SelectedItem = SlotCanvas35.Items(0)
            SlotCanvas38.SelectedItem = SlotCanvas38.Items(0)

            SlotCanvas23.Items.Clear()

            For i = 0 To 150
                ' SlotCanvas23 takes the same type as GroupMaterialBox but skips entries with
                ' empty names.
                If RecordStore._MaterialName(i) <> String.Empty And RecordStore._MaterialType(i) = StringDecoder.GetString(1203340776) Then SlotCanvas23.Items.Add(RecordStore._MaterialName(i))
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try

    End Sub

    Private Sub CalculateReleaseDates()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        Try

            For i = 0 To 150
                If RecordStore._MaterialName(i) = CStr(GroupMaterialBox.SelectedItem) Then
                    ' Cost is divided by the material's per-day factor and rounded with banker's
                    ' rounding, e.g. CostA 100 over factor 40 gives 2.5, which rounds to 2. With
                    ' no matching name, CountB keeps its earlier value, while CountC is reset to 0
                    ' below.
                    CountB = CInt(Math.Round(CostA / RecordStore._FactorDay(i)))
                    Exit For
                End If
            Next

            CountC = 0

            For i = 0 To 150
                If RecordStore._MaterialName(i) = CStr(SlotCanvas32.SelectedItem) Then
                    CountC = CInt(Math.Round(CostB / RecordStore._FactorDay(i)))
                    Exit For
                End If
            Next

            InfoLabel202.Content = CountB & StringDecoder.GetString(1203304348)
            InfoLabel22.Content = CountC & StringDecoder.GetString(1203304348)

            ' StartDate2 uses the smaller count, e.g. CountB 5, CountC 3 and CountA 2 give Now2
            ' plus 5 days.
            If CountB >= CountC Then

                StartDate2 = RecordStore.Now2.AddDays(CountC + CountA)

            Else

                StartDate2 = RecordStore.Now2.AddDays(CountB + CountA)

            End If

            DeadlineDate = RecordStore.Now2.AddDays(CountB + CountA)
            ReviewDate = RecordStore.Now2.AddDays(CountC + CountA)

        Catch exception As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & exception.Message & StringDecoder.GetString(1203339491) & exception.ToString)

        Finally
            i = 0
            DayCount = 0
            ' Because this runs in Finally, the schedule is updated even after a failure, using
            ' whatever StartDate2 holds.
            UpdateReleaseSchedule(StartDate2)

        End Try

    End Sub

End Class
