' Turns stats read from RecordStore into four cost estimates, and drives a few other buttons and
' click targets on the same control. EstimateReleaseCosts asks for confirmation and averages three
' stats over the filled slots of one RecordStore row. It looks up four base costs by band from
' values chosen by DataFileImporter.IntValueThree, cuts every cost by one percentage built from
' the three averages, and writes the results to four up-down controls. The generate handlers set
' SelectedUniversity and a caption before calling UpdateBudget with a fixed number, the cat
' handlers write fixed values into RecordStore, and the rest switch element visibility. Handlers
' wrapped in Try log any exception through ScoreHelpers.WriteErrorLog and return without
' rethrowing.
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

    ''' <summary>
    ''' Builds four cost figures in three stages: it sums three per-slot stats, maps four stats to
    ''' base costs through fixed band tables, then applies one combined percentage cut to all four.
    ''' Nothing runs unless the user confirms, and any exception is logged rather than shown.
    ''' </summary>
    Private Sub EstimateReleaseCosts(e As Object, ev As RoutedEventArgs) Handles EstimateReleaseCostsButton.Click
        ' Both cultures are set from the same decoded name, with user overrides allowed, so the
        ' CStr calls that fill the up-down texts format numbers under that culture rather than
        ' whatever the thread had before.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim xout As Integer = 0
        Dim yout As Integer = 0
        Dim firstCost As Long = 0
        Dim secondCost As Long = 0
        Dim thirdCost As Long = 0
        Dim fourthCost As Long = 0

        Dim fn As Integer = 0
        Dim sc As Integer = 0
        Dim bs As Integer = 0
        Dim pi As Integer = 0
        Dim it As Integer = 0
        Dim sr As Integer = 0
        Dim iv As Integer = 0
        Dim cutPercent As Integer = 0

        Dim fn1 As String = Nothing
        Dim sc1 As String = Nothing
        Dim icon As MsgBoxStyle = Nothing
        Dim result As MsgBoxResult = Nothing
        ' t is not initialised explicitly, but an Integer local starts at 0, so the count begins
        ' from zero on every click.
        Dim t As Integer
        Try
            ' The flags add up to an OK/Cancel question box whose second button, Cancel, is the
            ' default, so pressing Enter does not start the estimate.
            icon = vbOKCancel + vbQuestion + vbDefaultButton2
            result = MsgBox(StringDecoder.GetString(1203241360), icon, StringDecoder.GetString(1203241326))
            ' Any answer other than OK, including closing the box, skips the whole calculation and
            ' leaves the four controls untouched.
            If result = MsgBoxResult.Ok Then
                ' The loop covers 16 slots, 0 through 15 inclusive, all in the row chosen by
                ' DataFileImporter.IntValueSix.
                For xout = 0 To 15
                    ' A slot counts as filled only when its amb entry is not the empty string. Its
                    ' three stats are added only then, so stats stored in empty slots never reach
                    ' the sums.
                    If RecordStore.amb(DataFileImporter.IntValueSix, xout) <> String.Empty Then
                        it = it + RecordStore.amh(DataFileImporter.IntValueSix, xout)
                        sr = sr + RecordStore.ami(DataFileImporter.IntValueSix, xout)
                        iv = iv + RecordStore.amj(DataFileImporter.IntValueSix, xout)
                        ' t ends as the number of filled slots, so gaps in the table do not
                        ' change the averages below.
                        t = t + 1
                    End If
                Next
                ' Only the values 1 and 2 pick a source. Any other value leaves fn, sc, bs and pi
                ' at 0, which falls in the lowest band of each table and gives the smallest base
                ' cost.
                If DataFileImporter.IntValueThree = 1 Then
                    fn = RecordStore.vi(DataFileImporter.IntValueTwo)
                    sc = RecordStore.vj(DataFileImporter.IntValueTwo)
                    bs = RecordStore.vl(DataFileImporter.IntValueTwo)
                    pi = RecordStore.vk(DataFileImporter.IntValueTwo)
                ElseIf DataFileImporter.IntValueThree = 2 Then
                    fn = RecordStore.aag(DataFileImporter.IntValueTwo)
                    sc = RecordStore.aah(DataFileImporter.IntValueTwo)
                    bs = RecordStore.aaj(DataFileImporter.IntValueTwo)
                    pi = RecordStore.aai(DataFileImporter.IntValueTwo)
                End If

                ' Each stat is mapped to a base cost by bands of ten: 0 to 10, 11 to 20 and so on
                ' up to 91 to 1000. For example, fn = 55 lands in 51 To 60 and gives 380000. A
                ' value below 0 or above 1000 matches no Case, so that cost stays 0.
                Select Case fn
                    Case 0 To 10
                        firstCost = firstCost + 50000
                    Case 11 To 20
                        firstCost = firstCost + 80000
                    Case 21 To 30
                        firstCost = firstCost + 120000
                    Case 31 To 40
                        firstCost = firstCost + 170000
                    Case 41 To 50
                        firstCost = firstCost + 300000
                    Case 51 To 60
                        firstCost = firstCost + 380000
                    Case 61 To 70
                        firstCost = firstCost + 500000
                    Case 71 To 80
                        firstCost = firstCost + 700000
                    Case 81 To 90
                        firstCost = firstCost + 900000
                    Case 91 To 1000
                        firstCost = firstCost + 1700000
                End Select

                ' Same band boundaries as above with a different price table; sc = 15 gives 75000.
                Select Case sc
                    Case 0 To 10
                        secondCost = secondCost + 40000
                    Case 11 To 20
                        secondCost = secondCost + 75000
                    Case 21 To 30
                        secondCost = secondCost + 120000
                    Case 31 To 40
                        secondCost = secondCost + 150000
                    Case 41 To 50
                        secondCost = secondCost + 200000
                    Case 51 To 60
                        secondCost = secondCost + 270000
                    Case 61 To 70
                        secondCost = secondCost + 320000
                    Case 71 To 80
                        secondCost = secondCost + 400000
                    Case 81 To 90
                        secondCost = secondCost + 600000
                    Case 91 To 1000
                        secondCost = secondCost + 800000
                End Select

                ' bs = 72 lands in 71 To 80 and gives 450000.
                Select Case bs
                    Case 0 To 10
                        thirdCost = thirdCost + 45000
                    Case 11 To 20
                        thirdCost = thirdCost + 80000
                    Case 21 To 30
                        thirdCost = thirdCost + 120000
                    Case 31 To 40
                        thirdCost = thirdCost + 150000
                    Case 41 To 50
                        thirdCost = thirdCost + 210000
                    Case 51 To 60
                        thirdCost = thirdCost + 250000
                    Case 61 To 70
                        thirdCost = thirdCost + 300000
                    Case 71 To 80
                        thirdCost = thirdCost + 450000
                    Case 81 To 90
                        thirdCost = thirdCost + 600000
                    Case 91 To 1000
                        thirdCost = thirdCost + 800000
                End Select

                ' pi = 95 lands in 91 To 1000 and gives 700000. All four tables rise with the
                ' stat, so a higher stat never costs less.
                Select Case pi
                    Case 0 To 10
                        fourthCost = fourthCost + 35000
                    Case 11 To 20
                        fourthCost = fourthCost + 55000
                    Case 21 To 30
                        fourthCost = fourthCost + 80000
                    Case 31 To 40
                        fourthCost = fourthCost + 100000
                    Case 41 To 50
                        fourthCost = fourthCost + 150000
                    Case 51 To 60
                        fourthCost = fourthCost + 250000
                    Case 61 To 70
                        fourthCost = fourthCost + 300000
                    Case 71 To 80
                        fourthCost = fourthCost + 380000
                    Case 81 To 90
                        fourthCost = fourthCost + 600000
                    Case 91 To 1000
                        fourthCost = fourthCost + 700000
                End Select

                ' The / operator on two Integers gives a Double, so averages like 10.5 are
                ' possible. It is rounded down so that it always falls in one band. If no slot was
                ' filled, t is 0 and 0 / 0 gives NaN instead of an error. NaN matches no band here
                ' or in the two blocks below, so the cut stays 0.
                Select Case Math.Floor(it / t)
                    Case 0 To 10
                        cutPercent = 22
                    Case 11 To 20
                        cutPercent = 19
                    Case 21 To 30
                        cutPercent = 16
                    Case 31 To 40
                        cutPercent = 12
                    Case 41 To 50
                        cutPercent = 8
                    Case 51 To 60
                        cutPercent = 5
                    Case 61 To 70
                        cutPercent = 4
                    Case 71 To 80
                        cutPercent = 2
                    Case 81 To 90
                        cutPercent = 0
                    Case 91 To 1000
                        cutPercent = 0
                End Select

                ' This block and the next add to the value set by the first block, so the order
                ' matters only in that the first block assigns instead of adding. With 3 filled
                ' slots and sr summing to 45, the average is 15 and adds 22.
                Select Case Math.Floor(sr / t)
                    Case 0 To 10
                        cutPercent = cutPercent + 25
                    Case 11 To 20
                        cutPercent = cutPercent + 22
                    Case 21 To 30
                        cutPercent = cutPercent + 20
                    Case 31 To 40
                        cutPercent = cutPercent + 16
                    Case 41 To 50
                        cutPercent = cutPercent + 12
                    Case 51 To 60
                        cutPercent = cutPercent + 9
                    Case 61 To 70
                        cutPercent = cutPercent + 5
                    Case 71 To 80
                        cutPercent = cutPercent + 2
                    Case 81 To 90
                        cutPercent = cutPercent + 0
                    Case 91 To 1000
                        cutPercent = cutPercent + 0
                End Select

                ' After this block cutPercent lies between 0 and 57, since the lowest bands give
                ' 22 + 25 + 10. Every cost therefore keeps at least 43 percent of its base value.
                ' For example, averages of 35, 15 and 5 give 12 + 22 + 10 = 44 percent.
                Select Case Math.Floor(iv / t)
                    Case 0 To 10
                        cutPercent = cutPercent + 10
                    Case 11 To 20
                        cutPercent = cutPercent + 8
                    Case 21 To 30
                        cutPercent = cutPercent + 7
                    Case 31 To 40
                        cutPercent = cutPercent + 5
                    Case 41 To 50
                        cutPercent = cutPercent + 3
                    Case 51 To 60
                        cutPercent = cutPercent + 2
                    Case 61 To 70
                        cutPercent = cutPercent + 1
                    Case 71 To 80
                        cutPercent = cutPercent + 0
                    Case 81 To 90
                        cutPercent = cutPercent + 0
                    Case 91 To 1000
                        cutPercent = cutPercent + 0
                End Select

                ' The same percentage cuts all four costs. For example, a stat of 45 gives 300000;
                ' with cutPercent at 30 the cut is 90000, leaving 210000. CLng rounds halves to the
                ' nearest even number, so odd half-amounts may round either way.
                firstCost = firstCost - CLng(firstCost * cutPercent / 100)
                ' The product is a Long times an Integer, at most 1700000 times 57. It stays far
                ' within Long range before the division turns it into a Double.
                secondCost = secondCost - CLng(secondCost * cutPercent / 100)
                thirdCost = thirdCost - CLng(thirdCost * cutPercent / 100)
                fourthCost = fourthCost - CLng(fourthCost * cutPercent / 100)

                ' Each result is written to both Text and Value of its control, so the displayed
                ' text and the numeric value agree after the estimate.
                RawStakeOneUpDown.Text = CStr(firstCost)
                RawStakeOneUpDown.Value = firstCost
                RawStakeTwoUpDown.Text = CStr(secondCost)
                RawStakeTwoUpDown.Value = secondCost
                RawStakeThreeUpDown.Text = CStr(thirdCost)
                RawStakeThreeUpDown.Value = thirdCost
                RawStakeFourUpDown.Text = CStr(fourthCost)
                RawStakeFourUpDown.Value = fourthCost
            End If
        Catch ex As Exception
            ' The log entry joins a decoded prefix, the exception message, a decoded separator and
            ' the full exception text. The handler then ends normally, so the user sees no error
            ' and the controls keep whatever they held before the failure.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            xout = 0
            yout = 0
            firstCost = 0
            secondCost = 0
            thirdCost = 0
            fourthCost = 0

            fn = 0
            sc = 0
            bs = 0
            pi = 0
            it = 0
            sr = 0
            iv = 0
            cutPercent = 0
        End Try

    End Sub

    ''' <summary>
    ''' GenerateButton3 through GenerateButton7 share one pattern. When DurationCheckBox is ticked,
    ''' each sets SelectedUniversity and the CoverImage14 caption to its own decoded strings, then
    ''' calls UpdateBudget with its own number, 7 through 11 in button order.
    ''' </summary>
    Private Sub btn_generate3(e As Object, ev As RoutedEventArgs) Handles GenerateButton3.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' IsChecked is a nullable Boolean, so comparing it to True yields Nothing for an
            ' undetermined box. If treats that as False, and only a definite tick runs the body.
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = StringDecoder.GetString(1203259543)
                CoverImage14.Text = String.Empty
                CoverImage14.Text = StringDecoder.GetString(1203258620)
                ' SelectedUniversity is assigned before UpdateBudget is called, so any use
                ' UpdateBudget makes of it sees this button's value.
                UpdateBudget(7)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as btn_generate3, with its own strings and UpdateBudget(8).
    ''' </summary>
    Private Sub btn_generate4(e As Object, ev As RoutedEventArgs) Handles GenerateButton4.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = StringDecoder.GetString(1203259553)
                CoverImage14.Text = String.Empty
                CoverImage14.Text = StringDecoder.GetString(1203258436)
                UpdateBudget(8)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with UpdateBudget(9).
    ''' </summary>
    Private Sub btn_generate5(e As Object, ev As RoutedEventArgs) Handles GenerateButton5.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = StringDecoder.GetString(1203259577)
                CoverImage14.Text = String.Empty
                CoverImage14.Text = StringDecoder.GetString(1203258489)
                UpdateBudget(9)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with UpdateBudget(10).
    ''' </summary>
    Private Sub btn_generate6(e As Object, ev As RoutedEventArgs) Handles GenerateButton6.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = StringDecoder.GetString(1203259479)
                CoverImage14.Text = String.Empty
                CoverImage14.Text = StringDecoder.GetString(1203258427)
                UpdateBudget(10)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with UpdateBudget(11).
    ''' </summary>
    Private Sub btn_generate7(e As Object, ev As RoutedEventArgs) Handles GenerateButton7.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = StringDecoder.GetString(1203259489)
                CoverImage14.Text = String.Empty
                CoverImage14.Text = StringDecoder.GetString(1203258786)
                UpdateBudget(11)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' All eight cat handlers, key down and left mouse button for cat1 to cat4, write the same
    ''' three values into RecordStore. Which control or input raised the event is not recorded.
    ''' </summary>
    Private Sub cat1Key(e As Object, ev As Input.KeyEventArgs) Handles cat1.KeyDown
        RecordStore.rf = 15
        RecordStore.rm = StringDecoder.GetString(1203310482)
        RecordStore.rl = True
    End Sub

    ''' <summary>
    ''' Mouse counterpart of cat1Key, with identical assignments.
    ''' </summary>
    Private Sub cat1mouse(e As Object, ev As Input.MouseButtonEventArgs) Handles cat1.MouseLeftButtonDown
        RecordStore.rf = 15
        RecordStore.rm = StringDecoder.GetString(1203310482)
        RecordStore.rl = True
    End Sub

    ''' <summary>
    ''' Same assignments as the cat1 handlers.
    ''' </summary>
    Private Sub cat2Key(e As Object, ev As Input.KeyEventArgs) Handles cat2.KeyDown
        RecordStore.rf = 15
        RecordStore.rm = StringDecoder.GetString(1203310482)
        RecordStore.rl = True
    End Sub

    Private Sub cat2mouse(e As Object, ev As Input.MouseButtonEventArgs) Handles cat2.MouseLeftButtonDown
        RecordStore.rf = 15
        RecordStore.rm = StringDecoder.GetString(1203310482)
        RecordStore.rl = True
    End Sub

    ''' <summary>
    ''' Same assignments as the cat1 handlers.
    ''' </summary>
    Private Sub cat3Key(e As Object, ev As Input.KeyEventArgs) Handles cat3.KeyDown
        RecordStore.rf = 15
        RecordStore.rm = StringDecoder.GetString(1203310482)
        RecordStore.rl = True
    End Sub

    Private Sub cat3mouse(e As Object, ev As Input.MouseButtonEventArgs) Handles cat3.MouseLeftButtonDown
        RecordStore.rf = 15
        RecordStore.rm = StringDecoder.GetString(1203310482)
        RecordStore.rl = True
    End Sub

    ''' <summary>
    ''' Same assignments as the cat1 handlers.
    ''' </summary>
    Private Sub cat4Key(e As Object, ev As Input.KeyEventArgs) Handles cat4.KeyDown
        RecordStore.rf = 15
        RecordStore.rm = StringDecoder.GetString(1203310482)
        RecordStore.rl = True
    End Sub

    Private Sub cat4mouse(e As Object, ev As Input.MouseButtonEventArgs) Handles cat4.MouseLeftButtonDown
        RecordStore.rf = 15
        RecordStore.rm = StringDecoder.GetString(1203310482)
        RecordStore.rl = True
    End Sub


    ''' <summary>
    ''' ShowDescription and ShowAnalysis keep ActionButton5 and ActionButton6 mutually exclusive,
    ''' each showing one and collapsing the other. Collapsed also frees the hidden element's layout
    ''' space.
    ''' </summary>
    Private Sub ShowDescription(e As Object, ev As RoutedEventArgs) Handles ShowDescriptionButton.Click
        ActionButton5.Visibility = Windows.Visibility.Visible
        ActionButton6.Visibility = Windows.Visibility.Collapsed

    End Sub

    Private Sub ShowAnalysis(e As Object, ev As RoutedEventArgs) Handles ShowAnalysisButton.Click
        ActionButton5.Visibility = Windows.Visibility.Collapsed
        ActionButton6.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' Hides ten elements and shows ItemList2 in place of ItemList1. Hidden, unlike Collapsed,
    ''' keeps each element's layout space. This handler restores none of them, so showing them again
    ''' depends on other code setting Visibility back.
    ''' </summary>
    Private Sub showOnlyResults(e As Object, ev As RoutedEventArgs) Handles showOnlyResultsButton.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ItemList1.Visibility = Windows.Visibility.Hidden
            ItemList2.Visibility = Windows.Visibility.Visible
            ActionButton4.Visibility = Windows.Visibility.Hidden
            SlotCanvas16.Visibility = Windows.Visibility.Hidden
            Border5.Visibility = Windows.Visibility.Hidden
            ActionButton67.Visibility = Windows.Visibility.Hidden
            ActionButton73.Visibility = Windows.Visibility.Hidden
            CoverImage14.Visibility = Windows.Visibility.Hidden
            ActionButton2.Visibility = Windows.Visibility.Hidden
            ActionButton3.Visibility = Windows.Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub


End Class
