' Drives the amount fields of the booking control. One button derives four amounts, three
' combo-box selections and three check boxes from a ranked group score and a points value. The
' remaining handlers let the user type or step each amount. The four amounts live in class fields
' (DiscountTotal, DiscountAmount, AdjustmentTotal, PenaltyTotal) that the whole partial class
' shares. The recalculation and the step buttons write new values to the text boxes and refresh
' the summed total label, while the KeyUp handlers read typed text back into the fields after
' PreviewTextInput has filtered the keystrokes. Every handler first sets the thread culture so
' that text-to-number conversions use one culture.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Text
Imports System.Timers
Imports System.Windows
Imports System.Threading
Imports System.Drawing
Imports System.Windows.Input
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation
Imports System.Security.Cryptography
Imports System.Windows.Controls.DataVisualization
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Globalization
#End Region 'Imports

Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

#Region "Recalculating amounts"

    ''' <summary>
    ''' Ranks four group scores for the entry at IntValueTwo and maps the leading score to a base
    ''' percentage, a combo index and a package level. It then shrinks the percentage by a
    ''' points-based reduction and scales four fixed bases by the result. Example: a leading score
    ''' of 93 with points of 97 gives 80 percent and no reduction. That yields amounts of 4,000,000,
    ''' 1,600,000, 2,400,000 and 800,000, combo index 0 and package level 3. Any exception is logged
    ''' and stops the update at the step where it occurred.
    ''' </summary>
    Private Sub RecalculateAmounts(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles bAskMarketing.Click
        ' Sets both the culture and the UI culture of the current thread, using user overrides
        ' (the True argument), so the implicit conversions between text and numbers below parse
        ' and format consistently.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim counter As Integer = 0
        ' The points value chooses a reduction tier below. Values under 0 match no tier and leave
        ' the percentage unreduced.
        Dim points As Integer = BatchProcessor.CalculatePoints(0, StringDecoder.GetString(1203324663))
        ' The four bases are the amounts at 100 percent; each result is base * percentage / 100.
        Dim firstBase As Long = 5000000
        Dim selectionIndex As Integer = 0
        Dim secondBase As Long = 2000000
        Dim thirdBase As Long = 3000000
        Dim fourthBase As Long = 1000000
        Dim percentage As Integer = 0
        Dim packageLevel As Integer = 0
        ' Both arrays hold four elements (indexes 0 to 3). Scores and names are paired by index
        ' and sorted together.
        Dim groupScores(3) As Integer
        Dim groupNames(3) As String
        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim spare As Integer = 0
        Dim reduction As Integer = 0
        Try
            ' IntValueThree chooses between the standard and luxury score tables. Any other value
            ' leaves all four scores at 0, so the lowest tier below applies.
            If DataFileImporter.IntValueThree = 1 Then
                ' Index 2 takes the fourth group and index 3 the third. Each name is stored beside
                ' its score so that the sort keeps the pairs together.
                groupScores(0) = RecordStore.GroupOneScores(DataFileImporter.IntValueTwo)
                groupNames(0) = StringDecoder.GetString(1203341748)
                groupScores(1) = RecordStore.GroupTwoScores(DataFileImporter.IntValueTwo)
                groupNames(1) = StringDecoder.GetString(1203340676)
                groupScores(2) = RecordStore.GroupFourScores(DataFileImporter.IntValueTwo)
                groupNames(2) = StringDecoder.GetString(1203340685)
                groupScores(3) = RecordStore.GroupThreeScores(DataFileImporter.IntValueTwo)
                groupNames(3) = StringDecoder.GetString(1203340690)
                ' Sorts the scores as keys using the comparer and moves each name with its score.
                ' Position 0 then holds the score that comes first in the comparer's order, and
                ' only that score sets the tier below.
                Array.Sort(groupScores, groupNames, comparer)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                ' Same layout as the standard branch, with the luxury tables as the source.
                groupScores(0) = RecordStore.LuxuryGroupOneScores(DataFileImporter.IntValueTwo)
                groupNames(0) = StringDecoder.GetString(1203341748)
                groupScores(1) = RecordStore.LuxuryGroupTwoScores(DataFileImporter.IntValueTwo)
                groupNames(1) = StringDecoder.GetString(1203340676)
                groupScores(2) = RecordStore.LuxuryGroupFourScores(DataFileImporter.IntValueTwo)
                groupNames(2) = StringDecoder.GetString(1203340685)
                groupScores(3) = RecordStore.LuxuryGroupThreeScores(DataFileImporter.IntValueTwo)
                groupNames(3) = StringDecoder.GetString(1203340690)
                Array.Sort(groupScores, groupNames, comparer)
            End If

            ' Tiers on the leading score. Everything from 0 to 40 gives the same result: no
            ' discount, combo index 2 and package level 1. A negative score matches no branch and
            ' leaves percentage 0, index 0 and level 0. In that case no package case runs and the
            ' check boxes keep the flags' earlier values.
            If groupScores(0) >= 0 And groupScores(0) <= 10 Then
                percentage = 0
                selectionIndex = 2
                packageLevel = 1
            ElseIf groupScores(0) >= 11 And groupScores(0) <= 20 Then
                percentage = 0
                selectionIndex = 2
                packageLevel = 1
            ElseIf groupScores(0) >= 21 And groupScores(0) <= 30 Then
                percentage = 0
                selectionIndex = 2
                packageLevel = 1
            ElseIf groupScores(0) >= 31 And groupScores(0) <= 40 Then
                percentage = 0
                selectionIndex = 2
                packageLevel = 1
            ElseIf groupScores(0) >= 41 And groupScores(0) <= 50 Then
                percentage = 4
                ' From 41 to 70 both the index and the level come from ScoreHelpers.RandomBetween,
                ' converted with CInt, so repeated clicks can give different selections for the
                ' same score.
                selectionIndex = CInt(ScoreHelpers.RandomBetween(1, 2))
                packageLevel = CInt(ScoreHelpers.RandomBetween(1, 2))
            ElseIf groupScores(0) >= 51 And groupScores(0) <= 60 Then
                percentage = 4
                selectionIndex = CInt(ScoreHelpers.RandomBetween(1, 2))
                packageLevel = CInt(ScoreHelpers.RandomBetween(1, 2))
            ElseIf groupScores(0) >= 61 And groupScores(0) <= 70 Then
                percentage = 5
                selectionIndex = CInt(ScoreHelpers.RandomBetween(1, 2))
                packageLevel = CInt(ScoreHelpers.RandomBetween(1, 2))
            ElseIf groupScores(0) >= 71 And groupScores(0) <= 80 Then
                ' From 71 to 90 the index is fixed at 1 and the level is drawn between 2 and 3.
                ' The percentage rises from 7 to 25 at 81.
                percentage = 7
                selectionIndex = 1
                packageLevel = CInt(ScoreHelpers.RandomBetween(2, 3))
            ElseIf groupScores(0) >= 81 And groupScores(0) <= 90 Then
                percentage = 25
                selectionIndex = 1
                packageLevel = CInt(ScoreHelpers.RandomBetween(2, 3))
            ElseIf groupScores(0) >= 91 And groupScores(0) <= 95 Then
                ' From 91 upward the result is fixed at index 0 and level 3, with 80 percent up to
                ' 95 and 90 percent above.
                percentage = 80
                selectionIndex = 0
                packageLevel = 3
            ElseIf groupScores(0) >= 96 Then
                percentage = 90
                selectionIndex = 0
                packageLevel = 3
            End If

            ' Lower points remove a larger share of the percentage, from 80 percent of it at 0 to
            ' 10 down to 5 percent of it at 91 to 95. Points of 96 and above keep it whole. The
            ' Double result is assigned to an Integer, which rounds to even. Example: percentage
            ' 25 with points 5 gives a reduction of 20, leaving 5.
            If points >= 0 And points <= 10 Then
                reduction = percentage * 80 / 100
                percentage = percentage - reduction
            ElseIf points >= 11 And points <= 20 Then
                ' Example: percentage 7 with points 15 gives 7 * 70 / 100 = 4.9, which rounds to 5
                ' and leaves a percentage of 2.
                reduction = percentage * 70 / 100
                percentage = percentage - reduction
            ElseIf points >= 21 And points <= 30 Then
                reduction = percentage * 60 / 100
                percentage = percentage - reduction
            ElseIf points >= 31 And points <= 40 Then
                reduction = percentage * 55 / 100
                percentage = percentage - reduction
            ElseIf points >= 41 And points <= 50 Then
                ' Example: percentage 5 with points 45 gives 2.5, which rounds to even as 2 and
                ' leaves a percentage of 3.
                reduction = percentage * 50 / 100
                percentage = percentage - reduction
            ElseIf points >= 51 And points <= 60 Then
                reduction = percentage * 45 / 100
                percentage = percentage - reduction
            ElseIf points >= 61 And points <= 70 Then
                reduction = percentage * 35 / 100
                percentage = percentage - reduction
            ElseIf points >= 71 And points <= 80 Then
                reduction = percentage * 25 / 100
                percentage = percentage - reduction
            ElseIf points >= 81 And points <= 90 Then
                reduction = percentage * 10 / 100
                percentage = percentage - reduction
            ElseIf points >= 91 And points <= 95 Then
                reduction = percentage * 5 / 100
                percentage = percentage - reduction
            ElseIf points >= 96 Then
            End If

            ' Example: with percentage 3 the four amounts are 150,000, 60,000, 90,000 and 30,000.
            ' Each text box receives its value by implicit conversion to text under the culture
            ' set above.
            DiscountTotal = firstBase * percentage / 100
            TextBoxControl62.Text = DiscountTotal
            DiscountAmount = secondBase * percentage / 100
            TextBoxControl58.Text = DiscountAmount
            AdjustmentTotal = thirdBase * percentage / 100
            TextBoxControl66.Text = AdjustmentTotal
            PenaltyTotal = fourthBase * percentage / 100
            SetNewsBudgetTextBox.Text = PenaltyTotal

            ' The same selectionIndex picks the item in all three combo boxes, and each item's
            ' text is stored in a field before the box is selected. An index past a box's item
            ' count throws; the Catch logs it after the amounts above have already been written.
            SelectedDestination = ComboBoxControl40.Items(selectionIndex).ToString
            ComboBoxControl40.SelectedIndex = selectionIndex

            CustomerName = ComboBoxControl53.Items(selectionIndex).ToString
            ComboBoxControl53.SelectedIndex = selectionIndex

            CustomerEmail = ComboBoxControl50.Items(selectionIndex).ToString
            ComboBoxControl50.SelectedIndex = selectionIndex

            ' Total of all four amounts, formatted by ScoreHelpers.FormatNumber. The step buttons
            ' below recompute the same sum after each change.
            LabelControl56.Content = ScoreHelpers.FormatNumber(DiscountTotal + AdjustmentTotal + DiscountAmount + PenaltyTotal)

            ' Each level turns on more options: level 1 sets only the third flag, level 2 adds the
            ' second, and level 3 sets all three. The check boxes mirror the flags, including
            ' values kept when no case matched.
            Select Case packageLevel
                Case 1
                    _firstOptionOn = False
                    _hasSupport = False
                    _hasMerchandisers = True
                Case 2
                    _firstOptionOn = False
                    _hasSupport = True
                    _hasMerchandisers = True
                Case 3
                    _firstOptionOn = True
                    _hasSupport = True
                    _hasMerchandisers = True
            End Select
            CheckBoxControl44.IsChecked = _firstOptionOn
            CheckBoxControl45.IsChecked = _hasSupport
            CheckBoxControl46.IsChecked = _hasMerchandisers

        Catch q As Exception
            ' Logs a decoded prefix, the message, a decoded separator and the full exception text.
            ' Every handler here uses this pattern with its own prefix.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & q.Message & StringDecoder.GetString(1203339491) & q.ToString)
        Finally
            ' Resets every local to its default as the handler ends: zero for the numbers and
            ' Nothing for the arrays and the comparer.
            counter = Nothing
            points = Nothing
            firstBase = Nothing
            selectionIndex = Nothing
            secondBase = Nothing
            thirdBase = Nothing
            fourthBase = Nothing
            percentage = Nothing
            groupScores = Nothing
            groupNames = Nothing
            comparer = Nothing
            spare = Nothing
            reduction = Nothing
        End Try
    End Sub


#End Region 'Recalculating amounts

#Region "keydown/keyup for Hotel/Travel Costs/Foods"
    ''' <summary>
    ''' Keeps DiscountTotal in step with the typed text. An emptied box is refilled with a decoded
    ''' default text and the field is set to 0. Otherwise the text is converted implicitly into the
    ''' field. Text that cannot be converted or is too large is ignored, and the field keeps its
    ''' previous value. The total label is not refreshed here.
    ''' </summary>
    Private Sub ResetEmptyFirstAmount(ByVal sender As Object, ByVal args As System.Windows.Input.KeyEventArgs) Handles TextBoxControl62.KeyUp
        ' Same thread-culture setup as the other handlers, so the conversion below uses the same
        ' culture that wrote the text.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If TextBoxControl62.Text = String.Empty Then
            TextBoxControl62.Text = StringDecoder.GetString(1203363732)
            DiscountTotal = 0
        Else
            Try
                DiscountTotal = TextBoxControl62.Text
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Blocks typed input unless its first character is a number or a control character; setting
    ''' Handled to True stops the text from reaching the box. When the box is empty nothing is
    ''' blocked, so the first character typed into an empty box can be anything. The KeyUp handler
    ''' then converts that text or ignores a failed conversion.
    ''' </summary>
    Private Sub FilterFirstAmountInput(ByVal sender As Object, ByVal args As System.Windows.Input.TextCompositionEventArgs) Handles TextBoxControl62.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If TextBoxControl62.Text = String.Empty Then


        Else
            ' Only the first character of args.Text is tested. Char.IsNumber accepts any Unicode
            ' numeric character, not only 0 to 9, so such characters pass here and are left to the
            ' conversion in the KeyUp handler.
            args.Handled = Not Char.IsNumber(CChar(args.Text.ToCharArray.First)) AndAlso Not Char.IsControl(CChar(args.Text.ToCharArray.First)) ' Allow only numbers and control characters eg: backspace etc

        End If
    End Sub

    ''' <summary>
    ''' Same behaviour as the first amount's KeyUp handler, applied to TextBoxControl58 and
    ''' DiscountAmount.
    ''' </summary>
    Private Sub ResetEmptySecondAmount(ByVal sender As Object, ByVal args As System.Windows.Input.KeyEventArgs) Handles TextBoxControl58.KeyUp
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If TextBoxControl58.Text = String.Empty Then
            TextBoxControl58.Text = StringDecoder.GetString(1203363732)
            DiscountAmount = 0
        Else
            Try
                DiscountAmount = TextBoxControl58.Text
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same filter as for the first amount, with the empty test on TextBoxControl58.
    ''' </summary>
    Private Sub FilterSecondAmountInput(ByVal sender As Object, ByVal args As System.Windows.Input.TextCompositionEventArgs) Handles TextBoxControl58.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If TextBoxControl58.Text = String.Empty Then


        Else
            args.Handled = Not Char.IsNumber(CChar(args.Text.ToCharArray.First)) AndAlso Not Char.IsControl(CChar(args.Text.ToCharArray.First)) ' Allow only numbers and control characters eg: backspace etc

        End If
    End Sub

    ''' <summary>
    ''' The event comes from NewsBudgetTextBox, while the text checked and converted into
    ''' PenaltyTotal belongs to SetNewsBudgetTextBox. That is the box the recalculation and the
    ''' fourth amount's step buttons write.
    ''' </summary>
    Private Sub ResetEmptyFourthAmount(ByVal sender As Object, ByVal args As System.Windows.Input.KeyEventArgs) Handles NewsBudgetTextBox.KeyUp
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If SetNewsBudgetTextBox.Text = String.Empty Then
            SetNewsBudgetTextBox.Text = StringDecoder.GetString(1203363732)
            PenaltyTotal = 0
        Else
            Try
                PenaltyTotal = SetNewsBudgetTextBox.Text
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Filters keystrokes for NewsBudgetTextBox, but the empty test reads SetNewsBudgetTextBox, so
    ''' filtering depends on that box's text.
    ''' </summary>
    Private Sub FilterFourthAmountInput(ByVal sender As Object, ByVal args As System.Windows.Input.TextCompositionEventArgs) Handles NewsBudgetTextBox.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If SetNewsBudgetTextBox.Text = String.Empty Then


        Else
            args.Handled = Not Char.IsNumber(CChar(args.Text.ToCharArray.First)) AndAlso Not Char.IsControl(CChar(args.Text.ToCharArray.First)) ' Allow only numbers and control characters eg: backspace etc

        End If
    End Sub

    ''' <summary>
    ''' Same behaviour as the first amount's KeyUp handler, applied to TextBoxControl66 and
    ''' AdjustmentTotal.
    ''' </summary>
    Private Sub ResetEmptyThirdAmount(ByVal sender As Object, ByVal args As System.Windows.Input.KeyEventArgs) Handles TextBoxControl66.KeyUp
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If TextBoxControl66.Text = String.Empty Then
            TextBoxControl66.Text = StringDecoder.GetString(1203363732)
            AdjustmentTotal = 0
        Else
            Try
                AdjustmentTotal = TextBoxControl66.Text
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same filter as for the first amount, with the empty test on TextBoxControl66.
    ''' </summary>
    Private Sub FilterThirdAmountInput(ByVal sender As Object, ByVal args As System.Windows.Input.TextCompositionEventArgs) Handles TextBoxControl66.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If TextBoxControl66.Text = String.Empty Then


        Else
            args.Handled = Not Char.IsNumber(CChar(args.Text.ToCharArray.First)) AndAlso Not Char.IsControl(CChar(args.Text.ToCharArray.First)) ' Allow only numbers and control characters eg: backspace etc

        End If
    End Sub
#End Region 'keydown/keyup for Hotel/Travel Costs/Foods

#Region "increaing and decreasing buttons for Hotel/Travel Costs/Foods and also for package"
    ''' <summary>
    ''' Raises DiscountTotal by a step that grows with its tier, capped at 1,000,000, then writes it
    ''' back and refreshes the total. Examples: 10,000 becomes 15,000 because that bound belongs to
    ''' the lower tier, 15,000 becomes 25,000, and 950,000 would pass the cap, so it becomes
    ''' 1,000,000. A typed value above the cap is pulled down to 1,000,000 by the top branch. A
    ''' negative value matches no branch and is only written back.
    ''' </summary>
    Private Sub IncreaseFirstAmount(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles bRadioBudgetUp.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DiscountTotal >= 0 And DiscountTotal <= 10000 Then
                DiscountTotal = DiscountTotal + 5000
            ElseIf DiscountTotal >= 10001 And DiscountTotal <= 50000 Then
                DiscountTotal = DiscountTotal + 10000
            ElseIf DiscountTotal >= 50001 And DiscountTotal <= 100000 Then
                DiscountTotal = DiscountTotal + 15000
            ElseIf DiscountTotal >= 100001 And DiscountTotal <= 200000 Then
                DiscountTotal = DiscountTotal + 20000
            ElseIf DiscountTotal >= 200001 And DiscountTotal <= 400000 Then
                DiscountTotal = DiscountTotal + 50000
            ElseIf DiscountTotal >= 400001 And DiscountTotal <= 700000 Then
                DiscountTotal = DiscountTotal + 65000
            ElseIf DiscountTotal >= 700001 And DiscountTotal <= 800000 Then
                DiscountTotal = DiscountTotal + 80000
            ElseIf DiscountTotal >= 800001 Then
                ' The test includes equality, so a sum that lands exactly on 1,000,000 is set by
                ' this branch rather than added.
                If DiscountTotal + 100000 >= 1000000 Then
                    DiscountTotal = 1000000
                Else
                    DiscountTotal = DiscountTotal + 100000
                End If
            End If
            ' Writes the field back so the box shows the stepped value; the next KeyUp in the box
            ' reads it again from this text.
            TextBoxControl62.Text = DiscountTotal
            LabelControl56.Content = ScoreHelpers.FormatNumber(DiscountTotal + AdjustmentTotal + PenaltyTotal + DiscountAmount)
        Catch w As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203305758) & w.Message & StringDecoder.GetString(1203339491) & w.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Lowers DiscountTotal by its tier's step; values of 5,000 or less go to 0 instead of below.
    ''' The upper tiers differ from the increase: everything from 700,001 to 1,000,000 drops by
    ''' 80,000, and only values above 1,000,000 drop by 100,000. For example, 1,000,000 becomes
    ''' 920,000, and 700,000 steps up to 765,000 but back down to 685,000.
    ''' </summary>
    Private Sub DecreaseFirstAmount(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles bRadioBudgetDown.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DiscountTotal >= 0 And DiscountTotal <= 10000 Then
                ' Example: 3,000 would give -2,000, so it is set to 0; 8,000 gives 3,000.
                If (DiscountTotal - 5000) <= 0 Then
                    DiscountTotal = 0
                Else
                    DiscountTotal = DiscountTotal - 5000
                End If
            ElseIf DiscountTotal >= 10001 And DiscountTotal <= 50000 Then
                DiscountTotal = DiscountTotal - 10000
            ElseIf DiscountTotal >= 50001 And DiscountTotal <= 100000 Then
                DiscountTotal = DiscountTotal - 15000
            ElseIf DiscountTotal >= 100001 And DiscountTotal <= 200000 Then
                DiscountTotal = DiscountTotal - 20000
            ElseIf DiscountTotal >= 200001 And DiscountTotal <= 400000 Then
                DiscountTotal = DiscountTotal - 50000
            ElseIf DiscountTotal >= 400001 And DiscountTotal <= 700000 Then
                DiscountTotal = DiscountTotal - 65000
            ElseIf DiscountTotal >= 700001 And DiscountTotal <= 1000000 Then
                DiscountTotal = DiscountTotal - 80000
            ElseIf DiscountTotal >= 1000000 Then
                DiscountTotal = DiscountTotal - 100000
            End If
            TextBoxControl62.Text = DiscountTotal
            LabelControl56.Content = ScoreHelpers.FormatNumber(DiscountTotal + AdjustmentTotal + PenaltyTotal + DiscountAmount)
        Catch q As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306176) & q.Message & StringDecoder.GetString(1203339491) & q.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same tiers as the first amount up to 200,000. Above that every step is 25,000,
    ''' capped at 250,000. For example, 200,000 becomes 220,000 through the 20,000 tier, and 230,000
    ''' becomes 250,000 rather than 255,000.
    ''' </summary>
    Private Sub IncreaseSecondAmount(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles bTVBudgetUp.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DiscountAmount >= 0 And DiscountAmount <= 10000 Then
                DiscountAmount = DiscountAmount + 5000
            ElseIf DiscountAmount >= 10001 And DiscountAmount <= 50000 Then
                DiscountAmount = DiscountAmount + 10000
            ElseIf DiscountAmount >= 50001 And DiscountAmount <= 100000 Then
                DiscountAmount = DiscountAmount + 15000
            ElseIf DiscountAmount >= 100001 And DiscountAmount <= 200000 Then
                DiscountAmount = DiscountAmount + 20000
            ElseIf DiscountAmount >= 200001 Then
                If DiscountAmount + 25000 >= 250000 Then
                    DiscountAmount = 250000
                Else
                    DiscountAmount = DiscountAmount + 25000
                End If
            End If
            TextBoxControl58.Text = DiscountAmount
            LabelControl56.Content = ScoreHelpers.FormatNumber(DiscountTotal + AdjustmentTotal + PenaltyTotal + DiscountAmount)
        Catch w As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203243490) & w.Message & StringDecoder.GetString(1203339491) & w.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Lowers the second amount by the step of its current tier. There is no separate tier above
    ''' 200,000, so every value there drops by 25,000.
    ''' </summary>
    Private Sub DecreaseSecondAmount(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles bTVBudgetDown.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DiscountAmount >= 0 And DiscountAmount <= 10000 Then
                ' Values of 5,000 or less fall to 0, so this tier never goes below zero; a
                ' negative value matches no branch and is only written back.
                If (DiscountAmount - 5000) <= 0 Then
                    DiscountAmount = 0
                Else
                    DiscountAmount = DiscountAmount - 5000
                End If
            ElseIf DiscountAmount >= 10001 And DiscountAmount <= 50000 Then
                DiscountAmount = DiscountAmount - 10000
            ElseIf DiscountAmount >= 50001 And DiscountAmount <= 100000 Then
                DiscountAmount = DiscountAmount - 15000
            ElseIf DiscountAmount >= 100001 And DiscountAmount <= 200000 Then
                DiscountAmount = DiscountAmount - 20000
            ElseIf DiscountAmount >= 200001 Then
                DiscountAmount = DiscountAmount - 25000
            End If
            TextBoxControl58.Text = DiscountAmount
            LabelControl56.Content = ScoreHelpers.FormatNumber(DiscountTotal + AdjustmentTotal + PenaltyTotal + DiscountAmount)

        Catch w As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203243415) & w.Message & StringDecoder.GetString(1203339491) & w.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same tiers and 1,000,000 cap as the first amount, applied to PenaltyTotal and shown in
    ''' SetNewsBudgetTextBox.
    ''' </summary>
    Private Sub IncreaseFourthAmount(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles NewsBudgetUp.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If PenaltyTotal >= 0 And PenaltyTotal <= 10000 Then
                PenaltyTotal = PenaltyTotal + 5000
            ElseIf PenaltyTotal >= 10001 And PenaltyTotal <= 50000 Then
                PenaltyTotal = PenaltyTotal + 10000
            ElseIf PenaltyTotal >= 50001 And PenaltyTotal <= 100000 Then
                PenaltyTotal = PenaltyTotal + 15000
            ElseIf PenaltyTotal >= 100001 And PenaltyTotal <= 200000 Then
                PenaltyTotal = PenaltyTotal + 20000
            ElseIf PenaltyTotal >= 200001 And PenaltyTotal <= 400000 Then
                PenaltyTotal = PenaltyTotal + 50000
            ElseIf PenaltyTotal >= 400001 And PenaltyTotal <= 700000 Then
                PenaltyTotal = PenaltyTotal + 65000
            ElseIf PenaltyTotal >= 700001 And PenaltyTotal <= 800000 Then
                PenaltyTotal = PenaltyTotal + 80000
            ElseIf PenaltyTotal >= 800001 Then
                If PenaltyTotal + 100000 >= 1000000 Then
                    PenaltyTotal = 1000000
                Else
                    PenaltyTotal = PenaltyTotal + 100000
                End If
            End If
            SetNewsBudgetTextBox.Text = PenaltyTotal
            LabelControl56.Content = ScoreHelpers.FormatNumber(DiscountTotal + AdjustmentTotal + PenaltyTotal + DiscountAmount)
        Catch w As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203243294) & w.Message & StringDecoder.GetString(1203339491) & w.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the first amount's decrease for PenaltyTotal, including the zero floor and the
    ''' 80,000 step from 700,001 to 1,000,000.
    ''' </summary>
    Private Sub DecreaseFourthAmount(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles NewsBudgetDown.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If PenaltyTotal >= 0 And PenaltyTotal <= 10000 Then
                If PenaltyTotal - 5000 <= 0 Then
                    PenaltyTotal = 0
                Else
                    PenaltyTotal = PenaltyTotal - 5000
                End If
            ElseIf PenaltyTotal >= 10001 And PenaltyTotal <= 50000 Then
                PenaltyTotal = PenaltyTotal - 10000
            ElseIf PenaltyTotal >= 50001 And PenaltyTotal <= 100000 Then
                PenaltyTotal = PenaltyTotal - 15000
            ElseIf PenaltyTotal >= 100001 And PenaltyTotal <= 200000 Then
                PenaltyTotal = PenaltyTotal - 20000
            ElseIf PenaltyTotal >= 200001 And PenaltyTotal <= 400000 Then
                PenaltyTotal = PenaltyTotal - 50000
            ElseIf PenaltyTotal >= 400001 And PenaltyTotal <= 700000 Then
                PenaltyTotal = PenaltyTotal - 65000
            ElseIf PenaltyTotal >= 700001 And PenaltyTotal <= 1000000 Then
                PenaltyTotal = PenaltyTotal - 80000
            ElseIf PenaltyTotal >= 1000000 Then
                PenaltyTotal = PenaltyTotal - 100000
            End If
            SetNewsBudgetTextBox.Text = PenaltyTotal
            LabelControl56.Content = ScoreHelpers.FormatNumber(DiscountTotal + AdjustmentTotal + PenaltyTotal + DiscountAmount)
        Catch q As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306130) & q.Message & StringDecoder.GetString(1203339491) & q.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same lower tiers as the second amount. Above 200,000 each step is 25,000 up to a
    ''' cap of 500,000, so 250,000 becomes 275,000 and 480,000 becomes 500,000.
    ''' </summary>
    Private Sub IncreaseThirdAmount(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles WebBudgetUp.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If AdjustmentTotal >= 0 And AdjustmentTotal <= 10000 Then
                AdjustmentTotal = AdjustmentTotal + 5000
            ElseIf AdjustmentTotal >= 10001 And AdjustmentTotal <= 50000 Then
                AdjustmentTotal = AdjustmentTotal + 10000
            ElseIf AdjustmentTotal >= 50001 And AdjustmentTotal <= 100000 Then
                AdjustmentTotal = AdjustmentTotal + 15000
            ElseIf AdjustmentTotal >= 100001 And AdjustmentTotal <= 200000 Then
                AdjustmentTotal = AdjustmentTotal + 20000
            ElseIf AdjustmentTotal >= 200001 Then
                If AdjustmentTotal + 25000 >= 500000 Then
                    AdjustmentTotal = 500000
                Else
                    AdjustmentTotal = AdjustmentTotal + 25000
                End If
            End If
            TextBoxControl66.Text = AdjustmentTotal
            LabelControl56.Content = ScoreHelpers.FormatNumber(DiscountTotal + AdjustmentTotal + PenaltyTotal + DiscountAmount)
        Catch q As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203243334) & q.Message & StringDecoder.GetString(1203339491) & q.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Lowers the third amount by the step of its current tier, with 25,000 for every value above
    ''' 200,000.
    ''' </summary>
    Private Sub DecreaseThirdAmount(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles WebBudgetDown.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try

            If AdjustmentTotal >= 0 And AdjustmentTotal <= 10000 Then
                ' Values of 5,000 or less fall to 0 rather than below; a negative value matches no
                ' branch.
                If (AdjustmentTotal - 5000) <= 0 Then
                    AdjustmentTotal = 0
                Else
                    AdjustmentTotal = AdjustmentTotal - 5000
                End If
            ElseIf AdjustmentTotal >= 10001 And AdjustmentTotal <= 50000 Then
                AdjustmentTotal = AdjustmentTotal - 10000
            ElseIf AdjustmentTotal >= 50001 And AdjustmentTotal <= 100000 Then
                AdjustmentTotal = AdjustmentTotal - 15000
            ElseIf AdjustmentTotal >= 100001 And AdjustmentTotal <= 200000 Then
                AdjustmentTotal = AdjustmentTotal - 20000
            ElseIf AdjustmentTotal >= 200001 Then
                AdjustmentTotal = AdjustmentTotal - 25000
            End If
            TextBoxControl66.Text = AdjustmentTotal
            LabelControl56.Content = ScoreHelpers.FormatNumber(DiscountTotal + AdjustmentTotal + PenaltyTotal + DiscountAmount)
        Catch q As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203243369) & q.Message & StringDecoder.GetString(1203339491) & q.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Passes the second amount's text, the selected payment item and SetLongUpDown01's text to
    ''' FilterItems. The last argument is True only when the first payment item is selected. With
    ''' nothing selected no call is made, and exceptions from FilterItems are logged.
    ''' </summary>
    Private Sub ApplySelectedOption(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles bFromMarketing.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If PaymentMethodBox.SelectedItem IsNot Nothing Then
                If PaymentMethodBox.SelectedIndex = 0 Then
                    FilterItems(TextBoxControl58.Text, PaymentMethodBox.SelectedItem, SetLongUpDown01.Text, True)

                Else
                    FilterItems(TextBoxControl58.Text, PaymentMethodBox.SelectedItem, SetLongUpDown01.Text, False)
                End If
            End If
        Catch q As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & q.Message & StringDecoder.GetString(1203339491) & q.ToString)
        Finally
        End Try
    End Sub
#End Region 'increaing and decreasing buttons for Hotel/Travel Costs/Foods and also for package

End Class
