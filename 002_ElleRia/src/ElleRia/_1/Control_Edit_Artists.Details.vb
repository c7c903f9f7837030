' Fills the artist edit form from parallel lists held in AppState and resets it for a new entry.
' When the list selection changes, LoadArtistDetails looks for the index whose TextList8 and
' TextList9 values, joined by one space, equal the selected list text, then copies that record's
' fields into text boxes, up-down controls, check boxes and combo boxes. On load, ShowEntryPanel
' calls PopulateEntries and shows the preview canvas. AddNewArtist appends a placeholder entry,
' resets every field to a default and selects the new entry. Each handler forces the en-US culture
' on the current thread first and passes any exception text to CryptoHelper.cjh instead of
' rethrowing it.
Imports System.Globalization
Imports System.Windows
Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Artists
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Read only in AddNewArtist, right after UpdateCount, where it is compared against the
    ''' 3000-entry limit.
    ''' </summary>
    Private count As Integer

    ''' <summary>
    ''' Runs on every selection change in ArtistListBox, including the one AddNewArtist triggers
    ''' when it selects its placeholder entry.
    ''' </summary>
    Private Sub LoadArtistDetails(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles ArtistListBox.SelectionChanged
        ' Forcing en-US means the implicit Date and Integer to text conversions below format the
        ' same way whatever the machine's regional settings are.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim z = 0
        Dim itemIndex = 0
        Try
            ' Clearing the status combo first means a record with an unrecognised TextList16
            ' value, or no matching record at all, leaves it empty instead of showing the previous
            ' record's status.
            SetComboBox03.SelectedItem = Nothing

            ' The range 0 to 3000 is inclusive, so 3001 indexes are checked. The joined text
            ' always contains the space, so a cleared selection (CStr gives "") matches no record.
            ' For example, TextList8 "Ann" and TextList9 "Lee" match the list text "Ann Lee".
            For z = 0 To 3000 Step +1
                If AppState.TextList8(z) & " " & AppState.TextList9(z) = CStr(ArtistListBox.SelectedItem) Then
                    ' Both lists are refilled before any field is copied. PopulateNameList runs
                    ' again before SetComboBox04 is matched.
                    LoadAllEntries()
                    PopulateNameList()
                    NameTextBox.Text = AppState.TextList8(z)
                    DetailTextBox.Text = AppState.TextList9(z)
                    ' The birth date is kept as a yyyy-MM-dd key, e.g. 1990-03-07, separately from
                    ' the picker text.
                    _currentKey = AppState.StampList2(z).ToString("yyyy-MM-dd")
                    BirthDatePicker.Text = AppState.StampList2(z)
                    ' Only two values are mapped. Any other value leaves GenreComboBox at whatever
                    ' index it already had.
                    If AppState.TextList12(z) = "Pre Paid Member" Then
                        GenreComboBox.SelectedIndex = 0
                    ElseIf AppState.TextList12(z) = "One Time Purchase" Then
                        GenreComboBox.SelectedIndex = 1
                    End If
                    ' Four package strings map to indexes 0 to 3. An unmatched value keeps the
                    ' previous FilterComboBox index.
                    If AppState.TextList10(z) = "No Subscriptions" Then
                        FilterComboBox.SelectedIndex = 0

                    ElseIf AppState.TextList10(z) = "BRIBEREX Package" Then
                        FilterComboBox.SelectedIndex = 1

                    ElseIf AppState.TextList10(z) = "MS Package" Then
                        FilterComboBox.SelectedIndex = 2

                    ElseIf AppState.TextList10(z) = "Mentoring Package" Then
                        FilterComboBox.SelectedIndex = 3

                    End If
                    ' Receives the same raw TextList10 value used for FilterComboBox just above.
                    PopulateCountries(AppState.TextList10(z))

                    ' Linear search by string equality; if no item matches TextList11,
                    ' SortComboBox keeps its previous selection.
                    For itemIndex = 0 To SortComboBox.Items.Count - 1 Step +1
                        If CStr(SortComboBox.Items(itemIndex)) = AppState.TextList11(z) Then
                            SortComboBox.SelectedItem = SortComboBox.Items(itemIndex).ToString
                            Exit For
                        End If

                    Next


                    ' The stored numbers are assigned to Text through implicit conversion to their
                    ' string form.
                    YearUpDown.Text = AppState.IntList20(z)
                    DetailUpDown.Text = AppState.IntList21(z)
                    CountUpDown.Text = AppState.IntList10(z)
                    RatingUpDown.Text = AppState.IntList11(z)
                    WeightUpDown.Text = AppState.IntList12(z)
                    SetIntegerUpDown01.Text = AppState.IntList13(z)
                    SetIntegerUpDown02.Text = AppState.IntList14(z)
                    SetIntegerUpDown03.Text = AppState.IntList15(z)
                    SetIntegerUpDown04.Text = AppState.IntList16(z)
                    SetIntegerUpDown05.Text = AppState.IntList17(z)

                    ' Same first-match search as for SortComboBox, this time keyed on TextList14.
                    For itemIndex = 0 To SetComboBox02.Items.Count - 1 Step +1
                        If SetComboBox02.Items(itemIndex).ToString = AppState.TextList14(z) Then
                            SetComboBox02.SelectedItem = SetComboBox02.Items(itemIndex)
                            Exit For
                        End If
                    Next

                    ' Seven status strings map in order to indexes 0 to 6. Anything else keeps the
                    ' cleared state from the start of the method.
                    If AppState.TextList16(z) = "alive" Then
                        SetComboBox03.SelectedIndex = 0
                    ElseIf AppState.TextList16(z) = "suicide" Then
                        SetComboBox03.SelectedIndex = 1
                    ElseIf AppState.TextList16(z) = "murdered" Then
                        SetComboBox03.SelectedIndex = 2
                    ElseIf AppState.TextList16(z) = "shot" Then
                        SetComboBox03.SelectedIndex = 3
                    ElseIf AppState.TextList16(z) = "from heart attack" Then
                        SetComboBox03.SelectedIndex = 4
                    ElseIf AppState.TextList16(z) = "from cancer" Then
                        SetComboBox03.SelectedIndex = 5
                    ElseIf AppState.TextList16(z) = "another way" Then
                        SetComboBox03.SelectedIndex = 6
                    End If

                    ' True selects index 0 and any other value selects index 1, so SetComboBox01
                    ' always gets a selection.
                    If AppState.FlagList6(z) = True Then

                        SetComboBox01.SelectedIndex = 0


                    Else
                        SetComboBox01.SelectedIndex = 1

                    End If

                    SetIntegerUpDown08.Text = AppState.IntList23(z)
                    SetIntegerUpDown10.Text = AppState.IntList24(z)
                    SetIntegerUpDown09.Text = AppState.IntList26(z)
                    SetIntegerUpDown11.Text = AppState.IntList25(z)

                    ' FlagList3 chooses between two fillings. When it is set, the long fields show
                    ' fixed texts and SetIntegerUpDown14 takes LongList5. Otherwise LongList8,
                    ' LongList9 and LongList6 are shown and IntList33 is clamped.
                    If AppState.FlagList3(z) Then
                        SetIntegerUpDown12.Text = AppState.IntList31(z)
                        SetIntegerUpDown13.Text = AppState.IntList32(z)
                        SetLongUpDown01.Text = "No Data yet"
                        SetLongUpDown02.Text = StringTable.amp(1090255725)
                        SetIntegerUpDown14.Text = AppState.LongList5(z)
                        SetIntegerUpDown15.Text = "No Data yet"
                        SetCheckBox03.IsChecked = True
                    Else
                        SetIntegerUpDown12.Text = AppState.IntList31(z)
                        SetIntegerUpDown13.Text = AppState.IntList32(z)
                        SetLongUpDown01.Text = AppState.LongList8(z)
                        SetLongUpDown02.Text = AppState.LongList9(z)
                        SetIntegerUpDown14.Text = AppState.LongList6(z)
                        ' The clamp writes back into AppState, so loading a record can change its
                        ' stored value. For example, with Minimum 0 and Maximum 100, a stored 150
                        ' becomes 100.
                        If AppState.IntList33(z) < SetIntegerUpDown15.Minimum Then
                            AppState.IntList33(z) = SetIntegerUpDown15.Minimum
                        End If
                        If AppState.IntList33(z) > SetIntegerUpDown15.Maximum Then
                            AppState.IntList33(z) = SetIntegerUpDown15.Maximum
                        End If
                        SetIntegerUpDown15.Text = AppState.IntList33(z)
                        SetCheckBox03.IsChecked = False
                    End If
                    ' Runs after either branch, so SetIntegerUpDown15 always ends up showing
                    ' IntList33, including when FlagList3 is set.
                    SetIntegerUpDown15.Text = AppState.IntList33(z)

                    ' First-match search of SetComboBox05 against TextList15; no match keeps the
                    ' prior selection.
                    For itemIndex = 0 To SetComboBox05.Items.Count - 1 Step +1
                        If CStr(SetComboBox05.Items(itemIndex)) = AppState.TextList15(z) Then
                            SetComboBox05.SelectedItem = SetComboBox05.Items(itemIndex)
                            Exit For
                        End If
                    Next

                    PopulateNameList()

                    For itemIndex = 0 To SetComboBox04.Items.Count - 1 Step +1
                        If CStr(SetComboBox04.Items(itemIndex)) = AppState.TextList17(z) Then
                            SetComboBox04.SelectedItem = SetComboBox04.Items(itemIndex)
                            Exit For
                        End If
                    Next

                    ' Both states of FlagList5 are covered, giving index 0 for True and index 1
                    ' for False.
                    If AppState.FlagList5(z) = True Then
                        SetComboBox06.SelectedIndex = 0
                    ElseIf AppState.FlagList5(z) = False Then
                        SetComboBox06.SelectedIndex = 1
                    End If

                    SetIntegerUpDown06.Text = AppState.IntList53(z)
                    SetIntegerUpDown07.Text = AppState.IntList54(z)
                    ' If a control's text reads back empty after the assignment, the placeholder
                    ' text is shown instead.
                    If SetIntegerUpDown06.Text = String.Empty Then
                        SetIntegerUpDown06.Text = "No Data yet"
                    End If
                    If SetIntegerUpDown07.Text = String.Empty Then
                        SetIntegerUpDown07.Text = "No Data yet"
                    End If

                    ' Each flag is assigned straight to IsChecked, so the boxes mirror the stored
                    ' values.
                    SetCheckBox01.IsChecked = AppState.FlagList18(z)
                    SetCheckBox02.IsChecked = AppState.FlagList19(z)

                    ' A non-empty TextList25 selects index 1 in SetComboBox07 and picks
                    ' SetComboBox08 from three table strings. A value matching none of them leaves
                    ' SetComboBox08 unchanged.
                    If AppState.TextList25(z) <> String.Empty Then
                        SetComboBox07.SelectedIndex = 1
                        Select Case AppState.TextList25(z)
                            Case String.Empty, StringTable.amp(1090255036)
                                SetComboBox08.SelectedIndex = 0
                            Case StringTable.amp(1090254981)
                                SetComboBox08.SelectedIndex = 1
                            Case StringTable.amp(1090255000)
                                SetComboBox08.SelectedIndex = 2
                        End Select
                        SetIntegerUpDown16.Text = AppState.IntList55(z)
                        SetLongUpDown03.Text = AppState.LongList34(z)
                    Else
                        SetComboBox07.SelectedIndex = 0
                        SetComboBox08.SelectedIndex = 0
                        SetIntegerUpDown16.Text = "No Data yet"
                        SetLongUpDown03.Text = "No Data yet"
                    End If

                    ' Six values, some literal and some from StringTable.amp, map to indexes 0 to
                    ' 5. An unmatched value leaves SetComboBox09 as it was.
                    Select Case AppState.TextList26(z)
                        Case StringTable.amp(1090255084)
                            SetComboBox09.SelectedIndex = 0
                        Case "Mentoring Package"
                            SetComboBox09.SelectedIndex = 1
                        Case "MS Package"
                            SetComboBox09.SelectedIndex = 2
                        Case StringTable.amp(1090255073)
                            SetComboBox09.SelectedIndex = 3
                        Case "No Subscriptions"
                            SetComboBox09.SelectedIndex = 4
                        Case StringTable.amp(1090255091)
                            SetComboBox09.SelectedIndex = 5
                    End Select

                    If AppState.TextList27(z) <> String.Empty Then
                        For itemIndex = 0 To SetComboBox10.Items.Count - 1 Step +1
                            ' Compares the Object item with the string through late-bound
                            ' equality.
                            If SetComboBox10.Items(itemIndex) = AppState.TextList27(z) Then
                                SetComboBox10.SelectedIndex = itemIndex
                                Exit For
                            End If
                        Next
                    Else
                        ' An index of -1 clears SetComboBox10 when no value is stored.
                        SetComboBox10.SelectedIndex = -1
                    End If

                    NameTextBox.Focus()
                    ' Stops at the first matching index, so with duplicate names only the lowest
                    ' index is shown.
                    Exit For
                End If
            Next


        Catch ex As Exception
            ' The prefix text, the exception message and its full ToString output are joined and
            ' passed on. Fields filled before the failure keep their new values.
            CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & " " & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Loaded handler that fills the entry list and chooses which canvas is visible at start.
    ''' </summary>
    Private Sub ShowEntryPanel(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            ' An empty argument is passed to PopulateEntries before any canvas is shown.
            PopulateEntries(String.Empty)
            ' The preview canvas is made visible and SetCanvas01 collapsed, so the form opens on
            ' the preview.
            PreviewCanvas.Visibility = Visibility.Visible
            SetCanvas01.Visibility = Visibility.Collapsed
        Catch ex As Exception
            CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & " " & ex.ToString)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Adds a placeholder entry and resets the form unless the entry count has reached the limit.
    ''' </summary>
    Private Sub AddNewArtist(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bNewArtist.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            ' Refreshes count before the limit test so it reflects the current list.
            UpdateCount()

            ' With count 2999 an entry is still added; with count 3000 the message box is shown
            ' instead.
            If count < 3000 Then

                ' The placeholder text goes at the end of the list, the position selected at the
                ' end of this block.
                ArtistListBox.Items.Add("New Client...")
                NameTextBox.Text = String.Empty
                DetailTextBox.Text = String.Empty
                ' The default birth date is the current date and time minus twenty years.
                BirthDatePicker.Text = Now.AddYears(-20)

                ' Combos are reset to index 0 rather than cleared, so each one starts with a
                ' definite default choice.
                GenreComboBox.SelectedIndex = 0

                FilterComboBox.SelectedIndex = 0

                SortComboBox.SelectedIndex = 0

                PopulateCountries("No Subscriptions")
                ' These two defaults and the long and integer defaults below come from
                ' StringTable.amp lookups, not literals.
                YearUpDown.Text = StringTable.amp(1090255730)
                DetailUpDown.Text = StringTable.amp(1090255730)

                CountUpDown.Text = "No Data yet"
                RatingUpDown.Text = "No Data yet"

                WeightUpDown.Text = "No Data yet"
                SetIntegerUpDown01.Text = "No Data yet"
                SetIntegerUpDown02.Text = "No Data yet"
                SetIntegerUpDown03.Text = "No Data yet"
                SetIntegerUpDown04.Text = "No Data yet"
                SetIntegerUpDown05.Text = "No Data yet"

                SetComboBox02.SelectedIndex = 0

                SetComboBox01.SelectedIndex = 0

                SetComboBox03.SelectedIndex = 0

                SetIntegerUpDown08.Text = "No Data yet"
                SetIntegerUpDown10.Text = "No Data yet"
                SetIntegerUpDown09.Text = "No Data yet"
                SetIntegerUpDown11.Text = "No Data yet"
                SetIntegerUpDown12.Text = "No Data yet"
                SetIntegerUpDown13.Text = "No Data yet"
                SetLongUpDown01.Text = StringTable.amp(1090255730)
                SetLongUpDown02.Text = StringTable.amp(1090255730)
                SetIntegerUpDown14.Text = StringTable.amp(1090255688)
                SetIntegerUpDown15.Text = StringTable.amp(1090255681)

                ' Here PopulateNameList runs before LoadAllEntries, the reverse of the order used
                ' in LoadArtistDetails.
                PopulateNameList()
                SetComboBox04.SelectedItem = String.Empty
                SetCheckBox03.IsChecked = False
                LoadAllEntries()
                SetComboBox05.SelectedItem = String.Empty
                SetComboBox06.SelectedIndex = 0

                ArtistListBox.Focus()

                ' Selecting the last item, the placeholder just added, raises SelectionChanged, so
                ' LoadArtistDetails scans for it.
                ArtistListBox.SelectedItem = ArtistListBox.Items(ArtistListBox.Items.Count - 1)
                ' UpdateCount is called again now that the list holds the new entry.
                Call UpdateCount()
            Else
                ' Reached when count is 3000 or more; no entry is added.
                MsgBox("This information can not be added to the database.  If you would like to add more,  please contact Contoso Studio.")
            End If
        Catch ex As Exception
            ' Errors are passed on in the same form as in the other handlers, and the form keeps
            ' whatever defaults were already set.
            CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & " " & ex.ToString)
        Finally

        End Try
    End Sub

End Class
End Namespace
