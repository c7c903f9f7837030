' Runs the stake offer screen. Picking an account code looks up its row and fills up to four
' holding labels, and it also sets the allowed stake range. Changing the stake recomputes the cost
' from a tiered fee table. Submitting checks the balance and then runs CalculateResults, which
' waits a random time, scores each named holding and marks each label won or lost. The handlers
' share _selectedIndex, _accruedAmount, _enabledFlags and _hasBonus, so an account must be
' selected before submitting, and GetTierAmount must run before any cost that reads
' _accruedAmount.
Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Threading
Imports Xceed.Wpf.Toolkit.PropertyGrid.Editors
Imports System.Globalization
Imports Xceed.Wpf.Toolkit
Imports Xceed.Wpf.Toolkit.Primitives

Partial Public NotInheritable Class User_Stocks
    Inherits UserControl


    Private Sub ShowStartView(sender As Object, e As RoutedEventArgs) Handles StartViewButton.Click
        ' Handlers set the thread culture to pt-PT before doing any work, so CLng on control text
        ' and the number formatting of labels both use Portuguese separators.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-Pt", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("pt-Pt", True)
        ' Totals are refreshed and inputs cleared before the visibility of the panels is switched
        ' for this view.
        RefreshSummary()
        ClearInputs()
        nusa.Visibility = Visibility.Visible
        sspe.Visibility = Visibility.Visible
        nusa.Visibility = Visibility.Hidden
        txsn.Visibility = Visibility.Hidden
    End Sub
    ''' <summary>
    ''' Shows the same two panels as the other view buttons, but hides a different pair of elements.
    ''' </summary>
    Private Sub ShowResultsView(sender As Object, e As RoutedEventArgs) Handles ResultsViewButton.Click
        RefreshSummary()
        ClearInputs()
        sspe.Visibility = Visibility.Visible
        nusa.Visibility = Visibility.Visible
        spsta.Visibility = Visibility.Hidden
        stpe.Visibility = Visibility.Hidden
    End Sub
    ''' <summary>
    ''' Differs from the other view buttons only in which two elements it hides.
    ''' </summary>
    Private Sub ShowThirdView(sender As Object, e As RoutedEventArgs) Handles ThirdViewButton.Click
        RefreshSummary()
        ClearInputs()
        sspe.Visibility = Visibility.Visible
        nusa.Visibility = Visibility.Visible
        txsn.Visibility = Visibility.Hidden
        txpe.Visibility = Visibility.Hidden
    End Sub
    ''' <summary>
    ''' Maps a stake count to a fee tier. Both bounds of each band are inclusive. The result is
    ''' written to _accruedAmount and also returned, and other methods later read the field
    ''' directly. For example, pp = 75 falls in the 51–100 band and gives 2,000,000, and anything
    ''' from 1001 up gives 10,000,000. A negative pp matches no branch, so the value from the
    ''' previous call is returned unchanged.
    ''' </summary>
    Private Function GetTierAmount(ByVal pp As Integer) As Long
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-Pt", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("pt-Pt", True)
        Try
            If (pp >= 0 And pp <= 25) Then
                _accruedAmount = 500000
            ElseIf (pp >= 26 And pp <= 50) Then
                _accruedAmount = 1000000
            ElseIf (pp >= 51 And pp <= 100) Then
                _accruedAmount = 2000000
            ElseIf (pp >= 101 And pp <= 200) Then
                _accruedAmount = 2500000
            ElseIf (pp >= 201 And pp <= 300) Then
                _accruedAmount = 2750000
            ElseIf (pp >= 301 And pp <= 400) Then
                _accruedAmount = 3000000
            ElseIf (pp >= 401 And pp <= 500) Then
                _accruedAmount = 3500000
            ElseIf (pp >= 501 And pp <= 600) Then
                _accruedAmount = 4000000
            ElseIf (pp >= 601 And pp <= 700) Then
                _accruedAmount = 4500000
            ElseIf (pp >= 701 And pp <= 800) Then
                _accruedAmount = 4750000
            ElseIf (pp >= 801 And pp <= 900) Then
                _accruedAmount = 5000000
            ElseIf (pp >= 901 And pp <= 1000) Then
                _accruedAmount = 7000000
            ElseIf (pp >= 1001) Then
                _accruedAmount = 10000000
            End If
            Return _accruedAmount
        Catch ex As Exception
            ' Failures are logged with the resource prefix and separator, followed by the message
            ' and the full exception text.
            WriteErrorLog(My.Resources.LerErro & ex.Message & My.Resources.mappErro & ex.ToString())
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Recalculates both cost labels whenever the value of nn changes. Empty text leaves the labels
    ''' as they were.
    ''' </summary>
    Private Sub OnInputChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object)) Handles nn.ValueChanged

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-Pt", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("pt-Pt", True)

        ' The total is converted to ULong when assigned here. A negative total would raise an
        ' overflow, which is caught and logged below.
        Dim k As ULong = Nothing

        Try
            If nn.Text <> String.Empty Then
                ' The text is converted to the Integer parameter. Non-numeric text throws, is
                ' logged, and leaves both labels unchanged. This call must come before the total
                ' is computed, because the total reads the _accruedAmount field that it sets.
                bn.Content = ScoreHelpers.FormatNumber(GetTierAmount(nn.Text))
                ' Shows 2,000,000 per unit of stake plus the fee tier, so a stake of 10 shows
                ' 20,000,000 + 500,000 = 20,500,000.
                k = 2000000 * CLng(nn.Text) + _accruedAmount
                f.Content = FormatUnsignedNumber(k)
            End If
        Catch ex As Exception
            WriteErrorLog(My.Resources.LerErro & ex.Message & My.Resources.mappErro & ex.ToString())
        Finally
            k = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Finds the row for the selected code by scanning AccountCodes from 1 to RecordStore.MaxIndex
    ''' and keeps the first match. If nothing matches, m stays 0, so row 0 fills the labels, and
    ''' _selectedIndex keeps its previous value.
    ''' </summary>
    Private Sub OnStockSelected(sender As Object, e As RoutedEventArgs) Handles txsn.SelectionChanged

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-Pt", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("pt-Pt", True)

        Dim i As Integer = Nothing
        Dim m As Integer = Nothing
        Try

            ' The code label is written even when nothing is selected, in which case only the
            ' resource prefix shows.
            tc.Content = My.Resources.txtc & txsn.SelectedItem
            If txsn.SelectedIndex <> -1 Then
                For i = 1 To RecordStore.MaxIndex
                    If txsn.SelectedItem = AccountCodes(i) Then
                        m = i
                        _selectedIndex = i
                        Exit For
                    End If
                Next i
            End If

            tvmp.Content = ScoreHelpers.FormatNumber(UnitSlot5(m))
            ' The range runs from 75% to 300% of the row's UnitSlot5 value. For example, UnitSlot5
            ' = 40 gives Minimum 30 and Maximum 120.
            nn.Maximum = UnitSlot5(m) + (UnitSlot5(m) * 200 / 100)
            nn.Minimum = UnitSlot5(m) - (UnitSlot5(m) * 25 / 100)
            ' The stake starts at the minimum, and both labels are recomputed here straight from
            ' that minimum. With Minimum 30, the tier is 1,000,000 and the total is 2,000,000 × 30
            ' + 1,000,000 = 61,000,000.
            nn.Text = nn.Minimum

            bn.Content = ScoreHelpers.FormatNumber(GetTierAmount(nn.Minimum))
            f.Content = ScoreHelpers.FormatNumber(2000000 * CLng(nn.Text) + _accruedAmount)

            vap.Content = String.Empty
            vatp.Content = String.Empty

            tel1.Content = String.Empty
            vtel1.Content = String.Empty
            pts1.Content = String.Empty
            ' The first holding label shows the account code itself when the row's UnitSlot3
            ' amount is positive. When it is zero, the label shows the first non-empty name in the
            ' row's grid. A negative amount leaves it empty, which in turn keeps the third and
            ' fourth labels empty.
            If UnitSlot3(m) > 0 Then
                tel1.Content = txsn.SelectedItem
                vtel1.Content = UnitSlot3(m) & My.Resources.eurm
                pts1.Content = String.Empty
            ElseIf UnitSlot3(m) = 0 Then
                For i = 0 To 9
                    If UnitTextGrid(m, i) <> String.Empty Then
                        tel1.Content = UnitTextGrid(m, i)
                        vtel1.Content = UnitValueGrid(m, i) & My.Resources.eurm
                        pts1.Content = String.Empty
                        Exit For
                    End If
                Next
            End If
            tel2.Content = String.Empty
            vtel2.Content = String.Empty
            ptel3.Content = String.Empty
            ' The second label takes the first grid name that differs from the first label. When
            ' the first label holds the account code, this can be the grid's first name.
            For i = 0 To 9
                If UnitTextGrid(m, i) <> String.Empty Then
                    If tel1.Content <> UnitTextGrid(m, i) Then
                        tel2.Content = UnitTextGrid(m, i)
                        vtel2.Content = UnitValueGrid(m, i) & My.Resources.eurm
                        ptel3.Content = String.Empty
                        Exit For
                    End If
                End If
            Next
            tel3.Content = String.Empty
            vtel3.Content = String.Empty
            pts3.Content = String.Empty
            ' The third label is filled only when a second exists, and takes the first name
            ' different from both. Repeated names in the grid are skipped this way, so the four
            ' labels show distinct names.
            If tel2.Content = String.Empty Then
            Else
                For i = 0 To 9
                    If UnitTextGrid(m, i) <> String.Empty Then
                        If tel2.Content <> UnitTextGrid(m, i) And tel1.Content <> UnitTextGrid(m, i) Then
                            tel3.Content = UnitTextGrid(m, i)
                            vtel3.Content = UnitValueGrid(m, i) & My.Resources.eurm
                            pts3.Content = String.Empty
                            Exit For
                        End If
                    End If
                    Next
            End If

            tel4.Content = String.Empty
            vtel4.Content = String.Empty
            pts4.Content = String.Empty
            ' The fourth label follows the same rule against all three earlier labels, and is
            ' filled only when a third exists.
            If tel3.Content = String.Empty Then
            Else
                For i = 0 To 9
                    If UnitTextGrid(m, i) <> String.Empty Then
                        If tel3.Content <> UnitTextGrid(m, i) And tel2.Content <> UnitTextGrid(m, i) And tel1.Content <> UnitTextGrid(m, i) Then
                            tel4.Content = UnitTextGrid(m, i)
                            vtel4.Content = UnitValueGrid(m, i) & My.Resources.eurm
                            pts4.Content = String.Empty
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Switches from the selection elements to the offer panel.
            nc.Visibility = Visibility.Hidden
            cc.Visibility = Visibility.Hidden
            sval.Visibility = Visibility.Visible
            nusa.Visibility = Visibility.Visible
            tt.Visibility = Visibility.Hidden
        Catch ex As Exception
            WriteErrorLog(My.Resources.LerErro & ex.Message & My.Resources.mappErro & ex.ToString())
        Finally
            i = Nothing
            m = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Scores the current offer for the row in _selectedIndex, using the names shown in the four
    ''' labels. It first pauses the thread it runs on: RandomBetween(1, 5) picks a case from 3,000
    ''' to 6,000 ms, and any other result skips the pause.
    ''' </summary>
    Private Sub CalculateResults()
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-Pt", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("pt-Pt", True)
        Dim n As Integer = Nothing, t As Integer = Nothing, wonTotal As Integer = Nothing, lostTotal As Integer = Nothing
        n = 0
        t = RandomBetween(1, 5)
        wonTotal = 0
        lostTotal = 0
        Try
            For n = 0 To 9
                ' All ten flags are reset, so slots whose name is now empty never keep a win from
                ' an earlier run.
                _enabledFlags(n) = False
            Next
            Select Case t
                Case 1
                    System.Threading.Thread.Sleep(3000)
                Case 2
                    System.Threading.Thread.Sleep(3500)
                Case 3
                    System.Threading.Thread.Sleep(4000)
                Case 4
                    System.Threading.Thread.Sleep(5000)
                Case 5
                    System.Threading.Thread.Sleep(6000)
            End Select
            ' Only named holdings are scored. The values of won holdings go to wonTotal and the values
            ' of lost ones go to lostTotal.
            For n = 0 To 9
                If UnitTextGrid(_selectedIndex, n) <> String.Empty Then
                    ' Each named slot is judged by IsWithinLimits from its name, the stake text,
                    ' the row's UnitSlot5 value and the slot's value. The flag is kept per slot so
                    ' the labels below can look it up by name.
                    _enabledFlags(n) = IsWithinLimits(UnitTextGrid(_selectedIndex, n), nn.Text, UnitSlot5(_selectedIndex), UnitValueGrid(_selectedIndex, n))
                    If _enabledFlags(n) = True Then
                        wonTotal = wonTotal + UnitValueGrid(_selectedIndex, n)
                    ElseIf _enabledFlags(n) = False Then
                        lostTotal = lostTotal + UnitValueGrid(_selectedIndex, n)
                    End If
                End If
            Next
            ' IsEligible decides whether the row's UnitSlot3 amount counts as won or lost. For
            ' example, grid wins of 30 plus a UnitSlot3 of 50 make wonTotal 80.
            _hasBonus = IsEligible(_selectedIndex)
            If _hasBonus = True Then
                wonTotal = wonTotal + UnitSlot3(_selectedIndex)
            ElseIf _hasBonus = False Then
                lostTotal = lostTotal + UnitSlot3(_selectedIndex)
            End If

            ' The first label takes the bonus result when it shows the account code. Otherwise it
            ' takes the flag of the first grid slot carrying its name.
            If tel1.Content <> String.Empty Then
                If tel1.Content = AccountCodes(_selectedIndex) Then
                    If _hasBonus = True Then
                        pts1.Content = My.Resources.wins
                    ElseIf _hasBonus = False Then
                        pts1.Content = My.Resources.losss
                    End If
                ElseIf tel1.Content <> AccountCodes(_selectedIndex) Then
                    For n = 0 To 9
                        If tel1.Content = UnitTextGrid(_selectedIndex, n) Then
                            If _enabledFlags(n) = True Then
                                pts1.Content = My.Resources.wins
                                Exit For
                            ElseIf _enabledFlags(n) = True Then
                                Exit For
                            ElseIf _enabledFlags(n) = False Then
                                pts1.Content = My.Resources.losss
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If

            If tel2.Content <> String.Empty Then
                For n = 0 To 9
                    ' The slot must carry the second label's name but not the first's, so the flag
                    ' is read from a slot that differs from the first label's. ptel3 is where the
                    ' second label's mark goes.
                    If tel2.Content = UnitTextGrid(_selectedIndex, n) And tel1.Content <> UnitTextGrid(_selectedIndex, n) Then
                        If _enabledFlags(n) = True Then
                            ptel3.Content = My.Resources.wins
                            Exit For
                        ElseIf _enabledFlags(n) = True Then
                            Exit For
                        ElseIf _enabledFlags(n) = False Then
                            ptel3.Content = My.Resources.losss
                            Exit For
                        End If
                    End If
                Next
            End If

            If tel3.Content <> String.Empty Then
                For n = 0 To 9
                    ' The third label only excludes slots matching the second label's name before
                    ' it reads the slot's flag.
                    If tel3.Content = UnitTextGrid(_selectedIndex, n) And tel2.Content <> UnitTextGrid(_selectedIndex, n) Then
                        If _enabledFlags(n) = True Then
                            pts3.Content = My.Resources.wins
                            Exit For
                        ElseIf _enabledFlags(n) = True Then
                            Exit For
                        ElseIf _enabledFlags(n) = False Then
                            pts3.Content = My.Resources.losss
                            Exit For
                        End If
                    End If
                Next
            End If

            If tel4.Content <> String.Empty Then
                For n = 0 To 9
                    ' The fourth label only excludes slots matching the third label's name.
                    If tel4.Content = UnitTextGrid(_selectedIndex, n) And tel3.Content <> UnitTextGrid(_selectedIndex, n) Then
                        If _enabledFlags(n) = True Then
                            pts4.Content = My.Resources.wins
                            Exit For
                        ElseIf _enabledFlags(n) = True Then
                            Exit For
                        ElseIf _enabledFlags(n) = False Then
                            pts4.Content = My.Resources.losss
                            Exit For
                        End If
                    End If
                Next
            End If

            vap.Content = wonTotal & My.Resources.eurm
            vatp.Content = lostTotal & My.Resources.eurm

            ' The extra button appears only when the won total reaches 70. A total of 80 shows it,
            ' and 69 hides it.
            If wonTotal >= 70 Then
                btor.Visibility = Visibility.Visible
            Else
                btor.Visibility = Visibility.Hidden
            End If
            bts.Visibility = Visibility.Hidden
            gg.Visibility = Visibility.Hidden
            ' These re-enable the controls that the submit handler disabled before the run.
            nusa.IsEnabled = True
            txsn.IsEnabled = True
            nn.IsEnabled = True
        Catch ex As Exception
            WriteErrorLog(My.Resources.LerErro & ex.Message & My.Resources.mappErro & ex.ToString())
        Finally
            n = Nothing
            t = Nothing
            wonTotal = Nothing
            lostTotal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Checks that a stake was entered and that BalanceTotals(0) covers 2,000,000 per unit plus
    ''' _accruedAmount, which holds the tier from the last GetTierAmount call. A stake of 30 in the
    ''' 26–50 tier needs at least 61,000,000.
    ''' </summary>
    Private Sub OnSubmitClick2(sender As Object, e As RoutedEventArgs) Handles SubmitOfferButton.Click

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-Pt", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("pt-Pt", True)

        Try
            If nn.Text <> String.Empty Then
                If BalanceTotals(0) >= 2000000 * CLng(nn.Text) + _accruedAmount Then
                    ' Marks and totals from any earlier run are cleared before the new run.
                    pts1.Content = String.Empty
                    ptel3.Content = String.Empty
                    pts3.Content = String.Empty
                    pts4.Content = String.Empty
                    vap.Content = String.Empty
                    vatp.Content = String.Empty
                    _hasSelection = True
                    btor.Visibility = Visibility.Hidden
                    bts.Visibility = Visibility.Visible
                    gg.Visibility = Visibility.Visible
                    ' Selection and stake entry are locked so the row and stake cannot change
                    ' while CalculateResults reads _selectedIndex and the stake text.
                    nusa.IsEnabled = False
                    txsn.IsEnabled = False
                    nn.IsEnabled = False
                    ' Dispatcher.Invoke is synchronous. Its Background priority lets queued work
                    ' of higher priority, such as layout and rendering of the elements just shown,
                    ' run before CalculateResults starts its pause.
                    Application.Current.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Background, New Action(Sub() CalculateResults()))
                Else
                    ' A balance below the required total only shows a message, and changes no
                    ' state.
                    MsgBox(My.Resources.NominsuficMoney)
                End If
            Else
                MsgBox(My.Resources.Mustinputvalue)
            End If
        Catch ex As Exception
            WriteErrorLog(My.Resources.LerErro & ex.Message & My.Resources.mappErro & ex.ToString())
        Finally

        End Try
    End Sub

End Class
