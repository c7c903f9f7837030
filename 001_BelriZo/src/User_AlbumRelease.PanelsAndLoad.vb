' Switches which of ten canvases is visible in an album-release control, sets up the control's
' forms and totals when it loads, steps a date window in 30-day moves, refilters items when a
' combo selection changes, and rolls random amounts for four options. Each handler first sets the
' thread's culture and UI culture from the same decoded name, then runs its body inside a Try
' whose Catch hands the exception to ScoreHelpers.WriteErrorLog instead of rethrowing. The load
' handler picks the starting canvas, fills the combos, computes _baseTotal and zeroes the reward
' fields, then calls LoadAlbumRelease. Each randomize handler writes one of Subtotal5 to Subtotal8
' and rebuilds Label35 from all nine subtotals, so that total depends on what earlier clicks and
' other code left in those shared fields.
Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    'SUBROUTINE MULA-MULA
    Private Sub ShowPanelA(sender As Object, e As System.Windows.RoutedEventArgs) Handles ShowPanelAButton.Click
        ' The culture is set outside the Try, so a failure building the CultureInfo is not caught
        ' by this handler. Setting it on the current thread changes every later culture-sensitive
        ' conversion on the UI thread, such as CDbl on the rate strings below. The True argument
        ' is useUserOverride, so the user's own regional settings in Windows are applied on top of
        ' that culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is separate from CurrentCulture and controls which localized resources
        ' are looked up, so both are assigned to keep text and number formatting consistent.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Each of the ten canvases is assigned explicitly, so exactly one ends up visible no
            ' matter which panel was showing before. Collapsed, unlike Hidden, also removes a
            ' canvas from layout, so hidden panels take no space. ShowPanelA leaves
            ' ReleaseCanvas02 as the visible one.
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            SetArtworkCanvas.Visibility = Windows.Visibility.Collapsed
            SetAlbumCanvas1.Visibility = Windows.Visibility.Collapsed
            ReleaseCanvas02.Visibility = Windows.Visibility.Visible
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseSlot07.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ' The log text joins two decoded strings around ex.Message and ex.ToString, which adds
            ' the type and stack trace. Nothing is rethrown, so visibility assignments made before
            ' the failure stay in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub ShowPanelB(sender As Object, e As System.Windows.RoutedEventArgs) Handles ShowPanelBButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Gives the same result as ShowPanelA: ReleaseCanvas02 is the only canvas left
            ' visible.
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            SetArtworkCanvas.Visibility = Windows.Visibility.Collapsed
            SetAlbumCanvas1.Visibility = Windows.Visibility.Collapsed
            ReleaseCanvas02.Visibility = Windows.Visibility.Visible
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseSlot07.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub ShowPanelC(sender As Object, e As System.Windows.RoutedEventArgs) Handles ShowPanelCButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            ' SetArtworkCanvas is the one canvas made visible here.
            SetArtworkCanvas.Visibility = Windows.Visibility.Visible
            SetAlbumCanvas1.Visibility = Windows.Visibility.Collapsed
            ReleaseCanvas02.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseSlot07.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub ShowPanelD(sender As Object, e As System.Windows.RoutedEventArgs) Handles ShowPanelDButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            SetArtworkCanvas.Visibility = Windows.Visibility.Collapsed
            ' SetAlbumCanvas1 is the visible canvas; ShowPanelE, ShowPanelF and ShowPanelG set the
            ' same ten states.
            SetAlbumCanvas1.Visibility = Windows.Visibility.Visible
            ReleaseCanvas02.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseSlot07.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub ShowPanelE(sender As Object, e As System.Windows.RoutedEventArgs) Handles ShowPanelEButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            SetArtworkCanvas.Visibility = Windows.Visibility.Collapsed
            ' Same visibility outcome as ShowPanelD, with SetAlbumCanvas1 the only canvas shown.
            SetAlbumCanvas1.Visibility = Windows.Visibility.Visible
            ReleaseCanvas02.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseSlot07.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub ShowPanelF(sender As Object, e As System.Windows.RoutedEventArgs) Handles ShowPanelFButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            SetArtworkCanvas.Visibility = Windows.Visibility.Collapsed
            ' Same ten assignments as ShowPanelD and ShowPanelE.
            SetAlbumCanvas1.Visibility = Windows.Visibility.Visible
            ReleaseCanvas02.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseSlot07.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub ShowPanelG(sender As Object, e As System.Windows.RoutedEventArgs) Handles ShowPanelGButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            SetArtworkCanvas.Visibility = Windows.Visibility.Collapsed
            ' Same ten assignments as ShowPanelD, leaving SetAlbumCanvas1 visible.
            SetAlbumCanvas1.Visibility = Windows.Visibility.Visible
            ReleaseCanvas02.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseSlot07.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub ShowFirstPanelAndLoad(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Canvas1 is the starting panel. WPF can raise Loaded again when the control is taken
            ' out of the visual tree and put back, and each time this handler resets the panels,
            ' the combos and the rewards.
            Canvas1.Visibility = Windows.Visibility.Visible
            Canvas22.Visibility = Windows.Visibility.Collapsed
            SetArtworkCanvas.Visibility = Windows.Visibility.Collapsed
            SetAlbumCanvas1.Visibility = Windows.Visibility.Collapsed
            ReleaseCanvas02.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseSlot07.Visibility = Windows.Visibility.Collapsed
            SetCanvasPanel02.Visibility = Windows.Visibility.Collapsed

            ' These four calls must finish before the lines that follow. The Items.Item(0) reads
            ' further down need SetAlbumComboBox6 and ReleaseComboBox01 to hold at least one item
            ' by then. An empty combo throws ArgumentOutOfRangeException, which jumps to the Catch
            ' and skips filtering, the reward reset and LoadAlbumRelease.
            PopulateFormControls()
            ShowRateForSelection()
            InitializeComboBoxes()
            PopulateItemsList()

            ' The same RecordStore caption goes into all three labels, so they show one value no
            ' matter which panel is visible.
            SetCaptionLabel33.Content = RecordStore.CaptionText
            CaptionLabel34.Content = RecordStore.CaptionText
            SetCaptionLabel35.Content = RecordStore.CaptionText

            ' IntValueThree chooses between two pairs of arrays, and _baseTotal is the sum of one
            ' pair at _selectedIndex. For example, mode 2 with AltPrimaryTotals = 1200 and
            ' AltSecondaryTotals = 300 gives 1500. Any value other than 1 or 2 leaves _baseTotal
            ' as it was. _selectedIndex must be inside the bounds of the chosen arrays or the
            ' Catch is reached.
            If DataFileImporter.IntValueThree = 1 Then
                _baseTotal = RecordStore.PrimaryTotals(_selectedIndex) + RecordStore.SecondaryTotals(_selectedIndex)
            ElseIf DataFileImporter.IntValueThree = 2 Then
                _baseTotal = RecordStore.AltPrimaryTotals(_selectedIndex) + RecordStore.AltSecondaryTotals(_selectedIndex)
            End If

            ' Setting SelectedItem raises SelectionChanged if the selection really changes.
            ' IsLoaded is already True during Loaded, so OnSelectionChanged also queues a
            ' background FilterItemsByPriceBand call, which runs after this handler returns.
            ' ReleaseComboBox01 has no SelectionChanged handler in this class.
            SetAlbumComboBox6.SelectedItem = SetAlbumComboBox6.Items.Item(0)
            Me.ReleaseComboBox01.SelectedItem = ReleaseComboBox01.Items.Item(0)

            ' Filters using the Text of the two combos just set to their first items, so the list
            ' matches the defaults before LoadAlbumRelease runs.
            FilterItemsByPriceBand(SetAlbumComboBox6.Text, Me.ReleaseComboBox01.Text)

            ' The three reward fields are cleared before LoadAlbumRelease, so a repeated Loaded
            ' does not carry rewards over from an earlier load.
            BaseReward = 0
            BonusReward = 0
            PrizeTotal = 0

            ' Runs last, after the panels, combos, captions, _baseTotal, the filter and the zeroed
            ' rewards are all in place. If anything earlier throws, this call is skipped.
            LoadAlbumRelease()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub MoveDateBack(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MoveDateBackButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Moves only if the earlier end would not fall before _firstDay. If _lastDay is 20
            ' days after _firstDay, stepping back 30 gives 10 days before it, Compare returns a
            ' negative number, and the handler returns with nothing changed. At exactly 30 days
            ' after, the new end equals _firstDay, Compare returns 0 and the move is allowed.
            If DateTime.Compare(_lastDay.AddDays(-30), _firstDay) < 0 Then
                Return
            End If

            ' The window end is moved first and then passed to RefreshReleaseSchedule, so the
            ' schedule is rebuilt from the updated _lastDay.
            _lastDay = _lastDay.AddDays(-30)
            RefreshReleaseSchedule(_lastDay, 0)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub MoveDateForward(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MoveDateForwardButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' No comparison is made before this move, so each click advances the end by 30 days.
            ' AddDays throws ArgumentOutOfRangeException past DateTime.MaxValue, and that goes to
            ' the Catch.
            _lastDay = _lastDay.AddDays(30)
            RefreshReleaseSchedule(_lastDay, 0)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub OnSelectionChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles SetAlbumComboBox6.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Changes raised before the control is loaded are ignored, because the load handler
            ' runs its own filter after it sets the defaults. During SelectionChanged the ComboBox
            ' Text may not yet match the new item. Queuing the work at Background priority makes
            ' the Text reads happen after the current event and pending layout have finished.
            If IsLoaded = True Then
                Dispatcher.BeginInvoke(New Action(Sub()
                                                      ' The lambda runs later from the dispatcher queue,
                                                      ' outside the outer Try. Without its own Try, a
                                                      ' failure in FilterItemsByPriceBand would escape to
                                                      ' the dispatcher instead of being logged.
                                                      Try
                                                          FilterItemsByPriceBand(SetAlbumComboBox6.Text, ReleaseComboBox01.Text)
                                                      Catch exFilter As Exception
                                                          ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + exFilter.Message + StringDecoder.GetString(1203339491) + exFilter.ToString)
                                                      End Try
                                                  End Sub), System.Windows.Threading.DispatcherPriority.Background)
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub RandomizeOption1(sender As Object, e As System.Windows.RoutedEventArgs) Handles RandomizeOption1Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' GetWeight is called before the Try, so an exception there is not logged by this handler.
        ' Its value picks a band: 0 to 20 draws between 50 and 1000, and each higher band of ten
        ' draws from a higher range up to 9900 and 10000. Since ElseIf stops at the first match,
        ' 90 takes the 81 to 90 band, while 91 and above take the last. A negative weight matches
        ' no branch, and _firstQuantity keeps its old value.
        Dim weight_react As Integer = BatchProcessor.GetWeight(0, StringDecoder.GetString(1203324663))
        Dim cptarget_react As Long = 0
        Dim i As Integer = 0
        Try
            If weight_react >= 0 And weight_react <= 20 Then
                _firstQuantity = ScoreHelpers.RandomBetween(50, 1000)
            ElseIf weight_react >= 21 And weight_react <= 30 Then
                _firstQuantity = ScoreHelpers.RandomBetween(1000, 2200)
            ElseIf weight_react >= 31 And weight_react <= 40 Then
                _firstQuantity = ScoreHelpers.RandomBetween(2200, 3000)
            ElseIf weight_react >= 41 And weight_react <= 50 Then
                _firstQuantity = ScoreHelpers.RandomBetween(3000, 4000)
            ElseIf weight_react >= 51 And weight_react <= 60 Then
                _firstQuantity = ScoreHelpers.RandomBetween(4000, 5000)
            ElseIf weight_react >= 61 And weight_react <= 70 Then
                _firstQuantity = ScoreHelpers.RandomBetween(5000, 6500)
            ElseIf weight_react >= 71 And weight_react <= 80 Then
                _firstQuantity = ScoreHelpers.RandomBetween(6500, 8000)
            ElseIf weight_react >= 81 And weight_react <= 90 Then
                _firstQuantity = ScoreHelpers.RandomBetween(8000, 9900)
            ElseIf weight_react >= 90 Then
                _firstQuantity = ScoreHelpers.RandomBetween(9900, 10000)
            End If

            ' The label shows a decoded prefix followed by the quantity. The slider gets the same
            ' number, but WPF coerces Slider.Value into the slider's Minimum to Maximum range, so
            ' the slider can sit at a limit while the label shows the raw value.
            Label10.Content = StringDecoder.GetString(1203305525) + CStr(_firstQuantity)
            Slider1.Value = _firstQuantity

            cptarget_react = 0
            ' With no selection (index -1) the lookup is skipped, and Subtotal5 keeps whatever it
            ' held before. Is compares references, so a match needs the selected item to be the
            ' same string object stored in ItemNames. The loop checks indices 0 to 150. If neither
            ' arrays of at least 151 entries nor an earlier match exist, an
            ' IndexOutOfRangeException goes to the Catch before Label35 is updated.
            If SetAlbumComboBox2.SelectedIndex <> -1 Then
                For i = 0 To 150
                    If SetAlbumComboBox2.SelectedItem Is RecordStore.ItemNames(i) Then
                        ' CDbl parses the rate text with the culture set at the top. CLng rounds
                        ' halves to even, so a quantity of 1001 at rate 0.5 gives 500.5 and
                        ' becomes 500, while 2000 at 1.5 gives 3000.
                        Label27.Content = ScoreHelpers.FormatNumber(CLng(_firstQuantity * CDbl(RecordStore.ItemRates(i))))
                        Subtotal5 = CLng(_firstQuantity * CDbl(RecordStore.ItemRates(i)))
                        Exit For
                    End If
                Next
            End If
            ' Example: with Subtotal5 = 3000, Subtotal6 to Subtotal9 at 0, and Subtotal1 to
            ' Subtotal4 summing to 1500, Label35 shows 4500 in the FormatNumber style.
            cptarget_react = Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9
            Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + cptarget_react)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            weight_react = 0
            cptarget_react = 0
            i = 0
        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub RandomizeOption2(sender As Object, e As System.Windows.RoutedEventArgs) Handles RandomizeOption2Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Uses the same weight bands as RandomizeOption1, but the ranges run from 250 to 650 up to
        ' 1900 to 2000. The result goes into _option2Amount, which feeds Label13, Slider2 and then
        ' Subtotal6.
        Dim weight_react As Integer = BatchProcessor.GetWeight(0, StringDecoder.GetString(1203324663))
        Dim cptarget_react As Long = 0
        Dim i As Integer = 0
        Try
            If weight_react >= 0 And weight_react <= 20 Then
                _option2Amount = ScoreHelpers.RandomBetween(250, 650)
            ElseIf weight_react >= 21 And weight_react <= 30 Then
                _option2Amount = ScoreHelpers.RandomBetween(650, 850)
            ElseIf weight_react >= 31 And weight_react <= 40 Then
                _option2Amount = ScoreHelpers.RandomBetween(850, 1000)
            ElseIf weight_react >= 41 And weight_react <= 50 Then
                _option2Amount = ScoreHelpers.RandomBetween(1000, 1100)
            ElseIf weight_react >= 51 And weight_react <= 60 Then
                _option2Amount = ScoreHelpers.RandomBetween(1100, 1250)
            ElseIf weight_react >= 61 And weight_react <= 70 Then
                _option2Amount = ScoreHelpers.RandomBetween(1250, 1500)
            ElseIf weight_react >= 71 And weight_react <= 80 Then
                _option2Amount = ScoreHelpers.RandomBetween(1500, 1700)
            ElseIf weight_react >= 81 And weight_react <= 90 Then
                _option2Amount = ScoreHelpers.RandomBetween(1700, 1900)
            ElseIf weight_react >= 90 Then
                _option2Amount = ScoreHelpers.RandomBetween(1900, 2000)
            End If

            Label13.Content = StringDecoder.GetString(1203305525) + CStr(_option2Amount)
            Slider2.Value = _option2Amount

            cptarget_react = 0
            ' Looks up the rate for SetAlbumComboBox3's item by reference, the same way as the
            ' first option. It writes Label29 and Subtotal6, and with no selection or no match it
            ' leaves Subtotal6 unchanged.
            If SetAlbumComboBox3.SelectedIndex <> -1 Then
                For i = 0 To 150
                    If SetAlbumComboBox3.SelectedItem Is RecordStore.ItemNames(i) Then
                        ' For example, 650 at a rate of 2 gives 1300, which is shown in Label29
                        ' and stored as Subtotal6.
                        Label29.Content = ScoreHelpers.FormatNumber(CLng(_option2Amount * CDbl(RecordStore.ItemRates(i))))
                        Subtotal6 = CLng(_option2Amount * CDbl(RecordStore.ItemRates(i)))
                        Exit For
                    End If
                Next
            End If
            cptarget_react = Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9
            Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + cptarget_react)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            weight_react = 0
            cptarget_react = 0
            i = 0
        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub RandomizeOption3(sender As Object, e As System.Windows.RoutedEventArgs) Handles RandomizeOption3Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Same weight bands again, with ranges running from 500 to 1000 up to 5900 to 6000 for
        ' _option3Amount, which feeds Label16 and Slider3.
        Dim weight_react As Integer = BatchProcessor.GetWeight(0, StringDecoder.GetString(1203324663))
        Dim cptarget_react As Long = 0
        Dim i As Integer = 0
        Try
            If weight_react >= 0 And weight_react <= 20 Then
                _option3Amount = ScoreHelpers.RandomBetween(500, 1000)
            ElseIf weight_react >= 21 And weight_react <= 30 Then
                _option3Amount = ScoreHelpers.RandomBetween(1000, 1500)
            ElseIf weight_react >= 31 And weight_react <= 40 Then
                _option3Amount = ScoreHelpers.RandomBetween(1500, 2200)
            ElseIf weight_react >= 41 And weight_react <= 50 Then
                _option3Amount = ScoreHelpers.RandomBetween(2200, 3000)
            ElseIf weight_react >= 51 And weight_react <= 60 Then
                _option3Amount = ScoreHelpers.RandomBetween(3000, 4000)
            ElseIf weight_react >= 61 And weight_react <= 70 Then
                _option3Amount = ScoreHelpers.RandomBetween(4000, 4500)
            ElseIf weight_react >= 71 And weight_react <= 80 Then
                _option3Amount = ScoreHelpers.RandomBetween(4500, 5200)
            ElseIf weight_react >= 81 And weight_react <= 90 Then
                _option3Amount = ScoreHelpers.RandomBetween(5200, 5900)
            ElseIf weight_react >= 90 Then
                _option3Amount = ScoreHelpers.RandomBetween(5900, 6000)
            End If

            Label16.Content = StringDecoder.GetString(1203305525) + CStr(_option3Amount)
            Slider3.Value = _option3Amount

            cptarget_react = 0
            ' Rate lookup for SetAlbumComboBox4 that sets Label31 and Subtotal7. Subtotal7 only
            ' changes when a matching item is found within indices 0 to 150.
            If SetAlbumComboBox4.SelectedIndex <> -1 Then
                For i = 0 To 150
                    If SetAlbumComboBox4.SelectedItem Is RecordStore.ItemNames(i) Then
                        Label31.Content = ScoreHelpers.FormatNumber(CLng(_option3Amount * CDbl(RecordStore.ItemRates(i))))
                        Subtotal7 = CLng(_option3Amount * CDbl(RecordStore.ItemRates(i)))
                        Exit For
                    End If
                Next
            End If
            cptarget_react = Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9
            Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + cptarget_react)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            weight_react = 0
            cptarget_react = 0
            i = 0
        End Try
    End Sub
    'SUBROUTINE TAMAT

    'SUBROUTINE MULA-MULA
    Private Sub RandomizeOption4(sender As Object, e As System.Windows.RoutedEventArgs) Handles RandomizeOption4Button.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The fourth option's bands run from 500 to 1250 up to 4900 to 5000. The result is stored
        ' in _downloadTotal and shown in Label192 and Slider4.
        Dim weight_react As Integer = BatchProcessor.GetWeight(0, StringDecoder.GetString(1203324663))
        Dim cptarget_react As Long = 0
        Dim i As Integer = 0
        Try

            If weight_react >= 0 And weight_react <= 20 Then
                _downloadTotal = ScoreHelpers.RandomBetween(500, 1250)
            ElseIf weight_react >= 21 And weight_react <= 30 Then
                _downloadTotal = ScoreHelpers.RandomBetween(1250, 2000)
            ElseIf weight_react >= 31 And weight_react <= 40 Then
                _downloadTotal = ScoreHelpers.RandomBetween(2000, 2500)
            ElseIf weight_react >= 41 And weight_react <= 50 Then
                _downloadTotal = ScoreHelpers.RandomBetween(2500, 3200)
            ElseIf weight_react >= 51 And weight_react <= 60 Then
                _downloadTotal = ScoreHelpers.RandomBetween(3200, 3750)
            ElseIf weight_react >= 61 And weight_react <= 70 Then
                _downloadTotal = ScoreHelpers.RandomBetween(3750, 4000)
            ElseIf weight_react >= 71 And weight_react <= 80 Then
                _downloadTotal = ScoreHelpers.RandomBetween(4000, 4500)
            ElseIf weight_react >= 81 And weight_react <= 90 Then
                _downloadTotal = ScoreHelpers.RandomBetween(4500, 4900)
            ElseIf weight_react >= 90 Then
                _downloadTotal = ScoreHelpers.RandomBetween(4900, 5000)
            End If

            Label192.Content = StringDecoder.GetString(1203305525) + CStr(_downloadTotal)
            Slider4.Value = _downloadTotal

            cptarget_react = 0
            ' AlbumComboBox5 uses the same reference lookup into ItemNames and writes Label33 and
            ' Subtotal8. Subtotal9 is never set by any handler shown, yet every rebuilt total
            ' includes it.
            If AlbumComboBox5.SelectedIndex <> -1 Then
                For i = 0 To 150
                    If AlbumComboBox5.SelectedItem Is RecordStore.ItemNames(i) Then
                        ' For example, a _downloadTotal of 3000 at a rate of 0.25 gives 750 for
                        ' both Label33 and Subtotal8.
                        Label33.Content = ScoreHelpers.FormatNumber(CLng(_downloadTotal * CDbl(RecordStore.ItemRates(i))))
                        Subtotal8 = CLng(_downloadTotal * CDbl(RecordStore.ItemRates(i)))
                        Exit For
                    End If
                Next
            End If
            cptarget_react = Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9
            ' Rebuilt in full from all nine subtotals, like the other three randomize handlers,
            ' so any of the four buttons leaves the same total for the same stored values.
            Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + cptarget_react)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            weight_react = 0
            cptarget_react = 0
            i = 0
        End Try
    End Sub
    'SUBROUTINE TAMAT

End Class
