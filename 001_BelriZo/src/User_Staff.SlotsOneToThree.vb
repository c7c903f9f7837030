' Handles clicks and one selection change on the staff control. Three slot buttons each search the
' shared staff arrays in RecordStore by name, fill one panel of labels and show that panel. Four
' help buttons switch between help canvases, and the combo box redraws the record whose account
' code matches the chosen item. Two confirm buttons take a weighted sum of four numeric inputs,
' ask the user to confirm it, and then either write the inputs into row 0 of BatchProcessor's
' score arrays or put the stored values back into the inputs. Every handler first sets the
' thread's culture and UI culture to the same decoded culture name, so CDate, CInt and ToString
' inside it parse and format with that culture.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Staff
    Inherits UserControl


    ''' <summary>
    ''' Finds the first staff entry whose name equals BatchProcessor.UnitNotes2(0) and copies that
    ''' entry's fields into the first slot panel. The staff arrays are parallel: one index _i reads
    ''' the same person from each of them.
    ''' </summary>
    Private Sub ShowSlotOneRecord(ByVal e As Object, ByVal as_ As RoutedEventArgs) Handles SetButton01.Click
        ' The True argument makes CultureInfo use the user's overrides from the system settings
        ' for this culture, if there are any. The culture is set before any parsing below, because
        ' CDate depends on it.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim _i As Integer = 0

        Try
            ' The bound is inclusive, so every staff array must hold at least StaffMaxIndex + 1
            ' elements.
            For _i = 0 To RecordStore.StaffMaxIndex
                ' Both sides must be non-empty, so an empty lookup name never matches an empty
                ' staff slot.
                If RecordStore.StaffNames(_i) <> String.Empty And BatchProcessor.UnitNotes2(0) <> String.Empty And RecordStore.StaffNames(_i) = BatchProcessor.UnitNotes2(0) Then
                    Label26.Content = RecordStore.StaffNames(_i)

                    ' Shows the stored date, a decoded separator, the month count from
                    ' ScoreHelpers.MonthsBetween, and a decoded suffix. The date is formatted with
                    ' a decoded format, then parsed back by CDate under the current culture. If
                    ' CDate cannot parse it, the Catch below takes over, and Label26 has already
                    ' been updated.
                    Label28.Content = RecordStore.StaffDates(_i) & StringDecoder.GetString(1203305911) & ScoreHelpers.MonthsBetween(CDate(RecordStore.StaffDates(_i).ToString(StringDecoder.GetString(1203324372))), #1/1/1700#) & StringDecoder.GetString(1203249208)
                    Label30.Content = RecordStore.StaffBranches(_i)
                    Label32.Content = RecordStore.StaffScores(_i)

                    ' Every points field gets the same decoded suffix appended.
                    SkillLabel01.Content = RecordStore.SkillPoints(_i) & StringDecoder.GetString(1203282612)
                    Label37.Content = RecordStore.ReportPoints(_i) & StringDecoder.GetString(1203282612)
                    Label39.Content = RecordStore.HomeworkPoints(_i) & StringDecoder.GetString(1203282612)
                    Label43.Content = RecordStore.VocabularyPoints(_i) & StringDecoder.GetString(1203282612)
                    Label41.Content = RecordStore.ServePoints(_i) & StringDecoder.GetString(1203282612)
                    Label45.Content = RecordStore.AccountPoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel02.Content = RecordStore.CreditorPoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel02.Content = RecordStore.CreditorPoints(_i) & StringDecoder.GetString(1203282612)

                    ' Counts and ranks are shown as they are stored, with no suffix.
                    DaysLabel01.Content = RecordStore.DayCounts(_i)
                    Label50.Content = RecordStore.ActiveCounts(_i)
                    Label52.Content = RecordStore.DayRanks(_i)
                    Label54.Content = RecordStore.Ranks(_i)

                    ' Stopping at the first match means that, among duplicate names, the lowest
                    ' index wins.
                    Exit For
                End If
            Next

            '---------Show grid--------------------

            ThirdCanvas.Visibility = Visibility.Hidden
            ' Of the seven canvases listed, only FifthCanvas stays visible. This switch runs even
            ' when no name matched, and the labels then keep their earlier content. It is skipped
            ' if the loop throws.
            FifthCanvas.Visibility = Visibility.Visible
            RecordCanvas2.Visibility = Visibility.Hidden
            SetCanvas02.Visibility = Visibility.Hidden
            SetCanvasSlot65.Visibility = Visibility.Hidden
            StaffCanvas01.Visibility = Visibility.Hidden
            RecordCanvas7.Visibility = Visibility.Hidden

        Catch ex As Exception
            ' Logs the message and the full exception text, joined by a decoded separator. The
            ' exception is not rethrown, so the click ends quietly.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            _i = 0
        End Try

    End Sub


    ''' <summary>
    ''' Works like the first slot handler, but the lookup name comes from
    ''' BatchProcessor.UnitNotes3(0). It fills the SetLabel13 to SetLabel43 group and shows only
    ''' RecordCanvas2.
    ''' </summary>
    Private Sub ShowSlotTwoRecord(ByVal e As Object, ByVal as_ As RoutedEventArgs) Handles SetButton02.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim _i As Integer = 0

        Try
            For _i = 0 To RecordStore.StaffMaxIndex
                ' A match needs both names non-empty and equal. Exit For below keeps the first
                ' match.
                If RecordStore.StaffNames(_i) <> String.Empty And BatchProcessor.UnitNotes3(0) <> String.Empty And RecordStore.StaffNames(_i) = BatchProcessor.UnitNotes3(0) Then
                    SetLabel13.Content = RecordStore.StaffNames(_i)

                    ' Same date text as in the first slot. A parse failure here stops the fill
                    ' partway, after SetLabel13.
                    SetLabel15.Content = RecordStore.StaffDates(_i) & StringDecoder.GetString(1203305911) & ScoreHelpers.MonthsBetween(CDate(RecordStore.StaffDates(_i).ToString(StringDecoder.GetString(1203324372))), #1/1/1700#) & StringDecoder.GetString(1203249208)
                    SetLabel17.Content = RecordStore.StaffBranches(_i)
                    SetLabel19.Content = RecordStore.StaffScores(_i)

                    SetLabel23.Content = RecordStore.SkillPoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel24.Content = RecordStore.ReportPoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel26.Content = RecordStore.HomeworkPoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel30.Content = RecordStore.VocabularyPoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel28.Content = RecordStore.ServePoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel32.Content = RecordStore.AccountPoints(_i) & StringDecoder.GetString(1203282612)
                    ' The creditor points go to SetLabel43, which sits apart from the other point
                    ' labels in this panel.
                    SetLabel43.Content = RecordStore.CreditorPoints(_i) & StringDecoder.GetString(1203282612)

                    SetLabel35.Content = RecordStore.DayCounts(_i)
                    SetLabel37.Content = RecordStore.ActiveCounts(_i)
                    SetLabel39.Content = RecordStore.DayRanks(_i)
                    SetLabel41.Content = RecordStore.Ranks(_i)

                    Exit For
                End If
            Next

            '---------Show grid--------------------

            ThirdCanvas.Visibility = Visibility.Hidden
            FifthCanvas.Visibility = Visibility.Hidden
            ' RecordCanvas2 becomes the single visible canvas of the seven.
            RecordCanvas2.Visibility = Visibility.Visible
            SetCanvas02.Visibility = Visibility.Hidden
            SetCanvasSlot65.Visibility = Visibility.Hidden
            StaffCanvas01.Visibility = Visibility.Hidden
            RecordCanvas7.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            _i = 0
        End Try

    End Sub


    ''' <summary>
    ''' Third slot: the lookup name comes from BatchProcessor.UnitNotes4(0), and a match fills the
    ''' NameLabel03/SetLabel/SetLabelSlot group.
    ''' </summary>
    Private Sub ShowSlotThreeRecord(ByVal e As Object, ByVal as_ As RoutedEventArgs) Handles SetButton03.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim _i As Integer = 0

        Try
            For _i = 0 To RecordStore.StaffMaxIndex
                If RecordStore.StaffNames(_i) <> String.Empty And BatchProcessor.UnitNotes4(0) <> String.Empty And RecordStore.StaffNames(_i) = BatchProcessor.UnitNotes4(0) Then
                    NameLabel03.Content = RecordStore.StaffNames(_i)

                    ' Same composition of date, month count and suffix as in the other slots.
                    ' CDate uses the culture set above.
                    SetLabel56.Content = RecordStore.StaffDates(_i) & StringDecoder.GetString(1203305911) & ScoreHelpers.MonthsBetween(CDate(RecordStore.StaffDates(_i).ToString(StringDecoder.GetString(1203324372))), #1/1/1700#) & StringDecoder.GetString(1203249208)
                    SetLabel58.Content = RecordStore.StaffBranches(_i)
                    SetLabel60.Content = RecordStore.StaffScores(_i)

                    SetLabel64.Content = RecordStore.SkillPoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel65.Content = RecordStore.ReportPoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel67.Content = RecordStore.HomeworkPoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel71.Content = RecordStore.VocabularyPoints(_i) & StringDecoder.GetString(1203282612)
                    ServeLabel03.Content = RecordStore.ServePoints(_i) & StringDecoder.GetString(1203282612)
                    SetLabel73.Content = RecordStore.AccountPoints(_i) & StringDecoder.GetString(1203282612)
                    ' In this panel the day, count and rank values go to SetLabelSlot labels
                    ' rather than SetLabel ones.
                    SetLabelSlot16.Content = RecordStore.CreditorPoints(_i) & StringDecoder.GetString(1203282612)

                    SetLabelSlot02.Content = RecordStore.DayCounts(_i)
                    SetLabelSlot04.Content = RecordStore.ActiveCounts(_i)
                    SetLabelSlot06.Content = RecordStore.DayRanks(_i)
                    SetLabelSlot08.Content = RecordStore.Ranks(_i)

                    Exit For
                End If
            Next

            '---------Show grid--------------------

            ThirdCanvas.Visibility = Visibility.Hidden
            FifthCanvas.Visibility = Visibility.Hidden
            RecordCanvas2.Visibility = Visibility.Hidden
            ' SetCanvas02 becomes the single visible canvas of the seven.
            SetCanvas02.Visibility = Visibility.Visible
            SetCanvasSlot65.Visibility = Visibility.Hidden
            StaffCanvas01.Visibility = Visibility.Hidden
            RecordCanvas7.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            _i = 0
        End Try

    End Sub

    ''' <summary>
    ''' Each of the four help buttons shows exactly one of the six help canvases and hides the other
    ''' five. This one shows the general help.
    ''' </summary>
    Private Sub ShowViewOne(ByVal e As Object, ByVal as_ As RoutedEventArgs) Handles help1Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' None of these four handlers ever makes the scouting or piracy canvases visible; they
            ' only hide them.
            SetGeneralHelpCanvas.Visibility = Visibility.Visible
            SetMarketingHelpCanvas.Visibility = Visibility.Hidden
            SetSecurityHelpCanvas.Visibility = Visibility.Hidden
            SetFinanceHelpCanvas.Visibility = Visibility.Hidden
            SetScoutingHelpCanvas.Visibility = Visibility.Hidden
            SetPiracyHelpCanvas.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Shows the marketing help canvas and hides the other five.
    ''' </summary>
    Private Sub ShowViewTwo(ByVal e As Object, ByVal as_ As RoutedEventArgs) Handles help2Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            SetGeneralHelpCanvas.Visibility = Visibility.Hidden
            SetMarketingHelpCanvas.Visibility = Visibility.Visible
            SetSecurityHelpCanvas.Visibility = Visibility.Hidden
            SetFinanceHelpCanvas.Visibility = Visibility.Hidden
            SetScoutingHelpCanvas.Visibility = Visibility.Hidden
            SetPiracyHelpCanvas.Visibility = Visibility.Hidden


        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Shows the security help canvas and hides the other five.
    ''' </summary>
    Private Sub ShowViewThree(ByVal e As Object, ByVal as_ As RoutedEventArgs) Handles help3Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            SetGeneralHelpCanvas.Visibility = Visibility.Hidden
            SetMarketingHelpCanvas.Visibility = Visibility.Hidden
            SetSecurityHelpCanvas.Visibility = Visibility.Visible
            SetFinanceHelpCanvas.Visibility = Visibility.Hidden
            SetScoutingHelpCanvas.Visibility = Visibility.Hidden
            SetPiracyHelpCanvas.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Shows the finance help canvas and hides the other five.
    ''' </summary>
    Private Sub ShowViewFour(ByVal e As Object, ByVal as_ As RoutedEventArgs) Handles help4Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            SetGeneralHelpCanvas.Visibility = Visibility.Hidden
            SetMarketingHelpCanvas.Visibility = Visibility.Hidden
            SetSecurityHelpCanvas.Visibility = Visibility.Hidden
            SetFinanceHelpCanvas.Visibility = Visibility.Visible
            SetScoutingHelpCanvas.Visibility = Visibility.Hidden
            SetPiracyHelpCanvas.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Redraws the record whose account code matches the text of the item picked in StaffComboBox.
    ''' This search is bounded by RecordStore.MaxIndex, not StaffMaxIndex.
    ''' </summary>
    Private Sub OnRecordSelected(ByVal e As Object, ByVal as_ As SelectionChangedEventArgs) Handles StaffComboBox.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim _i As Integer = 0
        Try
            ' The IsLoaded check skips selection changes that fire before the control has finished
            ' loading.
            If Me.IsLoaded = True Then
                For _i = 0 To RecordStore.MaxIndex
                    ' If nothing is selected, SelectedItem is Nothing and ToString throws. The
                    ' Catch below logs that exception.
                    If BatchProcessor.AccountCodes(_i) = StaffComboBox.SelectedItem.ToString Then
                        ' For the matched index, the record is drawn first, then BatchProcessor
                        ' recomputes its entry totals, and only then are the totals on screen
                        ' updated.
                        ShowRecord(_i)
                        BatchProcessor.ComputeEntryTotals(_i)
                        UpdateTotals(_i)

                        Exit For
                    End If
                Next


            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            _i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Confirms and commits the first set of four inputs to record 0. This handler has no Try
    ''' block, so a parse failure leaves it as an exception.
    ''' </summary>
    Private Sub ConfirmAndSaveFirstSet(ByVal e As Object, ByVal as_ As RoutedEventArgs) Handles ButtonSlot09.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim password As String = String.Empty
        Dim song As MsgBoxResult
        Dim key As MsgBoxStyle
        Dim notice As String = String.Empty
        Dim newVocai As Long = 0

        ' In VB, comparing a String with Nothing is also True for an empty string. Blank inputs
        ' therefore get the decoded default text before CInt reads them.
        If LongUpDown01.Text = Nothing Then
            LongUpDown01.Text = StringDecoder.GetString(1203363732)
        End If
        If SetLongUpDown02.Text = Nothing Then
            SetLongUpDown02.Text = StringDecoder.GetString(1203363732)
        End If
        If LongUpDown03.Text = Nothing Then
            LongUpDown03.Text = StringDecoder.GetString(1203363732)
        End If
        If SetLongUpDown04.Text = Nothing Then
            SetLongUpDown04.Text = StringDecoder.GetString(1203363732)
        End If

        ' newVocai is the sum of PriceWeights(k) times input k, for k from 0 to 3. For example,
        ' weights 2, 3, 0, 1 and inputs 5, 4, 7, 10 give 10 + 12 + 0 + 10 = 32. CInt rounds
        ' fractional text to the nearest even integer and throws on text that is not numeric.
        newVocai = (BatchProcessor.PriceWeights(0) * CInt(LongUpDown01.Text)) + (BatchProcessor.PriceWeights(1) * CInt(SetLongUpDown02.Text)) + (BatchProcessor.PriceWeights(2) * CInt(LongUpDown03.Text)) + (BatchProcessor.PriceWeights(3) * CInt(SetLongUpDown04.Text))

        ' Information icon with Yes and No buttons. vbDefaultButton2 makes No the default, so
        ' pressing Enter declines.
        key = vbInformation + vbYesNo + vbDefaultButton2
        ' The prompt ends with the computed total, formatted by ScoreHelpers.FormatNumber. The
        ' dialog title is decoded text.
        song = MsgBox(StringDecoder.GetString(1203260539) & ScoreHelpers.FormatNumber(newVocai), key, StringDecoder.GetString(1203260864))
        ' On Yes, the four inputs are parsed again and stored in row 0 of CategoryScoresB, and the
        ' total goes into Bonuses(0). Record 0 is then redrawn and its totals refreshed.
        If song = MsgBoxResult.Yes Then
            BatchProcessor.CategoryScoresB(0, 0) = CInt(LongUpDown01.Text)
            BatchProcessor.CategoryScoresB(0, 1) = CInt(SetLongUpDown02.Text)
            BatchProcessor.CategoryScoresB(0, 2) = CInt(LongUpDown03.Text)
            BatchProcessor.CategoryScoresB(0, 3) = CInt(SetLongUpDown04.Text)
            BatchProcessor.Bonuses(0) = newVocai
            ShowRecord(0)
            UpdateTotals(0)
            ' After the commit, a notice is shown for account code 0. AddItemScore then receives
            ' the login and logout values joined by the decoded separator, together with a second
            ' decoded string.
            ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333239), BatchProcessor.AccountCodes(0))
            ItemCatalog2.AddItemScore(RecordStore.LoginLog & StringDecoder.GetString(1203339491) & RecordStore.LoginOut, StringDecoder.GetString(1203333699))
        Else
            ' On No, the inputs are overwritten with the values stored in CategoryScoresB row 0.
            ' Unsaved edits are dropped, and no stored value changes.
            LongUpDown01.Text = CStr(BatchProcessor.CategoryScoresB(0, 0))
            SetLongUpDown02.Text = CStr(BatchProcessor.CategoryScoresB(0, 1))
            LongUpDown03.Text = CStr(BatchProcessor.CategoryScoresB(0, 2))
            SetLongUpDown04.Text = CStr(BatchProcessor.CategoryScoresB(0, 3))
            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' Same flow as the first confirm handler, applied to the SetLongUpDownSlot11 to
    ''' SetLongUpDownSlot14 inputs, DemandWeights, CategoryScoresC and DemandTotals(0). It also has
    ''' no Try block.
    ''' </summary>
    Private Sub ConfirmAndSaveSecondSet(ByVal e As Object, ByVal as_ As RoutedEventArgs) Handles ButtonSlot10.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim password As String = String.Empty
        Dim song As MsgBoxResult
        Dim key As MsgBoxStyle
        Dim notice As String = String.Empty
        Dim newVocai As Long = 0

        ' Blank or empty inputs get the decoded default text, so the CInt calls below never see an
        ' empty string.
        If SetLongUpDownSlot11.Text = Nothing Then
            SetLongUpDownSlot11.Text = StringDecoder.GetString(1203363732)
        End If
        If SetLongUpDownSlot12.Text = Nothing Then
            SetLongUpDownSlot12.Text = StringDecoder.GetString(1203363732)
        End If
        If SetLongUpDownSlot13.Text = Nothing Then
            SetLongUpDownSlot13.Text = StringDecoder.GetString(1203363732)
        End If
        If SetLongUpDownSlot14.Text = Nothing Then
            SetLongUpDownSlot14.Text = StringDecoder.GetString(1203363732)
        End If

        ' The weighted sum uses DemandWeights. For example, weights 1, 1, 2, 0 and inputs 3, 4, 5,
        ' 9 give 3 + 4 + 10 + 0 = 17.
        newVocai = (BatchProcessor.DemandWeights(0) * CInt(SetLongUpDownSlot11.Text)) + (BatchProcessor.DemandWeights(1) * CInt(SetLongUpDownSlot12.Text)) + (BatchProcessor.DemandWeights(2) * CInt(SetLongUpDownSlot13.Text)) + (BatchProcessor.DemandWeights(3) * CInt(SetLongUpDownSlot14.Text))

        key = vbInformation + vbYesNo + vbDefaultButton2
        ' The prompt text differs from the first set's, but the title and the button style are the
        ' same.
        song = MsgBox(StringDecoder.GetString(1203260900) & ScoreHelpers.FormatNumber(newVocai), key, StringDecoder.GetString(1203260864))
        ' On Yes, row 0 of CategoryScoresC receives the parsed inputs and DemandTotals(0) receives
        ' the sum. Record 0 is then redrawn with its totals.
        If song = MsgBoxResult.Yes Then
            BatchProcessor.CategoryScoresC(0, 0) = CInt(SetLongUpDownSlot11.Text)
            BatchProcessor.CategoryScoresC(0, 1) = CInt(SetLongUpDownSlot12.Text)
            BatchProcessor.CategoryScoresC(0, 2) = CInt(SetLongUpDownSlot13.Text)
            BatchProcessor.CategoryScoresC(0, 3) = CInt(SetLongUpDownSlot14.Text)
            BatchProcessor.DemandTotals(0) = newVocai
            ShowRecord(0)
            UpdateTotals(0)
            ' The same notice and log calls as after the first set's commit, again for account
            ' code 0.
            ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333239), BatchProcessor.AccountCodes(0))
            ItemCatalog2.AddItemScore(RecordStore.LoginLog & StringDecoder.GetString(1203339491) & RecordStore.LoginOut, StringDecoder.GetString(1203333699))
        Else
            ' On No, the inputs are restored from CategoryScoresC row 0, and the stored data is
            ' left untouched.
            SetLongUpDownSlot11.Text = CStr(BatchProcessor.CategoryScoresC(0, 0))
            SetLongUpDownSlot12.Text = CStr(BatchProcessor.CategoryScoresC(0, 1))
            SetLongUpDownSlot13.Text = CStr(BatchProcessor.CategoryScoresC(0, 2))
            SetLongUpDownSlot14.Text = CStr(BatchProcessor.CategoryScoresC(0, 3))

            Exit Sub

        End If

    End Sub
End Class
