' Loads the artist editor's combo boxes from shared AppState arrays and writes the edited control
' values back into those arrays at one slot. PopulateNameList fills SetComboBox04 from
' TextList137. PopulateEntries rebuilds GenreComboBox from paired TextList8/TextList9 entries,
' either in stored order or sorted, then refills fixed option lists and calls UpdateCount.
' SaveEntry copies every control into the parallel arrays at index x2project and refreshes that
' entry's label in GenreComboBox. Each method first sets the thread's cultures and reports any
' exception instead of letting it escape.
Imports System.Windows
Imports System.Windows.Controls

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Artists
    Inherits UserControl


    Private Sub PopulateNameList()

        ' Both cultures are set from the same table entry on every call, so later list sorting
        ' here and the CDate/CInt parsing in SaveEntry follow that culture no matter which method
        ' ran first on this thread.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringTable.GetString(1090254260), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringTable.GetString(1090254260), True)


        ' Clearing first lets the method be called again without duplicating items.
        SetComboBox04.Items.Clear()

        Dim labelSlot As Integer = 0

        Try
            ' Reads slots 0 to 40 inclusive (41 entries) and skips empty ones so gaps never become
            ' blank items; if TextList137 is shorter, the index exception is reported by the Catch
            ' and the items already added stay in the list.
            For labelSlot = 0 To 40
                If AppState.TextList137(labelSlot) <> String.Empty Then
                    SetComboBox04.Items.Add(AppState.TextList137(labelSlot))
                End If
            Next
        Catch ex As Exception
            ' The report joins ex.Message and the full ex.ToString() text with a table separator,
            ' and the method then returns normally.
            CryptoHelper.MessageBox1(StringTable.GetString(1090255281) & ex.Message & StringTable.GetString(1090255256) & ex.ToString())
        Finally

            labelSlot = 0
        End Try

    End Sub

    ''' <summary>
    ''' filterText selects how GenreComboBox is rebuilt: an empty string lists entries in stored
    ''' order, one specific table string lists them sorted, and any other value leaves GenreComboBox
    ''' empty.
    ''' </summary>
    Private Sub PopulateEntries(ByVal filterText As String)

        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringTable.GetString(1090254260), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringTable.GetString(1090254260), True)


        Dim artistSlot As Integer = 0
        Dim nameSlot As Integer = 0
        Dim nameList As String()
        ' New String(2000) creates 2001 slots (0 to 2000), all Nothing; VB treats Nothing =
        ' String.Empty as True, so untouched slots count as free.
        nameList = New String(2000) {}

        Try

            ' Stored before anything that can throw, so the filter is recorded even if the rebuild
            ' fails.
            _currentFilter = filterText

            GenreComboBox.Items.Clear()

            If filterText = String.Empty Then
                ' Scans slots 0 to 3000 and adds each non-empty name as "name + separator +
                ' TextList9" in slot order.
                For artistSlot = 0 To 3000
                    If (AppState.TextList8(artistSlot) <> String.Empty) Then
                        GenreComboBox.Items.Add(AppState.TextList8(artistSlot) & StringTable.GetString(1090255256) & AppState.TextList9(artistSlot))
                        ' Each label goes into the first free nameList slot; once all 2001 slots
                        ' are used, the inner loop ends without placing it and further names are
                        ' dropped from the sorted list.
                        For nameSlot = 0 To 2000
                            If (nameList(nameSlot) = String.Empty) Then
                                nameList(nameSlot) = AppState.TextList8(artistSlot) & StringTable.GetString(1090255256) & AppState.TextList9(artistSlot)
                                Exit For
                            End If
                        Next
                    End If
                Next
            ElseIf (filterText = StringTable.GetString(1090255187)) Then
                ' Sorted mode: labels are collected first and only added to the combo box after
                ' sorting.
                For artistSlot = 0 To 3000
                    If (AppState.TextList8(artistSlot) <> String.Empty) Then
                        For nameSlot = 0 To 2000
                            If (nameList(nameSlot) = String.Empty) Then
                                nameList(nameSlot) = AppState.TextList8(artistSlot) & StringTable.GetString(1090255256) & AppState.TextList9(artistSlot)
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Unfilled slots are Nothing, which the default string comparer orders before any
                ' text, so they sort to the front; the comparison follows the culture set at the
                ' top.
                Array.Sort(nameList)
                GenreComboBox.Items.Clear()
                For nameSlot = 0 To 2000
                    ' Skips the Nothing slots left at the front by the sort.
                    If (nameList(nameSlot) <> String.Empty) Then
                        GenreComboBox.Items.Add(nameList(nameSlot))
                    End If
                Next
            End If

            ' The option lists below are rebuilt on every call regardless of filterText; SaveEntry
            ' compares SetComboBox07's selection against the second entry added here.
            SetComboBox07.Items.Clear()
            SetComboBox07.Items.Add(StringTable.GetString(1090255036))
            SetComboBox07.Items.Add(StringTable.GetString(1090255027))

            SetComboBox08.Items.Clear()
            SetComboBox08.Items.Add(StringTable.GetString(1090255036))
            SetComboBox08.Items.Add(StringTable.GetString(1090254981))
            SetComboBox08.Items.Add(StringTable.GetString(1090255000))

            SetComboBox09.Items.Clear()
            SetComboBox09.Items.Add(StringTable.GetString(1090255084))
            SetComboBox09.Items.Add(StringTable.GetString(1090255176))
            SetComboBox09.Items.Add(StringTable.GetString(1090255152))
            SetComboBox09.Items.Add(StringTable.GetString(1090255073))
            SetComboBox09.Items.Add(StringTable.GetString(1090255248))
            SetComboBox09.Items.Add(StringTable.GetString(1090255091))

            SetComboBox02.Items.Clear()
            SetComboBox02.Items.Add(StringTable.GetString(1090255071))
            SetComboBox02.Items.Add(StringTable.GetString(1090255061))
            SetComboBox02.Items.Add(StringTable.GetString(1090254891))
            SetComboBox02.Items.Add(StringTable.GetString(1090254909))
            SetComboBox02.Items.Add(StringTable.GetString(1090254897))
            SetComboBox02.Items.Add(StringTable.GetString(1090254850))
            SetComboBox02.Items.Add(StringTable.GetString(1090254873))
            SetComboBox02.Items.Add(StringTable.GetString(1090254956))
            SetComboBox02.Items.Add(StringTable.GetString(1090254947))
            SetComboBox02.Items.Add(StringTable.GetString(1090254967))
            SetComboBox02.Items.Add(StringTable.GetString(1090254923))
            SetComboBox02.Items.Add(StringTable.GetString(1090254941))
            SetComboBox02.Items.Add(StringTable.GetString(1090255790))
            SetComboBox02.Items.Add(StringTable.GetString(1090255779))
            SetComboBox02.Items.Add(StringTable.GetString(1090255794))
            SetComboBox02.Items.Add(StringTable.GetString(1090255752))
            SetComboBox02.Items.Add(StringTable.GetString(1090255775))

            ' Reached only when every fill above succeeded; an exception skips the count update.
            UpdateCount()

        Catch ex As Exception
            CryptoHelper.MessageBox1(StringTable.GetString(1090255281) & ex.Message & StringTable.GetString(1090255256) & ex.ToString())
        Finally
            artistSlot = 0
        End Try
    End Sub

    ''' <summary>
    ''' x2project must be a valid index into every AppState array written here; an exception at any
    ''' step stops the save midway, leaving fields already written changed.
    ''' </summary>
    Private Sub SaveEntry(ByVal x2project As Integer)
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringTable.GetString(1090254260), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringTable.GetString(1090254260), True)


        Dim listIndex As Integer = 0

        Try

            ' Basic Artist Data
            Dim n2 As String = GenreComboBox.Text
            ' GenreComboBox shows "name + separator + detail", so the stored detail suffix is
            ' stripped to recover just the name; e.g. text "Name<sep>Old" with TextList9 "Old"
            ' saves "Name". This must use the old TextList9 before the next line overwrites it.
            Dim n2suffix As String = StringTable.GetString(1090255256) & AppState.TextList9(x2project)
            ' Ordinal comparison keeps the suffix match independent of the culture set above.
            If n2.EndsWith(n2suffix, StringComparison.Ordinal) Then n2 = n2.Substring(0, n2.Length - n2suffix.Length)
            AppState.TextList8(x2project) = n2
            AppState.TextList9(x2project) = DetailTextBox.Text
            ' CDate parses the picker text using the current culture, and unparsable text throws
            ' and aborts the save.
            AppState.StampList2(x2project) = CDate(BirthDatePicker.Text)

            ' Only indexes 0 and 1 are mapped; any other selection, including none (-1), leaves
            ' TextList12 unchanged.
            If GenreComboBox.SelectedIndex = 0 Then
                AppState.TextList12(x2project) = StringTable.GetString(1090255762)
            ElseIf GenreComboBox.SelectedIndex = 1 Then
                AppState.TextList12(x2project) = StringTable.GetString(1090255849)
            End If

            ' Caption Info
            If (FilterComboBox.SelectedIndex = 0) Then
                AppState.TextList10(x2project) = StringTable.GetString(1090255248)
            ElseIf (FilterComboBox.SelectedIndex = 1) Then
                AppState.TextList10(x2project) = StringTable.GetString(1090255346)
            ElseIf (FilterComboBox.SelectedIndex = 2) Then
                AppState.TextList10(x2project) = StringTable.GetString(1090255152)
            ElseIf (FilterComboBox.SelectedIndex = 3) Then
                AppState.TextList10(x2project) = StringTable.GetString(1090255176)
            End If

            AppState.TextList11(x2project) = CStr(SortComboBox.SelectedItem)
            ' CInt on control text throws on blank or non-numeric input, which the Catch reports,
            ' skipping every later field.
            AppState.IntList20(x2project) = CInt(YearUpDown.Text)
            AppState.IntList21(x2project) = CInt(DetailUpDown.Text)
            AppState.IntList10(x2project) = CInt(CountUpDown.Text)
            AppState.IntList11(x2project) = CInt(RatingUpDown.Text)
            AppState.IntList12(x2project) = CInt(WeightUpDown.Text)
            AppState.IntList13(x2project) = CInt(SetIntegerUpDown01.Text)
            AppState.IntList14(x2project) = CInt(SetIntegerUpDown02.Text)
            AppState.IntList15(x2project) = CInt(SetIntegerUpDown03.Text)
            AppState.IntList16(x2project) = CInt(SetIntegerUpDown04.Text)

            ' Two-entry combo boxes map index 0 to True and 1 to False; with no selection the flag
            ' is left unchanged.
            If (SetComboBox06.SelectedIndex = 0) Then
                AppState.FlagList5(x2project) = True
            ElseIf (SetComboBox06.SelectedIndex = 1) Then
                AppState.FlagList5(x2project) = False
            End If

            AppState.IntList17(x2project) = CInt(SetIntegerUpDown05.Text)

            If (SetComboBox01.SelectedIndex = 0) Then
                AppState.FlagList6(x2project) = True
            ElseIf (SetComboBox01.SelectedIndex = 1) Then
                AppState.FlagList6(x2project) = False
            End If

            AppState.TextList14(x2project) = CStr(SetComboBox02.SelectedItem)
            AppState.IntList23(x2project) = CInt(SetIntegerUpDown08.Text)
            AppState.IntList24(x2project) = CInt(SetIntegerUpDown10.Text)
            AppState.IntList26(x2project) = CInt(SetIntegerUpDown09.Text)
            AppState.IntList25(x2project) = CInt(SetIntegerUpDown11.Text)


            ' IsChecked is a nullable Boolean, so an indeterminate (Nothing) state fails both this
            ' test and the "= False" test below and neither branch's fields are written.
            If (SetCheckBox03.IsChecked = True) Then

                ' When ticked, LongList8 and LongList9 are zeroed and LongList6 is fixed at 15;
                ' the unticked branch takes all three from controls instead.
                AppState.LongList8(x2project) = 0
                AppState.LongList9(x2project) = 0
                AppState.LongList6(x2project) = 15

                ' SelectedItem.ToString throws if nothing is selected, aborting the save through
                ' the Catch.
                AppState.TextList15(x2project) = SetComboBox05.SelectedItem.ToString

                ' Maps SetComboBox03's index 0 to 6 to table strings; the same mapping is repeated
                ' in the unticked branch.
                If (SetComboBox03.SelectedIndex = 0) Then
                    AppState.TextList16(x2project) = StringTable.GetString(1090255866)
                ElseIf (SetComboBox03.SelectedIndex = 1) Then
                    AppState.TextList16(x2project) = StringTable.GetString(1090255823)
                ElseIf (SetComboBox03.SelectedIndex = 2) Then
                    AppState.TextList16(x2project) = StringTable.GetString(1090255809)
                ElseIf (SetComboBox03.SelectedIndex = 3) Then
                    AppState.TextList16(x2project) = StringTable.GetString(1090255826)
                ElseIf (SetComboBox03.SelectedIndex = 4) Then
                    AppState.TextList16(x2project) = StringTable.GetString(1090255659)
                ElseIf (SetComboBox03.SelectedIndex = 5) Then
                    AppState.TextList16(x2project) = StringTable.GetString(1090255677)
                ElseIf (SetComboBox03.SelectedIndex = 6) Then
                    AppState.TextList16(x2project) = StringTable.GetString(1090255629)

                End If

                AppState.FlagList3(x2project) = True

                AppState.IntList53(x2project) = CInt(SetIntegerUpDown06.Text)
                AppState.IntList54(x2project) = CInt(SetIntegerUpDown07.Text)

                AppState.FlagList15(x2project) = False
                AppState.FlagList16(x2project) = False
                AppState.LongList33(x2project) = 0
                AppState.StampList8(x2project) = Nothing
                AppState.StampList9(x2project) = Nothing


                AppState.FlagList17(x2project) = False

                If (SetCheckBox01.IsChecked = True) Then
                    AppState.FlagList18(x2project) = True
                ElseIf (SetCheckBox01.IsChecked = False) Then
                    AppState.FlagList18(x2project) = False
                End If

                If (SetCheckBox02.IsChecked = True) Then
                    AppState.FlagList19(x2project) = True
                ElseIf (SetCheckBox02.IsChecked = False) Then
                    AppState.FlagList19(x2project) = False
                End If

                ' Matches the second item PopulateEntries adds to SetComboBox07; any other
                ' selection, including none, clears the related fields.
                If (CStr(SetComboBox07.SelectedItem) = StringTable.GetString(1090255027)) Then
                    AppState.TextList25(x2project) = CStr(SetComboBox08.SelectedItem)
                    ' IntList55 and IntList56 both come from SetIntegerUpDown16, so they always
                    ' hold the same value after this step.
                    AppState.IntList55(x2project) = CInt(SetIntegerUpDown16.Text)
                    AppState.IntList56(x2project) = CInt(SetIntegerUpDown16.Text)

                    AppState.LongList34(x2project) = CLng(SetLongUpDown03.Text)
                    AppState.TextList26(x2project) = CStr(SetComboBox09.SelectedItem)
                    AppState.TextList27(x2project) = CStr(SetComboBox10.SelectedItem)

                    AppState.FlagList17(x2project) = True
                    AppState.FlagList15(x2project) = True
                Else
                    AppState.TextList25(x2project) = String.Empty
                    AppState.IntList55(x2project) = 0
                    AppState.IntList56(x2project) = 0

                    AppState.LongList34(x2project) = 0
                    AppState.TextList26(x2project) = String.Empty
                End If
                ' Replacing the item can disturb the selection, so the index is saved and
                ' restored; with no selection Items(-1) throws and the Catch reports it.
                listIndex = GenreComboBox.SelectedIndex
                GenreComboBox.Items(listIndex) = AppState.TextList8(x2project) & StringTable.GetString(1090255256) & AppState.TextList9(x2project)
                GenreComboBox.SelectedIndex = listIndex

            Else
                If (SetCheckBox03.IsChecked = False) Then
                    AppState.LongList8(x2project) = CInt(YearUpDown.Text)
                    AppState.LongList9(x2project) = CInt(DetailUpDown.Text)
                    AppState.LongList6(x2project) = CInt(SetIntegerUpDown14.Text)
                    AppState.IntList31(x2project) = CInt(SetIntegerUpDown12.Text)
                    AppState.IntList32(x2project) = CInt(SetIntegerUpDown13.Text)

                    ' The displayed item text is stored first and then replaced by the mapped
                    ' string for indexes 0 to 6, so any later index keeps its displayed text; no
                    ' selection throws here.
                    AppState.TextList16(x2project) = SetComboBox03.Items(SetComboBox03.SelectedIndex).ToString

                    If (SetComboBox03.SelectedIndex = 0) Then
                        AppState.TextList16(x2project) = StringTable.GetString(1090255866)
                    ElseIf (SetComboBox03.SelectedIndex = 1) Then
                        AppState.TextList16(x2project) = StringTable.GetString(1090255823)
                    ElseIf (SetComboBox03.SelectedIndex = 2) Then
                        AppState.TextList16(x2project) = StringTable.GetString(1090255809)
                    ElseIf (SetComboBox03.SelectedIndex = 3) Then
                        AppState.TextList16(x2project) = StringTable.GetString(1090255826)
                    ElseIf (SetComboBox03.SelectedIndex = 4) Then
                        AppState.TextList16(x2project) = StringTable.GetString(1090255659)
                    ElseIf (SetComboBox03.SelectedIndex = 5) Then
                        AppState.TextList16(x2project) = StringTable.GetString(1090255677)
                    ElseIf (SetComboBox03.SelectedIndex = 6) Then
                        AppState.TextList16(x2project) = StringTable.GetString(1090255629)

                    End If

                    ' Unticked entries never keep a TextList15 value.
                    AppState.TextList15(x2project) = String.Empty

                    AppState.FlagList3(x2project) = False

                End If

            End If

            ' Runs after both branches, so the fields below end up with these values. In the end
            ' FlagList15 is True only when the second
            ' SetComboBox07 option is chosen; FlagList17 stays True only when the box is ticked and
            ' that option is chosen.
            AppState.IntList33(x2project) = CInt(SetIntegerUpDown15.Text)

            ' With nothing selected in SetComboBox04, CStr gives Nothing, which equals
            ' String.Empty, so FlagList4 and TextList17 keep their previous values; this path
            ' never sets FlagList4 back to False.
            If (CStr(SetComboBox04.SelectedItem) <> String.Empty) Then
                AppState.FlagList4(x2project) = True
                AppState.TextList17(x2project) = CStr(SetComboBox04.SelectedItem)

            End If

            ' These fields are written here on every save, whichever branch above ran.
            AppState.IntList53(x2project) = CInt(SetIntegerUpDown06.Text)
            AppState.IntList54(x2project) = CInt(SetIntegerUpDown07.Text)

            AppState.FlagList15(x2project) = False
            AppState.FlagList16(x2project) = False
            AppState.LongList33(x2project) = 0
            AppState.StampList8(x2project) = Nothing
            AppState.StampList9(x2project) = Nothing


            ' With the box ticked, FlagList17 keeps the value set in the ticked branch.
            If Not (SetCheckBox03.IsChecked = True) Then AppState.FlagList17(x2project) = False

            If (SetCheckBox01.IsChecked = True) Then
                AppState.FlagList18(x2project) = True
            ElseIf (SetCheckBox01.IsChecked = False) Then
                AppState.FlagList18(x2project) = False
            End If

            If (SetCheckBox02.IsChecked = True) Then
                AppState.FlagList19(x2project) = True
            ElseIf (SetCheckBox02.IsChecked = False) Then
                AppState.FlagList19(x2project) = False
            End If

            ' Applied after both branches; unlike the ticked branch's version, the Else here also
            ' clears TextList27.
            If (CStr(SetComboBox07.SelectedItem) = StringTable.GetString(1090255027)) Then
                AppState.TextList25(x2project) = CStr(SetComboBox08.SelectedItem)
                AppState.IntList55(x2project) = CInt(SetIntegerUpDown16.Text)
                AppState.IntList56(x2project) = CInt(SetIntegerUpDown16.Text)

                AppState.LongList34(x2project) = CLng(SetLongUpDown03.Text)
                AppState.TextList26(x2project) = CStr(SetComboBox09.SelectedItem)
                AppState.TextList27(x2project) = CStr(SetComboBox10.SelectedItem)
                AppState.FlagList15(x2project) = True
            Else
                AppState.TextList25(x2project) = String.Empty
                AppState.IntList55(x2project) = 0
                AppState.IntList56(x2project) = 0

                AppState.LongList34(x2project) = 0
                AppState.TextList26(x2project) = String.Empty
                AppState.TextList27(x2project) = String.Empty
            End If

            ' Same label refresh as in the ticked branch, now for every save; it shows the name
            ' and detail just written.
            listIndex = GenreComboBox.SelectedIndex
            GenreComboBox.Items(GenreComboBox.SelectedIndex) = AppState.TextList8(x2project) & StringTable.GetString(1090255256) & AppState.TextList9(x2project)
            GenreComboBox.SelectedIndex = listIndex

        Catch ex As Exception
            ' Errors are only reported; fields written before the failure are not rolled back.
            CryptoHelper.MessageBox1(StringTable.GetString(1090255281) & ex.Message & StringTable.GetString(1090255256) & ex.ToString())
        Finally

        End Try

    End Sub


    ''' <summary>
    ''' Shows PreviewCanvas and collapses SetCanvas01; Collapsed also removes it from layout, so
    ''' only one canvas takes space.
    ''' </summary>
    Private Sub ShowPrimaryPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bPersonal.Click
        PreviewCanvas.Visibility = Windows.Visibility.Visible
        SetCanvas01.Visibility = Windows.Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' The reverse of ShowPrimaryPanel, so the two buttons switch between the same pair of
    ''' canvases.
    ''' </summary>
    Private Sub ShowSecondaryPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bReputation.Click
        PreviewCanvas.Visibility = Windows.Visibility.Collapsed
        SetCanvas01.Visibility = Windows.Visibility.Visible
    End Sub


End Class
End Namespace
