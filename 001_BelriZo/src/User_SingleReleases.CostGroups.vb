' Turns the quantities entered for four cost groups into per-group costs and a running total, and
' switches which panel of the control is visible. Each calculation handler looks up the group's
' selected item name in the parallel RecordStore arrays. It multiplies the quantity by the
' matching rate, or uses zero for the item whose code equals BatchProcessor.AccountCodes(0),
' stores the result in that group's field and rebuilds PrimaryTotal from all four group fields.
' BaseAmount, Cost2, Cost3 and Cost4 are shared between handlers, so a change in one group leaves
' the other groups' last results in the total. Calculation only runs while ActionButton4 is
' visible, which the mode-two buttons turn on and the other mode buttons turn off.
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.VisualBasic
Imports System.Data

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

    ''' <summary>
    ''' Recalculates group 3 when its item selection changes, using whatever quantity is already in
    ''' Group3TextBox; the group 3 slider handler runs the same calculation when the quantity
    ''' changes instead.
    ''' </summary>
    Private Sub OnGroup3SelectionChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles Group3Combo.SelectionChanged
        ' Culture is set before any number is parsed or formatted, so CLng on the text box and
        ' ScoreHelpers.FormatNumber follow the same culture; the second argument lets user
        ' overrides of that culture apply. These two assignments sit before the Try, so a failure
        ' here is not logged by the Catch.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Int32 = 0
        Try
            ' ActionButton4 visibility acts as the mode flag: only the ShowModeTwo family of
            ' buttons makes it visible, so outside that mode a selection change updates nothing.
            If ActionButton4.Visibility = Visibility.Visible Then
                ' Scans indices 0 through 150 inclusive, 151 entries, of the parallel arrays
                ' ItemNames, ItemCodes and ItemRates; the same index must describe the same item
                ' in all three.
                For index = 0 To 150
                    ' With no selection, CStr yields Nothing, which VB string comparison treats as
                    ' equal to an empty name.
                    If CStr(Group3Combo.SelectedItem) = RecordStore.ItemNames(index) Then
                        ' In VB string comparison Nothing equals the empty string, so an empty
                        ' text box stops the scan and leaves Cost3, its label and the total as
                        ' they were.
                        If Group3TextBox.Text = Nothing Then
                            Exit For
                        End If
                        ' The item whose code equals the first account code contributes nothing:
                        ' the quantity is still recorded in CostC but the group cost is forced to
                        ' zero.
                        If RecordStore.ItemCodes(index) = BatchProcessor.AccountCodes(0) Then
                            ' CLng throws on text that is not a number in the current culture; the
                            ' Catch then logs it, and Cost3 and both labels keep their previous
                            ' values.
                            CostC = CLng(Group3TextBox.Text)
                            Cost3 = 0
                            Group3ResultLabel.Content = ScoreHelpers.FormatNumber(Cost3)
                            ' The total is rebuilt from the stored results of all four groups
                            ' rather than adjusted by a difference, so it stays consistent
                            ' whatever order the groups are changed in.
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        Else
                            CostC = CLng(Group3TextBox.Text)
                            ' CLng rounds the product half to even, e.g. quantity 5 at rate 2.5
                            ' gives 12.5 and stores 12, while quantity 4 at the same rate gives
                            ' exactly 10.
                            Cost3 = CLng(CostC * CDbl(RecordStore.ItemRates(index)))
                            Group3ResultLabel.Content = ScoreHelpers.FormatNumber(Cost3)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        End If
                        ' Stops at the first matching name, so if a name appears twice in
                        ' ItemNames only its lowest index is ever priced.
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ' The exception is logged with its message and full text and then swallowed, so the
            ' screen stays up but the group keeps showing its last computed cost.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Group 4 counterpart of the group 3 selection handler, writing CostD, Cost4 and
    ''' Group4ResultLabel; Cost4 reaches TotalLabel through the same four-term sum.
    ''' </summary>
    Private Sub OnGroup4SelectionChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles Group4Combo.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Int32 = 0
        Try
            If ActionButton4.Visibility = Visibility.Visible Then
                For index = 0 To 150
                    If CStr(Group4Combo.SelectedItem) = RecordStore.ItemNames(index) Then
                        If Group4TextBox.Text = Nothing Then
                            Exit For
                        End If
                        If RecordStore.ItemCodes(index) = BatchProcessor.AccountCodes(0) Then
                            CostD = CLng(Group4TextBox.Text)
                            Cost4 = 0
                            Group4ResultLabel.Content = ScoreHelpers.FormatNumber(Cost4)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        Else
                            CostD = CLng(Group4TextBox.Text)
                            ' Example: quantity 3 at rate 0.5 gives 1.5, which CLng rounds half to
                            ' even and stores as 2.
                            Cost4 = CLng(CostD * CDbl(RecordStore.ItemRates(index)))
                            Group4ResultLabel.Content = ScoreHelpers.FormatNumber(Cost4)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        End If
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copies the rounded slider position into Group1TextBox and recalculates group 1, whose priced
    ''' result is stored in BaseAmount, the first term of PrimaryTotal.
    ''' </summary>
    Private Sub OnGroup1SliderChanged(sender As System.Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Double)) Handles Group1Slider.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Int32 = 0
        Try
            ' IsLoaded keeps the handler idle when ValueChanged fires while the control is still
            ' being set up, before the other fields and the combo selection are in place.
            If ActionButton4.Visibility = Visibility.Visible And IsLoaded = True Then
                ' Math.Round also rounds half to even, so a slider at 2.5 writes 2 and at 3.5
                ' writes 4; the text box then holds a whole number that CLng below reads back.
                Group1TextBox.Text = CStr(CLng(Math.Round(Group1Slider.Value)))
                For index = 0 To 150
                    If CStr(Group1Combo.SelectedItem) = RecordStore.ItemNames(index) Then
                        If Group1TextBox.Text = String.Empty Then
                            Exit For
                        End If
                        If RecordStore.ItemCodes(index) = BatchProcessor.AccountCodes(0) Then
                            CostA = CLng(Group1TextBox.Text)
                            ' Group 1's zero-cost item zeroes BaseAmount, which removes the group
                            ' from the total entirely while CostA still keeps the quantity.
                            BaseAmount = 0
                            Group1ResultLabel.Content = ScoreHelpers.FormatNumber(BaseAmount)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        Else
                            CostA = CLng(Group1TextBox.Text)
                            ' Example: a slider at 7.6 rounds to 8, and with a matching rate of
                            ' 1.25 BaseAmount becomes 10, so the total rises by 10 over the other
                            ' three group results.
                            BaseAmount = CLng(CostA * CDbl(RecordStore.ItemRates(index)))
                            Group1ResultLabel.Content = ScoreHelpers.FormatNumber(BaseAmount)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        End If
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Group 2 counterpart of the group 1 slider handler, writing Group2TextBox, CostB, Cost2 and
    ''' Group2ResultLabel.
    ''' </summary>
    Private Sub OnGroup2SliderChanged(sender As System.Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Double)) Handles Group2Slider.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Int32 = 0
        Try
            If ActionButton4.Visibility = Visibility.Visible And IsLoaded = True Then
                Group2TextBox.Text = CStr(CLng(Math.Round(Group2Slider.Value)))
                For index = 0 To 150
                    If CStr(Group2Combo.SelectedItem) = RecordStore.ItemNames(index) Then
                        If Group2TextBox.Text = String.Empty Then
                            Exit For
                        End If
                        If RecordStore.ItemCodes(index) = BatchProcessor.AccountCodes(0) Then
                            CostB = CLng(Group2TextBox.Text)
                            Cost2 = 0
                            Group2ResultLabel.Content = ScoreHelpers.FormatNumber(Cost2)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        Else
                            CostB = CLng(Group2TextBox.Text)
                            ' CostB keeps the raw quantity while Cost2 keeps the priced amount;
                            ' only Cost2 enters PrimaryTotal.
                            Cost2 = CLng(CostB * CDbl(RecordStore.ItemRates(index)))
                            Group2ResultLabel.Content = ScoreHelpers.FormatNumber(Cost2)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        End If

                        Exit For
                    End If
                Next
            End If


        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slider path for group 3; because it writes the rounded value into Group3TextBox first, a
    ''' later group 3 selection change prices that same quantity.
    ''' </summary>
    Private Sub OnGroup3SliderChanged(sender As System.Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Double)) Handles Group3Slider.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Int32 = 0
        Try
            If ActionButton4.Visibility = Visibility.Visible And IsLoaded = True Then
                Group3TextBox.Text = CStr(CLng(Math.Round(Group3Slider.Value)))
                For index = 0 To 150
                    If CStr(Group3Combo.SelectedItem) = RecordStore.ItemNames(index) Then
                        If Group3TextBox.Text = String.Empty Then
                            Exit For
                        End If
                        If RecordStore.ItemCodes(index) = BatchProcessor.AccountCodes(0) Then
                            ' This path parses text it has just written from the slider, so CLng
                            ' here sees a whole number rather than free user input.
                            CostC = CLng(Group3TextBox.Text)
                            Cost3 = 0
                            Group3ResultLabel.Content = ScoreHelpers.FormatNumber(Cost3)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        Else
                            CostC = CLng(Group3TextBox.Text)
                            Cost3 = CLng(CostC * CDbl(RecordStore.ItemRates(index)))
                            Group3ResultLabel.Content = ScoreHelpers.FormatNumber(Cost3)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        End If
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slider path for group 4, mirroring group 3 with Group4TextBox, CostD, Cost4 and
    ''' Group4ResultLabel.
    ''' </summary>
    Private Sub OnGroup4SliderChanged(sender As System.Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Double)) Handles Group4Slider.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Int32 = 0
        Try
            If ActionButton4.Visibility = Visibility.Visible And IsLoaded = True Then
                Group4TextBox.Text = CStr(CLng(Math.Round(Group4Slider.Value)))
                For index = 0 To 150
                    If CStr(Group4Combo.SelectedItem) = RecordStore.ItemNames(index) Then
                        If Group4TextBox.Text = String.Empty Then
                            Exit For
                        End If
                        If RecordStore.ItemCodes(index) = BatchProcessor.AccountCodes(0) Then
                            CostD = CLng(Group4TextBox.Text)
                            Cost4 = 0
                            Group4ResultLabel.Content = ScoreHelpers.FormatNumber(Cost4)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        Else
                            CostD = CLng(Group4TextBox.Text)
                            ' The priced amount overwrites Cost4 outright, so moving the slider
                            ' back down lowers the total again instead of accumulating.
                            Cost4 = CLng(CostD * CDbl(RecordStore.ItemRates(index)))
                            Group4ResultLabel.Content = ScoreHelpers.FormatNumber(Cost4)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            TotalLabel.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        End If

                        Exit For
                    End If
                Next
            End If


        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the view showing SlotCanvas16 and hides the other nine controls listed; hiding
    ''' ActionButton4 here makes every cost calculation handler above do nothing.
    ''' </summary>
    Private Sub ShowModeOne(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ShowModeOneButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try


            ' All ten controls are set on each click, so the resulting screen does not depend on
            ' which mode was shown before.
            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Visible
            ButtonBudget.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden


        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Produces exactly the same visibility state as ShowModeOne, from a second button.
    ''' </summary>
    Private Sub ShowModeOneAlt(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ShowModeOneAltButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try

            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Visible
            ButtonBudget.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden


        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Enters the calculation mode: ActionButton4 becomes the only visible control of the ten,
    ''' which is the condition the selection and slider handlers test before computing.
    ''' </summary>
    Private Sub ShowModeTwo(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ShowModeTwoButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try

            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ' Making ActionButton4 visible does not recalculate by itself; group results and the
            ' total refresh on the next selection or slider change.
            ActionButton4.Visibility = Visibility.Visible
            SlotCanvas16.Visibility = Visibility.Hidden
            ButtonBudget.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Produces the same visibility state as ShowModeTwo, from a separate button.
    ''' </summary>
    Private Sub ShowModeTwoAlt(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ShowModeTwoAltButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try

            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Visible
            SlotCanvas16.Visibility = Visibility.Hidden
            ButtonBudget.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Same visibility state as ShowModeTwo, so it also enables the cost calculation handlers.
    ''' </summary>
    Private Sub ShowModeTwoAltB(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ShowModeTwoAltBButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try


            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Visible
            SlotCanvas16.Visibility = Visibility.Hidden
            ButtonBudget.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Same visibility state as ShowModeTwo, so it also enables the cost calculation handlers.
    ''' </summary>
    Private Sub ShowModeTwoAltC(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ShowModeTwoAltCButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try


            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Visible
            SlotCanvas16.Visibility = Visibility.Hidden
            ButtonBudget.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Shows ItemList2 alone among the ten controls; since ActionButton4 is hidden, the cost
    ''' handlers stop updating until a mode-two button is clicked again.
    ''' </summary>
    Private Sub ShowModeThree(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ShowModeThreeButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try


            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Visible
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Hidden
            ButtonBudget.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden

        Catch ex As Exception
            ' As in the other mode handlers, an error inside the Try is logged and swallowed, so
            ' any visibility changes already applied stay in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally


        End Try
    End Sub

End Class
