' Handles the delete, save, back and period-filter events of the artist editor, working on
' parallel arrays held in AppState. Every array index i is one entry, identified by TextList8(i) &
' "/" & TextList9(i), the same text the ArtistListBox shows. A slot counts as free when
' TextList8(i) is empty. Delete clears the matching slot and resets the form. Save either passes
' an existing entry to SaveEntry, or checks the period rules and fills the first free slot from
' the form. Each handler first switches the thread to German culture, so CDate, CInt and CLng
' parse the form text the same way each time.
Imports System.Windows
Imports System.Windows.Controls

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Artists
    Inherits UserControl

    Private Sub DeleteSelectedArtist(e As Object, args As RoutedEventArgs) Handles bDeleteArtist.Click
        ' The culture is set on every event because the later CDate/CInt/CLng calls parse with the
        ' current culture, for example dates as dd.MM.yyyy.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        Dim i As Integer = 0
        Try
            ' The "Alle Listen" entry has no slot in AppState, so it is only taken out of the list
            ' box.
            If CStr(ArtistListBox.SelectedItem) = "Alle Listen" Then
                ArtistListBox.Items.Remove(ArtistListBox.Items.Item(ArtistListBox.SelectedIndex))
            Else
                ' The bound is inclusive, so slots 0 through 3000 are scanned; any exception,
                ' including an index beyond an array's length, ends in the Catch handler below.
                For i = 0 To 3000
                    ' The key is rebuilt the same way the list box text is built in SaveArtist,
                    ' e.g. name "A" and detail "B" give "A/B".
                    If AppState.TextList8(i) & "/" & AppState.TextList9(i) = CStr(ArtistListBox.SelectedItem) Then
                        ' Setting TextList8 to Nothing frees the slot, because in VB Nothing
                        ' compares equal to String.Empty, which is the free-slot test in
                        ' SaveArtist.
                        AppState.TextList8(i) = Nothing
                        AppState.TextList9(i) = Nothing
                        AppState.StampList2(i) = Nothing
                        AppState.TextList12(i) = Nothing
                        AppState.TextList10(i) = Nothing
                        AppState.TextList11(i) = Nothing
                        AppState.IntList20(i) = 0
                        AppState.IntList21(i) = 0
                        AppState.IntList10(i) = 0
                        AppState.IntList11(i) = 0
                        AppState.IntList12(i) = 0
                        AppState.IntList13(i) = 0
                        AppState.IntList14(i) = 0
                        AppState.IntList15(i) = 0
                        AppState.IntList16(i) = 0
                        AppState.IntList17(i) = 0
                        AppState.FlagList6(i) = False
                        AppState.TextList14(i) = Nothing
                        AppState.IntList23(i) = 0
                        AppState.IntList24(i) = 0
                        AppState.IntList26(i) = 0
                        AppState.IntList25(i) = 0
                        AppState.LongList8(i) = 0
                        AppState.LongList9(i) = 0
                        AppState.LongList6(i) = 0
                        AppState.IntList31(i) = 0
                        AppState.IntList32(i) = 0
                        AppState.TextList15(i) = Nothing
                        AppState.TextList16(i) = Nothing
                        AppState.FlagList3(i) = False
                        AppState.FlagList4(i) = False
                        AppState.TextList17(i) = Nothing
                        AppState.IntList33(i) = 0

                        ' The item is removed by its selected index, which is still valid here
                        ' because nothing above changes the selection.
                        ArtistListBox.Items.Remove(ArtistListBox.Items.Item(ArtistListBox.SelectedIndex))
                        NameTextBox.Text = String.Empty
                        DetailTextBox.Text = String.Empty
                        BirthDatePicker.Text = Now
                        GenreComboBox.SelectedItem = GenreComboBox.Items.Item(0)
                        ' If the index changes, FilterComboBox raises SelectionChanged, and
                        ' OnPageSelectionChanged repopulates from it.
                        FilterComboBox.SelectedItem = FilterComboBox.Items.Item(0)
                        SortComboBox.SelectedItem = SortComboBox.Items.Item(0)
                        ' The explicit call covers the case where index 0 was already selected, so
                        ' no SelectionChanged event fires.
                        PopulateCountries("Monatlich")

                        ' The numeric fields get the literal "EE" and fields 12 and 13 get empty
                        ' text. CInt on either value throws, so SaveArtist fails into its Catch
                        ' handler until the user enters numbers.
                        YearUpDown.Text = "EE"
                        DetailUpDown.Text = "EE"
                        CountUpDown.Text = "EE"
                        RatingUpDown.Text = "EE"
                        WeightUpDown.Text = "EE"
                        SetIntegerUpDown01.Text = "EE"
                        SetIntegerUpDown02.Text = "EE"
                        SetIntegerUpDown03.Text = "EE"
                        SetIntegerUpDown04.Text = "EE"
                        SetIntegerUpDown05.Text = "EE"
                        SetComboBox02.SelectedItem = SetComboBox02.Items.Item(0)
                        SetComboBox01.SelectedItem = SetComboBox01.Items.Item(0)
                        SetComboBox03.SelectedItem = SetComboBox03.Items.Item(0)
                        SetIntegerUpDown08.Text = "EE"
                        SetIntegerUpDown10.Text = "EE"
                        SetIntegerUpDown09.Text = "EE"
                        SetIntegerUpDown11.Text = "EE"
                        SetIntegerUpDown12.Text = ""
                        SetIntegerUpDown13.Text = ""
                        SetLongUpDown01.Text = "EE"
                        SetLongUpDown02.Text = "EE"
                        SetIntegerUpDown14.Text = "EE"
                        SetIntegerUpDown15.Text = "EE"
                        PopulateNameList()
                        SetComboBox04.SelectedItem = String.Empty
                        SetCheckBox03.IsChecked = False
                        ' The entries are reloaded only after the form is reset, so the reload
                        ' sees the cleared slot.
                        LoadAllEntries()
                        SetComboBox05.SelectedItem = String.Empty

                        NameTextBox.Focus()
                        ' Only the first matching slot is cleared; a second slot with the same key
                        ' stays.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception : CryptoHelper.MsgBox_Error("Fehler:" & ex.Message & "/" & ex.ToString) : Finally : i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form in three steps: the period fields, the realtime info, and the combo 07/08
    ''' period block. It then either hands an existing entry to SaveEntry or writes a new entry into
    ''' the first free slot.
    ''' </summary>
    Private Sub SaveArtist(e As Object, args As RoutedEventArgs) Handles bSave.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        Dim i As Integer = 0
        Dim LossPlayList As Boolean = False
        Dim inputValid As Boolean = False
        Dim monthlyCount As Integer = 0
        Dim yearlyCount As Integer = 0
        Try
            inputValid = True
            ' With Or, both CInt calls run, so empty or non-numeric text in either field throws
            ' even when the other is 0.
            If SetComboBox04.SelectedIndex <> -1 AndAlso (CInt(SetIntegerUpDown12.Text) = 0 Or CInt(SetIntegerUpDown13.Text) = 0) Then : MsgBox("Im Zeitraum fehlen einige Angaben - Daher kann dieser nicht mit aufgenommen werden") : inputValid = False : End If
            ' Realtime info must have a selection in SetComboBox05 whenever SetCheckBox03 is
            ' ticked.
            If SetCheckBox03.IsChecked = True AndAlso SetComboBox05.SelectedIndex = -1 Then : MsgBox("Es fehlen einige Angaben im Realtimeinfo - Daher kann dieser nicht mit aufgenommmen werden") : inputValid = False : End If
            If inputValid = True Then
                ' Index 0 in combos 07 and 08 means no choice. The block is checked only when at
                ' least one of them is above 0, and then both must be set.
                If SetComboBox07.SelectedIndex > 0 Or SetComboBox08.SelectedIndex > 0 Then
                    ' And does not short-circuit, so both SetIntegerUpDown16 and SetLongUpDown03
                    ' are converted whenever this line runs.
                    If SetComboBox07.SelectedIndex > 0 And SetComboBox08.SelectedIndex > 0 And CInt(SetIntegerUpDown16.Text) > 0 And CLng(SetLongUpDown03.Text) > 0 Then
                        If SetComboBox09.SelectedIndex > -1 Then
                            inputValid = True
                        Else
                            inputValid = False
                            MsgBox("Im Zeitraum - Es fehlen einige Angaben - Daher kann dieser nicht mit aufgenommen werden")
                        End If
                    Else
                        inputValid = False : MsgBox("Im Zeitraum - Es fehlen einige Angaben - Daher kann dieser nicht mit aufgenommen werden")
                    End If
                Else
                    inputValid = True
                End If
            End If
            If inputValid = True Then
                If NameTextBox.Text <> String.Empty Then
                    For i = 0 To 3000
                        ' An entry already in AppState is saved in place by SaveEntry, and the
                        ' rest of this handler is skipped.
                        If AppState.TextList8(i) & "/" & AppState.TextList9(i) = ArtistListBox.SelectedItem Then
                            SaveEntry(i)
                            Exit Sub
                        End If
                    Next
                    ' The count covers only slots 0 to 250 of the TextList177 table whose
                    ' TextList183 is "ErstenTerminAbstand", split by the TextList184 period.
                    For i = 0 To 250
                        If AppState.TextList177(i) <> String.Empty Then
                            If AppState.TextList183(i) = "ErstenTerminAbstand" Then
                                If AppState.TextList184(i) = "Monatlich" Then
                                    monthlyCount = monthlyCount + 1
                                ElseIf AppState.TextList184(i) = "JedesJahr" Then
                                    yearlyCount = yearlyCount + 1
                                End If
                            End If
                        End If
                    Next
                    If CStr(SetComboBox07.SelectedItem) = "ErstenTerminAbstand" Then
                        ' Index 1 is refused if any monthly entry already exists. Index 2 is
                        ' refused when more than 3 yearly entries exist; for example, 4 existing
                        ' yearly entries block a fifth.
                        Select Case SetComboBox08.SelectedIndex
                            Case 1
                                If monthlyCount > 0 Then
                                    inputValid = False
                                End If
                            Case 2
                                If yearlyCount > 3 Then
                                    inputValid = False
                                End If
                        End Select
                    End If
                    If inputValid = True Then
                        For i = 0 To 3000
                            ' The first free slot is taken. A slot freed by DeleteSelectedArtist
                            ' holds Nothing, which also matches String.Empty here.
                            If AppState.TextList8(i) = String.Empty Then
                                AppState.StampList2(i) = CDate(BirthDatePicker.Text)
                                ' Indexes other than those listed leave the slot's earlier text
                                ' unchanged; this holds for each Select Case below.
                                Select Case GenreComboBox.SelectedIndex
                                    Case 0
                                        AppState.TextList12(i) = "Timed|Time"
                                    Case 1
                                        AppState.TextList12(i) = "Timed|Disposition"
                                End Select
                                ' The index-to-period mapping matches the one in
                                ' OnPageSelectionChanged.
                                Select Case FilterComboBox.SelectedIndex
                                    Case 0
                                        AppState.TextList10(i) = "Monatlich"
                                    Case 1
                                        AppState.TextList10(i) = "JedesJahr"
                                    Case 2
                                        AppState.TextList10(i) = "HalbesJahr"
                                    Case 3
                                        AppState.TextList10(i) = "Quartalsweise"
                                End Select
                                AppState.TextList11(i) = SortComboBox.SelectedItem.ToString
                                AppState.IntList20(i) = CInt(YearUpDown.Text)
                                AppState.IntList21(i) = CInt(DetailUpDown.Text)
                                AppState.IntList10(i) = CInt(CountUpDown.Text)
                                AppState.IntList11(i) = CInt(RatingUpDown.Text)
                                AppState.IntList12(i) = CInt(WeightUpDown.Text)
                                AppState.IntList13(i) = CInt(SetIntegerUpDown01.Text)
                                AppState.IntList14(i) = CInt(SetIntegerUpDown02.Text)
                                AppState.IntList15(i) = CInt(SetIntegerUpDown03.Text)
                                AppState.IntList16(i) = CInt(SetIntegerUpDown04.Text)
                                ' FlagList5 is False only for index 1. No selection (-1) and any
                                ' other index give True.
                                If SetComboBox06.SelectedIndex = 0 Then
                                    AppState.FlagList5(i) = True
                                ElseIf SetComboBox06.SelectedIndex = 1 Then
                                    AppState.FlagList5(i) = False
                                Else
                                    AppState.FlagList5(i) = True
                                End If
                                AppState.IntList17(i) = CInt(SetIntegerUpDown05.Text)
                                ' FlagList6 keeps its earlier value when neither index 0 nor 1 is
                                ' selected.
                                If SetComboBox01.SelectedIndex = 0 Then
                                    AppState.FlagList6(i) = True
                                ElseIf SetComboBox01.SelectedIndex = 1 Then
                                    AppState.FlagList6(i) = False
                                End If
                                AppState.TextList14(i) = SetComboBox02.SelectedItem.ToString
                                AppState.IntList23(i) = CInt(SetIntegerUpDown08.Text)
                                AppState.IntList24(i) = CInt(SetIntegerUpDown10.Text)
                                AppState.IntList26(i) = CInt(SetIntegerUpDown09.Text)
                                AppState.IntList25(i) = CInt(SetIntegerUpDown11.Text)
                                Select Case SetComboBox03.SelectedIndex
                                    ' No selection and index 0 both give "BeginOfStartzone".
                                    Case -1
                                        AppState.TextList16(i) = "BeginOfStartzone"
                                    Case 0
                                        AppState.TextList16(i) = "BeginOfStartzone"
                                    Case 1
                                        AppState.TextList16(i) = "BreakIn"
                                    Case 2
                                        AppState.TextList16(i) = "BreakOut"
                                    Case 3
                                        AppState.TextList16(i) = "Evergreen"
                                    Case 4
                                        AppState.TextList16(i) = "Musikblock1"
                                    Case 5
                                        AppState.TextList16(i) = "Musikblock2"
                                    Case 6
                                        AppState.TextList16(i) = "Musikblock3"
                                End Select
                                ' IsChecked is a nullable Boolean, so an indeterminate box runs
                                ' neither branch. IntList31 and IntList32 are written only when
                                ' the box is unchecked.
                                If SetCheckBox03.IsChecked = True Then
                                    AppState.LongList8(i) = 0
                                    AppState.LongList9(i) = 0
                                    ' Realtime entries use fixed values of 0, 0 and 15 instead of
                                    ' the form's three fields.
                                    AppState.LongList6(i) = 15
                                    AppState.TextList15(i) = SetComboBox05.SelectedItem.ToString
                                    AppState.FlagList3(i) = True
                                ElseIf SetCheckBox03.IsChecked = False Then
                                    AppState.LongList8(i) = CLng(SetLongUpDown01.Text)
                                    AppState.LongList9(i) = CLng(SetLongUpDown02.Text)
                                    AppState.LongList6(i) = CLng(SetIntegerUpDown14.Text)
                                    AppState.IntList31(i) = CInt(SetIntegerUpDown12.Text)
                                    AppState.IntList32(i) = CInt(SetIntegerUpDown13.Text)
                                    AppState.TextList15(i) = String.Empty
                                    AppState.FlagList3(i) = False
                                End If
                                AppState.IntList33(i) = CInt(SetIntegerUpDown15.Text)
                                ' CStr of no selection gives an empty string, so FlagList4 and
                                ' TextList17 are written only when a period item is chosen.
                                If CStr(SetComboBox04.SelectedItem) <> String.Empty Then
                                    AppState.FlagList4(i) = True : AppState.TextList17(i) = SetComboBox04.SelectedItem.ToString
                                End If
                                AppState.IntList53(i) = CInt(SetIntegerUpDown06.Text)
                                AppState.IntList54(i) = CInt(SetIntegerUpDown07.Text)
                                ' These fields are reset first, so the branch below only has to
                                ' set FlagList15 and FlagList17 to True.
                                AppState.FlagList15(i) = False
                                AppState.FlagList16(i) = False
                                AppState.LongList33(i) = 0
                                AppState.StampList8(i) = DateTime.MinValue
                                AppState.StampList9(i) = DateTime.MinValue
                                AppState.FlagList17(i) = False
                                If SetCheckBox01.IsChecked = True Then
                                    AppState.FlagList18(i) = True
                                ElseIf SetCheckBox01.IsChecked = False Then
                                    AppState.FlagList18(i) = False
                                End If
                                If SetCheckBox02.IsChecked = True Then
                                    AppState.FlagList19(i) = True
                                ElseIf SetCheckBox02.IsChecked = False Then
                                    AppState.FlagList19(i) = False
                                End If
                                ' The period values are copied in both branches. Only
                                ' TextList26/27 and the two flags depend on SetComboBox07 holding
                                ' a real choice other than "None".
                                If Not CStr(SetComboBox07.SelectedItem) = String.Empty And Not CStr(SetComboBox07.SelectedItem) = "None" Then
                                    AppState.TextList25(i) = CStr(SetComboBox08.SelectedItem)
                                    ' IntList55 and IntList56 both take the same field value.
                                    AppState.IntList55(i) = CInt(SetIntegerUpDown16.Text)
                                    AppState.IntList56(i) = CInt(SetIntegerUpDown16.Text)
                                    AppState.LongList34(i) = CLng(SetLongUpDown03.Text)
                                    AppState.TextList26(i) = CStr(SetComboBox09.SelectedItem)
                                    AppState.TextList27(i) = CStr(SetComboBox10.SelectedItem)
                                    AppState.FlagList17(i) = True
                                    AppState.FlagList15(i) = True
                                Else
                                    AppState.TextList25(i) = CStr(SetComboBox08.SelectedItem)
                                    AppState.IntList55(i) = CInt(SetIntegerUpDown16.Text)
                                    AppState.IntList56(i) = CInt(SetIntegerUpDown16.Text)
                                    AppState.LongList34(i) = CLng(SetLongUpDown03.Text)
                                    AppState.TextList26(i) = String.Empty
                                    AppState.TextList27(i) = String.Empty
                                End If
                                ' The name is written last, and its emptiness marks a free slot.
                                ' If an exception is thrown earlier, the slot stays free, although
                                ' the fields already written keep their values.
                                AppState.TextList8(i) = NameTextBox.Text
                                AppState.TextList9(i) = DetailTextBox.Text
                                ' The selected list item is replaced with the new key. With no
                                ' selection, the indexer throws and the Catch handler reports the
                                ' error.
                                ArtistListBox.Items(ArtistListBox.SelectedIndex) = NameTextBox.Text & "/" & DetailTextBox.Text
                                PopulateEntries(String.Empty)
                                ' After PopulateEntries rebuilds the list, the last item is
                                ' selected.
                                ArtistListBox.SelectedIndex = ArtistListBox.Items.Count - 1
                                Exit For
                            End If
                        Next
                    Else : MsgBox("Monatlich:Es können nur 4 Monatliche Abspiellisten eingebunden werden") : End If
                Else : MsgBox(":Bitte tragen Sie Ihren Abspiellisten Namen in die hierzugehörige Spalte ein") : End If
            End If
        Catch ex As Exception : CryptoHelper.MsgBox_Error("Fehler:" & ex.Message & "/" & ex.ToString) : Finally : i = 0 : LossPlayList = False : inputValid = False : End Try
    End Sub

    ''' <summary>
    ''' Sets two shared CryptoHelper members to fixed values; the visible effect depends on whatever
    ''' code reads them.
    ''' </summary>
    Private Sub ClearStatusMessage(e As Object, args As RoutedEventArgs) Handles bGoBack.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        CryptoHelper.ConfigText = "HelpText"
        CryptoHelper.IsConfigured = True
    End Sub

    ''' <summary>
    ''' Repopulates for the chosen period using the same index mapping as SaveArtist. No selection
    ''' (-1) matches no case and does nothing.
    ''' </summary>
    Private Sub OnPageSelectionChanged(e As Object, args As SelectionChangedEventArgs) Handles FilterComboBox.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        Try
            Select Case FilterComboBox.SelectedIndex
                Case 0
                    PopulateCountries("Monatlich")
                Case 1
                    PopulateCountries("JedesJahr")
                Case 2
                    PopulateCountries("HalbesJahr")
                Case 3
                    PopulateCountries("Quartalsweise")
                Case Else
            End Select
        Catch ex As Exception : CryptoHelper.MsgBox_Error("Fehler:" & ex.Message & "/" & ex.ToString) : End Try
    End Sub
End Class

End Namespace
