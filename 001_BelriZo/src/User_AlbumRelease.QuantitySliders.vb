' Recalculates an album release's line prices and grand total as five quantity sliders move, and
' quotes and assigns publisher grades from a list. Each slider handler rounds its slider up to a
' whole quantity, looks up the price of the grade chosen in its paired combo box, and stores the
' product in one of Subtotal5 to Subtotal8. The fifth slider writes its value straight into
' Subtotal9, and every slider handler then shows the sum of Subtotal1 through Subtotal9 in
' Label35. Selecting a publisher grade computes a credit quote into _playlistIndex and resets
' _pendingLevel to 1; the assign button then compares _pendingLevel against that quote, discounted
' by a tier chosen from PercentageGrade, so a selection must come before an assignment.
Imports System.Globalization
Imports System.Threading
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Runs on every ValueChanged of SliderOfMNGF, and the IsLoaded check skips all work until the
    ''' control is loaded. Only Subtotal5 changes here; the other subtotals keep whatever their own
    ''' handlers last wrote.
    ''' </summary>
    Private Sub OnFirstQuantityChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles SliderOfMNGF.ValueChanged
        ' Forces en-US on the UI thread so numbers concatenated into label text use en-US
        ' formatting; the setting stays on the thread after the handler returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim fL As Integer = 0
        Dim extraSubtotals As Long = 0
        Try
            If IsLoaded Then
                ' Rounds the slider value up, so 2.3 becomes 3 and 3.0 stays 3.
                _firstQuantity = Math.Ceiling(SliderOfMNGF.Value)
                Label10.Content = "Qty:" & _firstQuantity

                ' With no grade chosen, the line price and Subtotal5 keep their previous values,
                ' but the grand total below is still recomputed.
                If SetAlbumComboBox2.SelectedIndex <> -1 Then
                    fL = 0
                    Do
                        ' Is compares references, so the match needs the very object stored in
                        ' ListOfGradeText, not just equal text. The scan covers indices 0 through
                        ' 150 at most and stops at the first match.
                        If SetAlbumComboBox2.SelectedItem Is ListOfGradeText(fL) Then
                            ' Example: quantity 3 with a grade price of 1500 shows 4500 and stores
                            ' 4500 in Subtotal5.
                            Label27.Content = ScoreHelpers.FormatNumber(_firstQuantity * ListOfGradePrice(fL))
                            Subtotal5 = _firstQuantity * ListOfGradePrice(fL)
                            Exit Do
                        End If
                        fL += 1
                    Loop While fL <= 150
                End If

                ' Subtotal1 to Subtotal4 are only read in this file; the grand total combines them
                ' with the five subtotals kept by the slider handlers.
                extraSubtotals = Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9
                Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + extraSubtotals)
            End If
        Catch ex As Exception
            ' Any exception is logged and swallowed, so the labels keep whatever was set before
            ' the failure.
            ScoreHelpers.WriteErrorLog(vbCrLf & "Data ERROR" & vbCrLf & ex.Message & vbCrLf & ex.ToString())
        Finally
            extraSubtotals = 0
            fL = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as OnFirstQuantityChanged, driven by Slider2 and SetAlbumComboBox3, showing the
    ''' line price in uisz_PriceLabel and storing it in Subtotal6.
    ''' </summary>
    Private Sub OnSecondQuantityChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles Slider2.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim fL As Integer = 0
        Dim extraSubtotals As Long = 0
        Try
            If IsLoaded Then
                _option2Amount = Math.Ceiling(Slider2.Value)
                Label13.Content = "Qty:" & _option2Amount

                If SetAlbumComboBox3.SelectedIndex <> -1 Then
                    fL = 0
                    Do
                        If SetAlbumComboBox3.SelectedItem Is ListOfGradeText(fL) Then
                            uisz_PriceLabel.Content = ScoreHelpers.FormatNumber(_option2Amount * ListOfGradePrice(fL))
                            Subtotal6 = _option2Amount * ListOfGradePrice(fL)
                            Exit Do
                        End If
                        fL += 1
                    Loop While fL <= 150
                End If

                extraSubtotals = Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9
                Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + extraSubtotals)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(vbCrLf & "Data ERROR" & vbCrLf & ex.Message & vbCrLf & ex.ToString())
        Finally
            extraSubtotals = 0
            fL = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same flow for Slider3 and SetAlbumComboBox4, writing Label31 and Subtotal7.
    ''' </summary>
    Private Sub OnThirdQuantityChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles Slider3.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim fL As Integer = 0
        Dim extraSubtotals As Long = 0
        Try
            If IsLoaded Then
                _option3Amount = Math.Ceiling(Slider3.Value)
                Label16.Content = "Qty:" & _option3Amount

                If SetAlbumComboBox4.SelectedIndex <> -1 Then
                    fL = 0
                    Do
                        If SetAlbumComboBox4.SelectedItem Is ListOfGradeText(fL) Then
                            Label31.Content = ScoreHelpers.FormatNumber(_option3Amount * ListOfGradePrice(fL))
                            Subtotal7 = _option3Amount * ListOfGradePrice(fL)
                            Exit Do
                        End If
                        fL += 1
                    Loop While fL <= 150
                End If

                extraSubtotals = Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9
                Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + extraSubtotals)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(vbCrLf & "Data ERROR" & vbCrLf & ex.Message & vbCrLf & ex.ToString())
        Finally
            extraSubtotals = 0
            fL = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same flow for Slider4 and NumericCDComboBox_JUMZ, writing Label33 and Subtotal8.
    ''' </summary>
    Private Sub OnFourthQuantityChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles Slider4.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim fL As Integer = 0
        Dim extraSubtotals As Long = 0
        Try
            If IsLoaded Then
                _downloadTotal = Math.Ceiling(Slider4.Value)
                Label192.Content = "Qty:" & _downloadTotal

                If NumericCDComboBox_JUMZ.SelectedIndex <> -1 Then
                    fL = 0
                    Do
                        If NumericCDComboBox_JUMZ.SelectedItem Is ListOfGradeText(fL) Then
                            Label33.Content = ScoreHelpers.FormatNumber(_downloadTotal * ListOfGradePrice(fL))
                            Subtotal8 = _downloadTotal * ListOfGradePrice(fL)
                            Exit Do
                        End If
                        fL += 1
                    Loop While fL <= 150
                End If

                extraSubtotals = Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9
                Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + extraSubtotals)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(vbCrLf & "Data ERROR" & vbCrLf & ex.Message & vbCrLf & ex.ToString())
        Finally
            extraSubtotals = 0
            fL = 0
        End Try
    End Sub

    ''' <summary>
    ''' No grade price is applied here: the rounded-up slider value itself becomes Subtotal9, so a
    ''' value of 249.2 adds 250 to the total.
    ''' </summary>
    Private Sub OnFifthQuantityChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles Slider5.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            If IsLoaded Then
                Subtotal9 = Math.Ceiling(Slider5.Value)
                Label362.Content = ScoreHelpers.FormatNumber(Subtotal9)
                Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(vbCrLf & "Data ERROR" & vbCrLf & ex.Message & vbCrLf & ex.ToString())
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds the credit quote for the publisher grade picked in SetSelectionListBox02 and stores
    ''' it in _playlistIndex, which OnAssignClick later compares against. Both captions are cleared
    ''' first, so a deselection leaves them blank.
    ''' </summary>
    Private Sub OnReleaseSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles SetSelectionListBox02.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0
        Dim Ending_Grade As Integer = 0 'nilai apply
        Dim Ending_Value As Double = 0
        Dim PriceRange As Integer = 0
        Dim DiffPriceCalculate As Double = 0
        Dim FinalCalculate As Double = 0

        Try
            SetCaptionLabel13.Content = String.Empty
            SetCaptionLabel10.Content = String.Empty

            If SetSelectionListBox02.SelectedIndex <> -1 Then

                ' Only this branch produces a quote and touches _pendingLevel and _playlistIndex.
                If DataFileImporter.IntValueThree = 1 Then ' ARTIST Super + Main + Medium + Standard Grade
                    ' The mean of the four grades is rounded when stored in the Integer
                    ' Ending_Grade, with halves going to the even number, so 62.5 becomes 62.
                    Ending_Grade = (RecordStore.GradeMain(DataFileImporter.IntValueThree) + RecordStore.GradeMedium(DataFileImporter.IntValueThree) + RecordStore.GradeStandard(DataFileImporter.IntValueThree) + RecordStore.GradeSuper(DataFileImporter.IntValueThree)) / 4

                    ' Searches publisher grade indices 0 to 10 by reference; if none matches,
                    ' FinalCalculate stays 0 and a quote of 0 credits is shown and stored.
                    For i = 0 To 10
                        If SetSelectionListBox02.SelectedItem Is ListOfPublisherGradeText(i) Then
                            SetCaptionLabel10.Content = ListOfPublisherGradePrice(i) & " Credit(s)"
                            PriceRange = ListOfPublisherGradeMaxPrice(i) - ListOfPublisherGradeMinPrice(i)
                            Ending_Value = Ending_Grade / 100
                            ' A higher grade pulls the price down from the maximum toward the
                            ' minimum, and the result is then marked up by 25% and rounded up.
                            ' Example: grade 60, min 10, max 30 gives range 20, 30 − 0.6 × 20 =
                            ' 18, and ceiling(18 + 4.5) = 23.
                            DiffPriceCalculate = ListOfPublisherGradeMaxPrice(i) - (Ending_Value * PriceRange)
                            FinalCalculate = Math.Ceiling(DiffPriceCalculate + ((DiffPriceCalculate * 25) / 100))
                            Exit For
                        End If
                    Next

                    ' Resets the entered amount to 1 so a value left from a previous grade cannot
                    ' pass OnAssignClick, whose check needs a value above 1.
                    _pendingLevel = 1 ' <- remaining slot ku set 1 biar ga ngaruh

                    SetInputTextBox01.Text = CStr(1)
                    SetCaptionLabel13.Content = FinalCalculate & " Credit(s)"

                    ' _playlistIndex holds the full quote; OnAssignClick discounts it per tier
                    ' before comparing.
                    _playlistIndex = FinalCalculate

                ElseIf DataFileImporter.IntValueThree = 2 Then ' Layanan dan Area Print
                    Ending_Grade = (RecordStore.GradeArea(DataFileImporter.IntValueThree) + RecordStore.GradeSize(DataFileImporter.IntValueThree) + RecordStore.GradeLayout(DataFileImporter.IntValueThree) + RecordStore.GradeLayanan(DataFileImporter.IntValueThree)) / 4
                End If

            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(vbCrLf & "Data ERROR" & vbCrLf & ex.Message & vbCrLf & ex.ToString())
        Finally
            i = 0
            Ending_Grade = 0
            Ending_Value = 0
            PriceRange = 0
            DiffPriceCalculate = 0
            FinalCalculate = 0
        End Try
    End Sub

    ''' <summary>
    ''' Assigns the selected publisher grade only when _pendingLevel is above 1 and at most 70, not
    ''' below the grade's minimum price, and not below the quote from OnReleaseSelectionChanged
    ''' after the tier discount. With no item selected nothing happens.
    ''' </summary>
    Private Sub OnAssignClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles AssignButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim GradeHave As Integer = 0
        Dim CounterCombo As Integer = 0
        Dim GetQty As Integer = 0
        Dim discountedQuote As Integer = 0
        Dim Condition As Boolean = False

        Try
            ' GradeHave picks the discount tier below; a negative value matches no tier, so
            ' Condition stays False and the assignment fails.
            GradeHave = PercentageGrade(0, SessionIdentity)

            If SetSelectionListBox02.SelectedIndex <> -1 Then
                For CounterCombo = 0 To 10
                    If SetSelectionListBox02.SelectedItem Is ListOfPublisherGradeText(CounterCombo) Then
                        ' With _pendingLevel outside this range Condition keeps its initial False,
                        ' so the failure caption is shown.
                        If (_pendingLevel > 1) And (_pendingLevel <= 70) Then
                            If _pendingLevel >= ListOfPublisherGradeMinPrice(CounterCombo) Then
                                ' Tiers and discounts: 0 to 25 none, 26 to 40 2%, 41 to 60 5%, 61
                                ' to 70 8%, 71 to 90 15%, 91 and up 20%.
                                If (GradeHave >= 0) And (GradeHave <= 25) Then

                                    If _pendingLevel >= _playlistIndex Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If

                                ElseIf (GradeHave >= 26) And (GradeHave <= 40) Then
                                    ' The discounted quote is rounded when stored in the Integer,
                                    ' halves to even. Example with a quote of 23: 2% off gives
                                    ' 22.54, stored as 23; at 41 to 60, 5% off gives 21.85, stored
                                    ' as 22.
                                    discountedQuote = _playlistIndex - ((_playlistIndex * 2) / 100)
                                    If _pendingLevel >= discountedQuote Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If

                                ElseIf (GradeHave >= 41) And (GradeHave <= 60) Then
                                    discountedQuote = _playlistIndex - ((_playlistIndex * 5) / 100)
                                    If _pendingLevel >= discountedQuote Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If

                                ElseIf (GradeHave >= 61) And (GradeHave <= 70) Then
                                    discountedQuote = _playlistIndex - ((_playlistIndex * 8) / 100)
                                    If _pendingLevel >= discountedQuote Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If

                                ElseIf (GradeHave >= 71) And (GradeHave <= 90) Then
                                    discountedQuote = _playlistIndex - ((_playlistIndex * 15) / 100)
                                    If _pendingLevel >= discountedQuote Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If

                                ElseIf (GradeHave >= 91) Then
                                    discountedQuote = _playlistIndex - ((_playlistIndex * 20) / 100)
                                    If _pendingLevel >= discountedQuote Then
                                        Condition = True
                                    Else
                                        Condition = False
                                    End If
                                End If
                            Else
                                Condition = False
                            End If
                        End If

                        If Condition = True Then
                            SetCaptionLabel07.Content = "Berhasil"
                            ' On success the grade moves from the available list to the assigned
                            ' list. Removing the selected item changes SetSelectionListBox02's
                            ' selection, which raises SelectionChanged and reruns
                            ' OnReleaseSelectionChanged.
                            SetSelectionListBox01.Items.Add(ListOfPublisherGradeText(CounterCombo))
                            SetSelectionListBox02.Items.Remove(SetSelectionListBox02.SelectedItem)
                            ' The total grows even when the loop below finds no free slot.
                            _assignedTotal = Convert.ToInt32(_assignedTotal + Math.Ceiling(_pendingLevel))

                            ' Records the grade and its rounded amount in the first of slots 0 to
                            ' 10 whose name is empty; with all 11 slots filled nothing is
                            ' recorded.
                            For GetQty = 0 To 10
                                If _assignedNames(GetQty) = String.Empty Then
                                    _assignedNames(GetQty) = ListOfPublisherGradeText(CounterCombo)
                                    _assignedAmounts(GetQty) = Convert.ToInt32(Math.Ceiling(_pendingLevel))
                                    Exit For
                                End If
                            Next

                            ' Returns the amount to 1, so assigning again needs a new value above
                            ' 1.
                            _pendingLevel = 1 ' <- set initial number niy biar ga row bermasalah

                            Exit For
                        Else
                            ' Also reached when the grade's minimum price or the discounted quote
                            ' is not met.
                            SetCaptionLabel07.Content = "Gagal Menambahkan"
                        End If

                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(vbCrLf & "Data ERROR" & vbCrLf & ex.Message & vbCrLf & ex.ToString())
        Finally
            CounterCombo = 0
            GetQty = 0
            GradeHave = 0
            Condition = False
            discountedQuote = 0
        End Try
    End Sub

End Class
