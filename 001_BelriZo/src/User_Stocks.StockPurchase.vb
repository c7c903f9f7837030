' Runs the stock purchase part of a user control: a quantity spinner, a submit check and a record
' step that stores a purchase in one of three slots. On load, PopulateList fills the selector with
' account codes and RefreshSummary fills the labels and sets the spinner range from StockData.
' OnSubmitClick checks the purchase limit, quantity and payment method, then calls CalculateTotals
' and enables DateLabel; OnRecordClick parses StockData.UnitTags(0), fills the first free slot and
' writes the whole record back. The field _itemCount is shared state: each recorded purchase
' raises it, and submit refuses once it reaches 3.
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public NotInheritable Class User_Stocks
    Inherits UserControl

    ''' <summary>
    ''' Acts only after the control has loaded. A positive Delta (wheel up) steps the value down by
    ''' one and wheel down steps it up. At Minimum or Maximum it exits without changing anything, so
    ''' the spinner never leaves its range. Each change passes the new value to LoadRowDetails; for
    ''' example, value 2 with Minimum 1 and wheel up becomes 1.
    ''' </summary>
    Private Sub HandleValueWheel(ByVal e As Object, ByVal [as] As MouseWheelEventArgs) Handles QuantityUpDown.MouseWheel
        Try
            If Me.IsLoaded = True Then
                If [as].Delta > 0 Then

                    If QuantityUpDown.Value = QuantityUpDown.Minimum Then
                        Exit Sub
                    End If

                    QuantityUpDown.Value = QuantityUpDown.Value - 1
                    Me.LoadRowDetails(CInt(QuantityUpDown.Value))
                Else

                    If QuantityUpDown.Value = QuantityUpDown.Maximum Then
                        Exit Sub
                    End If

                    QuantityUpDown.Value = QuantityUpDown.Value + 1
                    Me.LoadRowDetails(CInt(QuantityUpDown.Value))
                End If
            End If
        Catch [do] As Exception
            ' The exception is logged with its message and full text and then swallowed, so a
            ' failed step leaves the spinner as it was.
            ErrorLogger.WriteErrorLog("Sam Carter (BelriZo) -> " & [do].Message & " -> " & [do].ToString)
        End Try
    End Sub

    Private Sub OnSubmitClick(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles SubmitButton.Click
        ' Forces en-US culture on the UI thread so the CLng parse below reads digits the same way
        ' on every machine.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)

        Try
            ' The checks run in a fixed order: limit, then quantity, then payment method. Any
            ' failure shows a message, disables DateLabel and returns, so DateLabel is enabled
            ' only after CalculateTotals has run.
            If Me._itemCount < 3 Then
                ' AndAlso keeps CLng from running on empty text. Non-numeric text throws into the
                ' Catch, which leaves DateLabel as it was.
                If QuantityUpDown.Text <> String.Empty AndAlso CLng(QuantityUpDown.Text) > 0 Then
                    If Me.ComboBox3.SelectedIndex <> -1 Then
                        Me.CalculateTotals()
                        Me.DateLabel.IsEnabled = True
                    Else

                        MsgBox("Please Select a Payment Method !")
                        Me.DateLabel.IsEnabled = False
                        Exit Sub
                    End If
                Else

                    MsgBox("Please Enter The Number of Units !")
                    Me.DateLabel.IsEnabled = False
                    Exit Sub
                End If
            Else

                MsgBox("You Can't Enter More Than Three Stocks !")
                Me.DateLabel.IsEnabled = False
                Exit Sub
            End If
        Catch [do] As Exception
            ErrorLogger.WriteErrorLog("Sam Carter (BelriZo) -> " + [do].Message + " -> " + [do].ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Records one purchase. It parses the three-slot record in UnitTags(0), frees slots whose
    ''' payment field is 0, fills the first empty slot from the spinner, the payment combo,
    ''' _lastPercent and _fee, posts the amount, and rebuilds the full record string.
    ''' </summary>
    Private Sub OnRecordClick(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles RecordButton.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)


        ' Six parallel arrays with one index per slot (0–2): name, quantity, slot value, payment,
        ' percent and fee.
        Dim e_new(2) As String
        Dim e_new2(2) As Long
        Dim textSplit() As String
        Dim slotValues(2) As Long
        Dim num1(2) As Integer
        Dim num2(2) As Double
        Dim num3(2) As Long

        Try
            Try
                ' Fields are stored with "¬¬" between them, so splitting on a single '¬' leaves an
                ' empty entry between each pair. For example, "A¬¬5" gives "A", "", "5", which
                ' puts field k at index 2k. The record must split into at least 35 parts, or the
                ' later indexing throws.
                textSplit = StockData.UnitTags(0).Split("¬"c)
                e_new(0) = textSplit(0)

                If e_new(0) <> String.Empty Then
                    ' The strings convert implicitly to the numeric array types. A non-numeric
                    ' field throws into the inner Catch before anything is posted or written.
                    e_new2(0) = textSplit(2)
                    slotValues(0) = textSplit(4)
                    num1(0) = textSplit(6)
                    num2(0) = textSplit(8)
                    num3(0) = textSplit(10)

                    ' A slot whose payment value is 0 counts as free, so all six of its values are
                    ' cleared and the checks below treat it as empty.
                    If num1(0) = 0 Then
                        e_new(0) = Nothing
                        e_new2(0) = 0
                        slotValues(0) = 0
                        num1(0) = 0
                        num2(0) = 0
                        num3(0) = 0
                    End If
                End If

                ' The second slot starts at index 12, six fields (twelve split entries) after the
                ' first; the third starts at 24.
                e_new(1) = textSplit(12)

                If e_new(1) <> String.Empty Then
                    e_new2(1) = textSplit(14)
                    slotValues(1) = textSplit(16)
                    num1(1) = textSplit(18)
                    num2(1) = textSplit(20)
                    num3(1) = textSplit(22)

                    If num1(1) = 0 Then
                        e_new(1) = Nothing
                        e_new2(1) = 0
                        slotValues(1) = 0
                        num1(1) = 0
                        num2(1) = 0
                        num3(1) = 0
                    End If
                End If

                e_new(2) = textSplit(24)

                If e_new(2) <> String.Empty Then
                    e_new2(2) = textSplit(26)
                    slotValues(2) = textSplit(28)
                    num1(2) = textSplit(30)
                    num2(2) = textSplit(32)
                    num3(2) = textSplit(34)

                    If num1(2) = 0 Then
                        e_new(2) = Nothing
                        e_new2(2) = 0
                        slotValues(2) = 0
                        num1(2) = 0
                        num2(2) = 0
                        num3(2) = 0
                    End If
                End If

                ' In Visual Basic, Nothing compares equal to String.Empty, so cleared slots match
                ' too. Slots are tried in order 0, 1, 2, and only the first free one is filled.
                If e_new(0) = String.Empty Then
                    e_new(0) = "Blue Chips"
                    e_new2(0) = CLng(QuantityUpDown.Text)
                    ' The slot value is quantity times the current percent; for example, 4 units
                    ' at a _lastPercent of 250 gives 1000.
                    slotValues(0) = CLng(QuantityUpDown.Text) * Me._lastPercent
                    num1(0) = Me.ComboBox3.SelectedItem
                    num2(0) = Me._lastPercent
                    num3(0) = Me._fee

                    ' The posting happens before the record string is rebuilt. If it throws,
                    ' UnitTags(0) is left unchanged.
                    StockData.PostTransaction(StockData.AccountCodes(0), "User_Amount", e_new2(0), String.Empty, "User_Name")
                    Dim num4 As Integer = 0
                    ' 35 parts: 18 values at even indices and 17 "¬¬" separators at odd ones,
                    ' matching the layout that the split above expects.
                    Dim num5(34) As String
                    num5(0) = e_new(0)
                    num5(1) = "¬¬"
                    num5(2) = e_new2(0).ToString
                    num5(3) = "¬¬"
                    num5(4) = slotValues(0).ToString
                    num5(5) = "¬¬"
                    num5(6) = num1(0).ToString
                    num5(7) = "¬¬"
                    num5(8) = num2(0).ToString
                    num5(9) = "¬¬"
                    num5(10) = num3(0).ToString
                    num5(11) = "¬¬"
                    num5(12) = e_new(1)
                    num5(13) = "¬¬"
                    num5(14) = e_new2(1).ToString
                    num5(15) = "¬¬"
                    num5(16) = slotValues(1).ToString
                    num5(17) = "¬¬"
                    num5(18) = num1(1).ToString
                    num5(19) = "¬¬"
                    num5(20) = num2(1).ToString
                    num5(21) = "¬¬"
                    num5(22) = num3(1).ToString
                    num5(23) = "¬¬"
                    num5(24) = e_new(2)
                    num5(25) = "¬¬"
                    num5(26) = e_new2(2).ToString
                    num5(27) = "¬¬"
                    num5(28) = slotValues(2).ToString
                    num5(29) = "¬¬"
                    num5(30) = num1(2).ToString
                    num5(31) = "¬¬"
                    num5(32) = num2(2).ToString
                    num5(33) = "¬¬"
                    num5(34) = num3(2).ToString
                    ' All three slots are written back, not only the new one, and always to index
                    ' 0.
                    StockData.UnitTags(num4) = String.Concat(num5)
                    MsgBox("Stock Bought Successfully! Thank You !")
                    Me.CustomerNote.Content = String.Empty
                    Me.CustomerTel.Content = String.Empty
                    Me.KeyGengrateTime.Content = String.Empty
                    Me.KeyGenAgent.Content = String.Empty
                    QuantityUpDown.Text = "Blue Chips"
                    Me.lr4.Content = String.Empty
                    Me._itemCount = Me._itemCount + 1
                    Me.LoadRowDetails(1)
                    Me.ConfigureMaximum()
                    ' After each purchase the spinner is set to the slot's number (1, 2 or 3).
                    Me.QuantityUpDown.Value = 1
                    Me.DateLabel.IsEnabled = False
                    ' Return keeps the slot 0 path from going on to the slot 1 checks. Slots 1 and
                    ' 2 share an If/ElseIf instead, so when all three are full nothing is posted
                    ' or written and no message is shown.
                    Return
                End If

                If e_new(1) = String.Empty Then
                    e_new(1) = "Mid Cap"
                    e_new2(1) = CLng(QuantityUpDown.Text)
                    slotValues(1) = CLng(QuantityUpDown.Text) * Me._lastPercent
                    num1(1) = Me.ComboBox3.SelectedItem
                    num2(1) = Me._lastPercent
                    num3(1) = Me._fee

                    StockData.PostTransaction(StockData.AccountCodes(0), "User_Amount", e_new2(1), String.Empty, "User_Name")
                    Dim num4 As Integer = 0
                    Dim num5(34) As String
                    num5(0) = e_new(0)
                    num5(1) = "¬¬"
                    num5(2) = e_new2(0).ToString
                    num5(3) = "¬¬"
                    num5(4) = slotValues(0).ToString
                    num5(5) = "¬¬"
                    num5(6) = num1(0).ToString
                    num5(7) = "¬¬"
                    num5(8) = num2(0).ToString
                    num5(9) = "¬¬"
                    num5(10) = num3(0).ToString
                    num5(11) = "¬¬"
                    num5(12) = e_new(1)
                    num5(13) = "¬¬"
                    num5(14) = e_new2(1).ToString
                    num5(15) = "¬¬"
                    num5(16) = slotValues(1).ToString
                    num5(17) = "¬¬"
                    num5(18) = num1(1).ToString
                    num5(19) = "¬¬"
                    num5(20) = num2(1).ToString
                    num5(21) = "¬¬"
                    num5(22) = num3(1).ToString
                    num5(23) = "¬¬"
                    num5(24) = e_new(2)
                    num5(25) = "¬¬"
                    num5(26) = e_new2(2).ToString
                    num5(27) = "¬¬"
                    num5(28) = slotValues(2).ToString
                    num5(29) = "¬¬"
                    num5(30) = num1(2).ToString
                    num5(31) = "¬¬"
                    num5(32) = num2(2).ToString
                    num5(33) = "¬¬"
                    num5(34) = num3(2).ToString
                    StockData.UnitTags(num4) = String.Concat(num5)
                    MsgBox("Stock Bought Successfully! Thank You !")
                    Me.CustomerNote.Content = String.Empty
                    Me.CustomerTel.Content = String.Empty
                    Me.KeyGengrateTime.Content = String.Empty
                    Me.KeyGenAgent.Content = String.Empty
                    QuantityUpDown.Text = "Mid Cap"
                    Me.lr4.Content = String.Empty
                    Me._itemCount = Me._itemCount + 1
                    Me.LoadRowDetails(1)
                    Me.ConfigureMaximum()
                    Me.QuantityUpDown.Value = 2
                    Me.DateLabel.IsEnabled = False
                ElseIf e_new(2) = String.Empty Then

                    ' This block repeats the slot 0 steps for the third slot, with its own name
                    ' and spinner value.
                    e_new(2) = "Acleda"
                    e_new2(2) = CLng(QuantityUpDown.Text)
                    slotValues(2) = CLng(QuantityUpDown.Text) * Me._lastPercent
                    num1(2) = Me.ComboBox3.SelectedItem
                    num2(2) = Me._lastPercent
                    num3(2) = Me._fee

                    StockData.PostTransaction(StockData.AccountCodes(0), "User_Amount", e_new2(2), String.Empty, "User_Name")
                    Dim num4 As Integer = 0
                    Dim num5(34) As String
                    num5(0) = e_new(0)
                    num5(1) = "¬¬"
                    num5(2) = e_new2(0).ToString
                    num5(3) = "¬¬"
                    num5(4) = slotValues(0).ToString
                    num5(5) = "¬¬"
                    num5(6) = num1(0).ToString
                    num5(7) = "¬¬"
                    num5(8) = num2(0).ToString
                    num5(9) = "¬¬"
                    num5(10) = num3(0).ToString
                    num5(11) = "¬¬"
                    num5(12) = e_new(1)
                    num5(13) = "¬¬"
                    num5(14) = e_new2(1).ToString
                    num5(15) = "¬¬"
                    num5(16) = slotValues(1).ToString
                    num5(17) = "¬¬"
                    num5(18) = num1(1).ToString
                    num5(19) = "¬¬"
                    num5(20) = num2(1).ToString
                    num5(21) = "¬¬"
                    num5(22) = num3(1).ToString
                    num5(23) = "¬¬"
                    num5(24) = e_new(2)
                    num5(25) = "¬¬"
                    num5(26) = e_new2(2).ToString
                    num5(27) = "¬¬"
                    num5(28) = slotValues(2).ToString
                    num5(29) = "¬¬"
                    num5(30) = num1(2).ToString
                    num5(31) = "¬¬"
                    num5(32) = num2(2).ToString
                    num5(33) = "¬¬"
                    num5(34) = num3(2).ToString
                    StockData.UnitTags(num4) = String.Concat(num5)
                    MsgBox("Stock Bought Successfully! Thank You !")
                    Me.CustomerNote.Content = String.Empty
                    Me.CustomerTel.Content = String.Empty
                    Me.KeyGengrateTime.Content = String.Empty
                    Me.KeyGenAgent.Content = String.Empty
                    QuantityUpDown.Text = "Acleda"
                    Me.lr4.Content = String.Empty
                    Me._itemCount = Me._itemCount + 1
                    Me.LoadRowDetails(1)
                    Me.ConfigureMaximum()
                    Me.QuantityUpDown.Value = 3
                    Me.DateLabel.IsEnabled = False
                End If
            Catch ex As Exception
                ErrorLogger.WriteErrorLog("Save -> " & ex.Message & " -> " & ex.ToString)
            End Try
        Finally

            ' Erase sets each array to Nothing. It runs in Finally, so it also happens when
            ' parsing failed.
            Erase textSplit
            Erase e_new
            Erase e_new2
            Erase slotValues
            Erase num1
            Erase num2
            Erase num3
        End Try
    End Sub

    ''' <summary>
    ''' Maps the first entry of four rating arrays to a fixed amount. Their average picks one of ten
    ''' tiers, from 25000 for 0–9 up to 10000000 for 90–100.
    ''' </summary>
    Private Function CalculateBonus() As Long
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)


        Dim [in] As Integer = 0
        Dim strArrayS As Long = 0

        Try
            ' The / operator yields a Double, and assigning it to an Integer rounds to the nearest
            ' value, with ties going to even. For example, 10+20+30+41 = 101, divided by 4 is
            ' 25.25, which rounds to 25 and lands in the 100000 tier.
            [in] = (StockData.IncomeRatings(0) + StockData.CreditRatings(0) + StockData.Agility(0) + StockData.ExpenseRatings(0)) / 4

            ' An average below 0 or above 100 matches no branch, so 0 is returned.
            If [in] >= 0 And [in] <= 9 Then
                strArrayS = 25000
            ElseIf [in] >= 10 And [in] <= 19 Then
                strArrayS = 40000
            ElseIf [in] >= 20 And [in] <= 29 Then
                strArrayS = 100000
            ElseIf [in] >= 30 And [in] <= 39 Then
                strArrayS = 250000
            ElseIf [in] >= 40 And [in] <= 49 Then
                strArrayS = 400000
            ElseIf [in] >= 50 And [in] <= 59 Then
                strArrayS = 1000000
            ElseIf [in] >= 60 And [in] <= 69 Then
                strArrayS = 2500000
            ElseIf [in] >= 70 And [in] <= 79 Then
                strArrayS = 4000000
            ElseIf [in] >= 80 And [in] <= 89 Then
                strArrayS = 5000000
            ElseIf [in] >= 90 And [in] <= 100 Then
                strArrayS = 10000000
            End If

            Return strArrayS
        Catch [if] As Exception
            ErrorLogger.WriteErrorLog("Save -> " + [if].Message + " -> " + [if].ToString)
            ' A failure also returns 0, so callers cannot tell it apart from an out-of-range
            ' average.
            Return 0
        Finally
            [in] = 0
        End Try
    End Function

    ''' <summary>
    ''' Refills the summary labels from slot 0 of StockData, stores the CalculateBonus amount in
    ''' _availableFunds, and sets the spinner bounds that the wheel handler respects.
    ''' </summary>
    Private Sub RefreshSummary()
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)


        Try
            Try
                ' Labels are cleared first, so if a later conversion throws, the remaining labels
                ' stay blank.
                Me.StatusLabel.Content = String.Empty
                Me.StockNameLabel.Content = String.Empty
                Me.RateLabel.Content = String.Empty
                Me.lr_Key.Content = String.Empty
                Me.NewsDateLabel.Content = String.Empty
                Me.AlertLabel.Content = String.Empty
                Me.CostLabel.Content = String.Empty

                ' StockNameLabel and TextBox1 are enabled in opposite ways: an active unit enables
                ' the text box, and an inactive one enables the label.
                If StockData.UnitIsActive(0) = True Then
                    Me.StatusLabel.Content = "KEY HAS BEEN STARTED"
                    Me.StockNameLabel.IsEnabled = False
                    Me.TextBox1.IsEnabled = True
                Else

                    If StockData.UnitIsActive(0) <> True Then
                        Me.StatusLabel.Content = "Enter Valid Key"
                        Me.StockNameLabel.IsEnabled = True
                        Me.TextBox1.IsEnabled = False
                    End If
                End If

                Me.StockNameLabel.Content = StockData.UnitSlot3(0) & " Days"
                Me.RateLabel.Content = ErrorLogger.FormatNumber(CLng(StockData.UnitSlot5(0)))
                Me.lr_Key.Content = StockData.UnitSlot4(0) & " Days"
                Me.NewsDateLabel.Content = ErrorLogger.FormatNumber(CLng(StockData.UnitSlot5(0)))
                ' The amount is kept in a field as well as shown, so other members can read it
                ' later.
                Me._availableFunds = Me.CalculateBonus()
                Me.AlertLabel.Content = ErrorLogger.FormatNumber(Me._availableFunds)
                ' Cost is quantity times UnitSlot5(0); for example, 3 units at 200 shows 600.
                ' Empty or non-numeric spinner text throws here, so the bounds below are left
                ' unset.
                Me.CostLabel.Content = ErrorLogger.FormatNumber(CLng(QuantityUpDown.Text) * StockData.UnitSlot5(0))
                ' Maximum comes from the same UnitSlot3(0) value shown as days above, and Minimum
                ' is fixed at 1.
                Me.QuantityUpDown.Maximum = CInt(StockData.UnitSlot3(0))
                Me.QuantityUpDown.Minimum = 1
            Catch [as] As Exception
                ErrorLogger.WriteErrorLog("Save -> " + [as].Message + " -> " + [as].ToString)
            End Try
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds StockSelector from StockData.AccountCodes, clearing it first so repeated calls do
    ''' not add duplicates.
    ''' </summary>
    Private Sub PopulateList()
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)


        Dim [in] As Integer = 0

        Try
            Try
                Me.StockSelector.Items.Clear()

                ' The loop starts at 1, so entry 0, the code that OnRecordClick posts against, is
                ' never listed. The upper bound GameState.MaxIndex is included, and empty codes
                ' are skipped.
                For [in] = 1 To GameState.MaxIndex
                    If StockData.AccountCodes([in]) <> String.Empty Then
                        Me.StockSelector.Items.Add(StockData.AccountCodes([in]))
                    End If
                Next
            Catch [as] As Exception
                ErrorLogger.WriteErrorLog("Save -> " + [as].Message + " -> " + [as].ToString)
            End Try
        Finally
            [in] = 0
        End Try
    End Sub

    ''' <summary>
    ''' On Loaded it fills the list and the summary before setting visibility, so the labels are
    ''' already filled when they appear.
    ''' </summary>
    Private Sub ResetLayout(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles Me.Loaded
        Me.PopulateList()
        Me.RefreshSummary()
        ' Several controls are set more than once, and the last assignment wins. ComboBox3 ends
        ' hidden; StockNameLabel, QuantityUpDown and StockSelector end visible; SubmitButton,
        ' SellButton, BuyButton, StatusLabel, RateLabel, lr_Key and TextBox1 end hidden.
        Me.QuantityUpDown.Visibility = Visibility.Visible
        Me.SellButton.Visibility = Visibility.Hidden
        Me.BuyButton.Visibility = Visibility.Hidden
        Me.ComboBox3.Visibility = Visibility.Visible
        Me.StockSelector.Visibility = Visibility.Visible
        Me.StatusLabel.Visibility = Visibility.Hidden
        Me.StockNameLabel.Visibility = Visibility.Hidden
        Me.SubmitButton.Visibility = Visibility.Hidden
        Me.SubmitButton.Visibility = Visibility.Hidden
        Me.TextBox1.Visibility = Visibility.Hidden
        Me.ComboBox3.Visibility = Visibility.Hidden
        Me.lr_Key.Visibility = Visibility.Hidden
        Me.StatusLabel.Visibility = Visibility.Hidden
        Me.RateLabel.Visibility = Visibility.Hidden
        Me.SubmitButton.Visibility = Visibility.Hidden
        Me.StockNameLabel.Visibility = Visibility.Visible
        Me.QuantityUpDown.Visibility = Visibility.Visible
    End Sub

End Class
