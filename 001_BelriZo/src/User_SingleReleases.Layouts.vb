' Drives a user control's screen flow: it switches which of ten panels and buttons is visible,
' fills detail labels when two combo boxes change, and moves text between two pending labels and a
' list box. Slot 3 of the shared AmountSlots and NameSlots arrays is written only by
' UpdateSummaryFromSelection, and the displayed total also adds slots 0 to 2. Those three slots
' are read but never written here. Most handlers first set the thread's culture and UI culture
' from a decoded name so that later formatting and comparisons use it. They also catch every
' exception and log a decoded prefix, the message, a decoded separator and the full exception
' text.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Partial Public NotInheritable Class User_SingleReleases
    Inherits Controls.UserControl

    ''' <summary>
    ''' Handles SetComboBox56 changes. It finds the first RecordStore unit whose name equals the
    ''' selected item and shows its unit count, platform text and cost. It stores that cost and name
    ''' in slot 3, then shows the four-slot total.
    ''' </summary>
    Private Sub UpdateSummaryFromSelection(sender As Object, e As Controls.SelectionChangedEventArgs) Handles SetComboBox56.SelectionChanged
        ' The True argument lets user overrides of the named culture apply, so FormatNumber output
        ' below follows that culture plus any local settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim ct As Integer = 0
        Try
            ' The labels are cleared before the search, so a selection with no match leaves them
            ' blank instead of showing the previous unit.
            PlatformContent.Content = String.Empty
            SetLabel60.Content = String.Empty
            SetLabel62.Content = String.Empty
            SetLabel64.Content = String.Empty
            ' Slot 3 is reset up front, so a failed lookup or an exception part way through cannot
            ' leave the previous unit's cost in the total.
            AmountSlots(3) = 0
            NameSlots(3) = String.Empty
            ct = 0
            ' Checks indices 0 through 100, which is 101 entries. The body runs with ct from 0 to
            ' 100 and stops once ct becomes 101.
            Do
                ' An empty unit name never counts as a match, even when the selected item is
                ' itself empty.
                If (RecordStore.unitnames(ct) <> String.Empty) And (RecordStore.unitnames(ct) = CStr(SetComboBox56.SelectedItem)) Then
                    ' Units whose flavour equals BatchProcessor.AccountCodes(0) are priced at
                    ' zero. Every other unit costs CostD times its unitmultiplier.
                    If RecordStore.flavour(ct) = BatchProcessor.AccountCodes(0) Then
                        PlatformContent.Content = RecordStore.numberofUnits(ct) & StringDecoder.GetString(1203240995)
                        SetLabel60.Content = RecordStore.availableplatform & StringDecoder.GetString(1203241011)
                        ' This branch shows a zero cost and puts zero in slot 3, so the unit still
                        ' counts as selected (its name is kept) but adds nothing to the total.
                        SetLabel62.Content = ScoreHelpers.FormatNumber(0)
                        AmountSlots(3) = 0
                        NameSlots(3) = RecordStore.unitnames(ct)
                    Else
                        PlatformContent.Content = RecordStore.numberofUnits(ct) & StringDecoder.GetString(1203240995)
                        ' The platform text here also includes the unit's multiplier, unlike the
                        ' zero-cost branch above.
                        SetLabel60.Content = RecordStore.availableplatform & RecordStore.unitmultiplier(ct) & StringDecoder.GetString(1203241410)
                        ' CLng rounds to the nearest whole number, with halves going to the even
                        ' neighbour. For example, CostD 1000 with multiplier 2.5 gives 2500, and
                        ' 0.5 would give 0 rather than 1.
                        SetLabel62.Content = ScoreHelpers.FormatNumber(CLng(CostD * RecordStore.unitmultiplier(ct)))
                        ' This repeats the calculation above, so the label and slot 3 always hold
                        ' the same rounded value.
                        AmountSlots(3) = CLng(CostD * RecordStore.unitmultiplier(ct))
                        NameSlots(3) = RecordStore.unitnames(ct)
                    End If
                    ' Only the first matching name is used, and any later duplicates are ignored.
                    Exit Do
                End If
                ct += 1
            Loop Until ct > 100
            ' Runs even when nothing matched. In that case slot 3 was reset above and adds
            ' nothing. For example, 1000 + 2000 + 500 + 6000 gives 9500.
            SetLabel64.Content = ScoreHelpers.FormatNumber(AmountSlots(0) + AmountSlots(1) + AmountSlots(2) + AmountSlots(3))
        Catch ex As Exception
            ' The same logging format is used by every handler here that has a Catch block.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ct = 0
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the end-of-quarter view only when all four combo boxes have a selection. Otherwise
    ''' it shows a message and changes nothing.
    ''' </summary>
    Private Sub OnValidateAndContinueClick(sender As Object, e As RoutedEventArgs) Handles ValidateAndContinueButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim Check As Boolean = True
        Try
            ' SelectedIndex is -1 when nothing is chosen. Each box is checked separately, so one
            ' missing choice is enough to block the step.
            If SetComboBox29.SelectedIndex = -1 Then
                Check = False
            End If
            If SetComboBox38.SelectedIndex = -1 Then
                Check = False
            End If
            If SetComboBox47.SelectedIndex = -1 Then
                Check = False
            End If
            If SetComboBox56.SelectedIndex = -1 Then
                Check = False
            End If
            If Check = True Then
                ' ShowShareAmounts runs before the layout changes. If it throws, the Catch block
                ' skips every visibility change below and the current view stays.
                ShowShareAmounts()
                ItemList1.Visibility = Windows.Visibility.Hidden
                ItemList2.Visibility = Windows.Visibility.Hidden
                ActionButton4.Visibility = Windows.Visibility.Hidden
                SlotCanvas16.Visibility = Windows.Visibility.Hidden
                ' This leaves the same single element visible as ShowLayoutHidingFifthControl, but
                ' only after the selections pass validation.
                endquarter_grid.Visibility = Windows.Visibility.Visible
                ActionButton2.Visibility = Windows.Visibility.Hidden
                ActionButton67.Visibility = Windows.Visibility.Hidden
                ActionButton73.Visibility = Windows.Visibility.Hidden
                CoverImage14.Visibility = Windows.Visibility.Hidden
                ActionButton3.Visibility = Windows.Visibility.Hidden
            Else
                ' The layout is left untouched, so the user can complete the missing selections
                ' and click again.
                MsgBox(StringDecoder.GetString(1203241424))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            Check = False
        End Try
    End Sub

    ''' <summary>
    ''' Each layout handler sets all ten elements, showing exactly one and hiding the other nine.
    ''' Here SlotCanvas16 is the visible one. Hidden keeps an element's layout space, unlike
    ''' Collapsed.
    ''' </summary>
    Private Sub ShowLayoutHidingFourthControl(sender As Object, e As RoutedEventArgs) Handles ShowLayoutHidingFourthControlButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ItemList1.Visibility = Windows.Visibility.Hidden
            ItemList2.Visibility = Windows.Visibility.Hidden
            ActionButton4.Visibility = Windows.Visibility.Hidden
            SlotCanvas16.Visibility = Windows.Visibility.Visible
            endquarter_grid.Visibility = Windows.Visibility.Hidden
            ActionButton2.Visibility = Windows.Visibility.Hidden
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Hidden
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ActionButton3.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows only ActionButton3. ShowLayoutAfterResetAndHidingLast produces the same layout but
    ''' reloads items first.
    ''' </summary>
    Private Sub ShowLayoutHidingTenthControl(sender As Object, e As RoutedEventArgs) Handles ShowLayoutHidingTenthControlButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ItemList1.Visibility = Windows.Visibility.Hidden
            ItemList2.Visibility = Windows.Visibility.Hidden
            ActionButton4.Visibility = Windows.Visibility.Hidden
            SlotCanvas16.Visibility = Windows.Visibility.Hidden
            endquarter_grid.Visibility = Windows.Visibility.Hidden
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Hidden
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ActionButton2.Visibility = Windows.Visibility.Hidden
            ' Lines are set one by one, so a newly added element must be added to every layout
            ' handler or it keeps whatever visibility it had.
            ActionButton3.Visibility = Windows.Visibility.Visible
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows only ActionButton4 and hides the remaining nine elements.
    ''' </summary>
    Private Sub ShowLayoutHidingThirdControl(sender As Object, e As RoutedEventArgs) Handles ShowLayoutHidingThirdControlButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ItemList1.Visibility = Windows.Visibility.Hidden
            ItemList2.Visibility = Windows.Visibility.Hidden
            ActionButton4.Visibility = Windows.Visibility.Visible
            SlotCanvas16.Visibility = Windows.Visibility.Hidden
            endquarter_grid.Visibility = Windows.Visibility.Hidden
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Hidden
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ActionButton2.Visibility = Windows.Visibility.Hidden
            ActionButton3.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the same layout as a successful validate-and-continue, but without the selection check
    ''' and without calling ShowShareAmounts.
    ''' </summary>
    Private Sub ShowLayoutHidingFifthControl(sender As Object, e As RoutedEventArgs) Handles ShowLayoutHidingFifthControlButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ItemList1.Visibility = Windows.Visibility.Hidden
            ItemList2.Visibility = Windows.Visibility.Hidden
            ActionButton4.Visibility = Windows.Visibility.Hidden
            SlotCanvas16.Visibility = Windows.Visibility.Hidden
            endquarter_grid.Visibility = Windows.Visibility.Visible
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Hidden
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ActionButton2.Visibility = Windows.Visibility.Hidden
            ActionButton3.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows only ActionButton2.
    ''' </summary>
    Private Sub ShowLayoutHidingEighthControl(sender As Object, e As RoutedEventArgs) Handles ShowLayoutHidingEighthControlButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ItemList1.Visibility = Windows.Visibility.Hidden
            ItemList2.Visibility = Windows.Visibility.Hidden
            ActionButton4.Visibility = Windows.Visibility.Hidden
            SlotCanvas16.Visibility = Windows.Visibility.Hidden
            endquarter_grid.Visibility = Windows.Visibility.Hidden
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Hidden
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ' ActionButton67, ActionButton73 and CoverImage14 are hidden by every layout handler
            ' in this class, so none of these handlers makes them visible.
            ActionButton2.Visibility = Windows.Visibility.Visible
            ActionButton3.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads items through LoadMatchingItems, then shows only ActionButton3.
    ''' </summary>
    Private Sub ShowLayoutAfterResetAndHidingLast(sender As Object, e As RoutedEventArgs) Handles ShowLayoutAfterResetAndHidingLastButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' The reload comes first. If it throws, the Catch block skips the visibility changes
            ' and the previous layout stays on screen.
            LoadMatchingItems()
            ItemList1.Visibility = Windows.Visibility.Hidden
            ItemList2.Visibility = Windows.Visibility.Hidden
            ActionButton4.Visibility = Windows.Visibility.Hidden
            SlotCanvas16.Visibility = Windows.Visibility.Hidden
            endquarter_grid.Visibility = Windows.Visibility.Hidden
            ActionButton2.Visibility = Windows.Visibility.Hidden
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Hidden
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ActionButton3.Visibility = Windows.Visibility.Visible
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles SetComboBox38 changes. It looks for the first record in row
    ''' DataFileImporter.IntValueTwo whose owner and name match, and copies its fields into the
    ''' detail labels.
    ''' </summary>
    Private Sub LoadDetailsForSelection(sender As Object, e As Controls.SelectionChangedEventArgs) Handles SetComboBox38.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim ct As Integer = 0
        ' Records are '^'-separated strings. The fields read are 0, 2, 20, 22, 24, 28, 30 and 42,
        ' so a matching record needs at least 43 fields.
        Dim newrecord() As String = Nothing
        Try
            ' A value of 1 reads RecordStore.uniqueproducts and 2 reads uniqueproductsAdmin. Any
            ' other value matches no Case, so the labels keep their earlier content.
            Select Case DataFileImporter.IntValueThree
                Case 1
                    ' Scans columns 0 to 1000 of the chosen row and skips empty entries.
                    For ct = 0 To 1000
                        If RecordStore.uniqueproducts(DataFileImporter.IntValueTwo, ct) <> String.Empty Then
                            newrecord = Nothing
                            Dim str As String = RecordStore.uniqueproducts(DataFileImporter.IntValueTwo, ct)
                            newrecord = str.Split("^"c)
                            ' Field 2 must equal the row's user name and last name joined by a
                            ' decoded separator, and field 0 must equal the selected item. For
                            ' example, with "Alpha" selected, only a record whose field 0 is
                            ' "Alpha" can match.
                            If (newrecord(2) = RecordStore.Update_Username(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.Update_Userlastname(DataFileImporter.IntValueTwo)) And (newrecord(0) = CStr(SetComboBox38.SelectedItem)) Then
                                ' Labels are set in order. If the record is too short for index
                                ' 42, an IndexOutOfRangeException is logged after the earlier
                                ' labels have already changed.
                                DeveloperNameContent.Content = newrecord(0)
                                ReleaseTypeContent.Content = newrecord(20)
                                DevelopmentCostContent.Content = newrecord(22)
                                OptionalMarktingCostContent.Content = newrecord(24)
                                ' Field 42 is shown as is, with no empty check, unlike fields 30
                                ' and 28 below.
                                AdditionalRevenueContent.Content = newrecord(42)
                                ' An empty field 30 is replaced by a decoded placeholder string so
                                ' the label is not left blank.
                                If (newrecord(30) <> String.Empty) Then
                                    OptionalRevenueContent.Content = newrecord(30)
                                Else
                                    OptionalRevenueContent.Content = StringDecoder.GetString(1203329813)
                                End If
                                ' Field 28 gets the same placeholder treatment as field 30.
                                If newrecord(28) <> String.Empty Then
                                    TotalRevenueContent.Content = newrecord(28)
                                Else
                                    TotalRevenueContent.Content = StringDecoder.GetString(1203329813)
                                End If
                                ' Stops at the first match. These labels are not cleared
                                ' beforehand, so if nothing matches they keep the previous
                                ' record's values.
                                Exit For
                            End If
                        End If
                    Next ct
                ' Same matching and display as Case 1, applied to the uniqueproductsAdmin table.
                Case 2
                    For ct = 0 To 1000
                        If RecordStore.uniqueproductsAdmin(DataFileImporter.IntValueTwo, ct) <> String.Empty Then
                            newrecord = Nothing
                            Dim str As String = RecordStore.uniqueproductsAdmin(DataFileImporter.IntValueTwo, ct)
                            newrecord = str.Split("^"c)
                            If (newrecord(2) = RecordStore.Update_Username(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.Update_Userlastname(DataFileImporter.IntValueTwo)) And (newrecord(0) = CStr(SetComboBox38.SelectedItem)) Then
                                DeveloperNameContent.Content = newrecord(0)
                                ReleaseTypeContent.Content = newrecord(20)
                                DevelopmentCostContent.Content = newrecord(22)
                                OptionalMarktingCostContent.Content = newrecord(24)
                                AdditionalRevenueContent.Content = newrecord(42)
                                If (newrecord(30) <> String.Empty) Then
                                    OptionalRevenueContent.Content = newrecord(30)
                                Else
                                    OptionalRevenueContent.Content = StringDecoder.GetString(1203329813)
                                End If
                                If newrecord(28) <> String.Empty Then
                                    TotalRevenueContent.Content = newrecord(28)
                                Else
                                    TotalRevenueContent.Content = StringDecoder.GetString(1203329813)
                                End If
                                Exit For
                            End If
                        End If
                    Next ct
            End Select
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            newrecord = Nothing
            ct = 0
        End Try
    End Sub

    ''' <summary>
    ''' Shows only ItemList2.
    ''' </summary>
    Private Sub ShowLayoutHidingSecondControl(sender As Object, e As RoutedEventArgs) Handles ShowLayoutHidingSecondControlButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ItemList1.Visibility = Windows.Visibility.Hidden
            ItemList2.Visibility = Windows.Visibility.Visible
            ActionButton4.Visibility = Windows.Visibility.Hidden
            SlotCanvas16.Visibility = Windows.Visibility.Hidden
            endquarter_grid.Visibility = Windows.Visibility.Hidden
            ActionButton2.Visibility = Windows.Visibility.Hidden
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Hidden
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ActionButton3.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows only ItemList1.
    ''' </summary>
    Private Sub ShowLayoutHidingFirstControl(sender As Object, e As RoutedEventArgs) Handles ShowLayoutHidingFirstControlButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ItemList1.Visibility = Windows.Visibility.Visible
            ItemList2.Visibility = Windows.Visibility.Hidden
            ActionButton4.Visibility = Windows.Visibility.Hidden
            SlotCanvas16.Visibility = Windows.Visibility.Hidden
            endquarter_grid.Visibility = Windows.Visibility.Hidden
            ActionButton2.Visibility = Windows.Visibility.Hidden
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Hidden
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ActionButton3.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves pending entry A into SetListBox72 if it has text, then clears it either way. Unlike
    ''' most handlers here, it sets no culture and has no Try block.
    ''' </summary>
    Private Sub CommitPendingEntryA(sender As Object, e As RoutedEventArgs) Handles CommitPendingEntryAButton.Click
        If CStr(PendingEntryLabelA.Content) <> String.Empty Then
            ' The label's Content object is added as is. EditSelectedEntryA later reads items back
            ' through CStr.
            SetListBox72.Items.Add(PendingEntryLabelA.Content)
        End If
        PendingEntryLabelA.Content = String.Empty
    End Sub

    ''' <summary>
    ''' Same commit step as entry A, but for PendingEntryLabelB. Both labels feed the same list box.
    ''' </summary>
    Private Sub CommitPendingEntryB(sender As Object, e As RoutedEventArgs) Handles CommitPendingEntryBButton.Click
        If CStr(PendingEntryLabelB.Content) <> String.Empty Then
            SetListBox72.Items.Add(PendingEntryLabelB.Content)
        End If
        PendingEntryLabelB.Content = String.Empty
    End Sub

    ''' <summary>
    ''' Swaps the selected list item into pending label A. Any text already in A goes back into the
    ''' list first, so no entry is lost.
    ''' </summary>
    Private Sub EditSelectedEntryA(sender As Object, e As RoutedEventArgs) Handles EditSelectedEntryAButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Nothing happens without a selection, so label A keeps its text.
            If SetListBox72.SelectedIndex <> -1 Then
                If CStr(PendingEntryLabelA.Content) <> String.Empty Then
                    ' This adds the old text before the selected item is read. The order matters
                    ' because the label is overwritten on the next line.
                    SetListBox72.Items.Add(PendingEntryLabelA.Content)
                End If
                PendingEntryLabelA.Content = CStr(SetListBox72.SelectedItem)
                ' Items.Remove drops the first entry equal to the selected value. With duplicate
                ' texts, that may be an earlier copy rather than the highlighted row.
                SetListBox72.Items.Remove(SetListBox72.SelectedItem)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same swap as EditSelectedEntryA, using pending label B.
    ''' </summary>
    Private Sub EditSelectedEntryB(sender As Object, e As RoutedEventArgs) Handles EditSelectedEntryBButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If SetListBox72.SelectedIndex <> -1 Then
                If CStr(PendingEntryLabelB.Content) <> String.Empty Then
                    SetListBox72.Items.Add(PendingEntryLabelB.Content)
                End If
                ' The selected item is read here, after the old B text has been put back into the
                ' list.
                PendingEntryLabelB.Content = CStr(SetListBox72.SelectedItem)
                SetListBox72.Items.Remove(SetListBox72.SelectedItem)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets RecordStore.statustext to a fixed decoded string and raises statusflag. The ten status
    ''' handlers are identical apart from the button they handle.
    ''' </summary>
    Private Sub ResetStatusFromButton1(sender As Object, e As RoutedEventArgs) Handles StatusButton1.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        ' The text is assigned before the flag is raised, and every status handler here uses that
        ' order.
        RecordStore.statusflag = True
    End Sub

    ''' <summary>
    ''' Same assignments as StatusButton1.
    ''' </summary>
    Private Sub ResetStatusFromButton2(sender As Object, e As RoutedEventArgs) Handles StatusButton2.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        RecordStore.statusflag = True
    End Sub

    Private Sub ResetStatusFromButton3(sender As Object, e As RoutedEventArgs) Handles StatusButton3.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        RecordStore.statusflag = True
    End Sub

    ''' <summary>
    ''' StatusButton4 sets the same text and flag as the others.
    ''' </summary>
    Private Sub ResetStatusFromButton4(sender As Object, e As RoutedEventArgs) Handles StatusButton4.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        RecordStore.statusflag = True
    End Sub

    Private Sub ResetStatusFromButton5(sender As Object, e As RoutedEventArgs) Handles StatusButton5.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        RecordStore.statusflag = True
    End Sub

    ''' <summary>
    ''' Clicking any of StatusButton1 to StatusButton10 leaves RecordStore in the same state.
    ''' </summary>
    Private Sub ResetStatusFromButton6(sender As Object, e As RoutedEventArgs) Handles StatusButton6.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        RecordStore.statusflag = True
    End Sub

    Private Sub ResetStatusFromButton7(sender As Object, e As RoutedEventArgs) Handles StatusButton7.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        RecordStore.statusflag = True
    End Sub

    ''' <summary>
    ''' This handler neither sets the culture nor catches exceptions, unlike the layout handlers.
    ''' </summary>
    Private Sub ResetStatusFromButton8(sender As Object, e As RoutedEventArgs) Handles StatusButton8.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        RecordStore.statusflag = True
    End Sub

    Private Sub ResetStatusFromButton9(sender As Object, e As RoutedEventArgs) Handles StatusButton9.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        RecordStore.statusflag = True
    End Sub

    ''' <summary>
    ''' The last of the ten identical status handlers. A change to the status text must be repeated
    ''' in all ten.
    ''' </summary>
    Private Sub ResetStatusFromButton10(sender As Object, e As RoutedEventArgs) Handles StatusButton10.Click
        RecordStore.statustext = StringDecoder.GetString(1203310405)
        RecordStore.statusflag = True
    End Sub
End Class
