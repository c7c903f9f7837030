' Lets the user step four stake amounts, CostA to CostD, up and down with buttons, choose items
' for three slots, and set a few release options on this control. Each amount button changes its
' cost by a step size that depends on the tier the current value falls in, then writes the result
' to the matching up-down control. The slot selection handlers find the chosen item by name in the
' GameState item arrays and multiply the slot's cost by that item's factor. They store the result
' in AmountSlots and NameSlots and rebuild the net total in SetLabel64 as the sum of
' AmountSlots(0) through AmountSlots(3). Every handler first sets the thread's culture and UI
' culture from StringResources, so all number formatting and string conversion after that point
' uses this culture.
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Win32
Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Lowers CostA by a tier step chosen from its current value. For example, 60,000 falls in the
    ''' 50,001 to 100,000 tier and becomes 45,000. The handler only updates RawStakeOneUpDown; it
    ''' does not touch AmountSlots.
    ''' </summary>
    Private Sub DecreasePrimaryAmount(miss As Object, relid As RoutedEventArgs) Handles DecreasePrimaryAmountButton.Click
        ' Both cultures are set on the calling thread before any formatting, so the Text
        ' assignment below converts the number with this culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If CostA >= 0 And CostA <= 10000 Then
                ' In the lowest tier the result floors at zero. For example, 4,000 minus 5,000
                ' gives 0, while 7,000 gives 2,000. A negative CostA matches no branch and stays
                ' unchanged.
                If CostA - 5000 <= 0 Then
                    CostA = 0
                Else
                    CostA = CostA - 5000
                End If

            ElseIf CostA >= 10001 And CostA <= 50000 Then
                CostA = CostA - 10000
            ElseIf CostA >= 50001 And CostA <= 100000 Then
                CostA = CostA - 15000
            ElseIf CostA >= 100001 And CostA <= 200000 Then
                CostA = CostA - 20000
            ElseIf CostA >= 200001 And CostA <= 400000 Then
                CostA = CostA - 50000
            ElseIf CostA >= 400001 And CostA <= 700000 Then
                CostA = CostA - 65000
            ElseIf CostA >= 700001 And CostA <= 1000000 Then
                CostA = CostA - 80000
            ElseIf CostA >= 1000000 Then
                CostA = CostA - 100000
            End If

            ' Text gets the amount through implicit string conversion under the culture set above,
            ' and Value gets the number itself.
            RawStakeOneUpDown.Text = CostA
            RawStakeOneUpDown.Value = CostA

        Catch ex As Exception
            ' Any exception is written to the error log together with its full stack text, and the
            ' click is otherwise ignored.
            ErrorLogger.WriteErrorLog("Fehler in bkh: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Raises CostB by a step that depends on the current tier. Because the tier is judged before
    ''' the change, increase and decrease are not inverses: 10,000 goes up by 5,000 to 15,000, but
    ''' 15,000 then goes down by 10,000 to 5,000.
    ''' </summary>
    Private Sub IncreaseSecondaryAmount(miss As Object, relid As RoutedEventArgs) Handles IncreaseSecondaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If CostB >= 0 And CostB <= 10000 Then
                CostB = CostB + 5000
            ElseIf CostB >= 10001 And CostB <= 50000 Then
                CostB = CostB + 10000
            ElseIf CostB >= 50001 And CostB <= 100000 Then
                CostB = CostB + 15000
            ElseIf CostB >= 100001 And CostB <= 200000 Then
                CostB = CostB + 20000
            ElseIf CostB >= 200001 And CostB <= 400000 Then
                CostB = CostB + 50000
            ElseIf CostB >= 400001 And CostB <= 700000 Then
                CostB = CostB + 65000
            ElseIf CostB >= 700001 And CostB <= 1000000 Then
                CostB = CostB + 80000
            ElseIf CostB >= 1000001 Then
                ' The top tier caps at 10,000,000. For example, 9,950,000 plus 100,000 would be
                ' 10,050,000, so CostB is set to exactly 10,000,000. The lower tiers need no cap
                ' because they stay below 1,100,000.
                If CostB + 100000 >= 10000000 Then
                    CostB = 10000000
                Else
                    CostB = CostB + 100000
                End If
            End If
            RawStakeTwoUpDown.Text = CostB
            RawStakeTwoUpDown.Value = CostB

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bki: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same tier table and zero floor as DecreasePrimaryAmount, applied to CostB and
    ''' RawStakeTwoUpDown.
    ''' </summary>
    Private Sub DecreaseSecondaryAmount(miss As Object, relid As RoutedEventArgs) Handles DecreaseSecondaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If CostB >= 0 And CostB <= 10000 Then
                If CostB - 5000 <= 0 Then
                    CostB = 0
                Else
                    CostB = CostB - 5000
                End If

            ElseIf CostB >= 10001 And CostB <= 50000 Then
                CostB = CostB - 10000
            ElseIf CostB >= 50001 And CostB <= 100000 Then
                CostB = CostB - 15000
            ElseIf CostB >= 100001 And CostB <= 200000 Then
                CostB = CostB - 20000
            ElseIf CostB >= 200001 And CostB <= 400000 Then
                CostB = CostB - 50000
            ElseIf CostB >= 400001 And CostB <= 700000 Then
                CostB = CostB - 65000
            ElseIf CostB >= 700001 And CostB <= 1000000 Then
                CostB = CostB - 80000
            ElseIf CostB >= 1000000 Then
                CostB = CostB - 100000
            End If

            RawStakeTwoUpDown.Text = CostB
            RawStakeTwoUpDown.Value = CostB

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkj: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same tiered steps and 10,000,000 cap as IncreaseSecondaryAmount, applied to CostC
    ''' and RawStakeThreeUpDown.
    ''' </summary>
    Private Sub IncreaseTertiaryAmount(miss As Object, relid As RoutedEventArgs) Handles IncreaseTertiaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If CostC >= 0 And CostC <= 10000 Then
                CostC = CostC + 5000
            ElseIf CostC >= 10001 And CostC <= 50000 Then
                CostC = CostC + 10000
            ElseIf CostC >= 50001 And CostC <= 100000 Then
                CostC = CostC + 15000
            ElseIf CostC >= 100001 And CostC <= 200000 Then
                CostC = CostC + 20000
            ElseIf CostC >= 200001 And CostC <= 400000 Then
                CostC = CostC + 50000
            ElseIf CostC >= 400001 And CostC <= 700000 Then
                CostC = CostC + 65000
            ElseIf CostC >= 700001 And CostC <= 1000000 Then
                CostC = CostC + 80000
            ElseIf CostC >= 1000001 Then
                If CostC + 100000 >= 10000000 Then
                    CostC = 10000000
                Else
                    CostC = CostC + 100000
                End If
            End If

            RawStakeThreeUpDown.Text = CostC
            RawStakeThreeUpDown.Value = CostC

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkk: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same tier table and zero floor as the other decrease handlers, applied to CostC.
    ''' </summary>
    Private Sub DecreaseTertiaryAmount(miss As Object, relid As RoutedEventArgs) Handles DecreaseTertiaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If CostC >= 0 And CostC <= 10000 Then
                If CostC - 5000 <= 0 Then
                    CostC = 0
                Else
                    CostC = CostC - 5000
                End If
            ElseIf CostC >= 10001 And CostC <= 50000 Then
                CostC = CostC - 10000
            ElseIf CostC >= 50001 And CostC <= 100000 Then
                CostC = CostC - 15000
            ElseIf CostC >= 100001 And CostC <= 200000 Then
                CostC = CostC - 20000
            ElseIf CostC >= 200001 And CostC <= 400000 Then
                CostC = CostC - 50000
            ElseIf CostC >= 400001 And CostC <= 700000 Then
                CostC = CostC - 65000
            ElseIf CostC >= 700001 And CostC <= 1000000 Then
                CostC = CostC - 80000
            ElseIf CostC >= 1000000 Then
                CostC = CostC - 100000
            End If

            RawStakeThreeUpDown.Text = CostC
            RawStakeThreeUpDown.Value = CostC

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkl: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same tiered steps as the other increase handlers, applied to CostD and
    ''' RawStakeFourUpDown. Values from 0 to 10,000 go up by 5,000.
    ''' </summary>
    Private Sub IncreaseQuaternaryAmount(miss As Object, relid As RoutedEventArgs) Handles IncreaseQuaternaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If CostD >= 0 And CostD <= 10000 Then
                CostD = CostD + 5000
            ElseIf CostD >= 10001 And CostD <= 50000 Then
                CostD = CostD + 10000
            ElseIf CostD >= 50001 And CostD <= 100000 Then
                CostD = CostD + 15000
            ElseIf CostD >= 100001 And CostD <= 200000 Then
                CostD = CostD + 20000
            ElseIf CostD >= 200001 And CostD <= 400000 Then
                CostD = CostD + 50000
            ElseIf CostD >= 400001 And CostD <= 700000 Then
                CostD = CostD + 65000
            ElseIf CostD >= 700001 And CostD <= 1000000 Then
                CostD = CostD + 80000
            ElseIf CostD >= 1000001 Then
                ' Same cap as for CostB: any result that would reach 10,000,000 or more is set to
                ' 10,000,000.
                If CostD + 100000 >= 10000000 Then
                    CostD = 10000000
                Else
                    CostD = CostD + 100000
                End If
            End If

            RawStakeFourUpDown.Text = CostD
            RawStakeFourUpDown.Value = CostD

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkm: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same tier table as the other decrease handlers, applied to CostD. Values from 0 to
    ''' 5,000 become 0.
    ''' </summary>
    Private Sub DecreaseQuaternaryAmount(miss As Object, relid As RoutedEventArgs) Handles DecreaseQuaternaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If CostD >= 0 And CostD <= 10000 Then
                If CostD - 5000 <= 0 Then
                    CostD = 0
                Else
                    CostD = CostD - 5000
                End If
            ElseIf CostD >= 10001 And CostD <= 50000 Then
                CostD = CostD - 10000
            ElseIf CostD >= 50001 And CostD <= 100000 Then
                CostD = CostD - 15000
            ElseIf CostD >= 100001 And CostD <= 200000 Then
                CostD = CostD - 20000
            ElseIf CostD >= 200001 And CostD <= 400000 Then
                CostD = CostD - 50000
            ElseIf CostD >= 400001 And CostD <= 700000 Then
                CostD = CostD - 65000
            ElseIf CostD >= 700001 And CostD <= 1000000 Then
                CostD = CostD - 80000
            ElseIf CostD >= 1000000 Then
                CostD = CostD - 100000
            End If

            RawStakeFourUpDown.Text = CostD
            RawStakeFourUpDown.Value = CostD

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkn: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Records in GameState that the release mode is "single" and marks the mode as set. Only these
    ''' two shared fields change; no UI is updated here.
    ''' </summary>
    Private Sub MarkConfigurationSet(miss As Object, relid As RoutedEventArgs) Handles MarkConfigurationSetButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)


        Try
            GameState.ReleaseMode = "single"
            GameState.ReleaseModeSet = True

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bu_compl_c_User: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when DurationCheckBox is checked. A Nothing or False state leaves everything
    ''' unchanged, because the comparison with True is then not True.
    ''' </summary>
    Private Sub OnModeOneChecked(miss As Object, relid As RoutedEventArgs) Handles ModeOneRadioButton.Checked
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = "n"

                CoverImage14.Text = String.Empty
                ' The text is emptied first, so this assignment always changes it, even when it
                ' already held the same value.
                CoverImage14.Text = "NEW_FOLDER"
                ' The only difference from OnModeTwoChecked is the argument passed here: 5 instead
                ' of 6.
                UpdateBudget(5)
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkp: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors OnModeOneChecked but passes 6 to UpdateBudget. It also does nothing unless
    ''' DurationCheckBox is checked.
    ''' </summary>
    Private Sub OnModeTwoChecked(miss As Object, relid As RoutedEventArgs) Handles ModeTwoRadioButton.Checked
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = "n"

                CoverImage14.Text = String.Empty
                CoverImage14.Text = "NEW_FOLDER"
                UpdateBudget(6)
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkp: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets Budget to zero and clears the CoverImage14 selection and text. Unlike the other
    ''' handlers it has no Try block, so an exception here goes to the caller.
    ''' </summary>
    Private Sub ResetSelection(sender As Object, e As RoutedEventArgs) Handles ResetSelectionButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Budget = 0
        ' Setting SelectedIndex to -1 removes the selection. The Text is set to Nothing separately
        ' below, because clearing the selection alone need not blank the text.
        CoverImage14.SelectedIndex = -1

        ' Budget is zeroed before formatting, so the button shows the formatted zero under the
        ' culture set above.
        ActionButton21.Content = ErrorLogger.FormatNumber(Budget)
        CoverImage14.Text = Nothing
    End Sub
    Private Sub DecreaseTargetAmount(miss As Object, relid As RoutedEventArgs) Handles DecreaseTargetAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)


        Try
            ' Each click lowers BasePrice by a fixed 750,000, for example from 3,000,000 to
            ' 2,250,000, flooring at zero like the other decrease handlers.
            BasePrice = BasePrice - 750000
            If BasePrice < 0 Then BasePrice = 0

            ' The new BasePrice is shown on ActionButton122 through the same formatter used for
            ' the other amounts.
            ActionButton122.Content = ErrorLogger.FormatNumber(BasePrice)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkp: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens a file dialog in a folder under the application's base directory. If a file is picked,
    ''' its directory and full path are stored in GameState and its name is shown in CoverImage14.
    ''' There is no Try block, so dialog errors reach the caller.
    ''' </summary>
    Private Sub BrowseForFile(miss As Object, relid As RoutedEventArgs) Handles BrowseForFileButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)


        Dim startFolder As String
        Dim dialog = New OpenFileDialog()

        startFolder = AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203241119)

        dialog.Title = "Protokolldatei auswählen"
        ' The filter lists both extensions in one entry, separated by a semicolon, so the two file
        ' types appear together.
        dialog.Filter = "Alle Protokolle|*.prot; *.pdf"
        dialog.InitialDirectory = AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203241119)
        ' The dialog result is not checked. Instead, an empty FileName below is taken to mean that
        ' no file was chosen.
        dialog.ShowDialog()

        If dialog.FileName <> String.Empty Then
            ' The directory and the full path are stored separately, so later code can use either
            ' without parsing the path again.
            GameState.SelectedFileDirectory = Path.GetDirectoryName(dialog.FileName)
            GameState.SelectedFilePath = dialog.FileName

            ' SafeFileName holds only the file name without its folder, so CoverImage14 and Note
            ' get the bare name while GameState keeps the full path.
            CoverImage14.Text = dialog.SafeFileName
            Note = CoverImage14.Text
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds slot one from the item selected in ItemList2: its price label, unit label and
    ''' amount, the matching AmountSlots and NameSlots entries, and the net total.
    ''' </summary>
    Private Sub OnSlotOneSelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ItemList2.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)


        Dim counter As Integer = 0

        Try
            SetLabel31.Content = String.Empty
            UnitLabel1.Content = String.Empty
            SetLabel35.Content = String.Empty
            ' The total is blanked here and rebuilt after the loop from all four AmountSlots
            ' entries, so AmountSlots must hold at least four elements. This slot is reset too,
            ' so when no item matches it adds nothing to the total.
            SetLabel64.Content = String.Empty
            AmountSlots(0) = 0
            NameSlots(0) = String.Empty


            ' Indices 0 to 100 are read, so ItemNames, ItemKinds, ItemPrices and ItemFactors must
            ' each hold at least 101 entries. Otherwise the index error is caught below, and the
            ' slot stays cleared with a blank total.
            For counter = 0 To 100 Step 1
                ' Empty names are never matched. With no selection, CStr(Nothing) gives an empty
                ' string, so nothing matches and the slot stays at zero. If names repeat, the
                ' first match wins because of Exit For.
                If GameState.ItemNames(counter) <> String.Empty And GameState.ItemNames(counter) = CStr(ItemList2.SelectedItem) Then
                    ' Items whose kind equals the first entry of StockData.AccountCodes are priced
                    ' per piece with no factor, so they add zero to the total.
                    If GameState.ItemKinds(counter) = StockData.AccountCodes(0) Then
                        SetLabel31.Content = GameState.ItemPrices(counter) & "€"
                        UnitLabel1.Content = GameState.UnitPrefix & "/Stk"
                        SetLabel35.Content = ErrorLogger.FormatNumber(0L)
                        AmountSlots(0) = 0
                        NameSlots(0) = GameState.ItemNames(counter)
                        Exit For
                    Else
                        SetLabel31.Content = GameState.ItemPrices(counter) & "€"
                        UnitLabel1.Content = GameState.UnitPrefix & GameState.ItemFactors(counter) & "/Stk"
                        SetLabel35.Content = ErrorLogger.FormatNumber(CLng(CostA * GameState.ItemFactors(counter)))
                        ' The slot amount is CostA times the item factor, converted with CLng,
                        ' which rounds to the nearest whole number. For example, a CostA of 15,000
                        ' and a factor of 2 give 30,000.
                        AmountSlots(0) = CLng(CostA * GameState.ItemFactors(counter))
                        NameSlots(0) = GameState.ItemNames(counter)
                        Exit For
                    End If
                End If
            Next

            'Ergebnis Total - Netto
            SetLabel64.Content = ErrorLogger.FormatNumber(AmountSlots(0) + AmountSlots(1) + AmountSlots(2) + AmountSlots(3))

        Catch ex As Exception
            ' On an error the labels keep the blanks set above, and AmountSlots(0) keeps zero,
            ' unless a match had already been written.
            ErrorLogger.WriteErrorLog("Fehler in bkp: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        Finally
            counter = 0
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as OnSlotOneSelectionChanged, but for slot index 1: it reads SlotCanvas16's
    ''' selection and multiplies by CostB.
    ''' </summary>
    Private Sub OnSlotTwoSelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles SlotCanvas16.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)


        Dim counter As Integer = 0

        Try
            SetLabel40.Content = String.Empty
            SetLabel42.Content = String.Empty
            SetLabel44.Content = String.Empty
            ' Blanked like slot one's total and rebuilt from all four AmountSlots entries
            ' after the loop; this slot is reset like slot one's.
            SetLabel64.Content = String.Empty
            AmountSlots(1) = 0
            NameSlots(1) = String.Empty


            For counter = 0 To 100 Step 1
                ' The same matching rule as slot one applies: the first non-empty name equal to
                ' the selection is used.
                If GameState.ItemNames(counter) <> String.Empty And GameState.ItemNames(counter) = CStr(SlotCanvas16.SelectedItem) Then
                    If GameState.ItemKinds(counter) = StockData.AccountCodes(0) Then
                        SetLabel40.Content = GameState.ItemPrices(counter) & "€"
                        SetLabel42.Content = GameState.UnitPrefix & "/Stk"
                        SetLabel44.Content = ErrorLogger.FormatNumber(0L)
                        AmountSlots(1) = 0
                        NameSlots(1) = GameState.ItemNames(counter)
                        Exit For
                    Else
                        SetLabel40.Content = GameState.ItemPrices(counter) & "€"
                        SetLabel42.Content = GameState.UnitPrefix & GameState.ItemFactors(counter) & "/Stk"
                        SetLabel44.Content = ErrorLogger.FormatNumber(CLng(CostB * GameState.ItemFactors(counter)))
                        ' For example, a CostB of 20,000 and a factor of 1.5 give 30,000, which is
                        ' stored as slot 1's amount and added into the total.
                        AmountSlots(1) = CLng(CostB * GameState.ItemFactors(counter))
                        NameSlots(1) = GameState.ItemNames(counter)
                        Exit For
                    End If
                End If
            Next

            'Ergebnis Total - Netto
            SetLabel64.Content = ErrorLogger.FormatNumber(AmountSlots(0) + AmountSlots(1) + AmountSlots(2) + AmountSlots(3))

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkp: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        Finally
            counter = 0
        End Try


    End Sub
    ''' <summary>
    ''' Same steps as OnSlotOneSelectionChanged, but for slot index 2: it reads SlotCanvas23's
    ''' selection and multiplies by CostC.
    ''' </summary>
    Private Sub OnSlotThreeSelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles SlotCanvas23.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)


        Dim counter As Integer = 0

        Try
            SetLabel49.Content = String.Empty
            SetLabel51.Content = String.Empty
            SetLabel53.Content = String.Empty
            ' Blanked like slot one's total and rebuilt from all four AmountSlots entries
            ' after the loop; this slot is reset like slot one's.
            SetLabel64.Content = String.Empty
            AmountSlots(2) = 0
            NameSlots(2) = String.Empty


            For counter = 0 To 100 Step 1
                ' The loop bound of 100 requires the same 101-entry GameState arrays as slot one.
                ' A shorter array ends in the logged error with a blank total.
                If GameState.ItemNames(counter) <> String.Empty And GameState.ItemNames(counter) = CStr(SlotCanvas23.SelectedItem) Then
                    If GameState.ItemKinds(counter) = StockData.AccountCodes(0) Then
                        SetLabel49.Content = GameState.ItemPrices(counter) & "€"
                        SetLabel51.Content = GameState.UnitPrefix & "/Stk"
                        SetLabel53.Content = ErrorLogger.FormatNumber(0L)
                        AmountSlots(2) = 0
                        NameSlots(2) = GameState.ItemNames(counter)
                        Exit For
                    Else
                        SetLabel49.Content = GameState.ItemPrices(counter) & "€"
                        SetLabel51.Content = GameState.UnitPrefix & GameState.ItemFactors(counter) & "/Stk"
                        SetLabel53.Content = ErrorLogger.FormatNumber(CLng(CostC * GameState.ItemFactors(counter)))
                        ' CostC is read when the selection changes. Later changes from the CostC
                        ' buttons do not update this stored amount until the selection changes
                        ' again.
                        AmountSlots(2) = CLng(CostC * GameState.ItemFactors(counter))
                        NameSlots(2) = GameState.ItemNames(counter)
                        Exit For
                    End If
                End If
            Next

            'Ergebnis Total - Netto
            SetLabel64.Content = ErrorLogger.FormatNumber(AmountSlots(0) + AmountSlots(1) + AmountSlots(2) + AmountSlots(3))

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Fehler in bkp: " & ex.Message & vbNewLine & vbNewLine & ex.ToString)
        Finally
            counter = 0
        End Try

    End Sub
End Class
