Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

#Region "Band Listbox SelectionChanged Event"
    ''' <summary>
    ''' Loads the band picked in BandListBox into every field of the tab. It blanks the fields,
    ''' finds the band by name in AppState.BandNames, and copies that band's stored values into the
    ''' controls. It returns without changes when nothing is selected or the item text is empty. Any
    ''' exception ends the load part way through and is reported by the Catch block.
    ''' </summary>
    Private Sub LoadBandDetails(sender As Object, e As SelectionChangedEventArgs) Handles BandListBox.SelectionChanged
        ' CStr formats numbers with the current culture, so this culture sets the decimal
        ' separator of every value loaded below. For example, 1.5 shows as "1,5" under a
        ' comma-decimal culture. The thread keeps this culture after the handler returns, so later
        ' formatting on the UI thread uses it too.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(2107601214), True)
        ' The UI culture comes from the same StringTable entry as CurrentCulture, so resource
        ' lookups on this thread follow it too. The True argument lets overrides from the system's
        ' regional settings apply when that culture is the user's current one, so number
        ' formatting can still differ between machines.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(2107601214), True)

        ' One BitmapImage is created per call and is used for at most one image load, because the
        ' type search below exits after its first match.
        Dim bandImage As BitmapImage
        ' bandIndex is the position in AppState.BandNames and in every per-band array. Once a name
        ' matches, the same value is also stored in _currentRow and _memberIndex.
        Dim bandIndex As Integer = 0
        ' itemIndex is shared by the type scan and by all the list and selector searches below.
        ' Each loop sets it again before use, so a value left by one search does not affect the
        ' next.
        Dim itemIndex As Integer = 0
        ' The image is created before the Try so the Finally block can always reach it. It stays
        ' uninitialized unless a band whose stored type matches a type name is found.
        bandImage = New BitmapImage

        ' Everything that can throw runs inside this Try: array indexing, CStr conversions, Uri
        ' parsing and the image load. One bad stored value stops the load and is reported instead
        ' of escaping the event handler.
        Try
            ' SelectedIndex is -1 when the list has no selection, for example after the selection
            ' has been removed, so the handler does nothing in that case.
            If BandListBox.SelectedIndex > -1 Then
                ' VB string comparison treats Nothing as an empty string, so a null item is
                ' skipped the same way as an empty one. This also means an empty BandNames slot
                ' can never match the selected name below.
                If CStr(BandListBox.SelectedItem) <> String.Empty Then
                    ' ResetBandControls runs before the explicit blanking below. For every control
                    ' that both touch, the values assigned in this region are the ones that
                    ' remain.
                    ResetBandControls()

