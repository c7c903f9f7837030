' Handlers behind a release-planning panel. AddSelectedItem moves a chosen marketing strategy from
' ItemList2 into ItemList1. It checks Quantity against an EventCount threshold that gets looser as
' account credibility rises. The four RollSlider handlers pick a random amount from a band set by
' the account's intellect level. Each writes that amount into its slider, and the four slider
' handlers multiply the amount by the savings value of the category chosen in a paired combo box.
' Amount A, B, C, D feeds cost E, F, G, H, and every handler shows ScoreOne..ScoreFour plus those
' shared costs as the running total.
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

#Region " Releass "
    '##################################################################
    '
    'this sub checks the selected strategy and adds it to the release
    'list if the values are correct
    '
    '##################################################################
    Private Sub AddSelectedItem(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles AddSelectedItemButton.Click
        ' Every handler forces en-US for the thread first, so numbers concatenated into label text
        ' and passed to ScoreHelpers.FormatNumber follow one set of conventions whatever the
        ' machine's regional settings are.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Dim i As Integer = 0
        Dim m As Integer = 0
        Dim Credibility As Integer = 0
        Dim Condition As Boolean = False
        Dim CondResult As Integer = 0
        Try
            ' The credibility tier read here picks how far below EventCount the quantity may fall
            ' and still be accepted.
            Credibility = BatchProcessor.SelectFromDatabase(0, "Account_Usercredibility")

            ' With nothing selected nothing happens and no message is shown.
            If ItemList2.SelectedIndex <> -1 Then
                ' Scans the 11 strategy slots (0 to 10) for the selected name. Only the first
                ' match is processed, because both outcomes below leave the loop. If no slot
                ' matches, the method ends silently.
                For i = 0 To 10
                    If CStr(ItemList2.SelectedItem) = RecordStore.MarketingStrategiesName(i) Then
                        ' A Quantity of 1, the value it is reset to after a successful add, is
                        ' rejected, as is anything above 70. In those cases Condition keeps its
                        ' initial False and the failure message is shown.
                        If Quantity > 1 And Quantity <= 70 Then
                            ' Each strategy has its own minimum usability. Falling below it fails
                            ' regardless of credibility.
                            If Quantity >= RecordStore.MarketingMinUsability(i) Then
                                ' Credibility 0 to 25 needs the full EventCount. A negative
                                ' credibility matches no tier, so Condition stays False.
                                If Credibility >= 0 And Credibility <= 25 Then
                                    If Quantity >= EventCount Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If
                                ElseIf Credibility >= 26 And Credibility <= 40 Then
                                    ' The threshold is EventCount reduced by a percentage and
                                    ' stored in an Integer. For example, EventCount 40 gives 40 -
                                    ' 40*2/100 = 39.2, which becomes 39, so Quantity must be at
                                    ' least 39.
                                    CondResult = EventCount - EventCount * 2 / 100
                                    If Quantity >= CondResult Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If
                                ElseIf Credibility >= 41 And Credibility <= 60 Then
                                    ' 5% allowance. With EventCount 40 the threshold is 40 - 2 =
                                    ' 38.
                                    CondResult = EventCount - EventCount * 5 / 100
                                    If Quantity >= CondResult Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If
                                ElseIf Credibility >= 61 And Credibility <= 70 Then
                                    ' 8% allowance. With EventCount 40 the threshold is 40 - 3.2 =
                                    ' 36.8, which becomes 37 in the Integer.
                                    CondResult = EventCount - EventCount * 8 / 100
                                    If Quantity >= CondResult Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If
                                ElseIf Credibility >= 71 And Credibility <= 90 Then
                                    ' 15% allowance. With EventCount 40 the threshold is 40 - 6 =
                                    ' 34.
                                    CondResult = EventCount - EventCount * 15 / 100
                                    If Quantity >= CondResult Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If
                                ElseIf Credibility >= 91 Then
                                    ' 20% allowance, the loosest tier, with no upper bound on
                                    ' credibility. With EventCount 40 the threshold is 32.
                                    CondResult = EventCount - EventCount * 20 / 100
                                    If Quantity >= CondResult Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If
                                End If
                            Else
                                ' Reached when Quantity is below the strategy's minimum usability.
                                Condition = False
                            End If
                        End If

                        ' On success a stale failure message is cleared, so the label only ever
                        ' shows the latest outcome.
                        If Condition = True Then
                            InfoLabel24.Content = Nothing
                            ' The strategy moves between lists. Adding to ItemList1 before
                            ' removing from ItemList2 keeps SelectedItem valid for the Remove
                            ' call.
                            ItemList1.Items.Add(RecordStore.MarketingStrategiesName(i))
                            ItemList2.Items.Remove(ItemList2.SelectedItem)
                            ' EventIndex accumulates the rounded-up quantities of all added
                            ' strategies. The same rounded value is stored per slot below, so the
                            ' two stay consistent.
                            EventIndex += Math.Ceiling(Quantity)
                            ' Records the strategy in the first free slot of the 11 parallel
                            ' EventLabels/EventOrders entries. VB's = treats Nothing and an empty
                            ' string alike, so either counts as free. If all 11 slots are taken,
                            ' the item is still moved in the lists but is not recorded here.
                            For m = 0 To 10
                                If EventLabels(m) = String.Empty Then
                                    EventLabels(m) = RecordStore.MarketingStrategiesName(i)
                                    EventOrders(m) = Math.Ceiling(Quantity)
                                    Exit For
                                End If
                            Next
                            ' Resetting Quantity to 1 means the next add fails the range check
                            ' above until Quantity is raised again.
                            Quantity = 1
                            Exit For
                        ElseIf Condition = False Then
                            ' Shown for every rejection path: a quantity out of range, below the
                            ' minimum, under the credibility threshold, or a negative credibility.
                            InfoLabel24.Content = "Release points range not sufficient!"
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ExceptionFail As Exception
            ' Exceptions are logged and swallowed, so a failed add leaves the lists as they were
            ' at the point of failure and the UI keeps running.
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
            i = 0
            m = 0
            Credibility = 0
            Condition = False
            CondResult = 0
        End Try
    End Sub

    '##################################################################
    '
    'this sub who will calculate runnig releases invest budget
    '
    '##################################################################
    Private Sub RollSliderOne(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles RollSliderOneButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        ' Intellect level selects the band for the random amount. Higher levels give larger bands,
        ' for example 0 to 20 gives 50 to 1000 and 71 to 80 gives 6500 to 8000.
        Dim intellectLevel As Integer = BatchProcessor.SelectFromDatabase(0, "Account_Intellectual")
        Dim TotalSavingAmount As Long = 0
        Dim i As Integer = 0
        Try
            ' Level 90 matches the 81 to 90 branch before the last one, so only 91 and above reach
            ' the top band. A negative level matches nothing and ExtraA keeps its previous value.
            If intellectLevel >= 0 And intellectLevel <= 20 Then
                ExtraA = ScoreHelpers.RandomBetween(50, 1000)
            ElseIf intellectLevel >= 21 And intellectLevel <= 30 Then
                ExtraA = ScoreHelpers.RandomBetween(1000, 2200)
            ElseIf intellectLevel >= 31 And intellectLevel <= 40 Then
                ExtraA = ScoreHelpers.RandomBetween(2200, 3000)
            ElseIf intellectLevel >= 41 And intellectLevel <= 50 Then
                ExtraA = ScoreHelpers.RandomBetween(3000, 4000)
            ElseIf intellectLevel >= 51 And intellectLevel <= 60 Then
                ExtraA = ScoreHelpers.RandomBetween(4000, 5000)
            ElseIf intellectLevel >= 61 And intellectLevel <= 70 Then
                ExtraA = ScoreHelpers.RandomBetween(5000, 6500)
            ElseIf intellectLevel >= 71 And intellectLevel <= 80 Then
                ExtraA = ScoreHelpers.RandomBetween(6500, 8000)
            ElseIf intellectLevel >= 81 And intellectLevel <= 90 Then
                ExtraA = ScoreHelpers.RandomBetween(8000, 9900)
            ElseIf intellectLevel >= 90 Then
                ExtraA = ScoreHelpers.RandomBetween(9900, 10000)
            End If
            ' Shows the rolled amount right away. The slider change below can replace it with the
            ' value the slider actually accepts.
            NumberOfNewLeadsLabel.Content = Translations.Amount & ": " & ExtraA
            ' Setting Value raises ReleaseNameSlider.ValueChanged whenever the value changes.
            ' OnSliderOneChanged then recomputes ExtraA from the slider (rounded up, and within
            ' the slider's Minimum and Maximum) and refreshes the cost and total.
            ReleaseNameSlider.Value = ExtraA
            TotalSavingAmount = 0
            ' With no category chosen, ExtraE keeps whatever cost it last held, and only the total
            ' is refreshed.
            If ReleasePriceComboBox.SelectedIndex <> -1 Then
                ' Scans the 151 category names (0 to 150) for the combo box's selection and uses
                ' the savings value at the matching index.
                For i = 0 To 150
                    If CStr(ReleasePriceComboBox.SelectedItem) = RecordStore.saelStrategiesCategoryName(i) Then
                        ' The cost is amount times the category's savings value. For example,
                        ' ExtraA 1200 and a savings value of 3 give 3600.
                        ReleasePriceLabel.Content = ScoreHelpers.FormatNumber(ExtraA * RecordStore.saelStrategiesCategorySavingsValues(i))
                        ' ExtraE is shared with OnSliderOneChanged and the other roll handlers,
                        ' which all add it into the running total.
                        ExtraE = ExtraA * RecordStore.saelStrategiesCategorySavingsValues(i)
                        Exit For
                    End If
                Next
            End If
            ' The sum uses the stored costs of all four sliders, not just this one, so it reflects
            ' the last state of every panel.
            TotalSavingAmount = ExtraE + ExtraF + ExtraG + ExtraH
            ' The displayed total is the four scores plus the four slider costs. ExtraI, the bonus
            ' slider's value, is not included here.
            RunningSavingsAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + TotalSavingAmount)
        Catch ExceptionFail As Exception
            ' Errors are logged only, and the labels keep whatever was written before the failure.
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
            intellectLevel = 0
            TotalSavingAmount = 0
            i = 0
        End Try
    End Sub

    '##################################################################
    '
    'this sub who will calculate runnig releases invest budget
    '
    '##################################################################
    Private Sub RollSliderTwo(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles RollSliderTwoButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        ' Same flow as RollSliderOne, but for amount B, VolumeSlider, ChooseStrategyComboBox and
        ' cost ExtraF.
        Dim intellectLevel As Integer = BatchProcessor.SelectFromDatabase(0, "Account_Intellectual")
        Dim TotalSavingAmount As Long = 0
        Dim i As Integer = 0
        Try
            ' Bands here run from 250 to 2000. As above, level 90 takes the 81 to 90 band and
            ' negative levels leave ExtraB unchanged.
            If intellectLevel >= 0 And intellectLevel <= 20 Then
                ExtraB = ScoreHelpers.RandomBetween(250, 650)
            ElseIf intellectLevel >= 21 And intellectLevel <= 30 Then
                ExtraB = ScoreHelpers.RandomBetween(650, 850)
            ElseIf intellectLevel >= 31 And intellectLevel <= 40 Then
                ExtraB = ScoreHelpers.RandomBetween(850, 1000)
            ElseIf intellectLevel >= 41 And intellectLevel <= 50 Then
                ExtraB = ScoreHelpers.RandomBetween(1000, 1100)
            ElseIf intellectLevel >= 51 And intellectLevel <= 60 Then
                ExtraB = ScoreHelpers.RandomBetween(1100, 1250)
            ElseIf intellectLevel >= 61 And intellectLevel <= 70 Then
                ExtraB = ScoreHelpers.RandomBetween(1250, 1500)
            ElseIf intellectLevel >= 71 And intellectLevel <= 80 Then
                ExtraB = ScoreHelpers.RandomBetween(1500, 1700)
            ElseIf intellectLevel >= 81 And intellectLevel <= 90 Then
                ExtraB = ScoreHelpers.RandomBetween(1700, 1900)
            ElseIf intellectLevel >= 90 Then
                ExtraB = ScoreHelpers.RandomBetween(1900, 2000)
            End If
            NumberofReleasesLabel.Content = Translations.Amount & ": " & ExtraB
            ' Raises VolumeSlider.ValueChanged, so OnSliderTwoChanged recomputes ExtraB and ExtraF
            ' from the slider's accepted value.
            VolumeSlider.Value = ExtraB
            TotalSavingAmount = 0
            ' Without a selected category ExtraF keeps its previous cost.
            If ChooseStrategyComboBox.SelectedIndex <> -1 Then
                For i = 0 To 150
                    If CStr(ChooseStrategyComboBox.SelectedItem) = RecordStore.saelStrategiesCategoryName(i) Then
                        RunningReleaseCostLabel.Content = ScoreHelpers.FormatNumber(ExtraB * RecordStore.saelStrategiesCategorySavingsValues(i))
                        ' For example, ExtraB 700 with a savings value of 2 gives ExtraF 1400.
                        ExtraF = ExtraB * RecordStore.saelStrategiesCategorySavingsValues(i)
                        Exit For
                    End If
                Next
            End If
            ' The total is rebuilt from all four shared costs, so this slider's new cost replaces
            ' only its own share.
            TotalSavingAmount = ExtraE + ExtraF + ExtraG + ExtraH
            RunningSavingsAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + TotalSavingAmount)
        Catch ExceptionFail As Exception
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
            intellectLevel = 0
            TotalSavingAmount = 0
            i = 0
        End Try
    End Sub

    '##################################################################
    '
    'this sub who will calculate runnig releases invest budget
    '
    '##################################################################
    Private Sub RollSliderThree(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles RollSliderThreeButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        ' Same flow again, for amount C, BrightnessSlider, LeadsPriceComboBox and cost ExtraG.
        Dim intellectLevel As Integer = BatchProcessor.SelectFromDatabase(0, "Account_Intellectual")
        Dim TotalSavingAmount As Long = 0
        Dim i As Integer = 0
        Try
            ' Bands here run from 500 to 6000. A negative level leaves ExtraC unchanged.
            If intellectLevel >= 0 And intellectLevel <= 20 Then
                ExtraC = ScoreHelpers.RandomBetween(500, 1000)
            ElseIf intellectLevel >= 21 And intellectLevel <= 30 Then
                ExtraC = ScoreHelpers.RandomBetween(1000, 1500)
            ElseIf intellectLevel >= 31 And intellectLevel <= 40 Then
                ExtraC = ScoreHelpers.RandomBetween(1500, 2200)
            ElseIf intellectLevel >= 41 And intellectLevel <= 50 Then
                ExtraC = ScoreHelpers.RandomBetween(2200, 3000)
            ElseIf intellectLevel >= 51 And intellectLevel <= 60 Then
                ExtraC = ScoreHelpers.RandomBetween(3000, 4000)
            ElseIf intellectLevel >= 61 And intellectLevel <= 70 Then
                ExtraC = ScoreHelpers.RandomBetween(4000, 4500)
            ElseIf intellectLevel >= 71 And intellectLevel <= 80 Then
                ExtraC = ScoreHelpers.RandomBetween(4500, 5200)
            ElseIf intellectLevel >= 81 And intellectLevel <= 90 Then
                ExtraC = ScoreHelpers.RandomBetween(5200, 5900)
            ElseIf intellectLevel >= 90 Then
                ExtraC = ScoreHelpers.RandomBetween(5900, 6000)
            End If
            NumbeOfLeadsLabel.Content = Translations.Amount & ": " & ExtraC
            ' Raises BrightnessSlider.ValueChanged, so OnSliderThreeChanged recomputes ExtraC and
            ' ExtraG from the slider's accepted value.
            BrightnessSlider.Value = ExtraC
            TotalSavingAmount = 0
            If LeadsPriceComboBox.SelectedIndex <> -1 Then
                For i = 0 To 150
                    If CStr(LeadsPriceComboBox.SelectedItem) = RecordStore.saelStrategiesCategoryName(i) Then
                        LeadsPriceLabel.Content = ScoreHelpers.FormatNumber(ExtraC * RecordStore.saelStrategiesCategorySavingsValues(i))
                        ' ExtraG becomes this panel's share of the running total.
                        ExtraG = ExtraC * RecordStore.saelStrategiesCategorySavingsValues(i)
                        Exit For
                    End If
                Next
            End If
            ' The other three shares come from the last roll or slider move of their own panels.
            TotalSavingAmount = ExtraE + ExtraF + ExtraG + ExtraH
            RunningSavingsAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + TotalSavingAmount)
        Catch ExceptionFail As Exception
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
            intellectLevel = 0
            TotalSavingAmount = 0
            i = 0
        End Try
    End Sub

    '##################################################################
    '
    'this sub who will calculate runnig releases invest budget
    '
    '##################################################################
    Private Sub RollSliderFour(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles RollSliderFourButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        ' Same flow for amount D, ContrastSlider, ExportFromLeadPricesComboBox and cost ExtraH.
        Dim intellectLevel As Integer = BatchProcessor.SelectFromDatabase(0, "Account_Intellectual")
        Dim TotalSavingAmount As Long = 0
        Dim i As Integer = 0
        Try
            ' Bands here run from 500 to 5000. A negative level leaves ExtraD unchanged.
            If intellectLevel >= 0 And intellectLevel <= 20 Then
                ExtraD = ScoreHelpers.RandomBetween(500, 1250)
            ElseIf intellectLevel >= 21 And intellectLevel <= 30 Then
                ExtraD = ScoreHelpers.RandomBetween(1250, 2000)
            ElseIf intellectLevel >= 31 And intellectLevel <= 40 Then
                ExtraD = ScoreHelpers.RandomBetween(2000, 2500)
            ElseIf intellectLevel >= 41 And intellectLevel <= 50 Then
                ExtraD = ScoreHelpers.RandomBetween(2500, 3200)
            ElseIf intellectLevel >= 51 And intellectLevel <= 60 Then
                ExtraD = ScoreHelpers.RandomBetween(3200, 3750)
            ElseIf intellectLevel >= 61 And intellectLevel <= 70 Then
                ExtraD = ScoreHelpers.RandomBetween(3750, 4000)
            ElseIf intellectLevel >= 71 And intellectLevel <= 80 Then
                ExtraD = ScoreHelpers.RandomBetween(4000, 4500)
            ElseIf intellectLevel >= 81 And intellectLevel <= 90 Then
                ExtraD = ScoreHelpers.RandomBetween(4500, 4900)
            ElseIf intellectLevel >= 90 Then
                ExtraD = ScoreHelpers.RandomBetween(4900, 5000)
            End If
            NumberOfExportsFromLeadsLabel.Content = Translations.Amount & ": " & ExtraD
            ' Raises ContrastSlider.ValueChanged, so OnSliderFourChanged recomputes ExtraD and
            ' ExtraH from the slider's accepted value.
            ContrastSlider.Value = ExtraD
            TotalSavingAmount = 0
            If ExportFromLeadPricesComboBox.SelectedIndex <> -1 Then
                For i = 0 To 150
                    If CStr(ExportFromLeadPricesComboBox.SelectedItem) = RecordStore.saelStrategiesCategoryName(i) Then
                        ExportFromLeadsPriceLabel.Content = ScoreHelpers.FormatNumber(ExtraD * RecordStore.saelStrategiesCategorySavingsValues(i))
                        ' ExtraH becomes this panel's share of the running total.
                        ExtraH = ExtraD * RecordStore.saelStrategiesCategorySavingsValues(i)
                        Exit For
                    End If
                Next
            End If
            ' The total again combines all four stored costs with the four scores.
            TotalSavingAmount = ExtraE + ExtraF + ExtraG + ExtraH
            RunningSavingsAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + TotalSavingAmount)
        Catch ExceptionFail As Exception
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
            intellectLevel = 0
            TotalSavingAmount = 0
            i = 0
        End Try
    End Sub

    '##################################################################
    '
    'calculating Release Name value
    '
    '##################################################################
    Private Sub OnSliderOneChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles ReleaseNameSlider.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Dim i As Integer = 0
        Dim ResultOfTotal As Long = 0
        Try
            ' ValueChanged can fire while initial slider values are applied, before the control
            ' has loaded. The guard skips all work until then, including updates to the shared
            ' amounts.
            If Me.IsLoaded() Then
                ' The slider value is rounded up, so 12.1 becomes amount 13. This handler
                ' overwrites whatever RollSliderOne stored, which keeps ExtraA equal to what the
                ' slider shows.
                ExtraA = Math.Ceiling(ReleaseNameSlider.Value)
                NumberOfNewLeadsLabel.Content = Translations.Amount & ": " & ExtraA
                ' With no category selected, ExtraE is left as it was and only the total is
                ' refreshed.
                If ReleasePriceComboBox.SelectedIndex <> -1 Then
                    For i = 0 To 150
                        If CStr(ReleasePriceComboBox.SelectedItem) = RecordStore.saelStrategiesCategoryName(i) Then
                            ReleasePriceLabel.Content = ScoreHelpers.FormatNumber(ExtraA * RecordStore.saelStrategiesCategorySavingsValues(i))
                            ' Keeps ExtraE in step with the amount just read, for example 13 times
                            ' a savings value of 4 gives 52.
                            ExtraE = ExtraA * RecordStore.saelStrategiesCategorySavingsValues(i)
                            Exit For
                        End If
                    Next
                End If
                ' Moving one slider changes only its own cost, while the total still combines all
                ' four.
                ResultOfTotal = ExtraE + ExtraF + ExtraG + ExtraH
                ' Like the roll handlers, this total leaves out ExtraI, so moving this slider
                ' removes the bonus amount from the displayed total.
                RunningSavingsAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + ResultOfTotal)
            End If
        Catch ExceptionFail As Exception
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
            ResultOfTotal = 0
            i = 0
        End Try
    End Sub

    '##################################################################
    '
    'calculating release list 
    '
    '##################################################################
    Private Sub OnSliderTwoChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles VolumeSlider.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Dim i As Integer = 0
        Dim ResultOfTotal As Long = 0
        Try
            If Me.IsLoaded() Then
                ' Rounds VolumeSlider's value up into ExtraB, for example 99.2 becomes 100.
                ExtraB = Math.Ceiling(VolumeSlider.Value)
                NumberofReleasesLabel.Content = Translations.Amount & ": " & ExtraB
                ' No category selected means ExtraF keeps its previous cost.
                If ChooseStrategyComboBox.SelectedIndex <> -1 Then
                    For i = 0 To 150
                        If CStr(ChooseStrategyComboBox.SelectedItem) = RecordStore.saelStrategiesCategoryName(i) Then
                            RunningReleaseCostLabel.Content = ScoreHelpers.FormatNumber(ExtraB * RecordStore.saelStrategiesCategorySavingsValues(i))
                            ' Keeps ExtraF in step with the slider amount.
                            ExtraF = ExtraB * RecordStore.saelStrategiesCategorySavingsValues(i)
                            Exit For
                        End If
                    Next
                End If
                ' The sum of the four panel costs, without ExtraI.
                ResultOfTotal = ExtraE + ExtraF + ExtraG + ExtraH
                RunningSavingsAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + ResultOfTotal)
            End If
        Catch ExceptionFail As Exception
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
            ResultOfTotal = 0
            i = 0
        End Try
    End Sub

    '##################################################################
    '
    'calculating leads
    '
    '##################################################################
    Private Sub OnSliderThreeChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles BrightnessSlider.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Dim i As Integer = 0
        Dim ResultOfTotal As Long = 0
        Try
            If Me.IsLoaded() Then
                ' Rounds BrightnessSlider's value up into ExtraC.
                ExtraC = Math.Ceiling(BrightnessSlider.Value)
                NumbeOfLeadsLabel.Content = Translations.Amount & ": " & ExtraC
                ' No category selected means ExtraG keeps its previous cost.
                If LeadsPriceComboBox.SelectedIndex <> -1 Then
                    For i = 0 To 150
                        If CStr(LeadsPriceComboBox.SelectedItem) = RecordStore.saelStrategiesCategoryName(i) Then
                            LeadsPriceLabel.Content = ScoreHelpers.FormatNumber(ExtraC * RecordStore.saelStrategiesCategorySavingsValues(i))
                            ' Keeps ExtraG in step with the slider amount.
                            ExtraG = ExtraC * RecordStore.saelStrategiesCategorySavingsValues(i)
                            Exit For
                        End If
                    Next
                End If
                ' The sum of the four panel costs, without ExtraI.
                ResultOfTotal = ExtraE + ExtraF + ExtraG + ExtraH
                RunningSavingsAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + ResultOfTotal)
            End If
        Catch ExceptionFail As Exception
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
            ResultOfTotal = 0
            i = 0
        End Try
    End Sub

    '##################################################################
    '
    'calculating exports from leads
    '
    '##################################################################
    Private Sub OnSliderFourChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles ContrastSlider.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Dim i As Integer = 0
        Dim ResultOfTotal As Long = 0
        Try
            If Me.IsLoaded() Then
                ' Rounds ContrastSlider's value up into ExtraD.
                ExtraD = Math.Ceiling(ContrastSlider.Value)
                NumberOfExportsFromLeadsLabel.Content = Translations.Amount & ": " & ExtraD
                ' No category selected means ExtraH keeps its previous cost.
                If ExportFromLeadPricesComboBox.SelectedIndex <> -1 Then
                    For i = 0 To 150
                        If CStr(ExportFromLeadPricesComboBox.SelectedItem) = RecordStore.saelStrategiesCategoryName(i) Then
                            ExportFromLeadsPriceLabel.Content = ScoreHelpers.FormatNumber(ExtraD * RecordStore.saelStrategiesCategorySavingsValues(i))
                            ' Keeps ExtraH in step with the slider amount.
                            ExtraH = ExtraD * RecordStore.saelStrategiesCategorySavingsValues(i)
                            Exit For
                        End If
                    Next
                End If
                ' The sum of the four panel costs, without ExtraI.
                ResultOfTotal = ExtraE + ExtraF + ExtraG + ExtraH
                RunningSavingsAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + ResultOfTotal)
            End If
        Catch ExceptionFail As Exception
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
            ResultOfTotal = 0
            i = 0
        End Try
    End Sub

    '##################################################################
    '
    'General Investment Slider
    '
    '##################################################################
    Private Sub OnBonusSliderChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles ZoomSlider.ValueChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Try
            ' Skips work until the control has loaded, as in the other slider handlers.
            If Me.IsLoaded() Then
                ' ExtraI is taken straight from the slider, rounded up, with no category
                ' multiplier.
                ExtraI = Math.Ceiling(ZoomSlider.Value)
                InvestingDoneWellHoursLabel.Content = ScoreHelpers.FormatNumber(ExtraI)
                ' Only this handler adds ExtraI to the displayed total. After any other slider or
                ' roll, the shown total goes back to excluding it.
                RunningSavingsAmountLabel.Content = ScoreHelpers.FormatNumber(ScoreOne + ScoreTwo + ScoreThree + ScoreFour + ExtraE + ExtraF + ExtraG + ExtraH + ExtraI)
            End If
        Catch ExceptionFail As Exception
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Hides the release-list panel (both lists, their buttons, SlotCanvas16 and CoverImage14) and
    ''' leaves ActionButton67 as the visible control.
    ''' </summary>
    Private Sub ResetPanelVisibility(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ResetPanelVisibilityButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Try
            ItemList1.Visibility = Visibility.Hidden
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Hidden
            AddInReleaseListButton.Visibility = Visibility.Hidden
            ' ActionButton67 is the only element this reset makes visible. ActionButton1 stays
            ' hidden, unlike in CheckItemsAndReset.
            ActionButton67.Visibility = Visibility.Visible
            ActionButton1.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden
        Catch ExceptionFail As Exception
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
        End Try
    End Sub

    '##################################################################
    '
    'checking the release list and switching the panels
    '
    '##################################################################
    Private Sub CheckItemsAndReset(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles CheckItemsAndResetButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Try
            ' An empty ItemList1 only adds a message box. Both branches then leave the same
            ' layout, with everything hidden except ActionButton1.
            If ItemList1.Items.Count() <= 0 Then
                ' MsgBox blocks until dismissed, so the panels switch only after the user closes
                ' it.
                MsgBox(Translations.SelectBeforeDelete)
                ItemList1.Visibility = Visibility.Hidden
                ItemList2.Visibility = Visibility.Hidden
                ActionButton4.Visibility = Visibility.Hidden
                SlotCanvas16.Visibility = Visibility.Hidden
                AddInReleaseListButton.Visibility = Visibility.Hidden
                ActionButton67.Visibility = Visibility.Hidden
                ActionButton1.Visibility = Visibility.Visible
                CoverImage14.Visibility = Visibility.Hidden
                ActionButton2.Visibility = Visibility.Hidden
                ActionButton3.Visibility = Visibility.Hidden
            Else
                ' With at least one strategy in ItemList1, the panel closes without a message. The
                ' added items and the EventLabels/EventOrders slots are left untouched.
                ItemList1.Visibility = Visibility.Hidden
                ItemList2.Visibility = Visibility.Hidden
                ActionButton4.Visibility = Visibility.Hidden
                SlotCanvas16.Visibility = Visibility.Hidden
                AddInReleaseListButton.Visibility = Visibility.Hidden
                ActionButton67.Visibility = Visibility.Hidden
                ActionButton1.Visibility = Visibility.Visible
                CoverImage14.Visibility = Visibility.Hidden
                ActionButton2.Visibility = Visibility.Hidden
                ActionButton3.Visibility = Visibility.Hidden
            End If
        Catch ExceptionFail As Exception
            ' Visibility errors are logged and swallowed, so a partially switched layout can
            ' remain on screen.
            ScoreHelpers.WriteErrorLog(Translations.ShortErrDlg1 & ExceptionFail.Message & Translations.ShortErrDlg3 & ExceptionFail.ToString)
        Finally
        End Try
    End Sub
#End Region

End Class
