' Runs a tour booking page. On load it zeroes the totals and shows only the first step canvas,
' then fills items and sets the chosen tour's category, name and average rating from RecordStore,
' using the indexes in DataFileImporter, before loading the booking dates. The selection handlers
' for the site combo, the tour combo and the tour list box look up the selected text in
' RecordStore's parallel arrays and copy the first matching record into labels, trying current
' tours before finished ones. Five toggle handlers each book or free one day, at an offset of 0 to
' 4 from BaseDate, in the shared 20-slot _selectedDates array. They keep BookingCount and the
' remaining-days label in step, with Level as the cap. Every handler first sets the thread
' culture, so that formatting inside it uses that culture.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls


Partial Public NotInheritable Class User_BookTour
    Inherits UserControl

    ' maximum number of days that can be booked
    ' number of days already booked
    ' first day of the displayed week
    ' booked days


    '''=====================================================================================
    ''' <summary>
    ''' Fill the combo box for the page and set up the list of names and codes
    ''' </summary>
    ''' <param name="strPage"></param>
    ''' <remarks></remarks>
    Private Sub LoadFieldDefinitions(strPage As String)

        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture gets the same culture name as the formatting culture, and passing True as
        ' useUserOverride lets the user's own settings for that culture apply.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Any exception in the filling below is logged and swallowed, so the arrays can be left
        ' partly filled, up to the entry that failed.
        Try
            ' The combo box is filled for the given page before the name and code arrays, so if
            ' this call throws, neither array is touched.
            ScoreHelpers.PopulateComboBox(PaymentMethodBox, strPage)

            ' CountryNames and CountryCodes are parallel: the name at index n goes with the code
            ' at the same n. Indexes 0 to 70 are filled, so both arrays need an upper bound of at
            ' least 70. Several names share one code, and this first group, indexes 0 to 7, all
            ' use the same code.
            CountryNames(0) = StringDecoder.GetString(1203311161)
            CountryCodes(0) = StringDecoder.GetString(1203340776)
            CountryNames(1) = StringDecoder.GetString(1203311567)
            CountryCodes(1) = StringDecoder.GetString(1203340776)
            CountryNames(2) = StringDecoder.GetString(1203311582)
            CountryCodes(2) = StringDecoder.GetString(1203340776)
            CountryNames(3) = StringDecoder.GetString(1203311587)
            CountryCodes(3) = StringDecoder.GetString(1203340776)
            CountryNames(4) = StringDecoder.GetString(1203311606)
            CountryCodes(4) = StringDecoder.GetString(1203340776)
            CountryNames(5) = StringDecoder.GetString(1203311492)
            CountryCodes(5) = StringDecoder.GetString(1203340776)
            CountryNames(6) = StringDecoder.GetString(1203311497)
            CountryCodes(6) = StringDecoder.GetString(1203340776)
            CountryNames(7) = StringDecoder.GetString(1203341545)
            CountryCodes(7) = StringDecoder.GetString(1203340776)
            CountryNames(8) = StringDecoder.GetString(1203348678)
            ' From index 8 to 11 the names use a second shared code.
            CountryCodes(8) = StringDecoder.GetString(1203340676)
            CountryNames(9) = StringDecoder.GetString(1203348692)
            CountryCodes(9) = StringDecoder.GetString(1203340676)
            CountryNames(10) = StringDecoder.GetString(1203348696)
            CountryCodes(10) = StringDecoder.GetString(1203340676)
            CountryNames(11) = StringDecoder.GetString(1203348719)
            CountryCodes(11) = StringDecoder.GetString(1203340676)
            CountryNames(12) = StringDecoder.GetString(1203348735)
            ' Indexes 12 to 41 share a third code, the largest group.
            CountryCodes(12) = StringDecoder.GetString(1203340685)
            CountryNames(13) = StringDecoder.GetString(1203348620)
            CountryCodes(13) = StringDecoder.GetString(1203340685)
            CountryNames(14) = StringDecoder.GetString(1203348626)
            CountryCodes(14) = StringDecoder.GetString(1203340685)
            CountryNames(15) = StringDecoder.GetString(1203348652)
            CountryCodes(15) = StringDecoder.GetString(1203340685)
            CountryNames(16) = StringDecoder.GetString(1203348659)
            CountryCodes(16) = StringDecoder.GetString(1203340685)
            CountryNames(17) = StringDecoder.GetString(1203348551)
            CountryCodes(17) = StringDecoder.GetString(1203340685)
            CountryNames(18) = StringDecoder.GetString(1203348555)
            CountryCodes(18) = StringDecoder.GetString(1203340685)
            CountryNames(19) = StringDecoder.GetString(1203348568)
            CountryCodes(19) = StringDecoder.GetString(1203340685)
            CountryNames(20) = StringDecoder.GetString(1203348590)
            CountryCodes(20) = StringDecoder.GetString(1203340685)
            CountryNames(21) = StringDecoder.GetString(1203348595)
            CountryCodes(21) = StringDecoder.GetString(1203340685)
            CountryNames(22) = StringDecoder.GetString(1203348480)
            CountryCodes(22) = StringDecoder.GetString(1203340685)
            CountryNames(23) = StringDecoder.GetString(1203348502)
            CountryCodes(23) = StringDecoder.GetString(1203340685)
            CountryNames(24) = StringDecoder.GetString(1203348516)
            CountryCodes(24) = StringDecoder.GetString(1203340685)
            CountryNames(25) = StringDecoder.GetString(1203348521)
            CountryCodes(25) = StringDecoder.GetString(1203340685)
            CountryNames(26) = StringDecoder.GetString(1203348543)
            CountryCodes(26) = StringDecoder.GetString(1203340685)
            CountryNames(27) = StringDecoder.GetString(1203348941)
            CountryCodes(27) = StringDecoder.GetString(1203340685)
            CountryNames(28) = StringDecoder.GetString(1203348962)
            CountryCodes(28) = StringDecoder.GetString(1203340685)
            CountryNames(29) = StringDecoder.GetString(1203348977)
            CountryCodes(29) = StringDecoder.GetString(1203340685)
            CountryNames(30) = StringDecoder.GetString(1203348871)
            CountryCodes(30) = StringDecoder.GetString(1203340685)
            CountryNames(31) = StringDecoder.GetString(1203348892)
            CountryCodes(31) = StringDecoder.GetString(1203340685)
            CountryNames(32) = StringDecoder.GetString(1203348898)
            CountryCodes(32) = StringDecoder.GetString(1203340685)
            CountryNames(33) = StringDecoder.GetString(1203348912)
            CountryCodes(33) = StringDecoder.GetString(1203340685)
            CountryNames(34) = StringDecoder.GetString(1203348806)
            CountryCodes(34) = StringDecoder.GetString(1203340685)
            CountryNames(35) = StringDecoder.GetString(1203348811)
            CountryCodes(35) = StringDecoder.GetString(1203340685)
            CountryNames(36) = StringDecoder.GetString(1203348827)
            CountryCodes(36) = StringDecoder.GetString(1203340685)
            CountryNames(37) = StringDecoder.GetString(1203348843)
            CountryCodes(37) = StringDecoder.GetString(1203340685)
            CountryNames(38) = StringDecoder.GetString(1203348863)
            CountryCodes(38) = StringDecoder.GetString(1203340685)
            CountryNames(39) = StringDecoder.GetString(1203348749)
            CountryCodes(39) = StringDecoder.GetString(1203340685)
            CountryNames(40) = StringDecoder.GetString(1203348769)
            CountryCodes(40) = StringDecoder.GetString(1203340685)
            CountryNames(41) = StringDecoder.GetString(1203348784)
            CountryCodes(41) = StringDecoder.GetString(1203340685)
            CountryNames(42) = StringDecoder.GetString(1203349186)
            ' Indexes 42 to 70, the last group, share a fourth code.
            CountryCodes(42) = StringDecoder.GetString(1203340690)
            CountryNames(43) = StringDecoder.GetString(1203349206)
            CountryCodes(43) = StringDecoder.GetString(1203340690)
            CountryNames(44) = StringDecoder.GetString(1203349223)
            CountryCodes(44) = StringDecoder.GetString(1203340690)
            CountryNames(45) = StringDecoder.GetString(1203349238)
            CountryCodes(45) = StringDecoder.GetString(1203340690)
            CountryNames(46) = StringDecoder.GetString(1203349242)
            CountryCodes(46) = StringDecoder.GetString(1203340690)
            CountryNames(47) = StringDecoder.GetString(1203349134)
            CountryCodes(47) = StringDecoder.GetString(1203340690)
            CountryNames(48) = StringDecoder.GetString(1203349150)
            CountryCodes(48) = StringDecoder.GetString(1203340690)
            CountryNames(49) = StringDecoder.GetString(1203349155)
            CountryCodes(49) = StringDecoder.GetString(1203340690)
            CountryNames(50) = StringDecoder.GetString(1203349175)
            CountryCodes(50) = StringDecoder.GetString(1203340690)
            CountryNames(51) = StringDecoder.GetString(1203349060)
            CountryCodes(51) = StringDecoder.GetString(1203340690)
            CountryNames(52) = StringDecoder.GetString(1203349078)
            CountryCodes(52) = StringDecoder.GetString(1203340690)
            CountryNames(53) = StringDecoder.GetString(1203349083)
            CountryCodes(53) = StringDecoder.GetString(1203340690)
            CountryNames(54) = StringDecoder.GetString(1203349102)
            CountryCodes(54) = StringDecoder.GetString(1203340690)
            CountryNames(55) = StringDecoder.GetString(1203349116)
            CountryCodes(55) = StringDecoder.GetString(1203340690)
            CountryNames(56) = StringDecoder.GetString(1203348995)
            CountryCodes(56) = StringDecoder.GetString(1203340690)
            CountryNames(57) = StringDecoder.GetString(1203349014)
            CountryCodes(57) = StringDecoder.GetString(1203340690)
            CountryNames(58) = StringDecoder.GetString(1203349018)
            CountryCodes(58) = StringDecoder.GetString(1203340690)
            CountryNames(59) = StringDecoder.GetString(1203349033)
            CountryCodes(59) = StringDecoder.GetString(1203340690)
            CountryNames(60) = StringDecoder.GetString(1203349051)
            CountryCodes(60) = StringDecoder.GetString(1203340690)
            CountryNames(61) = StringDecoder.GetString(1203349455)
            CountryCodes(61) = StringDecoder.GetString(1203340690)
            CountryNames(62) = StringDecoder.GetString(1203349468)
            CountryCodes(62) = StringDecoder.GetString(1203340690)
            CountryNames(63) = StringDecoder.GetString(1203349487)
            CountryCodes(63) = StringDecoder.GetString(1203340690)
            CountryNames(64) = StringDecoder.GetString(1203349503)
            CountryCodes(64) = StringDecoder.GetString(1203340690)
            CountryNames(65) = StringDecoder.GetString(1203349391)
            CountryCodes(65) = StringDecoder.GetString(1203340690)
            CountryNames(66) = StringDecoder.GetString(1203349395)
            CountryCodes(66) = StringDecoder.GetString(1203340690)
            CountryNames(67) = StringDecoder.GetString(1203349410)
            CountryCodes(67) = StringDecoder.GetString(1203340690)
            CountryNames(68) = StringDecoder.GetString(1203349431)
            CountryCodes(68) = StringDecoder.GetString(1203340690)
            CountryNames(69) = StringDecoder.GetString(1203349322)
            CountryCodes(69) = StringDecoder.GetString(1203340690)
            CountryNames(70) = StringDecoder.GetString(1203349336)
            CountryCodes(70) = StringDecoder.GetString(1203340690)

        Catch ex As Exception
            ' The log line joins a decoded prefix, the exception message, a dash separator and
            ' ex.ToString, which also carries the stack trace. Nothing is rethrown, so the caller
            ' sees a normal return.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)
        Finally
        End Try
    End Sub


    ' display the contact information of the chosen site
    Private Sub OnTourSelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles PaymentMethodBox.SelectionChanged

        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' This is set on every selection change, so formatting in this handler does not depend on
        ' what other code left on the thread.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' The loop index is declared outside the Try so the Finally block can reach it.
        Dim i As Integer = 0

        Try

            ' Display contact info according to the site chosen
            If (PaymentMethodBox.SelectedItem IsNot Nothing) Then

                ' All four contact labels are cleared before the search, so a selection with no
                ' matching site name shows empty fields instead of the previous site's data.
                TourLabel19.Content = String.Empty
                SiteCodeLabel.Content = String.Empty
                SiteEmailLabel.Content = String.Empty
                TourLabel25.Content = String.Empty

                ' Scans RecordStore's site arrays by index and compares the selected item's text
                ' with each full name. Only the first match is shown, and later duplicates are
                ' ignored. The labels are set in order (phone, code, email, tel). If SiteCodes(i)
                ' cannot be converted by CLng, the exception goes to Catch after the first label
                ' is set, so only that label shows a value.
                For i = 0 To 2000
                    'display center information and keep the Index
                    If (PaymentMethodBox.SelectedItem.ToString = RecordStore.SiteFullNames(i)) Then
                        'contact phone
                        TourLabel19.Content = ScoreHelpers.FormatPlainNumber(RecordStore.SiteContacts(i))
                        'DK
                        SiteCodeLabel.Content = ScoreHelpers.FormatNumber(CLng(RecordStore.SiteCodes(i)))
                        'email
                        SiteEmailLabel.Content = RecordStore.SiteEmails(i)
                        'tel
                        TourLabel25.Content = ScoreHelpers.FormatPlainNumber(RecordStore.SitePhones(i))
                        ' Stopping at the first hit keeps a later record with the same full name
                        ' from overwriting the labels.
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ' Errors in this handler are only logged, so the labels keep whatever was set before
            ' the failure.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)
        Finally
            i = 0

        End Try


    End Sub

    ' display the tour information after select the name/year of tour
    Private Sub OnDestinationSelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ComboBox74.SelectionChanged
        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Same culture setup as the other handlers, repeated because each event can run after
        ' other code has changed the thread culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        ' The eight detail labels are cleared first. SetLabel18 being String.Empty afterwards is
        ' what makes the code below fall back to the finished tours.
        SetLabel18.Content = String.Empty
        SetLabel19.Content = String.Empty
        SetLabel26.Content = String.Empty
        SetLabel20.Content = String.Empty
        TourRatingLabel.Content = String.Empty
        SetLabel22.Content = String.Empty
        SetLabel23.Content = String.Empty
        SetLabel24.Content = String.Empty

        ' The loop runs from 0 to TourCount inclusive. A tour matches when the selected text
        ' equals its name, " - " and its year joined together, the same form used when listing
        ' tours. For example, name "Alps" with year 2020 gives "Alps - 2020".
        For i = 0 To RecordStore.TourCount
            ' match between curriculum name and year then display their information
            If (CStr(SetComboBox74.SelectedItem) = RecordStore.TourNames(i) & " - " & RecordStore.TourYears(i)) Then
                ' The heading shows the same "name - year" text that was matched.
                SetLabel18.Content = RecordStore.TourNames(i) & " - " & RecordStore.TourYears(i)
                SetLabel19.Content = RecordStore.TourDates(i)
                SetLabel26.Content = "not implemented yet"
                SetLabel20.Content = RecordStore.TourSites(i)
                ' Ratings map as A to TourRatingLabel, B to SetLabel22, D to SetLabel23 and C to
                ' SetLabel24. D comes before C here, and the finished-tour branch and the list
                ' handler use the same order.
                TourRatingLabel.Content = RecordStore.TourRatingA(i)
                SetLabel22.Content = RecordStore.TourRatingB(i)
                SetLabel23.Content = RecordStore.TourRatingD(i)
                SetLabel24.Content = RecordStore.TourRatingC(i)

                ' Only the first current tour with the matching text is shown.
                Exit For

            End If
        Next

        ''' Display finished curriculum
        ''' 
        If SetLabel18.Content Is String.Empty Then

            ' check if the tour is register in finished curriculum
            For i = 0 To RecordStore.FinishedTourCount

                If SetComboBox74.SelectedItem Is RecordStore.FinishedTourNames(i) Then

                    ' Finished tours are keyed by name alone, with no year suffix, so the heading
                    ' is just the name.
                    SetLabel18.Content = RecordStore.FinishedTourNames(i)
                    ' Finished records have no dates here, so that label is cleared, and
                    ' SetLabel26 gets a fixed decoded text in place of the dates status.
                    SetLabel19.Content = String.Empty
                    SetLabel26.Content = StringDecoder.GetString(1203341519)
                    SetLabel20.Content = RecordStore.FinishedTourSites(i)
                    ' Same rating-to-label mapping as the current-tour branch, A, B, D, C, so both
                    ' kinds of tour display alike.
                    TourRatingLabel.Content = RecordStore.FinishedRatingA(i)
                    SetLabel22.Content = RecordStore.FinishedRatingB(i)
                    SetLabel23.Content = RecordStore.FinishedRatingD(i)
                    SetLabel24.Content = RecordStore.FinishedRatingC(i)

                    Exit For

                End If

            Next

        End If

    End Sub

    ' display the tour information after select the tour in the list
    Private Sub OnListSelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles listBox07.SelectionChanged
        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Culture setup as in the other handlers, done before the Try so it holds for the labels
        ' set below.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        ' Unlike the combo-box handler, this one wraps the lookup in Try, so a failure is logged
        ' rather than leaving the handler.
        Try

            ' Clearing happens before the selection check, so deselecting or emptying the list
            ' also blanks the details.
            SetLabel18.Content = String.Empty
            SetLabel19.Content = String.Empty
            SetLabel26.Content = String.Empty
            SetLabel20.Content = String.Empty
            TourRatingLabel.Content = String.Empty
            SetLabel22.Content = String.Empty
            SetLabel23.Content = String.Empty
            SetLabel24.Content = String.Empty

            ' With an empty list or no selection, nothing is searched and the labels stay cleared.
            If SetListBox07.Items.Count > 0 AndAlso SetListBox07.SelectedItem IsNot Nothing Then

                ' Same current-tour search as the combo handler, with the selected list item's
                ' text compared against "name - year" for indexes 0 to TourCount inclusive.
                For i = 0 To RecordStore.TourCount
                    ' match between curriculum name and year then display their information
                    If (SetListBox07.SelectedItem.ToString = RecordStore.TourNames(i) & " - " & RecordStore.TourYears(i)) Then
                        ' The matched tour's fields fill the labels. The heading repeats the
                        ' composed "name - year" key.
                        SetLabel18.Content = RecordStore.TourNames(i) & " - " & RecordStore.TourYears(i)
                        SetLabel19.Content = RecordStore.TourDates(i)
                        SetLabel26.Content = "not implemented yet"
                        SetLabel20.Content = RecordStore.TourSites(i)
                        TourRatingLabel.Content = RecordStore.TourRatingA(i)
                        SetLabel22.Content = RecordStore.TourRatingB(i)
                        SetLabel23.Content = RecordStore.TourRatingD(i)
                        SetLabel24.Content = RecordStore.TourRatingC(i)

                        Exit For

                    End If
                Next

                ''' Display finished curriculum
                ''' 
                If SetLabel18.Content Is String.Empty Then

                    ' check if the tour is register in finished curriculum
                    For i = 0 To RecordStore.FinishedTourCount

                        If SetListBox07.SelectedItem Is RecordStore.FinishedTourNames(i) Then

                            ' A finished tour found by name fills the same labels. The date label
                            ' stays empty and SetLabel26 gets the decoded finished text.
                            SetLabel18.Content = RecordStore.FinishedTourNames(i)
                            SetLabel19.Content = String.Empty
                            SetLabel26.Content = StringDecoder.GetString(1203341519)
                            SetLabel20.Content = RecordStore.FinishedTourSites(i)
                            TourRatingLabel.Content = RecordStore.FinishedRatingA(i)
                            SetLabel22.Content = RecordStore.FinishedRatingB(i)
                            SetLabel23.Content = RecordStore.FinishedRatingD(i)
                            SetLabel24.Content = RecordStore.FinishedRatingC(i)

                            Exit For

                        End If

                    Next

                End If

            End If

        Catch ex As Exception
            ' Failures are logged with the same prefix as elsewhere on this page and are not shown
            ' to the user.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)
        Finally
            i = 0

        End Try

    End Sub

    ' reset the page when it is loaded
    Private Sub OnPageLoaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The page load sets the culture too, before any number below is formatted.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        ' Every reset below runs in order inside one Try, so an exception stops the remaining
        ' steps, including loading the booking dates, and is only logged.
        Try

            ' Both flags start False on each load.
            IsLoaded2 = False
            _isRestoring = False
            ' The total label shows zero formatted by ScoreHelpers, matching how other amounts on
            ' the page are shown.
            LabelControl05.Content = ScoreHelpers.FormatNumber(0L)

            ' The discount, penalty and adjustment totals are zeroed on each load, so values from
            ' a previous visit do not carry over.
            DiscountTotal = 0
            DiscountAmount = 0
            PenaltyTotal = 0
            AdjustmentTotal = 0

            ' Both input controls start with the same decoded text.
            ComboBoxControl01.Text = StringDecoder.GetString(1203363732)
            SetLongUpDown01.Text = StringDecoder.GetString(1203363732)
            SetLongUpDown01.Text = StringDecoder.GetString(1203363732)

            ' The balance starts at zero together with the totals above.
            Balance = 0

            ' number of book days
            DefaultQuantity = 5
            ' The up-down control shows DefaultQuantity as text, so the field and the field start
            ' equal at 5.
            IntegerUpDownControl09.Text = CStr(DefaultQuantity)

            ' SelectedKey is taken from the importer's third text value, which was set elsewhere
            ' before this page loaded.
            SelectedKey = DataFileImporter.TextValueThree

            ' display the first step only
            SetCanvas53.Visibility = Visibility.Visible
            ' Only SetCanvas53 stays visible; the other eight step canvases are hidden, so every
            ' load restarts at the first step.
            SetCanvas67.Visibility = Visibility.Hidden
            SetPanelCanvas3.Visibility = Visibility.Hidden
            SetPanelCanvas14.Visibility = Visibility.Hidden
            SetCanvas04.Visibility = Visibility.Hidden
            CanvasControl12.Visibility = Visibility.Hidden
            CanvasControl31.Visibility = Visibility.Hidden
            FinalStepCanvas.Visibility = Visibility.Hidden
            SetCanvas33.Visibility = Visibility.Hidden

            ' Items are filled before the tour is resolved and the booking dates are loaded.
            FillItemsFromArray()

            ' IntValueThree picks the source: 1 means the current-tour arrays and 2 the
            ' finished-tour arrays. Any other value skips both, leaving CategoryId,
            ' SelectedTourName and AverageRating as they were.
            Select Case DataFileImporter.IntValueThree
                Case 1
                    ' IntValueTwo is the record index used for every current-tour array in this
                    ' branch.
                    CategoryId = RecordStore.TourCategoryIds(DataFileImporter.IntValueTwo)
                    ' The current tour's name uses the same "name - year" form as the selection
                    ' handlers.
                    SelectedTourName = RecordStore.TourNames(DataFileImporter.IntValueTwo) & " - " & RecordStore.TourYears(DataFileImporter.IntValueTwo)
                    ' The average is the four ratings summed and divided by 4, and CInt rounds
                    ' half to even. For example, numeric ratings 1, 2, 3 and 4 sum to 10, and 10 /
                    ' 4 = 2.5 rounds to 2, while 3, 4, 4 and 4 give 3.75, which rounds to 4.
                    AverageRating = CInt((RecordStore.TourRatingA(DataFileImporter.IntValueTwo) + RecordStore.TourRatingB(DataFileImporter.IntValueTwo) + RecordStore.TourRatingD(DataFileImporter.IntValueTwo) + RecordStore.TourRatingC(DataFileImporter.IntValueTwo)) / 4)
                Case 2
                    ' Finished tours use their own category array, read at the same IntValueTwo
                    ' index.
                    CategoryId = RecordStore.FinishedCategoryIds(DataFileImporter.IntValueTwo)
                    ' Finished tours are named without a year, as in the selection handlers.
                    SelectedTourName = RecordStore.FinishedTourNames(DataFileImporter.IntValueTwo)
                    ' Same rounding as the current-tour case, on the finished rating arrays.
                    AverageRating = CInt((RecordStore.FinishedRatingA(DataFileImporter.IntValueTwo) + RecordStore.FinishedRatingB(DataFileImporter.IntValueTwo) + RecordStore.FinishedRatingD(DataFileImporter.IntValueTwo) + RecordStore.FinishedRatingC(DataFileImporter.IntValueTwo)) / 4)
            End Select

            ' Booking dates load last, after the category, name and rating fields are set.
            LoadBookingDates()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)
        Finally

            i = 0

        End Try

    End Sub


    '''=======================================================
    ''' Book or clear the first day of the week
    ''' <remarks></remarks>
    ''' 
    Private Sub ToggleBookingDay0(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook1.Click

        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Culture setup as in every other handler on this page.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim bDone As Boolean
        Dim i As Integer = 0
        Dim k As Integer = 0
        bDone = False

        ' Any failure while toggling is logged and swallowed.
        Try

            ' The button's text is the day's state: one decoded text means the day is free and can
            ' be booked, the other means it is booked and a click frees it. Each branch switches
            ' the text to the other one.
            If SetSelectButton2.Content Is StringDecoder.GetString(1203242100) Then

                ' Level caps the number of booked days. For example, with Level 5 and BookingCount
                ' 4, this click is accepted and the remaining label drops to 0. The next booking
                ' click on any day then shows the message instead.
                If BookingCount < Level Then

                    ' set the first free day in the array
                    For i = 0 To 19
                        ' A slot holding Date.MinValue is free. That is the default value of a
                        ' Date, and also the value that assigning Nothing stores when a day is
                        ' freed.
                        If (_selectedDates(i) = Date.MinValue) Then
                            ' The first day of the week is BaseDate itself, with no offset.
                            _selectedDates(i) = BaseDate
                            Exit For
                        End If
                    Next

                    'increment the local number of day
                    BookingCount = BookingCount + 1

                    ' write the remaining number
                    SetPriceLabel13.Content = Level - BookingCount

                    ' change the content of the button
                    SetSelectButton2.Content = StringDecoder.GetString(1203242000)

                Else
                    ' the maximum number of days is already booked
                    MsgBox("Book yet the maximum allow of Deadline")
                End If

            ElseIf SetSelectButton2.Content Is StringDecoder.GetString(1203242000) Then

                ' clear the matching day in the array
                For i = 0 To 19
                    ' Only the first slot equal to BaseDate is freed. Assigning Nothing to a Date
                    ' stores Date.MinValue, so that slot is found again by the free-slot search.
                    If (_selectedDates(i) = BaseDate) Then
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next

                ' The count goes down as the slot is freed, so the remaining label below shows one
                ' more day.
                BookingCount = BookingCount - 1

                ' write the remaining number
                SetPriceLabel13.Content = Level - BookingCount

                ' change the content of the button
                SetSelectButton2.Content = StringDecoder.GetString(1203242100)

            End If

        Catch ex As Exception
            ' Errors are logged and the button text keeps its old state if the failure came before
            ' the text was switched.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)
        Finally

            i = 0
            k = 0
            bDone = False

        End Try

    End Sub


    '''=======================================================
    ''' Book or clear the second day of the week
    ''' <remarks></remarks>
    ''' 
    Private Sub ToggleBookingDay1(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook2.Click

        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Culture setup for this toggle, as for the first day.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        ' This handler follows the same book-or-free pattern as the first day's, with
        ' SetSelectButton3 holding its state and an offset of one day.
        Try

            ' The decoded "free" text on SetSelectButton3 selects the booking branch.
            If SetSelectButton3.Content Is StringDecoder.GetString(1203242100) Then

                ' Same cap against Level as for the first day, shared through the one
                ' BookingCount.
                If BookingCount < Level Then

                    ' set the first free day in the array
                    For i = 0 To 19
                        ' The first empty slot, Date.MinValue, takes the new day, so the order of
                        ' dates in the array follows booking order, not weekday order.
                        If (_selectedDates(i) = Date.MinValue) Then
                            ' The second day is BaseDate plus one day. AddDays keeps BaseDate's
                            ' time of day, so stored and searched values match exactly.
                            _selectedDates(i) = BaseDate.AddDays(1)
                            Exit For
                        End If
                    Next

                    ' One more day is booked, and the count is shared by all five toggles.
                    BookingCount = BookingCount + 1

                    ' write the remaining number
                    SetPriceLabel13.Content = Level - BookingCount

                    ' change the content of the button
                    SetSelectButton3.Content = StringDecoder.GetString(1203242000)

                Else
                    ' The limit message appears when BookingCount has reached Level.
                    MsgBox("Book yet the maximum allow of Deadline")
                End If

            ElseIf SetSelectButton3.Content Is StringDecoder.GetString(1203242000) Then

                ' clear the matching day in the array
                For i = 0 To 19
                    ' The match is made against the current BaseDate plus one. The entry is found
                    ' only while BaseDate still holds the value it had when the day was booked.
                    If (_selectedDates(i) = BaseDate.AddDays(1)) Then
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next

                ' The count drops by one when the day is freed.
                BookingCount = BookingCount - 1

                ' write the remaining number
                SetPriceLabel13.Content = Level - BookingCount

                ' change the content of the button
                SetSelectButton3.Content = StringDecoder.GetString(1203242100)

            End If

        Catch ex As Exception
            ' Logged like the other toggles, with no message to the user.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)
        Finally

            i = 0

        End Try

    End Sub

    '''=======================================================
    ''' Book or clear the third day of the week
    ''' <remarks></remarks>
    ''' 
    Private Sub ToggleBookingDay2(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook3.Click

        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Culture setup for the third-day toggle.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        ' The third day uses SetSelectButton1 as its state holder and an offset of two days from
        ' BaseDate.
        Try

            ' The "free" decoded text on SetSelectButton1 leads to booking.
            If SetSelectButton1.Content Is StringDecoder.GetString(1203242100) Then

                ' The booking is refused when the shared count already equals Level.
                If BookingCount < Level Then

                    ' set the first free day in the array
                    For i = 0 To 19
                        ' The first free slot, Date.MinValue, receives the date.
                        If (_selectedDates(i) = Date.MinValue) Then
                            ' The third day is BaseDate plus two days.
                            _selectedDates(i) = BaseDate.AddDays(2)
                            Exit For
                        End If
                    Next

                    ' The shared count rises, and the remaining label is recomputed as Level minus
                    ' the count.
                    BookingCount = BookingCount + 1

                    ' write the remaining number
                    SetPriceLabel13.Content = Level - BookingCount

                    ' change the content of the button
                    SetSelectButton1.Content = StringDecoder.GetString(1203242000)

                Else
                    ' The limit is reached, so no slot or count changes.
                    MsgBox("Book yet the maximum allow of Deadline")
                End If

            ElseIf SetSelectButton1.Content Is StringDecoder.GetString(1203242000) Then

                ' clear the matching day in the array
                For i = 0 To 19
                    ' The slot holding BaseDate plus two is freed by writing Nothing, which is
                    ' Date.MinValue.
                    If (_selectedDates(i) = BaseDate.AddDays(2)) Then
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next

                ' The count goes back down by one for the freed day.
                BookingCount = BookingCount - 1

                ' write the remaining number
                SetPriceLabel13.Content = Level - BookingCount

                ' change the content of the button
                SetSelectButton1.Content = StringDecoder.GetString(1203242100)

            End If

        Catch ex As Exception
            ' Errors are logged with the page's common prefix.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)
        Finally

            i = 0

        End Try

    End Sub

    '''=======================================================
    ''' Book or clear the fourth day of the week
    ''' <remarks></remarks>
    ''' 
    Private Sub ToggleBookingDay3(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook4.Click

        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Culture setup for the fourth-day toggle.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        ' The fourth day uses SetSelectButton7 and an offset of three days.
        Try

            ' The "free" text on SetSelectButton7 means a click books the day.
            If SetSelectButton7.Content Is StringDecoder.GetString(1203242100) Then

                ' The shared cap is checked before any slot is used.
                If BookingCount < Level Then

                    ' set the first free day in the array
                    For i = 0 To 19
                        ' The search runs through slots 0 to 19, the 20 entries of _selectedDates.
                        If (_selectedDates(i) = Date.MinValue) Then
                            ' The fourth day is BaseDate plus three days.
                            _selectedDates(i) = BaseDate.AddDays(3)
                            Exit For
                        End If
                    Next

                    ' Booking raises the shared count used by all five day buttons.
                    BookingCount = BookingCount + 1

                    ' write the remaining number
                    SetPriceLabel13.Content = Level - BookingCount

                    ' change the content of the button
                    SetSelectButton7.Content = StringDecoder.GetString(1203242000)

                Else
                    ' At the cap, the message is shown and nothing else changes.
                    MsgBox("Book yet the maximum allow of Deadline")
                End If

            ElseIf SetSelectButton7.Content Is StringDecoder.GetString(1203242000) Then

                ' clear the matching day in the array
                For i = 0 To 19
                    ' Only the first slot equal to BaseDate plus three is cleared.
                    If (_selectedDates(i) = BaseDate.AddDays(3)) Then
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next

                ' Freeing lowers the count, giving one more remaining day on the label.
                BookingCount = BookingCount - 1

                ' write the remaining number
                SetPriceLabel13.Content = Level - BookingCount

                ' change the content of the button
                SetSelectButton7.Content = StringDecoder.GetString(1203242100)

            End If

        Catch ex As Exception
            ' Errors are logged as in the other toggles.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)
        Finally

            i = 0

        End Try

    End Sub

    '''=======================================================
    ''' Book or clear the fifth day of the week
    ''' <remarks></remarks>
    ''' 
    Private Sub ToggleBookingDay4(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bTourBook5.Click

        'essential the 2 following lines need to be in those of the page otherwise caculture of datagrid display rubbish
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Culture setup for the fifth-day toggle, the last day button on this page.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        ' The fifth day uses SetSelectButton8 and an offset of four days, so the five toggles
        ' cover BaseDate through BaseDate plus four.
        Try

            ' The "free" text on SetSelectButton8 selects booking.
            If SetSelectButton8.Content Is StringDecoder.GetString(1203242100) Then

                ' Same Level cap as the other four days.
                If BookingCount < Level Then

                    ' set the first free day in the array
                    For i = 0 To 19
                        ' A Date.MinValue slot is treated as empty.
                        If (_selectedDates(i) = Date.MinValue) Then
                            ' The fifth day is BaseDate plus four days.
                            _selectedDates(i) = BaseDate.AddDays(4)
                            Exit For
                        End If
                    Next

                    ' The shared count goes up with this booking.
                    BookingCount = BookingCount + 1

                    ' write the remaining number
                    SetPriceLabel13.Content = Level - BookingCount

                    ' change the content of the button
                    SetSelectButton8.Content = StringDecoder.GetString(1203242000)

                Else
                    ' The cap is reached, so only the message is shown.
                    MsgBox("Book yet the maximum allow of Deadline")
                End If

            ElseIf SetSelectButton8.Content Is StringDecoder.GetString(1203242000) Then

                ' clear the matching day in the array
                For i = 0 To 19
                    ' The freed entry is the first one equal to BaseDate plus four.
                    If (_selectedDates(i) = BaseDate.AddDays(4)) Then
                        _selectedDates(i) = Nothing
                        Exit For
                    End If
                Next

                ' The count drops back when this day is freed.
                BookingCount = BookingCount - 1

                ' write the remaining number
                SetPriceLabel13.Content = Level - BookingCount

                ' change the content of the button
                SetSelectButton8.Content = StringDecoder.GetString(1203242100)

            End If

        Catch ex As Exception
            ' Errors are logged and swallowed, like every handler in this class.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " - " & ex.ToString)
        Finally

            i = 0

        End Try

    End Sub

End Class