#Region "Set Bands Tab Controls"
                    ' Every field is blanked before the search. A band with no matching name, or a
                    ' load that fails part way, then shows blank fields instead of values left
                    ' from the previously selected band.
                    SetCheckBox51.IsChecked = False
                    ' Every blank field uses the same StringTable entry, 2107480602, so changing
                    ' that entry changes what every cleared text box shows. The seven odd-numbered
                    ' SetNumericInput boxes from 67 to 79 are later refilled from BandGroupA
                    ' columns 0 to 6.
                    SetNumericInput67.Text = StringTable.GetString(2107480602)
                    SetNumericInput69.Text = StringTable.GetString(2107480602)
                    SetNumericInput71.Text = StringTable.GetString(2107480602)
                    SetNumericInput73.Text = StringTable.GetString(2107480602)
                    SetNumericInput75.Text = StringTable.GetString(2107480602)
                    SetNumericInput77.Text = StringTable.GetString(2107480602)
                    SetNumericInput79.Text = StringTable.GetString(2107480602)
                    ' BandValue1 to BandValue22 are refilled from BandGroupA columns 7 to 28, at
                    ' column N plus 6. For example, BandValue10 reads column 16.
                    BandValue1.Text = StringTable.GetString(2107480602)
                    BandValue2.Text = StringTable.GetString(2107480602)
                    BandValue3.Text = StringTable.GetString(2107480602)
                    BandValue4.Text = StringTable.GetString(2107480602)
                    BandValue5.Text = StringTable.GetString(2107480602)
                    BandValue6.Text = StringTable.GetString(2107480602)
                    BandValue7.Text = StringTable.GetString(2107480602)
                    BandValue8.Text = StringTable.GetString(2107480602)
                    BandValue9.Text = StringTable.GetString(2107480602)
                    BandValue10.Text = StringTable.GetString(2107480602)
                    BandValue11.Text = StringTable.GetString(2107480602)
                    BandValue12.Text = StringTable.GetString(2107480602)
                    BandValue13.Text = StringTable.GetString(2107480602)
                    BandValue14.Text = StringTable.GetString(2107480602)
                    BandValue15.Text = StringTable.GetString(2107480602)
                    BandValue16.Text = StringTable.GetString(2107480602)
                    BandValue17.Text = StringTable.GetString(2107480602)
                    BandValue18.Text = StringTable.GetString(2107480602)
                    BandValue19.Text = StringTable.GetString(2107480602)
                    BandValue20.Text = StringTable.GetString(2107480602)
                    BandValue21.Text = StringTable.GetString(2107480602)
                    BandValue22.Text = StringTable.GetString(2107480602)
                    ' BandValue25 to BandValue33 are refilled from BandGroupB columns 0 to 8.
                    ' BandValue23 and BandValue24 are not named anywhere in this handler, so
                    ' selecting a band leaves them as they are.
                    BandValue25.Text = StringTable.GetString(2107480602)
                    BandValue26.Text = StringTable.GetString(2107480602)
                    BandValue27.Text = StringTable.GetString(2107480602)
                    BandValue28.Text = StringTable.GetString(2107480602)
                    BandValue29.Text = StringTable.GetString(2107480602)
                    BandValue30.Text = StringTable.GetString(2107480602)
                    BandValue31.Text = StringTable.GetString(2107480602)
                    BandValue32.Text = StringTable.GetString(2107480602)
                    BandValue33.Text = StringTable.GetString(2107480602)
                    ' BandValueBox1 to BandValueBox26 are refilled from BandGroupB columns 9 to
                    ' 34, at column N plus 8. For example, BandValueBox10 reads column 18.
                    BandValueBox1.Text = StringTable.GetString(2107480602)
                    BandValueBox2.Text = StringTable.GetString(2107480602)
                    BandValueBox3.Text = StringTable.GetString(2107480602)
                    BandValueBox4.Text = StringTable.GetString(2107480602)
                    BandValueBox5.Text = StringTable.GetString(2107480602)
                    BandValueBox6.Text = StringTable.GetString(2107480602)
                    BandValueBox7.Text = StringTable.GetString(2107480602)
                    BandValueBox8.Text = StringTable.GetString(2107480602)
                    BandValueBox9.Text = StringTable.GetString(2107480602)
                    BandValueBox10.Text = StringTable.GetString(2107480602)
                    BandValueBox11.Text = StringTable.GetString(2107480602)
                    BandValueBox12.Text = StringTable.GetString(2107480602)
                    BandValueBox13.Text = StringTable.GetString(2107480602)
                    BandValueBox14.Text = StringTable.GetString(2107480602)
                    BandValueBox15.Text = StringTable.GetString(2107480602)
                    BandValueBox16.Text = StringTable.GetString(2107480602)
                    BandValueBox17.Text = StringTable.GetString(2107480602)
                    BandValueBox18.Text = StringTable.GetString(2107480602)
                    BandValueBox19.Text = StringTable.GetString(2107480602)
                    BandValueBox20.Text = StringTable.GetString(2107480602)
                    BandValueBox21.Text = StringTable.GetString(2107480602)
                    BandValueBox22.Text = StringTable.GetString(2107480602)
                    BandValueBox23.Text = StringTable.GetString(2107480602)
                    BandValueBox24.Text = StringTable.GetString(2107480602)
                    BandValueBox25.Text = StringTable.GetString(2107480602)
                    BandValueBox26.Text = StringTable.GetString(2107480602)
                    ' BandValueBox29 to BandValueBox35 are refilled from BandGroupC columns 0 to
                    ' 6. BandValueBox27 and BandValueBox28 are not named in this handler.
                    BandValueBox29.Text = StringTable.GetString(2107480602)
                    BandValueBox30.Text = StringTable.GetString(2107480602)
                    BandValueBox31.Text = StringTable.GetString(2107480602)
                    BandValueBox32.Text = StringTable.GetString(2107480602)
                    BandValueBox33.Text = StringTable.GetString(2107480602)
                    BandValueBox34.Text = StringTable.GetString(2107480602)
                    BandValueBox35.Text = StringTable.GetString(2107480602)
                    ' SetFirstUpDown and SetSecondUpDown are loaded from BandGroupC columns 7 and
                    ' 8, while SetFifthUpDown is loaded from BandGroupD column 0.
                    SetFirstUpDown.Text = StringTable.GetString(2107480602)
                    SetSecondUpDown.Text = StringTable.GetString(2107480602)
                    SetFifthUpDown.Text = StringTable.GetString(2107480602)
                    ' BandParamInputN is later loaded from BandGroupD column N, so BandParamInput7
                    ' reads column 7.
                    BandParamInput1.Text = StringTable.GetString(2107480602)
                    BandParamInput2.Text = StringTable.GetString(2107480602)
                    BandParamInput3.Text = StringTable.GetString(2107480602)
                    BandParamInput4.Text = StringTable.GetString(2107480602)
                    BandParamInput5.Text = StringTable.GetString(2107480602)
                    BandParamInput6.Text = StringTable.GetString(2107480602)
                    BandParamInput7.Text = StringTable.GetString(2107480602)
                    BandParamInput8.Text = StringTable.GetString(2107480602)
                    BandParamInput9.Text = StringTable.GetString(2107480602)
                    BandParamInput10.Text = StringTable.GetString(2107480602)
                    BandParamInput11.Text = StringTable.GetString(2107480602)
                    BandParamInput12.Text = StringTable.GetString(2107480602)
                    BandParamInput13.Text = StringTable.GetString(2107480602)
                    BandParamInput14.Text = StringTable.GetString(2107480602)
                    BandParamInput15.Text = StringTable.GetString(2107480602)
                    BandParamInput16.Text = StringTable.GetString(2107480602)
                    BandParamInput17.Text = StringTable.GetString(2107480602)
                    BandParamInput18.Text = StringTable.GetString(2107480602)
                    BandParamInput19.Text = StringTable.GetString(2107480602)
                    BandParamInput20.Text = StringTable.GetString(2107480602)
                    BandParamInput21.Text = StringTable.GetString(2107480602)
                    BandParamInput22.Text = StringTable.GetString(2107480602)
                    BandParamInput23.Text = StringTable.GetString(2107480602)
                    BandParamInput24.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown12.Text = StringTable.GetString(2107480602)
                    BandParamInput26.Text = StringTable.GetString(2107480602)
                    BandParamInput27.Text = StringTable.GetString(2107480602)
                    BandParamInput28.Text = StringTable.GetString(2107480602)
                    BandParamInput29.Text = StringTable.GetString(2107480602)
                    BandParamInput30.Text = StringTable.GetString(2107480602)
                    BandParamInput31.Text = StringTable.GetString(2107480602)
                    BandParamInput32.Text = StringTable.GetString(2107480602)
                    BandParamInput33.Text = StringTable.GetString(2107480602)
                    ' These four up-downs and SetIntegerUpDown14 take BandGroupD columns 34 to 38,
                    ' in the order listed.
                    SetIntegerUpDown02.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown04.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown06.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown08.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown14.Text = StringTable.GetString(2107480602)
                    ' The even-numbered SetIntegerUpDown26 to SetIntegerUpDown58 take BandGroupE
                    ' columns 0 to 16. Subtracting 26 from the control number and halving gives
                    ' the column, so SetIntegerUpDown40 reads column 7.
                    SetIntegerUpDown26.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown28.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown30.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown32.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown34.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown36.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown38.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown40.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown42.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown44.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown46.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown48.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown50.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown52.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown54.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown56.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown58.Text = StringTable.GetString(2107480602)
                    SetIntegerUpDown70.Text = StringTable.GetString(2107480602)
                    ' SetIntegerUpDown70, BandExtraInput and the seven ordinal integer inputs take
                    ' BandGroupF columns 0 to 8, in this order.
                    BandExtraInput.Text = StringTable.GetString(2107480602)
                    FirstIntegerInput.Text = StringTable.GetString(2107480602)
                    SecondIntegerInput.Text = StringTable.GetString(2107480602)
                    ThirdIntegerInput.Text = StringTable.GetString(2107480602)
                    FourthIntegerInput.Text = StringTable.GetString(2107480602)
                    FifthIntegerInput.Text = StringTable.GetString(2107480602)
                    SixthIntegerInput.Text = StringTable.GetString(2107480602)
                    SeventhIntegerInput.Text = StringTable.GetString(2107480602)
#End Region

                    ' bandIndex is already 0 from its declaration. Setting it here keeps the
                    ' starting point of the search visible next to the loop.
                    bandIndex = 0
                    ' The loop checks indices 0 to 500 inclusive, which is 501 slots, so
                    ' AppState.BandNames and the per-band arrays read below need at least 501
                    ' elements. A shorter array raises IndexOutOfRangeException, which lands in
                    ' the Catch block. The first index whose name matches wins, so duplicate names
                    ' always load the lowest index. If no name matches, the fields keep the blank
                    ' values set above.
                    Do Until bandIndex > 500
                        ' CStr of the selected item is evaluated again on every pass. The item was
                        ' checked as non-empty above, so only a slot holding the same text can
                        ' match.
                        If AppState.BandNames(bandIndex) = CStr(BandListBox.SelectedItem) Then
                            ' _currentRow indexes the two-dimensional BandGroup arrays, and
                            ' bandIndex indexes the one-dimensional per-band arrays. They hold the
                            ' same value here.
                            _currentRow = bandIndex

