' Handles input for three tiered amounts (BasePrice2, FeeB and Fee) and four raw stakes (CostA to
' CostD). Each tiered amount can be typed into its text box, where a KeyDown handler copies the
' text into the field, or stepped with increase and decrease buttons whose step grows with the
' current value. After each button step the amount is raised to a floor for the active mode:
' DataFileImporter.IntValueThree picks RecordStore.MinShareModeOne or MinShareModeTwo, read at
' index DataFileImporter.IntValueTwo. Only the tiered button handlers rewrite SetLabel02 with
' BasePrice2 + Fee + FeeB, so a typed amount reaches the total only on the next button press.
' Every handler first sets the thread cultures, which govern how CLng parses and CStr formats.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

    ''' <summary>
    ''' Keeps BasePrice2 in step with SetTextBox13, and seeds an empty box with the floor of the
    ''' active mode.
    ''' </summary>
    Private Sub TierOneKeyDown(sender As Object, e As KeyEventArgs) Handles SetTextBox13.KeyDown
        ' The culture matters on each call because CLng(String) and CStr(Double) below use the
        ' current thread culture for separators. The name comes from StringDecoder, and the True
        ' flag lets the user's own overrides of that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' An empty box is filled only when the mode is 1 or 2 and its share is above zero.
        ' Otherwise the box stays empty and BasePrice2 keeps its previous value.
        If SetTextBox13.Text = String.Empty Then
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) > 0 Then
                    ' The floor is the share taken as a percent of the 1,500,000 maximum and
                    ' rounded up. A share of 3 gives 1,500,000 * 3 / 100 = 45,000. Math.Ceiling
                    ' only changes the result when the share has a fraction.
                    SetTextBox13.Text = CStr(Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100))
                    ' Parsing back from the box keeps the field equal to the text the user sees.
                    BasePrice2 = CLng(SetTextBox13.Text)
                End If
            ElseIf DataFileImporter.IntValueThree = 2 Then
                If RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) > 0 Then
                    SetTextBox13.Text = CStr(Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100))
                    BasePrice2 = CLng(SetTextBox13.Text)
                End If
            End If
        Else
            ' CLng throws InvalidCastException on text that is not a number and OverflowException
            ' beyond the Long range. Both are swallowed, so BasePrice2 keeps its old value while
            ' the box still shows the text. Text with a fraction is rounded to a whole number.
            Try
                BasePrice2 = CLng(SetTextBox13.Text)
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Steps BasePrice2 up by an amount set by its current band, caps it at 1,500,000, lifts it to
    ''' the mode floor, then refreshes the box and the total.
    ''' </summary>
    Private Sub IncreaseTierOne(sender As Object, e As RoutedEventArgs) Handles IncreaseTierOneButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' The bands are inclusive and run without gaps from 0 upward. A negative BasePrice2
            ' matches none of them, so only the floor check below can change it. For example,
            ' 8,000 becomes 13,000 and 60,000 becomes 75,000.
            If BasePrice2 >= 0 And BasePrice2 <= 10000 Then
                BasePrice2 = BasePrice2 + 5000
            ElseIf BasePrice2 >= 10001 And BasePrice2 <= 50000 Then
                BasePrice2 = BasePrice2 + 10000
            ElseIf BasePrice2 >= 50001 And BasePrice2 <= 100000 Then
                BasePrice2 = BasePrice2 + 15000
            ElseIf BasePrice2 >= 100001 And BasePrice2 <= 200000 Then
                BasePrice2 = BasePrice2 + 20000
            ElseIf BasePrice2 >= 200001 And BasePrice2 <= 400000 Then
                BasePrice2 = BasePrice2 + 50000
            ElseIf BasePrice2 >= 400001 And BasePrice2 <= 700000 Then
                BasePrice2 = BasePrice2 + 65000
            ElseIf BasePrice2 >= 700001 And BasePrice2 <= 1000000 Then
                BasePrice2 = BasePrice2 + 80000
            ElseIf BasePrice2 >= 1000001 Then
                ' The cap is checked only in the top band. For example, 1,450,000 + 100,000 =
                ' 1,550,000, which is clamped to 1,500,000, and 1,000,001 becomes 1,100,001.
                If BasePrice2 + 100000 >= 1500000 Then
                    BasePrice2 = 1500000
                Else
                    BasePrice2 = BasePrice2 + 100000
                End If
            End If
            ' The floor runs after the step, so a step that lands low is lifted. With a share of
            ' 10 the floor is 150,000: 20,000 steps to 30,000 and is then raised to 150,000. Modes
            ' other than 1 and 2 apply no floor.
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) > 0 Then
                    If BasePrice2 < Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100) Then
                        BasePrice2 = CLng(Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100))
                    End If
                End If
            ElseIf DataFileImporter.IntValueThree = 2 AndAlso RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) > 0 AndAlso BasePrice2 < Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100) Then
                ' The mode 2 branch puts the three checks in one AndAlso chain. The share lookup
                ' and the ceiling are therefore evaluated only when the earlier checks pass, which
                ' gives the same result as the nested mode 1 form.
                BasePrice2 = CLng(Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100))
            End If
            ' The box and the total are written only after both the step and the floor, so they
            ' show the final value.
            SetTextBox13.Text = CStr(BasePrice2)
            SetLabel02.Content = ScoreHelpers.FormatNumber(BasePrice2 + Fee + FeeB)
        Catch ex As Exception
            ' Any exception from the step, the floor lookups or the refresh is logged with a
            ' decoded prefix, the message, a separator and the full exception text. BasePrice2 may
            ' already have changed by then.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203305758) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Steps BasePrice2 down by its band's amount, stops at 0 in the lowest band, then applies the
    ''' same mode floor and refresh as the increase.
    ''' </summary>
    Private Sub DecreaseTierOne(sender As Object, e As RoutedEventArgs) Handles DecreaseTierOneButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If BasePrice2 >= 0 And BasePrice2 <= 10000 Then
                ' The lowest band clamps at 0. For example, 3,000 becomes 0 rather than -2,000,
                ' and 10,000 becomes 5,000.
                If BasePrice2 - 5000 <= 0 Then
                    BasePrice2 = 0
                Else
                    BasePrice2 = BasePrice2 - 5000
                End If
            ElseIf BasePrice2 >= 10001 And BasePrice2 <= 50000 Then
                ' The step comes from the band of the current value, so an increase followed by a
                ' decrease does not always return to the start. For example, 10,000 goes up 5,000
                ' to 15,000, then down 10,000 to 5,000.
                BasePrice2 = BasePrice2 - 10000
            ElseIf BasePrice2 >= 50001 And BasePrice2 <= 100000 Then
                BasePrice2 = BasePrice2 - 15000
            ElseIf BasePrice2 >= 100001 And BasePrice2 <= 200000 Then
                BasePrice2 = BasePrice2 - 20000
            ElseIf BasePrice2 >= 200001 And BasePrice2 <= 400000 Then
                BasePrice2 = BasePrice2 - 50000
            ElseIf BasePrice2 >= 400001 And BasePrice2 <= 700000 Then
                BasePrice2 = BasePrice2 - 65000
            ElseIf BasePrice2 >= 700001 And BasePrice2 <= 1000000 Then
                BasePrice2 = BasePrice2 - 80000
            ElseIf BasePrice2 >= 1000000 Then
                ' The test starts at 1,000,000, but that exact value is already taken by the band
                ' above. Only 1,000,001 and up drop by 100,000; for example, 1,500,000 becomes
                ' 1,400,000.
                BasePrice2 = BasePrice2 - 100000
            End If
            ' Because the floor comes after the step, a decrease cannot go below it. With a share
            ' of 10, 160,000 minus 20,000 gives 140,000, which is raised back to 150,000.
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) > 0 Then
                    If BasePrice2 < Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100) Then
                        BasePrice2 = CLng(Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100))
                    End If
                End If
            ElseIf DataFileImporter.IntValueThree = 2 AndAlso RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) > 0 AndAlso BasePrice2 < Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100) Then
                BasePrice2 = CLng(Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100))
            End If
            SetTextBox13.Text = CStr(BasePrice2)
            ' The total is rebuilt from all three tiered fields, so a value typed into another box
            ' but not yet stepped still counts at whatever that box's KeyDown last parsed.
            SetLabel02.Content = ScoreHelpers.FormatNumber(BasePrice2 + Fee + FeeB)
        Catch ex As Exception
            ' Same logging as the increase, with its own decoded prefix.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306176) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as TierOneKeyDown, but for FeeB in SetTextBox17, with a maximum of 800,000 for
    ''' the floor.
    ''' </summary>
    Private Sub TierTwoKeyDown(sender As Object, e As KeyEventArgs) Handles SetTextBox17.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If SetTextBox17.Text = String.Empty Then
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) > 0 Then
                    ' With a share of 3 the seeded value is 800,000 * 3 / 100 = 24,000.
                    SetTextBox17.Text = CStr(Math.Ceiling(800000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100))
                    FeeB = CLng(SetTextBox17.Text)
                End If
            ElseIf DataFileImporter.IntValueThree = 2 Then
                If RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) > 0 Then
                    SetTextBox17.Text = CStr(Math.Ceiling(800000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100))
                    FeeB = CLng(SetTextBox17.Text)
                End If
            End If
        Else
            Try
                ' A failed parse leaves FeeB at its previous value, as in the tier one handler.
                FeeB = CLng(SetTextBox17.Text)
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Steps FeeB up within a smaller scale than tier one, capped at 800,000.
    ''' </summary>
    Private Sub IncreaseTierTwo(sender As Object, e As RoutedEventArgs) Handles IncreaseTierTwoButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Above 400,000 the bands are narrower than tier one's. From 400,001 to 600,000 the
            ' step is 65,000, from 600,001 to 700,000 it is 80,000, and above that it is 100,000.
            ' For example, 650,000 becomes 730,000.
            If FeeB >= 0 And FeeB <= 10000 Then
                FeeB = FeeB + 5000
            ElseIf FeeB >= 10001 And FeeB <= 50000 Then
                FeeB = FeeB + 10000
            ElseIf FeeB >= 50001 And FeeB <= 100000 Then
                FeeB = FeeB + 15000
            ElseIf FeeB >= 100001 And FeeB <= 200000 Then
                FeeB = FeeB + 20000
            ElseIf FeeB >= 200001 And FeeB <= 400000 Then
                FeeB = FeeB + 50000
            ElseIf FeeB >= 400001 And FeeB <= 600000 Then
                FeeB = FeeB + 65000
            ElseIf FeeB >= 600001 And FeeB <= 700000 Then
                FeeB = FeeB + 80000
            ElseIf FeeB >= 700001 Then
                ' For example, 750,000 + 100,000 = 850,000, which is clamped to 800,000.
                If FeeB + 100000 >= 800000 Then
                    FeeB = 800000
                Else
                    FeeB = FeeB + 100000
                End If
            End If
            ' The floor here is a percent of 800,000, so it is lower than the tier one floor for
            ' the same share.
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) > 0 Then
                    If FeeB < Math.Ceiling(800000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100) Then
                        FeeB = CLng(Math.Ceiling(800000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100))
                    End If
                End If
            ElseIf DataFileImporter.IntValueThree = 2 AndAlso RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) > 0 AndAlso FeeB < Math.Ceiling(800000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100) Then
                FeeB = CLng(Math.Ceiling(800000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100))
            End If
            SetTextBox17.Text = CStr(FeeB)
            ' The same three-way sum as the other buttons, so a FeeB change updates the shared
            ' total.
            SetLabel02.Content = ScoreHelpers.FormatNumber(BasePrice2 + Fee + FeeB)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306228) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Steps FeeB down using the same bands as IncreaseTierTwo, stopping at 0 in the lowest band.
    ''' </summary>
    Private Sub DecreaseTierTwo(sender As Object, e As RoutedEventArgs) Handles DecreaseTierTwoButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If FeeB >= 0 And FeeB <= 10000 Then
                ' For example, 4,000 becomes 0 and 9,000 becomes 4,000.
                If FeeB - 5000 <= 0 Then
                    FeeB = 0
                Else
                    FeeB = FeeB - 5000
                End If
            ElseIf FeeB >= 10001 And FeeB <= 50000 Then
                FeeB = FeeB - 10000
            ElseIf FeeB >= 50001 And FeeB <= 100000 Then
                FeeB = FeeB - 15000
            ElseIf FeeB >= 100001 And FeeB <= 200000 Then
                FeeB = FeeB - 20000
            ElseIf FeeB >= 200001 And FeeB <= 400000 Then
                FeeB = FeeB - 50000
            ElseIf FeeB >= 400001 And FeeB <= 600000 Then
                FeeB = FeeB - 65000
            ElseIf FeeB >= 600001 And FeeB <= 700000 Then
                FeeB = FeeB - 80000
            ElseIf FeeB >= 700001 Then
                ' For example, 800,000 becomes 700,000, and the next press uses the 600,001 to
                ' 700,000 band, giving 620,000.
                FeeB = FeeB - 100000
            End If
            ' The floor is applied after the step, as in the other tiers.
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) > 0 Then
                    If FeeB < Math.Ceiling(800000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100) Then
                        FeeB = CLng(Math.Ceiling(800000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100))
                    End If
                End If
            ElseIf DataFileImporter.IntValueThree = 2 AndAlso RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) > 0 AndAlso FeeB < Math.Ceiling(800000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100) Then
                FeeB = CLng(Math.Ceiling(800000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100))
            End If
            SetTextBox17.Text = CStr(FeeB)
            SetLabel02.Content = ScoreHelpers.FormatNumber(BasePrice2 + Fee + FeeB)
        Catch ex As Exception
            ' Logged with this handler's own decoded prefix.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306130) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for Fee in SetTextBox09, with the floor based on the 1,500,000 maximum.
    ''' </summary>
    Private Sub TierThreeKeyDown(sender As Object, e As KeyEventArgs) Handles SetTextBox09.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If SetTextBox09.Text = String.Empty Then
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) > 0 Then
                    ' With a share of 3 the seeded value is 45,000.
                    SetTextBox09.Text = CStr(Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100))
                    Fee = CLng(SetTextBox09.Text)
                End If
            ElseIf DataFileImporter.IntValueThree = 2 Then
                If RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) > 0 Then
                    SetTextBox09.Text = CStr(Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100))
                    Fee = CLng(SetTextBox09.Text)
                End If
            End If
        Else
            Try
                ' A failed parse leaves Fee unchanged, as in the other tiers.
                Fee = CLng(SetTextBox09.Text)
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Steps Fee up with the tier two band layout, but caps it at 1,500,000 instead of 800,000.
    ''' </summary>
    Private Sub IncreaseTierThree(sender As Object, e As RoutedEventArgs) Handles IncreaseTierThreeButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If Fee >= 0 And Fee <= 10000 Then
                Fee = Fee + 5000
            ElseIf Fee >= 10001 And Fee <= 50000 Then
                Fee = Fee + 10000
            ElseIf Fee >= 50001 And Fee <= 100000 Then
                Fee = Fee + 15000
            ElseIf Fee >= 100001 And Fee <= 200000 Then
                Fee = Fee + 20000
            ElseIf Fee >= 200001 And Fee <= 400000 Then
                Fee = Fee + 50000
            ElseIf Fee >= 400001 And Fee <= 600000 Then
                Fee = Fee + 65000
            ElseIf Fee >= 600001 And Fee <= 700000 Then
                Fee = Fee + 80000
            ElseIf Fee >= 700001 Then
                ' Every value above 700,000 steps by 100,000 until the cap. For example, 1,450,000
                ' becomes 1,500,000 and 900,000 becomes 1,000,000.
                If Fee + 100000 >= 1500000 Then
                    Fee = 1500000
                Else
                    Fee = Fee + 100000
                End If
            End If
            ' The floor is the share taken as a percent of 1,500,000, as for BasePrice2.
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) > 0 Then
                    If Fee < Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100) Then
                        Fee = CLng(Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100))
                    End If
                End If
            ElseIf DataFileImporter.IntValueThree = 2 AndAlso RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) > 0 AndAlso Fee < Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100) Then
                Fee = CLng(Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100))
            End If
            SetTextBox09.Text = CStr(Fee)
            ' Refreshes the shared total after the change to Fee.
            SetLabel02.Content = ScoreHelpers.FormatNumber(BasePrice2 + Fee + FeeB)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306048) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Steps Fee down, stopping at 0 in the lowest band.
    ''' </summary>
    Private Sub DecreaseTierThree(sender As Object, e As RoutedEventArgs) Handles DecreaseTierThreeButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If Fee >= 0 And Fee <= 10000 Then
                If Fee - 5000 <= 0 Then
                    Fee = 0
                Else
                    Fee = Fee - 5000
                End If
            ElseIf Fee >= 10001 And Fee <= 50000 Then
                Fee = Fee - 10000
            ElseIf Fee >= 50001 And Fee <= 100000 Then
                Fee = Fee - 15000
            ElseIf Fee >= 100001 And Fee <= 200000 Then
                Fee = Fee - 20000
            ElseIf Fee >= 200001 And Fee <= 400000 Then
                Fee = Fee - 50000
            ElseIf Fee >= 400001 And Fee <= 600000 Then
                ' Above 600,000 the down bands differ from the up bands. From 600,001 to 1,000,000
                ' the step is 80,000, and only above that is it 100,000. For example, 800,000 goes
                ' down to 720,000, while going up from it adds 100,000.
                Fee = Fee - 65000
            ElseIf Fee >= 600001 And Fee <= 1000000 Then
                Fee = Fee - 80000
            ElseIf Fee >= 1000001 Then
                Fee = Fee - 100000
            End If
            ' The floor is applied after the step, so Fee never ends below the mode floor.
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) > 0 Then
                    If Fee < Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100) Then
                        Fee = CLng(Math.Ceiling(1500000 * RecordStore.MinShareModeOne(DataFileImporter.IntValueTwo) / 100))
                    End If
                End If
            ElseIf DataFileImporter.IntValueThree = 2 AndAlso RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) > 0 AndAlso Fee < Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100) Then
                Fee = CLng(Math.Ceiling(1500000 * RecordStore.MinShareModeTwo(DataFileImporter.IntValueTwo) / 100))
            End If
            SetTextBox09.Text = CStr(Fee)
            SetLabel02.Content = ScoreHelpers.FormatNumber(BasePrice2 + Fee + FeeB)
        Catch ex As Exception
            ' Logged with this handler's own decoded prefix.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306093) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Keeps CostA in step with RawStakeOneUpDown. An empty box is reset to a decoded default text,
    ''' with CostA and the control's Value set to 0.
    ''' </summary>
    Private Sub RawStakeOneKeyDown(sender As Object, e As KeyEventArgs) Handles RawStakeOneUpDown.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If RawStakeOneUpDown.Text = String.Empty Then
            RawStakeOneUpDown.Text = StringDecoder.GetString(1203363732)
            CostA = 0
            RawStakeOneUpDown.Value = 0
        Else
            Try
                ' The parsed value is copied into Value so the up-down control and CostA agree. A
                ' failed parse leaves both unchanged.
                CostA = CLng(RawStakeOneUpDown.Text)
                RawStakeOneUpDown.Value = CostA
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Setting Handled to True discards the typed text. Only the first character is checked, and
    ''' only once the box already has text, so a character typed into an empty box is not filtered.
    ''' Char.IsNumber accepts any Unicode number character, so text CLng cannot parse can still
    ''' arrive, and the KeyDown handler swallows the parse error.
    ''' </summary>
    Private Sub FilterRawStakeOneInput(sender As Object, e As TextCompositionEventArgs) Handles RawStakeOneUpDown.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If RawStakeOneUpDown.Text <> String.Empty Then
            Dim typedChar As Char = e.Text.ToCharArray().First()
            With e
                .Handled = Not (Char.IsNumber(typedChar) OrElse Char.IsControl(typedChar))
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same as RawStakeOneKeyDown, but for CostB and RawStakeTwoUpDown.
    ''' </summary>
    Private Sub RawStakeTwoKeyDown(sender As Object, e As KeyEventArgs) Handles RawStakeTwoUpDown.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If RawStakeTwoUpDown.Text = String.Empty Then
            RawStakeTwoUpDown.Text = StringDecoder.GetString(1203363732)
            CostB = 0
            RawStakeTwoUpDown.Value = 0
        Else
            Try
                CostB = CLng(RawStakeTwoUpDown.Text)
                RawStakeTwoUpDown.Value = CostB
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the stake one box: digits and control characters only, once the box has text.
    ''' </summary>
    Private Sub FilterRawStakeTwoInput(sender As Object, e As TextCompositionEventArgs) Handles RawStakeTwoUpDown.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If RawStakeTwoUpDown.Text <> String.Empty Then
            Dim typedChar As Char = e.Text.ToCharArray().First()
            With e
                .Handled = Not (Char.IsNumber(typedChar) OrElse Char.IsControl(typedChar))
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same as RawStakeOneKeyDown, but for CostC and RawStakeThreeUpDown.
    ''' </summary>
    Private Sub RawStakeThreeKeyDown(sender As Object, e As KeyEventArgs) Handles RawStakeThreeUpDown.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If RawStakeThreeUpDown.Text = String.Empty Then
            RawStakeThreeUpDown.Text = StringDecoder.GetString(1203363732)
            CostC = 0
            RawStakeThreeUpDown.Value = 0
        Else
            Try
                CostC = CLng(RawStakeThreeUpDown.Text)
                RawStakeThreeUpDown.Value = CostC
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same filter, for the stake three box.
    ''' </summary>
    Private Sub FilterRawStakeThreeInput(sender As Object, e As TextCompositionEventArgs) Handles RawStakeThreeUpDown.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If RawStakeThreeUpDown.Text <> String.Empty Then
            Dim typedChar As Char = e.Text.ToCharArray().First()
            With e
                .Handled = Not (Char.IsNumber(typedChar) OrElse Char.IsControl(typedChar))
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same as RawStakeOneKeyDown, but for CostD and RawStakeFourUpDown.
    ''' </summary>
    Private Sub RawStakeFourKeyDown(sender As Object, e As KeyEventArgs) Handles RawStakeFourUpDown.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If RawStakeFourUpDown.Text = String.Empty Then
            RawStakeFourUpDown.Text = StringDecoder.GetString(1203363732)
            CostD = 0
            RawStakeFourUpDown.Value = 0
        Else
            Try
                CostD = CLng(RawStakeFourUpDown.Text)
                RawStakeFourUpDown.Value = CostD
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same filter, for the stake four box.
    ''' </summary>
    Private Sub FilterRawStakeFourInput(sender As Object, e As TextCompositionEventArgs) Handles RawStakeFourUpDown.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If RawStakeFourUpDown.Text <> String.Empty Then
            Dim typedChar As Char = e.Text.ToCharArray().First()
            With e
                .Handled = Not (Char.IsNumber(typedChar) OrElse Char.IsControl(typedChar))
            End With
        End If
    End Sub

    ''' <summary>
    ''' Steps CostA up with the tier one bands, but caps it at 10,000,000. It applies no floor and
    ''' does not touch the SetLabel02 total.
    ''' </summary>
    Private Sub IncreaseRawStakeOne(sender As Object, e As RoutedEventArgs) Handles IncreaseRawStakeOneButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If CostA >= 0 And CostA <= 10000 Then
                CostA = CostA + 5000
            ElseIf CostA >= 10001 And CostA <= 50000 Then
                CostA = CostA + 10000
            ElseIf CostA >= 50001 And CostA <= 100000 Then
                CostA = CostA + 15000
            ElseIf CostA >= 100001 And CostA <= 200000 Then
                CostA = CostA + 20000
            ElseIf CostA >= 200001 And CostA <= 400000 Then
                CostA = CostA + 50000
            ElseIf CostA >= 400001 And CostA <= 700000 Then
                CostA = CostA + 65000
            ElseIf CostA >= 700001 And CostA <= 1000000 Then
                CostA = CostA + 80000
            ElseIf CostA >= 1000001 Then
                ' For example, 9,950,000 + 100,000 would exceed the cap, so CostA becomes
                ' 10,000,000.
                If CostA + 100000 >= 10000000 Then
                    CostA = 10000000
                Else
                    CostA = CostA + 100000
                End If
            End If
            ' Both Text and Value are written, so the next KeyDown parse reads the stepped value.
            RawStakeOneUpDown.Text = CStr(CostA)
            RawStakeOneUpDown.Value = CostA
        Catch ex As Exception
            ' Any exception is logged with a decoded prefix, the message, a separator and the full
            ' exception text.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306002) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub

End Class
