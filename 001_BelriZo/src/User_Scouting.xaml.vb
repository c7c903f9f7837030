' Lets the user start, view and cancel content-scouting tasks, using four shared task slots held
' in BatchProcessor. Each slot is a set of parallel arrays at one index (ChoiceLabel1–4,
' ChoiceCount, ChoiceStamp, ChoiceWeight1–3), and a slot counts as occupied when ChoiceLabel1 is
' not empty. Selecting a market entry sets the base price and duration in the form fields, and the
' staff count then shortens the duration by tiers. bConfirm_Click writes these values into the
' first free slot and posts the cost as a transaction. Then FillProgressBars and CheckDoneTasks
' rebuild the available-staff figure and the four task rows from the slot arrays.
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Public NotInheritable Class User_Scouting
    ''' <summary>
    ''' Price of the task being configured. Set by the two selection handlers, passed to ChoiceStamp
    ''' and PostTransaction on confirm, then zeroed.
    ''' </summary>
    Dim CurrentPrice As Long
    ''' <summary>
    ''' Duration in months shown in lblTime. It starts equal to MaxRate and is lowered by the staff
    ''' tier; bConfirm_Click stores it in ChoiceWeight1.
    ''' </summary>
    Dim CurrentRate As Integer
    ''' <summary>
    ''' Undiscounted duration for the current selection, kept apart so that each staff change
    ''' recomputes the discount from the base value rather than compounding on CurrentRate.
    ''' </summary>
    Dim MaxRate As Integer

    ''' <summary>
    ''' The order matters. Both combo lists and the staff and task displays are built before
    ''' cboRegion.SelectedIndex is set, so the region handler it triggers finds CNat already filled.
    ''' </summary>
    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Fill_CboRegion()
        FillProgressBars()
        FillNeedAreaBars()
        CheckDoneTasks()
        LoadTasks()

        ' Setting index 0 raises cboRegion_SelectionChanged. That handler calls
        ' CNat_SelectionChanged, so cost and time are computed for whatever CNat currently shows.
        cboRegion.SelectedIndex = 0
        CNat.Visibility = Visibility.Visible
        cboContinent.Visibility = Visibility.Hidden
        ' The lblAvailableStaff content was set by FillProgressBars; the CInt conversion turns it
        ' back into the spinner's upper bound.
        SNumberofStaff.Maximum = CInt(lblAvailableStaff.Content)
    End Sub

    ''' <summary>
    ''' Resets the form inputs and recomputes available staff from the slots. The slot arrays are
    ''' left unchanged. bConfirm_Click also calls this after a task is created.
    ''' </summary>
    Private Sub bClear_Click(sender As Object, e As RoutedEventArgs) Handles bClear.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        FillProgressBars()
        cboRegion.SelectedIndex = 0
        CNat.Visibility = Visibility.Visible
        cboContinent.Visibility = Visibility.Hidden
        cboFilter_Genre.SelectedIndex = 0
        SNumberofStaff.Text = "0"
        ' Cost is shown as a plain zero and time is blanked. CurrentPrice and CurrentRate are not
        ' touched here; callers that need them cleared do it themselves.
        lblCosts.Content = ScoreHelpers.FormatPlainNumber(0L)
        lblTime.Content = String.Empty
    End Sub

    ''' <summary>
    ''' Rebuilds the CNat list from decoded strings. Clearing first keeps items from duplicating if
    ''' the method runs more than once.
    ''' </summary>
    Sub LoadTasks()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Try
            CNat.Items.Clear()
            CNat.Items.Add(StringDecoder.GetString(1203348521))
            CNat.Items.Add(StringDecoder.GetString(1203311161))
            CNat.Items.Add(StringDecoder.GetString(1203349206))
            CNat.Items.Add(StringDecoder.GetString(1203311567))
            CNat.Items.Add(StringDecoder.GetString(1203348543))
            CNat.Items.Add(StringDecoder.GetString(1203348568))
            CNat.Items.Add(StringDecoder.GetString(1203348941))
            CNat.Items.Add(StringDecoder.GetString(1203348962))
            CNat.Items.Add(StringDecoder.GetString(1203349186))
            CNat.Items.Add(StringDecoder.GetString(1203349223))
            CNat.Items.Add(StringDecoder.GetString(1203311582))
            CNat.Items.Add(StringDecoder.GetString(1203349238))
            CNat.Items.Add(StringDecoder.GetString(1203311587))
            CNat.Items.Add(StringDecoder.GetString(1203348977))
            CNat.Items.Add(StringDecoder.GetString(1203348871))
            CNat.Items.Add(StringDecoder.GetString(1203348480))
            CNat.Items.Add(StringDecoder.GetString(1203348678))
            CNat.Items.Add(StringDecoder.GetString(1203348892))
            CNat.Items.Add(StringDecoder.GetString(1203348898))
            CNat.Items.Add(StringDecoder.GetString(1203348735))
            CNat.Items.Add(StringDecoder.GetString(1203348555))
            CNat.Items.Add(StringDecoder.GetString(1203348620))
            CNat.Items.Add(StringDecoder.GetString(1203348912))
            CNat.Items.Add(StringDecoder.GetString(1203349242))
            CNat.Items.Add(StringDecoder.GetString(1203349134))
            CNat.Items.Add(StringDecoder.GetString(1203348502))
            CNat.Items.Add(StringDecoder.GetString(1203349150))
            CNat.Items.Add(StringDecoder.GetString(1203348551))
            CNat.Items.Add(StringDecoder.GetString(1203311606))
            CNat.Items.Add(StringDecoder.GetString(1203349155))
            CNat.Items.Add(StringDecoder.GetString(1203349175))
            CNat.Items.Add(StringDecoder.GetString(1203349078))
            CNat.Items.Add(StringDecoder.GetString(1203349083))
            CNat.Items.Add(StringDecoder.GetString(1203348806))
            CNat.Items.Add(StringDecoder.GetString(1203349102))
            CNat.Items.Add(StringDecoder.GetString(1203348811))
            CNat.Items.Add(StringDecoder.GetString(1203348827))
            CNat.Items.Add(StringDecoder.GetString(1203349116))
            CNat.Items.Add(StringDecoder.GetString(1203348843))
            CNat.Items.Add(StringDecoder.GetString(1203349014))
            CNat.Items.Add(StringDecoder.GetString(1203348626))
            CNat.Items.Add(StringDecoder.GetString(1203311492))
            CNat.Items.Add(StringDecoder.GetString(1203348863))
            CNat.Items.Add(StringDecoder.GetString(1203348719))
            CNat.Items.Add(StringDecoder.GetString(1203348595))
            CNat.Items.Add(StringDecoder.GetString(1203348995))
            CNat.Items.Add(StringDecoder.GetString(1203349018))
            CNat.Items.Add(StringDecoder.GetString(1203349033))
            CNat.Items.Add(StringDecoder.GetString(1203348516))
            CNat.Items.Add(StringDecoder.GetString(1203348652))
            CNat.Items.Add(StringDecoder.GetString(1203349051))
            CNat.Items.Add(StringDecoder.GetString(1203348659))
            CNat.Items.Add(StringDecoder.GetString(1203349468))
            CNat.Items.Add(StringDecoder.GetString(1203348696))
            CNat.Items.Add(StringDecoder.GetString(1203348749))
            CNat.Items.Add(StringDecoder.GetString(1203349487))
            CNat.Items.Add(StringDecoder.GetString(1203348769))
            CNat.Items.Add(StringDecoder.GetString(1203349060))
            CNat.Items.Add(StringDecoder.GetString(1203349503))
            CNat.Items.Add(StringDecoder.GetString(1203348590))
            CNat.Items.Add(StringDecoder.GetString(1203348784))
            CNat.Items.Add(StringDecoder.GetString(1203349391))
            CNat.Items.Add(StringDecoder.GetString(1203349455))
            CNat.Items.Add(StringDecoder.GetString(1203349395))
            CNat.Items.Add(StringDecoder.GetString(1203311497))
            CNat.Items.Add(StringDecoder.GetString(1203349410))
            CNat.Items.Add(StringDecoder.GetString(1203349431))
            ' This item's key is also used in CNat_SelectionChanged, where selecting it gives the
            ' 40000 price tier.
            CNat.Items.Add(StringDecoder.GetString(1203341545))
            CNat.Items.Add(StringDecoder.GetString(1203349322))
            CNat.Items.Add(StringDecoder.GetString(1203348692))
            CNat.Items.Add(StringDecoder.GetString(1203349336))
        Catch ex As Exception
            ' If decoding fails partway, the items added before the failure stay in the list and
            ' the error is only logged.
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Available staff is the sum of the three CategoryScoresD(0, n) values minus the staff
    ''' assigned to each occupied slot. The result is shown in lblAvailableStaff and used as the
    ''' spinner maximum.
    ''' </summary>
    Sub FillProgressBars()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim UsedStaff As Integer = 0
        Dim i As Integer = 0
        Try
            ' Example: scores 5, 4 and 3 give 12. With two occupied slots whose ChoiceCount values
            ' are 3 and 2, the available staff is 12 − 3 − 2 = 7.
            UsedStaff = BatchProcessor.CategoryScoresD(0, 0) + BatchProcessor.CategoryScoresD(0, 1) + BatchProcessor.CategoryScoresD(0, 2)
            For i = 0 To 3
                ' In VB string comparison Nothing equals String.Empty, so slots cleared to Nothing
                ' by the cancel handlers count as free here and are not subtracted.
                If BatchProcessor.ChoiceLabel1(i) <> String.Empty Then
                    UsedStaff -= BatchProcessor.ChoiceCount(i)
                End If
            Next

            lblAvailableStaff.Content = UsedStaff

            ' The spinner text is reset to "0" before the maximum changes, so a previous entry
            ' cannot stay above a lower new limit.
            SNumberofStaff.Text = "0"
            SNumberofStaff.Maximum = UsedStaff

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            UsedStaff = 0
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Copies four coverage percentages from BatchProcessor into the progress bars. The same
    ''' numbers, with a decoded suffix, go into the matching labels.
    ''' </summary>
    Sub FillNeedAreaBars()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Try
            PNACoverage.Value = BatchProcessor.FirstPercent
            ' The bar and label named for UK read BatchProcessor.RoundNumber, not a percent field
            ' like the other three.
            PUKCoverage.Value = BatchProcessor.RoundNumber
            PEuropeCoverage.Value = BatchProcessor.ThirdPercent
            PAsiaCoverage.Value = BatchProcessor.FourthPercent

            lblNACoverage.Content = BatchProcessor.FirstPercent & StringDecoder.GetString(1203361971)
            lblUKCoverage.Content = BatchProcessor.RoundNumber & StringDecoder.GetString(1203361971)
            lblEuropeCoverage.Content = BatchProcessor.ThirdPercent & StringDecoder.GetString(1203361971)
            lblAsiaCoverage.Content = BatchProcessor.FourthPercent & StringDecoder.GetString(1203361971)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the four task rows from the slot arrays. It first blanks and hides every row, then
    ''' gives each occupied slot the next free row, so the rows stay packed from the top.
    ''' </summary>
    Sub CheckDoneTasks()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0
        Try
            ' Labels must be blanked before the loop, because the loop finds a free row by testing
            ' whether its lblTask content is empty.
            lblTask1.Content = String.Empty
            lblTask2.Content = String.Empty
            lblTask3.Content = String.Empty
            lblTask4.Content = String.Empty

            PTask1.Value = 0
            PTask2.Value = 0
            PTask3.Value = 0
            PTask4.Value = 0

            lblTaskProgress1.Content = String.Empty
            lblTaskProgress2.Content = String.Empty
            lblTaskProgress3.Content = String.Empty
            lblTaskProgress4.Content = String.Empty

            ' Hiding every control means rows that get no slot below stay invisible, including
            ' their cancel buttons.
            lblTask1.Visibility = Visibility.Hidden
            lblTask2.Visibility = Visibility.Hidden
            lblTask3.Visibility = Visibility.Hidden
            lblTask4.Visibility = Visibility.Hidden

            PTask1.Visibility = Visibility.Hidden
            PTask2.Visibility = Visibility.Hidden
            PTask3.Visibility = Visibility.Hidden
            PTask4.Visibility = Visibility.Hidden

            lblTaskProgress1.Visibility = Visibility.Hidden
            lblTaskProgress2.Visibility = Visibility.Hidden
            lblTaskProgress3.Visibility = Visibility.Hidden
            lblTaskProgress4.Visibility = Visibility.Hidden

            lblP1.Visibility = Visibility.Hidden
            lblP2.Visibility = Visibility.Hidden
            lblP3.Visibility = Visibility.Hidden
            lblP4.Visibility = Visibility.Hidden

            bCancel1.Visibility = Visibility.Hidden
            bCancel2.Visibility = Visibility.Hidden
            bCancel3.Visibility = Visibility.Hidden
            bCancel4.Visibility = Visibility.Hidden

            ' Slots are visited in index order, but a row is filled by the first empty label, not
            ' by slot index. For example, if slot 0 is free and slot 1 is occupied, slot 1 appears
            ' in row 1. The cancel handlers therefore match on label text, not on position.
            For i = 0 To 3
                If BatchProcessor.ChoiceLabel1(i) <> String.Empty Then
                    ' CStr of an empty Content gives "", and that equals Nothing in VB comparison,
                    ' so this test picks the first row not yet filled in this pass.
                    If CStr(Me.lblTask1.Content) = Nothing Then
                        Me.lblTask1.Content = BatchProcessor.ChoiceLabel1(i)
                        ' Progress percent is 100 / ChoiceWeight1 * ChoiceWeight3, rounded.
                        ' Example: ChoiceWeight1 = 8 and ChoiceWeight3 = 2 give 100 / 8 * 2 = 25.
                        ' A new task starts at 0, because bConfirm_Click sets ChoiceWeight3 to 0.
                        Me.PTask1.Value = Math.Round(100 / BatchProcessor.ChoiceWeight1(i) * BatchProcessor.ChoiceWeight3(i))
                        Me.lblTaskProgress1.Content = Math.Round(100 / BatchProcessor.ChoiceWeight1(i) * BatchProcessor.ChoiceWeight3(i)) & StringDecoder.GetString(1203361971)

                        Me.lblTask1.Visibility = Visibility.Visible
                        Me.PTask1.Visibility = Visibility.Visible
                        Me.lblTaskProgress1.Visibility = Visibility.Visible
                        Me.lblP1.Visibility = Visibility.Visible
                        Me.bCancel1.Visibility = Visibility.Visible
                    ElseIf CStr(Me.lblTask2.Content) = Nothing Then
                        Me.lblTask2.Content = BatchProcessor.ChoiceLabel1(i)
                        Me.PTask2.Value = Math.Round(100 / BatchProcessor.ChoiceWeight1(i) * BatchProcessor.ChoiceWeight3(i))
                        Me.lblTaskProgress2.Content = Math.Round(100 / BatchProcessor.ChoiceWeight1(i) * BatchProcessor.ChoiceWeight3(i)) & StringDecoder.GetString(1203361971)

                        Me.lblTask2.Visibility = Visibility.Visible
                        Me.PTask2.Visibility = Visibility.Visible
                        Me.lblTaskProgress2.Visibility = Visibility.Visible
                        Me.lblP2.Visibility = Visibility.Visible
                        Me.bCancel2.Visibility = Visibility.Visible
                    ElseIf CStr(Me.lblTask3.Content) = Nothing Then
                        Me.lblTask3.Content = BatchProcessor.ChoiceLabel1(i)
                        Me.PTask3.Value = Math.Round(100 / BatchProcessor.ChoiceWeight1(i) * BatchProcessor.ChoiceWeight3(i))
                        Me.lblTaskProgress3.Content = Math.Round(100 / BatchProcessor.ChoiceWeight1(i) * BatchProcessor.ChoiceWeight3(i)) & StringDecoder.GetString(1203361971)

                        Me.lblTask3.Visibility = Visibility.Visible
                        Me.PTask3.Visibility = Visibility.Visible
                        Me.lblTaskProgress3.Visibility = Visibility.Visible
                        Me.lblP3.Visibility = Visibility.Visible
                        Me.bCancel3.Visibility = Visibility.Visible
                    ElseIf CStr(Me.lblTask4.Content) = Nothing Then
                        Me.lblTask4.Content = BatchProcessor.ChoiceLabel1(i)
                        Me.PTask4.Value = Math.Round(100 / BatchProcessor.ChoiceWeight1(i) * BatchProcessor.ChoiceWeight3(i))
                        Me.lblTaskProgress4.Content = Math.Round(100 / BatchProcessor.ChoiceWeight1(i) * BatchProcessor.ChoiceWeight3(i)) & StringDecoder.GetString(1203361971)

                        Me.lblTask4.Visibility = Visibility.Visible
                        Me.PTask4.Visibility = Visibility.Visible
                        Me.lblTaskProgress4.Visibility = Visibility.Visible
                        Me.lblP4.Visibility = Visibility.Visible
                        Me.bCancel4.Visibility = Visibility.Visible
                    End If
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this method fills cboFilter_Genre from decoded strings. It clears the list
    ''' first so repeated calls do not duplicate entries.
    ''' </summary>
    Sub Fill_CboRegion()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Try
            cboFilter_Genre.Items.Clear()
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203340774))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344493))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344394))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344412))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344390))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344436))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344846))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344849))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344868))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344879))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344883))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203341555))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344441))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344778))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344503))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344418))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344799))
            cboFilter_Genre.Items.Add(StringDecoder.GetString(1203344775))
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Index 0 shows CNat and hides cboContinent; index 1 does the reverse. bConfirm_Click uses the
    ''' same index to choose which control supplies the task data.
    ''' </summary>
    Private Sub cboRegion_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboRegion.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Try
            Select Case cboRegion.SelectedIndex
                Case 0
                    CNat.Visibility = Visibility.Visible
                    cboContinent.Visibility = Visibility.Hidden
                    cboContinent.Text = String.Empty
                    ' Calls the handler directly so cost and time are recomputed from the CNat
                    ' selection that is already there, because switching back does not itself
                    ' change CNat.
                    CNat_SelectionChanged(CNat, Nothing)
                Case 1
                    CNat.Visibility = Visibility.Hidden
                    cboContinent.Visibility = Visibility.Visible
                    ' Nothing is recomputed for index 1, so lblCosts and lblTime keep their
                    ' earlier values until cboContinent_SelectionChanged runs.
                    cboContinent.Text = String.Empty
            End Select
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Sets price and base duration from the selected CNat entry, then applies the staff discount
    ''' and shows both values. It is also called directly with e = Nothing, and that argument is
    ''' never read.
    ''' </summary>
    Private Sub CNat_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CNat.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        ' Val reads the leading number in the text, and non-numeric text gives 0. CInt then
        ' rounds, for example "4.6" becomes 5.
        Dim NumberOfStaff As Integer = CInt(Val(SNumberofStaff.Text()))
        Try
            ' When nothing is selected, CStr gives "" and the price fields keep their previous
            ' values. This is the case when bConfirm_Click sets the index to -1.
            If CStr(CNat.SelectedItem) <> String.Empty Then
                ' Two entries, compared by their decoded keys, have their own tiers: 40000 for 12
                ' months and 30000 for 11 months. Every other entry costs 25000 for 8 months.
                If CStr(CNat.SelectedItem) = StringDecoder.GetString(1203341545) Then
                    Me.CurrentPrice = 40000
                    Me.CurrentRate = 12
                    Me.MaxRate = 12
                ElseIf CStr(CNat.SelectedItem) = StringDecoder.GetString(1203349238) Then
                    Me.CurrentPrice = 30000
                    Me.CurrentRate = 11
                    Me.MaxRate = 11
                Else
                    Me.CurrentPrice = 25000
                    Me.CurrentRate = 8
                    Me.MaxRate = 8
                End If
            End If

            ' For an Integer, Nothing is 0, so a staff count of 0 skips the discount. A count
            ' above 16 matches no tier either; in both cases CurrentRate stays as it was.
            If NumberOfStaff <> Nothing Then
                If NumberOfStaff > 0 And NumberOfStaff <= 4 Then
                    ' The discount uses Math.Round, which rounds halves to even by default.
                    ' Example: MaxRate 12 with 5 staff falls in the 30% tier, so 12 − Round(3.6) =
                    ' 12 − 4 = 8 months. MaxRate 11 with 14 staff gives 11 − Round(5.5) = 11 − 6 =
                    ' 5.
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 20 / 100)
                ElseIf NumberOfStaff > 4 And NumberOfStaff <= 7 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 30 / 100)
                ElseIf NumberOfStaff > 7 And NumberOfStaff <= 12 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 40 / 100)
                ElseIf NumberOfStaff > 12 And NumberOfStaff <= 16 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 50 / 100)
                End If
            End If

            ' Cost does not depend on staff; only the displayed duration changes with the tier.
            lblCosts.Content = ScoreHelpers.FormatNumber(Me.CurrentPrice)
            lblTime.Content = Me.CurrentRate & " Months"

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            NumberOfStaff = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The same flow as CNat_SelectionChanged, but price and base duration depend on the selected
    ''' index, which must be 0 to 3. Any other index, including -1, leaves the previous values in
    ''' place.
    ''' </summary>
    Private Sub cboContinent_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboContinent.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim NumberOfStaff As Integer = CInt(Val(SNumberofStaff.Text()))

        Try
            ' Index 0 gives 40000 for 12 months, indexes 1 and 2 give 30000 for 10 months, and
            ' index 3 gives 35000 for 11 months.
            If cboContinent.SelectedIndex = 0 Then
                Me.CurrentPrice = 40000
                Me.CurrentRate = 12
                Me.MaxRate = 12
            ElseIf cboContinent.SelectedIndex = 1 Then
                Me.CurrentPrice = 30000
                Me.CurrentRate = 10
                Me.MaxRate = 10
            ElseIf cboContinent.SelectedIndex = 2 Then
                Me.CurrentPrice = 30000
                Me.CurrentRate = 10
                Me.MaxRate = 10
            ElseIf cboContinent.SelectedIndex = 3 Then
                Me.CurrentPrice = 35000
                Me.CurrentRate = 11
                Me.MaxRate = 11
            End If

            ' This uses the same staff tiers and Math.Round discount as CNat_SelectionChanged.
            If NumberOfStaff <> Nothing Then
                If NumberOfStaff > 0 And NumberOfStaff <= 4 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 20 / 100)
                ElseIf NumberOfStaff > 4 And NumberOfStaff <= 7 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 30 / 100)
                ElseIf NumberOfStaff > 7 And NumberOfStaff <= 12 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 40 / 100)
                ElseIf NumberOfStaff > 12 And NumberOfStaff <= 16 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 50 / 100)
                End If
            End If

            lblCosts.Content = ScoreHelpers.FormatNumber(Me.CurrentPrice)
            lblTime.Content = Me.CurrentRate & " Months"
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            NumberOfStaff = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes only the duration from the stored MaxRate when the staff count changes. The price
    ''' is left as it is.
    ''' </summary>
    Private Sub SNumberofStaff_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object)) Handles SNumberofStaff.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim NumberOfStaff As Integer = CInt(Val(SNumberofStaff.Text()))

        Try
            ' If the count drops to 0 or goes above 16, no branch runs and lblTime shows the last
            ' discounted CurrentRate.
            If NumberOfStaff <> Nothing Then
                If NumberOfStaff > 0 And NumberOfStaff <= 4 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 20 / 100)
                ElseIf NumberOfStaff > 4 And NumberOfStaff <= 7 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 30 / 100)
                ElseIf NumberOfStaff > 7 And NumberOfStaff <= 12 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 40 / 100)
                ElseIf NumberOfStaff > 12 And NumberOfStaff <= 16 Then
                    Me.CurrentRate = MaxRate - Math.Round(MaxRate * 50 / 100)
                End If
            End If

            ' Before any selection handler has run, MaxRate and CurrentRate are 0, so this shows
            ' "0 Months".
            lblTime.Content = Me.CurrentRate & " Months"

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            NumberOfStaff = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Creates a task in the first free slot after checking the inputs. It posts the price as a
    ''' transaction, then refreshes the slot displays and resets the form.
    ''' </summary>
    Private Sub bConfirm_Click(sender As Object, e As RoutedEventArgs) Handles bConfirm.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0
        Dim NumberOfStaff As Integer = CInt(Val(SNumberofStaff.Text()))
        Dim ConfirmMode As Boolean = False
        Try
            ' ConfirmMode becomes True as soon as any slot has an empty ChoiceLabel1. It stays
            ' False only when all four slots are occupied.
            For i = 0 To 3
                If BatchProcessor.ChoiceLabel1(i) = String.Empty Then
                    ConfirmMode = True
                    Exit For
                ElseIf i = 3 Then
                    ConfirmMode = False
                End If
            Next

            If ConfirmMode = True Then
                ' With index -1 no market is chosen. This is the only check that ends the handler
                ' before the sub-selection is tested.
                If cboRegion.SelectedIndex = -1 Then
                    MsgBox("You have to select a Market.", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                ' The check order for index 0 is CNat selection, then genre, then staff count.
                ' Only the first failing check shows a message.
                If cboRegion.SelectedIndex = 0 Then
                    If CNat.SelectedIndex = -1 Then
                        MsgBox(StringDecoder.GetString(1203256857), MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If

                    If cboFilter_Genre.SelectedIndex = -1 Then
                        MsgBox("You have to select a Content Genre.", MsgBoxStyle.OkOnly)
                    ElseIf NumberOfStaff = Nothing Then
                        MsgBox("You have to select the Number of Staff to be assigned.", MsgBoxStyle.OkOnly)
                    Else
                        ' The loop fills only the first free slot and leaves through Exit For, so
                        ' one click creates at most one task.
                        For i = 0 To 3
                            If BatchProcessor.ChoiceLabel1(i) = String.Empty Then
                                ' The label includes the selection and staff count, and it is the
                                ' key the cancel handlers search for. Two tasks with the same
                                ' selection and count get identical labels, and a cancel clears
                                ' the lowest-index match.
                                BatchProcessor.ChoiceLabel1(i) = "Scout New Content (" & CStr(CNat.SelectedItem) & "-" & NumberOfStaff & ")"
                                BatchProcessor.ChoiceLabel2(i) = StringDecoder.GetString(1203326968)
                                BatchProcessor.ChoiceLabel3(i) = CStr(CNat.SelectedItem)
                                BatchProcessor.ChoiceLabel4(i) = CStr(cboFilter_Genre.SelectedItem)
                                BatchProcessor.ChoiceCount(i) = NumberOfStaff
                                BatchProcessor.ChoiceStamp(i) = Me.CurrentPrice
                                BatchProcessor.ChoiceWeight1(i) = Me.CurrentRate
                                ' ChoiceWeight3 starts at 0, so CheckDoneTasks shows 0% progress
                                ' for the new task.
                                BatchProcessor.ChoiceWeight3(i) = 0
                                ' ChoiceWeight2 starts as a random value from RandomBetween(14,
                                ' 20) and is then scaled by staff tier. These tier limits (5 and
                                ' 10) differ from the duration tiers.
                                BatchProcessor.ChoiceWeight2(i) = CInt(ScoreHelpers.RandomBetween(14, 20))
                                ' Example: a draw of 18 with 6 staff falls in the 50% tier, giving
                                ' Round(9) = 9. A draw of 14 with 3 staff gives Round(4.9) = 5.
                                If NumberOfStaff > 0 And NumberOfStaff <= 5 Then
                                    BatchProcessor.ChoiceWeight2(i) = Math.Round(BatchProcessor.ChoiceWeight2(i) * 35 / 100)
                                ElseIf NumberOfStaff > 5 And NumberOfStaff <= 10 Then
                                    BatchProcessor.ChoiceWeight2(i) = Math.Round(BatchProcessor.ChoiceWeight2(i) * 50 / 100)
                                ElseIf NumberOfStaff > 10 Then
                                    BatchProcessor.ChoiceWeight2(i) = Math.Round(BatchProcessor.ChoiceWeight2(i) * 75 / 100)
                                End If
                                ' The charge uses AccountCodes(0) and the current price, and it is
                                ' posted before the confirmation message is shown.
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), "Scounting", Me.CurrentPrice, String.Empty, "New task was created")
                                MsgBox("The task you selected was created with a budget of " & ScoreHelpers.FormatNumber(Me.CurrentPrice) & ". " & vbNewLine &
                                       "Please wait for it to be accomplished", MsgBoxStyle.OkOnly)

                                ' The refresh order matters. Staff and task rows are rebuilt from
                                ' the slot just written, and then bClear_Click resets the inputs.
                                FillProgressBars()
                                CheckDoneTasks()
                                bClear_Click(sender, e)
                                ' For Long and Integer fields, Nothing is 0. MaxRate is not reset
                                ' here.
                                Me.CurrentPrice = Nothing
                                Me.CurrentRate = Nothing

                                ' Going through -1 makes sure SelectionChanged fires even if index
                                ' 0 was already selected. The -1 pass sets no price because
                                ' nothing is selected. The 0 pass then recomputes price and
                                ' duration from the first CNat entry.
                                Me.CNat.SelectedIndex = -1
                                Me.CNat.SelectedIndex = 0
                                Exit For
                            End If
                        Next
                    End If
                ElseIf cboRegion.SelectedIndex = 1 Then
                    ' For index 1 the task data comes from cboContinent.Text rather than its
                    ' SelectedItem. The random ChoiceWeight2 range here is 10 to 15.
                    If cboContinent.SelectedIndex = -1 Then
                        MsgBox("You have to select a Content Nationality.", MsgBoxStyle.OkOnly)
                    ElseIf cboFilter_Genre.SelectedIndex = -1 Then
                        MsgBox("You have to select a Content Genre.", MsgBoxStyle.OkOnly)
                    ElseIf NumberOfStaff = Nothing Then
                        MsgBox("You have to select the Number of Staff to be assigned.", MsgBoxStyle.OkOnly)
                    Else
                        For i = 0 To 3
                            If BatchProcessor.ChoiceLabel1(i) = String.Empty Then
                                ' The label stores the continent text together with the staff
                                ' count, in the same format as the other path, so the cancel
                                ' handlers can match it the same way.
                                BatchProcessor.ChoiceLabel1(i) = "Scout New Content (" & cboContinent.Text & "-" & NumberOfStaff & ")"
                                BatchProcessor.ChoiceLabel2(i) = StringDecoder.GetString(1203327097)
                                BatchProcessor.ChoiceLabel3(i) = cboContinent.Text
                                BatchProcessor.ChoiceLabel4(i) = CStr(cboFilter_Genre.SelectedItem)
                                BatchProcessor.ChoiceCount(i) = NumberOfStaff
                                BatchProcessor.ChoiceStamp(i) = Me.CurrentPrice
                                BatchProcessor.ChoiceWeight1(i) = Me.CurrentRate
                                BatchProcessor.ChoiceWeight3(i) = 0
                                ' Example: a draw of 12 with 11 staff falls in the 75% tier, so
                                ' Round(9) = 9.
                                BatchProcessor.ChoiceWeight2(i) = CInt(ScoreHelpers.RandomBetween(10, 15))
                                If NumberOfStaff > 0 And NumberOfStaff <= 5 Then
                                    BatchProcessor.ChoiceWeight2(i) = Math.Round(BatchProcessor.ChoiceWeight2(i) * 35 / 100)
                                ElseIf NumberOfStaff > 5 And NumberOfStaff <= 10 Then
                                    BatchProcessor.ChoiceWeight2(i) = Math.Round(BatchProcessor.ChoiceWeight2(i) * 50 / 100)
                                ElseIf NumberOfStaff > 10 Then
                                    BatchProcessor.ChoiceWeight2(i) = Math.Round(BatchProcessor.ChoiceWeight2(i) * 75 / 100)
                                End If
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), "Scounting", Me.CurrentPrice, String.Empty, "New task was created")
                                MsgBox("The task you selected was created with a budget of " & ScoreHelpers.FormatNumber(Me.CurrentPrice) & ". " & vbNewLine &
                                      "Please wait for it to be accomplished", MsgBoxStyle.OkOnly)
                                FillProgressBars()
                                CheckDoneTasks()
                                bClear_Click(sender, e)
                                Me.CurrentPrice = Nothing
                                Me.CurrentRate = Nothing

                                ' This path also resets through CNat, so the form returns to CNat
                                ' item 0 pricing even after a continent task.
                                Me.CNat.SelectedIndex = -1
                                Me.CNat.SelectedIndex = 0
                                Exit For
                            End If
                        Next
                    End If
                End If
            Else
                ' This is reached only when every slot's ChoiceLabel1 is non-empty.
                MsgBox("You cannot have more than 4 simultaneous tasks running at the same time. Please wait some of them to be concluded before doing another task.", MsgBoxStyle.OkOnly)
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            i = 0
            NumberOfStaff = Nothing
            ConfirmMode = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the task shown in row 1. It finds the slot whose ChoiceLabel1 equals the row's
    ''' label, clears all nine slot arrays at that index, and rebuilds the displays. No transaction
    ''' is posted for the cancellation.
    ''' </summary>
    Private Sub bCancel1_Click(sender As Object, e As RoutedEventArgs) Handles bCancel1.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0
        Try
            For i = 0 To 3
                ' Matching is by label text because rows are packed and do not correspond to slot
                ' indexes.
                If BatchProcessor.ChoiceLabel1(i) = CStr(lblTask1.Content) Then
                    ' Setting ChoiceLabel1 to Nothing is enough to mark the slot free, since
                    ' Nothing compares equal to String.Empty elsewhere in this class.
                    BatchProcessor.ChoiceLabel1(i) = Nothing
                    BatchProcessor.ChoiceLabel2(i) = Nothing
                    BatchProcessor.ChoiceLabel3(i) = Nothing
                    BatchProcessor.ChoiceLabel4(i) = Nothing
                    BatchProcessor.ChoiceCount(i) = Nothing
                    BatchProcessor.ChoiceStamp(i) = Nothing
                    BatchProcessor.ChoiceWeight1(i) = Nothing
                    BatchProcessor.ChoiceWeight2(i) = Nothing
                    BatchProcessor.ChoiceWeight3(i) = Nothing

                    ' Rebuilding both views returns the cancelled task's staff to the available
                    ' count and moves the remaining tasks up into the freed row.
                    FillProgressBars()
                    CheckDoneTasks()
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' The same as bCancel1_Click but keyed on row 2's label; the first matching slot is cleared.
    ''' </summary>
    Private Sub bCancel2_Click(sender As Object, e As RoutedEventArgs) Handles bCancel2.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0

        Try
            For i = 0 To 3
                If BatchProcessor.ChoiceLabel1(i) = CStr(lblTask2.Content) Then
                    BatchProcessor.ChoiceLabel1(i) = Nothing
                    BatchProcessor.ChoiceLabel2(i) = Nothing
                    BatchProcessor.ChoiceLabel3(i) = Nothing
                    BatchProcessor.ChoiceLabel4(i) = Nothing
                    BatchProcessor.ChoiceCount(i) = Nothing
                    BatchProcessor.ChoiceStamp(i) = Nothing
                    BatchProcessor.ChoiceWeight1(i) = Nothing
                    BatchProcessor.ChoiceWeight2(i) = Nothing
                    BatchProcessor.ChoiceWeight3(i) = Nothing

                    FillProgressBars()
                    CheckDoneTasks()
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' The same as bCancel1_Click but keyed on row 3's label; the first matching slot is cleared.
    ''' </summary>
    Private Sub bCancel3_Click(sender As Object, e As RoutedEventArgs) Handles bCancel3.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0

        Try
            For i = 0 To 3
                If BatchProcessor.ChoiceLabel1(i) = CStr(lblTask3.Content) Then
                    BatchProcessor.ChoiceLabel1(i) = Nothing
                    BatchProcessor.ChoiceLabel2(i) = Nothing
                    BatchProcessor.ChoiceLabel3(i) = Nothing
                    BatchProcessor.ChoiceLabel4(i) = Nothing
                    BatchProcessor.ChoiceCount(i) = Nothing
                    BatchProcessor.ChoiceStamp(i) = Nothing
                    BatchProcessor.ChoiceWeight1(i) = Nothing
                    BatchProcessor.ChoiceWeight2(i) = Nothing
                    BatchProcessor.ChoiceWeight3(i) = Nothing

                    FillProgressBars()
                    CheckDoneTasks()
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' The same as bCancel1_Click but keyed on row 4's label; the first matching slot is cleared.
    ''' </summary>
    Private Sub bCancel4_Click(sender As Object, e As RoutedEventArgs) Handles bCancel4.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0
        Try
            For i = 0 To 3
                If BatchProcessor.ChoiceLabel1(i) = CStr(lblTask4.Content) Then
                    BatchProcessor.ChoiceLabel1(i) = Nothing
                    BatchProcessor.ChoiceLabel2(i) = Nothing
                    BatchProcessor.ChoiceLabel3(i) = Nothing
                    BatchProcessor.ChoiceLabel4(i) = Nothing
                    BatchProcessor.ChoiceCount(i) = Nothing
                    BatchProcessor.ChoiceStamp(i) = Nothing
                    BatchProcessor.ChoiceWeight1(i) = Nothing
                    BatchProcessor.ChoiceWeight2(i) = Nothing
                    BatchProcessor.ChoiceWeight3(i) = Nothing

                    FillProgressBars()
                    CheckDoneTasks()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Unexpected Error: " & ex.Message & vbNewLine & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Handles bViewStaff.Click even though the method is named for tasks. It only writes the
    ''' target tab and section into RecordStore and sets CheckTab; this control does no navigation
    ''' itself.
    ''' </summary>
    Private Sub bGoToTask_Click(sender As Object, e As RoutedEventArgs) Handles bViewStaff.Click
        RecordStore.CurrentTab = StringDecoder.GetString(1203310083)
        RecordStore.CurrentSection = StringDecoder.GetString(1203310839)
        RecordStore.CheckTab = True
    End Sub
End Class
