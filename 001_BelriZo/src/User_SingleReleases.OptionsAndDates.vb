' Handles user picks on the control. A plan combo box and a bonus button recompute BasePrice and
' show it. Five option buttons store a decoded choice in SelectedUniversity, fill DetailInput11
' and call UpdateBudget with an index. Thirteen release-date buttons each read one fixed slot of
' _releaseDates and store it as a start or end date. Every handler first sets the thread's culture
' and UI culture to the same decoded culture name, so the formatting below follows it. BasePrice,
' SelectedUniversity, StartDate, EndDate, _dateStart and _dateEnd are shared state that these
' handlers overwrite, and each handler logs any exception through ScoreHelpers.WriteErrorLog
' instead of letting it escape.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports MySql.Data.MySqlClient
Imports System.Windows.Controls.Primitives

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

    ''' <summary>
    ''' Rebuilds BasePrice from zero whenever the plan changes. The result is the plan's fixed
    ''' amount plus 750000 when ComponentCheckBox1 is ticked. Any earlier AddBonusButton additions
    ''' are discarded.
    ''' </summary>
    Private Sub OnPlanSelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CategoriesComboBox.SelectionChanged
        ' The True argument is useUserOverride, so user-customised settings of that culture apply
        ' when it matches the system's current culture. The setting stays on the UI thread after
        ' the handler returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' SelectedIndex is -1 when nothing is selected, for example after the items are
            ' cleared. In that case BasePrice and the button text are left as they were.
            If CategoriesComboBox.SelectedIndex <> -1 Then
                ' An index above 3 matches no Case, so BasePrice keeps its old value, but the line
                ' after End Select still rewrites the button text with it.
                Select Case CategoriesComboBox.SelectedIndex
                    Case 0
                        BasePrice = 0
                        ' IsChecked is Nullable(Of Boolean), so comparing it with True treats an
                        ' unchecked box and an indeterminate (Nothing) box alike and skips the
                        ' 750000. Example: index 0 with the box ticked gives 0 + 750000 + 250000 =
                        ' 1000000.
                        If ComponentCheckBox1.IsChecked = True Then BasePrice += 750000
                        BasePrice += 250000 'manually set
                    Case 1
                        BasePrice = 0
                        If ComponentCheckBox1.IsChecked = True Then BasePrice += 750000
                        ' Example: index 1 with the box unticked gives 0 + 100000 = 100000. With
                        ' the box ticked it gives 850000.
                        BasePrice += 100000 'manually set
                    Case 2
                        BasePrice = 0
                        If ComponentCheckBox1.IsChecked = True Then BasePrice += 750000
                        ' Example: index 2 with the box ticked gives 750000 + 20000 = 770000.
                        BasePrice += 20000 'manually set
                    Case 3
                        BasePrice = 0
                        ' Index 3 has no fixed amount. The price is 750000 when the box is ticked
                        ' and 0 when it is not.
                        If ComponentCheckBox1.IsChecked = True Then BasePrice += 750000
                End Select
                ' The displayed text is produced under the culture set at the top of the handler,
                ' so separators follow that culture.
                ActionButton122.Content = ScoreHelpers.FormatNumber(BasePrice)
            End If
        Catch ex As Exception
            ' The exception is logged rather than rethrown, so a failure leaves whatever BasePrice
            ' value was reached before the throw.
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Adds 750000 on top of the current BasePrice. Each click adds again with no upper limit:
    ''' three clicks after a plan worth 250000 give 2500000. The next plan change rebuilds BasePrice
    ''' and drops these additions.
    ''' </summary>
    Private Sub OnAddBonusClicked(sender As Object, e As RoutedEventArgs) Handles AddBonusButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            BasePrice += 750000
            ' The text is refreshed on every click so that the button always shows the running
            ' total.
            ActionButton122.Content = ScoreHelpers.FormatNumber(BasePrice)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The first option passes index 0 to UpdateBudget. Indexes 0 to 4 map to the five option
    ''' buttons in order.
    ''' </summary>
    Private Sub OnOptionOneClicked(sender As Object, e As RoutedEventArgs) Handles OptionOneButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' All five option handlers act only while DurationCheckBox is ticked. With it unticked
            ' or indeterminate, a click changes nothing and calls nothing.
            If DurationCheckBox.IsChecked = True Then
                ' The decoded value stays in SelectedUniversity until another option handler
                ' overwrites it.
                SelectedUniversity = StringDecoder.GetString(1203258733)
                ' Clearing first and then assigning makes two separate text changes, so any
                ' TextChanged handler on DetailInput11 runs twice.
                DetailInput11.Text = String.Empty
                DetailInput11.Text = StringDecoder.GetString(1203258070)
                ' UpdateBudget is called last, after SelectedUniversity and DetailInput11 already
                ' hold the new values.
                UpdateBudget(0)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The second option passes index 1 to UpdateBudget, with the same DurationCheckBox gate as the
    ''' other options.
    ''' </summary>
    Private Sub OnOptionTwoClicked(sender As Object, e As RoutedEventArgs) Handles OptionTwoButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = StringDecoder.GetString(1203258628)
                ' Two assignments run back to back, and the box ends up holding the second decoded
                ' string. A TextChanged handler would see both values.
                DetailInput11.Text = StringDecoder.GetString(1203347105)
                DetailInput11.Text = StringDecoder.GetString(1203257936)
                UpdateBudget(1)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The third option stores its own decoded value, fills DetailInput11 and passes index 2 to
    ''' UpdateBudget.
    ''' </summary>
    Private Sub OnOptionThreeClicked(sender As Object, e As RoutedEventArgs) Handles OptionThreeButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = StringDecoder.GetString(1203258635)
                DetailInput11.Text = String.Empty
                DetailInput11.Text = StringDecoder.GetString(1203257902)
                UpdateBudget(2)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The fourth option follows the same clear-then-fill steps and passes index 3 to UpdateBudget.
    ''' </summary>
    Private Sub OnOptionFourClicked(sender As Object, e As RoutedEventArgs) Handles OptionFourButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = StringDecoder.GetString(1203258659)
                DetailInput11.Text = String.Empty
                DetailInput11.Text = StringDecoder.GetString(1203258255)
                UpdateBudget(3)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The fifth option follows the same steps and passes index 4 to UpdateBudget, the highest
    ''' index any option sends.
    ''' </summary>
    Private Sub OnOptionFiveClicked(sender As Object, e As RoutedEventArgs) Handles OptionFiveButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If DurationCheckBox.IsChecked = True Then
                SelectedUniversity = StringDecoder.GetString(1203258675)
                DetailInput11.Text = String.Empty
                DetailInput11.Text = StringDecoder.GetString(1203258290)
                UpdateBudget(4)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Each release-date handler reads one fixed slot of _releaseDates, slot 0 here. It formats the
    ''' slot with one decoded format and compares the text with two decoded strings. A match with
    ''' the first string stores the slot as the start date, a match with the second stores it as the
    ''' end date, and any other text leaves everything unchanged with no log entry.
    ''' </summary>
    Private Sub OnReleaseDateZeroClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateZeroButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' When _releaseDates is Nothing or shorter than the slot index, the read throws and
            ' the Catch logs it, so nothing is assigned. The formatted text depends on the culture
            ' set just above, so that culture must be set before this comparison.
            If _releaseDates(0).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                ' Choosing a start date sets StartDate, _dateStart and _dateEnd to the same date.
                ' Any end held in _dateEnd is replaced by the start.
                StartDate = _releaseDates(0)
                _dateEnd = _releaseDates(0)
                _dateStart = _releaseDates(0)
                ' The start date is shown in InfoLabel16 using a separate decoded display format.
                ' InfoLabel172 is not cleared here, so it can still show an earlier end date.
                InfoLabel16.Content = _releaseDates(0).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(0).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' The end branch sets only EndDate and InfoLabel172. It leaves StartDate,
                ' _dateStart and _dateEnd as they were.
                EndDate = _releaseDates(0)
                InfoLabel172.Content = _releaseDates(0).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection as the handler above, applied to slot 1 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateOneClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateOneButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(1).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(1)
                _dateEnd = _releaseDates(1)
                _dateStart = _releaseDates(1)
                InfoLabel16.Content = _releaseDates(1).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(1).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(1)
                InfoLabel172.Content = _releaseDates(1).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 2 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateTwoClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateTwoButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(2).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(2)
                _dateEnd = _releaseDates(2)
                _dateStart = _releaseDates(2)
                InfoLabel16.Content = _releaseDates(2).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(2).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(2)
                InfoLabel172.Content = _releaseDates(2).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 3 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateThreeClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateThreeButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(3).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(3)
                _dateEnd = _releaseDates(3)
                _dateStart = _releaseDates(3)
                InfoLabel16.Content = _releaseDates(3).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(3).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(3)
                InfoLabel172.Content = _releaseDates(3).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 4 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateFourClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateFourButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(4).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(4)
                _dateEnd = _releaseDates(4)
                _dateStart = _releaseDates(4)
                InfoLabel16.Content = _releaseDates(4).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(4).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(4)
                InfoLabel172.Content = _releaseDates(4).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 5 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateFiveClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateFiveButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(5).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(5)
                _dateEnd = _releaseDates(5)
                _dateStart = _releaseDates(5)
                InfoLabel16.Content = _releaseDates(5).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(5).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(5)
                InfoLabel172.Content = _releaseDates(5).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 6 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateSixClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateSixButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(6).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(6)
                _dateEnd = _releaseDates(6)
                _dateStart = _releaseDates(6)
                InfoLabel16.Content = _releaseDates(6).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(6).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(6)
                InfoLabel172.Content = _releaseDates(6).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 7 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateSevenClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateSevenButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(7).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(7)
                _dateEnd = _releaseDates(7)
                _dateStart = _releaseDates(7)
                InfoLabel16.Content = _releaseDates(7).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(7).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(7)
                InfoLabel172.Content = _releaseDates(7).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 8 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateEightClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateEightButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(8).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(8)
                _dateEnd = _releaseDates(8)
                _dateStart = _releaseDates(8)
                InfoLabel16.Content = _releaseDates(8).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(8).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(8)
                InfoLabel172.Content = _releaseDates(8).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 9 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateNineClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateNineButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(9).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(9)
                _dateEnd = _releaseDates(9)
                _dateStart = _releaseDates(9)
                InfoLabel16.Content = _releaseDates(9).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(9).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(9)
                InfoLabel172.Content = _releaseDates(9).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 10 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateTenClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateTenButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(10).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(10)
                _dateEnd = _releaseDates(10)
                _dateStart = _releaseDates(10)
                InfoLabel16.Content = _releaseDates(10).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(10).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(10)
                InfoLabel172.Content = _releaseDates(10).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 11 of _releaseDates.
    ''' </summary>
    Private Sub OnReleaseDateElevenClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateElevenButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(11).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(11)
                _dateEnd = _releaseDates(11)
                _dateStart = _releaseDates(11)
                InfoLabel16.Content = _releaseDates(11).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(11).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(11)
                InfoLabel172.Content = _releaseDates(11).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same start/end selection, applied to slot 12, the highest slot read in this file.
    ''' _releaseDates therefore needs at least 13 entries for every button here to work without
    ''' logging an error.
    ''' </summary>
    Private Sub OnReleaseDateTwelveClicked(sender As Object, e As RoutedEventArgs) Handles ReleaseDateTwelveButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If _releaseDates(12).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                StartDate = _releaseDates(12)
                _dateEnd = _releaseDates(12)
                _dateStart = _releaseDates(12)
                InfoLabel16.Content = _releaseDates(12).ToString(StringDecoder.GetString(1203304352))
            ElseIf _releaseDates(12).ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                EndDate = _releaseDates(12)
                InfoLabel172.Content = _releaseDates(12).ToString(StringDecoder.GetString(1203304352))
            End If
        Catch ex As Exception
            ' An error here is logged the same way as in the other handlers, and the shown dates
            ' and labels keep their values from before the click.
            ScoreHelpers.WriteErrorLog("Error: An error occured." & Environment.NewLine & ex.Message & " " & ex.ToString)
        Finally
        End Try
    End Sub

End Class
