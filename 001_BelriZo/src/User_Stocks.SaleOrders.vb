' Handles the sell actions of the stocks control. ConfirmSale moves the amount in SaleShares(9)
' out of UnitSlot3(0) and into UnitSlot4(0) and the grid, posts a transaction, and then redraws
' the list and summary. ProcessSaleOrders reads up to three packed records from UnitTags(0) and
' prices the record chosen in stocknamecombo3. After the user confirms, it zeroes that record and
' writes the string back in the same layout. Both button handlers set en-US culture first and send
' any exception to WriteErrorLog rather than letting it reach the UI.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public NotInheritable Class User_Stocks
    Inherits UserControl

    Private Sub ConfirmSale(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles ConfirmSaleButton.Click
        ' Setting en-US here makes number formatting in this handler independent of the user's
        ' regional settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim at As String
        Dim des As MsgBoxStyle
        Dim si As String
        Dim resp As MsgBoxResult
        Try
            ' Both values must be positive, or the dialog never appears; And (not AndAlso)
            ' evaluates both operands.
            If HeldShares(9) > 0 And SaleShares(9) > 0 Then

                at = "Please confirm that you want to sell the selected share(s)."

                ' DefaultButton2 makes No the default, so pressing Enter cancels the sale.
                des = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question
                si = "Sell confirmation"
                resp = MsgBox(at, des, si)

                If resp = vbYes Then
                    ' The amount moves from UnitSlot3 to UnitSlot4, so their sum is unchanged; for
                    ' example, 50 and 10 with a sale of 5 become 45 and 15.
                    UnitSlot3(0) = UnitSlot3(0) - SaleShares(9)
                    UnitSlot4(0) = UnitSlot4(0) + SaleShares(9)
                    UnitTextGrid(0, 9) = i7.Content
                    UnitValueGrid(0, 9) = UnitValueGrid(0, 9) + SaleShares(9)
                    PostTransaction(AccountCodes(0), "Sold", StockCodes(9), String.Empty, "Sold share(s) of " & i7.Content)
                    MsgBox("Sale completed")
                    ' These labels are emptied before PopulateList and RefreshSummary redraw from
                    ' the updated arrays.
                    click7.Content = String.Empty
                    click77.Content = String.Empty
                    click771.Content = String.Empty
                    click772.Content = String.Empty
                    click773.Content = String.Empty
                    click774.Content = String.Empty
                    click775.Content = String.Empty
                    click776.Content = String.Empty
                    click777.Content = String.Empty
                    click778.Content = String.Empty
                    click779.Content = String.Empty
                    click770.Content = String.Empty
                    click7700.Content = String.Empty
                    click77000.Content = String.Empty
                    click770000.Content = String.Empty
                    click7700000.Content = String.Empty
                    click77000000.Content = String.Empty
                    click770000000.Content = String.Empty
                    PopulateList()
                    RefreshSummary()
                End If
            End If
        Catch ex As Exception
            ' Any failure, including one from PostTransaction or the refresh calls, is logged
            ' instead of shown, and array changes already made stay in place.
            WriteErrorLog("(0x10016) " & ex.Message & " | " & ex.ToString)
        Finally
            at = Nothing
            si = Nothing
            des = Nothing
            resp = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' These three fields are set by the two mouse handlers below; nothing in this file reads them.
    ''' </summary>
    Private stockprice3 As Integer
    Private stockpricename3 As String
    Private stockprice3canedit As Boolean

    ''' <summary>
    ''' Clicking i7 or click17 sets the same three values, so the two handlers have identical
    ''' effects.
    ''' </summary>
    Private Sub ResetStockSelection(ByVal e As Object, ByVal [as] As MouseButtonEventArgs) Handles i7.MouseLeftButtonDown
        stockprice3 = 14
        stockpricename3 = "Tradeline"
        stockprice3canedit = True
    End Sub

    Private Sub ResetStockSelectionAlt(ByVal e As Object, ByVal [as] As MouseButtonEventArgs) Handles click17.MouseLeftButtonDown
        stockprice3 = 14
        stockpricename3 = "Tradeline"
        stockprice3canedit = True
    End Sub

    Private Sub ProcessSaleOrders(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles SellOrdersButton.Click
        ' en-US culture makes the Double field parsed from UnitTags and the one written back use
        ' the same decimal separator.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim returned As Integer = 0
        Dim x As Integer = 0
        Dim line1() As String
        Dim line22(2) As String
        Dim line2222(2) As Long
        Dim line2223(2) As Long
        Dim line3(2) As Integer
        Dim line4(2) As Double
        Dim line5(2) As Long
        Dim val As Long = 0
        Dim valname As String = String.Empty
        Dim valnumber As String = String.Empty
        Dim des As MsgBoxStyle
        Dim resp As MsgBoxResult
        Try
            ' Fields are stored with "¬¬" between them, so splitting on a single '¬' leaves an
            ' empty element between each pair and real fields sit only at even indices. Each
            ' record spans twelve elements: the name at offset 0, then five numbers at offsets 2,
            ' 4, 6, 8 and 10, with records starting at 0, 12 and 24. A string with fewer than 35
            ' elements throws here and the error is logged.
            line1 = UnitTags(0).Split("¬"c)
            _itemCount = 0
            line22(0) = line1(0)
            ' An empty name leaves that record's numbers at zero. The string-to-number assignments
            ' rely on implicit conversion, so a non-numeric field throws and is logged.
            If line22(0) <> String.Empty Then
                line2222(0) = line1(2)
                line2223(0) = line1(4)
                line3(0) = line1(6)
                line4(0) = line1(8)
                line5(0) = line1(10)
                ' _itemCount counts only records whose line3 value is positive, not every record
                ' that has a name.
                If line3(0) > 0 Then
                    _itemCount = _itemCount + 1
                End If
            End If
            line22(1) = line1(12)
            If line22(1) <> String.Empty Then
                line2222(1) = line1(14)
                line2223(1) = line1(16)
                line3(1) = line1(18)
                line4(1) = line1(20)
                line5(1) = line1(22)
                If line3(1) > 0 Then
                    _itemCount = _itemCount + 1
                End If
            End If
            line22(2) = line1(24)
            If line22(2) <> String.Empty Then
                line2222(2) = line1(26)
                line2223(2) = line1(28)
                line3(2) = line1(30)
                line4(2) = line1(32)
                line5(2) = line1(34)
                If line3(2) > 0 Then
                    _itemCount = _itemCount + 1
                End If
            End If

            ' Values 1 to 3 pick the first, second or third record; any other value does nothing.
            Select Case CInt(stocknamecombo3.Value)
                Case 1
                    ' val is line5 times line3, then increased by line4 percent. For example, 200
                    ' × 3 = 600, and line4 = 2.5 adds 15, giving 615. The percentage step is
                    ' computed as a Double and rounded when assigned back to the Long.
                    val = line5(0) * line3(0)
                    val = val + ((val * line4(0)) / 100)
                    des = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question
                    resp = MsgBox("Sell value will be " & ScoreHelpers.FormatNumber(val), des, "Sell confirmation")
                    If resp = vbYes Then
                        ' Only the numeric fields are zeroed. The name stays, so the record is
                        ' still parsed next time but yields 0.
                        line2222(0) = 0
                        line2223(0) = 0
                        line3(0) = 0
                        line4(0) = 0
                        line5(0) = 0
                        PostTransaction(AccountCodes(0), "Sold", val, "Sold", "Used selling program")
                        ' The string is rebuilt with "¬¬" separators in the order the parsing
                        ' above expects, so the next split finds each field at the same index; the
                        ' other two records pass through unchanged.
                        UnitTags(0) = line22(0) & "¬¬" & line2222(0) & "¬¬" & line2223(0) & "¬¬" & line3(0) & "¬¬" & line4(0) & "¬¬" & line5(0) & "¬¬" & line22(1) & "¬¬" & line2222(1) & "¬¬" & line2223(1) & "¬¬" & line3(1) & "¬¬" & line4(1) & "¬¬" & line5(1) & "¬¬" & line22(2) & "¬¬" & line2222(2) & "¬¬" & line2223(2) & "¬¬" & line3(2) & "¬¬" & line4(2) & "¬¬" & line5(2)
                        val = 0
                        click17.Content = String.Empty
                        click177.Content = String.Empty
                        click1771.Content = String.Empty
                        click1772.Content = String.Empty
                    End If
                Case 2
                    ' This case applies the same calculation, confirmation and write-back as case
                    ' 1 to the second record.
                    val = line5(1) * line3(1)
                    val = val + ((val * line4(1)) / 100)
                    des = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question
                    resp = MsgBox("Sell value will be " & ScoreHelpers.FormatNumber(val), des, "Sell confirmation")
                    If resp = vbYes Then
                        line2222(1) = 0
                        line2223(1) = 0
                        line3(1) = 0
                        line4(1) = 0
                        line5(1) = 0
                        PostTransaction(AccountCodes(0), "Sold", val, "Sold", "Used sell program")
                        UnitTags(0) = line22(0) & "¬¬" & line2222(0) & "¬¬" & line2223(0) & "¬¬" & line3(0) & "¬¬" & line4(0) & "¬¬" & line5(0) & "¬¬" & line22(1) & "¬¬" & line2222(1) & "¬¬" & line2223(1) & "¬¬" & line3(1) & "¬¬" & line4(1) & "¬¬" & line5(1) & "¬¬" & line22(2) & "¬¬" & line2222(2) & "¬¬" & line2223(2) & "¬¬" & line3(2) & "¬¬" & line4(2) & "¬¬" & line5(2)
                        val = 0
                        click17.Content = String.Empty
                        click177.Content = String.Empty
                        click1771.Content = String.Empty
                        click1772.Content = String.Empty
                    End If
                Case 3
                    ' This case applies the same calculation, confirmation and write-back as case
                    ' 1 to the third record.
                    val = line5(2) * line3(2)
                    val = val + ((val * line4(2)) / 100)
                    des = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question
                    resp = MsgBox("Sell value will be " & ScoreHelpers.FormatNumber(val), des, "Sell confirmation")
                    If resp = vbYes Then
                        line2222(2) = 0
                        line2223(2) = 0
                        line3(2) = 0
                        line4(2) = 0
                        line5(2) = 0
                        PostTransaction(AccountCodes(0), "Sold", val, "Sold", "Used sell program")
                        UnitTags(0) = line22(0) & "¬¬" & line2222(0) & "¬¬" & line2223(0) & "¬¬" & line3(0) & "¬¬" & line4(0) & "¬¬" & line5(0) & "¬¬" & line22(1) & "¬¬" & line2222(1) & "¬¬" & line2223(1) & "¬¬" & line3(1) & "¬¬" & line4(1) & "¬¬" & line5(1) & "¬¬" & line22(2) & "¬¬" & line2222(2) & "¬¬" & line2223(2) & "¬¬" & line3(2) & "¬¬" & line4(2) & "¬¬" & line5(2)
                        val = 0
                        click17.Content = String.Empty
                        click177.Content = String.Empty
                        click1771.Content = String.Empty
                        click1772.Content = String.Empty
                    End If
            End Select
        Catch ex As Exception
            ' This uses the same code prefix as ConfirmSale, so log entries from the two sell
            ' handlers cannot be told apart by code.
            WriteErrorLog("(0x10016) " & ex.Message & " | " & ex.ToString)
        Finally
            x = Nothing
            line1 = Nothing
            returned = Nothing
            line22 = Nothing
            line2222 = Nothing
            line2223 = Nothing
            line3 = Nothing
            line4 = Nothing
            line5 = Nothing
            val = Nothing
            valname = Nothing
            valnumber = Nothing
            des = Nothing
            resp = Nothing
        End Try
    End Sub
End Class
