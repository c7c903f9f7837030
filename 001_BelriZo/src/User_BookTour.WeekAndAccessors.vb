' Builds the ten-day booking strip of the tour booking control and exposes its controls through
' small accessor functions. FillBookingWeek takes a start date and writes each of the ten days
' from that date into a price label. It then sets ten select buttons to a default look and
' overwrites them in three passes: first the days found in the SlotScheduler schedule for the slot
' named by DataFileImporter.TextValueThree, then the days before RecordStore.Now2, then the days
' in the control's _selectedDates array. Because the passes run in that order, the last pass that
' matches a day decides its button's text. ComputeDifficultyLevel reads two cells of
' BatchProcessor.CategoryScoresA and sets SelectedTourIndex, and each remaining function returns
' one named control without changing it.
Imports System.Globalization.CultureInfo
Imports System.Threading
Imports System.Windows

Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Fills the ten day labels and marks the taken, past and selected days.
    ''' </summary>
    ''' <param name="sender">The first day of the shown period.</param>
    ''' <remarks></remarks>
    Private Sub FillBookingWeek(sender As DateTime)
        ' Both the formatting culture and the UI culture of the calling thread are switched to one
        ' decoded culture name, with user overrides allowed, before any date is turned into text.
        ' The month and day names in the labels depend on this, and the change stays on the thread
        ' after the method returns.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim weekDates(9) As Date
        ' Shared counters. slotIndex walks the schedule rows, and dateIndex walks the twenty date
        ' columns of each row and of _selectedDates. Every loop below reuses both.
        Dim dateIndex As Integer = 0, slotIndex As Integer = 0
        Try
            ' All ten day labels are blanked first. If building one label throws, the labels after
            ' it stay empty instead of showing the previous period.
            PriceLabel3.Content = String.Empty
            PriceLabel4.Content = String.Empty
            PriceLabel5.Content = String.Empty
            PriceLabel6.Content = String.Empty
            PriceLabel7.Content = String.Empty
            PriceLabel8.Content = String.Empty
            PriceLabel9.Content = String.Empty
            PriceLabel10.Content = String.Empty
            PriceLabel11.Content = String.Empty
            PriceLabel14.Content = String.Empty

            ' Each label joins three formatted pieces with the same decoded separator: the date in
            ' one format, the ordinal form that ScoreHelpers.OrdinalSuffix gives for the integer a
            ' second format yields, and the date in a third format. CInt needs the second format
            ' to produce only digits, or the conversion throws and the catch block ends the
            ' method.
            PriceLabel3.Content = sender.ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.ToString(StringDecoder.GetString(1203338292))
            ' The labels follow the offsets in order. PriceLabel3 shows the start date,
            ' PriceLabel4 the next day, and so on up to PriceLabel11 at eight days. PriceLabel14
            ' shows the ninth day after the start.
            PriceLabel4.Content = sender.AddDays(1).ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.AddDays(1).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.AddDays(1).ToString(StringDecoder.GetString(1203338292))
            PriceLabel5.Content = sender.AddDays(2).ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.AddDays(2).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.AddDays(2).ToString(StringDecoder.GetString(1203338292))
            PriceLabel6.Content = sender.AddDays(3).ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.AddDays(3).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.AddDays(3).ToString(StringDecoder.GetString(1203338292))
            PriceLabel7.Content = sender.AddDays(4).ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.AddDays(4).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.AddDays(4).ToString(StringDecoder.GetString(1203338292))
            PriceLabel8.Content = sender.AddDays(5).ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.AddDays(5).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.AddDays(5).ToString(StringDecoder.GetString(1203338292))
            PriceLabel9.Content = sender.AddDays(6).ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.AddDays(6).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.AddDays(6).ToString(StringDecoder.GetString(1203338292))
            PriceLabel10.Content = sender.AddDays(7).ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.AddDays(7).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.AddDays(7).ToString(StringDecoder.GetString(1203338292))
            PriceLabel11.Content = sender.AddDays(8).ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.AddDays(8).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.AddDays(8).ToString(StringDecoder.GetString(1203338292))
            PriceLabel14.Content = sender.AddDays(9).ToString(StringDecoder.GetString(1203242082)) & StringDecoder.GetString(1203339491) & ScoreHelpers.OrdinalSuffix(CInt(sender.AddDays(9).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & sender.AddDays(9).ToString(StringDecoder.GetString(1203338292))

            ' Every select button starts from the same default text, so marks left from a previous
            ' period are cleared before the three marking passes run.
            SelectButton2.Content = StringDecoder.GetString(1203242100)
            SelectButton3.Content = StringDecoder.GetString(1203242100)
            ' The buttons are not in numeric order. Offsets 0 to 9 map to SelectButton2, 3, 1, 7,
            ' 8, 4, 5, 6, 9 and 15, and every later pass keeps this mapping.
            SelectButton1.Content = StringDecoder.GetString(1203242100)
            SelectButton7.Content = StringDecoder.GetString(1203242100)
            SelectButton8.Content = StringDecoder.GetString(1203242100)
            SelectButton4.Content = StringDecoder.GetString(1203242100)
            SelectButton5.Content = StringDecoder.GetString(1203242100)
            SelectButton6.Content = StringDecoder.GetString(1203242100)
            SelectButton9.Content = StringDecoder.GetString(1203242100)
            SelectButton15.Content = StringDecoder.GetString(1203242100)


            ' Weight is reset here as well as text because each marking pass sets both. Without
            ' this, a button left bold from an earlier call would still look marked after its text
            ' is reset.
            SelectButton2.FontWeight = FontWeights.Normal
            SelectButton3.FontWeight = FontWeights.Normal
            SelectButton1.FontWeight = FontWeights.Normal
            SelectButton7.FontWeight = FontWeights.Normal
            SelectButton8.FontWeight = FontWeights.Normal
            SelectButton4.FontWeight = FontWeights.Normal
            SelectButton5.FontWeight = FontWeights.Normal
            SelectButton6.FontWeight = FontWeights.Normal
            SelectButton9.FontWeight = FontWeights.Normal
            SelectButton15.FontWeight = FontWeights.Normal
            ' Rows 0 through 1000 of SlotScheduler.SlotNames are scanned. Every row whose name
            ' equals DataFileImporter.TextValueThree adds its dates, so when several rows share
            ' that name, all of them mark days.
            For slotIndex = 0 To 1000
                If SlotScheduler.SlotNames(slotIndex) = DataFileImporter.TextValueThree Then
                    ' Each matching row holds twenty date columns. Exit For leaves only this inner
                    ' column loop, so the checks for the other nine days and the outer row loop
                    ' still run.
                    For dateIndex = 0 To 19
                        ' DateTime equality compares the full value, including time of day. A
                        ' scheduled date marks a button only when it equals sender plus the offset
                        ' exactly. For a start at 10:00 on some day, an entry at midnight of that
                        ' same day does not match.
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender Then
                            ' A taken day gets the marker text in bold. The past-day pass below
                            ' uses the same text.
                            SelectButton2.Content = StringDecoder.GetString(1203241990)
                            SelectButton2.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                    ' This is the same column search for the day after the start. The ten blocks
                    ' differ only in the offset added to sender and in the button they mark.
                    For dateIndex = 0 To 19
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender.AddDays(+1) Then
                            SelectButton3.Content = StringDecoder.GetString(1203241990)
                            SelectButton3.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                    For dateIndex = 0 To 19
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender.AddDays(+2) Then
                            SelectButton1.Content = StringDecoder.GetString(1203241990)
                            SelectButton1.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                    For dateIndex = 0 To 19
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender.AddDays(+3) Then
                            SelectButton7.Content = StringDecoder.GetString(1203241990)
                            SelectButton7.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                    For dateIndex = 0 To 19
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender.AddDays(+4) Then
                            SelectButton8.Content = StringDecoder.GetString(1203241990)
                            SelectButton8.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                    For dateIndex = 0 To 19
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender.AddDays(+5) Then
                            SelectButton4.Content = StringDecoder.GetString(1203241990)
                            SelectButton4.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                    For dateIndex = 0 To 19
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender.AddDays(+6) Then
                            SelectButton5.Content = StringDecoder.GetString(1203241990)
                            SelectButton5.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                    For dateIndex = 0 To 19
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender.AddDays(+7) Then
                            SelectButton6.Content = StringDecoder.GetString(1203241990)
                            SelectButton6.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                    For dateIndex = 0 To 19
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender.AddDays(+8) Then
                            SelectButton9.Content = StringDecoder.GetString(1203241990)
                            SelectButton9.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                    For dateIndex = 0 To 19
                        If SlotScheduler.SlotSchedule(slotIndex, dateIndex) = sender.AddDays(+9) Then
                            SelectButton15.Content = StringDecoder.GetString(1203241990)
                            SelectButton15.FontWeight = FontWeights.Bold
                            Exit For
                        End If
                    Next
                End If
            Next


            'marks the days that are already past
            If sender < RecordStore.Now2 Then
                ' A start earlier than RecordStore.Now2 marks the first button with the taken-day
                ' text. Example: with a start at midnight on the 1st and Now2 at noon on the 3rd,
                ' offsets 0, 1 and 2 fall before Now2, so SelectButton2, SelectButton3 and
                ' SelectButton1 are marked.
                SelectButton2.Content = StringDecoder.GetString(1203241990)
                SelectButton2.FontWeight = FontWeights.Bold
            End If
            ' Each offset is compared on its own rather than stopping at the first day that is not
            ' past, so every button is judged only by its own date.
            If sender.AddDays(+1) < RecordStore.Now2 Then
                SelectButton3.Content = StringDecoder.GetString(1203241990)
                SelectButton3.FontWeight = FontWeights.Bold
            End If
            If sender.AddDays(+2) < RecordStore.Now2 Then
                SelectButton1.Content = StringDecoder.GetString(1203241990)
                SelectButton1.FontWeight = FontWeights.Bold
            End If
            If sender.AddDays(+3) < RecordStore.Now2 Then
                SelectButton7.Content = StringDecoder.GetString(1203241990)
                SelectButton7.FontWeight = FontWeights.Bold
            End If
            If sender.AddDays(+4) < RecordStore.Now2 Then
                SelectButton8.Content = StringDecoder.GetString(1203241990)
                SelectButton8.FontWeight = FontWeights.Bold
            End If
            If sender.AddDays(+5) < RecordStore.Now2 Then
                SelectButton4.Content = StringDecoder.GetString(1203241990)
                SelectButton4.FontWeight = FontWeights.Bold
            End If
            If sender.AddDays(+6) < RecordStore.Now2 Then
                SelectButton5.Content = StringDecoder.GetString(1203241990)
                SelectButton5.FontWeight = FontWeights.Bold
            End If
            If sender.AddDays(+7) < RecordStore.Now2 Then
                SelectButton6.Content = StringDecoder.GetString(1203241990)
                SelectButton6.FontWeight = FontWeights.Bold
            End If
            If sender.AddDays(+8) < RecordStore.Now2 Then
                SelectButton9.Content = StringDecoder.GetString(1203241990)
                SelectButton9.FontWeight = FontWeights.Bold
            End If
            ' This pass runs after the schedule pass and uses the same text and weight, so a day
            ' that is both taken and past looks the same as a day that is only one of these.
            If sender.AddDays(+9) < RecordStore.Now2 Then
                SelectButton15.Content = StringDecoder.GetString(1203241990)
                SelectButton15.FontWeight = FontWeights.Bold
            End If

            'marks the dates that are already selected
            For dateIndex = 0 To 19
                ' Selected dates are checked last and use their own text, so a day in
                ' _selectedDates shows as selected even when it is also taken or past. Matching
                ' again needs exact DateTime equality.
                If _selectedDates(dateIndex) = sender Then
                    SelectButton2.Content = StringDecoder.GetString(1203242000)
                    SelectButton2.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
            ' This runs the same search in _selectedDates for the next day. Only indexes 0 to 19
            ' are examined, so any selection stored beyond index 19 never marks a button.
            For dateIndex = 0 To 19
                If _selectedDates(dateIndex) = sender.AddDays(+1) Then
                    SelectButton3.Content = StringDecoder.GetString(1203242000)
                    SelectButton3.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
            For dateIndex = 0 To 19
                If _selectedDates(dateIndex) = sender.AddDays(+2) Then
                    SelectButton1.Content = StringDecoder.GetString(1203242000)
                    SelectButton1.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
            For dateIndex = 0 To 19
                If _selectedDates(dateIndex) = sender.AddDays(+3) Then
                    SelectButton7.Content = StringDecoder.GetString(1203242000)
                    SelectButton7.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
            For dateIndex = 0 To 19
                If _selectedDates(dateIndex) = sender.AddDays(+4) Then
                    SelectButton8.Content = StringDecoder.GetString(1203242000)
                    SelectButton8.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
            For dateIndex = 0 To 19
                If _selectedDates(dateIndex) = sender.AddDays(+5) Then
                    SelectButton4.Content = StringDecoder.GetString(1203242000)
                    SelectButton4.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
            For dateIndex = 0 To 19
                If _selectedDates(dateIndex) = sender.AddDays(+6) Then
                    SelectButton5.Content = StringDecoder.GetString(1203242000)
                    SelectButton5.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
            For dateIndex = 0 To 19
                If _selectedDates(dateIndex) = sender.AddDays(+7) Then
                    SelectButton6.Content = StringDecoder.GetString(1203242000)
                    SelectButton6.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
            For dateIndex = 0 To 19
                If _selectedDates(dateIndex) = sender.AddDays(+8) Then
                    SelectButton9.Content = StringDecoder.GetString(1203242000)
                    SelectButton9.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
            ' The last offset, nine days on, maps to SelectButton15 and pairs with the
            ' PriceLabel14 label written above.
            For dateIndex = 0 To 19
                If _selectedDates(dateIndex) = sender.AddDays(+9) Then
                    SelectButton15.Content = StringDecoder.GetString(1203242000)
                    SelectButton15.FontWeight = FontWeights.Bold
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Any exception is logged and not rethrown. The log entry holds a decoded prefix, the
            ' message, a separator and the full exception text. Labels and buttons set before the
            ' failure keep their new values, and later ones keep the cleared defaults.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' The Finally block only resets the local counters and the array reference, so it has
            ' no effect on the controls or on shared state.
            dateIndex = 0
            slotIndex = 0
            weekDates = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sets the selected tour index from the first category scores.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ComputeDifficultyLevel()
        ' Sets both thread cultures to the same decoded name as FillBookingWeek. The change
        ' persists on the calling thread after the method returns.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Cell (0,0) is tested first, and VB's And evaluates both comparisons each time. A
            ' value of 7 sets SelectedTourIndex to 7, and a value of 12 meets the 11-to-20 test
            ' first and gives 8. Values below 5 or above 20 leave SelectedTourIndex as it was.
            If BatchProcessor.CategoryScoresA(0, 0) >= 5 And BatchProcessor.CategoryScoresA(0, 0) <= 10 Then
                SelectedTourIndex = 7
            ElseIf BatchProcessor.CategoryScoresA(0, 0) >= 11 And BatchProcessor.CategoryScoresA(0, 0) <= 20 Then
                SelectedTourIndex = 8
            ElseIf BatchProcessor.CategoryScoresA(0, 0) >= 11 And BatchProcessor.CategoryScoresA(0, 0) <= 15 Then
                SelectedTourIndex = 10
            ElseIf BatchProcessor.CategoryScoresA(0, 0) >= 16 And BatchProcessor.CategoryScoresA(0, 0) <= 20 Then
                SelectedTourIndex = 15
            End If

            ' Cell (0,1) is tested after (0,0) and overwrites SelectedTourIndex whenever it lies
            ' between 5 and 20. With (0,0) at 7 and (0,1) at 18, the result is 4, not 7. The (0,0)
            ' result survives only when (0,1) is below 5 or above 20.
            If BatchProcessor.CategoryScoresA(0, 1) >= 5 And BatchProcessor.CategoryScoresA(0, 1) <= 10 Then
                SelectedTourIndex = 3
            ElseIf BatchProcessor.CategoryScoresA(0, 1) >= 11 And BatchProcessor.CategoryScoresA(0, 1) <= 20 Then
                SelectedTourIndex = 4
            ElseIf BatchProcessor.CategoryScoresA(0, 1) >= 11 And BatchProcessor.CategoryScoresA(0, 1) <= 15 Then
                SelectedTourIndex = 5
            ElseIf BatchProcessor.CategoryScoresA(0, 1) >= 16 And BatchProcessor.CategoryScoresA(0, 1) <= 20 Then
                SelectedTourIndex = 6
            End If
        Catch ex As Exception
            ' Errors are logged with the same prefix and layout as in FillBookingWeek and then
            ' swallowed. SelectedTourIndex keeps whatever value it held when the failing test ran.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same controls under the Get/Set names some pieces reach them by.
    ''' </summary>
    Private Function GetButton02() As System.Windows.Controls.Button
        ' Returns the field itself, not a copy of its settings, so any change a caller makes
        ' through the result shows on the live control.
        Return Button02
    End Function

    Private Function GetButton03() As System.Windows.Controls.Button
        Return Button03
    End Function

    Private Function GetButton28() As System.Windows.Controls.Button
        Return Button28
    End Function

    Private Function GetButton68() As System.Windows.Controls.Button
        Return Button68
    End Function

    Private Function GetButton69() As System.Windows.Controls.Button
        Return Button69
    End Function

    ''' <summary>
    ''' Canvas04 is declared as a Label, not a Canvas, so callers get Label members through this
    ''' function.
    ''' </summary>
    Private Function GetCanvas04() As System.Windows.Controls.Label
        Return Canvas04
    End Function

    ''' <summary>
    ''' Despite the Set prefix, this takes no argument and assigns nothing. It returns the same
    ''' Label as GetCanvas04, and callers set properties on that returned control.
    ''' </summary>
    Private Function SetCanvas04() As System.Windows.Controls.Label
        Return Canvas04
    End Function

    Private Function GetCanvas33() As System.Windows.Controls.Canvas
        Return Canvas33
    End Function

    ''' <summary>
    ''' Returns the same Canvas instance as GetCanvas33, so the two names can be used
    ''' interchangeably.
    ''' </summary>
    Private Function SetCanvas33() As System.Windows.Controls.Canvas
        Return Canvas33
    End Function

    Private Function GetCanvas53() As System.Windows.Controls.Canvas
        Return Canvas53
    End Function

    Private Function SetCanvas53() As System.Windows.Controls.Canvas
        Return Canvas53
    End Function

    Private Function GetCanvas67() As System.Windows.Controls.Canvas
        Return Canvas67
    End Function

    Private Function SetCanvas67() As System.Windows.Controls.Canvas
        Return Canvas67
    End Function

    ''' <summary>
    ''' Returns the CloseButton8 field itself. Handlers attached through the result attach to the
    ''' live button.
    ''' </summary>
    Private Function GetCloseButton8() As System.Windows.Controls.Button
        Return CloseButton8
    End Function

    ''' <summary>
    ''' Like every Set-named function here, this takes no value and only returns the ComboBox field.
    ''' </summary>
    Private Function SetComboBox74() As System.Windows.Controls.ComboBox
        Return ComboBox74
    End Function

    Private Function SetLabel18() As System.Windows.Controls.Label
        Return Label18
    End Function

    Private Function SetLabel19() As System.Windows.Controls.Label
        Return Label19
    End Function

    Private Function SetLabel20() As System.Windows.Controls.Label
        Return Label20
    End Function

    Private Function SetLabel22() As System.Windows.Controls.Label
        Return Label22
    End Function

    Private Function SetLabel23() As System.Windows.Controls.Label
        Return Label23
    End Function

    Private Function SetLabel24() As System.Windows.Controls.Label
        Return Label24
    End Function

    Private Function SetLabel26() As System.Windows.Controls.Label
        Return Label26
    End Function

    ''' <summary>
    ''' Returns the field spelled listBox07. VB identifiers ignore case, so it is the same name as
    ''' the ListBox07 in the function name.
    ''' </summary>
    Private Function SetListBox07() As System.Windows.Controls.ListBox
        Return listBox07
    End Function

    ''' <summary>
    ''' This is the only control here typed from the Xceed WPF Toolkit rather than
    ''' System.Windows.Controls, so callers need that library referenced to use the returned
    ''' LongUpDown.
    ''' </summary>
    Private Function SetLongUpDown01() As Xceed.Wpf.Toolkit.LongUpDown
        Return LongUpDown01
    End Function

    ''' <summary>
    ''' Returns MoveToCompleteButton as a plain Button. Its enabled state and content are left
    ''' entirely to callers.
    ''' </summary>
    Private Function GetMoveToCompleteButton() As System.Windows.Controls.Button
        Return MoveToCompleteButton
    End Function

    ''' <summary>
    ''' Returns the TextBox itself. Any text a caller reads from it is unparsed, and no budget value
    ''' is converted here.
    ''' </summary>
    Private Function SetNewsBudgetTextBox() As System.Windows.Controls.TextBox
        Return NewsBudgetTextBox
    End Function

    Private Function GetNewsBudgetUp() As System.Windows.Controls.Button
        Return NewsBudgetUp
    End Function

    ''' <summary>
    ''' PanelCanvas13 is a Label, while PanelCanvas14 below is a Canvas, so these similarly named
    ''' accessors return different types.
    ''' </summary>
    Private Function GetPanelCanvas13() As System.Windows.Controls.Label
        Return PanelCanvas13
    End Function

    Private Function GetPanelCanvas14() As System.Windows.Controls.Canvas
        Return PanelCanvas14
    End Function

    ''' <summary>
    ''' Returns the same instance as GetPanelCanvas14.
    ''' </summary>
    Private Function SetPanelCanvas14() As System.Windows.Controls.Canvas
        Return PanelCanvas14
    End Function

    ''' <summary>
    ''' There is only a Set-named function for PanelCanvas3, and it returns the Canvas like the Get
    ''' functions do.
    ''' </summary>
    Private Function SetPanelCanvas3() As System.Windows.Controls.Canvas
        Return PanelCanvas3
    End Function

    ''' <summary>
    ''' PriceLabel13 is not one of the ten day labels FillBookingWeek writes, so setting it through
    ''' this function is never overwritten by that method.
    ''' </summary>
    Private Function SetPriceLabel13() As System.Windows.Controls.Label
        Return PriceLabel13
    End Function

    ''' <summary>
    ''' PriceLabel20 through PriceLabel28 are returned only by these Get functions, and
    ''' FillBookingWeek leaves all of them untouched.
    ''' </summary>
    Private Function GetPriceLabel20() As System.Windows.Controls.Label
        Return PriceLabel20
    End Function

    Private Function GetPriceLabel21() As System.Windows.Controls.Label
        Return PriceLabel21
    End Function

    Private Function GetPriceLabel22() As System.Windows.Controls.Label
        Return PriceLabel22
    End Function

    Private Function GetPriceLabel23() As System.Windows.Controls.Label
        Return PriceLabel23
    End Function

    Private Function GetPriceLabel24() As System.Windows.Controls.Label
        Return PriceLabel24
    End Function

    Private Function GetPriceLabel25() As System.Windows.Controls.Label
        Return PriceLabel25
    End Function

    Private Function GetPriceLabel26() As System.Windows.Controls.Label
        Return PriceLabel26
    End Function

    Private Function GetPriceLabel27() As System.Windows.Controls.Label
        Return PriceLabel27
    End Function

    Private Function GetPriceLabel28() As System.Windows.Controls.Label
        Return PriceLabel28
    End Function

    ''' <summary>
    ''' SelectButton1 is the button for two days after the start in FillBookingWeek. Content set
    ''' through this function is replaced on the next FillBookingWeek call.
    ''' </summary>
    Private Function SetSelectButton1() As System.Windows.Controls.Button
        Return SelectButton1
    End Function

    ''' <summary>
    ''' SelectButton2 is the start-day button. Its text is reset and remarked on every
    ''' FillBookingWeek call.
    ''' </summary>
    Private Function SetSelectButton2() As System.Windows.Controls.Button
        Return SelectButton2
    End Function

    ''' <summary>
    ''' SelectButton3 is the button for one day after the start in FillBookingWeek.
    ''' </summary>
    Private Function SetSelectButton3() As System.Windows.Controls.Button
        Return SelectButton3
    End Function

    ''' <summary>
    ''' SelectButton7 is the button for three days after the start in FillBookingWeek.
    ''' </summary>
    Private Function SetSelectButton7() As System.Windows.Controls.Button
        Return SelectButton7
    End Function

    ''' <summary>
    ''' SelectButton8 is the button for four days after the start in FillBookingWeek.
    ''' </summary>
    Private Function SetSelectButton8() As System.Windows.Controls.Button
        Return SelectButton8
    End Function

    ''' <summary>
    ''' TourLabel02 through TourLabel13 and TourLabel17 are returned as Labels. None of them is read
    ''' or written by the two methods above.
    ''' </summary>
    Private Function GetTourLabel02() As System.Windows.Controls.Label
        Return TourLabel02
    End Function

    Private Function GetTourLabel03() As System.Windows.Controls.Label
        Return TourLabel03
    End Function

    Private Function GetTourLabel04() As System.Windows.Controls.Label
        Return TourLabel04
    End Function

    Private Function GetTourLabel05() As System.Windows.Controls.Label
        Return TourLabel05
    End Function

    Private Function GetTourLabel06() As System.Windows.Controls.Label
        Return TourLabel06
    End Function

    Private Function GetTourLabel07() As System.Windows.Controls.Label
        Return TourLabel07
    End Function

    Private Function GetTourLabel08() As System.Windows.Controls.Label
        Return TourLabel08
    End Function

    Private Function GetTourLabel09() As System.Windows.Controls.Label
        Return TourLabel09
    End Function

    Private Function GetTourLabel10() As System.Windows.Controls.Label
        Return TourLabel10
    End Function

    Private Function GetTourLabel11() As System.Windows.Controls.Label
        Return TourLabel11
    End Function

    Private Function GetTourLabel12() As System.Windows.Controls.Label
        Return TourLabel12
    End Function

    Private Function GetTourLabel13() As System.Windows.Controls.Label
        Return TourLabel13
    End Function

    ''' <summary>
    ''' TourLabel17 follows the same pattern as the other tour label accessors and returns the Label
    ''' field directly.
    ''' </summary>
    Private Function GetTourLabel17() As System.Windows.Controls.Label
        Return TourLabel17
    End Function

    ''' <summary>
    ''' Returns WebBudgetUp as a plain Button, the same type as NewsBudgetUp.
    ''' </summary>
    Private Function GetWebBudgetUp() As System.Windows.Controls.Button
        Return WebBudgetUp
    End Function
End Class
