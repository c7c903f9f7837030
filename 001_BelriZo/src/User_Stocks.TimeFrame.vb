' Event handlers of the User_Stocks control. A slider picks one of three four-column groups of the
' BatchProcessor grids for the selected row and shows them in four label rows; the other handlers
' cover a fee calculator, a purchase flow, visibility toggles for the stock list and order panels,
' and a confirm-then-clear of the time-frame labels. They share _selectedIndex, _hasSelection,
' _hasBonus, _enabledFlags and _accruedAmount with the rest of the class. OnResetClick clears the
' flags that OnInputChanged reads, and OnShowDetailsClick shows a total built with the same
' formula OnConfirmPurchaseClick charges. Every handler except the two stock-list toggles first
' sets the thread culture and sends any exception to ScoreHelpers.WriteErrorLog instead of letting
' it reach WPF.
Imports System.Threading
Imports System.Globalization

Partial Public NotInheritable Class User_Stocks
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Rebuilds the four label rows (stock, B1, B2, S1) from row _selectedIndex of the
    ''' BatchProcessor grids each time the slider moves. Slider value v selects columns 4*(v-1) to
    ''' 4*(v-1)+3, one per label row in that order; for example v = 2 fills stock from column 4, B1
    ''' from 5, B2 from 6 and S1 from 7. The slider value is a Double compared exactly with 1, 2 and
    ''' 3, so a fractional or out-of-range value leaves every label blank.
    ''' </summary>
    Private Sub OnInputChanged(ByVal e As Object, ByVal ae As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles User_Stocks_TimeFrame_Slider.ValueChanged
        ' The culture is set on every event because CInt parsing, ToUpper and other
        ' culture-dependent calls in these handlers read the current thread's culture; the
        ' formatting culture and the UI culture get the same name.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Every label is blanked first, so a column whose text is empty leaves its row blank
        ' instead of keeping values from the previous slider position.
        Try
            '##################################################################################
            GetErrorLabel.Content = String.Empty
            User_Stocks_lbl_Stock_Qty.Content = String.Empty
            User_Stocks_lbl_Stock_Price.Content = String.Empty

            User_Stocks_lbl_B1_Price.Content = String.Empty
            User_Stocks_lbl_B1_Qty.Content = String.Empty
            User_Stocks_lbl_B1_Type.Content = String.Empty

            User_Stocks_lbl_B2_Price.Content = String.Empty
            User_Stocks_lbl_B2_Qty.Content = String.Empty
            User_Stocks_lbl_B2_Type.Content = String.Empty

            User_Stocks_lbl_S1_Price.Content = String.Empty
            User_Stocks_lbl_S1_Qty.Content = String.Empty
            User_Stocks_lbl_S1_Type.Content = String.Empty
            '##################################################################################
            If User_Stocks_TimeFrame_Slider.Value = 1 Then
                ' Only at slider value 1 does the stock row prefer UnitSlot3: when it is above
                ' zero the row shows AccountCodes and the UnitSlot3 count, and its type text
                ' follows _hasBonus instead of _enabledFlags(0); column 0 is used only when
                ' UnitSlot3 is zero or negative.
                If BatchProcessor.UnitSlot3(_selectedIndex) > 0 Then
                    GetErrorLabel.Content = BatchProcessor.AccountCodes(_selectedIndex)
                    ' Every quantity label is the number concatenated with the StringDecoder text
                    ' 1203361971, the same suffix in all rows and columns.
                    User_Stocks_lbl_Stock_Qty.Content = BatchProcessor.UnitSlot3(_selectedIndex) & StringDecoder.GetString(1203361971)
                    ' Type text has three outcomes: blank when _hasSelection is False, otherwise
                    ' text 1203305531 when the flag is True and 1203263561 when it is False.
                    ' Below, the flag is always the _enabledFlags entry whose index equals the
                    ' column being shown.
                    If _hasSelection = True Then
                        If _hasBonus = True Then
                            User_Stocks_lbl_Stock_Price.Content = StringDecoder.GetString(1203305531)
                        ElseIf _hasBonus = False Then
                            User_Stocks_lbl_Stock_Price.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_Stock_Price.Content = String.Empty
                    End If
                ElseIf BatchProcessor.UnitTextGrid(_selectedIndex, 0) <> String.Empty Then
                    ' In the stock row the grid text goes to GetErrorLabel and the flag-dependent
                    ' text to User_Stocks_lbl_Stock_Price, whereas the B1, B2 and S1 rows put the
                    ' text in their Price label and the flag text in their Type label.
                    GetErrorLabel.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 0)
                    User_Stocks_lbl_Stock_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 0) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(0) = True Then
                            User_Stocks_lbl_Stock_Price.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(0) = False Then
                            User_Stocks_lbl_Stock_Price.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_Stock_Price.Content = String.Empty
                    End If
                End If
                ' Each row is tested on its own, so B1 is filled from column 1 even when the stock
                ' row had no data.
                If BatchProcessor.UnitTextGrid(_selectedIndex, 1) <> String.Empty Then
                    User_Stocks_lbl_B1_Price.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 1)
                    User_Stocks_lbl_B1_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 1) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(1) = True Then
                            User_Stocks_lbl_B1_Type.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(1) = False Then
                            User_Stocks_lbl_B1_Type.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_B1_Type.Content = String.Empty
                    End If
                End If
                If BatchProcessor.UnitTextGrid(_selectedIndex, 2) <> String.Empty Then
                    User_Stocks_lbl_B2_Price.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 2)
                    User_Stocks_lbl_B2_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 2) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(2) = True Then
                            User_Stocks_lbl_B2_Type.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(2) = False Then
                            User_Stocks_lbl_B2_Type.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_B2_Type.Content = String.Empty
                    End If
                End If
                ' S1 is the last row of the group, so its Return leaves at the same point the
                ' outer Return would.
                If BatchProcessor.UnitTextGrid(_selectedIndex, 3) <> String.Empty Then
                    User_Stocks_lbl_S1_Price.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 3)
                    User_Stocks_lbl_S1_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 3) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(3) = True Then
                            User_Stocks_lbl_S1_Type.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(3) = False Then
                            User_Stocks_lbl_S1_Type.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_S1_Type.Content = String.Empty
                    End If

                    Return
                End If
            ElseIf User_Stocks_TimeFrame_Slider.Value = 2 Then
                ' Value 2 has no UnitSlot3 check; the stock row reads column 4 directly with flag
                ' 4.
                If BatchProcessor.UnitTextGrid(_selectedIndex, 4) <> String.Empty Then
                    GetErrorLabel.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 4)
                    User_Stocks_lbl_Stock_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 4) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(4) = True Then
                            User_Stocks_lbl_Stock_Price.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(4) = False Then
                            User_Stocks_lbl_Stock_Price.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_Stock_Price.Content = String.Empty
                    End If
                End If
                If BatchProcessor.UnitTextGrid(_selectedIndex, 5) <> String.Empty Then
                    User_Stocks_lbl_B1_Price.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 5)
                    User_Stocks_lbl_B1_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 5) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(5) = True Then
                            User_Stocks_lbl_B1_Type.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(5) = False Then
                            User_Stocks_lbl_B1_Type.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_B1_Type.Content = String.Empty
                    End If
                End If
                If BatchProcessor.UnitTextGrid(_selectedIndex, 6) <> String.Empty Then
                    User_Stocks_lbl_B2_Price.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 6)
                    User_Stocks_lbl_B2_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 6) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(6) = True Then
                            User_Stocks_lbl_B2_Type.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(6) = False Then
                            User_Stocks_lbl_B2_Type.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_B2_Type.Content = String.Empty
                    End If
                End If
                If BatchProcessor.UnitTextGrid(_selectedIndex, 7) <> String.Empty Then
                    User_Stocks_lbl_S1_Price.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 7)
                    User_Stocks_lbl_S1_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 7) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(7) = True Then
                            User_Stocks_lbl_S1_Type.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(7) = False Then
                            User_Stocks_lbl_S1_Type.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_S1_Type.Content = String.Empty
                    End If

                    Return
                End If
            ElseIf User_Stocks_TimeFrame_Slider.Value = 3 Then
                ' Value 3 reads columns 8 to 11, so both grids and _enabledFlags need at least
                ' twelve columns; an index out of range throws into the Catch and keeps whatever
                ' rows were already filled.
                If BatchProcessor.UnitTextGrid(_selectedIndex, 8) <> String.Empty Then
                    GetErrorLabel.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 8)
                    User_Stocks_lbl_Stock_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 8) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(8) = True Then
                            User_Stocks_lbl_Stock_Price.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(8) = False Then
                            User_Stocks_lbl_Stock_Price.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_Stock_Price.Content = String.Empty
                    End If
                End If
                If BatchProcessor.UnitTextGrid(_selectedIndex, 9) <> String.Empty Then
                    User_Stocks_lbl_B1_Price.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 9)
                    User_Stocks_lbl_B1_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 9) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(9) = True Then
                            User_Stocks_lbl_B1_Type.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(9) = False Then
                            User_Stocks_lbl_B1_Type.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_B1_Type.Content = String.Empty
                    End If
                End If
                If BatchProcessor.UnitTextGrid(_selectedIndex, 10) <> String.Empty Then
                    User_Stocks_lbl_B2_Price.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 10)
                    User_Stocks_lbl_B2_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 10) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(10) = True Then
                            User_Stocks_lbl_B2_Type.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(10) = False Then
                            User_Stocks_lbl_B2_Type.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_B2_Type.Content = String.Empty
                    End If
                End If
                If BatchProcessor.UnitTextGrid(_selectedIndex, 11) <> String.Empty Then
                    User_Stocks_lbl_S1_Price.Content = BatchProcessor.UnitTextGrid(_selectedIndex, 11)
                    User_Stocks_lbl_S1_Qty.Content = BatchProcessor.UnitValueGrid(_selectedIndex, 11) & StringDecoder.GetString(1203361971)
                    If _hasSelection = True Then
                        If _enabledFlags(11) = True Then
                            User_Stocks_lbl_S1_Type.Content = StringDecoder.GetString(1203305531)
                        ElseIf _enabledFlags(11) = False Then
                            User_Stocks_lbl_S1_Type.Content = StringDecoder.GetString(1203263561)
                        End If
                    Else : User_Stocks_lbl_S1_Type.Content = String.Empty
                    End If
                End If

            End If
            Return
        Catch ex As Exception
            ' The log entry is a StringDecoder prefix, the exception message, separator text
            ' 1203339491 and the full exception text with its stack trace; the same layout is used
            ' in every handler here.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Returns to the account-selection view: footer border and account selector shown, stock list,
    ''' footer canvas and GetLowLabel hidden. It then clears entries 0 through 9 of _enabledFlags
    ''' plus _hasBonus and _hasSelection, so the next OnInputChanged shows blank type text on every
    ''' row until _hasSelection is set True again.
    ''' </summary>
    Private Sub OnResetClick(ByVal e As Object, ByVal ae As System.Windows.RoutedEventArgs) Handles ResetButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0
        Try
            '##################################################################################
            GetFooterBorder.Visibility = Windows.Visibility.Visible
            GetAccountSelector.Visibility = Windows.Visibility.Visible
            User_Stocks_Txt_StockList.Visibility = Windows.Visibility.Hidden

            GetFooterCanvas.Visibility = Windows.Visibility.Hidden
            GetLowLabel.Visibility = Windows.Visibility.Hidden
            GetLowLabel.Visibility = Windows.Visibility.Hidden
            '##################################################################################
            For i = 0 To 9
                _enabledFlags(i) = False
            Next
            _hasBonus = False
            _hasSelection = False
            Return
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes the hint total whenever the quantity box changes: the per-unit fee is 2000000
    ''' times the number in GetTotalValueLabel divided by 100, that is 20000 per point, and the
    ''' total is that fee times the quantity. Example: label 5 and quantity 3 give 10000000 / 100 =
    ''' 100000 per unit and 300000 in all.
    ''' </summary>
    Private Sub OnAmountChanged(ByVal e As Object, ByVal ae As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles User_Stocks_Txt_Qty.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim FeeEuro As Long = 0
        Dim TotalEuro As Long = 0
        Try
            '##################################################################################
            FeeEuro = 2000000 * CInt(Me.GetTotalValueLabel.Content) / 100
            ' Long times Integer is computed in Long, so this product is not limited to Integer
            ' range.
            TotalEuro = FeeEuro * CInt(Me.User_Stocks_Txt_Qty.Text)
            GetHintLabel.Content = ScoreHelpers.FormatNumber(TotalEuro)
            '##################################################################################
            Return
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            FeeEuro = Nothing
            TotalEuro = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Switches from the stock list to the order panel and fills it. The total label gets 2000000
    ''' times the fee box plus _accruedAmount, the same sum OnConfirmPurchaseClick charges, so the
    ''' two agree while the fee text and _accruedAmount stay unchanged. Example: fee 2 and accrued 0
    ''' show 4000000, formatted by ScoreHelpers.FormatNumber.
    ''' </summary>
    Private Sub OnShowDetailsClick(ByVal e As Object, ByVal ae As System.Windows.RoutedEventArgs) Handles ShowDetailsButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            '##################################################################################
            GetFooterCanvas.Visibility = Windows.Visibility.Hidden
            User_Stocks_Txt_StockList.Visibility = Windows.Visibility.Hidden

            GetOrderCanvas.Visibility = Windows.Visibility.Visible
            GetApplyButton.Visibility = Windows.Visibility.Visible

            ' The price box receives AccountCodes(0), the code that OnConfirmPurchaseClick uses as
            ' the paying account.
            User_Stocks_Txt_Price.Text = BatchProcessor.AccountCodes(0)
            ' The multiplication is Integer before _accruedAmount is added, so a fee above 1073
            ' overflows into the Catch after the order panel has already been made visible.
            User_Stocks_Txt_Total.Content = ScoreHelpers.FormatNumber(2000000 * CInt(Me.User_Stocks_Txt_Fee.Text) + _accruedAmount)
            '##################################################################################
            Return
        Catch ex As Exception
            ' This handler logs with prefix text 1203263523 instead of 1203341522, so its entries
            ' carry a different prefix in the log.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203263523) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Runs the purchase when the stock box names an allowed account and account 0's balance covers
    ''' the price. The loop finds the first account code that matches the box ignoring case: a match
    ''' at index 0 or at _selectedIndex is allowed, a match at any other index blocks the purchase,
    ''' and no match at all leaves it allowed. An empty stock box, a blocked match or a short
    ''' balance end the handler with no message.
    ''' </summary>
    Private Sub OnConfirmPurchaseClick(ByVal e As Object, ByVal ae As System.Windows.RoutedEventArgs) Handles ConfirmPurchaseButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim CanBuy As Boolean = True
        Dim i As Integer = 0
        ' Price is computed at the top of the Try, so a non-numeric fee or an overflow there is
        ' caught and logged. 2000000 * CInt(...) is done in Integer and
        ' overflows for a fee above 1073; only the sum with _accruedAmount is Long. Example: fee 3
        ' and accrued 500000 give 6500000.
        Dim Price As Long = 0
        Try
            Price = 2000000 * CInt(Me.User_Stocks_Txt_Fee.Text) + _accruedAmount
            '##################################################################################
            If Me.User_Stocks_TxT_Stock.Text <> String.Empty Then
                ' The bound is inclusive, so RecordStore.MaxIndex must be a valid index into
                ' AccountCodes. Example: with _selectedIndex 5, text matching code 3 sets CanBuy
                ' False, while text matching code 5 or code 0 keeps it True.
                For i = 0 To RecordStore.MaxIndex
                    If Me.User_Stocks_TxT_Stock.Text.ToUpper = BatchProcessor.AccountCodes(i).ToUpper Then
                        If i = 0 Or i = _selectedIndex Then
                        Else : CanBuy = False
                        End If
                        ' Leaving at the first match means that when two codes are equal ignoring
                        ' case, only the lower index decides.
                        Exit For
                    End If
                Next
                If CanBuy = True Then
                    ' The test is >=, so a balance exactly equal to Price is accepted.
                    If BatchProcessor.BalanceTotals(0) >= Price Then
                        '###############################################################################################################################################################################################################################################################
                        SessionTables.AddTransactionRecord(1, 1, StringDecoder.GetString(1203263966), BatchProcessor.AccountCodes(0) & StringDecoder.GetString(1203263876) & BatchProcessor.AccountCodes(_selectedIndex) & StringDecoder.GetString(1203263821) & ScoreHelpers.FormatNumber(Price) & StringDecoder.GetString(1203263827), StringDecoder.GetString(1203356319), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325915), False, String.Empty, String.Empty)
                        ' The transaction record is written first, then MergeEntries and
                        ' PostTransaction run with account 0, _selectedIndex and Price; this
                        ' handler does not undo an earlier step when a later one throws, and the
                        ' Catch only logs.
                        BatchProcessor.MergeEntries(0, _selectedIndex, Me.User_Stocks_TxT_Stock.Text, False)
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325200), Price, String.Empty, StringDecoder.GetString(1203263303))
                        '###############################################################################################################################################################################################################################################################
                        MsgBox(StringDecoder.GetString(1203264449) & BatchProcessor.AccountCodes(0) & StringDecoder.GetString(1203264499))
                        '##########################################################################################################################################
                        '##########################################################################################################################################
                        GetOrderCanvas.Visibility = Windows.Visibility.Hidden
                        ' After a successful purchase the view returns to the account selector:
                        ' order panel and apply button hidden, PopulateList called, then selector
                        ' and footer border shown. None of this runs for a refused purchase, which
                        ' leaves the order panel open.
                        GetApplyButton.Visibility = Windows.Visibility.Hidden
                        PopulateList()
                        '##########################################################################################################################################
                        '##########################################################################################################################################
                        GetAccountSelector.Visibility = Windows.Visibility.Visible
                        GetFooterBorder.Visibility = Windows.Visibility.Visible

                        '###############################################################################################################################################################################################################################################################
                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333586), BatchProcessor.AccountCodes(0))
                        ' Both calls use text 1203333586; the score key is RecordStore.DbName and
                        ' RecordStore.DbTableName joined by the separator text that the error log
                        ' also uses.
                        ItemCatalog2.AddItemScore(RecordStore.DbName & StringDecoder.GetString(1203339491) & RecordStore.DbTableName, StringDecoder.GetString(1203333586))
                        '###############################################################################################################################################################################################################################################################
                    End If
                End If
            End If
            '##################################################################################
            Return
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            CanBuy = Nothing
            i = Nothing
            Price = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Several controls are set more than once, and because the handler finishes on the UI thread
    ''' before the next layout pass, only the last value shows. Net result: account selector, chart
    ''' image and footer border visible; sell and buy buttons, chart border, footer canvas, order
    ''' canvas, total label, stock list and apply button hidden. With no culture change and no Try,
    ''' an exception here goes to the WPF dispatcher, not the error log.
    ''' </summary>
    Private Sub ShowStockList(ByVal e As Object, ByVal ae As System.Windows.RoutedEventArgs) Handles ShowStockListButton.Click
        GetAccountSelector.Visibility = Windows.Visibility.Visible
        GetSellButton.Visibility = Windows.Visibility.Hidden
        GetBuyButton.Visibility = Windows.Visibility.Hidden

        GetChartBorder.Visibility = Windows.Visibility.Visible
        GetChartImage.Visibility = Windows.Visibility.Visible

        GetFooterCanvas.Visibility = Windows.Visibility.Hidden
        GetFooterBorder.Visibility = Windows.Visibility.Hidden

        GetOrderCanvas.Visibility = Windows.Visibility.Hidden
        GetOrderCanvas.Visibility = Windows.Visibility.Hidden
        User_Stocks_lblt_Total_1.Visibility = Windows.Visibility.Hidden

        GetChartBorder.Visibility = Windows.Visibility.Hidden
        User_Stocks_Txt_StockList.Visibility = Windows.Visibility.Hidden
        GetFooterCanvas.Visibility = Windows.Visibility.Hidden

        GetApplyButton.Visibility = Windows.Visibility.Hidden
        GetOrderCanvas.Visibility = Windows.Visibility.Hidden

        GetFooterBorder.Visibility = Windows.Visibility.Visible
        GetAccountSelector.Visibility = Windows.Visibility.Visible
    End Sub
    ''' <summary>
    ''' Net result: only GetSellButton becomes visible, and every other control it touches,
    ''' including the account selector, chart image and footer border, ends hidden. It differs from
    ''' ShowStockList only in those four controls.
    ''' </summary>
    Private Sub HideStockList(ByVal e As Object, ByVal ae As System.Windows.RoutedEventArgs) Handles HideStockListButton.Click
        GetAccountSelector.Visibility = Windows.Visibility.Hidden
        GetSellButton.Visibility = Windows.Visibility.Visible
        GetBuyButton.Visibility = Windows.Visibility.Hidden

        GetChartBorder.Visibility = Windows.Visibility.Hidden
        GetChartImage.Visibility = Windows.Visibility.Hidden

        GetFooterCanvas.Visibility = Windows.Visibility.Hidden
        GetFooterBorder.Visibility = Windows.Visibility.Hidden

        GetOrderCanvas.Visibility = Windows.Visibility.Hidden
        GetOrderCanvas.Visibility = Windows.Visibility.Hidden
        User_Stocks_lblt_Total_1.Visibility = Windows.Visibility.Hidden

        GetChartBorder.Visibility = Windows.Visibility.Hidden
        User_Stocks_Txt_StockList.Visibility = Windows.Visibility.Hidden
        GetFooterCanvas.Visibility = Windows.Visibility.Hidden

        GetApplyButton.Visibility = Windows.Visibility.Hidden
        GetOrderCanvas.Visibility = Windows.Visibility.Hidden

        GetFooterBorder.Visibility = Windows.Visibility.Hidden
        GetAccountSelector.Visibility = Windows.Visibility.Hidden
    End Sub
    ''' <summary>
    ''' Clears the time-frame labels only when RecordStore.HasSufficientFunds is False and the user
    ''' answers Yes. When the flag is True it shows message 1203264373 instead, and a No answer
    ''' returns with nothing changed.
    ''' </summary>
    Private Sub OnClearClick(ByVal e As Object, ByVal ae As System.Windows.RoutedEventArgs) Handles ClearButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim pt As String
        Dim bt As MsgBoxStyle
        Dim t As String
        Dim br As MsgBoxResult
        Try
            '##################################################################################
            If RecordStore.HasSufficientFunds = False Then
                pt = StringDecoder.GetString(1203264420)
                ' The style flags add up: vbQuestion 32 + vbDefaultButton2 256 + vbYesNo 4 = 292,
                ' a Yes/No box with a question icon and No as the default, so pressing Enter
                ' declines the clear.
                bt = vbQuestion + vbDefaultButton2 + vbYesNo
                t = StringDecoder.GetString(1203309703)
                br = MsgBox(pt, bt, t)
                If br = vbYes Then
                    User_Stocks_lbl_TimeFrame_Up.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_Down.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_RootLine.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_1h.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_4h.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_12h.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_24h.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_48h.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_5Days.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_10Days.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_15Days.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_30Days.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_60Days.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_90Days.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_180Days.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_360Days.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_Trend.Content = String.Empty
                    User_Stocks_lbl_TimeFrame_Result.Content = String.Empty
                    ' ShowResults runs only after every label above is cleared, so any label it
                    ' does not set stays blank.
                    ShowResults()
                Else
                    Return
                End If
            ElseIf RecordStore.HasSufficientFunds = True Then
                MsgBox(StringDecoder.GetString(1203264373))
            End If
            Return
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            pt = Nothing
            bt = Nothing
            t = Nothing
            br = Nothing
        End Try
    End Sub
End Class
