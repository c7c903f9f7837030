' Runs the voting sequence of a song contest scoreboard: each round one country gives 12, 10, 8,
' 7, 6, 5, 4, 3, 2 and 1 points, and the final results are shown at the end. ButtonControl36
' starts _hintTimer, whose ticks alternate between an announcement line and DisplayVotes. After
' the votes, _countdownTimer hands each tick to ImageLoader.LoadImages through RefreshDisplay.
' finishButton can run every remaining round at once and then calls ShowResults, which ranks the
' board and takes the winner branch once _currentIndex reaches 46. The methods share the parallel
' arrays _countryNames and _entryScores, the ten-slot _votedCountries, _currentIndex and
' _elapsedTicks.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Threading
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public NotInheritable Class User_Eurovision
    Inherits UserControl

#Region "Load"
    ''' <summary>
    ''' Clears the whole results board, then takes one of two paths. If _currentIndex is 46 or more,
    ''' it shows the final screen, fills in the winner and disables the controls. Otherwise it
    ''' starts _countdownTimer2 and re-sorts the board. The board is cleared on both paths.
    ''' </summary>
    Private Sub ShowResults()


        ' Sets the culture and UI culture of this thread to the same decoded name, with user
        ' overrides allowed. Formatting and parsing done afterwards on this thread follow that
        ' culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            ' These labels and the image slots below make up the scoreboard. They are emptied on
            ' every call, so a board that will not be filled again stays blank.
            LabelControl49.Content = String.Empty
            LabelControl52.Content = String.Empty
            LabelControl55.Content = String.Empty
            LabelControl58.Content = String.Empty
            LabelControl61.Content = String.Empty
            LabelControl64.Content = String.Empty
            LabelControl67.Content = String.Empty
            LabelControl70.Content = String.Empty
            LabelControl73.Content = String.Empty
            LabelControl76.Content = String.Empty
            LabelControl79.Content = String.Empty
            LabelControl82.Content = String.Empty
            LabelSlot01.Content = String.Empty
            LabelSlot03.Content = String.Empty
            LabelSlot05.Content = String.Empty
            LabelSlot07.Content = String.Empty
            LabelSlot09.Content = String.Empty
            LabelSlot11.Content = String.Empty
            CountrySlotLabel13.Content = String.Empty
            CountrySlotLabel15.Content = String.Empty
            CountrySlotLabel17.Content = String.Empty
            CountrySlotLabel19.Content = String.Empty
            CountrySlotLabel21.Content = String.Empty
            CountrySlotLabel23.Content = String.Empty
            CountrySlotLabel25.Content = String.Empty
            CountrySlotLabel27.Content = String.Empty
            CountrySlotLabel29.Content = String.Empty
            CountrySlotLabel31.Content = String.Empty
            CountrySlotLabel33.Content = String.Empty
            CountrySlotLabel35.Content = String.Empty
            CountrySlotLabel37.Content = String.Empty
            CountrySlotLabel39.Content = String.Empty
            CountrySlotLabel41.Content = String.Empty
            CountrySlotLabel43.Content = String.Empty
            CountrySlotLabel45.Content = String.Empty
            CountrySlotLabel47.Content = String.Empty
            LabelSlot49.Content = String.Empty
            LabelSlot51.Content = String.Empty
            LabelSlot53.Content = String.Empty
            LabelSlot55.Content = String.Empty
            LabelSlot57.Content = String.Empty
            SlotLabel1.Content = String.Empty
            SlotLabel4.Content = String.Empty
            SlotLabel7.Content = String.Empty
            SlotLabel10.Content = String.Empty
            SlotLabel13.Content = String.Empty
            SlotLabel16.Content = String.Empty
            SlotLabel18.Content = String.Empty
            SlotLabel19.Content = String.Empty
            SlotLabel20.Content = String.Empty
            SlotLabel21.Content = String.Empty
            SlotLabel22.Content = String.Empty
            SlotLabel23.Content = String.Empty
            SlotLabel24.Content = String.Empty
            SlotLabel25.Content = String.Empty
            SlotLabel26.Content = String.Empty
            SlotLabel27.Content = String.Empty
            SlotLabel28.Content = String.Empty
            SlotLabel29.Content = String.Empty
            SlotLabel30.Content = String.Empty
            SlotLabel31.Content = String.Empty
            SlotLabel32.Content = String.Empty
            SlotLabel33.Content = String.Empty
            SlotLabel34.Content = String.Empty
            SlotLabel35.Content = String.Empty
            SlotLabel36.Content = String.Empty
            SlotLabel37.Content = String.Empty
            SlotLabel38.Content = String.Empty
            SlotLabel39.Content = String.Empty
            SlotLabel40.Content = String.Empty
            SlotLabel41.Content = String.Empty
            SlotLabel42.Content = String.Empty
            SlotLabel43.Content = String.Empty
            SlotLabel44.Content = String.Empty
            SlotLabel45.Content = String.Empty
            SlotLabel46.Content = String.Empty
            SlotLabel47.Content = String.Empty
            SlotLabel48.Content = String.Empty
            SlotLabel49.Content = String.Empty
            SlotLabel50.Content = String.Empty
            SlotLabel51.Content = String.Empty
            SlotLabel52.Content = String.Empty
            SlotLabel53.Content = String.Empty
            SlotLabel54.Content = String.Empty
            SlotLabel55.Content = String.Empty
            SlotLabel56.Content = String.Empty
            SlotLabel57.Content = String.Empty
            SlotLabel58.Content = String.Empty
            SlotLabel59.Content = String.Empty
            SlotLabel60.Content = String.Empty
            SlotLabel61.Content = String.Empty
            SlotLabel62.Content = String.Empty
            SlotLabel63.Content = String.Empty
            SlotLabel64.Content = String.Empty

            ImageControl48.Source = Nothing
            ImageControl51.Source = Nothing
            ImageControl54.Source = Nothing
            ImageControl57.Source = Nothing
            ImageControl60.Source = Nothing
            ImageControl63.Source = Nothing
            ImageControl66.Source = Nothing
            ImageControl69.Source = Nothing
            ImageControl72.Source = Nothing
            ImageControl75.Source = Nothing
            ImageControl78.Source = Nothing
            ImageControl81.Source = Nothing
            ImageSlot01.Source = Nothing
            ImageSlot02.Source = Nothing
            ImageSlot03.Source = Nothing
            ImageSlot04.Source = Nothing
            ImageSlot05.Source = Nothing
            ImageSlot06.Source = Nothing
            ImageSlot07.Source = Nothing
            ImageSlot08.Source = Nothing
            ImageSlot09.Source = Nothing
            ImageSlot10.Source = Nothing
            ImageSlot11.Source = Nothing
            ImageSlot12.Source = Nothing
            ImageSlot13.Source = Nothing
            ImageSlot14.Source = Nothing
            ImageSlot15.Source = Nothing
            ImageSlot16.Source = Nothing
            ImageSlot17.Source = Nothing
            ImageSlot18.Source = Nothing
            ImageSlot19.Source = Nothing
            ImageSlot20.Source = Nothing
            ImageSlot21.Source = Nothing
            ImageSlot22.Source = Nothing
            ImageSlot23.Source = Nothing
            ImageSlot24.Source = Nothing
            ImageSlot25.Source = Nothing
            ImageSlot26.Source = Nothing
            ImageSlot27.Source = Nothing
            ImageSlot28.Source = Nothing
            ImageSlot29.Source = Nothing
            ImageSlot30.Source = Nothing
            SlotImage3.Source = Nothing
            SlotImage6.Source = Nothing
            SlotImage9.Source = Nothing
            SlotImage12.Source = Nothing
            SlotImage15.Source = Nothing


            ' 46 is the index that OnStartClicked sets after it has run every remaining round, so
            ' reaching it means all votes are in.
            If _currentIndex >= 46 Then


                ' Halts the calling thread for two seconds before the panels are swapped.
                Thread.Sleep(2000)

                CanvasControl47.Visibility = Visibility.Hidden
                SlotCanvas65.Visibility = Visibility.Visible


                ' The sort uses _entryScores as keys and moves _countryNames along with them, so
                ' name and score stay paired. The code after it treats _countryNames(0) as the top
                ' entry.
                Dim howItems As New LegacyRecordTables.ReverseCaseInsensitiveComparer()
                Array.Sort(_entryScores, _countryNames, howItems)


                Dim eurovision5Times As String() = Nothing
                ' Six slots, 0 to 5. They collect the first field of each page line whose third
                ' field names the top country. A seventh match finds no empty slot and is dropped.
                Dim determineWin(5) As String

                Dim noTiming As Integer = 0

                Dim eurovisionWinner As String


                For i As Integer = 0 To 84

                    If ItemCatalog.PageLines(i) <> String.Empty Then

                        eurovision5Times = ItemCatalog.PageLines(i).Split("^"c)

                        If eurovision5Times(2) = _countryNames(0) Then

                            For b As Integer = 0 To 5

                                ' An unfilled slot is Nothing, which VB string comparison treats
                                ' as equal to String.Empty, so this finds the first unused slot.
                                If determineWin(b) = String.Empty Then

                                    determineWin(b) = eurovision5Times(0)

                                    noTiming += 1

                                    Exit For

                                End If

                            Next

                        End If

                        eurovision5Times = Nothing

                    End If

                Next i

                ' noTiming counts the filled slots in determineWin, and RandomBetween includes its
                ' upper bound, so the pick runs to noTiming - 1 and comes from those slots only.
                eurovisionWinner = determineWin(CInt(ScoreHelpers.RandomBetween(0, noTiming - 1)))


                ' ShowSummary is called only for one or two matches. With two it always gets slot
                ' 0, not the random pick. With three to six it is not called.
                If noTiming = 1 Then
                    ShowSummary(eurovisionWinner)
                ElseIf noTiming = 2 Then
                    ShowSummary(determineWin(0))
                End If

                ' With no matches this writes neither SlotLabel69 nor ActiveValue, so both keep
                ' their earlier contents.
                If noTiming = 1 Then
                    SlotLabel69.Content = StringDecoder.GetString(1203248531) & determineWin(0)
                    ItemCatalog.ActiveValue = determineWin(0)
                ElseIf noTiming > 1 Then
                    SlotLabel69.Content = StringDecoder.GetString(1203248531) & eurovisionWinner
                    ItemCatalog.ActiveValue = eurovisionWinner
                End If


                ' ActiveKey and ActiveValue are set here, before MatchRecords and the calls after
                ' it run.
                SlotLabel67.Content = _countryNames(0)
                ItemCatalog.ActiveKey = _countryNames(0)

                Dim countryIteration3 As Integer = 0

                Do

                    ' Both sides go through ProperCase, so names that differ only in letter case
                    ' still match. The search covers indexes 0 to 200 of RecordStore.CountryNames
                    ' and CountryFlags.
                    If StrConv(RecordStore.CountryNames(countryIteration3), VbStrConv.ProperCase) = StrConv(_countryNames(0), VbStrConv.ProperCase) Then

                        ' This Nothing check runs only after a match, so when the top name is
                        ' Nothing the flag is left unset.
                        If _countryNames(0) = Nothing Then
                            Exit Do
                        End If

                        Dim eurovisionCountry As New BitmapImage()

                        eurovisionCountry.BeginInit()
                        ' The flag path is the application base directory, then a decoded folder,
                        ' then the flag file name stored at the same index as the matched country.
                        eurovisionCountry.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & RecordStore.CountryFlags(countryIteration3), UriKind.Absolute)
                        eurovisionCountry.EndInit()

                        SlotImage68.Stretch = Stretch.Fill

                        SlotImage68.Source = eurovisionCountry

                        ' The tooltip is the entry in position 7 (the 3-point slot) from the most
                        ' recent DisplayVotes call.
                        SlotImage68.ToolTip = _votedCountries(7)

                        eurovisionCountry = Nothing

                        Exit Do

                    End If

                    countryIteration3 += 1

                Loop While countryIteration3 <= 200

                ' Loads a fixed decoded image into FlagImage, replacing whatever flag it showed
                ' during the rounds.
                TextBlockControl32.Text = StringDecoder.GetString(1203248455)

                Dim eurovisionMachineImage As New BitmapImage()

                eurovisionMachineImage.BeginInit()
                eurovisionMachineImage.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203248416), UriKind.Absolute)
                eurovisionMachineImage.EndInit()

                FlagImage.Stretch = Stretch.Fill
                FlagImage.Source = eurovisionMachineImage

                FlagImage.ToolTip = _votedCountries(7)

                eurovisionMachineImage = Nothing

                ButtonControl36.Content = StringDecoder.GetString(1203248836)
                ButtonControl37.Content = StringDecoder.GetString(1203248851)
                ' The same decoded text is checked in OnStartClicked's second branch, so after the
                ' results a click on finishButton takes that branch.
                TextBlockControl40.Text = StringDecoder.GetString(1203248884)

                ' All vote controls are disabled and _isBusy is set before the four follow-up
                ' calls, which run in this fixed order.
                ButtonControl36.IsEnabled = False
                ButtonControl37.IsEnabled = False
                ButtonControl38.IsEnabled = False
                FlagImage.IsEnabled = False

                FlagImage.Visibility = Visibility.Visible
                TextBlockControl40.Visibility = Visibility.Visible

                _isBusy = True

                MatchRecords()
                ShowSelections()
                RecordSelection()
                SettlePurchase()

                Exit Sub

            End If

            ' Not all rounds are done: the secondary countdown runs and the board is re-ranked in
            ' the same way as the final path. _isPlaying is set last.
            _countdownTimer2.Start()

            Dim howItems1 As New LegacyRecordTables.ReverseCaseInsensitiveComparer()
            Array.Sort(_entryScores, _countryNames, howItems1)

            _isPlaying = True

            Exit Sub

        Catch ex As Exception

            ' Every failure in the block is logged as a decoded prefix, the message, a decoded
            ' separator and the full exception text, and is not rethrown.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally


        End Try

    End Sub
#End Region


#Region "Change"
    ''' <summary>
    ''' Starting the timer picks up at whatever phase _elapsedTicks holds, because the stop handlers
    ''' leave it unchanged.
    ''' </summary>
    Private Sub StartHintTimer(sender As Object, e As RoutedEventArgs) Handles ButtonControl36.Click
        _hintTimer.Start()
    End Sub
    ''' <summary>
    ''' Each tick first refreshes the current country's name and flag, then advances the two-step
    ''' vote cycle described below.
    ''' </summary>
    Public Sub OnRefreshTick(sender As Object, e As EventArgs) Handles _hintTimer.Tick

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim eurovisionVotePicture As BitmapImage


        Dim countryIteration As Integer = 0

        eurovisionVotePicture = New BitmapImage()


        ' The name and flag are only refreshed while the board has content, judged by
        ' LabelControl49 alone.
        If Not CStr(LabelControl49.Content) = String.Empty Then

            NameLabel.Content = StringDecoder.GetString(1203248895) & ItemCatalog.ItemNames(_currentIndex)

            ' IsNot compares object references. The flag is reloaded only when the tooltip does
            ' not already hold the same string instance from ItemNames for this round, so repeated
            ' ticks of one round skip the disk load.
            If FlagImage.ToolTip IsNot ItemCatalog.ItemNames(_currentIndex) Then

                Do

                    If StrConv(RecordStore.CountryNames(countryIteration), VbStrConv.ProperCase) = StrConv(ItemCatalog.ItemNames(_currentIndex), VbStrConv.ProperCase) Then

                        If ItemCatalog.ItemNames(_currentIndex) = Nothing Then
                            Exit Do
                        End If

                        eurovisionVotePicture.BeginInit()
                        eurovisionVotePicture.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & RecordStore.CountryFlags(countryIteration), UriKind.Absolute)
                        eurovisionVotePicture.EndInit()

                        FlagImage.Stretch = Stretch.Fill
                        FlagImage.Source = eurovisionVotePicture

                        FlagImage.ToolTip = ItemCatalog.ItemNames(_currentIndex)

                        Exit Do

                    End If

                    countryIteration += 1

                Loop While countryIteration <= 200

                eurovisionVotePicture = Nothing

            End If

        End If


        ' Each vote takes two ticks. Tick 0 shows an announcement line and swaps the buttons. Tick
        ' 1 clears the board, shows the votes and hands over to the countdown timer. LoadImages
        ' sets _elapsedTicks back to 0 once the 12 points are given.
        If _elapsedTicks = 0 Then

            Dim strEurovisionMachineImage As String() = New String(7) {StringDecoder.GetString(1203248779) _
                                                                      , ItemCatalog.ItemNames(_currentIndex) & StringDecoder.GetString(1203248721) _
                                                                      , ItemCatalog.ItemNames(_currentIndex) & StringDecoder.GetString(1203248668) _
                                                                      , StringDecoder.GetString(1203249108) _
                                                                      , StringDecoder.GetString(1203249042) _
                                                                      , ItemCatalog.ItemNames(_currentIndex) & StringDecoder.GetString(1203248903) _
                                                                      , StringDecoder.GetString(1203249385) & ItemCatalog.ItemNames(_currentIndex) & StringDecoder.GetString(1203249333) _
                                                                      , StringDecoder.GetString(1203249244) & ItemCatalog.ItemNames(_currentIndex) & StringDecoder.GetString(1203249177)}

            ' RandomBetween includes both bounds, so this picks index 1 to 7. The first line,
            ' index 0, is never shown here.
            TextBlockControl32.Text = strEurovisionMachineImage(CInt(ScoreHelpers.RandomBetween(1, 7)))

            _elapsedTicks = 1

            ' While the announcement is up, only ButtonControl37 (stop) is visible. Phase 1
            ' restores ButtonControl36.
            ButtonControl37.Visibility = Visibility.Visible
            ButtonControl36.Visibility = Visibility.Hidden

        ElseIf _elapsedTicks = 1 Then


            ButtonControl37.Visibility = Visibility.Hidden
            ButtonControl36.Visibility = Visibility.Visible

            ' Clears the previous round's ten point labels and their images before the new votes
            ' are computed.
            PointsLabel.Content = String.Empty
            TotalLabel.Content = String.Empty
            HeaderLabel.Content = String.Empty
            NoteLabel.Content = String.Empty
            LabelControl04.Content = String.Empty
            LabelControl12.Content = String.Empty
            LabelControl15.Content = String.Empty
            LabelControl18.Content = String.Empty
            LabelControl21.Content = String.Empty
            LabelControl24.Content = String.Empty
            LabelControl06.Content = String.Empty
            LabelControl07.Content = String.Empty
            LabelControl08.Content = String.Empty
            LabelControl09.Content = String.Empty
            LabelControl10.Content = String.Empty
            LabelControl26.Content = String.Empty
            LabelControl27.Content = String.Empty
            LabelControl28.Content = String.Empty
            LabelControl29.Content = String.Empty
            LabelControl30.Content = String.Empty

            PreviewImage.Source = Nothing
            SecondaryImage.Source = Nothing
            ThumbnailImage.Source = Nothing
            BannerImage.Source = Nothing
            ImageControl03.Source = Nothing
            ImageControl11.Source = Nothing
            ImageControl14.Source = Nothing
            ImageControl17.Source = Nothing
            ImageControl20.Source = Nothing
            ImageControl23.Source = Nothing

            ' The votes go into _votedCountries. Disabling _hintTimer stops its ticks until
            ' ButtonControl36 starts it again, and _countdownTimer then drives LoadImages.
            DisplayVotes(_currentIndex)
            _hintTimer.IsEnabled = False
            _countdownTimer.Start()

        End If

    End Sub
    ''' <summary>
    ''' Each countdown tick queues one foreground load (IsLoaded set to False) through
    ''' RefreshDisplay.
    ''' </summary>
    Public Sub OnUpdateTick(sender As Object, e As EventArgs) Handles _countdownTimer.Tick


        RefreshDisplay(False)

    End Sub
    ''' <summary>
    ''' The votes of the country of this round (ItemCatalog.ItemNames(round)): the ten entries it
    ''' ranks highest, best first, go into _votedCountries for 12, 10, 8, 7 ... 1 points. An entry is
    ''' ranked by its song quality and marketing plus a random share, and no country votes for
    ''' itself. The first round also sets up the board: every country at 0 points.
    ''' </summary>
    Private Sub DisplayVotes(ByVal round As Integer)
        Dim i As Integer
        ' Index range 0 to 46 gives 47 entries, matching the 47 names in ItemCatalog.ItemNames.
        Dim ranks(46) As Long
        Dim names(46) As String
        Try
            ' An empty first name is taken to mean a new board. VB treats Nothing as equal to
            ' String.Empty here, so an unset array also counts as new.
            If _countryNames(0) = String.Empty Then
                For i = 0 To 46
                    _countryNames(i) = ItemCatalog.ItemNames(i)
                    _entryScores(i) = 0
                Next i
            End If
            For i = 0 To 46
                names(i) = ItemCatalog.ItemNames(i)
                ' A rank of -1 sorts below every real rank, because real ranks are never negative.
                ' Empty names and the voting country itself therefore land at the bottom.
                If names(i) = String.Empty Or i = round Then
                    ranks(i) = -1
                Else
                    ' Val returns 0 for text that is not numeric. For example, offset "40" and
                    ' priority "25" give a rank from 65 to 165 once the random 0 to 100 is added.
                    ranks(i) = CLng(Val(ItemCatalog.Offsets(i))) + CLng(Val(ItemCatalog.Priorities(i))) + ScoreHelpers.RandomBetween(0, 100)
                End If
            Next i
            ' The sort is ascending and keeps names paired with ranks; reversing both gives
            ' highest first. Entries with equal ranks may come out in any order.
            Array.Sort(ranks, names)
            Array.Reverse(ranks)
            Array.Reverse(names)
            ' When fewer than ten entries are eligible, the remaining slots are set to
            ' String.Empty rather than left with the previous round's names.
            For i = 0 To 9
                If ranks(i) >= 0 Then
                    _votedCountries(i) = names(i)
                Else
                    _votedCountries(i) = String.Empty
                End If
            Next i
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' backGround becomes the loader's IsLoaded flag. The loader gets this control as its Owner so
    ''' it can reach the board.
    ''' </summary>
    Private Sub RefreshDisplay(backGround As Boolean)

        Dim loader As New ImageLoader()
        loader.Owner = Me
        loader.IsLoaded = backGround

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' BeginInvoke queues LoadImages on this control's dispatcher and returns at once, so the
        ' load runs after the current handler finishes.
        Dispatcher.BeginInvoke(New Action(AddressOf loader.LoadImages))

    End Sub
    ''' <summary>
    ''' Both stop handlers only stop _hintTimer. _elapsedTicks and the countdown timer are left as
    ''' they are.
    ''' </summary>
    Private Sub StopHintTimer(sender As Object, e As RoutedEventArgs) Handles ButtonControl37.Click
        _hintTimer.Stop()
    End Sub
    Private Sub OnStopClicked(sender As Object, e As RoutedEventArgs) Handles ButtonControl38.Click
        _hintTimer.Stop()
    End Sub
    ''' <summary>
    ''' Also runs on Loaded, so the countdown interval is set before the first round.
    ''' </summary>
    Private Sub OnSpeedChanged(sender As Object, e As RoutedEventArgs) Handles Me.Loaded, speedsComboBox.SelectionChanged

        ' Combo indexes 0 to 3 map to speeds 1 to 4. Any other index, such as -1 with nothing
        ' selected, keeps the previous _speedIndex.
        Select Case speedsComboBox.SelectedIndex
            Case 0
                _speedIndex = 1
            Case 1
                _speedIndex = 2
            Case 2
                _speedIndex = 3
            Case 3
                _speedIndex = 4
        End Select

        ' Each step halves the countdown interval: 2 s, 1 s, 500 ms, then 250 ms.
        If _speedIndex = 1 Then


            _countdownTimer.Interval = TimeSpan.FromSeconds(2)

        ElseIf _speedIndex = 2 Then

            _countdownTimer.Interval = TimeSpan.FromSeconds(1)

        ElseIf _speedIndex = 3 Then

            _countdownTimer.Interval = TimeSpan.FromMilliseconds(500)

        ElseIf _speedIndex = 4 Then

            _countdownTimer.Interval = TimeSpan.FromMilliseconds(250)

        End If

    End Sub
    ''' <summary>
    ''' The same finishButton does two jobs, chosen by the current text of TextBlockControl40. One
    ''' finishes every remaining round at once; the other, the text ShowResults leaves, ends the
    ''' session.
    ''' </summary>
    Private Sub OnStartClicked(sender As Object, e As RoutedEventArgs) Handles finishButton.Click

        Dim mainStart As Integer = 0
        Dim giveExtraPoint As Integer = 0
        Dim PointUp As Integer = 0

        Dim winHowItems As New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        Dim giveExtraPointValue As Integer = 0

        If TextBlockControl40.Text = StringDecoder.GetString(1203249195) Then


            mainStart = _currentIndex

            ' Runs every round from the current index through 45. Each round hands out
            ' 12+10+8+7+6+5+4+3+2+1 = 58 points.
            While mainStart <= 45

                ' DisplayVotes runs before _votedCountries is read for the round, and the board is
                ' re-sorted before the points are added.
                DisplayVotes(mainStart)

                Array.Sort(_entryScores, _countryNames, winHowItems)

                giveExtraPoint = 0

                ' Position 0 gets 12 points and position 9 gets 1, matching the order DisplayVotes
                ' fills _votedCountries.
                While giveExtraPoint <= 9

                    Select Case giveExtraPoint

                        Case 0
                            giveExtraPointValue = 12
                        Case 1
                            giveExtraPointValue = 10
                        Case 2
                            giveExtraPointValue = 8
                        Case 3
                            giveExtraPointValue = 7
                        Case 4
                            giveExtraPointValue = 6
                        Case 5
                            giveExtraPointValue = 5
                        Case 6
                            giveExtraPointValue = 4
                        Case 7
                            giveExtraPointValue = 3
                        Case 8
                            giveExtraPointValue = 2
                        Case 9
                            giveExtraPointValue = 1

                    End Select

                    PointUp = 0

                    ' Linear search over all 47 board entries. Only the first exact,
                    ' case-sensitive name match gets the points.
                    While PointUp <= 46

                        If _countryNames(PointUp) = _votedCountries(giveExtraPoint) Then

                            _entryScores(PointUp) = _entryScores(PointUp) + giveExtraPointValue
                            Exit While


                        End If

                        PointUp += 1

                    End While



                    giveExtraPoint += 1

                End While

                mainStart += 1


            End While

            ' Setting 46 makes ShowResults take its final-results branch. The buttons are disabled
            ' again after it returns.
            _currentIndex = 46
            _isPlaying = True

            _countdownTimer2.Start()

            ShowResults()

            ButtonControl36.IsEnabled = False
            ButtonControl37.IsEnabled = False
            ButtonControl38.IsEnabled = False
            FlagImage.IsEnabled = False
            _isBusy = True

        ElseIf TextBlockControl40.Text = StringDecoder.GetString(1203248884) Then


            ' Resets the catalog, then sets a decoded shutdown reason and raises RecordStore's
            ' close request flag.
            ItemCatalog.ResetState()

            RecordStore.ShutdownReason = StringDecoder.GetString(1203364749)
            RecordStore.CloseRequested = True

        End If

    End Sub
    ''' <summary>
    ''' Shows SlotCanvas65 and hides the other two canvases, so only one panel is visible.
    ''' </summary>
    Private Sub ShowFirstPanel(sender As Object, e As RoutedEventArgs) Handles finalScoresButton.Click

        SlotCanvas65.Visibility = Visibility.Visible
        CanvasControl47.Visibility = Visibility.Hidden
        SlotCanvas70.Visibility = Visibility.Hidden

    End Sub
    ''' <summary>
    ''' Shows CanvasControl47 and hides the other two canvases.
    ''' </summary>
    Private Sub ShowSecondPanel(sender As Object, e As RoutedEventArgs) Handles winnerButton.Click

        SlotCanvas65.Visibility = Visibility.Hidden
        CanvasControl47.Visibility = Visibility.Visible
        SlotCanvas70.Visibility = Visibility.Hidden

    End Sub
#End Region


End Class
