' Event handlers for a staff user control that look up entries in RecordStore's parallel arrays
' and show them in labels, switch which canvas is visible, and confirm and store two sets of
' weighted scores. Lookups scan indices 0 through 300 of RecordStore.avx for a name taken from the
' course combo box or from the first element of BatchProcessor.UnitNotes5 or UnitNotes6, then copy
' the same index from the sibling arrays into labels. The two save handlers turn four spin-box
' values into a weighted total, ask for confirmation, write the values into row 0 of
' BatchProcessor's arrays, and then call ShowRecord and UpdateTotals. Most handlers first set the
' thread's culture, which governs the date and number conversions that follow. Exceptions in the
' lookup and help handlers are written to the error log instead of being raised.
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Staff
    Inherits UserControl


    Private Sub ShowSelectedRecord(ByVal e As Object, ByVal [as] As System.Windows.Controls.SelectionChangedEventArgs) Handles CourseComboBox.SelectionChanged
        ' Both the formatting culture and the UI culture of the current thread are replaced, with
        ' user overrides enabled; this setting stays on the thread after the handler returns and
        ' controls how CDate, CInt and the string conversions below read and write text.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim recordIndex As Integer = 0
        Try

            ' The scan covers 301 slots, indices 0 through 300 inclusive, and uses one index to
            ' address every RecordStore array, so the arrays must stay aligned; if an array holds
            ' fewer slots, the out-of-range exception is caught and logged below.
            For recordIndex = 0 To 300

                ' VB's And does not short-circuit, so both comparisons run for every slot; an
                ' empty name never matches, and CStr of a missing selection gives an empty string,
                ' so clearing the selection leaves the labels as they were.
                If RecordStore.avx(recordIndex) <> String.Empty And CStr(CourseComboBox.SelectedItem) = RecordStore.avx(recordIndex) Then
                    SetLabelSlot27.Content = RecordStore.avx(recordIndex)

                    ' The text is built from the stored value, a separator, the result of
                    ' ScoreHelpers.MonthsBetween against the fixed date 1 January 1700, and a
                    ' trailing suffix.
                    GetLabelSlot29.Content = RecordStore.avy(recordIndex) & StringDecoder.GetString(1203305911) & ScoreHelpers.MonthsBetween(RecordStore.avy(recordIndex), #1/1/1700#) & StringDecoder.GetString(1203249208)

                    GetLabelSlot31.Content = RecordStore.avz(recordIndex)
                    GetLabelSlot33.Content = RecordStore.awa(recordIndex)

                    ' Each of these fields gets the same decoded suffix appended to its stored
                    ' value.
                    SelectedRecordLabel5.Content = RecordStore.awb(recordIndex) & StringDecoder.GetString(1203282612)
                    SelectedRecordLabel6.Content = RecordStore.awc(recordIndex) & StringDecoder.GetString(1203282612)


                    GetLabelSlot40.Content = RecordStore.awd(recordIndex) & StringDecoder.GetString(1203282612)
                    GetLabelSlot44.Content = RecordStore.awe(recordIndex) & StringDecoder.GetString(1203282612)
                    GetLabelSlot42.Content = RecordStore.awf(recordIndex) & StringDecoder.GetString(1203282612)
                    GetLabelSlot46.Content = RecordStore.awg(recordIndex) & StringDecoder.GetString(1203282612)
                    GetLabelSlot62.Content = RecordStore.awh(recordIndex) & StringDecoder.GetString(1203282612)
                    GetLabelSlot49.Content = RecordStore.awi(recordIndex) & StringDecoder.GetString(1203282612)
                    GetLabelSlot51.Content = RecordStore.awj(recordIndex) & StringDecoder.GetString(1203282612)
                    GetLabelSlot53.Content = RecordStore.awk(recordIndex) & StringDecoder.GetString(1203282612)
                    GetLabelSlot55.Content = RecordStore.awl(recordIndex) & StringDecoder.GetString(1203282612)

                    ' Only this handler shows awn, passed through ScoreHelpers.FormatNumber, and
                    ' awm; the two button lookups stop at awl.
                    GetLabelSlot58.Content = ScoreHelpers.FormatNumber(RecordStore.awn(recordIndex))
                    GetLabelSlot64.Content = RecordStore.awm(recordIndex)

                    ' Exit Sub stops at the first matching index, so when names repeat, only the
                    ' lowest index is shown.
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ' The log entry is a fixed prefix, the exception message, a separator and the full
            ' exception text, including its stack trace.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203260832) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            recordIndex = Nothing
        End Try
    End Sub

    Private Sub LoadMatchedRecord(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SetButton04.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim recordIndex As Integer = 0
        Try

            For recordIndex = 0 To 300
                ' The key is the first element of BatchProcessor.UnitNotes5; when that element is
                ' empty, no slot can match and only the canvas switch below has an effect.
                If RecordStore.avx(recordIndex) <> String.Empty And BatchProcessor.UnitNotes5(0) <> String.Empty And RecordStore.avx(recordIndex) = BatchProcessor.UnitNotes5(0) Then
                    MatchedRecordNameLabel.Content = RecordStore.avx(recordIndex)
                    ' Unlike the combo-box handler, this one formats the stored value with a
                    ' decoded format string and reads it back with CDate under the culture set
                    ' above before passing it to MonthsBetween.
                    SetLabelSlot79.Content = RecordStore.avy(recordIndex) & StringDecoder.GetString(1203305911) & ScoreHelpers.MonthsBetween(CDate(RecordStore.avy(recordIndex).ToString(StringDecoder.GetString(1203324372))), #1/1/1700#) & StringDecoder.GetString(1203249208)
                    MatchedRecordLabel3.Content = RecordStore.avz(recordIndex)
                    StaffLabel03.Content = RecordStore.awa(recordIndex)

                    StaffLabel07.Content = RecordStore.awb(recordIndex) & StringDecoder.GetString(1203282612)
                    MatchedRecordLabel6.Content = RecordStore.awc(recordIndex) & StringDecoder.GetString(1203282612)


                    StaffLabel10.Content = RecordStore.awd(recordIndex) & StringDecoder.GetString(1203282612)
                    MatchedRecordLabel8.Content = RecordStore.awe(recordIndex) & StringDecoder.GetString(1203282612)
                    StaffLabel12.Content = RecordStore.awf(recordIndex) & StringDecoder.GetString(1203282612)
                    StaffLabel16.Content = RecordStore.awg(recordIndex) & StringDecoder.GetString(1203282612)
                    StaffLabel27.Content = RecordStore.awh(recordIndex) & StringDecoder.GetString(1203282612)
                    ' These four fields are shown without the suffix that the combo-box handler
                    ' appends to the same arrays.
                    StaffLabel19.Content = RecordStore.awi(recordIndex)
                    StaffLabel21.Content = RecordStore.awj(recordIndex)
                    StaffLabel23.Content = RecordStore.awk(recordIndex)
                    StaffLabel25.Content = RecordStore.awl(recordIndex)

                    ' Exit For, not Exit Sub, lets the canvas switch below run whether or not a
                    ' match was found; with no match, the labels keep whatever they held before.
                    Exit For
                End If
            Next

            ' Of the seven canvases set here, only SetCanvasSlot65 ends visible; an exception
            ' inside the loop skips this switch because the switch sits in the same Try.
            ThirdCanvas.Visibility = Visibility.Hidden
            FifthCanvas.Visibility = Visibility.Hidden
            RecordCanvas04.Visibility = Visibility.Hidden
            SetCanvas02.Visibility = Visibility.Hidden


            SetCanvasSlot65.Visibility = Visibility.Visible

            StaffCanvas01.Visibility = Visibility.Hidden
            NewEntryCanvas.Visibility = Visibility.Hidden


        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203260832) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            recordIndex = Nothing
        End Try

    End Sub

    Private Sub LoadFilteredRecord(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SetButton05.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim iI As Integer = 0

        Try


            For iI = 0 To 300
                ' Same lookup as LoadMatchedRecord, but keyed on UnitNotes6(0) and writing to a
                ' separate set of labels.
                If RecordStore.avx(iI) <> String.Empty And BatchProcessor.UnitNotes6(0) <> String.Empty And RecordStore.avx(iI) = BatchProcessor.UnitNotes6(0) Then
                    StaffLabel38.Content = RecordStore.avx(iI)
                    StaffLabel40.Content = RecordStore.avy(iI) & StringDecoder.GetString(1203305911) & ScoreHelpers.MonthsBetween(CDate(RecordStore.avy(iI).ToString(StringDecoder.GetString(1203324372))), #1/1/1700#) & StringDecoder.GetString(1203249208)
                    StaffLabel42.Content = RecordStore.avz(iI)
                    StaffLabel44.Content = RecordStore.awa(iI)

                    StaffLabel48.Content = RecordStore.awb(iI) & StringDecoder.GetString(1203282612)
                    StaffLabel49.Content = RecordStore.awc(iI) & StringDecoder.GetString(1203282612)


                    FilteredRecordLabel7.Content = RecordStore.awd(iI) & StringDecoder.GetString(1203282612)
                    StaffLabel55.Content = RecordStore.awe(iI) & StringDecoder.GetString(1203282612)
                    FilteredRecordLabel9.Content = RecordStore.awf(iI) & StringDecoder.GetString(1203282612)
                    StaffLabel57.Content = RecordStore.awg(iI) & StringDecoder.GetString(1203282612)
                    StaffLabel68.Content = RecordStore.awh(iI) & StringDecoder.GetString(1203282612)
                    StaffLabel60.Content = RecordStore.awi(iI)
                    StaffLabel62.Content = RecordStore.awj(iI)
                    StaffLabel64.Content = RecordStore.awk(iI)
                    StaffLabel66.Content = RecordStore.awl(iI)


                    Exit For
                End If
            Next

            ' Same seven canvases as LoadMatchedRecord, this time leaving only StaffCanvas01
            ' visible.
            ThirdCanvas.Visibility = Visibility.Hidden
            FifthCanvas.Visibility = Visibility.Hidden
            RecordCanvas04.Visibility = Visibility.Hidden
            SetCanvas02.Visibility = Visibility.Hidden
            SetCanvasSlot65.Visibility = Visibility.Hidden

            StaffCanvas01.Visibility = Visibility.Visible

            NewEntryCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203260832) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            iI = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The total is the sum of BatchProcessor.SlotFourTotals(0..3) each multiplied by its spin-box
    ''' value; for example, totals 10, 20, 30, 40 and inputs 1, 2, 0, 3 give 10+40+0+120 = 170. Each
    ''' box must hold text that CInt can convert, and this handler has no Try, so a failed
    ''' conversion propagates out of it.
    ''' </summary>
    Private Sub SaveWeightedScores(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles ButtonSlot60.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)


        Dim strCheckSural As String = String.Empty

        Dim produceNo As Long = 0

        Dim strInput As String = String.Empty

        ' VB treats a string equal to Nothing as empty, so both null and blank text get a decoded
        ' default before any CInt call; the box keeps that default, so the user sees it
        ' afterwards.
        If StaffTimeUpDown01.Text = Nothing Then
            StaffTimeUpDown01.Text = StringDecoder.GetString(1203363732)
        End If

        If StaffTimeUpDown02.Text = Nothing Then
            StaffTimeUpDown02.Text = StringDecoder.GetString(1203363732)
        End If

        If StaffTimeUpDown03.Text = Nothing Then
            StaffTimeUpDown03.Text = StringDecoder.GetString(1203363732)
        End If

        If StaffTimeUpDown04.Text = Nothing Then
            StaffTimeUpDown04.Text = StringDecoder.GetString(1203363732)
        End If

        '1

        produceNo = BatchProcessor.SlotFourTotals(0) * CInt(StaffTimeUpDown01.Text) + BatchProcessor.SlotFourTotals(1) * CInt(StaffTimeUpDown02.Text) + BatchProcessor.SlotFourTotals(2) * CInt(StaffTimeUpDown03.Text) + BatchProcessor.SlotFourTotals(3) * CInt(StaffTimeUpDown04.Text)

        '2
        Dim defaultValue As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Information _
            Or MsgBoxStyle.DefaultButton2

        '3
        Dim response As MsgBoxResult = MsgBox(StringDecoder.GetString(1203260746) & ScoreHelpers.FormatNumber(produceNo), defaultValue, StringDecoder.GetString(1203260864))

        '4
        If response = MsgBoxResult.Yes Then   ' User chose Yes.

            ' Only a Yes commits the inputs to row 0 of CategoryScoresD and the total to
            ' Interests(0); the dialog's default button is No, so pressing Enter takes the revert
            ' branch.
            BatchProcessor.CategoryScoresD(0, 0) = CInt(StaffTimeUpDown01.Text)
            BatchProcessor.CategoryScoresD(0, 1) = CInt(StaffTimeUpDown02.Text)
            BatchProcessor.CategoryScoresD(0, 2) = CInt(StaffTimeUpDown03.Text)
            BatchProcessor.CategoryScoresD(0, 3) = CInt(StaffTimeUpDown04.Text)

            BatchProcessor.Interests(0) = produceNo

            ' ShowRecord and UpdateTotals run only after the stores above, so anything they read
            ' for index 0 already holds the new values; a notice and a score entry built from
            ' RecordStore.rw and rx follow.
            ShowRecord(0)
            UpdateTotals(0)
            ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333239), BatchProcessor.AccountCodes(0))

            ItemCatalog2.AddItemScore(RecordStore.rw & StringDecoder.GetString(1203339491) & RecordStore.rx, StringDecoder.GetString(1203333699))

        Else
            ' Declining restores the four boxes from row 0 of CategoryScoresD, so they show the
            ' last confirmed values instead of the rejected ones or any defaults filled in above.
            StaffTimeUpDown01.Text = CStr(BatchProcessor.CategoryScoresD(0, 0))
            StaffTimeUpDown02.Text = CStr(BatchProcessor.CategoryScoresD(0, 1))
            StaffTimeUpDown03.Text = CStr(BatchProcessor.CategoryScoresD(0, 2))
            StaffTimeUpDown04.Text = CStr(BatchProcessor.CategoryScoresD(0, 3))

        End If

    End Sub

    ''' <summary>
    ''' Mirrors SaveWeightedScores but uses RiskWeights, the fifth to eighth spin boxes,
    ''' CategoryScoresE and Expenses(0); for example, weights 2, 0, 5, 1 with inputs 3, 4, 1, 10
    ''' give 6+0+5+10 = 21.
    ''' </summary>
    Private Sub SaveAlternateScores(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles ButtonSlot74.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim strCheckSural As String = String.Empty

        Dim produceNo As Long = 0

        Dim strInput As String = String.Empty

        ' Blank or null boxes get the same decoded default as in SaveWeightedScores before the sum
        ' reads them.
        If StaffTimeUpDown05.Text = Nothing Then
            StaffTimeUpDown05.Text = StringDecoder.GetString(1203363732)
        End If

        If StaffTimeUpDown06.Text = Nothing Then
            StaffTimeUpDown06.Text = StringDecoder.GetString(1203363732)
        End If

        If StaffTimeUpDown07.Text = Nothing Then
            StaffTimeUpDown07.Text = StringDecoder.GetString(1203363732)
        End If

        If StaffTimeUpDown08.Text = Nothing Then
            StaffTimeUpDown08.Text = StringDecoder.GetString(1203363732)
        End If

        '1

        produceNo = BatchProcessor.RiskWeights(0) * CInt(StaffTimeUpDown05.Text) + BatchProcessor.RiskWeights(1) * CInt(StaffTimeUpDown06.Text) + BatchProcessor.RiskWeights(2) * CInt(StaffTimeUpDown07.Text) + BatchProcessor.RiskWeights(3) * CInt(StaffTimeUpDown08.Text)

        '2

        Dim defaultValue As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Information _
            Or MsgBoxStyle.DefaultButton2

        '3
        Dim response As MsgBoxResult = MsgBox(StringDecoder.GetString(1203260695) & ScoreHelpers.FormatNumber(produceNo), defaultValue, StringDecoder.GetString(1203260864))

        '4
        If response = MsgBoxResult.Yes Then   ' User chose Yes.

            ' A Yes commits to row 0 of CategoryScoresE and to Expenses(0); the No branch below
            ' restores the boxes from the same row.
            BatchProcessor.CategoryScoresE(0, 0) = CInt(StaffTimeUpDown05.Text)
            BatchProcessor.CategoryScoresE(0, 1) = CInt(StaffTimeUpDown06.Text)
            BatchProcessor.CategoryScoresE(0, 2) = CInt(StaffTimeUpDown07.Text)
            BatchProcessor.CategoryScoresE(0, 3) = CInt(StaffTimeUpDown08.Text)

            BatchProcessor.Expenses(0) = produceNo

            ' The refresh calls come after the stores, as in SaveWeightedScores, so they see the
            ' updated Expenses(0).
            ShowRecord(0)
            UpdateTotals(0)
            ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333239), BatchProcessor.AccountCodes(0))

            ItemCatalog2.AddItemScore(RecordStore.rw & StringDecoder.GetString(1203339491) & RecordStore.rx, StringDecoder.GetString(1203333699))

        Else
            StaffTimeUpDown05.Text = CStr(BatchProcessor.CategoryScoresE(0, 0))
            StaffTimeUpDown06.Text = CStr(BatchProcessor.CategoryScoresE(0, 1))
            StaffTimeUpDown07.Text = CStr(BatchProcessor.CategoryScoresE(0, 2))
            StaffTimeUpDown08.Text = CStr(BatchProcessor.CategoryScoresE(0, 3))

        End If

    End Sub

    ''' <summary>
    ''' Of the six help canvases, only SetScoutingHelpCanvas is left visible, so this button
    ''' replaces whichever help panel was open.
    ''' </summary>
    Private Sub ShowPanelWithoutThirdInput(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles help5Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            SetGeneralHelpCanvas.Visibility = Visibility.Hidden
            SetMarketingHelpCanvas.Visibility = Visibility.Hidden


            SetSecurityHelpCanvas.Visibility = Visibility.Hidden
            SetFinanceHelpCanvas.Visibility = Visibility.Hidden
            SetScoutingHelpCanvas.Visibility = Visibility.Visible
            SetPiracyHelpCanvas.Visibility = Visibility.Hidden

        Catch ex As Exception
            ' Help handlers log with a decoded prefix different from the one the record handlers
            ' use.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Sets the same six help canvases, leaving only SetPiracyHelpCanvas visible.
    ''' </summary>
    Private Sub ShowPanelWithoutFourthInput(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles help6Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            SetGeneralHelpCanvas.Visibility = Visibility.Hidden
            SetMarketingHelpCanvas.Visibility = Visibility.Hidden
            SetSecurityHelpCanvas.Visibility = Visibility.Hidden
            SetFinanceHelpCanvas.Visibility = Visibility.Hidden

            SetScoutingHelpCanvas.Visibility = Visibility.Hidden
            SetPiracyHelpCanvas.Visibility = Visibility.Visible

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' A non-empty Label26 blocks a new entry with a message and changes nothing else; CStr of
    ''' unset content gives an empty string, so an unset label lets the entry begin. This handler
    ''' does not set the thread culture itself.
    ''' </summary>
    Private Sub BeginNewEntry(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles StaffButton05.Click
        If CStr(Label26.Content) <> String.Empty Then
            MsgBox(StringDecoder.GetString(1203261138))
        Else

            SetLabelSlot59.Content = StringDecoder.GetString(1203261100)

            ' _currentMode is a class-level field, so the value set here outlasts this handler.
            _currentMode = StringDecoder.GetString(1203324663)

            ' All six other record canvases are hidden, so NewEntryCanvas is the only one of the
            ' seven left visible.
            ThirdCanvas.Visibility = Visibility.Hidden
            FifthCanvas.Visibility = Visibility.Hidden
            RecordCanvas04.Visibility = Visibility.Hidden
            SetCanvas02.Visibility = Visibility.Hidden

            SetCanvasSlot65.Visibility = Visibility.Hidden
            StaffCanvas01.Visibility = Visibility.Hidden

            NewEntryCanvas.Visibility = Visibility.Visible

        End If

    End Sub

End Class
