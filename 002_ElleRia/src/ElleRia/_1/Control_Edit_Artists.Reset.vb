' Sets up the handlers of an artist editing control whose data lives in parallel arrays on
' AppState, one family indexed by slot 0 to 3000 and a second indexed 0 to 500. The Loaded handler
' fills the view through PopulateByIndex. The bRemoveAll handler asks for confirmation, then wipes
' every slot of both families and returns each input control to a default before rebuilding the
' name list with PopulateNameList. The bClear handler finds the slot whose texts match the
' selected list entry and clears a few of its fields, unless a per-slot flag blocks it. The
' bAlphabetically handler flips SetTextBlock01 between two captions and repopulates entries to
' match.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Artists
    Inherits UserControl

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls' events, but none of
    ''' the handlers below reads or writes any of these fields.
    ''' </summary>
    Friend WithEvents ArtistGrid As Grid
    Friend WithEvents TitleLabel As Label
    Friend WithEvents ClearButton As Button
    Friend WithEvents ActionButton As Button
    Friend WithEvents ExtraButton As Button
    Friend WithEvents DetailLabel As Label
    Friend WithEvents StatusLabel As Label
    Friend WithEvents RatingLabel As Label
    Friend WithEvents GenreLabel As Label
    Friend WithEvents CategoryLabel As Label
    Friend WithEvents SubtitleLabel As Label
    Friend WithEvents HeaderSeparator As Separator
    Friend WithEvents LocationLabel As Label
    Friend WithEvents ReleaseLabel As Label
    Friend WithEvents DurationLabel As Label
    Friend WithEvents ScoreLabel As Label
    Friend WithEvents TotalLabel As Label
    Friend WithEvents SetLabel01 As Label

    ''' <summary>
    ''' Runs on each Loaded event, and WPF can raise Loaded again when the control is taken out of
    ''' and put back into the visual tree, so PopulateByIndex may be called several times in the
    ''' control's life.
    ''' </summary>
    Private Sub RefreshArtistView(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Set culture to en-US
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Try
            ' Any exception from populating is caught here rather than left to escape the Loaded
            ' event.
            PopulateByIndex()
        Catch ex As Exception
            ' ex.Message is followed by ex.ToString, which repeats the message and adds the
            ' exception type and stack trace, so the text passed to ThrowError carries both.
            CryptoHelper.ThrowError("Error in -> Control_Edit_Artists" & vbNewLine & ex.Message & vbNewLine & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is changed unless the user answers Yes. The arrays are cleared slot by slot, so if
    ''' any array is shorter than the loop bound, the resulting IndexOutOfRangeException goes to the
    ''' Catch with the earlier slots already cleared and the later ones untouched.
    ''' </summary>
    Private Sub ResetArtistData(sender As Object, e As RoutedEventArgs) Handles bRemoveAll.Click
        ' Set culture to en-US
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        ' Usual variables
        Dim sError As String = Nothing
        Dim sMessage As String = Nothing
        Dim oStyle As MsgBoxStyle = Nothing
        Dim oResult As MsgBoxResult = Nothing
        Dim i As Integer = 0
        Dim i2 As Integer = 0

        Try
            ' Message
            sMessage = "Do you want to permanently delete all information about all artists?"
            ' The three MsgBoxStyle values are separate bit flags, so adding them gives the same
            ' result as Or. DefaultButton2 makes No the default answer, so pressing Enter keeps
            ' the data.
            oStyle = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
            sError = "All Artists"

            ' Show message
            oResult = MsgBox(sMessage, oStyle, sError)

            ' Check result
            If oResult = MsgBoxResult.Yes Then
                ' Reset all arrays one by one
                For i = 0 To 3000
                    ' Each slot i from 0 to 3000 inclusive, which is 3001 slots, is reset across
                    ' every per-slot array of the first family: numeric entries to 0, text and
                    ' StampList entries to Nothing, flags to False.
                    AppState.IntList9(i) = 0
                    AppState.TextList8(i) = Nothing
                    AppState.TextList9(i) = Nothing
                    AppState.StampList2(i) = Nothing
                    AppState.TextList10(i) = Nothing
                    AppState.TextList11(i) = Nothing
                    AppState.TextList12(i) = Nothing
                    AppState.TextList13(i) = Nothing
                    AppState.TextList14(i) = Nothing
                    AppState.FlagList3(i) = False
                    AppState.TextList15(i) = Nothing
                    AppState.TextList16(i) = Nothing
                    AppState.FlagList4(i) = False
                    AppState.TextList17(i) = Nothing
                    AppState.FlagList5(i) = False
                    AppState.IntList10(i) = 0
                    AppState.IntList11(i) = 0
                    AppState.IntList12(i) = 0
                    AppState.IntList13(i) = 0
                    AppState.IntList14(i) = 0
                    AppState.IntList15(i) = 0
                    AppState.IntList16(i) = 0
                    AppState.FlagList6(i) = False
                    AppState.IntList17(i) = 0
                    AppState.FlagList7(i) = False
                    ' TextGrid1 holds six entries per slot, columns 0 to 5.
                    For i2 = 0 To 5
                        AppState.TextGrid1(i, i2) = Nothing
                    Next
                    AppState.IntList18(i) = 0
                    AppState.IntList19(i) = 0
                    AppState.IntList20(i) = 0
                    AppState.IntList21(i) = 0
                    AppState.IntList22(i) = 0
                    AppState.FlagList8(i) = False
                    AppState.IntList23(i) = 0
                    AppState.IntList24(i) = 0
                    AppState.IntList25(i) = 0
                    AppState.IntList26(i) = 0
                    ' IntGrid1 to IntGrid4 each hold twelve entries per slot, columns 0 to 11, and
                    ' are cleared together in one inner loop.
                    For i2 = 0 To 11
                        AppState.IntGrid1(i, i2) = 0
                        AppState.IntGrid2(i, i2) = 0
                        AppState.IntGrid3(i, i2) = 0
                        AppState.IntGrid4(i, i2) = 0
                    Next
                    AppState.StampList3(i) = Nothing
                    AppState.FlagList9(i) = False
                    AppState.StampList4(i) = Nothing
                    AppState.IntList27(i) = 0
                    AppState.IntList28(i) = 0
                    AppState.IntList29(i) = 0
                    AppState.IntList30(i) = 0
                    AppState.IntList31(i) = 0
                    AppState.IntList32(i) = 0
                    AppState.LongList5(i) = 0
                    AppState.LongList6(i) = 0
                    AppState.LongList7(i) = 0
                    AppState.LongList8(i) = 0
                    AppState.LongList9(i) = 0
                    AppState.IntList33(i) = 0
                    AppState.StampList5(i) = Nothing
                    AppState.FlagList10(i) = False
                    AppState.TextList18(i) = Nothing
                    AppState.TextList19(i) = Nothing
                    AppState.LongList10(i) = 0
                    AppState.LongList11(i) = 0
                    AppState.FlagList11(i) = False
                    AppState.IntList34(i) = 0
                    AppState.FlagList12(i) = False
                    AppState.IntList35(i) = 0
                    AppState.IntList36(i) = 0
                    AppState.IntList37(i) = 0
                    AppState.IntList38(i) = 0
                    AppState.IntList39(i) = 0
                    AppState.IntList40(i) = 0
                    AppState.IntList41(i) = 0
                    AppState.IntList42(i) = 0
                    AppState.IntList43(i) = 0
                    AppState.IntList44(i) = 0
                    AppState.StampList6(i) = Nothing
                    AppState.StampList7(i) = Nothing
                    AppState.LongList12(i) = 0
                    AppState.LongList13(i) = 0
                    AppState.LongList14(i) = 0
                    AppState.LongList15(i) = 0
                    AppState.LongList16(i) = 0
                    AppState.LongList17(i) = 0
                    AppState.LongList18(i) = 0
                    AppState.LongList19(i) = 0
                    AppState.LongList20(i) = 0
                    AppState.LongList21(i) = 0
                    AppState.LongList22(i) = 0
                    AppState.LongList23(i) = 0
                    AppState.LongList24(i) = 0
                    AppState.LongList25(i) = 0
                    AppState.LongList26(i) = 0
                    AppState.LongList27(i) = 0
                    AppState.LongList28(i) = 0
                    AppState.LongList29(i) = 0
                    AppState.LongList30(i) = 0
                    AppState.LongList31(i) = 0
                    AppState.LongList32(i) = 0
                    AppState.IntList45(i) = 0
                    AppState.IntList46(i) = 0
                    AppState.IntList47(i) = 0
                    AppState.IntList48(i) = 0
                    AppState.IntList49(i) = 0
                    AppState.TextList20(i) = Nothing
                    AppState.TextList21(i) = Nothing
                    AppState.IntList50(i) = 0
                    AppState.TextList22(i) = Nothing
                    AppState.FlagList13(i) = False
                    AppState.FlagList14(i) = False
                    AppState.TextList23(i) = Nothing
                    AppState.IntList51(i) = 0
                    AppState.IntList52(i) = 0
                    AppState.TextList24(i) = Nothing
                    ' TextGrid2 holds 501 entries per slot, so this inner loop alone does 3001 ×
                    ' 501 = 1,503,501 assignments over the whole outer loop.
                    For i2 = 0 To 500
                        AppState.TextGrid2(i, i2) = Nothing
                    Next
                    AppState.IntList53(i) = 0
                    AppState.IntList54(i) = 0
                    AppState.FlagList15(i) = False
                    AppState.FlagList16(i) = False
                    AppState.LongList33(i) = 0
                    AppState.StampList8(i) = Nothing
                    AppState.StampList9(i) = Nothing
                    AppState.FlagList17(i) = False
                    AppState.FlagList18(i) = False
                    AppState.FlagList19(i) = False
                    AppState.TextList25(i) = Nothing
                    AppState.IntList55(i) = 0
                    AppState.IntList56(i) = 0
                    AppState.LongList34(i) = 0
                    AppState.FlagList20(i) = False
                    AppState.FlagList21(i) = False
                    AppState.TextList26(i) = Nothing
                Next

                ' The second family of arrays is indexed only 0 to 500 inclusive, 501 slots, and
                ' is cleared in its own pass after the first family is finished.
                For i = 0 To 500
                    AppState.IntList57(i) = 0
                    AppState.TextList28(i) = Nothing
                    AppState.TextList29(i) = Nothing
                    AppState.IntList58(i) = 0
                    AppState.FlagList22(i) = False
                    AppState.TextList30(i) = Nothing
                    AppState.TextList31(i) = Nothing
                    AppState.TextList32(i) = Nothing
                    ' TextGrid3 holds six entries per slot, columns 0 to 5.
                    For i2 = 0 To 5
                        AppState.TextGrid3(i, i2) = Nothing
                    Next
                    AppState.IntList59(i) = 0
                    AppState.IntList60(i) = 0
                    AppState.IntList61(i) = 0
                    AppState.IntList62(i) = 0
                    AppState.IntList63(i) = 0
                    AppState.IntList64(i) = 0
                    AppState.IntList65(i) = 0
                    AppState.FlagList23(i) = False
                    For i2 = 0 To 5
                        ' TextGrid4 has the same six-column shape as TextGrid3.
                        AppState.TextGrid4(i, i2) = Nothing
                    Next
                    AppState.IntList66(i) = 0
                    AppState.IntList67(i) = 0
                    AppState.IntList68(i) = 0
                    AppState.IntList69(i) = 0
                    AppState.FlagList24(i) = False
                    AppState.IntList70(i) = 0
                    AppState.IntList71(i) = 0
                    AppState.IntList72(i) = 0
                    AppState.IntList73(i) = 0
                    AppState.IntList74(i) = 0
                    AppState.IntList75(i) = 0
                    AppState.IntList76(i) = 0
                    AppState.IntList77(i) = 0
                    For i2 = 0 To 11
                        ' IntGrid5 to IntGrid8 each hold twelve entries per slot of the second
                        ' family.
                        AppState.IntGrid5(i, i2) = 0
                        AppState.IntGrid6(i, i2) = 0
                        AppState.IntGrid7(i, i2) = 0
                        AppState.IntGrid8(i, i2) = 0
                    Next
                    AppState.IntList78(i) = 0
                    AppState.IntList79(i) = 0
                    AppState.LongList35(i) = 0
                    AppState.LongList36(i) = 0
                    AppState.IntList80(i) = 0
                    AppState.LongList37(i) = 0
                    AppState.IntList81(i) = 0
                    AppState.LongList38(i) = 0
                    AppState.StampList10(i) = Nothing
                    AppState.FlagList25(i) = False
                    AppState.TextList34(i) = Nothing
                    AppState.TextList35(i) = Nothing
                    AppState.LongList39(i) = 0
                    AppState.LongList40(i) = 0
                    AppState.FlagList26(i) = False
                    AppState.IntList82(i) = 0
                    AppState.FlagList27(i) = False
                    AppState.IntList83(i) = 0
                    AppState.LongList41(i) = 0
                    AppState.LongList42(i) = 0
                    AppState.LongList43(i) = 0
                    AppState.LongList44(i) = 0
                    AppState.LongList45(i) = 0
                    AppState.LongList46(i) = 0
                    AppState.LongList47(i) = 0
                    AppState.LongList48(i) = 0
                    AppState.LongList49(i) = 0
                    AppState.LongList50(i) = 0
                    AppState.LongList51(i) = 0
                    AppState.LongList52(i) = 0
                    AppState.LongList53(i) = 0
                    AppState.LongList54(i) = 0
                    AppState.LongList55(i) = 0
                    AppState.LongList56(i) = 0
                    AppState.IntList84(i) = 0
                    AppState.IntList85(i) = 0
                    AppState.IntList86(i) = 0
                    AppState.IntList87(i) = 0
                    AppState.IntList88(i) = 0
                    AppState.IntList89(i) = 0
                    AppState.IntList90(i) = 0
                    AppState.IntList91(i) = 0
                    AppState.IntList92(i) = 0
                    AppState.StampList11(i) = Nothing
                    AppState.StampList12(i) = Nothing
                    AppState.FlagList28(i) = False
                    AppState.TextList36(i) = Nothing
                    AppState.IntList93(i) = 0
                    AppState.IntList94(i) = 0
                    AppState.IntList95(i) = 0
                    AppState.IntList96(i) = 0
                    AppState.TextList37(i) = Nothing
                    For i2 = 0 To 500
                        ' TextGrid5 holds 501 entries per slot, columns 0 to 500.
                        AppState.TextGrid5(i, i2) = Nothing
                    Next
                    For i2 = 0 To 11
                        AppState.IntGrid5(i, i2) = 0
                        AppState.IntGrid6(i, i2) = 0
                        AppState.IntGrid7(i, i2) = 0
                        AppState.IntGrid8(i, i2) = 0
                    Next
                    AppState.TextList38(i) = Nothing
                    AppState.IntList97(i) = 0
                    AppState.TextList39(i) = Nothing
                    AppState.FlagList29(i) = False
                    AppState.FlagList30(i) = False
                    AppState.IntList98(i) = 0
                    AppState.TextList40(i) = Nothing
                    AppState.TextList41(i) = Nothing
                    AppState.IntList99(i) = 0
                    AppState.IntList100(i) = 0
                    AppState.FlagList31(i) = False
                    AppState.FlagList32(i) = False
                Next

                ' UI Update
                ArtistListBox.Items.Clear()                         ' Clear list
                ' The input fields are cleared only after both data passes have finished, so the
                ' controls are not reset if a data pass throws.
                NameTextBox.Text = String.Empty                     ' Clear textbox
                DetailTextBox.Text = String.Empty                   ' Clear textbox
                ' CStr formats the current date and time under the en-US culture set at the top,
                ' month first, and the picker then takes that text as its value.
                BirthDatePicker.Text = CStr(Now)

                ' Reset ComboBoxes
                GenreComboBox.SelectedItem = GenreComboBox.Items.Item(0) ' Select "First" entry
                ' Items.Item(0) needs each combo box to have at least one item; an empty box
                ' throws ArgumentOutOfRangeException here, which skips every later UI reset and
                ' goes to the Catch.
                FilterComboBox.SelectedItem = FilterComboBox.Items.Item(0) ' Select "First" entry
                SortComboBox.SelectedItem = SortComboBox.Items.Item(0) ' Select "First" entry

                ' PopulateCountries is handed a fixed entry from StringTable as its argument.
                PopulateCountries(StringTable.GetString(1090255248))

                ' UI Update
                YearUpDown.Text = StringTable.GetString(1090255637)
                ' Each up-down control gets its Text from a StringTable entry rather than a
                ' numeric Value, so what it shows depends on how the control parses that text.
                DetailUpDown.Text = StringTable.GetString(1090255637)
                CountUpDown.Text = StringTable.GetString(1090255637)
                RatingUpDown.Text = StringTable.GetString(1090255637)
                WeightUpDown.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown01.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown02.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown03.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown04.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown05.Text = StringTable.GetString(1090255637)
                SetComboBox02.SelectedItem = SetComboBox02.Items.Item(0)
                SetComboBox01.SelectedItem = SetComboBox01.Items.Item(0)
                SetComboBox03.SelectedItem = SetComboBox03.Items.Item(0)
                SetIntegerUpDown08.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown10.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown09.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown11.Text = StringTable.GetString(1090255637)
                ' SetIntegerUpDown12 and SetIntegerUpDown13 take a different StringTable entry
                ' from the other up-downs here, while ClearSelectedEntry sets these same two
                ' controls to the entry the others use.
                SetIntegerUpDown12.Text = StringTable.GetString(1090255492)
                SetIntegerUpDown13.Text = StringTable.GetString(1090255492)
                YearUpDown.Text = StringTable.GetString(1090255637)
                DetailUpDown.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown14.Text = StringTable.GetString(1090255637)
                SetIntegerUpDown15.Text = StringTable.GetString(1090255637)

                ' The name list is rebuilt only after every array has been cleared, so what it
                ' shows reflects the emptied data and not the old entries.
                PopulateNameList()

                SetComboBox04.SelectedItem = String.Empty
                ' Both resets are the last steps, so an exception in any earlier UI step leaves
                ' them unchanged.
                SetCheckBox03.IsChecked = False
            End If

        Catch ex As Exception
            ' The same error text format as the Loaded handler, naming the control, then the
            ' message, then the full exception text.
            CryptoHelper.ThrowError("Error in -> Control_Edit_Artists" & vbNewLine & ex.Message & vbNewLine & ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Scans slots 0 to 3000 in order and acts only on the first slot whose texts match the
    ''' selected list entry. If no slot matches, including when nothing is selected, the loop ends
    ''' without any change or message.
    ''' </summary>
    Private Sub ClearSelectedEntry(sender As Object, e As RoutedEventArgs) Handles bClear.Click
        ' Set culture to en-US
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0

        Try
            For i = 0 To 3000
                ' A slot matches when its TextList8 entry is non-empty and the selected item's
                ' text equals TextList8 and TextList9 joined by a line break; for example,
                ' TextList8(4) = "A" and TextList9(4) = "B" match the item "A" & vbNewLine & "B".
                ' In Visual Basic a Nothing string compares equal to String.Empty, so unused slots
                ' are skipped as well.
                If AppState.TextList8(i) <> String.Empty AndAlso CStr(ArtistListBox.SelectedItem) = AppState.TextList8(i) & vbNewLine & AppState.TextList9(i) Then
                    ' When FlagList3 is set for the matched slot, the user gets a message and the
                    ' method leaves before changing anything.
                    If AppState.FlagList3(i) Then
                        MsgBox(StringTable.GetString(1090249874))
                        Exit Sub
                    End If

                    ' Only these four fields of the matched slot are cleared; every other array
                    ' entry for the slot is kept.
                    AppState.FlagList4(i) = False
                    AppState.TextList17(i) = String.Empty
                    AppState.IntList31(i) = 0
                    AppState.IntList32(i) = 0

                    ' UI Update
                    SetIntegerUpDown12.Text = StringTable.GetString(1090255637)
                    ' The two up-downs tied to the cleared fields go back to the same StringTable
                    ' entry the reset handler gives most up-downs.
                    SetIntegerUpDown13.Text = StringTable.GetString(1090255637)

                    ' Rebuilt after the slot changes so the list reflects the cleared fields.
                    PopulateNameList()

                    ' Exit Sub stops at the first match, so a later slot with the same joined text
                    ' is left untouched.
                    MsgBox(StringTable.GetString(1090249936))
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            CryptoHelper.ThrowError("Error in -> Control_Edit_Artists" & vbNewLine & ex.Message & vbNewLine & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' A two-state toggle keyed on the caption SetTextBlock01 shows now. If the caption is neither
    ''' of the two StringTable entries, nothing happens. Unlike the other handlers, it sets no
    ''' culture and has no Try block.
    ''' </summary>
    Private Sub ToggleEditMode(sender As Object, e As RoutedEventArgs) Handles bAlphabetically.Click
        ' Toggle Textmode
        If (SetTextBlock01.Text = StringTable.GetString(1090249789)) Then
            ' The entries are repopulated with a StringTable entry as the argument before the
            ' caption changes, so if PopulateEntries throws, the caption stays as it was.
            PopulateEntries(StringTable.GetString(1090255187))
            SetTextBlock01.Text = StringTable.GetString(1090249728)
        ElseIf (SetTextBlock01.Text = StringTable.GetString(1090249728)) Then
            ' The other direction passes String.Empty, and the caption is switched back to the
            ' first entry.
            PopulateEntries(String.Empty)
            SetTextBlock01.Text = StringTable.GetString(1090249789)
        End If
    End Sub
End Class
End Namespace
