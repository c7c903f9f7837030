' A WPF screen that, once loaded, shows a flag for the active country, last year's top ten, a
' betting panel of five favourites with randomly picked odds, and a list of past show years whose
' details appear when one is selected. Most methods set the thread culture to en-GB and then read
' the shared ItemCatalog and RecordStore tables; each catches any exception and logs it through
' ScoreHelpers.WriteErrorLog. The favourites ranking is built from the same two ItemCatalog
' sources in Hub_Historical_Info and rebuilt in both bet handlers, which match the chosen country
' to its rank to find the odds label and payout multiplier. Place_Bet stores a single bet in
' ItemCatalog, and a non-empty ItemCatalog.LastMessage hides the betting controls from then on.
' Selecting a past year looks its winner up among people and then groups, and the View button
' raises a request only when that lookup succeeded.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

''' <summary>
''' Only last year's results live in fields; all other working data is in locals or in the shared
''' ItemCatalog, RecordStore and DataFileImporter tables.
''' </summary>
Public NotInheritable Class User_Shows_Eurovision
    ''' <summary>
    ''' Parallel with LastYearCountries: slot k holds the score of the country in slot k, and
    ''' Array.Sort in Last_Years_Top_10 keeps each pair together. Both have 47 slots, indexes 0 to
    ''' 46, the same range read from ItemCatalog.ItemNames.
    ''' </summary>
    Private LastYearScores() As Integer = New Integer(46) {}
    ''' <summary>
    ''' Unfilled slots stay Nothing, which VB string comparison treats as equal to String.Empty, so
    ''' the fill loop sees them as free. The array is never cleared, so a second call adds new
    ''' entries after those kept from the first.
    ''' </summary>
    Private LastYearCountries() As String = New String(46) {}
    '#################################################################################################################################################

    Private Sub Populate_Show_Information()
        ' Lists each positive value in ItemCatalog.Codes as a selectable show year; zero and
        ' negative values are left out.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
        Dim i As Integer = 0
        Try
            ' Clearing the list drops any selection, and User_Picks_Change ignores a SelectedIndex
            ' of -1. The history labels are blanked as well, so the View button raises nothing
            ' until a year is picked again.
            lShowYears.Items.Clear()
            HistoryCountryLabel.Content = String.Empty
            lblHistory_City.Content = String.Empty
            HistoryWinnerLabel.Content = String.Empty
            HistoryRepresentingLabel.Content = String.Empty
            HistoryStillAroundLabel.Content = String.Empty
            ' Scans from index 250 down to 0, so the list runs in reverse table order; for
            ' example, if only Codes(3) = 12 and Codes(7) = 40 are positive, the list reads 40
            ' then 12.
            For i = 250 To 0 Step -1
                If ItemCatalog.Codes(i) > 0 Then
                    lShowYears.Items.Add(ItemCatalog.Codes(i))
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("User_Shows_Eurovision.vb # Populate_Show_Information" & ex.Message & " - Info: " & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
    '#################################################################################################################################################

    Private Sub loadFlagIcon()
        ' Finds ItemCatalog.ActiveKey in RecordStore.CountryNames by converting both to proper
        ' case, so 'FRANCE' and 'france' both become 'France' and match; finder then indexes the
        ' parallel CountryFlagFiles table.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
        Dim finder As Integer = 0
        Dim image As BitmapImage = New BitmapImage
        Try
            finder = 0
            ' Scans indexes 0 to 200 and leaves finder at the first match; a GoTo out of the loop
            ' keeps that index for the flag lookup.
            For finder = 0 To 200 Step 1
                If StrConv(RecordStore.CountryNames(finder), vbProperCase) = StrConv(ItemCatalog.ActiveKey, vbProperCase) Then
                    GoTo FinishLoad
                End If
            Next finder
            ' Reached only when the loop ends without a match, so no flag is loaded and only the
            ' label at ErrorExit is set.
            GoTo ErrorExit
FinishLoad:
            ' A blank key would equal a blank name slot in the search above, so this check keeps
            ' such a match from loading a flag file.
            If ItemCatalog.ActiveKey = Nothing Then GoTo ErrorExit
            ' BitmapImage needs UriSource set between BeginInit and EndInit; EndInit starts
            ' loading from that source.
            image.BeginInit()
            ' The path starts at the application base directory, so flag files must sit under
            ' Resources/Images_Flags beside the executable; the file name comes from
            ' CountryFlagFiles at the matched index.
            image.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & "Resources/Images_Flags/" & RecordStore.CountryFlagFiles(finder), UriKind.Absolute)
            image.EndInit()
            IresultsCountry.Stretch = Stretch.Fill
            IresultsCountry.Source = image
            IresultsCountry.ToolTip = ItemCatalog.ActiveKey
