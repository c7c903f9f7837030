' Prices an album release inside this user control and records the chosen release dates. A
' recording-format list and a checkbox build BaseAmount, which is shown as the art budget. Four
' quantity lines are each driven by a combo box and by a slider that writes into it; each finds
' the selected catalog entry by its index in RecordStore's parallel arrays and multiplies the
' quantity by that entry's price. The four line subtotals live in shared fields that every line
' handler adds up again into _costEurope, so the total is right whichever line changed last. Each
' handler first sets the thread culture, then does its work inside a Try whose Catch passes the
' message and exception text to ScoreHelpers.WriteErrorLog.
Imports System.Windows.Controls.Primitives
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports Ionic.Zip
Imports System.Windows.Controls
Imports System.Windows.Markup

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

#Region "[FIELDS]"

    'Represents the following arrays will show you the hidden values of the starting on, and finishing on, dates selected.

#End Region

#Region "[EVENTS]"

    ''' <summary>
    ''' Recomputes BaseAmount from zero when the recording format changes. It adds the optional
    ''' 750,000 when the box is checked, plus a base per format: 250,000 for index 0, 100,000 for
    ''' index 1, 20,000 for index 2 and nothing for index 3. With index 1 selected and the box
    ''' checked, the label shows the formatted 850,000.
    ''' </summary>
    Private Sub UpdateFormatPrice(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles SetAlbumListBox1.SelectionChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Both cultures are set on every event so that the culture-dependent conversions, number
        ' formatting and date formatting that follow all use the same culture. The True argument
        ' lets the user's overrides of that culture's settings apply.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim lbi As ListBoxItem = TryCast(e.OriginalSource, ListBoxItem)

        Try

            ' SelectedIndex is -1 when nothing is selected, and then both BaseAmount and the label
            ' are left exactly as they were.
            If Me.SetAlbumListBox1.SelectedIndex <> -1 Then

                ' Each case resets BaseAmount before adding, so repeated selections never pile up.
                ' An index outside 0 to 3 skips every case, leaving BaseAmount unchanged, but the
                ' label is still refreshed with that old value.
                Select Case Me.SetAlbumListBox1.SelectedIndex

                    Case Is = 0

                        'Resets the general total.
                        BaseAmount = 0

                        'The following will perform the calculations.
                        If Me.SetAlbumCheckBox1.IsChecked = True Then

                            'Adds to the general total an amount of "750,000".
                            BaseAmount += 750000
                        End If

                        ' Index 0 with the box checked gives 0 + 750,000 + 250,000 = 1,000,000;
                        ' unchecked it gives 250,000.
                        BaseAmount += 250000

                    Case Is = 1

                        BaseAmount = 0

                        'The following will perform the calculations.
                        If Me.SetAlbumCheckBox1.IsChecked = True Then

                            'Adds to the general total an amount of "750,000".
                            BaseAmount += 750000
                        End If

                        ' Index 1 gives 100,000 unchecked, or 850,000 with the box checked.
                        BaseAmount += 100000

                    Case Is = 2

                        BaseAmount = 0

                        'The following will perform the calculations.
                        If Me.SetAlbumCheckBox1.IsChecked = True Then

                            'Adds to the general total an amount of "750,000".
                            BaseAmount += 750000
                        End If

                        ' Index 2 gives 20,000 unchecked, or 770,000 with the box checked.
                        BaseAmount += 20000

                    Case Is = 3

                        ' Index 3 has no base of its own, so the total is 750,000 when the box is
                        ' checked and 0 otherwise.
                        BaseAmount = 0

                        'The following will perform the calculations.
                        If Me.SetAlbumCheckBox1.IsChecked = True Then

                            'Adds to the general total an amount of "750,000".
                            BaseAmount += 750000
                        End If

                End Select

                'Shows the general total.
                Me.SetArtBudgetLabel.Content = ScoreHelpers.FormatNumber(BaseAmount)
            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203304303) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Runs on both Checked and Unchecked so the budget follows the box in either direction. It
    ''' builds the same sum as UpdateFormatPrice, so both handlers must keep the same amounts or the
    ''' label will differ depending on which control was touched last.
    ''' </summary>
    Private Sub OnFormatCheckChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetAlbumCheckBox1.Checked, SetAlbumCheckBox1.Unchecked

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' There is no check for a missing selection here, so the total is always rebuilt and shown
        ' even when the format list is empty.
        Try

            'Resets the general total.
            BaseAmount = 0

            ' IsChecked is a nullable Boolean. Comparing it with True treats both False and an
            ' indeterminate Nothing as unchecked, so only a ticked box adds the 750,000.
            If Me.SetAlbumCheckBox1.IsChecked = True Then

                'Adds to the general total an amount of "750,000".
                BaseAmount += 750000

            End If

            'Adds the base of the selected recording type.
            Select Case Me.SetAlbumListBox1.SelectedIndex
                ' SelectedIndex -1 or 3 matches no case and adds no base, so with no format chosen
                ' the total is just 0 or 750,000.
                Case Is = 0
                    BaseAmount += 250000
                Case Is = 1
                    BaseAmount += 100000
                Case Is = 2
                    ' Index 2 adds 20,000, for example 770,000 with the box checked, the same
                    ' figure UpdateFormatPrice gives.
                    BaseAmount += 20000
            End Select

            'Shows the general total.
            Me.SetArtBudgetLabel.Content = ScoreHelpers.FormatNumber(BaseAmount)

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally
        End Try

    End Sub

#End Region

#Region "[SOUND RECORDING PROFILES]"

    ''' <summary>
    ''' Shows the catalog details of the entry chosen in SetAlbumComboBox1: description, details,
    ''' origin, price with currency symbol, and type, each in its own label.
    ''' </summary>
    Private Sub ClearProductDetails(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles SetAlbumComboBox1.SelectionChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim itemIndex As Integer = 0

        Try
            ' All five labels are cleared first, so when no catalog name matches the selection
            ' they stay empty instead of still showing the previous item.
            Me.ReleaseLabel08.Content = String.Empty
            Me.ReleaseLabel07.Content = String.Empty
            Me.ReleaseLabel06.Content = String.Empty
            Me.ReleaseLabel01.Content = String.Empty
            Me.ReleaseLabel09.Content = String.Empty

            itemIndex = 0
            ' Linear search over indexes 0 to 150 of RecordStore.ItemNames. The description,
            ' details, origin, price and type arrays are read at the same index, so they must stay
            ' aligned entry for entry with ItemNames.
            Do

                ' Is compares object references, not text. The match succeeds only when the combo
                ' box holds the very string instances stored in ItemNames, not equal copies of
                ' them.
                If Me.SetAlbumComboBox1.SelectedItem Is RecordStore.ItemNames(itemIndex) Then

                    'Shows the details of the selected item.
                    Me.ReleaseLabel08.Content = RecordStore.ItemDescriptions(itemIndex)
                    Me.ReleaseLabel07.Content = RecordStore.ItemDetails(itemIndex)
                    Me.ReleaseLabel06.Content = RecordStore.ItemOrigins(itemIndex)
                    ' The currency symbol is joined directly to the price text with String.Concat,
                    ' with no space or formatting between them.
                    Me.ReleaseLabel01.Content = String.Concat(RecordStore.CurrencySymbol, RecordStore.ItemPrices(itemIndex))
                    Me.ReleaseLabel09.Content = RecordStore.ItemTypes(itemIndex)

                    'Forces the loop to stop when found the value.
                    Exit Do
                End If

                ' When nothing matches, the loop keeps reading ItemNames up to index 150. An index
                ' past the end of that array raises an exception, which the Catch logs, and the
                ' labels remain cleared.
                itemIndex += 1

            Loop Until itemIndex > 150

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally

            itemIndex = 0
        End Try

    End Sub

    ''' <summary>
    ''' Refilters the items by price band when ReleaseComboBox01 changes. The IsLoaded check skips
    ''' selections made while the control is still being built.
    ''' </summary>
    Private Sub RefreshPriceOnSelection(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ReleaseComboBox01.SelectionChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            If Me.IsLoaded Then
                ' BeginInvoke at Background priority runs FilterItemsByPriceBand only after the
                ' current selection change has been processed. The lambda reads both combo boxes'
                ' Text when it runs, not when it is queued, so it sees the text WPF sets for the
                ' new selection rather than the old text still present during SelectionChanged.
                Dispatcher.BeginInvoke(New Action(Sub() FilterItemsByPriceBand(Me.SetAlbumComboBox6.Text, Me.ReleaseComboBox01.Text)), System.Windows.Threading.DispatcherPriority.Background)
            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the first order line when SetAlbumComboBox2 changes. It finds the selected item
    ''' in RecordStore.ItemNames, stores the box text as FirstQuantity, sets _firstSubtotal, shows
    ''' it in SetAlbumLabel21, and adds all four subtotals again into _costEurope.
    ''' </summary>
    Private Sub UpdateFirstLinePrice(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles SetAlbumComboBox2.SelectionChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim itemIndex As Integer = 0

        Try

            ' Every line handler and every slider handler in this file checks SetAlbumComboBox2's
            ' visibility, so while that one box is hidden no line's pricing or total changes.
            If Me.SetAlbumComboBox2.Visibility = Windows.Visibility.Visible Then

                itemIndex = 0
                Do

                    ' This is again a reference comparison: the selected item must be the same
                    ' string instance as the ItemNames entry. The first matching index wins.
                    If Me.SetAlbumComboBox2.SelectedItem Is RecordStore.ItemNames(itemIndex) Then

                        ' In Visual Basic, comparing a String with = to Nothing is also true for
                        ' an empty string, so blank text ends the search without touching the
                        ' subtotal or the total.
                        If Me.SetAlbumComboBox2.Text = Nothing Then
                            Exit Do
                        ElseIf RecordStore.ItemTypes(itemIndex) = BatchProcessor.AccountCodes(0) Then

                            ' Items whose type equals BatchProcessor.AccountCodes(0) are priced at
                            ' zero whatever the quantity, although the quantity is still recorded
                            ' in FirstQuantity.
                            FirstQuantity = Me.SetAlbumComboBox2.Text
                            _firstSubtotal = 0

                            Me.SetAlbumLabel21.Content = ScoreHelpers.FormatNumber(_firstSubtotal)

                            ' The grand total is rebuilt from all four line fields rather than
                            ' adjusted by a difference, so an old value for this line never
                            ' lingers in it. The other three fields keep whatever their own
                            ' handlers last set.
                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)
                        Else

                            FirstQuantity = Me.SetAlbumComboBox2.Text
                            ' Example: text 3 and a price of 20 give a _firstSubtotal of 60. With
                            ' the other lines at 40, 0 and 15, the total label then shows the
                            ' formatted 115.
                            _firstSubtotal = FirstQuantity * RecordStore.ItemPrices(itemIndex)

                            Me.SetAlbumLabel21.Content = ScoreHelpers.FormatNumber(_firstSubtotal)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)
                        End If
                        ' Exit Do stops at the first matching index, so a name repeated in
                        ' ItemNames is always priced with its earliest entry.
                        Exit Do
                    End If

                    ' The search covers indexes 0 to 150. When nothing matches, reaching an index
                    ' beyond the end of ItemNames raises an exception that the Catch logs, and the
                    ' subtotal and total stay as they were.
                    itemIndex += 1

                Loop Until itemIndex > 150

            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally

            itemIndex = 0
        End Try

    End Sub

    ''' <summary>
    ''' Prices the second line the same way for SetAlbumComboBox3. It sets SecondQuantity and the
    ''' _downloadCount field, shows that field in SetAlbumLabel20, then adds up the shared total
    ''' again.
    ''' </summary>
    Private Sub UpdateSecondLinePrice(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles SetAlbumComboBox3.SelectionChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim itemIndex As Integer = 0

        Try

            If Me.SetAlbumComboBox2.Visibility = Windows.Visibility.Visible Then

                itemIndex = 0
                Do

                    If Me.SetAlbumComboBox3.SelectedItem Is RecordStore.ItemNames(itemIndex) Then

                        If Me.SetAlbumComboBox3.Text = Nothing Then
                            Exit Do
                        ElseIf RecordStore.ItemTypes(itemIndex) = BatchProcessor.AccountCodes(0) Then

                            SecondQuantity = Me.SetAlbumComboBox3.Text
                            ' A zero-priced type clears this line's share of the total but still
                            ' records the entered quantity.
                            _downloadCount = 0

                            Me.SetAlbumLabel20.Content = ScoreHelpers.FormatNumber(_downloadCount)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)
                        Else
                            SecondQuantity = Me.SetAlbumComboBox3.Text
                            ' Example: a quantity of 4 at a price of 25 sets _downloadCount to
                            ' 100. This replaces the previous second-line value in the sum instead
                            ' of adding to it.
                            _downloadCount = SecondQuantity * RecordStore.ItemPrices(itemIndex)

                            Me.SetAlbumLabel20.Content = ScoreHelpers.FormatNumber(_downloadCount)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)
                        End If
                        Exit Do
                    End If

                    itemIndex += 1

                Loop Until itemIndex > 150

            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally

            itemIndex = 0
        End Try

    End Sub

    ''' <summary>
    ''' Prices the third line for SetAlbumComboBox4. It sets ThirdQuantity and _radioCostEurope and
    ''' shows that field in SetAlbumLabel19.
    ''' </summary>
    Private Sub UpdateThirdLinePrice(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles SetAlbumComboBox4.SelectionChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim itemIndex As Integer = 0

        Try

            If Me.SetAlbumComboBox2.Visibility = Windows.Visibility.Visible Then

                itemIndex = 0
                Do

                    If Me.SetAlbumComboBox4.SelectedItem Is RecordStore.ItemNames(itemIndex) Then

                        If Me.SetAlbumComboBox4.Text = Nothing Then
                            Exit Do
                        ElseIf RecordStore.ItemTypes(itemIndex) = BatchProcessor.AccountCodes(0) Then

                            ThirdQuantity = Me.SetAlbumComboBox4.Text
                            ' As with the other lines, an item whose type equals AccountCodes(0)
                            ' contributes nothing to _costEurope.
                            _radioCostEurope = 0

                            Me.SetAlbumLabel19.Content = ScoreHelpers.FormatNumber(_radioCostEurope)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        Else

                            ThirdQuantity = Me.SetAlbumComboBox4.Text
                            ' Example: a quantity of 2 at a price of 150 gives a _radioCostEurope
                            ' of 300.
                            _radioCostEurope = ThirdQuantity * RecordStore.ItemPrices(itemIndex)

                            Me.SetAlbumLabel19.Content = ScoreHelpers.FormatNumber(_radioCostEurope)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        End If
                        Exit Do
                    End If

                    itemIndex += 1

                Loop Until itemIndex > 150

            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally

            itemIndex = 0
        End Try

    End Sub

    ''' <summary>
    ''' Prices the fourth line for FourthQuantityComboBox. It sets FourthQuantity and
    ''' _fourthSubtotal and shows that field in SetAlbumLabel14.
    ''' </summary>
    Private Sub UpdateFourthLinePrice(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles FourthQuantityComboBox.SelectionChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim itemIndex As Integer = 0

        Try

            If Me.SetAlbumComboBox2.Visibility = Windows.Visibility.Visible Then

                itemIndex = 0
                Do

                    If Me.FourthQuantityComboBox.SelectedItem Is RecordStore.ItemNames(itemIndex) Then

                        If Me.FourthQuantityComboBox.Text = Nothing Then
                            Exit Do
                        ElseIf RecordStore.ItemTypes(itemIndex) = BatchProcessor.AccountCodes(0) Then

                            FourthQuantity = Me.FourthQuantityComboBox.Text
                            _fourthSubtotal = 0

                            Me.SetAlbumLabel14.Content = ScoreHelpers.FormatNumber(_fourthSubtotal)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        Else

                            FourthQuantity = Me.FourthQuantityComboBox.Text
                            ' Example: a quantity of 5 at a price of 3 gives a _fourthSubtotal of
                            ' 15, added alongside the other three line fields.
                            _fourthSubtotal = FourthQuantity * RecordStore.ItemPrices(itemIndex)

                            Me.SetAlbumLabel14.Content = ScoreHelpers.FormatNumber(_fourthSubtotal)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        End If
                        Exit Do
                    End If

                    itemIndex += 1

                Loop Until itemIndex > 150

            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally

            itemIndex = 0
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the first line in step with SetAlbumSlider1. The slider value is rounded, written into
    ''' SetAlbumComboBox2 as text, then priced exactly as UpdateFirstLinePrice prices it. The
    ''' IsLoaded check skips value changes raised while the control is still loading.
    ''' </summary>
    Private Sub OnFirstSliderChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Double)) Handles SetAlbumSlider1.ValueChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim itemIndex As Integer = 0

        Try

            ' And, unlike AndAlso, evaluates both sides. Both sides are plain property reads, so
            ' the result is the same as with short-circuiting.
            If Me.SetAlbumComboBox2.Visibility = Windows.Visibility.Visible And Me.IsLoaded = True Then

                ' Math.Round uses banker's rounding by default, so 2.5 becomes 2 and 3.5 becomes
                ' 4. CLng and CStr then turn the result into whole-number text, for example "7"
                ' for a slider value of 6.6.
                Me.SetAlbumComboBox2.Text = CStr(CLng(Math.Round(Me.SetAlbumSlider1.Value)))

                itemIndex = 0
                Do

                    If Me.SetAlbumComboBox2.SelectedItem Is RecordStore.ItemNames(itemIndex) Then

                        ' String.Empty is used here where the combo-box handlers use Nothing.
                        ' Under Visual Basic string comparison, both match an empty or missing
                        ' text.
                        If Me.SetAlbumComboBox2.Text = String.Empty Then
                            Exit Do
                        ElseIf RecordStore.ItemTypes(itemIndex) = BatchProcessor.AccountCodes(0) Then

                            FirstQuantity = Me.SetAlbumComboBox2.Text
                            _firstSubtotal = 0

                            Me.SetAlbumLabel21.Content = ScoreHelpers.FormatNumber(_firstSubtotal)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        Else
                            FirstQuantity = Me.SetAlbumComboBox2.Text
                            ' Example: a slider value of 3.4 rounds to "3", and at a price of 20
                            ' _firstSubtotal becomes 60.
                            _firstSubtotal = FirstQuantity * RecordStore.ItemPrices(itemIndex)

                            Me.SetAlbumLabel21.Content = ScoreHelpers.FormatNumber(_firstSubtotal)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        End If
                        Exit Do
                    End If

                    itemIndex += 1

                Loop Until itemIndex > 150

            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally

            itemIndex = 0
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors OnFirstSliderChanged for SetAlbumSlider2. The rounded value goes into
    ''' SetAlbumComboBox3, and the second line's _downloadCount and the shared total are recomputed.
    ''' </summary>
    Private Sub OnSecondSliderChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Double)) Handles SetAlbumSlider2.ValueChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim itemIndex As Integer = 0

        Try

            If Me.SetAlbumComboBox2.Visibility = Windows.Visibility.Visible And Me.IsLoaded = True Then

                ' Example: a slider value of 4.5 rounds to 4 under banker's rounding, so the box
                ' text becomes "4".
                Me.SetAlbumComboBox3.Text = CStr(CLng(Math.Round(Me.SetAlbumSlider2.Value)))

                itemIndex = 0
                Do

                    If Me.SetAlbumComboBox3.SelectedItem Is RecordStore.ItemNames(itemIndex) Then

                        If Me.SetAlbumComboBox3.Text = String.Empty Then
                            Exit Do
                        ElseIf RecordStore.ItemTypes(itemIndex) = BatchProcessor.AccountCodes(0) Then

                            SecondQuantity = Me.SetAlbumComboBox3.Text
                            _downloadCount = 0

                            Me.SetAlbumLabel20.Content = ScoreHelpers.FormatNumber(_downloadCount)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        Else
                            SecondQuantity = Me.SetAlbumComboBox3.Text
                            ' Example: 4 at a price of 25 gives 100 for the second line.
                            _downloadCount = SecondQuantity * RecordStore.ItemPrices(itemIndex)

                            Me.SetAlbumLabel20.Content = ScoreHelpers.FormatNumber(_downloadCount)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        End If
                        Exit Do
                    End If

                    itemIndex += 1

                Loop Until itemIndex > 150

            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally

            itemIndex = 0
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors OnFirstSliderChanged for SetAlbumSlider3 and SetAlbumComboBox4. No Try wraps this
    ''' body, so an exception here propagates out of the event handler instead of being written to
    ''' the error log.
    ''' </summary>
    Private Sub OnThirdSliderChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Double)) Handles SetAlbumSlider3.ValueChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim itemIndex As Integer = 0

        If Me.SetAlbumComboBox2.Visibility = Windows.Visibility.Visible And Me.IsLoaded = True Then

            ' Writing the rounded value into SetAlbumComboBox4's text makes the third line show
            ' the slider's whole-number quantity before the price lookup runs.
            Me.SetAlbumComboBox4.Text = CStr(CLng(Math.Round(Me.SetAlbumSlider3.Value)))

            itemIndex = 0
            Do

                If Me.SetAlbumComboBox4.SelectedItem Is RecordStore.ItemNames(itemIndex) Then

                    If Me.SetAlbumComboBox4.Text = String.Empty Then
                        Exit Do
                    ElseIf RecordStore.ItemTypes(itemIndex) = BatchProcessor.AccountCodes(0) Then

                        ThirdQuantity = Me.SetAlbumComboBox4.Text
                        _radioCostEurope = 0

                        Me.SetAlbumLabel19.Content = ScoreHelpers.FormatNumber(_radioCostEurope)

                        _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                        Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                    Else
                        ThirdQuantity = Me.SetAlbumComboBox4.Text
                        ' Example: 2 at a price of 150 gives 300 for the third line, which the
                        ' shared total then includes.
                        _radioCostEurope = ThirdQuantity * RecordStore.ItemPrices(itemIndex)

                        Me.SetAlbumLabel19.Content = ScoreHelpers.FormatNumber(_radioCostEurope)

                        _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                        Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                    End If
                    Exit Do
                End If

                itemIndex += 1

            Loop Until itemIndex > 150

        End If

    End Sub

    ''' <summary>
    ''' Mirrors OnFirstSliderChanged for SetAlbumSlider4 and FourthQuantityComboBox, recomputing
    ''' _fourthSubtotal and the shared total.
    ''' </summary>
    Private Sub OnFourthSliderChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Double)) Handles SetAlbumSlider4.ValueChanged

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim itemIndex As Integer = 0

        Try

            If Me.SetAlbumComboBox2.Visibility = Windows.Visibility.Visible And Me.IsLoaded = True Then

                Me.FourthQuantityComboBox.Text = CStr(CLng(Math.Round(Me.SetAlbumSlider4.Value)))

                itemIndex = 0
                Do

                    If Me.FourthQuantityComboBox.SelectedItem Is RecordStore.ItemNames(itemIndex) Then

                        If Me.FourthQuantityComboBox.Text = String.Empty Then
                            Exit Do
                        ElseIf RecordStore.ItemTypes(itemIndex) = BatchProcessor.AccountCodes(0) Then

                            FourthQuantity = Me.FourthQuantityComboBox.Text
                            _fourthSubtotal = 0

                            Me.SetAlbumLabel14.Content = ScoreHelpers.FormatNumber(_fourthSubtotal)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        Else
                            FourthQuantity = Me.FourthQuantityComboBox.Text
                            ' Example: a slider value of 5.2 rounds to 5, and at a price of 3
                            ' _fourthSubtotal becomes 15.
                            _fourthSubtotal = FourthQuantity * RecordStore.ItemPrices(itemIndex)

                            Me.SetAlbumLabel14.Content = ScoreHelpers.FormatNumber(_fourthSubtotal)

                            _costEurope = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            Me.TotalCostLabel.Content = ScoreHelpers.FormatNumber(_costEurope)

                        End If
                        Exit Do
                    End If

                    itemIndex += 1

                Loop Until itemIndex > 150

            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally

            itemIndex = 0
        End Try

    End Sub

#End Region

#Region "[DELIVERY RELEASE STORAGE]"

    ''' <summary>
    ''' Applies the first preset date, _dateOptions(0), when ApplyFirstReleaseDateButton is clicked.
    ''' The date is formatted with a pattern from StringDecoder.GetString and compared with two
    ''' other strings from it. The first match makes the date the start, digital and deadline date
    ''' at once, shown in ReleaseSlot44. The second match makes it EndDate, shown in EndDateLabel.
    ''' Any other result changes nothing.
    ''' </summary>
    Private Sub ApplyFirstReleaseDate(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ApplyFirstReleaseDateButton.Click

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            ' The formatting runs after the thread culture has been set, so any culture-sensitive
            ' parts of the pattern render in that culture, and the comparison depends on it.
            If _dateOptions(0).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then

                ' The three fields are assigned together, so after this branch they always hold
                ' the same date.
                _startDate = _dateOptions(0)
                _digitalDate = _dateOptions(0)
                _deadlineDate = _dateOptions(0)
                Me.ReleaseSlot44.Content = _dateOptions(0).ToString(StringDecoder.GetString(1203304352))

            ElseIf _dateOptions(0).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then

                ' Only EndDate and its label change here; the start, digital and deadline dates
                ' keep their previous values.
                EndDate = _dateOptions(0)
                Me.EndDateLabel.Content = _dateOptions(0).ToString(StringDecoder.GetString(1203304352))

            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Does the same as ApplyFirstReleaseDate, but for _dateOptions(1) and
    ''' ApplySecondReleaseDateButton. Both buttons write the same fields and labels, so the last
    ''' button clicked decides the stored dates.
    ''' </summary>
    Private Sub ApplySecondReleaseDate(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ApplySecondReleaseDateButton.Click

        'Sets the culture of the current thread before performing the following tasks.

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            ' The same format-and-compare rule as in the first button decides whether this date
            ' becomes the start date, the end date or neither.
            If _dateOptions(1).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then

                _startDate = _dateOptions(1)
                _digitalDate = _dateOptions(1)
                _deadlineDate = _dateOptions(1)
                Me.ReleaseSlot44.Content = _dateOptions(1).ToString(StringDecoder.GetString(1203304352))

            ElseIf _dateOptions(1).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then

                EndDate = _dateOptions(1)
                Me.EndDateLabel.Content = _dateOptions(1).ToString(StringDecoder.GetString(1203304352))

            End If

        Catch ex As Exception

            'Will log the user's error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally
        End Try

    End Sub

#End Region

End Class