#Region "Main Parameters"
                            ' Each column index of a BandGroup array is a fixed storage slot.
                            ' Control names do not follow that numbering: BandGroupD column 25
                            ' goes to SetIntegerUpDown12, not to a BandParamInput25. Keep these
                            ' pairs in step with the code that writes the groups back.
                            SetIntegerUpDown26.Text = CStr(AppState.BandGroupE(_currentRow, 0))
                            ' BandGroupE is read at columns 0 to 16, so each row needs at least 17
                            ' columns. Each value is formatted by CStr with the culture set at the
                            ' start of the handler.
                            SetIntegerUpDown28.Text = CStr(AppState.BandGroupE(_currentRow, 1))
                            SetIntegerUpDown30.Text = CStr(AppState.BandGroupE(_currentRow, 2))

#Region "Band Style"
                            ' The Band Style region holds only this assignment, column 3 of
                            ' BandGroupE. The surrounding lines continue the same column sequence.
                            SetIntegerUpDown32.Text = CStr(AppState.BandGroupE(_currentRow, 3))
#End Region

                            ' Columns 4 to 16 continue at two control numbers per column, from
                            ' SetIntegerUpDown34 up to SetIntegerUpDown58.
                            SetIntegerUpDown34.Text = CStr(AppState.BandGroupE(_currentRow, 4))
                            SetIntegerUpDown36.Text = CStr(AppState.BandGroupE(_currentRow, 5))
                            SetIntegerUpDown38.Text = CStr(AppState.BandGroupE(_currentRow, 6))
                            SetIntegerUpDown40.Text = CStr(AppState.BandGroupE(_currentRow, 7))
                            SetIntegerUpDown42.Text = CStr(AppState.BandGroupE(_currentRow, 8))
                            SetIntegerUpDown44.Text = CStr(AppState.BandGroupE(_currentRow, 9))
                            SetIntegerUpDown46.Text = CStr(AppState.BandGroupE(_currentRow, 10))
                            SetIntegerUpDown48.Text = CStr(AppState.BandGroupE(_currentRow, 11))
                            SetIntegerUpDown50.Text = CStr(AppState.BandGroupE(_currentRow, 12))
                            SetIntegerUpDown52.Text = CStr(AppState.BandGroupE(_currentRow, 13))
                            SetIntegerUpDown54.Text = CStr(AppState.BandGroupE(_currentRow, 14))
                            SetIntegerUpDown56.Text = CStr(AppState.BandGroupE(_currentRow, 15))
                            SetIntegerUpDown58.Text = CStr(AppState.BandGroupE(_currentRow, 16))

                            ' BandGroupF is read at columns 0 to 8, so each row needs at least 9
                            ' columns.
                            SetIntegerUpDown70.Text = CStr(AppState.BandGroupF(_currentRow, 0))
                            BandExtraInput.Text = CStr(AppState.BandGroupF(_currentRow, 1))
                            FirstIntegerInput.Text = CStr(AppState.BandGroupF(_currentRow, 2))
                            SecondIntegerInput.Text = CStr(AppState.BandGroupF(_currentRow, 3))
                            ThirdIntegerInput.Text = CStr(AppState.BandGroupF(_currentRow, 4))
                            FourthIntegerInput.Text = CStr(AppState.BandGroupF(_currentRow, 5))
                            FifthIntegerInput.Text = CStr(AppState.BandGroupF(_currentRow, 6))
                            SixthIntegerInput.Text = CStr(AppState.BandGroupF(_currentRow, 7))
                            SeventhIntegerInput.Text = CStr(AppState.BandGroupF(_currentRow, 8))

                            ' BandGroupD is read at columns 0 to 38, the widest range in this
                            ' handler, so each row needs at least 39 columns. Column 0 goes to
                            ' SetFifthUpDown rather than to a BandParamInput.
                            SetFifthUpDown.Text = CStr(AppState.BandGroupD(_currentRow, 0))
                            BandParamInput1.Text = CStr(AppState.BandGroupD(_currentRow, 1))
                            BandParamInput2.Text = CStr(AppState.BandGroupD(_currentRow, 2))
                            BandParamInput3.Text = CStr(AppState.BandGroupD(_currentRow, 3))
                            BandParamInput4.Text = CStr(AppState.BandGroupD(_currentRow, 4))
                            BandParamInput5.Text = CStr(AppState.BandGroupD(_currentRow, 5))
                            BandParamInput6.Text = CStr(AppState.BandGroupD(_currentRow, 6))
                            BandParamInput7.Text = CStr(AppState.BandGroupD(_currentRow, 7))
                            BandParamInput8.Text = CStr(AppState.BandGroupD(_currentRow, 8))
                            BandParamInput9.Text = CStr(AppState.BandGroupD(_currentRow, 9))
                            BandParamInput10.Text = CStr(AppState.BandGroupD(_currentRow, 10))
                            BandParamInput11.Text = CStr(AppState.BandGroupD(_currentRow, 11))
                            BandParamInput12.Text = CStr(AppState.BandGroupD(_currentRow, 12))
                            BandParamInput13.Text = CStr(AppState.BandGroupD(_currentRow, 13))
                            BandParamInput14.Text = CStr(AppState.BandGroupD(_currentRow, 14))
                            BandParamInput15.Text = CStr(AppState.BandGroupD(_currentRow, 15))
                            BandParamInput16.Text = CStr(AppState.BandGroupD(_currentRow, 16))
                            BandParamInput17.Text = CStr(AppState.BandGroupD(_currentRow, 17))
                            BandParamInput18.Text = CStr(AppState.BandGroupD(_currentRow, 18))
                            BandParamInput19.Text = CStr(AppState.BandGroupD(_currentRow, 19))
                            BandParamInput20.Text = CStr(AppState.BandGroupD(_currentRow, 20))
                            BandParamInput21.Text = CStr(AppState.BandGroupD(_currentRow, 21))
                            BandParamInput22.Text = CStr(AppState.BandGroupD(_currentRow, 22))
                            BandParamInput23.Text = CStr(AppState.BandGroupD(_currentRow, 23))
                            BandParamInput24.Text = CStr(AppState.BandGroupD(_currentRow, 24))
                            SetIntegerUpDown12.Text = CStr(AppState.BandGroupD(_currentRow, 25))
                            BandParamInput26.Text = CStr(AppState.BandGroupD(_currentRow, 26))
                            BandParamInput27.Text = CStr(AppState.BandGroupD(_currentRow, 27))
                            BandParamInput28.Text = CStr(AppState.BandGroupD(_currentRow, 28))
                            BandParamInput29.Text = CStr(AppState.BandGroupD(_currentRow, 29))
                            BandParamInput30.Text = CStr(AppState.BandGroupD(_currentRow, 30))
                            BandParamInput31.Text = CStr(AppState.BandGroupD(_currentRow, 31))
                            BandParamInput32.Text = CStr(AppState.BandGroupD(_currentRow, 32))
                            BandParamInput33.Text = CStr(AppState.BandGroupD(_currentRow, 33))
                            ' From column 34 the targets switch to up-down controls: 02, 04, 06
                            ' and 08 in sequence, then SetIntegerUpDown14 for column 38.
                            SetIntegerUpDown02.Text = CStr(AppState.BandGroupD(_currentRow, 34))
                            SetIntegerUpDown04.Text = CStr(AppState.BandGroupD(_currentRow, 35))
                            SetIntegerUpDown06.Text = CStr(AppState.BandGroupD(_currentRow, 36))
                            SetIntegerUpDown08.Text = CStr(AppState.BandGroupD(_currentRow, 37))
                            SetIntegerUpDown14.Text = CStr(AppState.BandGroupD(_currentRow, 38))

                            ' BandGroupC is read at columns 0 to 8, so each row needs at least 9
                            ' columns.
                            BandValueBox29.Text = CStr(AppState.BandGroupC(_currentRow, 0))
                            BandValueBox30.Text = CStr(AppState.BandGroupC(_currentRow, 1))
                            BandValueBox31.Text = CStr(AppState.BandGroupC(_currentRow, 2))
                            BandValueBox32.Text = CStr(AppState.BandGroupC(_currentRow, 3))
                            BandValueBox33.Text = CStr(AppState.BandGroupC(_currentRow, 4))
                            BandValueBox34.Text = CStr(AppState.BandGroupC(_currentRow, 5))
                            BandValueBox35.Text = CStr(AppState.BandGroupC(_currentRow, 6))
                            ' Columns 7 and 8 of BandGroupC go to the two up-downs instead of to
                            ' more BandValueBox controls.
                            SetFirstUpDown.Text = CStr(AppState.BandGroupC(_currentRow, 7))
                            SetSecondUpDown.Text = CStr(AppState.BandGroupC(_currentRow, 8))

                            ' BandGroupB is read at columns 0 to 34, which is 35 columns. They are
                            ' split over two control sets: BandValue25 to BandValue33 take columns
                            ' 0 to 8, and the BandValueBox controls take the rest.
                            BandValue25.Text = CStr(AppState.BandGroupB(_currentRow, 0))
                            BandValue26.Text = CStr(AppState.BandGroupB(_currentRow, 1))
                            BandValue27.Text = CStr(AppState.BandGroupB(_currentRow, 2))
                            BandValue28.Text = CStr(AppState.BandGroupB(_currentRow, 3))
                            BandValue29.Text = CStr(AppState.BandGroupB(_currentRow, 4))
                            BandValue30.Text = CStr(AppState.BandGroupB(_currentRow, 5))
                            BandValue31.Text = CStr(AppState.BandGroupB(_currentRow, 6))
                            BandValue32.Text = CStr(AppState.BandGroupB(_currentRow, 7))
                            BandValue33.Text = CStr(AppState.BandGroupB(_currentRow, 8))
                            ' From here the column is the box number plus 8, so BandValueBox1
                            ' reads column 9 and BandValueBox26 reads column 34.
                            BandValueBox1.Text = CStr(AppState.BandGroupB(_currentRow, 9))
                            BandValueBox2.Text = CStr(AppState.BandGroupB(_currentRow, 10))
                            BandValueBox3.Text = CStr(AppState.BandGroupB(_currentRow, 11))
                            BandValueBox4.Text = CStr(AppState.BandGroupB(_currentRow, 12))
                            BandValueBox5.Text = CStr(AppState.BandGroupB(_currentRow, 13))
                            BandValueBox6.Text = CStr(AppState.BandGroupB(_currentRow, 14))
                            BandValueBox7.Text = CStr(AppState.BandGroupB(_currentRow, 15))
                            BandValueBox8.Text = CStr(AppState.BandGroupB(_currentRow, 16))
                            BandValueBox9.Text = CStr(AppState.BandGroupB(_currentRow, 17))
                            BandValueBox10.Text = CStr(AppState.BandGroupB(_currentRow, 18))
                            BandValueBox11.Text = CStr(AppState.BandGroupB(_currentRow, 19))
                            BandValueBox12.Text = CStr(AppState.BandGroupB(_currentRow, 20))
                            BandValueBox13.Text = CStr(AppState.BandGroupB(_currentRow, 21))
                            BandValueBox14.Text = CStr(AppState.BandGroupB(_currentRow, 22))
                            BandValueBox15.Text = CStr(AppState.BandGroupB(_currentRow, 23))
                            BandValueBox16.Text = CStr(AppState.BandGroupB(_currentRow, 24))
                            BandValueBox17.Text = CStr(AppState.BandGroupB(_currentRow, 25))
                            BandValueBox18.Text = CStr(AppState.BandGroupB(_currentRow, 26))
                            BandValueBox19.Text = CStr(AppState.BandGroupB(_currentRow, 27))
                            BandValueBox20.Text = CStr(AppState.BandGroupB(_currentRow, 28))
                            BandValueBox21.Text = CStr(AppState.BandGroupB(_currentRow, 29))
                            BandValueBox22.Text = CStr(AppState.BandGroupB(_currentRow, 30))
                            BandValueBox23.Text = CStr(AppState.BandGroupB(_currentRow, 31))
                            BandValueBox24.Text = CStr(AppState.BandGroupB(_currentRow, 32))
                            BandValueBox25.Text = CStr(AppState.BandGroupB(_currentRow, 33))
                            BandValueBox26.Text = CStr(AppState.BandGroupB(_currentRow, 34))

                            ' BandGroupA is read at columns 0 to 28, so each row needs at least 29
                            ' columns. Columns 0 to 6 go to the odd-numbered SetNumericInput boxes
                            ' from 67 to 79.
                            SetNumericInput67.Text = CStr(AppState.BandGroupA(_currentRow, 0))
                            SetNumericInput69.Text = CStr(AppState.BandGroupA(_currentRow, 1))
                            SetNumericInput71.Text = CStr(AppState.BandGroupA(_currentRow, 2))
                            SetNumericInput73.Text = CStr(AppState.BandGroupA(_currentRow, 3))
                            SetNumericInput75.Text = CStr(AppState.BandGroupA(_currentRow, 4))
                            SetNumericInput77.Text = CStr(AppState.BandGroupA(_currentRow, 5))
                            SetNumericInput79.Text = CStr(AppState.BandGroupA(_currentRow, 6))
                            ' From here the column is the BandValue number plus 6, so BandValue1
                            ' reads column 7 and BandValue22 reads column 28.
                            BandValue1.Text = CStr(AppState.BandGroupA(_currentRow, 7))
                            BandValue2.Text = CStr(AppState.BandGroupA(_currentRow, 8))
                            BandValue3.Text = CStr(AppState.BandGroupA(_currentRow, 9))
                            BandValue4.Text = CStr(AppState.BandGroupA(_currentRow, 10))
                            BandValue5.Text = CStr(AppState.BandGroupA(_currentRow, 11))
                            BandValue6.Text = CStr(AppState.BandGroupA(_currentRow, 12))
                            BandValue7.Text = CStr(AppState.BandGroupA(_currentRow, 13))
                            BandValue8.Text = CStr(AppState.BandGroupA(_currentRow, 14))
                            BandValue9.Text = CStr(AppState.BandGroupA(_currentRow, 15))
                            BandValue10.Text = CStr(AppState.BandGroupA(_currentRow, 16))
                            BandValue11.Text = CStr(AppState.BandGroupA(_currentRow, 17))
                            BandValue12.Text = CStr(AppState.BandGroupA(_currentRow, 18))
                            BandValue13.Text = CStr(AppState.BandGroupA(_currentRow, 19))
                            BandValue14.Text = CStr(AppState.BandGroupA(_currentRow, 20))
                            BandValue15.Text = CStr(AppState.BandGroupA(_currentRow, 21))
                            BandValue16.Text = CStr(AppState.BandGroupA(_currentRow, 22))
                            BandValue17.Text = CStr(AppState.BandGroupA(_currentRow, 23))
                            BandValue18.Text = CStr(AppState.BandGroupA(_currentRow, 24))
                            BandValue19.Text = CStr(AppState.BandGroupA(_currentRow, 25))
                            BandValue20.Text = CStr(AppState.BandGroupA(_currentRow, 26))
                            BandValue21.Text = CStr(AppState.BandGroupA(_currentRow, 27))
                            BandValue22.Text = CStr(AppState.BandGroupA(_currentRow, 28))

                            ' The scan covers TypeNames indices 0 to 300, which is 301 slots, and
                            ' reuses itemIndex. TypeNames and TypeImagePaths must have at least
                            ' 301 entries and share the same index.
                            itemIndex = 0 : Do Until itemIndex > 300
                                ' VB string comparison treats Nothing as empty, so both Nothing
                                ' and empty TypeNames slots are skipped. This also keeps ToUpper
                                ' from being called on a Nothing type name, which would throw.
                                If AppState.TypeNames(itemIndex) <> String.Empty Then
                                    ' Both sides are upper-cased and then proper-cased, so the
                                    ' match ignores letter case: "SPOT" and "spot" both become
                                    ' "Spot". A Nothing in BandItemTypes matches the first
                                    ' non-empty type and collapses SetPicture43. Empty
                                    ' TypeNames slots are skipped. If no type matches, this loop
                                    ' leaves SetPicture43 as it was.
                                    If AppState.BandItemTypes(bandIndex) Is Nothing OrElse StrConv(AppState.TypeNames(itemIndex).ToUpper, VbStrConv.ProperCase) =
                                        StrConv(AppState.BandItemTypes(bandIndex).ToUpper, VbStrConv.ProperCase) Then
                                        ' VB compares Nothing as if it were an empty string. The
                                        ' outer test lets a non-null type through only when its
                                        ' proper-cased text equals a non-empty type name, so this
                                        ' branch handles the Nothing case.
                                        If AppState.BandItemTypes(bandIndex) = Nothing Then
                                            ' Source is cleared as well as the control being
                                            ' collapsed, so an image loaded for a previously
                                            ' selected band does not stay attached to
                                            ' SetPicture43.
                                            SetPicture43.Source = Nothing
                                            SetPicture43.Visibility = Visibility.Collapsed
                                        Else
                                            ' bandImage is the instance created at the start of
                                            ' this call, so this initialization runs at most once
                                            ' per selection.
                                            bandImage.BeginInit()
                                            ' UriKind.Absolute requires TypeImagePaths to hold a
                                            ' full path or URI. A relative or empty path throws
                                            ' UriFormatException, which is reported by the Catch
                                            ' block. UriSource has to be set between BeginInit and
                                            ' EndInit.
                                            bandImage.UriSource = New Uri(AppState.TypeImagePaths(itemIndex), UriKind.Absolute)
                                            bandImage.EndInit()
                                            ' Stretch.Fill scales the image to the full size of
                                            ' the control in both directions, without keeping its
                                            ' aspect ratio.
                                            SetPicture43.Stretch = Stretch.Fill
                                            SetPicture43.Source = bandImage
                                            ' The tooltip shows the band's type text as it is
                                            ' stored. It does not use the upper-cased and
                                            ' proper-cased form built for the comparison.
                                            SetPicture43.ToolTip = AppState.BandItemTypes(bandIndex)
                                            ' Setting Visible undoes a Collapsed state left by an
                                            ' earlier band that had no type.
                                            SetPicture43.Visibility = Visibility.Visible
                                        End If
                                        ' Exit Do stops at the first matching type. A BitmapImage
                                        ' can pass through BeginInit only once, so a second match
                                        ' on the same bandImage would throw
                                        ' InvalidOperationException.
                                        Exit Do
                                    End If
                                End If
                                ' The index advances past empty slots and non-matching names
                                ' alike.
                                itemIndex += 1
                            Loop

                            ' SetNumericInput47, LimitInput1 and LimitInput2 are not in the
                            ' blanking list above. They change only when a band name matches, and
                            ' otherwise keep the previous band's text. The BandSetting fields
                            ' further down work the same way.
                            SetNumericInput47.Text = CStr(AppState.BandNumberA(bandIndex))
                            LimitInput1.Text = CStr(AppState.BandNumberB(bandIndex))
                            LimitInput2.Text = CStr(AppState.BandNumberC(bandIndex))
                            ' UpdateBandDisplay runs after the main parameter fields are filled.
                            ' It runs before _isLoading is raised, so it sees the flag as it was
                            ' when the handler started.
                            UpdateBandDisplay()
