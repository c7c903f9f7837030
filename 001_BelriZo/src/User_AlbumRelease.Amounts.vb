Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    Private Sub ApplySelectedItems(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ApplySelectedItemsButton.Click
        ' Both the formatting culture and the UI culture are set on the current thread before any
        ' conversion, because the implicit number-to-string assignments and the culture-aware CLng
        ' calls below depend on them.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))

        Dim i As Integer = 0
        ' j is the stat read with index 0 from StockData, and it only serves to choose the
        ' percentage discount fckey below.
        Dim j As Integer = StockData.GetStatValue(0, StringResources.GetString(1203324663))
        Dim fckey As Int32 = 0
        Dim ttbp As Integer = 0 'Total Base Price'
        Dim dt As Integer = 0
        Dim dtpc As Double = 0 'Decreased Total Price Cent'
        Dim dtp As Double = 0 'Decrased Total Price'

        Try
            ' Integer brackets with no gaps between them, e.g. j = 45 gives fckey 5, j = 70 gives
            ' 10 and j = 95 gives 18; a negative j matches no branch and leaves fckey at 0, which
            ' means no discount.
            If j >= 0 And j <= 30 Then
                fckey = 0
            ElseIf j >= 31 And j <= 50 Then
                fckey = 5
            ElseIf j >= 51 And j <= 70 Then
                fckey = 10
            ElseIf j >= 71 And j <= 90 Then
                fckey = 15
            ElseIf j >= 91 Then
                fckey = 18
            End If

            ' For each item in cbx_fes, indices 0 to 10 of temp_ArtistName are scanned, and a
            ' match claims the first slot of _assignedNames that is still empty. Exit For only
            ' leaves the slot loop, so an item found at two indices claims two slots. When all
            ' eleven slots are taken, the name is still moved to cbx_selfes but gets no stored
            ' amount.
            For k = 0 To cbx_fes.Items.Count - 1
                For i = 0 To 10
                    ' Is compares object references, so an entry only matches when it is the same
                    ' string instance as the combo item, not merely the same text.
                    If GameState.temp_ArtistName(i) Is cbx_fes.Items(k) Then
                        For l = 0 To 10
                            ' In VB a Nothing string compares equal to "", so slots never assigned
                            ' also count as free.
                            If _assignedNames(l) = "" Then
                                _assignedNames(l) = GameState.temp_ArtistName(i)
                                ' ttbp is the rounded mean of four GameState arrays at index
                                ' IntValueThree, e.g. 10, 10, 10 and 11 give 41 / 4 = 10.25,
                                ' stored as 10. For any other IntValueThree value ttbp keeps what
                                ' it held, which is 0 on the first match or the previous name's
                                ' value after that.
                                If ResourceKeys.IntValueThree = 1 Then
                                    ttbp = Math.Round((GameState.PMdata(ResourceKeys.IntValueThree) + GameState.UOPMdata(ResourceKeys.IntValueThree) + GameState.ADMSOdata(ResourceKeys.IntValueThree) + GameState.ADMoSOdata(ResourceKeys.IntValueThree)) / 4)
                                ElseIf ResourceKeys.IntValueThree = 2 Then
                                    ttbp = Math.Round((GameState.TVdata(ResourceKeys.IntValueThree) + GameState.OTdata(ResourceKeys.IntValueThree) + GameState.RTVdata(ResourceKeys.IntValueThree) + GameState.ITVdata(ResourceKeys.IntValueThree)) / 4)
                                End If
                                ' Worked trace with 12 songs, 2 featured songs, ttbp 40 and fckey
                                ' 5: dt = 10, dtpc = 0.4, dtp = 12 - 4 = 8, plus 25 percent gives
                                ' 10, minus 5 percent gives 9.5, and the ceiling makes the stored
                                ' amount 10.
                                dt = GameState.temp_NoofSongs(i) - GameState.temp_NoofFeatSongs(i)
                                ' The / operator in VB is floating-point division, so an Integer
                                ' ttbp of 40 yields 0.4 rather than 0.
                                dtpc = ttbp / 100
                                dtp = GameState.temp_NoofSongs(i) - (dtpc * dt)
                                ' The ceiling rounds any fraction up, e.g. dtp 7 becomes 8.75 and
                                ' then 9.
                                dtp = Math.Ceiling(dtp + ((dtp * 25) / 100)) '25 per cent increment'
                                If fckey = 0 Then
                                Else
                                    ' With the largest key, 18, an amount of 10 becomes 10 - 1.8 =
                                    ' 8.2, which the ceiling lifts to 9.
                                    dtp = Math.Ceiling(dtp - ((dtp * fckey) / 100)) 'Discount based on completed date'
                                End If
                                ' The amount goes into the same index l as the name, which keeps
                                ' the two arrays paired for ShowSelectedItemPrice.
                                _assignedAmounts(l) = Math.Round(dtp)
                                Exit For
                            End If
                        Next
                    End If
                Next
            Next

            ' The items are only moved after every name has been priced. If pricing throws, the
            ' catch logs the error and the items stay in cbx_fes, and a later click prices them
            ' again.
            For g = 0 To cbx_fes.Items.Count - 1
                cbx_selfes.Items.Add(cbx_fes.Items(g))
            Next
            cbx_fes.Items.Clear()
        Catch ex As Exception
            ' The exception is logged with its message and full text and then swallowed, so the
            ' user sees no error.
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
            i = 0
            j = 0
            fckey = 0
            ttbp = 0
            dt = 0
            dtpc = 0
            dtp = 0
        End Try
    End Sub

    Private Sub ShowSelectedItemPrice(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbx_selfes.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))

        Dim k = 0
        Try
            ' The label is cleared first, so a cleared selection (index -1) or a name without a
            ' slot leaves it blank instead of showing the previous price.
            lbl_fesprice.Content = String.Empty
            If cbx_selfes.SelectedIndex <> -1 Then
                For k = 0 To 10
                    ' The same reference match as in ApplySelectedItems finds the slot, and the
                    ' first slot holding this item supplies the amount, followed by a resource
                    ' suffix.
                    If _assignedNames(k) Is cbx_selfes.SelectedItem Then
                        lbl_fesprice.Content = _assignedAmounts(k) & StringResources.GetString(1203361971)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
            k = 0
        End Try
    End Sub

    Private Sub IncreaseQuantity(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles IncreaseQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))

        Try
            ' _pendingLevel goes up by one and stops at 40, e.g. 39 becomes 40 and 40 stays 40. A
            ' value outside 0 to 40, such as one typed into the box, is left as it is, though it
            ' is still written back to the box.
            If _pendingLevel >= 0 And _pendingLevel <= 40 Then
                If _pendingLevel = 40 Then
                    _pendingLevel = 40
                Else
                    _pendingLevel = _pendingLevel + 1
                End If
            End If
            ' The number is converted to text under the culture set above.
            txtbox_totaldays.Text = _pendingLevel
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203305792) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
        End Try
    End Sub

    Private Sub DecreaseQuantity(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles DecreaseQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))

        Try
            ' _pendingLevel goes down by one and stops at 0, and a negative value is left
            ' unchanged.
            If _pendingLevel >= 0 Then
                If _pendingLevel = 0 Then
                    _pendingLevel = 0
                Else
                    _pendingLevel = _pendingLevel - 1
                End If
            End If
            txtbox_totaldays.Text = _pendingLevel
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203305834) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
        End Try
    End Sub

    Private Sub ParseQuantityText(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles txtbox_totaldays.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        ' An emptied box is refilled from a resource string and the counter is reset to 0, so the
        ' box never stays blank after a key press.
        If txtbox_totaldays.Text = String.Empty Then
            txtbox_totaldays.Text = StringResources.GetString(1203363732)
            _pendingLevel = 0
        Else
            Try
                ' CLng throws InvalidCastException on non-numeric text and OverflowException on
                ' out-of-range text. Both are swallowed, so _pendingLevel keeps its last good
                ' value. KeyDown is raised before the typed character reaches Text, so this parse
                ' reads the text as it was before the key.
                _pendingLevel = CLng(txtbox_totaldays.Text)
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    Private Sub FilterDigitsInput(ByVal sender As System.Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txtbox_totaldays.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        ' While the box is empty any first character is accepted. After that, only the first
        ' character of the composed text is checked.
        If txtbox_totaldays.Text = String.Empty Then
        Else
            Dim Text As Char = e.Text.ToCharArray().First()
            ' Setting Handled rejects the input. Char.IsNumber also accepts Unicode numerals
            ' outside 0 to 9, which CLng may then reject, and that failure is swallowed by the
            ' parse handlers.
            e.Handled = Not (Char.IsNumber(Text) OrElse Char.IsControl(Text))
        End If
    End Sub

    Private Sub OnPriceKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles txtbox_deadline.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        ' An empty box is seeded with the floor amount, the ceiling of 1500000 times the percent
        ' over 100, e.g. percent 12 gives 180000 and percent 2.5 gives 37500. A percent of 0 or
        ' less, or an IntValueThree other than 1 or 2, leaves the box empty and BaseReward
        ' unchanged.
        If txtbox_deadline.Text = String.Empty Then
            If ResourceKeys.IntValueThree = 1 Then 'Day Wise'
                If GameState.DayWisePercent(_selectedIndex) > 0 Then
                    txtbox_deadline.Text = Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100)
                    ' The text just written is converted back implicitly, so BaseReward and the
                    ' box hold the same number. None of the KeyDown handlers refresh lbtotalprice;
                    ' only the step buttons do.
                    BaseReward = txtbox_deadline.Text
                    lbFront.Visibility = Windows.Visibility.Visible
                    lbPound.Visibility = Windows.Visibility.Visible
                End If
            ElseIf ResourceKeys.IntValueThree = 2 Then 'Release Wise'
                If GameState.ReleaseWisePercent(_selectedIndex) > 0 Then
                    txtbox_deadline.Text = Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100)
                    BaseReward = txtbox_deadline.Text
                    lbFront.Visibility = Windows.Visibility.Visible
                    lbPound.Visibility = Windows.Visibility.Visible
                End If
            End If
        Else
            Try
                ' Invalid or oversized text leaves BaseReward at its previous value.
                BaseReward = CLng(txtbox_deadline.Text)
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    Private Sub IncreasePrimaryAmount(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles IncreasePrimaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        Try
            ' Step sizes grow with the amount: 0 becomes 5000, 45000 becomes 55000, 190000 becomes
            ' 210000 and 680000 becomes 745000. Exactly 1000000 satisfies two conditions, and the
            ' earlier 80000 bracket wins, giving 1080000. A negative value matches no bracket.
            If BaseReward >= 0 And BaseReward <= 10000 Then
                BaseReward += 5000
            ElseIf BaseReward >= 10001 And BaseReward <= 50000 Then
                BaseReward += 10000
            ElseIf BaseReward >= 50001 And BaseReward <= 100000 Then
                BaseReward += 15000
            ElseIf BaseReward >= 100001 And BaseReward <= 200000 Then
                BaseReward += 20000
            ElseIf BaseReward >= 200001 And BaseReward <= 400000 Then
                BaseReward += 50000
            ElseIf BaseReward >= 400001 And BaseReward <= 700000 Then
                BaseReward += 65000
            ElseIf BaseReward >= 700001 And BaseReward <= 1000000 Then
                BaseReward += 80000
            ElseIf BaseReward >= 1000000 Then
                'Max Deal Price 15 Lakhs for Per Release
                If BaseReward + 100000 >= 1500000 Then
                    BaseReward = 1500000
                Else
                    BaseReward += 100000
                End If
            End If
            'Adding Last Line if Cursor Move Excessively Up or Down'
            If ResourceKeys.IntValueThree = 1 Then 'Day Wise'
                If GameState.DayWisePercent(_selectedIndex) > 0 Then
                    If BaseReward < Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100) Then
                        BaseReward = Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100)
                        lbFront.Visibility = Windows.Visibility.Visible
                        lbPound.Visibility = Windows.Visibility.Visible
                    End If
                End If
            ElseIf ResourceKeys.IntValueThree = 2 Then 'Release Wise'
                If GameState.ReleaseWisePercent(_selectedIndex) > 0 Then
                    If BaseReward < Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100) Then
                        BaseReward = Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100)
                        lbFront.Visibility = Windows.Visibility.Visible
                        lbPound.Visibility = Windows.Visibility.Visible
                    End If
                End If
            End If
            ' The box and the total label are refreshed from the fields, so the box, BaseReward
            ' and lbtotalprice agree after every click.
            txtbox_deadline.Text = BaseReward
            lbtotalprice.Content = ErrorLogger.FormatNumber(BaseReward + PrizeTotal + BonusReward)
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203305758) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
        End Try
    End Sub

    Private Sub DecreasePrimaryAmount(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles DecreasePrimaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        Try
            ' In the lowest bracket the result stops at 0, e.g. 8000 becomes 3000 and 4000 becomes
            ' 0; 10001 becomes 1.
            If BaseReward >= 0 And BaseReward <= 10000 Then
                If BaseReward - 5000 <= 0 Then
                    BaseReward = 0
                Else
                    BaseReward -= 5000
                End If
            ElseIf BaseReward >= 10001 And BaseReward <= 50000 Then
                BaseReward -= 10000
            ElseIf BaseReward >= 50001 And BaseReward <= 100000 Then
                BaseReward -= 15000
            ElseIf BaseReward >= 100001 And BaseReward <= 200000 Then
                BaseReward -= 20000
            ElseIf BaseReward >= 200001 And BaseReward <= 400000 Then
                BaseReward -= 50000
            ElseIf BaseReward >= 400001 And BaseReward <= 700000 Then
                BaseReward -= 65000
            ElseIf BaseReward >= 700001 And BaseReward <= 1000000 Then
                BaseReward -= 80000
            ElseIf BaseReward >= 1000000 Then
                BaseReward -= 100000
            End If
            'Adding Last Line if Cursor Move Excessively Up or Down'
            If ResourceKeys.IntValueThree = 1 Then 'Day Wise'
                If GameState.DayWisePercent(_selectedIndex) > 0 Then
                    If BaseReward < Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100) Then
                        BaseReward = Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100)
                        lbFront.Visibility = Windows.Visibility.Visible
                        lbPound.Visibility = Windows.Visibility.Visible
                    End If
                End If
            ElseIf ResourceKeys.IntValueThree = 2 Then 'Release Wise'
                If GameState.ReleaseWisePercent(_selectedIndex) > 0 Then
                    If BaseReward < Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100) Then
                        BaseReward = Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100)
                        lbFront.Visibility = Windows.Visibility.Visible
                        lbPound.Visibility = Windows.Visibility.Visible
                    End If
                End If
            End If
            txtbox_deadline.Text = BaseReward
            lbtotalprice.Content = ErrorLogger.FormatNumber(BaseReward + PrizeTotal + BonusReward)
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203306176) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
        End Try
    End Sub

    Private Sub OnSecondaryKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles txtbox_performer2RoyaltyPrice.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        ' The same seeding as for BaseReward, but on a base of 800000, e.g. percent 12 gives
        ' 96000.
        If txtbox_performer2RoyaltyPrice.Text = String.Empty Then
            If ResourceKeys.IntValueThree = 1 Then 'Day Wise'
                If GameState.DayWisePercent(_selectedIndex) > 0 Then
                    txtbox_performer2RoyaltyPrice.Text = Math.Ceiling((800000 * GameState.DayWisePercent(_selectedIndex)) / 100)
                    BonusReward = txtbox_performer2RoyaltyPrice.Text
                    lbFront.Visibility = Windows.Visibility.Visible
                    lbPound.Visibility = Windows.Visibility.Visible
                End If
            ElseIf ResourceKeys.IntValueThree = 2 Then 'Release Wise'
                If GameState.ReleaseWisePercent(_selectedIndex) > 0 Then
                    txtbox_performer2RoyaltyPrice.Text = Math.Ceiling((800000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100)
                    BonusReward = txtbox_performer2RoyaltyPrice.Text
                    lbFront.Visibility = Windows.Visibility.Visible
                    lbPound.Visibility = Windows.Visibility.Visible
                End If
            End If
        Else
            Try
                ' Invalid or oversized text leaves BonusReward unchanged.
                BonusReward = CLng(txtbox_performer2RoyaltyPrice.Text)
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    Private Sub IncreaseSecondaryAmount(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles IncreaseSecondaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        'Update Performer2 Royalty price +5000'
        Try
            ' These brackets differ from BaseReward above 400000: 400001 to 600000 steps by 65000,
            ' 600001 to 700000 by 80000, e.g. 650000 becomes 730000.
            If BonusReward >= 0 And BonusReward <= 10000 Then
                BonusReward += 5000
            ElseIf BonusReward >= 10001 And BonusReward <= 50000 Then
                BonusReward += 10000
            ElseIf BonusReward >= 50001 And BonusReward <= 100000 Then
                BonusReward += 15000
            ElseIf BonusReward >= 100001 And BonusReward <= 200000 Then
                BonusReward += 20000
            ElseIf BonusReward >= 200001 And BonusReward <= 400000 Then
                BonusReward += 50000
            ElseIf BonusReward >= 400001 And BonusReward <= 600000 Then
                BonusReward += 65000
            ElseIf BonusReward >= 600001 And BonusReward <= 700000 Then
                BonusReward += 80000
            ElseIf BonusReward >= 700001 Then
                'Max Deal Price 8 Lakhs for Per Release'
                If BonusReward + 100000 >= 800000 Then
                    BonusReward = 800000
                Else
                    BonusReward += 100000
                End If
            End If
            'Adding Last Line if Cursor Move Excessively Up or Down'
            If ResourceKeys.IntValueThree = 1 Then 'Day Wise'
                If GameState.DayWisePercent(_selectedIndex) > 0 Then
                    If BonusReward < Math.Ceiling((800000 * GameState.DayWisePercent(_selectedIndex)) / 100) Then
                        BonusReward = Math.Ceiling((800000 * GameState.DayWisePercent(_selectedIndex)) / 100)
                    End If
                End If
            ElseIf ResourceKeys.IntValueThree = 2 Then 'Release Wise'
                If GameState.ReleaseWisePercent(_selectedIndex) > 0 Then
                    If BonusReward < Math.Ceiling((800000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100) Then
                        BonusReward = Math.Ceiling((800000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100)
                    End If
                End If
            End If
            txtbox_performer2RoyaltyPrice.Text = BonusReward
            lbtotalprice.Content = ErrorLogger.FormatNumber(BaseReward + PrizeTotal + BonusReward)
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203306228) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
        End Try
    End Sub

    Private Sub DecreaseSecondaryAmount(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles DecreaseSecondaryAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        'Update Performer2 Royalty price -5000'
        Try
            ' Mirror of the increase brackets with a lower stop at 0, e.g. 750000 becomes 650000
            ' and 3000 becomes 0.
            If BonusReward >= 0 And BonusReward <= 10000 Then
                If BonusReward - 5000 <= 0 Then
                    BonusReward = 0
                Else
                    BonusReward -= 5000
                End If
            ElseIf BonusReward >= 10001 And BonusReward <= 50000 Then
                BonusReward -= 10000
            ElseIf BonusReward >= 50001 And BonusReward <= 100000 Then
                BonusReward -= 15000
            ElseIf BonusReward >= 100001 And BonusReward <= 200000 Then
                BonusReward -= 20000
            ElseIf BonusReward >= 200001 And BonusReward <= 400000 Then
                BonusReward -= 50000
            ElseIf BonusReward >= 400001 And BonusReward <= 600000 Then
                BonusReward -= 65000
            ElseIf BonusReward >= 600001 And BonusReward <= 700000 Then
                BonusReward -= 80000
            ElseIf BonusReward >= 700001 Then
                BonusReward -= 100000
            End If
            'Adding Last Line if Cursor Move Excessively Up or Down'
            If ResourceKeys.IntValueThree = 1 Then 'Day Wise'
                If GameState.DayWisePercent(_selectedIndex) > 0 Then
                    If BonusReward < Math.Ceiling((800000 * GameState.DayWisePercent(_selectedIndex)) / 100) Then
                        BonusReward = Math.Ceiling((800000 * GameState.DayWisePercent(_selectedIndex)) / 100)
                    End If
                End If
            ElseIf ResourceKeys.IntValueThree = 2 Then 'Release Wise'
                If GameState.ReleaseWisePercent(_selectedIndex) > 0 Then
                    If BonusReward < Math.Ceiling((800000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100) Then
                        BonusReward = Math.Ceiling((800000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100)
                    End If
                End If
            End If
            txtbox_performer2RoyaltyPrice.Text = BonusReward
            lbtotalprice.Content = ErrorLogger.FormatNumber(BaseReward + PrizeTotal + BonusReward)
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203306130) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
        End Try
    End Sub

    Private Sub OnBonusKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles txtbox_mixingMasteringPrice.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        ' Seeding uses the 1500000 base, although IncreaseBonusAmount caps PrizeTotal at 750000.
        ' This CLng is outside the Try, but it reads text that was just written from a number.
        If txtbox_mixingMasteringPrice.Text = String.Empty Then
            If ResourceKeys.IntValueThree = 1 Then 'Day Wise'
                If GameState.DayWisePercent(_selectedIndex) > 0 Then
                    txtbox_mixingMasteringPrice.Text = Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100)
                    PrizeTotal = CLng(txtbox_mixingMasteringPrice.Text)
                End If
            ElseIf ResourceKeys.IntValueThree = 2 Then 'Release Wise'
                If GameState.ReleaseWisePercent(_selectedIndex) > 0 Then
                    txtbox_mixingMasteringPrice.Text = Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100)
                    PrizeTotal = CLng(txtbox_mixingMasteringPrice.Text)
                End If
            End If
        Else
            Try
                ' Invalid or oversized text leaves PrizeTotal unchanged.
                PrizeTotal = CLng(txtbox_mixingMasteringPrice.Text)
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    Private Sub IncreaseBonusAmount(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles IncreaseBonusAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        'Update Mixing And MAstering Royalty price +5000'
        Try
            ' Brackets above 400000 are narrower than for the other amounts: 400001 to 500000
            ' steps by 65000 and 500001 to 600000 by 80000, e.g. 480000 becomes 545000.
            If PrizeTotal >= 0 And PrizeTotal <= 10000 Then
                PrizeTotal += 5000
            ElseIf PrizeTotal >= 10001 And PrizeTotal <= 50000 Then
                PrizeTotal += 10000
            ElseIf PrizeTotal >= 50001 And PrizeTotal <= 100000 Then
                PrizeTotal += 15000
            ElseIf PrizeTotal >= 100001 And PrizeTotal <= 200000 Then
                PrizeTotal += 20000
            ElseIf PrizeTotal >= 200001 And PrizeTotal <= 400000 Then
                PrizeTotal += 50000
            ElseIf PrizeTotal >= 400001 And PrizeTotal <= 500000 Then
                PrizeTotal += 65000
            ElseIf PrizeTotal >= 500001 And PrizeTotal <= 600000 Then
                PrizeTotal += 80000
            ElseIf PrizeTotal >= 600001 Then
                'Max Deal Price 7.5 Lakhs for Per Release'
                If PrizeTotal + 100000 >= 750000 Then
                    PrizeTotal = 750000
                Else
                    PrizeTotal += 100000
                End If
            End If
            'Adding Last Line if Cursor Move Excessively Up or Down'
            If ResourceKeys.IntValueThree = 1 Then 'Day Wise'
                If GameState.DayWisePercent(_selectedIndex) > 0 Then
                    If PrizeTotal < Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100) Then
                        PrizeTotal = Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100)
                    End If
                End If
            ElseIf ResourceKeys.IntValueThree = 2 Then 'Release Wise'
                If GameState.ReleaseWisePercent(_selectedIndex) > 0 Then
                    If PrizeTotal < Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100) Then
                        PrizeTotal = Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100)
                    End If
                End If
            End If
            txtbox_mixingMasteringPrice.Text = PrizeTotal
            lbtotalprice.Content = ErrorLogger.FormatNumber(BaseReward + PrizeTotal + BonusReward)
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203306048) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
        End Try
    End Sub

    Private Sub DecreaseBonusAmount(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles DecreaseBonusAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        'Update Mixing And Mastering Royalty price -5000'
        Try
            ' The decrease brackets are not the mirror of the increase ones: 400001 to 600000
            ' drops by 65000 and 600001 to 1000000 by 80000. So 700000 becomes 620000, while
            ' 550000 becomes 485000, and stepping up from 485000 returns to 550000.
            If PrizeTotal >= 0 And PrizeTotal <= 10000 Then
                If PrizeTotal - 5000 <= 0 Then
                    PrizeTotal = 0
                Else
                    PrizeTotal -= 5000
                End If
            ElseIf PrizeTotal >= 10001 And PrizeTotal <= 50000 Then
                PrizeTotal -= 10000
            ElseIf PrizeTotal >= 50001 And PrizeTotal <= 100000 Then
                PrizeTotal -= 15000
            ElseIf PrizeTotal >= 100001 And PrizeTotal <= 200000 Then
                PrizeTotal -= 20000
            ElseIf PrizeTotal >= 200001 And PrizeTotal <= 400000 Then
                PrizeTotal -= 50000
            ElseIf PrizeTotal >= 400001 And PrizeTotal <= 600000 Then
                PrizeTotal -= 65000
            ElseIf PrizeTotal >= 600001 And PrizeTotal <= 1000000 Then
                PrizeTotal -= 80000
            ElseIf PrizeTotal >= 1000001 Then
                PrizeTotal -= 100000
            End If
            'Adding Last Line if Cursor Move Excessively Up or Down'
            If ResourceKeys.IntValueThree = 1 Then 'Day Wise'
                If GameState.DayWisePercent(_selectedIndex) > 0 Then
                    If PrizeTotal < Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100) Then
                        PrizeTotal = Math.Ceiling((1500000 * GameState.DayWisePercent(_selectedIndex)) / 100)
                    End If
                End If
            ElseIf ResourceKeys.IntValueThree = 2 Then 'Release Wise'
                If GameState.ReleaseWisePercent(_selectedIndex) > 0 Then
                    If PrizeTotal < Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100) Then
                        PrizeTotal = Math.Ceiling((1500000 * GameState.ReleaseWisePercent(_selectedIndex)) / 100)
                    End If
                End If
            End If
            ' The box and the combined total are refreshed, as in the other step handlers.
            txtbox_mixingMasteringPrice.Text = PrizeTotal
            lbtotalprice.Content = ErrorLogger.FormatNumber(BaseReward + PrizeTotal + BonusReward)
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203306093) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
        End Try

    End Sub

    Private Sub OnSliderKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles cbx_selfes.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487))
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487))
        ' An empty combo text is refilled from a resource string and both FirstQuantity and
        ' fes.Value are reset to 0.
        If cbx_selfes.Text = String.Empty Then
            cbx_selfes.Text = StringResources.GetString(1203363732)
            FirstQuantity = 0
            fes.Value = 0
        Else
            Try
                ' The text is parsed into FirstQuantity and copied to fes.Value as a Double. If
                ' CLng throws, both keep their previous values because the assignment to fes.Value
                ' is skipped.
                FirstQuantity = CLng(cbx_selfes.Text)
                fes.Value = CDbl(FirstQuantity)
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

End Class
