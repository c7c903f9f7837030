' Drives a WPF new-game popup. Per-field handlers show or hide hint labels as text boxes, date
' pickers and combo boxes change, and the Start button handler checks the required inputs before
' swapping the visible canvases to the leaderboard. Choosing an account either locks the language,
' difficulty and unit combos to a stored profile read from the BatchProcessor arrays, or unlocks
' them and restores the _draft fields. It then loads a flag image from RecordStore and a balance
' value. Several hint labels, notably UnitLabel and FilePathLabel, are set by more than one
' handler, so whichever handler ran last decides what shows.
Imports System.Threading

Partial Public Class frmNewgame_popup
    Inherits System.Windows.Window

    ''' <summary>
    ''' Runs when StartButton is clicked. It clears input_ok on any failed rule, so the rules are
    ''' checked independently and one message covers all failures.
    ''' </summary>
    Private Sub SubmitNewGame(ByVal e As System.Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles StartButton.Click
        'INPUT INTEGRITY CHECK
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim input_ok As Boolean = True
        Try
            ' The empty check comes first so CDate is never given an empty string. Unparsable text
            ' fails the IsDate check before CDate runs, so it is treated as invalid input and the
            ' message box appears.
            If Not EndDatePicker.Text = String.Empty AndAlso IsDate(EndDatePicker.Text) AndAlso Not CDate(EndDatePicker.Text) = Date.MinValue Then
            Else
                input_ok = False
            End If

            ' A team is required only when the first class entry is chosen; for example, class
            ' index 0 with team index -1 fails, while class index 2 with no team passes. No class
            ' at all (-1) always fails.
            If ClassComboBox.SelectedIndex = 0 Then
                If TeamComboBox.SelectedIndex = -1 Then
                    input_ok = False
                End If
            ElseIf ClassComboBox.SelectedIndex = -1 Then
                input_ok = False
            End If

            ' At least one of the three radios must be checked.
            If OptionTwoRadio.IsChecked = False And OptionFiveRadio.IsChecked = False And EuroRadio.IsChecked = False Then
                input_ok = False
            End If

            ' Only a fully valid form reaches here; the hints are hidden, and the setup canvases
            ' are replaced by the leaderboard canvas.
            If input_ok Then
                UsernameLabel.Visibility = Windows.Visibility.Hidden
                UnitLabel.Visibility = Windows.Visibility.Hidden
                PasswordLabel.Visibility = Windows.Visibility.Hidden
                ServerSelectLabel.Visibility = Windows.Visibility.Hidden
                ' On success every hint is hidden, and focus returns to the
                ' class combo.
                FilePathLabel.Visibility = Windows.Visibility.Hidden
                ClassComboBox.Focus()
                ' The last step, the leaderboard, follows.
                OverlayCanvas.Visibility = Windows.Visibility.Hidden
                PatternCanvas.Visibility = Windows.Visibility.Hidden
                ButtonCanvas.Visibility = Windows.Visibility.Hidden
                FooterCanvas.Visibility = Windows.Visibility.Hidden
                LeaderboardCanvas.Visibility = Windows.Visibility.Visible
            Else
                ' The message is shown once for any number of failed rules, and Exit Sub leaves
                ' the popup unchanged so the user can correct it.
                MsgBox(StringDecoder.GetString(1203311913))
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception is logged with its message and full stack text and is not rethrown, so
            ' a failure leaves whatever canvas changes already ran in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            input_ok = False
        End Try
    End Sub

    ''' <summary>
    ''' Shows the hint while the box is empty and hides it as soon as any text is typed; the next
    ''' two handlers follow the same pattern for their own box and label.
    ''' </summary>
    Private Sub ToggleFirstHint(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.TextChangedEventArgs) Handles EmailBox.TextChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        If EmailBox.Text = String.Empty Then
            GenderLabel.Visibility = Windows.Visibility.Visible
        Else
            GenderLabel.Visibility = Windows.Visibility.Hidden
        End If

    End Sub

    Private Sub ToggleSecondHint(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.TextChangedEventArgs) Handles PathTextBox.TextChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        If PathTextBox.Text = String.Empty Then
            PathHintLabel.Visibility = Windows.Visibility.Visible
        Else
            PathHintLabel.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    Private Sub ToggleThirdHint(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.TextChangedEventArgs) Handles PlayerNameBox.TextChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        If PlayerNameBox.Text = String.Empty Then
            ModeLabel.Visibility = Windows.Visibility.Visible
        Else
            ModeLabel.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' The hint is shown only when the selected date equals Date.MinValue; any other chosen date
    ''' hides it.
    ''' </summary>
    Private Sub UpdateDatePanel(ByVal e As System.Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles StartDatePicker.SelectedDateChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        If StartDatePicker.SelectedDate = Date.MinValue Then
            StartDateHintLabel.Visibility = Windows.Visibility.Visible
        Else
            StartDateHintLabel.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    Private Sub ToggleSubtypePanel(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.SelectionChangedEventArgs) Handles SchoolCombo.SelectionChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' CStr of a missing selection gives Nothing, and VB string comparison treats Nothing as
        ' equal to String.Empty, so both "no selection" and an empty item show the hint.
        If CStr(SchoolCombo.SelectedItem) = String.Empty Then
            TeamHintLabel.Visibility = Windows.Visibility.Visible
        Else
            TeamHintLabel.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    Private Sub UpdateCheckboxPanel(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.TextChangedEventArgs) Handles RegionBox.TextChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' IsChecked is a nullable Boolean: checked always hides the label, unchecked falls back to
        ' whether RegionBox is empty, and an indeterminate state matches neither branch and leaves
        ' the label as it was.
        If AgreeCheck.IsChecked = True Then
            BirthdayLabel.Visibility = Windows.Visibility.Hidden
        ElseIf AgreeCheck.IsChecked = False Then
            If RegionBox.Text = String.Empty Then
                BirthdayLabel.Visibility = Windows.Visibility.Visible
            Else
                BirthdayLabel.Visibility = Windows.Visibility.Hidden
            End If
        End If
    End Sub

    Private Sub UpdateImageVisibility(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.TextChangedEventArgs) Handles UnitTextBox.TextChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            If UnitTextBox.Text = String.Empty Then
                ' Account index 0 is treated like no account: only then are the unit and file path
                ' hints needed for an empty box. A real profile supplies the unit, so the hints
                ' stay hidden. LoadSelectedProfile applies the same rule when the account changes.
                If AccountComboBox.SelectedIndex = -1 Or AccountComboBox.SelectedIndex = 0 Then
                    UnitLabel.Visibility = Windows.Visibility.Visible
                    FilePathLabel.Visibility = Windows.Visibility.Visible
                Else
                    UnitLabel.Visibility = Windows.Visibility.Hidden
                    FilePathLabel.Visibility = Windows.Visibility.Hidden
                End If
            ElseIf UnitTextBox.Text <> String.Empty Then
                UnitLabel.Visibility = Windows.Visibility.Hidden
                FilePathLabel.Visibility = Windows.Visibility.Hidden
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Unlike its neighbours, this handler does not set the thread culture. It shows UsernameLabel
    ''' when the unit selection is missing or empty.
    ''' </summary>
    Private Sub ToggleFirstChoicePanel(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.SelectionChangedEventArgs) Handles UnitComboBox.SelectionChanged
        If CStr(UnitComboBox.SelectedItem) = String.Empty Then
            UsernameLabel.Visibility = Windows.Visibility.Visible
        Else
            UsernameLabel.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    Private Sub UpdateSecondDatePanel(ByVal e As System.Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles EndDatePicker.SelectedDateChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        If EndDatePicker.SelectedDate = Date.MinValue Then
            SchoolLabel.Visibility = Windows.Visibility.Visible
        Else
            SchoolLabel.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    Private Sub UpdateSecondChoicePanel(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.SelectionChangedEventArgs) Handles ClassComboBox.SelectionChanged, TeamComboBox.SelectionChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' The difficulty hint appears only when a class is chosen but the team is missing. With no
        ' class selected, it stays hidden whatever the team combo holds. Both combos route here so
        ' the hint follows either change.
        If CStr(ClassComboBox.SelectedItem) = String.Empty Then
            DifficultyLabel.Visibility = Windows.Visibility.Hidden
        ElseIf CStr(TeamComboBox.SelectedItem) = String.Empty Then
            DifficultyLabel.Visibility = Windows.Visibility.Visible
        Else
            DifficultyLabel.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    Private Sub EnableOwnerWindow(ByVal e As System.Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        ' Owner must have been set when the popup was shown; if it is Nothing, this line throws.
        ' Focus is returned so the owner window can take input again.
        Me.Owner.IsEnabled = True
        Me.Owner.Focus()
    End Sub

    Private Sub ShowVisibilityWarning(ByVal e As System.Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles BalanceOffCheck.Checked
        ' IsLoaded keeps the message from appearing when the box is checked during window load.
        ' The ButtonCanvas test limits it to the setup stage, before a successful submit hides
        ' that canvas.
        If Me.IsLoaded And ButtonCanvas.Visibility = Windows.Visibility.Visible Then
            MsgBox(StringDecoder.GetString(1203312287))
        End If
    End Sub

    ''' <summary>
    ''' Runs on each account change and decides whether the language, difficulty and unit combos
    ''' come from a stored profile (locked) or from the _draft values (editable). It then refreshes
    ''' the flag image and the balance.
    ''' </summary>
    Private Sub LoadSelectedProfile(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.SelectionChangedEventArgs) Handles AccountComboBox.SelectionChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' The one counter is reused by all the search loops below.
        Dim i As Integer = 0
        Try

            If CStr(DifficultyComboBox.SelectedItem) = String.Empty Then
                ServerSelectLabel.Visibility = Windows.Visibility.Visible
            Else
                ServerSelectLabel.Visibility = Windows.Visibility.Hidden
            End If

            ' Indexes other than -1 and 0 select a stored profile. The same index is used directly
            ' into BatchProcessor.AccountTypes and UnitTitles, so those arrays must line up with
            ' the combo's item order.
            If AccountComboBox.SelectedIndex <> -1 And AccountComboBox.SelectedIndex <> 0 Then
                ' The typed unit is cleared because the profile's unit title is selected in
                ' UnitComboBox instead.
                UnitTextBox.Text = String.Empty
                UnitLabel.Visibility = Windows.Visibility.Hidden
                FilePathLabel.Visibility = Windows.Visibility.Hidden
                ' Maps the profile's account type to one of the four language entries; a type that
                ' matches none of them leaves LanguageComboBox's selection untouched.
                Select Case BatchProcessor.AccountTypes(AccountComboBox.SelectedIndex)
                    Case StringDecoder.GetString(1203340776) : LanguageComboBox.SelectedIndex = 0
                    Case StringDecoder.GetString(1203340676) : LanguageComboBox.SelectedIndex = 1
                    Case StringDecoder.GetString(1203340685) : LanguageComboBox.SelectedIndex = 2
                    Case StringDecoder.GetString(1203340690) : LanguageComboBox.SelectedIndex = 3
                End Select

                ' The match test runs before the last-index test, so a match on the final item
                ' still wins. With no match, the last pass selects item 0; for example, with 3
                ' items and no match, i = 2 selects item 0. An empty combo skips the loop and
                ' selects nothing.
                For i = 0 To UnitComboBox.Items.Count - 1
                    If CStr(UnitComboBox.Items.Item(i)) = BatchProcessor.UnitTitles(AccountComboBox.SelectedIndex) Then
                        UnitComboBox.SelectedItem = UnitComboBox.Items.Item(i)
                        Exit For
                    End If

                    If i = UnitComboBox.Items.Count - 1 Then
                        UnitComboBox.SelectedItem = UnitComboBox.Items.Item(0)
                    End If
                Next i

                ' Locking happens after the values are set, so the user sees the profile's values
                ' but cannot change them while this account is chosen.
                LanguageComboBox.IsEnabled = False
                DifficultyComboBox.IsEnabled = False
                UnitComboBox.IsEnabled = False

                ' A missing selection converts to Nothing and compares equal to Nothing, so the
                ' flag lookup runs only when a non-empty difficulty item is selected.
                If CStr(DifficultyComboBox.SelectedItem) <> Nothing Then
                    ' Scans entries 0 through 200 of RecordStore.CountryNames. Both sides are
                    ' converted to proper case so that a difference only in letter case still
                    ' matches. The first match wins, and with no match the current flag is kept.
                    For countryIndex As Integer = 0 To 200
                        If StrConv(RecordStore.CountryNames(countryIndex), vbProperCase) = StrConv(CStr(DifficultyComboBox.SelectedItem), vbProperCase) Then
                            Dim nationality As New Windows.Media.Imaging.BitmapImage
                            nationality.BeginInit()
                            ' BeginInit and EndInit bracket the UriSource assignment, which
                            ' BitmapImage requires when it is set after construction. The path is
                            ' absolute, built from the application base directory and the entry's
                            ' flag file name at the same index.
                            nationality.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & RecordStore.FlagFiles(countryIndex), UriKind.Absolute)
                            nationality.EndInit()
                            FlagImage.Stretch = Windows.Media.Stretch.Fill
                            FlagImage.Source = nationality
                            FlagImage.ToolTip = RecordStore.CountryNames(countryIndex) & StringDecoder.GetString(1203311647)
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Without a stored profile, the combos become editable again and are restored from
                ' the _draft fields, using the same match-or-item-0 search as above.
                LanguageComboBox.IsEnabled = True
                DifficultyComboBox.IsEnabled = True
                UnitComboBox.IsEnabled = True

                Select Case _draftCountry
                    Case StringDecoder.GetString(1203340776) : LanguageComboBox.SelectedIndex = 0
                    Case StringDecoder.GetString(1203340676) : LanguageComboBox.SelectedIndex = 1
                    Case StringDecoder.GetString(1203340685) : LanguageComboBox.SelectedIndex = 2
                    Case StringDecoder.GetString(1203340690) : LanguageComboBox.SelectedIndex = 3
                End Select

                For i = 0 To DifficultyComboBox.Items.Count - 1
                    If CStr(DifficultyComboBox.Items.Item(i)) = _draftContinent Then
                        DifficultyComboBox.SelectedItem = DifficultyComboBox.Items.Item(i)
                        Exit For
                    End If

                    If i = DifficultyComboBox.Items.Count - 1 Then
                        DifficultyComboBox.SelectedItem = DifficultyComboBox.Items.Item(0)
                    End If
                Next i

                For i = 0 To UnitComboBox.Items.Count - 1
                    If CStr(UnitComboBox.Items.Item(i)) = _draftGenre Then
                        UnitComboBox.SelectedItem = UnitComboBox.Items.Item(i)
                        Exit For
                    End If

                    If i = UnitComboBox.Items.Count - 1 Then
                        UnitComboBox.SelectedItem = UnitComboBox.Items.Item(0)
                    End If
                Next i

                ' The unit and file path hints are needed only while the box is empty, the same
                ' rule UpdateImageVisibility applies on text changes.
                If UnitTextBox.Text = String.Empty Then
                    FilePathLabel.Visibility = Windows.Visibility.Visible
                    UnitLabel.Visibility = Windows.Visibility.Visible
                Else
                    UnitLabel.Visibility = Windows.Visibility.Hidden
                    FilePathLabel.Visibility = Windows.Visibility.Hidden
                End If

                If CStr(DifficultyComboBox.SelectedItem) <> Nothing Then
                    For flagIndex As Integer = 0 To 200
                        If StrConv(RecordStore.CountryNames(flagIndex), vbProperCase) = StrConv(CStr(DifficultyComboBox.SelectedItem), vbProperCase) Then
                            Dim nationality As New Windows.Media.Imaging.BitmapImage
                            nationality.BeginInit()
                            nationality.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & RecordStore.FlagFiles(flagIndex), UriKind.Absolute)
                            nationality.EndInit()
                            FlagImage.Stretch = Windows.Media.Stretch.Fill
                            FlagImage.Source = nationality
                            FlagImage.ToolTip = RecordStore.CountryNames(flagIndex) & StringDecoder.GetString(1203311647)
                            Exit For
                        End If
                    Next
                End If
            End If

            ' Every account change unchecks CustomCheckBox and disables BalanceUpDown, whichever
            ' branch ran above.
            CustomCheckBox.IsChecked = False
            BalanceUpDown.IsEnabled = False

            ' No selection, or the item matching this fixed text, gets the fixed default balance
            ' text. Any other account looks its balance up by code.
            If AccountComboBox.SelectedIndex = -1 Or CStr(AccountComboBox.SelectedItem) = StringDecoder.GetString(1203311305) Then
                UnitLabel.Visibility = Windows.Visibility.Visible
                ' The default balance is written whether or not the combos are locked.
                Me.BalanceUpDown.Text = StringDecoder.GetString(1203363732)
            Else
                ' Searches entries 0 through 40 of BatchProcessor.AccountCodes by the selected
                ' item's text and copies the balance at the same index. With no match,
                ' BalanceUpDown keeps its previous text.
                For i = 0 To 40
                    If BatchProcessor.AccountCodes(i) = CStr(AccountComboBox.SelectedItem) Then
                        Me.BalanceUpDown.Text = BatchProcessor.BalanceTotals(i)
                        Exit For
                    End If
                Next i
                UnitLabel.Visibility = Windows.Visibility.Hidden
            End If

        Catch ex As Exception
            ' An exception here, such as an index past the end of one of the arrays, is logged and
            ' the remaining steps of the handler are skipped.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub ToggleEmptySelectionNotice(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.SelectionChangedEventArgs) Handles GoalCombo.SelectionChanged
        'Forcing a specific culture within a thread (prevent for having to use Control Panel\Regional & Language)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' The hint shows only while nothing is selected in GoalCombo.
        If GoalCombo.SelectedIndex = -1 Then
            GoalHintLabel.Visibility = Windows.Visibility.Visible
        Else
            GoalHintLabel.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Does not change any control. It posts a popup request through shared RecordStore state: the
    ''' mode and message are written before PopupPending is raised, so code that reacts to the flag
    ''' finds them already set.
    ''' </summary>
    Private Sub ResetDefaults(ByVal e As System.Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles InfoButton.Click
        RecordStore.PopupMode = 10
        RecordStore.PopupMessage = StringDecoder.GetString(1203310482)
        RecordStore.PopupPending = True
    End Sub
End Class