ErrorExit:
            ' The match and no-match paths both end here, so NextCityLabel gets
            ' ItemCatalog.ActiveValue whether or not a flag was shown; an exception above skips
            ' it.
            NextCityLabel.Content = ItemCatalog.ActiveValue
        Catch er As Exception
            ScoreHelpers.WriteErrorLog("User_Shows_Eurovision.vb # loadFlagIcon" & er.Message & " - Info: " & er.ToString)
        Finally
            finder = 0
            image = Nothing
        End Try
    End Sub
    '#################################################################################################################################################

    Private Sub Hub_Historical_Info()
        ' en-GB matters here because CDate below parses 'Jan 1 ' and 'May 5 ' plus the year as
        ' text, and the bet handlers convert the stake text to Decimal under the same culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
        Dim finder As Integer = 0
        Dim hubIndex As Integer = 0
        Dim parsint As Integer = 0
        ' Array.Sort below orders the scores with this comparer and carries the names along;
        ' whatever order it produces decides which five names become the favourites.
        Dim comparer As IComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim item As Integer = 0
        Dim splitter() As String = Nothing
        ' Slots left unfilled keep score 0 and name Nothing, and still take part in the sort.
        Dim HubArray(46) As Integer
        Dim HubCountryArray(46) As String
        Dim entryText As String
        Try
            lblFaves_Country1.Content = String.Empty
            FavesCountry2Label.Content = String.Empty
            FavesCountry3Label.Content = String.Empty
            FavesCountry4Label.Content = String.Empty
            FavesCountry5Label.Content = String.Empty
            FavesOdds1Label.Content = String.Empty
            FavesOdds2Label.Content = String.Empty
            FavesOdds3Label.Content = String.Empty
            FavesOdds4Label.Content = String.Empty
            FavesOdds5Label.Content = String.Empty
            cboTop5Bet.Items.Clear()
            BetOddsLabel.Content = String.Empty
            PotentialWinLabel.Content = String.Empty
            ' Betting starts disabled with placeholder text. It is enabled only inside the date
            ' window below, where the stake box shows its value again.
            cboTop5Bet.IsEnabled = False
            iBetAmount.Text = ("Event Not Available For Betting")
            ' Betting is open from midnight on 1 January to midnight on 5 May of
            ' RecordStore.Now2's year; since the upper date has no time part, any moment after
            ' midnight on 5 May is already outside the window.
            If RecordStore.Now2 >= CDate("Jan 1 " & RecordStore.Now2.Year) And RecordStore.Now2 <= CDate("May 5 " & RecordStore.Now2.Year) Then
                cboTop5Bet.IsEnabled = True
                ' The stake value replaces the unavailable text; the bet handlers read this Text,
                ' not Value, when working out the payout.
                iBetAmount.Text = iBetAmount.Value.ToString()
                ' Builds one packed list from two sources: first ItemCatalog.SlotNames, taking
                ' field 8 of each '^'-split entry as the name, then ItemCatalog.Descriptions,
                ' taking field 12. An entry with too few fields throws and is logged, leaving the
                ' rest of the panel unset.
                For finder = 0 To 46
                    If ItemCatalog.SlotNames(finder) <> String.Empty Then
                        For hubIndex = 0 To 46
                            ' Takes the first free slot, so entries are packed in source order
                            ' from slot 0; once all 47 slots are taken, further entries are
                            ' dropped.
                            If HubCountryArray(hubIndex) = String.Empty Then
                                entryText = ItemCatalog.SlotNames(finder)
                                splitter = entryText.Split("^")
                                HubCountryArray(hubIndex) = splitter(8)
                                ' The score is the floor of the mean of three ItemCatalog values
                                ' at the same index; for example, Offsets 70, Lengths 80 and
                                ' Priorities 91 give 241 / 3 = 80.33, stored as 80.
                                HubArray(hubIndex) = Math.Floor((ItemCatalog.Offsets(finder) + ItemCatalog.Lengths(finder) + ItemCatalog.Priorities(finder)) / 3)
                                splitter = Nothing
                                Exit For
                            End If
                        Next hubIndex
                    End If
                Next finder
                ' Descriptions entries fill the slots after the SlotNames entries, sharing the
                ' same 47 slots, and score from Offsets, Lengths and Priorities at the
                ' Descriptions index.
                For finder = 0 To 46
                    If ItemCatalog.Descriptions(finder) <> String.Empty Then
                        For hubIndex = 0 To 46
                            If HubCountryArray(hubIndex) = String.Empty Then
                                entryText = ItemCatalog.Descriptions(finder)
                                splitter = entryText.Split("^")
                                HubCountryArray(hubIndex) = splitter(12)
                                HubArray(hubIndex) = Math.Floor((ItemCatalog.Offsets(finder) + ItemCatalog.Lengths(finder) + ItemCatalog.Priorities(finder)) / 3)
                                splitter = Nothing
                                Exit For
                            End If
                        Next hubIndex
                    End If
                Next finder
                ' After sorting, slots 0 to 4 supply the five favourites. Both bet handlers
                ' rebuild this list in exactly the same way and rely on it matching, so any change
                ' to the ranking must be made in all three places.
                Array.Sort(HubArray, HubCountryArray, comparer)
                lblFaves_Country1.Content = HubCountryArray(0)
                FavesCountry2Label.Content = HubCountryArray(1)
                FavesCountry3Label.Content = HubCountryArray(2)
                FavesCountry4Label.Content = HubCountryArray(3)
                FavesCountry5Label.Content = HubCountryArray(4)
                ' Each rank gets one of three fixed odds strings chosen by
                ' ScoreHelpers.RandomBetween(1, 3); a value outside 1 to 3 leaves that label
                ' empty. The bet handlers map these exact strings to multipliers, so a new odds
                ' string needs a matching Case in both.
                item = ScoreHelpers.RandomBetween(1, 3)
                Select Case item
                    Case 1
                        FavesOdds1Label.Content = "4/6"
                    Case 2
                        FavesOdds1Label.Content = "1/3"
                    Case 3
                        FavesOdds1Label.Content = "15/1"
                End Select
                item = ScoreHelpers.RandomBetween(1, 3)
                Select Case item
                    Case 1
                        FavesOdds2Label.Content = "10/1"
                    Case 2
                        FavesOdds2Label.Content = "3/1"
                    Case 3
                        FavesOdds2Label.Content = "22/1"
                End Select
                item = ScoreHelpers.RandomBetween(1, 3)
                Select Case item
                    Case 1
                        FavesOdds3Label.Content = "29/1"
                    Case 2
                        FavesOdds3Label.Content = "33/1"
                    Case 3
                        FavesOdds3Label.Content = "40/1"
                End Select
                item = ScoreHelpers.RandomBetween(1, 3)
                Select Case item
                    Case 1
                        FavesOdds4Label.Content = "150/1"
                    Case 2
                        FavesOdds4Label.Content = "200/1"
                    Case 3
                        FavesOdds4Label.Content = "500/1"
                End Select
                item = ScoreHelpers.RandomBetween(1, 3)
                Select Case item
                    Case 1
                        FavesOdds5Label.Content = "1000/1"
                    Case 2
                        FavesOdds5Label.Content = "2000/1"
                    Case 3
                        FavesOdds5Label.Content = "5000/1"
                End Select
                ' The combo lists the same five names in rank order, so a selected name can be
                ' matched back to its rank and odds label.
                cboTop5Bet.Items.Add(lblFaves_Country1.Content)
                cboTop5Bet.Items.Add(FavesCountry2Label.Content)
                cboTop5Bet.Items.Add(FavesCountry3Label.Content)
                cboTop5Bet.Items.Add(FavesCountry4Label.Content)
                cboTop5Bet.Items.Add(FavesCountry5Label.Content)
                txtFaves_Unavailable.Visibility = Visibility.Hidden
                ' A non-empty LastMessage means Place_Bet has already stored a bet, so the
                ' controls are hidden and the method returns. Exit Sub still runs the Finally
                ' block, and Load_Images still goes on to Populate_Show_Information.
                If ItemCatalog.LastMessage <> String.Empty Then
                    CantBetTextBlock.Visibility = Visibility.Visible
                    CantBetTextBlock.Text = "You Already Place A Bet On This Event." & vbNewLine & "You Can Only Bet On One Event Per Show."
                    cboTop5Bet.Visibility = Visibility.Hidden
                    OddsTextLabel.Visibility = Visibility.Hidden
                    BetOddsLabel.Visibility = Visibility.Hidden
                    AmountTextLabel.Visibility = Visibility.Hidden
                    iBetAmount.Visibility = Visibility.Hidden
                    PotentialTextLabel.Visibility = Visibility.Hidden
                    PotentialWinLabel.Visibility = Visibility.Hidden
                    bPlaceBet.Visibility = Visibility.Hidden
                    Exit Sub
                Else
                    CantBetTextBlock.Visibility = Visibility.Hidden
                    CantBetTextBlock.Text = String.Empty
                    cboTop5Bet.Visibility = Visibility.Visible
                    OddsTextLabel.Visibility = Visibility.Visible
                    BetOddsLabel.Visibility = Visibility.Visible
                    AmountTextLabel.Visibility = Visibility.Visible
                    iBetAmount.Visibility = Visibility.Visible
                    PotentialTextLabel.Visibility = Visibility.Visible
                    PotentialWinLabel.Visibility = Visibility.Visible
                    bPlaceBet.Visibility = Visibility.Visible
                End If
            Else
                ' Outside the window the favourites and bet controls are hidden and the combo
                ' stays empty and disabled, so the bet handlers have nothing to price.
                lblFaves_Country1.Visibility = Visibility.Hidden
                FavesCountry2Label.Visibility = Visibility.Hidden
                FavesCountry3Label.Visibility = Visibility.Hidden
                FavesCountry4Label.Visibility = Visibility.Hidden
                FavesCountry5Label.Visibility = Visibility.Hidden
                FavesOdds1Label.Visibility = Visibility.Hidden
                FavesOdds2Label.Visibility = Visibility.Hidden
                FavesOdds3Label.Visibility = Visibility.Hidden
                FavesOdds4Label.Visibility = Visibility.Hidden
                FavesOdds5Label.Visibility = Visibility.Hidden
                txtFaves_Unavailable.Visibility = Visibility.Visible
                CantBetTextBlock.Visibility = Visibility.Visible
                CantBetTextBlock.Text = "Betting Not Available When Event Is Off Air"
                cboTop5Bet.Visibility = Visibility.Hidden
                OddsTextLabel.Visibility = Visibility.Hidden
                BetOddsLabel.Visibility = Visibility.Hidden
                AmountTextLabel.Visibility = Visibility.Hidden
                iBetAmount.Visibility = Visibility.Hidden
                PotentialTextLabel.Visibility = Visibility.Hidden
                PotentialWinLabel.Visibility = Visibility.Hidden
                bPlaceBet.Visibility = Visibility.Hidden
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("User_Shows_Eurovision.vb # Hub_Historical_Info" & ex.Message & " - Info: " & ex.ToString)
        Finally
            finder = 0
            hubIndex = 0
            parsint = 0
            comparer = Nothing
            HubCountryArray = Nothing
            HubArray = Nothing
            splitter = Nothing
        End Try
    End Sub
    '#################################################################################################################################################

    Private Sub Last_Years_Top_10()
        ' Copies each non-empty ItemCatalog.ItemNames entry, with its ItemLevels value, into the
        ' first free slot of the field arrays, sorts the pairs with the shared comparer and shows
        ' slots 0 to 9.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
        Dim i As Integer = 0
        Dim s As Integer = 0
        Dim comparer As IComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Try
            For i = 0 To 46
                If ItemCatalog.ItemNames(i) <> String.Empty Then
                    For s = 0 To 46
                        ' Free slots are those still Nothing or empty; because the fields are
                        ' never reset, entries from an earlier call keep their slots and new ones
                        ' follow them.
                        If LastYearCountries(s) = String.Empty Then
                            LastYearCountries(s) = ItemCatalog.ItemNames(i)
                            LastYearScores(s) = ItemCatalog.ItemLevels(i)
                            Exit For
                        End If
                    Next s
                End If
            Next i
            ' Sorting keys and names together keeps each score with its country; slots never
            ' filled hold score 0 and no name, and are sorted like any other value.
            Array.Sort(LastYearScores, LastYearCountries, comparer)
            ' With fewer than ten entries, the remaining labels show whichever empty slots the
            ' sort placed there, as a blank name with score 0.
            lblTop10_Country1.Content = LastYearCountries(0)
            Top10Score1Label.Content = LastYearScores(0)
            Top10Country2Label.Content = LastYearCountries(1)
            Top10Score2Label.Content = LastYearScores(1)
            Top10Country3Label.Content = LastYearCountries(2)
            Top10Score3Label.Content = LastYearScores(2)
            Top10Country4Label.Content = LastYearCountries(3)
            lblTop10_Score4.Content = LastYearScores(3)
            Top10Country5Label.Content = LastYearCountries(4)
            Top10Score5Label.Content = LastYearScores(4)
            lblTop10_Country6.Content = LastYearCountries(5)
            lblTop10_Score6.Content = LastYearScores(5)
            Top10Country7Label.Content = LastYearCountries(6)
            Top10Score7Label.Content = LastYearScores(6)
            lblTop10_Country8.Content = LastYearCountries(7)
            lblTop10_Score8.Content = LastYearScores(7)
            Top10Country9Label.Content = LastYearCountries(8)
            lblTop10_Score9.Content = LastYearScores(8)
            Top10Country10Label.Content = LastYearCountries(9)
            Top10Score10Label.Content = LastYearScores(9)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("User_Shows_Eurovision.vb # Last_Years_Top_10" & ex.Message & " - Info: " & ex.ToString)
        Finally
            i = 0
            s = 0
            comparer = Nothing
        End Try
    End Sub
    '#################################################################################################################################################
    Private Sub Load_Images(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The order matters: Populate_Show_Information runs last and clears the year list, so the
        ' screen opens with no year selected, and an early return from Hub_Historical_Info for an
        ' existing bet does not stop it.
        loadFlagIcon()
        Last_Years_Top_10()
        Hub_Historical_Info()
        Populate_Show_Information()
    End Sub
    '=================================================================================================
    Private Sub ShowYear_changed(sender As Object, e As SelectionChangedEventArgs) Handles cboTop5Bet.SelectionChanged
        ' Shows the odds and potential payout when a favourite is picked. The ranking built by
        ' Hub_Historical_Info lives only in that method's locals, so this handler rebuilds the
        ' same 47-slot list from ItemCatalog and sorts it the same way.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
        Dim i As Integer = 0
        Dim hubIndex As Integer
        Dim comparer As IComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim splitter() As String = Nothing
        Dim HubArray(46) As Integer
        Dim HubCountryArray(46) As String
        Dim entryText As String
        Dim DesignatedArray(4) As String
        Dim payoutMultiplier As Decimal = Nothing
        Dim Potential As Decimal = Nothing
        Try
            ' Selection changes raised while the control is not loaded are ignored.
            If Me.IsLoaded Then
                For i = 0 To 46
                    If ItemCatalog.SlotNames(i) <> String.Empty Then
                        For hubIndex = 0 To 46
                            If HubCountryArray(hubIndex) = String.Empty Then
                                entryText = ItemCatalog.SlotNames(i)
                                splitter = entryText.Split("^")
                                HubCountryArray(hubIndex) = splitter(8)
                                HubArray(hubIndex) = Math.Floor((ItemCatalog.Offsets(i) + ItemCatalog.Lengths(i) + ItemCatalog.Priorities(i)) / 3)
                                splitter = Nothing
                                Exit For
                            End If
                        Next hubIndex
                    End If
                Next i
                For i = 0 To 46
                    If ItemCatalog.Descriptions(i) <> String.Empty Then
                        For hubIndex = 0 To 46
                            If HubCountryArray(hubIndex) = String.Empty Then
                                entryText = ItemCatalog.Descriptions(i)
                                splitter = entryText.Split("^")
                                HubCountryArray(hubIndex) = splitter(12)
                                HubArray(hubIndex) = Math.Floor((ItemCatalog.Offsets(i) + ItemCatalog.Lengths(i) + ItemCatalog.Priorities(i)) / 3)
                                splitter = Nothing
                                Exit For
                            End If
                        Next hubIndex
                    End If
                Next i
                Array.Sort(HubArray, HubCountryArray, comparer)
                ' The odds strings are read back from the five labels in rank order, so
                ' DesignatedArray(k) holds the odds shown for rank k.
                DesignatedArray(0) = FavesOdds1Label.Content
                DesignatedArray(1) = FavesOdds2Label.Content
                DesignatedArray(2) = FavesOdds3Label.Content
                DesignatedArray(3) = FavesOdds4Label.Content
                DesignatedArray(4) = FavesOdds5Label.Content
                ' Only the first five ranks are searched, and the first whose name equals the
                ' selected item supplies the odds.
                For i = 0 To 4
                    If HubCountryArray(i) = CStr(cboTop5Bet.SelectedItem) Then
                        BetOddsLabel.Content = DesignatedArray(i)
                        ' Each odds string maps to a fixed multiplier applied to the stake; a
                        ' string with no Case, such as an empty label, leaves the multiplier at 0
                        ' and the payout at 0.
                        Select Case DesignatedArray(i)
                            Case "4/6"
                                payoutMultiplier = 0.5D
                            Case "1/3"
                                payoutMultiplier = 0.545454545454545D
                            Case "15/1"
                                payoutMultiplier = 1.5D
                            Case "10/1"
                                payoutMultiplier = 1.5D
                            Case "3/1"
                                payoutMultiplier = 1.2D
                            Case "22/1"
                                payoutMultiplier = 1.25D
                            Case "29/1"
                                payoutMultiplier = 2D
                            Case "33/1"
                                payoutMultiplier = 2D
                            Case "40/1"
                                payoutMultiplier = 2.4D
                            Case "150/1"
                                payoutMultiplier = 4D
                            Case "200/1"
                                payoutMultiplier = 4D
                            Case "500/1"
                                payoutMultiplier = 3.33333333333333D
                            Case "1000/1"
                                payoutMultiplier = 10D
                            Case "2000/1"
                                payoutMultiplier = 11D
                            Case "5000/1"
                                payoutMultiplier = 8.33333333333334D
                        End Select
                        ' For example, stake text '100' at '3/1' gives 100 × 1.2 = 120.
                        ' Convert.ToInt64 rounds a Decimal to the nearest whole number, taking the
                        ' even one on a tie, so stake 7 at '4/6' gives 3.5 and shows 4. A stake
                        ' text that cannot convert throws and is logged.
                        Potential = CType(iBetAmount.Text, Decimal) * payoutMultiplier
                        PotentialWinLabel.Content = ScoreHelpers.FormatNumber(Convert.ToInt64(Potential))
                        Exit For
                    End If
                Next i
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("User_Shows_Eurovision.vb # ShowYear_changed" & ex.Message & " - Info: " & ex.ToString)
        Finally
            i = 0
            payoutMultiplier = Nothing
            Potential = Nothing
            HubCountryArray = Nothing
            HubArray = Nothing
            DesignatedArray = Nothing
            comparer = Nothing
            splitter = Nothing
        End Try
    End Sub
    '=================================================================================================
    Private Sub BetAmount_changed(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object)) Handles iBetAmount.ValueChanged
        ' Recomputes the odds and payout whenever the stake changes, by the same steps as the
        ' combo handler; the two bodies must stay identical so the payout shown does not depend on
        ' which control changed last.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
        Dim i As Integer = 0
        Dim hubIndex As Integer
        Dim comparer As IComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim splitter() As String = Nothing
        Dim HubArray(46) As Integer
        Dim HubCountryArray(46) As String
        Dim entryText As String
        Dim DesignatedArray(4) As String
        Dim payoutMultiplier As Decimal = Nothing
        Dim Potential As Decimal = Nothing
        Try
            ' Stake changes raised while the control is not loaded leave the odds and payout
            ' labels as they were.
            If Me.IsLoaded Then
                For i = 0 To 46
                    If ItemCatalog.SlotNames(i) <> String.Empty Then
                        For hubIndex = 0 To 46
                            If HubCountryArray(hubIndex) = String.Empty Then
                                entryText = ItemCatalog.SlotNames(i)
                                splitter = entryText.Split("^")
                                HubCountryArray(hubIndex) = splitter(8)
                                HubArray(hubIndex) = Math.Floor((ItemCatalog.Offsets(i) + ItemCatalog.Lengths(i) + ItemCatalog.Priorities(i)) / 3)
                                splitter = Nothing
                                Exit For
                            End If
                        Next hubIndex
                    End If
                Next i
                For i = 0 To 46
                    If ItemCatalog.Descriptions(i) <> String.Empty Then
                        For hubIndex = 0 To 46
                            If HubCountryArray(hubIndex) = String.Empty Then
                                entryText = ItemCatalog.Descriptions(i)
                                splitter = entryText.Split("^")
                                HubCountryArray(hubIndex) = splitter(12)
                                HubArray(hubIndex) = Math.Floor((ItemCatalog.Offsets(i) + ItemCatalog.Lengths(i) + ItemCatalog.Priorities(i)) / 3)
                                splitter = Nothing
                                Exit For
                            End If
                        Next hubIndex
                    End If
                Next i
                Array.Sort(HubArray, HubCountryArray, comparer)
                DesignatedArray(0) = FavesOdds1Label.Content
                DesignatedArray(1) = FavesOdds2Label.Content
                DesignatedArray(2) = FavesOdds3Label.Content
                DesignatedArray(3) = FavesOdds4Label.Content
                DesignatedArray(4) = FavesOdds5Label.Content
                For i = 0 To 4
                    If HubCountryArray(i) = CStr(cboTop5Bet.SelectedItem) Then
                        BetOddsLabel.Content = DesignatedArray(i)
                        Select Case DesignatedArray(i)
                            Case "4/6"
                                payoutMultiplier = 0.5D
                            Case "1/3"
                                payoutMultiplier = 0.545454545454545D
                            Case "15/1"
                                payoutMultiplier = 1.5D
                            Case "10/1"
                                payoutMultiplier = 1.5D
                            Case "3/1"
                                payoutMultiplier = 1.2D
                            Case "22/1"
                                payoutMultiplier = 1.25D
                            Case "29/1"
                                payoutMultiplier = 2D
                            Case "33/1"
                                payoutMultiplier = 2D
                            Case "40/1"
                                payoutMultiplier = 2.4D
                            Case "150/1"
                                payoutMultiplier = 4D
                            Case "200/1"
                                payoutMultiplier = 4D
                            Case "500/1"
                                payoutMultiplier = 3.33333333333333D
                            Case "1000/1"
                                payoutMultiplier = 10D
                            Case "2000/1"
                                payoutMultiplier = 11D
                            Case "5000/1"
                                payoutMultiplier = 8.33333333333334D
                        End Select
                        ' For example, a stake of 50 at '10/1' gives 50 × 1.5 = 75, shown through
                        ' ScoreHelpers.FormatNumber.
                        Potential = CType(iBetAmount.Text, Decimal) * payoutMultiplier
                        PotentialWinLabel.Content = ScoreHelpers.FormatNumber(Convert.ToInt64(Potential))
                        Exit For
                    End If
                Next i
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("User_Shows_Eurovision.vb # BetAmount_changed" & ex.Message & " - Info: " & ex.ToString)
        Finally
            i = 0
            payoutMultiplier = Nothing
            Potential = Nothing
            HubCountryArray = Nothing
            HubArray = Nothing
            DesignatedArray = Nothing
            comparer = Nothing
            splitter = Nothing
        End Try
    End Sub
    '=================================================================================================
    Private Sub Place_Bet(sender As Object, e As RoutedEventArgs) Handles bPlaceBet.Click
        ' Stores one bet in ItemCatalog: the selected country in LastMessage, the odds string in
        ' LastStatus and the stake in ElapsedTicks. A non-empty LastMessage then blocks a second
        ' bet here and makes Hub_Historical_Info hide the panel on later loads.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
        Dim i As Integer = 0
        Try
            If Me.IsLoaded And ItemCatalog.LastMessage = String.Empty Then
                ' Needs a selected favourite, a priced odds label and a positive stake. And does
                ' not short-circuit, so CLng runs on the stake text even with nothing selected;
                ' CLng rounds to the nearest even whole number on a tie, so 2.5 is checked and
                ' stored as 2.
                If Not cboTop5Bet.SelectedIndex = -1 And Not CStr(BetOddsLabel.Content) = String.Empty And CLng(iBetAmount.Text) > 0 Then
                    ItemCatalog.LastMessage = cboTop5Bet.SelectedItem
                    ItemCatalog.LastStatus = BetOddsLabel.Content
                    ItemCatalog.ElapsedTicks = CLng(iBetAmount.Text)
                    MsgBox("Bet Placed")
                    ' Hides the same controls Hub_Historical_Info hides for an existing bet, so
                    ' the screen matches what a reload would show.
                    CantBetTextBlock.Visibility = Visibility.Visible
                    CantBetTextBlock.Text = "You Already Place A Bet On This Event." & vbNewLine & "You Can Only Bet On One Event Per Show."
                    cboTop5Bet.Visibility = Visibility.Hidden
                    OddsTextLabel.Visibility = Visibility.Hidden
                    BetOddsLabel.Visibility = Visibility.Hidden
                    AmountTextLabel.Visibility = Visibility.Hidden
                    iBetAmount.Visibility = Visibility.Hidden
                    PotentialTextLabel.Visibility = Visibility.Hidden
                    PotentialWinLabel.Visibility = Visibility.Hidden
                    bPlaceBet.Visibility = Visibility.Hidden
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("User_Shows_Eurovision.vb # Place_Bet" & ex.Message & " - Info: " & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
    ''' <summary>
    ''' Shows details for the chosen show year and checks whether its winner is still listed as a
    ''' person or a group, leaving any match in DataFileImporter for the View button.
    ''' </summary>
    Private Sub User_Picks_Change(sender As Object, e As SelectionChangedEventArgs) Handles lShowYears.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
        Dim s As Integer = 0
        Dim z As Integer = 0
        Dim splitter() As String = Nothing
        Dim res As Boolean = Nothing
        Try
            If Me.IsLoaded And lShowYears.SelectedIndex <> -1 Then
                HistoryCountryLabel.Content = String.Empty
                lblHistory_City.Content = String.Empty
                HistoryWinnerLabel.Content = String.Empty
                HistoryRepresentingLabel.Content = String.Empty
                HistoryStillAroundLabel.Content = String.Empty
                For z = 0 To 250
                    ' The selected item is converted to text and then to Integer, and compared
                    ' with each code from index 0 upward; the first index with that code supplies
                    ' every history field, so duplicate codes show only the lowest index.
                    If ItemCatalog.Codes(z) = CInt(CStr(lShowYears.SelectedItem)) Then
                        HistoryCountryLabel.Content = ItemCatalog.Phrases(z)
                        lblHistory_City.Content = ItemCatalog.Alternates(z)
                        Dim temp As String = ItemCatalog.Aliases(z)
                        ' Split always returns at least one field, so splitter(0) exists for any
                        ' non-Nothing entry; a Nothing Aliases entry throws and is logged, leaving
                        ' only the country and city labels set.
                        splitter = temp.Split("^")
                        ' The winner name is the first "^" field of the Aliases record: a solo
                        ' winner is stored there as first name, " - ", last name.
                        HistoryWinnerLabel.Content = splitter(0)
                        HistoryRepresentingLabel.Content = ItemCatalog.Samples(z)
                        res = False
                        'Function for still being active
                        For s = 0 To RecordStore.PersonCount
                            ' People are searched first, over indexes 0 to PersonCount inclusive.
                            ' A person matches when a non-empty first name, ' - ' and the last
                            ' name together equal the winner text exactly, e.g. first 'A' and last
                            ' 'B' match 'A - B'.
                            If Not RecordStore.PersonFirstNames(s) = String.Empty And RecordStore.PersonFirstNames(s) & " - " & RecordStore.PersonLastNames(s) = splitter(0) Then
                                HistoryStillAroundLabel.Content = "Yes, Still Around!"
                                res = True
                                ' Records where the match was found: IntValueTwo is the index,
                                ' IntValueThree is 1 for a person and 2 for a group, and
                                ' TextValueThree is the name, with first and last joined by '^'
                                ' for a person. Only a match writes these values.
                                DataFileImporter.IntValueTwo = s
                                DataFileImporter.IntValueThree = 1
                                DataFileImporter.TextValueThree = RecordStore.PersonFirstNames(s) & "^" & RecordStore.PersonLastNames(s)
                                Exit For
                            End If
                        Next s
                        ' Groups are checked only when no person matched, comparing the whole
                        ' winner text with each non-empty group name over indexes 0 to GroupCount.
                        If res = False Then
                            For s = 0 To RecordStore.GroupCount
                                If Not RecordStore.GroupNames(s) = String.Empty And RecordStore.GroupNames(s) = splitter(0) Then
                                    HistoryStillAroundLabel.Content = "Yes, Still Around!"
                                    res = True
                                    DataFileImporter.IntValueTwo = s
                                    DataFileImporter.IntValueThree = 2
                                    DataFileImporter.TextValueThree = RecordStore.GroupNames(s)
                                    Exit For
                                End If
                            Next s
                        End If
                        ' When neither table holds the winner, the label gets the retired text,
                        ' which also keeps the View button from raising a request.
                        If res = False Then
                            HistoryStillAroundLabel.Content = "No, Has Retired!"
                        End If
                        splitter = Nothing
                        Exit For
                    End If
                Next z
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("User_Shows_Eurovision.vb # User_Picks_Change" & ex.Message & " - Info: " & ex.ToString)
        Finally
            z = 0
            s = 0
            splitter = Nothing
            res = Nothing
        End Try
    End Sub
    '=================================================================================================
    Private Sub Country_Other_Scores(sender As Object, e As RoutedEventArgs) Handles ViewButton.Click
        ' Raises a view request only when the last year lookup found the winner, detected by the
        ' exact label text set in User_Picks_Change, so changing that text in one place breaks the
        ' check in the other. DataFileImporter still holds the index and type written by that
        ' lookup.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
        Try
            If CStr(HistoryStillAroundLabel.Content) = "Yes, Still Around!" Then
                RecordStore.ViewRequestCategory = "Eurovision Contestant"
                RecordStore.ViewRequestPending = True
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("User_Shows_Eurovision.vb # Country_Other_Scores" & ex.Message & " - Info: " & ex.ToString)
        Finally
        End Try
    End Sub
    '=================================================================================================
End Class
