' Handles the pricing controls of a WPF user control whose fields are shared with the rest of its
' partial class. One button turns four scores from RecordStore into Fee and GrandTotal; the arrays
' are picked by DataFileImporter.IntValueThree and indexed by DataFileImporter.IntValueTwo. A
' second button prices the items waiting in ItemList2 and stores each name and price in the
' parallel EventLabels and EventOrders slots, then moves the items to ItemList1. ShowSelectedValue
' later reads those slots back for the selected item. The remaining handlers adjust Budget and
' keep Quantity in step with InputTextBox. Every handler first sets the thread's culture and UI
' culture, so the number conversions that follow use that culture, and most handlers send
' exceptions to ScoreHelpers.WriteErrorLog.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Builds the fee in three stages. Each of four scores is mapped to a base percentage, each
    ''' percentage is then cut by an amount that depends on the member count, and each quarter of
    ''' the 500000 base is scaled by its percentage before the four parts are added. An
    ''' IntValueThree other than 1 or 2 skips both branches, so Fee, GrandTotal and both displays
    ''' keep their earlier values.
    ''' </summary>
    Private Sub CalculatePrice(ByVal e As Object, ByVal e1 As System.Windows.RoutedEventArgs) Handles CalculatePriceButton.Click
        ' The True argument lets user overrides of the named culture apply. From here on, CStr,
        ' CLng and implicit number-to-text conversions on this thread follow that culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The count returned by BatchProcessor.CountMembers selects the reduction band that is
        ' applied to every score percentage below.
        Dim students As Integer = BatchProcessor.CountMembers(0, StringDecoder.GetString(1203324663))
        Dim sub_unitprice As Long = 0
        Dim percent As Integer = 0
        ' Both arrays are declared with upper bound 3, which gives four slots (0 to 3), one per
        ' score.
        Dim final_cost(3) As Long
        Dim nfees(3) As Integer
        ' The base is later split into four equal quarters of 125000 each.
        Dim cost_p As Long = 500000
        Try
            ' Value 1 reads the score arrays with _p_ in their names and value 2 reads those with
            ' _h_. The two branches run the same arithmetic.
            If DataFileImporter.IntValueThree = 1 Then
                ' Each score falls into exactly one band: 0–20 gives 5, 21–40 gives 10, 41–60
                ' gives 25, 61–70 gives 50, 71–80 gives 65, 81–90 gives 85, and 91 or more gives
                ' 100. A negative score matches no band, so the entry keeps its initial zero and
                ' that quarter adds nothing to the fee. The three blocks that follow apply the
                ' same bands to slots 1, 2 and 3.
                If RecordStore.m_p_Array(DataFileImporter.IntValueTwo) >= 0 And RecordStore.m_p_Array(DataFileImporter.IntValueTwo) <= 20 Then
                    nfees(0) = 5
                ElseIf RecordStore.m_p_Array(DataFileImporter.IntValueTwo) >= 21 And RecordStore.m_p_Array(DataFileImporter.IntValueTwo) <= 40 Then
                    nfees(0) = 10
                ElseIf RecordStore.m_p_Array(DataFileImporter.IntValueTwo) >= 41 And RecordStore.m_p_Array(DataFileImporter.IntValueTwo) <= 60 Then
                    nfees(0) = 25
                ElseIf RecordStore.m_p_Array(DataFileImporter.IntValueTwo) >= 61 And RecordStore.m_p_Array(DataFileImporter.IntValueTwo) <= 70 Then
                    nfees(0) = 50
                ElseIf RecordStore.m_p_Array(DataFileImporter.IntValueTwo) >= 71 And RecordStore.m_p_Array(DataFileImporter.IntValueTwo) <= 80 Then
                    nfees(0) = 65
                ElseIf RecordStore.m_p_Array(DataFileImporter.IntValueTwo) >= 81 And RecordStore.m_p_Array(DataFileImporter.IntValueTwo) <= 90 Then
                    nfees(0) = 85
                ElseIf RecordStore.m_p_Array(DataFileImporter.IntValueTwo) >= 91 Then
                    nfees(0) = 100
                End If

                If RecordStore.i_p_Array(DataFileImporter.IntValueTwo) >= 0 And RecordStore.i_p_Array(DataFileImporter.IntValueTwo) <= 20 Then
                    nfees(1) = 5
                ElseIf RecordStore.i_p_Array(DataFileImporter.IntValueTwo) >= 21 And RecordStore.i_p_Array(DataFileImporter.IntValueTwo) <= 40 Then
                    nfees(1) = 10
                ElseIf RecordStore.i_p_Array(DataFileImporter.IntValueTwo) >= 41 And RecordStore.i_p_Array(DataFileImporter.IntValueTwo) <= 60 Then
                    nfees(1) = 25
                ElseIf RecordStore.i_p_Array(DataFileImporter.IntValueTwo) >= 61 And RecordStore.i_p_Array(DataFileImporter.IntValueTwo) <= 70 Then
                    nfees(1) = 50
                ElseIf RecordStore.i_p_Array(DataFileImporter.IntValueTwo) >= 71 And RecordStore.i_p_Array(DataFileImporter.IntValueTwo) <= 80 Then
                    nfees(1) = 65
                ElseIf RecordStore.i_p_Array(DataFileImporter.IntValueTwo) >= 81 And RecordStore.i_p_Array(DataFileImporter.IntValueTwo) <= 90 Then
                    nfees(1) = 85
                ElseIf RecordStore.i_p_Array(DataFileImporter.IntValueTwo) >= 91 Then
                    nfees(1) = 100
                End If

                If RecordStore.b_p_Array(DataFileImporter.IntValueTwo) >= 0 And RecordStore.b_p_Array(DataFileImporter.IntValueTwo) <= 20 Then
                    nfees(2) = 5
                ElseIf RecordStore.b_p_Array(DataFileImporter.IntValueTwo) >= 21 And RecordStore.b_p_Array(DataFileImporter.IntValueTwo) <= 40 Then
                    nfees(2) = 10
                ElseIf RecordStore.b_p_Array(DataFileImporter.IntValueTwo) >= 41 And RecordStore.b_p_Array(DataFileImporter.IntValueTwo) <= 60 Then
                    nfees(2) = 25
                ElseIf RecordStore.b_p_Array(DataFileImporter.IntValueTwo) >= 61 And RecordStore.b_p_Array(DataFileImporter.IntValueTwo) <= 70 Then
                    nfees(2) = 50
                ElseIf RecordStore.b_p_Array(DataFileImporter.IntValueTwo) >= 71 And RecordStore.b_p_Array(DataFileImporter.IntValueTwo) <= 80 Then
                    nfees(2) = 65
                ElseIf RecordStore.b_p_Array(DataFileImporter.IntValueTwo) >= 81 And RecordStore.b_p_Array(DataFileImporter.IntValueTwo) <= 90 Then
                    nfees(2) = 85
                ElseIf RecordStore.b_p_Array(DataFileImporter.IntValueTwo) >= 91 Then
                    nfees(2) = 100
                End If

                If RecordStore.c_p_Array(DataFileImporter.IntValueTwo) >= 0 And RecordStore.c_p_Array(DataFileImporter.IntValueTwo) <= 20 Then
                    nfees(3) = 5
                ElseIf RecordStore.c_p_Array(DataFileImporter.IntValueTwo) >= 21 And RecordStore.c_p_Array(DataFileImporter.IntValueTwo) <= 40 Then
                    nfees(3) = 10
                ElseIf RecordStore.c_p_Array(DataFileImporter.IntValueTwo) >= 41 And RecordStore.c_p_Array(DataFileImporter.IntValueTwo) <= 60 Then
                    nfees(3) = 25
                ElseIf RecordStore.c_p_Array(DataFileImporter.IntValueTwo) >= 61 And RecordStore.c_p_Array(DataFileImporter.IntValueTwo) <= 70 Then
                    nfees(3) = 50
                ElseIf RecordStore.c_p_Array(DataFileImporter.IntValueTwo) >= 71 And RecordStore.c_p_Array(DataFileImporter.IntValueTwo) <= 80 Then
                    nfees(3) = 65
                ElseIf RecordStore.c_p_Array(DataFileImporter.IntValueTwo) >= 81 And RecordStore.c_p_Array(DataFileImporter.IntValueTwo) <= 90 Then
                    nfees(3) = 85
                ElseIf RecordStore.c_p_Array(DataFileImporter.IntValueTwo) >= 91 Then
                    nfees(3) = 100
                End If

                ' Keeps only what is left after removing the band's share, then rounds up. With 20
                ' or fewer members, 95% is removed: 100 becomes 5, and 5 becomes ceil(0.25) = 1.
                ' Higher counts remove less (90, 75, 65, 55, 40, 25 and 10 percent). With 91 or
                ' more members the empty branch leaves the percentages as they are, and a negative
                ' count matches no branch either.
                If students >= 0 And students <= 20 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 95) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 95) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 95) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 95) / 100)
                ElseIf students >= 21 And students <= 30 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 90) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 90) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 90) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 90) / 100)
                ElseIf students >= 31 And students <= 40 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 75) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 75) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 75) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 75) / 100)
                ElseIf students >= 41 And students <= 50 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 65) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 65) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 65) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 65) / 100)
                ElseIf students >= 51 And students <= 60 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 55) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 55) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 55) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 55) / 100)
                ElseIf students >= 61 And students <= 70 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 40) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 40) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 40) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 40) / 100)
                ElseIf students >= 71 And students <= 80 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 25) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 25) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 25) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 25) / 100)
                ElseIf students >= 81 And students <= 90 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 10) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 10) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 10) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 10) / 100)
                ElseIf students >= 91 Then

                End If

                ' CLng(500000 / 4) is exactly 125000, so all four quarters start from the same
                ' amount.
                final_cost(0) = CLng(cost_p / 4)
                final_cost(1) = CLng(cost_p / 4)
                final_cost(2) = CLng(cost_p / 4)
                final_cost(3) = CLng(cost_p / 4)

                ' Scales each quarter by its percentage. Because 125000 is a multiple of 100, the
                ' result is always 1250 times the percentage: 5 gives 6250 and 1 gives 1250.
                final_cost(0) = CLng((final_cost(0) * nfees(0)) / 100)
                final_cost(1) = CLng((final_cost(1) * nfees(1)) / 100)
                final_cost(2) = CLng((final_cost(2) * nfees(2)) / 100)
                final_cost(3) = CLng((final_cost(3) * nfees(3)) / 100)

                ' The fee is the sum of the four quarters, raised to the minimum fee below when
                ' the pm score is positive.
                Fee = final_cost(0) + final_cost(1) + final_cost(2) + final_cost(3)

                If DataFileImporter.IntValueThree = 1 Then
                    If RecordStore.m_p_pm_Array(DataFileImporter.IntValueTwo) > 0 Then
                        ' The floor is 1500000 times the pm score divided by 100, rounded up. A pm
                        ' score of 10 gives 150000, so a summed fee of 25000 is raised to 150000
                        ' while a fee of 200000 is kept. A pm score of zero or less skips the
                        ' floor.
                        If Fee < Math.Ceiling((1500000 * RecordStore.m_p_pm_Array(DataFileImporter.IntValueTwo)) / 100) Then
                            Fee = Math.Ceiling((1500000 * RecordStore.m_p_pm_Array(DataFileImporter.IntValueTwo)) / 100)
                        End If
                    End If
                End If

                ' Fee is converted to text implicitly, using the culture set at the start of the
                ' method.
                SetTextBox09.Text = Fee

                ' BasePrice2 and FeeB are added as they stand at click time; this method does not
                ' recompute either of them.
                GrandTotal = (BasePrice2) + (FeeB) + Fee

                ' Only the grand total goes through ScoreHelpers.FormatNumber; the text box above
                ' receives Fee without that formatting.
                SetLabel02.Content = (ScoreHelpers.FormatNumber(GrandTotal))
            ElseIf DataFileImporter.IntValueThree = 2 Then
                ' This branch uses the same bands, percentage reduction, quarter scaling and floor
                ' as the first branch, but reads the _h_ score arrays and m_h_pm_Array.
                If RecordStore.m_h_Array(DataFileImporter.IntValueTwo) >= 0 And RecordStore.m_h_Array(DataFileImporter.IntValueTwo) <= 20 Then
                    nfees(0) = 5
                ElseIf RecordStore.m_h_Array(DataFileImporter.IntValueTwo) >= 21 And RecordStore.m_h_Array(DataFileImporter.IntValueTwo) <= 40 Then
                    nfees(0) = 10
                ElseIf RecordStore.m_h_Array(DataFileImporter.IntValueTwo) >= 41 And RecordStore.m_h_Array(DataFileImporter.IntValueTwo) <= 60 Then
                    nfees(0) = 25
                ElseIf RecordStore.m_h_Array(DataFileImporter.IntValueTwo) >= 61 And RecordStore.m_h_Array(DataFileImporter.IntValueTwo) <= 70 Then
                    nfees(0) = 50
                ElseIf RecordStore.m_h_Array(DataFileImporter.IntValueTwo) >= 71 And RecordStore.m_h_Array(DataFileImporter.IntValueTwo) <= 80 Then
                    nfees(0) = 65
                ElseIf RecordStore.m_h_Array(DataFileImporter.IntValueTwo) >= 81 And RecordStore.m_h_Array(DataFileImporter.IntValueTwo) <= 90 Then
                    nfees(0) = 85
                ElseIf RecordStore.m_h_Array(DataFileImporter.IntValueTwo) >= 91 Then
                    nfees(0) = 100
                End If

                If RecordStore.i_h_Array(DataFileImporter.IntValueTwo) >= 0 And RecordStore.i_h_Array(DataFileImporter.IntValueTwo) <= 20 Then
                    nfees(1) = 5
                ElseIf RecordStore.i_h_Array(DataFileImporter.IntValueTwo) >= 21 And RecordStore.i_h_Array(DataFileImporter.IntValueTwo) <= 40 Then
                    nfees(1) = 10
                ElseIf RecordStore.i_h_Array(DataFileImporter.IntValueTwo) >= 41 And RecordStore.i_h_Array(DataFileImporter.IntValueTwo) <= 60 Then
                    nfees(1) = 25
                ElseIf RecordStore.i_h_Array(DataFileImporter.IntValueTwo) >= 61 And RecordStore.i_h_Array(DataFileImporter.IntValueTwo) <= 70 Then
                    nfees(1) = 50
                ElseIf RecordStore.i_h_Array(DataFileImporter.IntValueTwo) >= 71 And RecordStore.i_h_Array(DataFileImporter.IntValueTwo) <= 80 Then
                    nfees(1) = 65
                ElseIf RecordStore.i_h_Array(DataFileImporter.IntValueTwo) >= 81 And RecordStore.i_h_Array(DataFileImporter.IntValueTwo) <= 90 Then
                    nfees(1) = 85
                ElseIf RecordStore.i_h_Array(DataFileImporter.IntValueTwo) >= 91 Then
                    nfees(1) = 100
                End If

                If RecordStore.b_h_Array(DataFileImporter.IntValueTwo) >= 0 And RecordStore.b_h_Array(DataFileImporter.IntValueTwo) <= 20 Then
                    nfees(2) = 5
                ElseIf RecordStore.b_h_Array(DataFileImporter.IntValueTwo) >= 21 And RecordStore.b_h_Array(DataFileImporter.IntValueTwo) <= 40 Then
                    nfees(2) = 10
                ElseIf RecordStore.b_h_Array(DataFileImporter.IntValueTwo) >= 41 And RecordStore.b_h_Array(DataFileImporter.IntValueTwo) <= 60 Then
                    nfees(2) = 25
                ElseIf RecordStore.b_h_Array(DataFileImporter.IntValueTwo) >= 61 And RecordStore.b_h_Array(DataFileImporter.IntValueTwo) <= 70 Then
                    nfees(2) = 50
                ElseIf RecordStore.b_h_Array(DataFileImporter.IntValueTwo) >= 71 And RecordStore.b_h_Array(DataFileImporter.IntValueTwo) <= 80 Then
                    nfees(2) = 65
                ElseIf RecordStore.b_h_Array(DataFileImporter.IntValueTwo) >= 81 And RecordStore.b_h_Array(DataFileImporter.IntValueTwo) <= 90 Then
                    nfees(2) = 85
                ElseIf RecordStore.b_h_Array(DataFileImporter.IntValueTwo) >= 91 Then
                    nfees(2) = 100
                End If

                If RecordStore.c_h_Array(DataFileImporter.IntValueTwo) >= 0 And RecordStore.c_h_Array(DataFileImporter.IntValueTwo) <= 20 Then
                    nfees(3) = 5
                ElseIf RecordStore.c_h_Array(DataFileImporter.IntValueTwo) >= 21 And RecordStore.c_h_Array(DataFileImporter.IntValueTwo) <= 40 Then
                    nfees(3) = 10
                ElseIf RecordStore.c_h_Array(DataFileImporter.IntValueTwo) >= 41 And RecordStore.c_h_Array(DataFileImporter.IntValueTwo) <= 60 Then
                    nfees(3) = 25
                ElseIf RecordStore.c_h_Array(DataFileImporter.IntValueTwo) >= 61 And RecordStore.c_h_Array(DataFileImporter.IntValueTwo) <= 70 Then
                    nfees(3) = 50
                ElseIf RecordStore.c_h_Array(DataFileImporter.IntValueTwo) >= 71 And RecordStore.c_h_Array(DataFileImporter.IntValueTwo) <= 80 Then
                    nfees(3) = 65
                ElseIf RecordStore.c_h_Array(DataFileImporter.IntValueTwo) >= 81 And RecordStore.c_h_Array(DataFileImporter.IntValueTwo) <= 90 Then
                    nfees(3) = 85
                ElseIf RecordStore.c_h_Array(DataFileImporter.IntValueTwo) >= 91 Then
                    nfees(3) = 100
                End If

                If students >= 0 And students <= 20 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 95) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 95) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 95) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 95) / 100)
                ElseIf students >= 21 And students <= 30 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 90) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 90) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 90) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 90) / 100)
                ElseIf students >= 31 And students <= 40 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 75) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 75) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 75) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 75) / 100)
                ElseIf students >= 41 And students <= 50 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 65) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 65) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 65) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 65) / 100)
                ElseIf students >= 51 And students <= 60 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 55) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 55) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 55) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 55) / 100)
                ElseIf students >= 61 And students <= 70 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 40) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 40) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 40) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 40) / 100)
                ElseIf students >= 71 And students <= 80 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 25) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 25) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 25) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 25) / 100)
                ElseIf students >= 81 And students <= 90 Then
                    nfees(0) = Math.Ceiling(nfees(0) - (nfees(0) * 10) / 100)
                    nfees(1) = Math.Ceiling(nfees(1) - (nfees(1) * 10) / 100)
                    nfees(2) = Math.Ceiling(nfees(2) - (nfees(2) * 10) / 100)
                    nfees(3) = Math.Ceiling(nfees(3) - (nfees(3) * 10) / 100)
                ElseIf students >= 91 Then

                End If

                final_cost(0) = CLng(cost_p / 4)
                final_cost(1) = CLng(cost_p / 4)
                final_cost(2) = CLng(cost_p / 4)
                final_cost(3) = CLng(cost_p / 4)

                final_cost(0) = CLng((final_cost(0) * nfees(0)) / 100)
                final_cost(1) = CLng((final_cost(1) * nfees(1)) / 100)
                final_cost(2) = CLng((final_cost(2) * nfees(2)) / 100)
                final_cost(3) = CLng((final_cost(3) * nfees(3)) / 100)

                Fee = final_cost(0) + final_cost(1) + final_cost(2) + final_cost(3)

                If DataFileImporter.IntValueThree = 2 Then
                    If RecordStore.m_h_pm_Array(DataFileImporter.IntValueTwo) > 0 Then
                        ' The floor works as in the first branch: a pm score of 4 sets a minimum
                        ' fee of ceil(1500000 * 4 / 100) = 60000.
                        If Fee < Math.Ceiling((1500000 * RecordStore.m_h_pm_Array(DataFileImporter.IntValueTwo)) / 100) Then
                            Fee = Math.Ceiling((1500000 * RecordStore.m_h_pm_Array(DataFileImporter.IntValueTwo)) / 100)
                        End If
                    End If
                End If

                SetTextBox09.Text = Fee

                GrandTotal = (BasePrice2) + (FeeB) + Fee

                SetLabel02.Content = (ScoreHelpers.FormatNumber(GrandTotal))
            End If
        Catch ex As Exception
            ' A failure anywhere above, such as IntValueTwo falling outside an array's bounds,
            ' ends the calculation here. Anything already assigned before the failure stays in
            ' place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            students = Nothing
            sub_unitprice = Nothing
            cost_p = Nothing
            percent = Nothing
            final_cost = Nothing
            nfees = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Prices every item waiting in ItemList2 and records it in the first free
    ''' EventLabels/EventOrders slot, then moves all of ItemList2's items to ItemList1. The price
    ''' starts from the book's entry in RecordStore and is lowered by the average score's share of
    ''' its discounted part. It is then raised by 25% and finally cut by a group percentage chosen
    ''' from the member count.
    ''' </summary>
    Private Sub MoveItemsToList(ByVal e As Object, ByVal e1 As System.Windows.RoutedEventArgs) Handles MoveItemsToListButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim rowcount As Integer
        Dim students As Integer = 0
        ' Here the member count only picks groupfee. The variable named students is reused below
        ' as the index into the book arrays.
        Dim clients As Integer = BatchProcessor.CountMembers(0, StringDecoder.GetString(1203324663))
        Dim percent As Double = 0
        Dim subpercent As Integer = 0
        Dim sub_unitprice As Integer = 0
        Dim groupfee As Integer = 0
        Dim final_cost As Double = 0
        Dim q As Integer
        Dim i As Integer
        Try
            ' Group percentage bands: 0–30 gives 0, 31–50 gives 5, 51–70 gives 10, 71–90 gives 15,
            ' and 91 or more gives 18. A negative count keeps 0.
            If clients >= 0 And clients <= 30 Then
                groupfee = 0
            ElseIf clients >= 31 And clients <= 50 Then
                groupfee = 5
            ElseIf clients >= 51 And clients <= 70 Then
                groupfee = 10
            ElseIf clients >= 71 And clients <= 90 Then
                groupfee = 15
            ElseIf clients >= 91 Then
                groupfee = 18
            End If
            For q = 0 To ItemList2.Items.Count - 1
                students = 0
                ' Scans book indices 0 to 10 inclusive. Every index whose name equals the item
                ' text is priced, so a name that is listed twice takes two slots.
                Do
                    If RecordStore.strArray_books(students) = CStr(ItemList2.Items(q)) Then
                        ' Looks for the first free slot among the 11 slots, 0 to 10; a slot counts
                        ' as free when it compares equal to String.Empty. If all 11 are taken, the
                        ' item gets no price or slot, but it still moves to ItemList1 below.
                        For rowcount = 0 To 10
                            If EventLabels(rowcount) = String.Empty Then
                                EventLabels(rowcount) = RecordStore.strArray_books(students)
                                If DataFileImporter.IntValueThree = 1 Then
                                    ' Averages the four scores and converts with CInt, which
                                    ' rounds halves to the nearest even number. Scores summing to
                                    ' 261 give 65.25, which becomes 65; a sum of 250 gives 62.5,
                                    ' which becomes 62. If IntValueThree is neither 1 nor 2,
                                    ' subpercent keeps the value from the previous match, or 0 for
                                    ' the first match.
                                    subpercent = CInt((RecordStore.m_p_Array(DataFileImporter.IntValueTwo) + RecordStore.i_p_Array(DataFileImporter.IntValueTwo) + RecordStore.b_p_Array(DataFileImporter.IntValueTwo) + RecordStore.c_p_Array(DataFileImporter.IntValueTwo)) / 4)
                                ElseIf DataFileImporter.IntValueThree = 2 Then
                                    subpercent = CInt((RecordStore.m_h_Array(DataFileImporter.IntValueTwo) + RecordStore.i_h_Array(DataFileImporter.IntValueTwo) + RecordStore.b_h_Array(DataFileImporter.IntValueTwo) + RecordStore.c_h_Array(DataFileImporter.IntValueTwo)) / 4)
                                End If

                                ' Worked example: a price of 1000, a discount of 200 and an
                                ' average of 50 give sub_unitprice 800 and percent 0.5. That makes
                                ' final_cost 1000 - 0.5 * 800 = 600. The 25% rise gives 750, and a
                                ' groupfee of 10 then gives ceil(750 - 75) = 675.
                                sub_unitprice = RecordStore.final_book_price(students) - RecordStore.final_discount_variable(students)
                                percent = subpercent / 100
                                final_cost = RecordStore.final_book_price(students) - percent * sub_unitprice

                                ' Adds 25% and rounds up to a whole number before the group cut is
                                ' applied.
                                final_cost = Math.Ceiling(final_cost + ((final_cost * 25) / 100))

                                ' Skipping the cut when groupfee is 0 gives the same result,
                                ' because final_cost is already whole after the ceiling above.
                                If groupfee <> 0 Then
                                    final_cost = Math.Ceiling(final_cost - ((final_cost * groupfee) / 100))
                                End If
                                ' Exit For stops one match from filling more than one slot.
                                EventOrders(rowcount) = CInt(final_cost)
                                Exit For
                            End If
                        Next
                    End If
                    students = students + 1
                Loop Until students > 10
            Next

            ' The move runs after all pricing, so each item moves whether or not a book name
            ' matched or a slot was free. An exception during pricing skips the move and leaves
            ' ItemList2 intact, but any slots filled before the exception stay filled.
            For i = 0 To ItemList2.Items.Count - 1
                ItemList1.Items.Add(ItemList2.Items(i))
            Next
            ItemList2.Items.Clear()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            students = Nothing
            clients = Nothing
            groupfee = Nothing
            subpercent = Nothing
            final_cost = Nothing
            sub_unitprice = Nothing
            percent = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows the stored price of the item selected in ItemList1, followed by a decoded suffix. The
    ''' label is cleared first, so it stays empty when nothing is selected (SelectedIndex -1) or
    ''' when the item never got a slot. If a name sits in several slots, the price from the first of
    ''' them is shown.
    ''' </summary>
    Private Sub ShowSelectedValue(ByVal e As System.Object, ByVal e1 As System.Windows.Controls.SelectionChangedEventArgs) Handles ItemList1.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim rowcount As Integer = 0
        Try
            SetTitleLabel.Content = String.Empty
            If ItemList1.SelectedIndex <> -1 Then
                For rowcount = 0 To 10
                    If EventLabels(rowcount) = CStr(ItemList1.SelectedItem) Then
                        SetTitleLabel.Content = CStr(EventOrders(rowcount)) & StringDecoder.GetString(1203361971)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            rowcount = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while BonusRadioButton is checked. An unchecked ReleaseCheckBox takes 1000000 from
    ''' Budget and a checked one adds 1000000. Every click applies the change again, so three clicks
    ''' with the box checked add 3000000 in total.
    ''' </summary>
    Private Sub UpdateBonus(ByVal e As System.Object, ByVal e1 As System.Windows.RoutedEventArgs) Handles UpdateBonusButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If BonusRadioButton.IsChecked = True Then
                ' IsChecked is a nullable Boolean, so an indeterminate box matches neither test;
                ' Budget stays the same and only the label is refreshed.
                If ReleaseCheckBox.IsChecked = False Then
                    Budget = Budget - 1000000
                ElseIf ReleaseCheckBox.IsChecked = True Then
                    Budget = Budget + 1000000
                End If
                InfoLabel62.Content = (ScoreHelpers.FormatNumber(Budget))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raises Quantity by one, up to a cap of 40. A value already outside 0 to 40, such as one
    ''' typed into the box, is left unchanged. The text box is rewritten on each click, even when
    ''' the value did not move.
    ''' </summary>
    Private Sub IncrementQuantity(ByVal e As Object, ByVal e1 As System.Windows.RoutedEventArgs) Handles IncrementQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If Quantity >= 0 And Quantity <= 40 Then
                If Quantity = 40 Then
                    Quantity = 40
                Else
                    Quantity = Quantity + 1
                End If
            End If

            InputTextBox.Text = CStr(Quantity)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203305792) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lowers Quantity by one and stops at 0. A negative value is left as it is, and the text box
    ''' is then rewritten with the current value.
    ''' </summary>
    Private Sub DecrementQuantity(ByVal e As Object, ByVal e1 As System.Windows.RoutedEventArgs) Handles DecrementQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If Quantity >= 0 Then
                If Quantity = 0 Then
                    Quantity = 0
                Else
                    Quantity = Quantity - 1
                End If

            End If

            InputTextBox.Text = CStr(Quantity)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203305834) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps Quantity in step with the typed text. WPF raises KeyDown before a key's typed
    ''' character reaches the box, so this handler reads the content as it was before that key.
    ''' </summary>
    Private Sub QuantityKeyDown(ByVal e As Object, ByVal e1 As System.Windows.Input.KeyEventArgs) Handles InputTextBox.KeyDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' An empty box is refilled with a decoded default text, and Quantity is reset to 0 at the
        ' same time.
        If InputTextBox.Text = String.Empty Then
            InputTextBox.Text = StringDecoder.GetString(1203363732)
            Quantity = 0
        Else
            ' CLng parses with the culture set above. CInt then throws OverflowException for a
            ' value outside the Integer range; text that can't be read leaves Quantity as it was.
            Try
                Quantity = CInt(CLng(InputTextBox.Text))
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Filters typed text, but only when the box already holds text; an empty box accepts any first
    ''' character. Char.IsNumber also accepts Unicode numerals other than 0 to 9.
    ''' </summary>
    Private Sub QuantityTextInput(ByVal e As Object, ByVal e1 As System.Windows.Input.TextCompositionEventArgs) Handles InputTextBox.PreviewTextInput
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If InputTextBox.Text <> String.Empty Then
            Dim firstChar As Char = e1.Text.ToCharArray().First()
            ' The If yields 0 for a number or control character and 1 otherwise. These convert to
            ' False and True for Handled, and True stops the text from reaching the box.
            e1.Handled = If(Char.IsNumber(firstChar) = True OrElse Char.IsControl(firstChar) = True, 0, 1)
        End If
    End Sub


End Class
