' Event handlers for a staff panel where the current account, held at index 0 of the
' BatchProcessor arrays, assigns catalog items from RecordStore to role slots, releases them, and
' confirms a weighted score total. A SelectMode handler records the chosen role in _currentMode
' and shows AccountListBox. AddSelectedItem then looks the picked name up in RecordStore, charges
' the account, marks ownership and adds a twelfth of the item's cost to that role's running total.
' Each ReturnItem handler undoes one slot: it posts a payout, subtracts the same twelfth, clears
' the slot note and ownership, and blanks that slot's labels. ConfirmAndSaveTotal recomputes
' Incomes(0) from four entered values and then adds back the first-role share.
Imports System.Globalization
Imports System.Threading
Imports System.Windows

Partial Public NotInheritable Class User_Staff
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Releases the item shown in Label26, the slot whose cost share AddSelectedItem added to
    ''' Incomes(0) and whose name it stored in UnitNotes2(0). The payout offered is twelve times the
    ''' catalog cost, while the running total drops by one twelfth. For example, a cost of 1200
    ''' posts 14400 and lowers Incomes(0) by 100.
    ''' </summary>
    Private Sub ReturnItemSlotOne(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles ButtonSlot17.Click
        ' Both cultures are set from the same decoded name before any work, so culture-sensitive
        ' formatting and conversion on this thread use that culture rather than the machine
        ' default. True keeps the user's overrides for it.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim ind As Int32 = 0
        Dim s1 As String = String.Empty
        Dim reply As MsgBoxResult
        Dim promptStyle As MsgBoxStyle
        Dim s3 As String = String.Empty
        Dim payoutAmount As Int64 = 0
        Try
            ' An empty label means the slot holds nothing, so the handler does nothing at all.
            If CStr(Label26.Content) <> String.Empty Then
                ' Scans indices 0 to 300 inclusive, 301 entries. Only the first matching name is
                ' used because of the Exit For, and if no name matches, no prompt appears.
                For ind = 0 To 300
                    If CStr(Label26.Content) = RecordStore.ItemNames(ind) Then
                        payoutAmount = RecordStore.ItemCosts(ind) * 12
                        ' DefaultButton2 makes No the default button, so pressing Enter declines
                        ' the release.
                        promptStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                        reply = MsgBox(StringDecoder.GetString(1203260993) + RecordStore.ItemNames(ind) + StringDecoder.GetString(1203261038) + ScoreHelpers.FormatNumber(payoutAmount), promptStyle, StringDecoder.GetString(1203260864))
                        If reply = MsgBoxResult.Yes Then
                            ' Posted against the current account's code with the full twelvefold
                            ' payout, not the twelfth removed on the next line.
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325261), payoutAmount, String.Empty, StringDecoder.GetString(1203260959))
                            ' CLng rounds half to even, so a cost of 1206 gives 100.5 and
                            ' subtracts 100, while 1218 gives 101.5 and subtracts 102.
                            ' AddSelectedItem adds the same expression, so the two amounts match
                            ' for the same cost.
                            BatchProcessor.Incomes(0) -= CLng(RecordStore.ItemCosts(ind) / 12)
                            BatchProcessor.UnitNotes2(0) = String.Empty
                            ' Clearing the owner lets AddSelectedItem assign the item again, since
                            ' it refuses any item whose owner is not empty.
                            RecordStore.ItemOwners(ind) = String.Empty

                            ' Blanking Label26 also disarms this handler, because an empty Label26
                            ' makes a later click skip the whole body.
                            Label26.Content = String.Empty
                            Label28.Content = String.Empty
                            Label30.Content = String.Empty
                            Label32.Content = String.Empty
                            Label34.Content = String.Empty
                            Label37.Content = String.Empty
                            Label39.Content = String.Empty
                            Label43.Content = String.Empty
                            Label41.Content = String.Empty
                            Label45.Content = String.Empty
                            SetLabel02.Content = String.Empty
                            Label48.Content = String.Empty
                            Label50.Content = String.Empty
                            Label52.Content = String.Empty
                            Label54.Content = String.Empty
                        End If
                        ' Stops after the first match whether or not the user confirmed the
                        ' release.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception, including an index past the end of the RecordStore arrays, is logged
            ' with its message and full trace and not rethrown. State already changed before the
            ' exception stays changed.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        Finally
            ind = Nothing
            s1 = Nothing
            s3 = Nothing
            promptStyle = Nothing
            reply = Nothing
            payoutAmount = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same release flow for the slot shown in SetLabel13. It reverses the Bonuses(0) share and the
    ''' UnitNotes3(0) name that AddSelectedItem sets when _currentMode holds the value SelectModeOne
    ''' assigns.
    ''' </summary>
    Private Sub ReturnItemSlotTwo(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles ButtonSlot18.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim ind As Int32 = 0
        Dim s1 As String = String.Empty
        Dim reply As MsgBoxResult
        Dim promptStyle As MsgBoxStyle
        Dim s3 As String = String.Empty
        Dim payoutAmount As Int64 = 0
        Try
            If CStr(SetLabel13.Content) <> String.Empty Then
                For ind = 0 To 300
                    If CStr(SetLabel13.Content) = RecordStore.ItemNames(ind) Then
                        payoutAmount = RecordStore.ItemCosts(ind) * 12
                        promptStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                        reply = MsgBox(StringDecoder.GetString(1203260993) + RecordStore.ItemNames(ind) + StringDecoder.GetString(1203261038) + ScoreHelpers.FormatNumber(payoutAmount), promptStyle, StringDecoder.GetString(1203260864))
                        If reply = MsgBoxResult.Yes Then
                            ' Across the four release handlers, the final argument is the only
                            ' posting argument that differs.
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325261), payoutAmount, String.Empty, StringDecoder.GetString(1203261377))
                            BatchProcessor.Bonuses(0) -= CLng(RecordStore.ItemCosts(ind) / 12)
                            BatchProcessor.UnitNotes3(0) = String.Empty
                            RecordStore.ItemOwners(ind) = String.Empty
                            SetLabel13.Content = String.Empty
                            SetLabel15.Content = String.Empty
                            SetLabel17.Content = String.Empty
                            SetLabel19.Content = String.Empty
                            SetLabel23.Content = String.Empty
                            SetLabel24.Content = String.Empty
                            SetLabel26.Content = String.Empty
                            SetLabel30.Content = String.Empty
                            SetLabel28.Content = String.Empty
                            SetLabel32.Content = String.Empty
                            SetLabel35.Content = String.Empty
                            SetLabel37.Content = String.Empty
                            SetLabel39.Content = String.Empty
                            SetLabel41.Content = String.Empty
                        End If
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        Finally
            ind = Nothing
            s1 = Nothing
            s3 = Nothing
            promptStyle = Nothing
            reply = Nothing
            payoutAmount = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Starts choosing an item for the role tracked by SetLabel13. If that slot is already filled,
    ''' it shows a message and leaves _currentMode and the canvases unchanged.
    ''' </summary>
    Private Sub SelectModeOne(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles StaffButton01.Click
        If CStr(SetLabel13.Content) <> String.Empty Then
            MsgBox(StringDecoder.GetString(1203261138))
            Return
        End If
        ' The _currentMode value set here selects the UnitNotes3 and Bonuses branch in
        ' AddSelectedItem, the pair that ReturnItemSlotTwo reverses.
        SetLabelSlot59.Content = StringDecoder.GetString(1203261418)
        _currentMode = StringDecoder.GetString(1203324551)

        ' Hides the other canvases and shows AccountListBox. InitializePage starts with the list
        ' hidden, so these handlers are what make it appear.
        Me.ThirdCanvas.Visibility = Visibility.Hidden
        Me.FifthCanvas.Visibility = Visibility.Hidden
        Me.FourthCanvas.Visibility = Visibility.Hidden
        Me.SetCanvas02.Visibility = Visibility.Hidden
        Me.SetCanvasSlot65.Visibility = Visibility.Hidden
        Me.StaffCanvas01.Visibility = Visibility.Hidden
        AccountListBox.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Same as SelectModeOne but for the slot in SetLabel54. Its mode value routes AddSelectedItem
    ''' to UnitNotes4 and DemandTotals, which ReturnItemSlotThree undoes.
    ''' </summary>
    Private Sub SelectModeTwo(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles StaffButton02.Click
        If CStr(SetLabel54.Content) <> String.Empty Then
            MsgBox(StringDecoder.GetString(1203261138))
            Return
        End If
        SetLabelSlot59.Content = StringDecoder.GetString(1203261326)
        _currentMode = StringDecoder.GetString(1203261345)

        Me.ThirdCanvas.Visibility = Visibility.Hidden
        Me.FifthCanvas.Visibility = Visibility.Hidden
        Me.FourthCanvas.Visibility = Visibility.Hidden
        Me.SetCanvas02.Visibility = Visibility.Hidden
        Me.SetCanvasSlot65.Visibility = Visibility.Hidden
        Me.StaffCanvas01.Visibility = Visibility.Hidden
        AccountListBox.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Releases the item in SetLabel54, reversing the DemandTotals(0) share and the UnitNotes4(0)
    ''' name. The payout and the twelfth follow the same arithmetic as the first slot.
    ''' </summary>
    Private Sub ReturnItemSlotThree(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles ButtonSlot19.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim ind As Int32 = 0
        Dim s1 As String = String.Empty
        Dim reply As MsgBoxResult
        Dim promptStyle As MsgBoxStyle
        Dim s3 As String = String.Empty
        Dim payoutAmount As Int64 = 0
        Try
            If CStr(SetLabel54.Content) <> String.Empty Then
                For ind = 0 To 300
                    If CStr(SetLabel54.Content) = RecordStore.ItemNames(ind) Then
                        payoutAmount = RecordStore.ItemCosts(ind) * 12
                        promptStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                        reply = MsgBox(StringDecoder.GetString(1203260993) + RecordStore.ItemNames(ind) + StringDecoder.GetString(1203261038) + ScoreHelpers.FormatNumber(payoutAmount), promptStyle, StringDecoder.GetString(1203260864))
                        If reply = MsgBoxResult.Yes Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325261), payoutAmount, String.Empty, StringDecoder.GetString(1203261367))
                            BatchProcessor.DemandTotals(0) -= CLng(RecordStore.ItemCosts(ind) / 12)
                            BatchProcessor.UnitNotes4(0) = String.Empty
                            RecordStore.ItemOwners(ind) = String.Empty
                            SetLabel54.Content = String.Empty
                            SetLabel56.Content = String.Empty
                            SetLabel58.Content = String.Empty
                            SetLabel60.Content = String.Empty
                            SetLabel64.Content = String.Empty
                            SetLabel65.Content = String.Empty
                            SetLabel67.Content = String.Empty
                            SetLabel71.Content = String.Empty
                            SetLabel72.Content = String.Empty
                            SetLabel73.Content = String.Empty
                            SetLabelSlot02.Content = String.Empty
                            SetLabelSlot04.Content = String.Empty
                            SetLabelSlot06.Content = String.Empty
                            SetLabelSlot08.Content = String.Empty
                        End If
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        Finally
            ind = Nothing
            s1 = Nothing
            s3 = Nothing
            promptStyle = Nothing
            reply = Nothing
            payoutAmount = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Guards on StaffLabel01, the slot ReturnItemSlotFour clears. Its mode value routes
    ''' AddSelectedItem to UnitNotes5 and Interests.
    ''' </summary>
    Private Sub SelectModeThree(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles StaffButton03.Click
        If CStr(StaffLabel01.Content) <> String.Empty Then
            MsgBox(StringDecoder.GetString(1203261138))
            Return
        End If
        SetLabelSlot59.Content = StringDecoder.GetString(1203261279)
        _currentMode = StringDecoder.GetString(1203310083)

        Me.ThirdCanvas.Visibility = Visibility.Hidden
        Me.FifthCanvas.Visibility = Visibility.Hidden
        Me.FourthCanvas.Visibility = Visibility.Hidden
        Me.SetCanvas02.Visibility = Visibility.Hidden
        Me.SetCanvasSlot65.Visibility = Visibility.Hidden
        Me.StaffCanvas01.Visibility = Visibility.Hidden
        AccountListBox.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Releases the item in StaffLabel01, reversing the Interests(0) share and the UnitNotes5(0)
    ''' name stored when it was assigned.
    ''' </summary>
    Private Sub ReturnItemSlotFour(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles ButtonSlot20.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim ind As Int32 = 0
        Dim s1 As String = String.Empty
        Dim reply As MsgBoxResult
        Dim promptStyle As MsgBoxStyle
        Dim s3 As String = String.Empty
        Dim payoutAmount As Int64 = 0
        Try
            If CStr(StaffLabel01.Content) <> String.Empty Then
                For ind = 0 To 300
                    If CStr(StaffLabel01.Content) = RecordStore.ItemNames(ind) Then
                        payoutAmount = RecordStore.ItemCosts(ind) * 12
                        promptStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                        reply = MsgBox(StringDecoder.GetString(1203260993) + RecordStore.ItemNames(ind) + StringDecoder.GetString(1203261038) + ScoreHelpers.FormatNumber(payoutAmount), promptStyle, StringDecoder.GetString(1203260864))
                        If reply = MsgBoxResult.Yes Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325261), payoutAmount, String.Empty, StringDecoder.GetString(1203261299))
                            BatchProcessor.Interests(0) -= CLng(RecordStore.ItemCosts(ind) / 12)
                            BatchProcessor.UnitNotes5(0) = String.Empty
                            RecordStore.ItemOwners(ind) = String.Empty

                            StaffLabel01.Content = String.Empty
                            SetLabelSlot79.Content = String.Empty
                            StaffLabel02.Content = String.Empty
                            StaffLabel03.Content = String.Empty
                            StaffLabel07.Content = String.Empty
                            StaffLabel08.Content = String.Empty
                            StaffLabel10.Content = String.Empty
                            StaffLabel11.Content = String.Empty
                            StaffLabel12.Content = String.Empty
                            StaffLabel16.Content = String.Empty
                            StaffLabel19.Content = String.Empty
                            StaffLabel21.Content = String.Empty
                            StaffLabel23.Content = String.Empty
                            StaffLabel25.Content = String.Empty
                        End If
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        Finally
            ind = Nothing
            s1 = Nothing
            s3 = Nothing
            promptStyle = Nothing
            reply = Nothing
            payoutAmount = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Guards on StaffLabel38 and sets the mode that routes AddSelectedItem to the UnitNotes6 and
    ''' Expenses branch.
    ''' </summary>
    Private Sub SelectModeFour(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles StaffButton04.Click
        If CStr(StaffLabel38.Content) <> String.Empty Then
            MsgBox(StringDecoder.GetString(1203261138))
            Return
        End If
        SetLabelSlot59.Content = StringDecoder.GetString(1203261220)
        _currentMode = StringDecoder.GetString(1203324566)

        Me.ThirdCanvas.Visibility = Visibility.Hidden
        Me.FifthCanvas.Visibility = Visibility.Hidden
        Me.FourthCanvas.Visibility = Visibility.Hidden
        Me.SetCanvas02.Visibility = Visibility.Hidden
        Me.SetCanvasSlot65.Visibility = Visibility.Hidden
        Me.StaffCanvas01.Visibility = Visibility.Hidden
        AccountListBox.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Assigns the item named in SetLabelSlot27 to the current account under the role in
    ''' _currentMode. The balance must cover the full cost, but the posting and the role total use
    ''' one twelfth of it. With a balance of 1000, a cost of 1200 is refused, while a cost of 600
    ''' posts 50 and adds 50.
    ''' </summary>
    Private Sub AddSelectedItem(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles ButtonSlot22.Click
        Dim ind As Int32 = 0
        If CStr(SetLabelSlot27.Content) <> String.Empty Then
            For ind = 0 To 300
                If RecordStore.ItemNames(ind) = CStr(SetLabelSlot27.Content) Then
                    ' An item owned by anyone, including the current account, is refused and the
                    ' search stops.
                    If RecordStore.ItemOwners(ind) <> String.Empty Then
                        MsgBox(StringDecoder.GetString(1203261246))
                        Exit For
                    End If

                    If BatchProcessor.BalanceTotals(0) >= RecordStore.ItemCosts(ind) Then
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325261), CLng(RecordStore.ItemCosts(ind) / 12), String.Empty, StringDecoder.GetString(1203261687))
                        ' Ownership is recorded as the account code, the same value InitializePage
                        ' lists in AccountListBox and ReturnItem handlers clear.
                        RecordStore.ItemOwners(ind) = BatchProcessor.AccountCodes(0)

                        ' Each branch stores the item name in that role's UnitNotes slot, adds the
                        ' share to that role's total, redraws the slot through its display routine
                        ' and returns. If _currentMode matches none of the five values, the charge
                        ' and ownership above still stand and the loop continues with the
                        ' remaining indices.
                        If _currentMode = StringDecoder.GetString(1203324663) Then
                            BatchProcessor.UnitNotes2(0) = RecordStore.ItemNames(ind)
                            BatchProcessor.Incomes(0) += CLng(RecordStore.ItemCosts(ind) / 12)

                            Call ShowSlotOneRecord(e, as1)
                            Return
                        ElseIf _currentMode = StringDecoder.GetString(1203324551) Then
                            BatchProcessor.UnitNotes3(0) = RecordStore.ItemNames(ind)
                            BatchProcessor.Bonuses(0) += CLng(RecordStore.ItemCosts(ind) / 12)

                            Call ShowSlotTwoRecord(e, as1)
                            Return
                        ElseIf _currentMode = StringDecoder.GetString(1203261345) Then
                            BatchProcessor.UnitNotes4(0) = RecordStore.ItemNames(ind)
                            BatchProcessor.DemandTotals(0) += CLng(RecordStore.ItemCosts(ind) / 12)

                            Call ShowSlotThreeRecord(e, as1)
                            Return
                        ElseIf _currentMode = StringDecoder.GetString(1203310083) Then
                            BatchProcessor.UnitNotes5(0) = RecordStore.ItemNames(ind)
                            BatchProcessor.Interests(0) += CLng(RecordStore.ItemCosts(ind) / 12)

                            Call LoadMatchedRecord(e, as1)
                            Return
                        ElseIf _currentMode = StringDecoder.GetString(1203324566) Then
                            BatchProcessor.UnitNotes6(0) = RecordStore.ItemNames(ind)
                            BatchProcessor.Expenses(0) += CLng(RecordStore.ItemCosts(ind) / 12)

                            Call LoadFilteredRecord(e, as1)
                            Return
                        End If
                    Else
                        ' Reached when the balance is below the full cost. Nothing is posted and
                        ' no ownership changes.
                        MsgBox(StringDecoder.GetString(1203261592))
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs when the control is initialized. It calls the choice, record and totals routines for
    ''' record 0 in this order, then sets the starting view with only ThirdCanvas visible.
    ''' </summary>
    Private Sub InitializePage(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Initialized
        Dim i As Int32 = 0
        Try
            InitializeChoiceItems()
            ShowRecord(0)
            BatchProcessor.ComputeEntryTotals(0)
            UpdateTotals(0)
            PopulateSourceItems(False, False)

            Me.ThirdCanvas.Visibility = Visibility.Visible
            Me.FifthCanvas.Visibility = Visibility.Hidden
            Me.FourthCanvas.Visibility = Visibility.Hidden
            Me.SetCanvas02.Visibility = Visibility.Hidden
            Me.SetCanvasSlot65.Visibility = Visibility.Hidden
            Me.StaffCanvas01.Visibility = Visibility.Hidden
            Me.AccountListBox.Visibility = Visibility.Hidden

            ' Lists each non-empty account code from index 0 through RecordStore.MaxIndex
            ' inclusive. Because empty codes are skipped, list positions need not match array
            ' indices.
            For i = 0 To RecordStore.MaxIndex
                If CStr(BatchProcessor.AccountCodes(i)) <> String.Empty Then
                    Me.AccountListBox.Items.Add(CStr(BatchProcessor.AccountCodes(i)))
                End If
            Next

        Catch ex As Exception
            ' A failure in any step is logged and the remaining steps are skipped, so the list may
            ' stay unfilled or the visibility settings may be left undone.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString())
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Turns four entered values into a weighted total, asks for confirmation, and on Yes saves the
    ''' values and replaces Incomes(0). For weights 10, 20, 30 and 40 with entries 1, 2, 3 and 4,
    ''' the total is 10 + 40 + 90 + 160 = 300.
    ''' </summary>
    Private Sub ConfirmAndSaveTotal(ByVal e As System.Object, ByVal as1 As System.Windows.RoutedEventArgs) Handles SubmitButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim st As String = String.Empty
        Dim r As MsgBoxResult
        Dim s As MsgBoxStyle
        Dim str As String = String.Empty
        Dim u As Int64 = 0
        ' In Visual Basic, comparing a string to Nothing with = also matches an empty string, so
        ' blank fields get the decoded default text before conversion.
        If StartLongUpDown.Text = Nothing Then
            StartLongUpDown.Text = StringDecoder.GetString(1203363732)
        End If

        If EndLongUpDown.Text = Nothing Then
            EndLongUpDown.Text = StringDecoder.GetString(1203363732)
        End If

        If StepLongUpDown.Text = Nothing Then
            StepLongUpDown.Text = StringDecoder.GetString(1203363732)
        End If

        If LimitLongUpDown.Text = Nothing Then
            LimitLongUpDown.Text = StringDecoder.GetString(1203363732)
        End If

        ' CInt parses the text under the culture set above. Text it cannot convert raises an
        ' exception here, before any prompt or saved value.
        u = BatchProcessor.QualityWeights(0) * CInt(StartLongUpDown.Text) + BatchProcessor.QualityWeights(1) * CInt(EndLongUpDown.Text) + BatchProcessor.QualityWeights(2) * CInt(StepLongUpDown.Text) + BatchProcessor.QualityWeights(3) * CInt(LimitLongUpDown.Text)

        s = MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
        r = MsgBox(StringDecoder.GetString(1203261508) + ScoreHelpers.FormatNumber(u), s, StringDecoder.GetString(1203260864))
        If r = MsgBoxResult.Yes Then
            ' The four entries are kept in row 0 of CategoryScoresA, which the No branch reads
            ' back to restore the fields.
            BatchProcessor.CategoryScoresA(0, 0) = CInt(StartLongUpDown.Text)
            BatchProcessor.CategoryScoresA(0, 1) = CInt(EndLongUpDown.Text)
            BatchProcessor.CategoryScoresA(0, 2) = CInt(StepLongUpDown.Text)
            BatchProcessor.CategoryScoresA(0, 3) = CInt(LimitLongUpDown.Text)


            ' The weighted total replaces Incomes(0), and the share AddSelectedItem added for the
            ' staff member in the first role is added back, so ReturnItemSlotOne removes only it.
            BatchProcessor.Incomes(0) = u
            If BatchProcessor.UnitNotes2(0) <> String.Empty Then
                ' Only the first catalog entry with the stored name adds its share; if no name
                ' matches, Incomes(0) stays at the weighted total. With a total of 300 and a staff
                ' item costing 1200, Incomes(0) becomes 400.
                For n As Int32 = 0 To 300
                    If RecordStore.ItemNames(n) = BatchProcessor.UnitNotes2(0) Then
                        BatchProcessor.Incomes(0) += CLng(RecordStore.ItemCosts(n) / 12)
                        Exit For
                    End If
                Next
            End If
            ' Redraws record 0 and its totals after Incomes(0) has changed.
            Call ShowRecord(0)
            Call UpdateTotals(0)

            ' These notices go out only after a confirmed save. The second call is keyed by period
            ' and round, joined with the same decoded separator used in the error log messages.
            ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333239), BatchProcessor.AccountCodes(0))


            ItemCatalog2.AddItemScore(RecordStore.CurrentPeriod + StringDecoder.GetString(1203339491) + RecordStore.CurrentRound, StringDecoder.GetString(1203333699))
        Else
            ' On No, the fields revert to the last saved values, undoing both the user's edits and
            ' any defaults filled in above.
            StartLongUpDown.Text = BatchProcessor.CategoryScoresA(0, 0)
            EndLongUpDown.Text = BatchProcessor.CategoryScoresA(0, 1)
            StepLongUpDown.Text = BatchProcessor.CategoryScoresA(0, 2)
            LimitLongUpDown.Text = BatchProcessor.CategoryScoresA(0, 3)
        End If
    End Sub


    End Class