#End Region

#Region "Submaster"
                            ' This first clear happens before _isLoading is set to True. The list
                            ' is cleared once more just before LoadItemList fills it for the
                            ' band's category.
                            ItemListBox.Items.Clear()
                            ' _isLoading stays True while the selectors and checkboxes below are
                            ' assigned. It returns to False just before Exit Do, or in the Catch
                            ' block when the load fails. The Finally block
                            ' does not touch it.
                            _isLoading = True
                            ' Only slots 0 to 5 are blanked here. Slots 6 to 9 change only when
                            ' the ThirdSelector search below finds a match.
                            _bandNames(0) = String.Empty
                            _bandNames(1) = String.Empty
                            _bandNames(2) = String.Empty
                            _bandNames(3) = String.Empty
                            _bandNames(4) = String.Empty
                            _bandNames(5) = String.Empty
                            ' _bandTypeNames and _labelNames are blanked over the same six slots
                            ' as _bandNames. The three arrays therefore stay aligned slot by slot
                            ' when no sequence matches.
                            _bandTypeNames(0) = String.Empty
                            _bandTypeNames(1) = String.Empty
                            _bandTypeNames(2) = String.Empty
                            _bandTypeNames(3) = String.Empty
                            _bandTypeNames(4) = String.Empty
                            _bandTypeNames(5) = String.Empty
                            _labelNames(0) = String.Empty
                            _labelNames(1) = String.Empty
                            _labelNames(2) = String.Empty
                            _labelNames(3) = String.Empty
                            _labelNames(4) = String.Empty
                            _labelNames(5) = String.Empty

                            ' This replaces the False set during blanking with the band's stored
                            ' flag.
                            SetCheckBox51.IsChecked = AppState.BandAntennaFlags(bandIndex)
                            ' From this point _memberIndex, _currentRow and bandIndex all hold the
                            ' same band index.
                            _memberIndex = bandIndex
                            ' The name written here is the one that just matched the selected
                            ' item, so DataFileSelector shows the same text as the selected list
                            ' entry.
                            DataFileSelector.Text = AppState.BandNames(bandIndex)
                            ' FirstLongInput receives BandSetting01 here. When BandExtendedMode is
                            ' True or False, the mode block further down assigns it again:
                            ' BandFieldD in standard mode, an empty string in extended mode.
                            FirstLongInput.Text = CStr(AppState.BandSetting01(bandIndex))
                            ' Control numbers do not follow the setting numbers. BandSetting05 to
                            ' 07 go to inputs 26, 28 and 30, BandSetting08 to 11 go to inputs 12
                            ' to 18, and BandSetting15 to 17 go to inputs 20 to 24.
                            SetNumericInput06.Text = CStr(AppState.BandSetting02(bandIndex))
                            SetNumericInput08.Text = CStr(AppState.BandSetting03(bandIndex))
                            SetNumericInput10.Text = CStr(AppState.BandSetting04(bandIndex))
                            SetNumericInput26.Text = CStr(AppState.BandSetting05(bandIndex))
                            SetNumericInput28.Text = CStr(AppState.BandSetting06(bandIndex))
                            SetNumericInput30.Text = CStr(AppState.BandSetting07(bandIndex))
                            SetNumericInput12.Text = CStr(AppState.BandSetting08(bandIndex))
                            SetNumericInput14.Text = CStr(AppState.BandSetting09(bandIndex))
                            SetNumericInput16.Text = CStr(AppState.BandSetting10(bandIndex))
                            SetNumericInput18.Text = CStr(AppState.BandSetting11(bandIndex))
                            SetNumericInput32.Text = CStr(AppState.BandSetting12(bandIndex))
                            SetNumericInput34.Text = CStr(AppState.BandSetting13(bandIndex))
                            SetNumericInput36.Text = CStr(AppState.BandSetting14(bandIndex))
                            SetNumericInput20.Text = CStr(AppState.BandSetting15(bandIndex))
                            SetNumericInput22.Text = CStr(AppState.BandSetting16(bandIndex))
                            SetNumericInput24.Text = CStr(AppState.BandSetting17(bandIndex))


                            ' Each stored category maps to combo position 0 to 5. A category that
                            ' matches none of the cases leaves CategoryComboBox where it was,
                            ' because there is no Case Else.
                            Select Case AppState.BandCategories(bandIndex)
                                ' Cases are tested from top to bottom, and the first StringTable
                                ' entry equal to the stored category picks the position. The same
                                ' stored category is passed to LoadItemList below.
                                Case StringTable.GetString(2107604394)
                                    ' Positions 0 to 5 refer to the first six items of
                                    ' CategoryComboBox.
                                    CategoryComboBox.SelectedIndex = 0
                                Case StringTable.GetString(2107602490)
                                    CategoryComboBox.SelectedIndex = 1
                                Case StringTable.GetString(2107601170)
                                    CategoryComboBox.SelectedIndex = 2
                                Case StringTable.GetString(2107601144)
                                    CategoryComboBox.SelectedIndex = 3
                                Case StringTable.GetString(2107597266)
                                    CategoryComboBox.SelectedIndex = 4
                                Case StringTable.GetString(2107597545)
                                    CategoryComboBox.SelectedIndex = 5
                            End Select

                            ' The item list is rebuilt for this band's category before the search
                            ' below. The stored item type is therefore matched only against items
                            ' of that category. With no match, the selection stays as LoadItemList
                            ' left it.
                            ItemListBox.Items.Clear()
                            ' LoadItemList fills ItemListBox for the band's category, with False
                            ' passed through unchanged. The search that follows sees only the
                            ' items it added.
                            RecordBuffers.LoadItemList(ItemListBox, AppState.BandCategories(bandIndex), False)
                            ' With an empty list, Count - 1 is -1, so the loop body never runs.
                            For itemIndex = 0 To ItemListBox.Items.Count - 1
                                ' CStr needs each item to be a string or convertible to one. An
                                ' item that is not throws InvalidCastException, which the Catch
                                ' block reports.
                                If CStr(ItemListBox.Items(itemIndex)) = AppState.BandItemTypes(bandIndex) Then
                                    ItemListBox.SelectedIndex = itemIndex
                                    Exit For
                                End If
                            Next
                            ' Each selector search stops at the first item whose text equals the
                            ' stored value. A stored value that is not in the list leaves the
                            ' selector's previous index in place.
                            For itemIndex = 0 To SetSelector55.Items.Count - 1
                                ' SetSelector55 is not reloaded here. The search runs over
                                ' whatever items the selector already holds and compares them with
                                ' BandSubTypes.
                                If CStr(SetSelector55.Items(itemIndex)) = AppState.BandSubTypes(bandIndex) Then
                                    SetSelector55.SelectedIndex = itemIndex
                                    Exit For
                                End If
                            Next
                            ' An empty stored selection selects the first entry, index 0, instead
                            ' of searching. A non-empty value that is not found leaves the
                            ' previous index.
                            If AppState.BandSelections(bandIndex, 0) <> String.Empty Then
                                ' BandSelections is read at columns 0 to 2, so each row needs at
                                ' least three columns. Column 0 belongs to SetSelector38.
                                For itemIndex = 0 To SetSelector38.Items.Count - 1
                                    If CStr(SetSelector38.Items(itemIndex)) = AppState.BandSelections(bandIndex, 0) Then
                                        SetSelector38.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                ' For a band with no stored selection, index 0 makes the first
                                ' entry of SetSelector38 the default.
                                SetSelector38.SelectedIndex = 0
                            End If

                            ' Column 1 drives SetSelector40 with the same rule: an empty value
                            ' selects the first entry.
                            If AppState.BandSelections(bandIndex, 1) <> String.Empty Then
                                For itemIndex = 0 To SetSelector40.Items.Count - 1
                                    If CStr(SetSelector40.Items(itemIndex)) = AppState.BandSelections(bandIndex, 1) Then
                                        SetSelector40.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                SetSelector40.SelectedIndex = 0
                            End If

                            ' Column 2 drives SetSelector42 in the same way.
                            If AppState.BandSelections(bandIndex, 2) <> String.Empty Then
                                For itemIndex = 0 To SetSelector42.Items.Count - 1
                                    If CStr(SetSelector42.Items(itemIndex)) = AppState.BandSelections(bandIndex, 2) Then
                                        SetSelector42.SelectedIndex = itemIndex
                                        Exit For
                                    End If
                                Next
                            Else
                                SetSelector42.SelectedIndex = 0
                            End If

                            ' OptionSelector has no fallback for an empty value. An empty
                            ' BandOptions value is searched like any other, and the old selection
                            ' stays if no item has that text.
                            For itemIndex = 0 To OptionSelector.Items.Count - 1
                                If CStr(OptionSelector.Items(itemIndex)) = AppState.BandOptions(bandIndex) Then
                                    OptionSelector.SelectedIndex = itemIndex
                                    Exit For
                                End If
                            Next
                            ' With a Boolean flag exactly one branch runs, so this pair of tests
                            ' copies the stored value into SetCheckBox02.
                            If AppState.BandFlagA(bandIndex) Then
                                SetCheckBox02.IsChecked = True
                            ElseIf AppState.BandFlagA(bandIndex) = False Then
                                SetCheckBox02.IsChecked = False
                            End If
                            ' This handles BandFlagB and SetCheckBox03 in the same way as the pair
                            ' above.
                            If AppState.BandFlagB(bandIndex) Then
                                SetCheckBox03.IsChecked = True
                            ElseIf AppState.BandFlagB(bandIndex) = False Then
                                SetCheckBox03.IsChecked = False
                            End If

                            ' SecondLongInput receives BandLimitA here. The mode block below
                            ' assigns it again: BandFieldE in standard mode, an empty string in
                            ' extended mode.
                            SecondLongInput.Text = CStr(AppState.BandLimitA(bandIndex))

                            ' SetNumericInput01 sits outside the mode block, so it shows
                            ' BandLimitB in both modes.
                            SetNumericInput01.Text = CStr(AppState.BandLimitB(bandIndex))

                            ' The mode decides which of the two field sets is shown. In both modes
                            ' BandFieldA and BandFieldB are loaded, but into different controls:
                            ' Tenth and Eleventh in standard mode, Fourteenth and Fifteenth in
                            ' extended mode. This handler only ever sets IsEnabled to False, never
                            ' to True.
                            If AppState.BandExtendedMode(bandIndex) Then
                                ' EnableCheckBox mirrors the stored mode.
                                EnableCheckBox.IsChecked = True
                            ElseIf AppState.BandExtendedMode(bandIndex) = False Then
                                EnableCheckBox.IsChecked = False
                            End If
                            ' In standard mode the extended inputs are disabled and blanked. The
                            ' standard inputs receive the band's values, and SecondLongInput and
                            ' FirstLongInput take the BandFieldE and BandFieldD values here.
                            If AppState.BandExtendedMode(bandIndex) = False Then
                                ' In this branch ClearButton is disabled along with the extended
                                ' inputs, while ResetButton and FirstSelector keep their current
                                ' enabled state.
                                FourteenthIntegerInput.IsEnabled = False
                                FifteenthIntegerInput.IsEnabled = False
                                SixteenthIntegerInput.IsEnabled = False
                                ThirdLongInput.IsEnabled = False
                                SeventeenthIntegerInput.IsEnabled = False
                                SecondSelector.IsEnabled = False
                                ClearButton.IsEnabled = False

                                ' These are cleared with String.Empty, not with the StringTable
                                ' entry used in the blanking region.
                                FourteenthIntegerInput.Text = String.Empty
                                FifteenthIntegerInput.Text = String.Empty
                                SixteenthIntegerInput.Text = String.Empty
                                ThirdLongInput.Text = String.Empty
                                SeventeenthIntegerInput.Text = String.Empty
                                ' TenthIntegerInput to ThirteenthIntegerInput and the two long
                                ' inputs take BandFieldA to BandFieldF. BandFieldD goes to
                                ' FirstLongInput and BandFieldE goes to SecondLongInput.
                                TenthIntegerInput.Text = CStr(AppState.BandFieldA(bandIndex))
                                EleventhIntegerInput.Text = CStr(AppState.BandFieldB(bandIndex))
                                TwelfthIntegerInput.Text = CStr(AppState.BandFieldC(bandIndex))
                                SecondLongInput.Text = CStr(AppState.BandFieldE(bandIndex))
                                ThirteenthIntegerInput.Text = CStr(AppState.BandFieldF(bandIndex))
                                FirstLongInput.Text = CStr(AppState.BandFieldD(bandIndex))
                            ElseIf AppState.BandExtendedMode(bandIndex) Then
                                ' Extended mode first blanks the standard inputs, then disables
                                ' them together with FirstSelector and ResetButton.
                                TenthIntegerInput.Text = String.Empty
                                EleventhIntegerInput.Text = String.Empty
                                TwelfthIntegerInput.Text = String.Empty
                                SecondLongInput.Text = String.Empty
                                ThirteenthIntegerInput.Text = String.Empty
                                FirstLongInput.Text = String.Empty
                                TenthIntegerInput.IsEnabled = False
                                EleventhIntegerInput.IsEnabled = False
                                TwelfthIntegerInput.IsEnabled = False
                                SecondLongInput.IsEnabled = False
                                ThirteenthIntegerInput.IsEnabled = False
                                FirstLongInput.IsEnabled = False
                                FirstSelector.IsEnabled = False
                                ResetButton.IsEnabled = False
                                ' BandFieldA and BandFieldB are loaded in both branches, so they
                                ' load in either mode. BandExtFieldA to BandExtFieldE load only in
                                ' this branch.
                                FourteenthIntegerInput.Text = CStr(AppState.BandFieldA(bandIndex))
                                FifteenthIntegerInput.Text = CStr(AppState.BandFieldB(bandIndex))
                                SixteenthIntegerInput.Text = CStr(AppState.BandExtFieldA(bandIndex))
                                ThirdLongInput.Text = CStr(AppState.BandExtFieldB(bandIndex))
                                SeventeenthIntegerInput.Text = CStr(AppState.BandExtFieldC(bandIndex))
                                ' FourthLongInput and FifthLongInput are set only in extended
                                ' mode. Standard mode neither blanks nor disables them, so in that
                                ' mode they keep their earlier text.
                                FourthLongInput.Text = CStr(AppState.BandExtFieldD(bandIndex))
                                FifthLongInput.Text = CStr(AppState.BandExtFieldE(bandIndex))
                            End If
                            ' With a target, the selector searched depends on the mode:
                            ' SecondSelector in extended mode, FirstSelector in standard mode.
                            ' Without a target, both selectors get -1, which clears their
                            ' selection. A target text found in neither list leaves the selection
                            ' unchanged.
                            If AppState.BandHasTarget(bandIndex) Then
                                ' BandTargets holds the text searched for, and the mode decides
                                ' which selector list it is matched against.
                                If AppState.BandExtendedMode(bandIndex) Then
                                    For itemIndex = 0 To SecondSelector.Items.Count - 1
                                        If CStr(SecondSelector.Items(itemIndex)) = AppState.BandTargets(bandIndex) Then
                                            ' The first item with equal text is selected. Exit For
                                            ' keeps a later duplicate from replacing it.
                                            SecondSelector.SelectedIndex = itemIndex
                                            Exit For
                                        End If
                                    Next
                                Else
                                    ' When the mode is a Boolean, this test is always true inside
                                    ' the Else, so standard mode always searches FirstSelector.
                                    If AppState.BandExtendedMode(bandIndex) = False Then
                                        For itemIndex = 0 To FirstSelector.Items.Count - 1
                                            If CStr(FirstSelector.Items(itemIndex)) = AppState.BandTargets(bandIndex) Then
                                                FirstSelector.SelectedIndex = itemIndex
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            ElseIf AppState.BandHasTarget(bandIndex) = False Then
                                ' SelectedIndex -1 removes the selection from both selectors,
                                ' whatever the mode.
                                SecondSelector.SelectedIndex = -1
                                FirstSelector.SelectedIndex = -1
                            End If
                            ' This writes back into AppState, so the band's stored sequence text
                            ' is changed just by selecting the band. The replaced form is what the
                            ' ThirdSelector search below compares against.
                            If AppState.BandSequences(bandIndex).Contains(StringTable.GetString(2107477958)) Then
                                ' Replace swaps every occurrence of the first StringTable entry
                                ' for the second, not only the first one found.
                                AppState.BandSequences(bandIndex) = AppState.BandSequences(bandIndex).Replace(StringTable.GetString(2107477958), StringTable.GetString(2107480851))
                            End If
                            ' On a match, ten slots (0 to 9) of names and types are copied.
                            ' _labelNames, _bandNames and _bandTypeNames need at least ten
                            ' elements, and BandSequenceNames and BandSequenceTypes need at least
                            ' ten columns. The arrays are filled before
                            ' ThirdSelector.SelectedIndex changes, so they already hold this
                            ' band's values when the selection moves.
                            For itemIndex = 0 To ThirdSelector.Items.Count - 1
                                ' The comparison uses the stored sequence after the replacement
                                ' above, so a list item must carry the replaced form to match.
                                If CStr(ThirdSelector.Items(itemIndex)) = AppState.BandSequences(bandIndex) Then
                                    ' _labelNames and _bandNames receive identical values from
                                    ' BandSequenceNames.
                                    _labelNames(0) = AppState.BandSequenceNames(bandIndex, 0)
                                    _labelNames(1) = AppState.BandSequenceNames(bandIndex, 1)
                                    _labelNames(2) = AppState.BandSequenceNames(bandIndex, 2)
                                    _labelNames(3) = AppState.BandSequenceNames(bandIndex, 3)
                                    _labelNames(4) = AppState.BandSequenceNames(bandIndex, 4)
                                    _labelNames(5) = AppState.BandSequenceNames(bandIndex, 5)
                                    _labelNames(6) = AppState.BandSequenceNames(bandIndex, 6)
                                    _labelNames(7) = AppState.BandSequenceNames(bandIndex, 7)
                                    _labelNames(8) = AppState.BandSequenceNames(bandIndex, 8)
                                    _labelNames(9) = AppState.BandSequenceNames(bandIndex, 9)
                                    ' _bandNames slots 0 to 5 were blanked earlier in this
                                    ' handler. On a match, all ten slots are overwritten from the
                                    ' same row.
                                    _bandNames(0) = AppState.BandSequenceNames(bandIndex, 0)
                                    _bandNames(1) = AppState.BandSequenceNames(bandIndex, 1)
                                    _bandNames(2) = AppState.BandSequenceNames(bandIndex, 2)
                                    _bandNames(3) = AppState.BandSequenceNames(bandIndex, 3)
                                    _bandNames(4) = AppState.BandSequenceNames(bandIndex, 4)
                                    _bandNames(5) = AppState.BandSequenceNames(bandIndex, 5)
                                    _bandNames(6) = AppState.BandSequenceNames(bandIndex, 6)
                                    _bandNames(7) = AppState.BandSequenceNames(bandIndex, 7)
                                    _bandNames(8) = AppState.BandSequenceNames(bandIndex, 8)
                                    _bandNames(9) = AppState.BandSequenceNames(bandIndex, 9)
                                    ' _bandTypeNames takes each type from BandSequenceTypes at the
                                    ' same column as its name, so _bandNames(k) and
                                    ' _bandTypeNames(k) describe the same slot k.
                                    _bandTypeNames(0) = AppState.BandSequenceTypes(bandIndex, 0)
                                    _bandTypeNames(1) = AppState.BandSequenceTypes(bandIndex, 1)
                                    _bandTypeNames(2) = AppState.BandSequenceTypes(bandIndex, 2)
                                    _bandTypeNames(3) = AppState.BandSequenceTypes(bandIndex, 3)
                                    _bandTypeNames(4) = AppState.BandSequenceTypes(bandIndex, 4)
                                    _bandTypeNames(5) = AppState.BandSequenceTypes(bandIndex, 5)
                                    _bandTypeNames(6) = AppState.BandSequenceTypes(bandIndex, 6)
                                    _bandTypeNames(7) = AppState.BandSequenceTypes(bandIndex, 7)
                                    _bandTypeNames(8) = AppState.BandSequenceTypes(bandIndex, 8)
                                    _bandTypeNames(9) = AppState.BandSequenceTypes(bandIndex, 9)
                                    ThirdSelector.SelectedIndex = itemIndex
                                    ' Only the first item with matching text is selected, and
                                    ' later duplicates are not considered.
                                    Exit For
                                End If
                            Next
                            ' This runs only when a band matched and every step above succeeded. A
                            ' failure skips it, and the Catch block resets the flag instead.
                            _isLoading = False
                            ' Exit Do ends the search after the first band with a matching name is
                            ' loaded.
                            Exit Do
#End Region

                        End If
                        ' This is reached only for slots whose name did not match. A match leaves
                        ' the loop through Exit Do before this point.
                        bandIndex += 1
                    Loop

                End If
            End If
        Catch ex As Exception
            ' The message joins the short text and the full exception text, including the stack
            ' trace. Fields loaded before the failure keep their new values.
            _isLoading = False
            ' ex.ToString begins with the exception type and message, so the message text appears
            ' twice in the joined string.
            RecordBuffers.ShowError(StringTable.GetString(2107601035) & ex.Message & StringTable.GetString(2107601122) & ex.ToString)
        Finally
            ' Resetting the locals has no effect beyond this call, since they go out of scope when
            ' the handler returns.
            bandIndex = 0
            itemIndex = 0
            ' Dropping the local reference does not remove the picture. When an image was loaded,
            ' SetPicture43.Source still holds the same BitmapImage.
            bandImage = Nothing
        End Try
    End Sub
#End Region

End Class
