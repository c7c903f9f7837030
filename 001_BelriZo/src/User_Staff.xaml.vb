' Shows and edits one record's staffing and upgrade choices in a WPF user control whose data lives
' in shared arrays on BatchProcessor. InitializeChoiceItems fills the six combo boxes with fixed
' entries. ShowRecord copies a record's scores, group totals and level numbers into the controls.
' Each selection handler maps the chosen entry back to a level number, stores it for record 0
' only, has BatchProcessor.ComputeEntryTotals recompute that record, and then calls UpdateTotals
' to redraw the summary labels. ShowRecord picks combo entries by position, so the item lists must
' be filled before it runs.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Staff
    Inherits UserControl

    Private _currentMode As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Refills CourseComboBox from RecordStore.Names and skips empty names, so an entry's position
    ''' in the box need not match its array index. This list and the fixed list from
    ''' InitializeChoiceItems both clear the same box first, so whichever runs last wins. The two
    ''' Boolean parameters are not read.
    ''' </summary>
    Private Sub PopulateSourceItems(ByVal firstFlag As Boolean, ByVal secondFlag As Boolean)
        Dim I As Integer = 0

        Try
            CourseComboBox.Items.Clear()
            ' The bounds are inclusive, so 301 slots (0 through 300) are read. If Names has fewer
            ' elements, the out-of-range read is caught below, and the names added up to that
            ' point stay in the box.
            For I = 0 To 300
                If RecordStore.Names(I) <> String.Empty Then
                    CourseComboBox.Items.Add(RecordStore.Names(I))
                End If
            Next

        Catch ex As Exception
            ' Errors are logged and not rethrown, here and in every other method with a catch. The
            ' log entry is a decoded prefix, the exception message, a decoded separator and then
            ' the full exception text.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            I = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Loads record Input_Code into the form. Input_Code indexes the first dimension of every
    ''' BatchProcessor array read here. If any read or any Items(n) lookup throws, the catch logs it
    ''' and every control after that point keeps its previous value.
    ''' </summary>
    Private Sub ShowRecord(ByVal Input_Code As Integer)
        ' Sets both the formatting culture and the UI culture of the current thread to the culture
        ' named by the decoded string, with user overrides allowed. ShowRecord does this before
        ' FormatNumber fills the labels, and every other method except the constructor also sets
        ' it on entry.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim I As Integer = 0

        Try

            ' Each of the five groups copies columns 0 to 3 of one CategoryScores array into four
            ' up-down controls and then shows that group's money value in a label.
            StartLongUpDown.Text = BatchProcessor.CategoryScoresA(Input_Code, 0)
            EndLongUpDown.Text = BatchProcessor.CategoryScoresA(Input_Code, 1)
            StepLongUpDown.Text = BatchProcessor.CategoryScoresA(Input_Code, 2)
            LimitLongUpDown.Text = BatchProcessor.CategoryScoresA(Input_Code, 3)
            ' The label gets the ScoreHelpers.FormatNumber string for the value, formatted under
            ' the thread culture set above.
            IncomeLabel.Content = ScoreHelpers.FormatNumber(BatchProcessor.Incomes(Input_Code))

            SetLongUpDown01.Text = BatchProcessor.CategoryScoresB(Input_Code, 0)
            SetLongUpDown02.Text = BatchProcessor.CategoryScoresB(Input_Code, 1)
            SetLongUpDown03.Text = BatchProcessor.CategoryScoresB(Input_Code, 2)
            SetLongUpDown04.Text = BatchProcessor.CategoryScoresB(Input_Code, 3)
            BonusLabel.Content = ScoreHelpers.FormatNumber(BatchProcessor.Bonuses(Input_Code))

            SetLongUpDownSlot11.Text = BatchProcessor.CategoryScoresC(Input_Code, 0)
            SetLongUpDownSlot12.Text = BatchProcessor.CategoryScoresC(Input_Code, 1)
            SetLongUpDownSlot13.Text = BatchProcessor.CategoryScoresC(Input_Code, 2)
            SetLongUpDownSlot14.Text = BatchProcessor.CategoryScoresC(Input_Code, 3)
            SetLabel51.Content = ScoreHelpers.FormatNumber(BatchProcessor.DemandTotals(Input_Code))

            StaffTimeUpDown01.Text = BatchProcessor.CategoryScoresD(Input_Code, 0)
            StaffTimeUpDown02.Text = BatchProcessor.CategoryScoresD(Input_Code, 1)
            StaffTimeUpDown03.Text = BatchProcessor.CategoryScoresD(Input_Code, 2)
            StaffTimeUpDown04.Text = BatchProcessor.CategoryScoresD(Input_Code, 3)
            SetLabelSlot73.Content = ScoreHelpers.FormatNumber(BatchProcessor.Interests(Input_Code))

            StaffTimeUpDown05.Text = BatchProcessor.CategoryScoresE(Input_Code, 0)
            StaffTimeUpDown06.Text = BatchProcessor.CategoryScoresE(Input_Code, 1)
            StaffTimeUpDown07.Text = BatchProcessor.CategoryScoresE(Input_Code, 2)
            StaffTimeUpDown08.Text = BatchProcessor.CategoryScoresE(Input_Code, 3)
            StaffLabel35.Content = ScoreHelpers.FormatNumber(BatchProcessor.Expenses(Input_Code))

            ' Level numbers map to list positions in reverse, the inverse of OnTypeChanged. For
            ' example, StaffLevels = 6 selects Items(0) and StaffLevels = 1 selects Items(5). A
            ' value outside 1 to 6 leaves the box text unchanged. If the box holds fewer than six
            ' entries, for example after PopulateSourceItems found fewer names, Items(n) throws
            ' and the rest of the record is not shown.
            If BatchProcessor.StaffLevels(Input_Code) = 6 Then
                CourseComboBox.Text = CourseComboBox.Items(0)
            ElseIf BatchProcessor.StaffLevels(Input_Code) = 5 Then
                CourseComboBox.Text = CourseComboBox.Items(1)
            ElseIf BatchProcessor.StaffLevels(Input_Code) = 4 Then
                CourseComboBox.Text = CourseComboBox.Items(2)
            ElseIf BatchProcessor.StaffLevels(Input_Code) = 3 Then
                CourseComboBox.Text = CourseComboBox.Items(3)
            ElseIf BatchProcessor.StaffLevels(Input_Code) = 2 Then
                CourseComboBox.Text = CourseComboBox.Items(4)
            ElseIf BatchProcessor.StaffLevels(Input_Code) = 1 Then
                CourseComboBox.Text = CourseComboBox.Items(5)
            End If

            ' Machine, research, marketing and expansion levels each use the same reversed
            ' mapping, where 3 selects Items(0), 2 selects Items(1) and 1 selects Items(2). Any
            ' other value leaves that box as it is.
            If BatchProcessor.MachineLevels(Input_Code) = 3 Then
                ThirdComboBox.Text = ThirdComboBox.Items(0)
            ElseIf BatchProcessor.MachineLevels(Input_Code) = 2 Then
                ThirdComboBox.Text = ThirdComboBox.Items(1)
            ElseIf BatchProcessor.MachineLevels(Input_Code) = 1 Then
                ThirdComboBox.Text = ThirdComboBox.Items(2)
            End If

            If BatchProcessor.ResearchLevels(Input_Code) = 3 Then
                FifthComboBox.Text = FifthComboBox.Items(0)
            ElseIf BatchProcessor.ResearchLevels(Input_Code) = 2 Then
                FifthComboBox.Text = FifthComboBox.Items(1)
            ElseIf BatchProcessor.ResearchLevels(Input_Code) = 1 Then
                FifthComboBox.Text = FifthComboBox.Items(2)
            End If

            If BatchProcessor.ResearchLevels(Input_Code) = 3 Then
                FifthComboBox.Text = FifthComboBox.Items(0)
            ElseIf BatchProcessor.ResearchLevels(Input_Code) = 2 Then
                FifthComboBox.Text = FifthComboBox.Items(1)
            ElseIf BatchProcessor.ResearchLevels(Input_Code) = 1 Then
                FifthComboBox.Text = FifthComboBox.Items(2)
            End If

            ' Storage is two-valued, and the order is reversed here too: level 1 selects Items(0)
            ' and level 0 selects Items(1), matching what OnCodeChanged writes back.
            If BatchProcessor.StorageLevels(Input_Code) = 1 Then
                SecondComboBox.Text = SecondComboBox.Items(0)
            ElseIf BatchProcessor.StorageLevels(Input_Code) = 0 Then
                SecondComboBox.Text = SecondComboBox.Items(1)
            End If

            If BatchProcessor.MarketingLevels(Input_Code) = 3 Then
                FourthComboBox.Text = FourthComboBox.Items(0)
            ElseIf BatchProcessor.MarketingLevels(Input_Code) = 2 Then
                FourthComboBox.Text = FourthComboBox.Items(1)
            ElseIf BatchProcessor.MarketingLevels(Input_Code) = 1 Then
                FourthComboBox.Text = FourthComboBox.Items(2)
            End If

            If BatchProcessor.ExpansionLevels(Input_Code) = 3 Then
                SixthComboBox.Text = SixthComboBox.Items(0)
            ElseIf BatchProcessor.ExpansionLevels(Input_Code) = 2 Then
                SixthComboBox.Text = SixthComboBox.Items(1)
            ElseIf BatchProcessor.ExpansionLevels(Input_Code) = 1 Then
                SixthComboBox.Text = SixthComboBox.Items(2)
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            I = 0
        End Try

    End Sub

    ''' <summary>
    ''' Fills all six combo boxes with fixed decoded entries. The order of entries is significant,
    ''' because ShowRecord selects by position and the handlers below compare the selected text
    ''' against the same decoded strings.
    ''' </summary>
    Private Sub InitializeChoiceItems()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            ' Clearing first keeps repeated calls from adding duplicate entries.
            CourseComboBox.Items.Clear()
            CourseComboBox.Items.Add(StringDecoder.GetString(1203260671))
            CourseComboBox.Items.Add(StringDecoder.GetString(1203260564))
            CourseComboBox.Items.Add(StringDecoder.GetString(1203347177))
            CourseComboBox.Items.Add(StringDecoder.GetString(1203347154))
            CourseComboBox.Items.Add(StringDecoder.GetString(1203260580))
            CourseComboBox.Items.Add(StringDecoder.GetString(1203260596))

            SecondComboBox.Items.Clear()
            SecondComboBox.Items.Add(StringDecoder.GetString(1203303098))
            SecondComboBox.Items.Add(StringDecoder.GetString(1203302988))


            ThirdComboBox.Items.Clear()
            ' The Third, Fifth and Sixth boxes share the same three decoded entries, so one label
            ' means the same level number (3, 2 or 1) in each of the three level arrays.
            ThirdComboBox.Items.Add(StringDecoder.GetString(1203260481))
            ThirdComboBox.Items.Add(StringDecoder.GetString(1203260508))
            ThirdComboBox.Items.Add(StringDecoder.GetString(1203260521))


            FourthComboBox.Items.Clear()
            FourthComboBox.Items.Add(StringDecoder.GetString(1203302526))
            FourthComboBox.Items.Add(StringDecoder.GetString(1203284552))
            FourthComboBox.Items.Add(StringDecoder.GetString(1203302401))


            FifthComboBox.Items.Clear()
            FifthComboBox.Items.Add(StringDecoder.GetString(1203260481))
            FifthComboBox.Items.Add(StringDecoder.GetString(1203260508))
            FifthComboBox.Items.Add(StringDecoder.GetString(1203260521))


            SixthComboBox.Items.Clear()
            SixthComboBox.Items.Add(StringDecoder.GetString(1203260481))
            SixthComboBox.Items.Add(StringDecoder.GetString(1203260508))
            SixthComboBox.Items.Add(StringDecoder.GetString(1203260521))

            ' The three summary labels stay blank until UpdateTotals runs for a record.
            Label13.Content = String.Empty
            Label14.Content = String.Empty
            Label15.Content = String.Empty

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Shows a summary for record Input_Code. It reads BaseValues as one figure and adds the five
    ''' money values (incomes, bonuses, demand totals, interests and expenses) as a second figure.
    ''' The total label shows the sum of the two. Long is used for the running values, so the summed
    ''' terms are widened before they are shown.
    ''' </summary>
    Private Sub UpdateTotals(ByVal Input_Code As Integer)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim Input_SL_Col As Long = 0
        Dim Input_SL_Row As Long = 0
        Dim Input_SL_TG As Long = 0

        Try

            Input_SL_Col = BatchProcessor.BaseValues(Input_Code)
            ' Expenses are added like the other terms, so any reduction must come from the sign of
            ' the stored value. Example: incomes 100, bonuses 20, demand 30, interests 5 and
            ' expenses 10 give a row of 165; with a base of 400 the total is 565.
            Input_SL_Row = BatchProcessor.Incomes(Input_Code) + BatchProcessor.Bonuses(Input_Code) + BatchProcessor.DemandTotals(Input_Code) + BatchProcessor.Interests(Input_Code) + BatchProcessor.Expenses(Input_Code)
            Input_SL_TG = Input_SL_Col + Input_SL_Row

            ' The labels are Label13 for the five-term sum, Label14 for the base value and Label15
            ' for the grand total.
            Label13.Content = ScoreHelpers.FormatNumber(Input_SL_Row)
            Label14.Content = ScoreHelpers.FormatNumber(Input_SL_Col)
            Label15.Content = ScoreHelpers.FormatNumber(Input_SL_TG)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            Input_SL_Col = Nothing
            Input_SL_TG = Nothing
            Input_SL_Row = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Writes the chosen staff entry back to StaffLevels(0). The mapping is the inverse of the one
    ''' in ShowRecord, from the first entry as 6 down to the sixth as 1. Each handler in this
    ''' control writes only record 0, whatever record ShowRecord last displayed.
    ''' </summary>
    Private Sub OnTypeChanged(ByVal sender As System.Object, ByVal e As SelectionChangedEventArgs) Handles CourseComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            ' If nothing is selected, SelectedItem is Nothing and the ToString call throws. The
            ' catch then logs it, and neither the level nor the totals change.
            Dim selectedText As String = CourseComboBox.SelectedItem.ToString
            If selectedText = StringDecoder.GetString(1203260671) Then
                BatchProcessor.StaffLevels(0) = 6
            ElseIf selectedText = StringDecoder.GetString(1203260564) Then
                BatchProcessor.StaffLevels(0) = 5
            ElseIf selectedText = StringDecoder.GetString(1203347177) Then
                BatchProcessor.StaffLevels(0) = 4
            ElseIf selectedText = StringDecoder.GetString(1203347154) Then
                BatchProcessor.StaffLevels(0) = 3
            ElseIf selectedText = StringDecoder.GetString(1203260580) Then
                BatchProcessor.StaffLevels(0) = 2
            ElseIf selectedText = StringDecoder.GetString(1203260596) Then
                BatchProcessor.StaffLevels(0) = 1
            End If
            ' The recompute must come before UpdateTotals, because the labels read the arrays that
            ' ComputeEntryTotals refreshes. Text that matches no entry still triggers a recompute
            ' with the old level.
            BatchProcessor.ComputeEntryTotals(0)
            UpdateTotals(0)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Maps the two storage entries to StorageLevels(0): the first entry stores 1 and the second
    ''' stores 0. It then recomputes and redraws the totals.
    ''' </summary>
    Private Sub OnCodeChanged(ByVal sender As System.Object, ByVal e As SelectionChangedEventArgs) Handles SecondComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            Dim selectedText As String = SecondComboBox.SelectedItem.ToString
            If selectedText = StringDecoder.GetString(1203303098) Then
                BatchProcessor.StorageLevels(0) = 1
            ElseIf selectedText = StringDecoder.GetString(1203302988) Then
                BatchProcessor.StorageLevels(0) = 0
            End If
            BatchProcessor.ComputeEntryTotals(0)
            UpdateTotals(0)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Maps the three shared entries to MachineLevels(0) as 3, 2 and 1 in list order, then
    ''' recomputes and redraws the totals.
    ''' </summary>
    Private Sub OnLevelChanged(ByVal sender As System.Object, ByVal e As SelectionChangedEventArgs) Handles ThirdComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            Dim selectedText As String = ThirdComboBox.SelectedItem.ToString
            If selectedText = StringDecoder.GetString(1203260481) Then
                BatchProcessor.MachineLevels(0) = 3
            ElseIf selectedText = StringDecoder.GetString(1203260508) Then
                BatchProcessor.MachineLevels(0) = 2
            ElseIf selectedText = StringDecoder.GetString(1203260521) Then
                BatchProcessor.MachineLevels(0) = 1
            End If
            BatchProcessor.ComputeEntryTotals(0)
            UpdateTotals(0)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Maps the marketing box's own three entries to MarketingLevels(0) as 3, 2 and 1 in list
    ''' order. It then recomputes and redraws the totals.
    ''' </summary>
    Private Sub OnGradeChanged(ByVal sender As System.Object, ByVal e As SelectionChangedEventArgs) Handles FourthComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            Dim selectedText As String = FourthComboBox.SelectedItem.ToString
            If selectedText = StringDecoder.GetString(1203302526) Then
                BatchProcessor.MarketingLevels(0) = 3
            ElseIf selectedText = StringDecoder.GetString(1203284552) Then
                BatchProcessor.MarketingLevels(0) = 2
            ElseIf selectedText = StringDecoder.GetString(1203302401) Then
                BatchProcessor.MarketingLevels(0) = 1
            End If
            BatchProcessor.ComputeEntryTotals(0)
            UpdateTotals(0)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same three shared entries as the Third box, but the result is stored in ResearchLevels(0)
    ''' before the totals are recomputed.
    ''' </summary>
    Private Sub OnCategoryChanged(ByVal sender As System.Object, ByVal e As SelectionChangedEventArgs) Handles FifthComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            Dim selectedText As String = FifthComboBox.SelectedItem.ToString
            If selectedText = StringDecoder.GetString(1203260481) Then
                BatchProcessor.ResearchLevels(0) = 3
            ElseIf selectedText = StringDecoder.GetString(1203260508) Then
                BatchProcessor.ResearchLevels(0) = 2
            ElseIf selectedText = StringDecoder.GetString(1203260521) Then
                BatchProcessor.ResearchLevels(0) = 1
            End If
            BatchProcessor.ComputeEntryTotals(0)
            UpdateTotals(0)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same three shared entries again, stored in ExpansionLevels(0) before the totals are
    ''' recomputed and redrawn.
    ''' </summary>
    Private Sub OnRankChanged(ByVal sender As System.Object, ByVal e As SelectionChangedEventArgs) Handles SixthComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            Dim selectedText As String = SixthComboBox.SelectedItem.ToString
            If selectedText = StringDecoder.GetString(1203260481) Then
                BatchProcessor.ExpansionLevels(0) = 3
            ElseIf selectedText = StringDecoder.GetString(1203260508) Then
                BatchProcessor.ExpansionLevels(0) = 2
            ElseIf selectedText = StringDecoder.GetString(1203260521) Then
                BatchProcessor.ExpansionLevels(0) = 1
            End If
            BatchProcessor.ComputeEntryTotals(0)
            UpdateTotals(0)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Runs when the control is loaded. Of the four upgrade boxes, only ThirdComboBox is left
    ''' visible. CourseComboBox and SecondComboBox are not touched here and keep the visibility set
    ''' in the markup.
    ''' </summary>
    Private Sub ResetFieldVisibility(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ThirdComboBox.Visibility = Windows.Visibility.Visible
            FourthComboBox.Visibility = Windows.Visibility.Hidden
            FifthComboBox.Visibility = Windows.Visibility.Hidden
            SixthComboBox.Visibility = Windows.Visibility.Hidden

            ' Hiding these three up-down controls does not stop ShowRecord from writing their Text
            ' values.
            SetLongUpDown04.Visibility = Windows.Visibility.Hidden
            SetLongUpDownSlot11.Visibility = Windows.Visibility.Hidden
            SetLongUpDown03.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
End Class
