' Shows the stored details of the artist picked in ArtistsListBox by copying one record from the
' parallel AppState arrays into the controls of this User_artists control. On each selection
' change the handler sets the thread culture, puts every fillable control back to a neutral value,
' and then searches the record slots for the one whose "Prefix Suffix" text equals the selected
' item. The matched slot index drives every later read: six two-dimensional grids, a logo lookup,
' combo selections matched by item text, the rate, agency, contract and vehicle rules, and a
' rebuilt list of all other artists. The fields _cycleCount, _isInitializing and _lastSearchText
' are written along the way, and any exception is caught and logged through
' RecordBuffers.LogMessage.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public NotInheritable Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' Runs whenever the list selection changes. The result is built in fixed stages: reset,
    ''' search, then fill. Many controls are written more than once, and the last write is what
    ''' shows, so moving a block changes the displayed value. Combo selections are made by comparing
    ''' item text with the stored string, never by a stored index. The exceptions are the period,
    ''' personnel, resident, contract and daily combos, which map fixed codes or flags to positions.
    ''' </summary>
    Private Sub LoadArtistDetails(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ArtistsListBox.SelectionChanged

        ' Both the formatting culture and the resource culture of the calling thread become
        ' French, with user overrides allowed by the True argument. Nothing here restores them, so
        ' they stay in effect on that thread after the handler returns. Implicit number-to-text
        ' conversions in the assignments below follow this culture. Str and the date literal
        ' further down do not.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("fr-FR", True)

        ' Once the search matches, i holds the matched slot and is read throughout the fill. j is
        ' a scratch index that every inner search reuses, and each of those loops starts it again
        ' at zero.
        Dim i, j As Integer
        ' Created once per call. A BitmapImage accepts a single BeginInit/EndInit pair, and that
        ' holds here because the logo search and the record search both stop at their first match.
        Dim logoBitmap As New BitmapImage()

        Try

            ' SelectedIndex is -1 when the list has no selection, for example after its items are
            ' cleared. In that case nothing below runs and the form keeps what it showed before.
            If Me.ArtistsListBox.SelectedIndex >= 0 Then

                ' The reset block starts here. Every control the record can fill is first returned
                ' to a neutral value. A field the record does not touch, or a combo whose text
                ' lookup finds nothing, then shows the default instead of the previous artist's
                ' value. The start date is cleared first so that a record without a date shows an
                ' empty picker.
                Me.StartDatePicker.SelectedDate = Nothing

                ' These four rate-detail boxes use "-" as their empty marker. The rate block
                ' further down replaces them either with record values or with empty text,
                ' depending on FixedRates.
                Me.IntegerUpDown08.Text = "-"
                Me.LongUpDown06.Text = "-"
                Me.IntegerUpDown09.Text = "-"
                Me.LongUpDown05.Text = "-"
                ' -1 leaves a combo with no selection. ContractComboBox, ComboBox04, ComboBox05
                ' and ComboBox06 keep this state when the record supplies nothing that maps onto
                ' one of their entries.
                Me.ContractComboBox.SelectedIndex = -1
                Me.ComboBox04.SelectedIndex = -1
                Me.ComboBox05.SelectedIndex = -1
                Me.ComboBox06.SelectedIndex = -1
                ' Every control zeroed from here through SetSpinner61 is later filled from exactly
                ' one column of FirstGrid to SixthGrid. A record with fewer filled columns
                ' therefore still shows "0" instead of stale numbers. Adding a grid column means
                ' adding its control both here and in the copy below.
                Me.FirstGridUpDown00.Text = "0"
                Me.FirstGridUpDown01.Text = "0"
                Me.FirstGridUpDown02.Text = "0"
                Me.FirstGridUpDown03.Text = "0"
                Me.FirstGridUpDown04.Text = "0"
                Me.FirstGridUpDown05.Text = "0"
                Me.FirstGridUpDown06.Text = "0"
                Me.FirstGridUpDown07.Text = "0"
                Me.FirstGridUpDown08.Text = "0"
                Me.FirstGridUpDown09.Text = "0"
                Me.FirstGridUpDown10.Text = "0"
                Me.FirstGridUpDown11.Text = "0"
                Me.FirstGridUpDown12.Text = "0"
                Me.FirstGridUpDown13.Text = "0"
                Me.FirstGridUpDown14.Text = "0"
                Me.FirstGridUpDown15.Text = "0"
                Me.FirstGridUpDown16.Text = "0"
                Me.FirstGridUpDown17.Text = "0"
                Me.FirstGridUpDown18.Text = "0"
                Me.FirstGridUpDown19.Text = "0"
                Me.UpDownField24.Text = "0"
                Me.UpDownField25.Text = "0"
                Me.FirstGridUpDown22.Text = "0"
                Me.LabelField01.Text = "0"
                Me.FirstGridUpDown24.Text = "0"
                Me.LabelField03.Text = "0"
                Me.LabelField04.Text = "0"
                Me.LabelField05.Text = "0"
                Me.IntegerUpDownPart01.Text = "0"
                Me.IntegerUpDownPart17.Text = "0"
                Me.IntegerUpDownPart19.Text = "0"
                Me.IntegerUpDownPart21.Text = "0"
                Me.IntegerUpDownPart23.Text = "0"
                Me.IntegerUpDownPart25.Text = "0"
                Me.IntegerUpDownPart27.Text = "0"
                Me.IntegerUpDownPart29.Text = "0"
                Me.IntegerUpDownPart31.Text = "0"
                Me.IntegerUpDownPart33.Text = "0"
                Me.IntegerUpDownPart35.Text = "0"
                Me.IntegerUpDownPart37.Text = "0"
                Me.IntegerUpDownPart39.Text = "0"
                Me.SecondGridUpDown12.Text = "0"
                Me.IntegerUpDownPart43.Text = "0"
                Me.IntegerUpDownPart45.Text = "0"
                Me.IntegerUpDownPart47.Text = "0"
                Me.IntegerUpDownPart49.Text = "0"
                Me.IntegerUpDownPart51.Text = "0"
                Me.IntegerUpDownPart53.Text = "0"
                Me.SecondGridUpDown19.Text = "0"
                Me.SecondGridUpDown20.Text = "0"
                Me.IntegerUpDownPart59.Text = "0"
                Me.IntegerUpDownPart61.Text = "0"
                Me.IntegerUpDownPart63.Text = "0"
                Me.IntegerUpDownPart65.Text = "0"
                Me.IntegerUpDownPart67.Text = "0"
                Me.IntegerUpDownPart69.Text = "0"
                Me.IntegerUpDownPart71.Text = "0"
                Me.IntegerUpDownPart73.Text = "0"
                Me.SetCountInput1.Text = "0"
                Me.SetCountInput2.Text = "0"
                Me.SetCountInput3.Text = "0"
                Me.SetCountInput4.Text = "0"
                Me.SetCountInput5.Text = "0"
                Me.SetCountInput6.Text = "0"
                Me.SetCountInput10.Text = "0"
                Me.SetCountInput11.Text = "0"
                Me.SetCountInput12.Text = "0"
                Me.SetCountInput13.Text = "0"
                Me.SetCountInput14.Text = "0"
                Me.SetCountInput15.Text = "0"
                Me.SetCountInput16.Text = "0"
                Me.ThirdGridUpDown07.Text = "0"
                Me.SetCountInput18.Text = "0"
                Me.SetCountInput22.Text = "0"
                Me.SetCountInput23.Text = "0"
                Me.SetCountInput24.Text = "0"
                Me.SetCountInput25.Text = "0"
                Me.SetCountInput26.Text = "0"
                Me.SetCountInput27.Text = "0"
                Me.FourthGridUpDown06.Text = "0"
                Me.SetCountInput29.Text = "0"
                Me.SetCountInput30.Text = "0"
                Me.CountUpDown01.Text = "0"
                Me.FourthGridUpDown10.Text = "0"
                Me.CountUpDown03.Text = "0"
                Me.FourthGridUpDown12.Text = "0"
                Me.CountUpDown04.Text = "0"
                Me.CountUpDown05.Text = "0"
                Me.CountUpDown06.Text = "0"
                Me.CountUpDown07.Text = "0"
                Me.CountUpDown08.Text = "0"
                Me.CountUpDown09.Text = "0"
                Me.CountUpDown10.Text = "0"
                Me.CountUpDown11.Text = "0"
                Me.CountUpDown12.Text = "0"
                Me.CountUpDown13.Text = "0"
                Me.CountUpDown14.Text = "0"
                Me.CountUpDown15.Text = "0"
                Me.CountUpDown29.Text = "0"
                Me.CountUpDown16.Text = "0"
                Me.CountUpDown17.Text = "0"
                Me.CountUpDown18.Text = "0"
                Me.CountUpDown19.Text = "0"
                Me.CountUpDown20.Text = "0"
                Me.CountUpDown21.Text = "0"
                Me.FourthGridUpDown32.Text = "0"
                Me.CountUpDown23.Text = "0"
                Me.CountUpDown24.Text = "0"
                Me.CountUpDown25.Text = "0"
                Me.CountUpDown26.Text = "0"
                Me.CountUpDown27.Text = "0"
                Me.CountUpDown30.Text = "0"
                Me.CountUpDown34.Text = "0"
                Me.SetSpinner01.Text = "0"
                Me.SetSpinner03.Text = "0"
                Me.SetSpinner05.Text = "0"
                Me.SetSpinner07.Text = "0"
                Me.SetSpinner09.Text = "0"
                Me.FifthGridUpDown06.Text = "0"
                Me.SetSpinner13.Text = "0"
                Me.FifthGridUpDown08.Text = "0"
                Me.SetSpinner17.Text = "0"
                Me.SetSpinner19.Text = "0"
                Me.SetSpinner21.Text = "0"
                Me.SetSpinner23.Text = "0"
                Me.SetSpinner25.Text = "0"
                Me.SetSpinner27.Text = "0"
                Me.SetSpinner29.Text = "0"
                Me.SetSpinner31.Text = "0"
                Me.SetSpinner45.Text = "0"
                Me.SixthGridUpDown01.Text = "0"
                Me.SetSpinner49.Text = "0"
                Me.SetSpinner51.Text = "0"
                Me.SetSpinner53.Text = "0"
                Me.SetSpinner55.Text = "0"
                Me.SetSpinner57.Text = "0"
                Me.SetSpinner59.Text = "0"
                Me.SetSpinner61.Text = "0"
                ' The two slot-count boxes show "-" until Counts fills them from the matched
                ' record.
                Me.SlotCountUpDown1.Text = "-"
                Me.SlotCountUpDown2.Text = "-"
                ' These vehicle defaults are the same values the HasVehicle False branch assigns
                ' later.
                Me.VehicleCheckBox.IsChecked = False
                Me.ButtonField04.SelectedIndex = -1
                Me.VehicleTextBox.Text = String.Empty
                Me.ButtonField06.SelectedIndex = -1
                Me.ButtonField07.SelectedIndex = -1
                ' PersonnelComboBox starts at entry 0, not -1. A PersonnelTypes value outside 0 to
                ' 3 therefore still shows the first entry.
                Me.PersonnelComboBox.SelectedIndex = 0
                Me.OnlineCheckBox.IsChecked = False
                Me.CategoryComboBox.SelectedIndex = -1
                ' A VB date literal is always read as month/day/year, whatever the thread culture,
                ' so this is January 1, 1900. The calendar then offers no earlier dates.
                Me.StartDatePicker.DisplayDateStart = #1/1/1900#
                Me.StartDatePicker.DisplayDateStart = #1/1/1900#

                ' Linear search over slots 0 to 8000 (8001 entries). Every AppState array read
                ' below is indexed by the same slot number. The first slot that matches wins. With
                ' no match, only the reset above takes effect and the form shows defaults.
                For i = 0 To 8000

                    ' Slots with an empty Prefixes entry are skipped, so blank slots never match.
                    ' The key joins prefix and suffix with one space and compares it with the
                    ' selected item's text: prefix "AB" and suffix "CD" match the item "AB CD".
                    ' The other-artists list further down uses the same form, so both places must
                    ' change together.
                    If AppState.Prefixes(i) <> String.Empty AndAlso AppState.Prefixes(i) & " " & AppState.Suffixes(i) = CStr(Me.ArtistsListBox.SelectedItem) Then

                        ' _cycleCount keeps the matched slot on the control and indexes every grid
                        ' row below. It always equals i at this point.
                        Me._cycleCount = i
                        Me.OnlineCheckBox.IsChecked = AppState.ShowOnline(i)
                        ' The grid copies are purely positional: column c of each grid goes to one
                        ' fixed control. For example, FifthGrid(slot, 6) goes to
                        ' FifthGridUpDown06, and columns 0 to 16 are read here. Swapping two lines
                        ' swaps which stored value each control shows.
                        Me.CountUpDown34.Text = AppState.FifthGrid(Me._cycleCount, 0)
                        Me.SetSpinner01.Text = AppState.FifthGrid(Me._cycleCount, 1)
                        Me.SetSpinner03.Text = AppState.FifthGrid(Me._cycleCount, 2)
                        Me.SetSpinner05.Text = AppState.FifthGrid(Me._cycleCount, 3)
                        Me.SetSpinner07.Text = AppState.FifthGrid(Me._cycleCount, 4)
                        Me.SetSpinner09.Text = AppState.FifthGrid(Me._cycleCount, 5)
                        Me.FifthGridUpDown06.Text = AppState.FifthGrid(Me._cycleCount, 6)
                        Me.SetSpinner13.Text = AppState.FifthGrid(Me._cycleCount, 7)
                        Me.FifthGridUpDown08.Text = AppState.FifthGrid(Me._cycleCount, 8)
                        Me.SetSpinner17.Text = AppState.FifthGrid(Me._cycleCount, 9)
                        Me.SetSpinner19.Text = AppState.FifthGrid(Me._cycleCount, 10)
                        Me.SetSpinner21.Text = AppState.FifthGrid(Me._cycleCount, 11)
                        Me.SetSpinner23.Text = AppState.FifthGrid(Me._cycleCount, 12)
                        Me.SetSpinner25.Text = AppState.FifthGrid(Me._cycleCount, 13)
                        Me.SetSpinner27.Text = AppState.FifthGrid(Me._cycleCount, 14)
                        Me.SetSpinner29.Text = AppState.FifthGrid(Me._cycleCount, 15)
                        Me.SetSpinner31.Text = AppState.FifthGrid(Me._cycleCount, 16)

                        ' SixthGrid columns 0 to 8 go to the nine controls zeroed just before the
                        ' slot-count boxes in the reset block.
                        Me.SetSpinner45.Text = AppState.SixthGrid(Me._cycleCount, 0)
                        Me.SixthGridUpDown01.Text = AppState.SixthGrid(Me._cycleCount, 1)
                        Me.SetSpinner49.Text = AppState.SixthGrid(Me._cycleCount, 2)
                        Me.SetSpinner51.Text = AppState.SixthGrid(Me._cycleCount, 3)
                        Me.SetSpinner53.Text = AppState.SixthGrid(Me._cycleCount, 4)
                        Me.SetSpinner55.Text = AppState.SixthGrid(Me._cycleCount, 5)
                        Me.SetSpinner57.Text = AppState.SixthGrid(Me._cycleCount, 6)
                        Me.SetSpinner59.Text = AppState.SixthGrid(Me._cycleCount, 7)
                        Me.SetSpinner61.Text = AppState.SixthGrid(Me._cycleCount, 8)

                        ' FourthGrid is read across columns 0 to 38, which is 39 values. The
                        ' controls are not numbered like the columns, so the column index on each
                        ' line is the only reliable mapping.
                        Me.SetCountInput22.Text = AppState.FourthGrid(Me._cycleCount, 0)
                        Me.SetCountInput23.Text = AppState.FourthGrid(Me._cycleCount, 1)
                        Me.SetCountInput24.Text = AppState.FourthGrid(Me._cycleCount, 2)
                        Me.SetCountInput25.Text = AppState.FourthGrid(Me._cycleCount, 3)
                        Me.SetCountInput26.Text = AppState.FourthGrid(Me._cycleCount, 4)
                        Me.SetCountInput27.Text = AppState.FourthGrid(Me._cycleCount, 5)
                        Me.FourthGridUpDown06.Text = AppState.FourthGrid(Me._cycleCount, 6)
                        Me.SetCountInput29.Text = AppState.FourthGrid(Me._cycleCount, 7)
                        Me.SetCountInput30.Text = AppState.FourthGrid(Me._cycleCount, 8)
                        Me.CountUpDown01.Text = AppState.FourthGrid(Me._cycleCount, 9)
                        Me.FourthGridUpDown10.Text = AppState.FourthGrid(Me._cycleCount, 10)
                        Me.CountUpDown03.Text = AppState.FourthGrid(Me._cycleCount, 11)
                        Me.FourthGridUpDown12.Text = AppState.FourthGrid(Me._cycleCount, 12)
                        Me.CountUpDown04.Text = AppState.FourthGrid(Me._cycleCount, 13)
                        Me.CountUpDown05.Text = AppState.FourthGrid(Me._cycleCount, 14)
                        Me.CountUpDown06.Text = AppState.FourthGrid(Me._cycleCount, 15)
                        Me.CountUpDown07.Text = AppState.FourthGrid(Me._cycleCount, 16)
                        Me.CountUpDown08.Text = AppState.FourthGrid(Me._cycleCount, 17)
                        Me.CountUpDown09.Text = AppState.FourthGrid(Me._cycleCount, 18)
                        Me.CountUpDown10.Text = AppState.FourthGrid(Me._cycleCount, 19)
                        Me.CountUpDown11.Text = AppState.FourthGrid(Me._cycleCount, 20)
                        Me.CountUpDown12.Text = AppState.FourthGrid(Me._cycleCount, 21)
                        Me.CountUpDown13.Text = AppState.FourthGrid(Me._cycleCount, 22)
                        Me.CountUpDown14.Text = AppState.FourthGrid(Me._cycleCount, 23)
                        Me.CountUpDown15.Text = AppState.FourthGrid(Me._cycleCount, 24)
                        Me.CountUpDown29.Text = AppState.FourthGrid(Me._cycleCount, 25)
                        Me.CountUpDown16.Text = AppState.FourthGrid(Me._cycleCount, 26)
                        Me.CountUpDown17.Text = AppState.FourthGrid(Me._cycleCount, 27)
                        Me.CountUpDown18.Text = AppState.FourthGrid(Me._cycleCount, 28)
                        Me.CountUpDown19.Text = AppState.FourthGrid(Me._cycleCount, 29)
                        Me.CountUpDown20.Text = AppState.FourthGrid(Me._cycleCount, 30)
                        Me.CountUpDown21.Text = AppState.FourthGrid(Me._cycleCount, 31)
                        Me.FourthGridUpDown32.Text = AppState.FourthGrid(Me._cycleCount, 32)
                        Me.CountUpDown23.Text = AppState.FourthGrid(Me._cycleCount, 33)
                        Me.CountUpDown24.Text = AppState.FourthGrid(Me._cycleCount, 34)
                        Me.CountUpDown25.Text = AppState.FourthGrid(Me._cycleCount, 35)
                        Me.CountUpDown26.Text = AppState.FourthGrid(Me._cycleCount, 36)
                        Me.CountUpDown27.Text = AppState.FourthGrid(Me._cycleCount, 37)
                        Me.CountUpDown30.Text = AppState.FourthGrid(Me._cycleCount, 38)

                        ' ThirdGrid columns 0 to 8 fill SetCountInput10 to SetCountInput18, with
                        ' ThirdGridUpDown07 standing at column 7.
                        Me.SetCountInput10.Text = AppState.ThirdGrid(Me._cycleCount, 0)
                        Me.SetCountInput11.Text = AppState.ThirdGrid(Me._cycleCount, 1)
                        Me.SetCountInput12.Text = AppState.ThirdGrid(Me._cycleCount, 2)
                        Me.SetCountInput13.Text = AppState.ThirdGrid(Me._cycleCount, 3)
                        Me.SetCountInput14.Text = AppState.ThirdGrid(Me._cycleCount, 4)
                        Me.SetCountInput15.Text = AppState.ThirdGrid(Me._cycleCount, 5)
                        Me.SetCountInput16.Text = AppState.ThirdGrid(Me._cycleCount, 6)
                        Me.ThirdGridUpDown07.Text = AppState.ThirdGrid(Me._cycleCount, 7)
                        Me.SetCountInput18.Text = AppState.ThirdGrid(Me._cycleCount, 8)

                        ' SecondGrid columns 0 to 34 fill the odd-numbered IntegerUpDownPart
                        ' controls, three differently named controls, and SetCountInput1 to
                        ' SetCountInput6.
                        Me.IntegerUpDownPart17.Text = AppState.SecondGrid(Me._cycleCount, 0)
                        Me.IntegerUpDownPart19.Text = AppState.SecondGrid(Me._cycleCount, 1)
                        Me.IntegerUpDownPart21.Text = AppState.SecondGrid(Me._cycleCount, 2)
                        Me.IntegerUpDownPart23.Text = AppState.SecondGrid(Me._cycleCount, 3)
                        Me.IntegerUpDownPart25.Text = AppState.SecondGrid(Me._cycleCount, 4)
                        Me.IntegerUpDownPart27.Text = AppState.SecondGrid(Me._cycleCount, 5)
                        Me.IntegerUpDownPart29.Text = AppState.SecondGrid(Me._cycleCount, 6)
                        Me.IntegerUpDownPart31.Text = AppState.SecondGrid(Me._cycleCount, 7)
                        Me.IntegerUpDownPart33.Text = AppState.SecondGrid(Me._cycleCount, 8)
                        Me.IntegerUpDownPart35.Text = AppState.SecondGrid(Me._cycleCount, 9)
                        Me.IntegerUpDownPart37.Text = AppState.SecondGrid(Me._cycleCount, 10)
                        Me.IntegerUpDownPart39.Text = AppState.SecondGrid(Me._cycleCount, 11)
                        Me.SecondGridUpDown12.Text = AppState.SecondGrid(Me._cycleCount, 12)
                        Me.IntegerUpDownPart43.Text = AppState.SecondGrid(Me._cycleCount, 13)
                        Me.IntegerUpDownPart45.Text = AppState.SecondGrid(Me._cycleCount, 14)
                        Me.IntegerUpDownPart47.Text = AppState.SecondGrid(Me._cycleCount, 15)
                        Me.IntegerUpDownPart49.Text = AppState.SecondGrid(Me._cycleCount, 16)
                        Me.IntegerUpDownPart51.Text = AppState.SecondGrid(Me._cycleCount, 17)
                        Me.IntegerUpDownPart53.Text = AppState.SecondGrid(Me._cycleCount, 18)
                        Me.SecondGridUpDown19.Text = AppState.SecondGrid(Me._cycleCount, 19)
                        Me.SecondGridUpDown20.Text = AppState.SecondGrid(Me._cycleCount, 20)
                        Me.IntegerUpDownPart59.Text = AppState.SecondGrid(Me._cycleCount, 21)
                        Me.IntegerUpDownPart61.Text = AppState.SecondGrid(Me._cycleCount, 22)
                        Me.IntegerUpDownPart63.Text = AppState.SecondGrid(Me._cycleCount, 23)
                        Me.IntegerUpDownPart65.Text = AppState.SecondGrid(Me._cycleCount, 24)
                        Me.IntegerUpDownPart67.Text = AppState.SecondGrid(Me._cycleCount, 25)
                        Me.IntegerUpDownPart69.Text = AppState.SecondGrid(Me._cycleCount, 26)
                        Me.IntegerUpDownPart71.Text = AppState.SecondGrid(Me._cycleCount, 27)
                        Me.IntegerUpDownPart73.Text = AppState.SecondGrid(Me._cycleCount, 28)
                        Me.SetCountInput1.Text = AppState.SecondGrid(Me._cycleCount, 29)
                        Me.SetCountInput2.Text = AppState.SecondGrid(Me._cycleCount, 30)
                        Me.SetCountInput3.Text = AppState.SecondGrid(Me._cycleCount, 31)
                        Me.SetCountInput4.Text = AppState.SecondGrid(Me._cycleCount, 32)
                        Me.SetCountInput5.Text = AppState.SecondGrid(Me._cycleCount, 33)
                        Me.SetCountInput6.Text = AppState.SecondGrid(Me._cycleCount, 34)

                        ' FirstGrid columns 0 to 28 fill the first-grid controls, with some
                        ' columns going to differently named fields such as LabelField01 at column
                        ' 23.
                        Me.FirstGridUpDown00.Text = AppState.FirstGrid(Me._cycleCount, 0)
                        Me.FirstGridUpDown01.Text = AppState.FirstGrid(Me._cycleCount, 1)
                        Me.FirstGridUpDown02.Text = AppState.FirstGrid(Me._cycleCount, 2)
                        Me.FirstGridUpDown03.Text = AppState.FirstGrid(Me._cycleCount, 3)
                        Me.FirstGridUpDown04.Text = AppState.FirstGrid(Me._cycleCount, 4)
                        Me.FirstGridUpDown05.Text = AppState.FirstGrid(Me._cycleCount, 5)
                        Me.FirstGridUpDown06.Text = AppState.FirstGrid(Me._cycleCount, 6)
                        Me.FirstGridUpDown07.Text = AppState.FirstGrid(Me._cycleCount, 7)
                        Me.FirstGridUpDown08.Text = AppState.FirstGrid(Me._cycleCount, 8)
                        Me.FirstGridUpDown09.Text = AppState.FirstGrid(Me._cycleCount, 9)
                        Me.FirstGridUpDown10.Text = AppState.FirstGrid(Me._cycleCount, 10)
                        Me.FirstGridUpDown11.Text = AppState.FirstGrid(Me._cycleCount, 11)
                        Me.FirstGridUpDown12.Text = AppState.FirstGrid(Me._cycleCount, 12)
                        Me.FirstGridUpDown13.Text = AppState.FirstGrid(Me._cycleCount, 13)
                        Me.FirstGridUpDown14.Text = AppState.FirstGrid(Me._cycleCount, 14)
                        Me.FirstGridUpDown15.Text = AppState.FirstGrid(Me._cycleCount, 15)
                        Me.FirstGridUpDown16.Text = AppState.FirstGrid(Me._cycleCount, 16)
                        Me.FirstGridUpDown17.Text = AppState.FirstGrid(Me._cycleCount, 17)
                        Me.FirstGridUpDown18.Text = AppState.FirstGrid(Me._cycleCount, 18)
                        Me.FirstGridUpDown19.Text = AppState.FirstGrid(Me._cycleCount, 19)
                        Me.UpDownField24.Text = AppState.FirstGrid(Me._cycleCount, 20)
                        Me.UpDownField25.Text = AppState.FirstGrid(Me._cycleCount, 21)
                        Me.FirstGridUpDown22.Text = AppState.FirstGrid(Me._cycleCount, 22)
                        Me.LabelField01.Text = AppState.FirstGrid(Me._cycleCount, 23)
                        Me.FirstGridUpDown24.Text = AppState.FirstGrid(Me._cycleCount, 24)
                        Me.LabelField03.Text = AppState.FirstGrid(Me._cycleCount, 25)
                        Me.LabelField04.Text = AppState.FirstGrid(Me._cycleCount, 26)
                        Me.LabelField05.Text = AppState.FirstGrid(Me._cycleCount, 27)
                        Me.IntegerUpDownPart01.Text = AppState.FirstGrid(Me._cycleCount, 28)

                        ' The logo is cleared, stripped of its tooltip and hidden before the
                        ' search. A brand with no matching logo name therefore leaves the image
                        ' collapsed.
                        Me.LogoImage.Source = Nothing
                        Me.LogoImage.ToolTip = Nothing
                        Me.LogoImage.Visibility = System.Windows.Visibility.Collapsed
                        ' Searches logo slots 0 to 300 for a name equal to the record's brand,
                        ' ignoring case. Both sides are upper-cased and then put into proper case,
                        ' so "abc" and "ABC" both become "Abc". Empty logo names are skipped, and
                        ' the first match ends the search.
                        For j = 0 To 300
                            If AppState.LogoNames(j) <> String.Empty AndAlso StrConv(AppState.LogoNames(j).ToUpper, VbStrConv.ProperCase, 0) = StrConv(AppState.BrandNames(i).ToUpper, VbStrConv.ProperCase, 0) Then
                                ' In VB, comparing a String with Nothing using = is also True for
                                ' an empty string.
                                If AppState.BrandNames(i) = Nothing Then
                                    Me.LogoImage.Source = Nothing
                                    Me.LogoImage.Visibility = System.Windows.Visibility.Collapsed
                                Else
                                    logoBitmap.BeginInit()
                                    ' UriKind.Absolute requires LogoFiles(j) to hold a full path
                                    ' or URI. A relative entry throws, which jumps to the Catch
                                    ' and skips every step after this one.
                                    logoBitmap.UriSource = New Uri(AppState.LogoFiles(j), UriKind.Absolute)
                                    logoBitmap.EndInit()
                                    ' Fill stretches the bitmap to the image's size without
                                    ' keeping its aspect ratio.
                                    Me.LogoImage.Stretch = Stretch.Fill
                                    Me.LogoImage.Source = logoBitmap
                                    Me.LogoImage.ToolTip = AppState.BrandNames(i)
                                    Me.LogoImage.Visibility = System.Windows.Visibility.Visible
                                End If
                                Exit For
                            End If
                        Next

                        ' Raised before the combos are filled from the record, and lowered only
                        ' after the vehicle block. An exception in between leaves it True, because
                        ' the Catch and the empty Finally do not touch it.
                        Me._isInitializing = True
                        Me.NameComboBox.Text = AppState.Prefixes(i)
                        Me.KindComboBox.Text = AppState.Suffixes(i)
                        ' The text is first set from Codes. The PayModes check below then selects
                        ' entry 0 for "M" or entry 1 for "M2X". Any other pay mode leaves the text
                        ' taken from Codes.
                        Me.PayModeComboBox.Text = AppState.Codes(i)

                        ' Personnel types 0 to 3 map directly onto entries 0 to 3. Other values
                        ' keep entry 0 from the reset.
                        If AppState.PersonnelTypes(i) = 0 Then
                            Me.PersonnelComboBox.SelectedIndex = 0
                        ElseIf AppState.PersonnelTypes(i) = 1 Then
                            Me.PersonnelComboBox.SelectedIndex = 1
                        ElseIf AppState.PersonnelTypes(i) = 2 Then
                            Me.PersonnelComboBox.SelectedIndex = 2
                        ElseIf AppState.PersonnelTypes(i) = 3 Then
                            Me.PersonnelComboBox.SelectedIndex = 3
                        End If

                        If AppState.PayModes(i) = "M" Then
                            Me.PayModeComboBox.SelectedIndex = 0
                        ElseIf AppState.PayModes(i) = "M2X" Then
                            Me.PayModeComboBox.SelectedIndex = 1
                        End If

                        ' The six period codes map in order onto entries 0 to 5, for example "NT"
                        ' to 3. PeriodComboBox is not in the reset block, so an unlisted code
                        ' keeps whatever entry was selected before.
                        If AppState.Periods(i) = "AM" Then
                            Me.PeriodComboBox.SelectedIndex = 0
                        ElseIf AppState.Periods(i) = "PM" Then
                            Me.PeriodComboBox.SelectedIndex = 1
                        ElseIf AppState.Periods(i) = "EV" Then
                            Me.PeriodComboBox.SelectedIndex = 2
                        ElseIf AppState.Periods(i) = "NT" Then
                            Me.PeriodComboBox.SelectedIndex = 3
                        ElseIf AppState.Periods(i) = "WE-END" Then
                            Me.PeriodComboBox.SelectedIndex = 4
                        ElseIf AppState.Periods(i) = "SA" Then
                            Me.PeriodComboBox.SelectedIndex = 5
                        End If

                        ' An empty category, or one no item text equals, leaves the -1 set in the
                        ' reset block.
                        If AppState.Categories(i) <> String.Empty Then
                            For j = 0 To Me.CategoryComboBox.Items.Count - 1
                                If CStr(Me.CategoryComboBox.Items(j)) = AppState.Categories(i) Then
                                    Me.CategoryComboBox.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        End If

                        ' BrandComboBox is emptied and then refilled by
                        ' RecordBuffers.FillPeriodList for this record's period before the brand
                        ' lookup. The lookup therefore searches only the items from that fill, and
                        ' an unmatched brand leaves no selection because the items were just
                        ' replaced.
                        Me.BrandComboBox.Items.Clear()
                        RecordBuffers.FillPeriodList(Me.BrandComboBox, AppState.Periods(i), False)

                        For j = 0 To Me.BrandComboBox.Items.Count - 1
                            If CStr(Me.BrandComboBox.Items(j)) = AppState.BrandNames(i) Then
                                Me.BrandComboBox.SelectedIndex = j
                                Exit For
                            End If
                        Next

                        ' Roles has no empty check, and ComboField03 is not reset above. An empty
                        ' or unmatched role therefore keeps the selection left by the previous
                        ' artist.
                        For j = 0 To Me.ComboField03.Items.Count - 1
                            If CStr(Me.ComboField03.Items(j)) = AppState.Roles(i) Then
                                Me.ComboField03.SelectedIndex = j
                                Exit For
                            End If
                        Next

                        ' The genre, instrument, level and region combos share one rule. An empty
                        ' stored value selects entry 0, and a value equal to an item's text
                        ' selects that item. A value not found leaves the earlier selection, since
                        ' none of these combos is reset above.
                        If AppState.Genres(i, 0) <> String.Empty Then
                            For j = 0 To Me.GenreComboBox1.Items.Count - 1
                                If CStr(Me.GenreComboBox1.Items(j)) = AppState.Genres(i, 0) Then
                                    Me.GenreComboBox1.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        Else
                            Me.GenreComboBox1.SelectedIndex = 0
                        End If

                        If AppState.Genres(i, 1) <> String.Empty Then
                            For j = 0 To Me.GenreComboBox2.Items.Count - 1
                                If CStr(Me.GenreComboBox2.Items(j)) = AppState.Genres(i, 1) Then
                                    Me.GenreComboBox2.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        Else
                            Me.GenreComboBox2.SelectedIndex = 0
                        End If

                        If AppState.Genres(i, 2) <> String.Empty Then
                            For j = 0 To Me.GenreComboBox3.Items.Count - 1
                                If CStr(Me.GenreComboBox3.Items(j)) = AppState.Genres(i, 2) Then
                                    Me.GenreComboBox3.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        Else
                            Me.GenreComboBox3.SelectedIndex = 0
                        End If

                        If AppState.Instruments(i) <> String.Empty Then
                            For j = 0 To Me.InstrumentComboBox.Items.Count - 1
                                If CStr(Me.InstrumentComboBox.Items(j)) = AppState.Instruments(i) Then
                                    Me.InstrumentComboBox.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        Else
                            Me.InstrumentComboBox.SelectedIndex = 0
                        End If

                        If AppState.Levels(i) <> String.Empty Then
                            For j = 0 To Me.LevelComboBox.Items.Count - 1
                                If CStr(Me.LevelComboBox.Items(j)) = AppState.Levels(i) Then
                                    Me.LevelComboBox.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        Else
                            Me.LevelComboBox.SelectedIndex = 0
                        End If

                        ' The same rule written with the test inverted. The first region goes to
                        ' RegionComboBox1, and the second region to ButtonField03 further down.
                        If AppState.Regions(i, 0) = String.Empty Then
                            Me.RegionComboBox1.SelectedIndex = 0
                        Else
                            For j = 0 To Me.RegionComboBox1.Items.Count - 1
                                If CStr(Me.RegionComboBox1.Items(j)) = AppState.Regions(i, 0) Then
                                    Me.RegionComboBox1.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        End If

                        If AppState.Regions(i, 1) = String.Empty Then
                            Me.ButtonField03.SelectedIndex = 0
                        Else
                            For j = 0 To Me.ButtonField03.Items.Count - 1
                                If CStr(Me.ButtonField03.Items(j)) = AppState.Regions(i, 1) Then
                                    Me.ButtonField03.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        End If

                        ' Plain per-record copies. If the source values are numbers, their text
                        ' follows the French culture set at the top, so 2.5 shows as "2,5".
                        ' Several of these boxes are written again below, and the later value
                        ' wins. DetailUpDown01 is set in both contract branches, LongUpDown04 in
                        ' the fixed-rate branch, and LongUpDown05 and LongUpDown06 in each branch
                        ' of the rate block.
                        Me.DetailUpDown01.Text = AppState.Detail01(i)
                        Me.LongUpDown04.Text = AppState.Detail02(i)
                        Me.LongUpDown05.Text = AppState.Detail03(i)
                        Me.LongUpDown06.Text = AppState.Detail04(i)
                        Me.DetailUpDown05.Text = AppState.Detail05(i)
                        Me.DetailUpDown06.Text = AppState.Detail06(i)
                        Me.DetailUpDown07.Text = AppState.Detail07(i)
                        Me.DetailUpDown08.Text = AppState.Detail08(i)
                        Me.DetailUpDown09.Text = AppState.Detail09(i)
                        Me.DetailUpDown10.Text = AppState.Detail10(i)
                        Me.DetailUpDown11.Text = AppState.Detail11(i)
                        Me.DetailUpDown12.Text = AppState.Detail12(i)
                        Me.DetailUpDown13.Text = AppState.Detail13(i)
                        Me.DetailUpDown14.Text = AppState.Detail14(i)
                        Me.DetailUpDown15.Text = AppState.Detail15(i)
                        Me.DetailUpDown16.Text = AppState.Detail16(i)
                        Me.DetailUpDown17.Text = AppState.Detail17(i)
                        Me.DetailUpDown18.Text = AppState.Detail18(i)
                        Me.ExtraUpDown1.Text = AppState.Extra1(i)
                        Me.ExtraUpDown2.Text = AppState.Extra2(i)
                        Me.ExtraUpDown3.Text = AppState.Extra3(i)
                        ' The check boxes mirror the stored flags. The blocks below then enable or
                        ' blank the value boxes that depend on them.
                        Me.FirstFlagCheckBox.IsChecked = AppState.HasFirstFlag(i)
                        Me.SecondFlagCheckBox.IsChecked = AppState.HasSecondFlag(i)

                        ' With the first flag set, the three boxes get the stored values and are
                        ' enabled. Without it they show "0" and are disabled, so a cleared flag
                        ' never shows stale numbers.
                        If AppState.HasFirstFlag(i) = True Then
                            Me.FirstValueUpDown1.Text = AppState.FirstValues1(i)
                            Me.FirstValueUpDown2.Text = AppState.FirstValues2(i)
                            Me.FirstValueUpDown3.Text = AppState.FirstValues3(i)
                            Me.FirstValueUpDown1.IsEnabled = True
                            Me.FirstValueUpDown2.IsEnabled = True
                            Me.FirstValueUpDown3.IsEnabled = True
                        ElseIf AppState.HasFirstFlag(i) = False Then
                            Me.FirstValueUpDown1.Text = "0"
                            Me.FirstValueUpDown2.Text = "0"
                            Me.FirstValueUpDown3.Text = "0"
                            Me.FirstValueUpDown1.IsEnabled = False
                            Me.FirstValueUpDown2.IsEnabled = False
                            Me.FirstValueUpDown3.IsEnabled = False
                        End If

                        ' Same rule for the single second value: it is shown and enabled with the
                        ' flag, and shows "0" and is disabled without it.
                        If AppState.HasSecondFlag(i) = True Then
                            Me.SecondValueUpDown.Text = AppState.SecondValues(i)
                            Me.SecondValueUpDown.IsEnabled = True
                        ElseIf AppState.HasSecondFlag(i) = False Then
                            Me.SecondValueUpDown.Text = "0"
                            Me.SecondValueUpDown.IsEnabled = False
                        End If

                        ' The totals may not survive. With FixedRates False, LongUpDown02 is
                        ' emptied below. With FixedRates True, LongUpDown02 and LongUpDown03 take
                        ' FixedValues2 and FixedValues4 instead.
                        Me.LongUpDown02.Text = AppState.Totals1(i)
                        Me.LongUpDown03.Text = AppState.Totals2(i)

                        ' Each branch writes the same Boolean into the check box, so the box
                        ' mirrors the stored flag exactly.
                        If AppState.FirstActive(i) = True Then
                            Me.FirstActiveCheckBox.IsChecked = True
                        ElseIf AppState.FirstActive(i) = False Then
                            Me.FirstActiveCheckBox.IsChecked = False
                        End If

                        If AppState.SecondActive(i) = True Then
                            Me.SecondActiveCheckBox.IsChecked = True
                        ElseIf AppState.SecondActive(i) = False Then
                            Me.SecondActiveCheckBox.IsChecked = False
                        End If

                        ' CheckBox02 mirrors FixedRates. The block that follows uses the same flag
                        ' to choose which of the two rate layouts is filled.
                        If AppState.FixedRates(i) = True Then
                            Me.CheckBox02.IsChecked = True
                        ElseIf AppState.FixedRates(i) = False Then
                            Me.CheckBox02.IsChecked = False
                        End If

                        ' Two rate layouts. With FixedRates False, the fixed-rate fields,
                        ' AgencyComboBox and Button02 are disabled and emptied, and the rate
                        ' fields come from the record. With FixedRates True, the rate fields are
                        ' emptied and the fixed-rate fields are filled; they are enabled only when
                        ' the record is not linked.
                        If AppState.FixedRates(i) = False Then
                            Me.IntegerUpDown02.IsEnabled = False
                            Me.IntegerUpDown03.IsEnabled = False
                            Me.IntegerUpDown04.IsEnabled = False
                            Me.LongUpDown02.IsEnabled = False
                            Me.IntegerUpDown05.IsEnabled = False
                            Me.AgencyComboBox.IsEnabled = False
                            Me.Button02.IsEnabled = False
                            Me.IntegerUpDown02.Text = String.Empty
                            Me.IntegerUpDown03.Text = String.Empty
                            Me.IntegerUpDown04.Text = String.Empty
                            Me.LongUpDown02.Text = String.Empty
                            Me.IntegerUpDown05.Text = String.Empty
                            ' For a linked artist, a zero Hours is replaced by 8 and a zero Limits
                            ' by 100000. Both are written back into AppState, so loading changes
                            ' stored data. For example, a linked record with Hours 0 shows 8 and
                            ' keeps 8 from then on. Unlinked records show xv and xx, where the save keeps them.
                            If AppState.Linked(i) = True Then
                                ' RateUpDown is assigned through Value and not Text. Its paired
                                ' box RateTextUpDown receives RateValues2 as text.
                                Me.RateUpDown.Value = AppState.RateValues1(i)
                                Me.RateTextUpDown.Text = AppState.RateValues2(i)
                                If AppState.Hours(i) = 0 Then
                                    AppState.Hours(i) = 8
                                End If
                                Me.IntegerUpDown08.Text = AppState.Hours(i)
                                Me.LongUpDown06.Text = AppState.RateValues3(i)
                                Me.IntegerUpDown09.Text = AppState.RateValues4(i)
                                If AppState.Limits(i) = 0 Then
                                    AppState.Limits(i) = 100000
                                End If
                                Me.LongUpDown05.Text = AppState.Limits(i)
                            ElseIf AppState.Linked(i) = False Then
                                Me.RateUpDown.Value = AppState.RateValues1(i)
                                Me.RateTextUpDown.Text = AppState.RateValues2(i)
                                Me.IntegerUpDown08.Text = AppState.xv(i)
                                Me.LongUpDown06.Text = AppState.RateValues3(i)
                                Me.IntegerUpDown09.Text = AppState.RateValues4(i)
                                Me.LongUpDown05.Text = AppState.xx(i)
                            End If
                        ElseIf AppState.FixedRates(i) = True Then
                            ' RateUpDown is set to 0 here instead of being emptied. The fixed-rate
                            ' boxes take RateValues1 and RateValues2, the same stored values that
                            ' the rate fields show in the other branch.
                            Me.RateUpDown.Value = 0
                            Me.RateTextUpDown.Text = String.Empty
                            Me.IntegerUpDown08.Text = String.Empty
                            Me.LongUpDown06.Text = String.Empty
                            Me.IntegerUpDown09.Text = String.Empty
                            Me.LongUpDown05.Text = String.Empty
                            Me.IntegerUpDown02.Text = AppState.RateValues1(i)
                            Me.IntegerUpDown03.Text = AppState.RateValues2(i)
                            Me.IntegerUpDown04.Text = AppState.FixedValues1(i)
                            Me.LongUpDown02.Text = AppState.FixedValues2(i)
                            Me.IntegerUpDown05.Text = AppState.FixedValues3(i)
                            Me.LongUpDown03.Text = AppState.FixedValues4(i)
                            Me.LongUpDown04.Text = AppState.FixedValues5(i)
                            ' A linked fixed-rate record shows its values but keeps every
                            ' fixed-rate control, AgencyComboBox and Button02 disabled. An
                            ' unlinked one enables them all.
                            If AppState.Linked(i) = True Then
                                Me.IntegerUpDown02.IsEnabled = False
                                Me.IntegerUpDown03.IsEnabled = False
                                Me.IntegerUpDown04.IsEnabled = False
                                Me.LongUpDown02.IsEnabled = False
                                Me.IntegerUpDown05.IsEnabled = False
                                Me.AgencyComboBox.IsEnabled = False
                                Me.Button02.IsEnabled = False
                            ElseIf AppState.Linked(i) = False Then
                                Me.IntegerUpDown02.IsEnabled = True
                                Me.IntegerUpDown03.IsEnabled = True
                                Me.IntegerUpDown04.IsEnabled = True
                                Me.LongUpDown02.IsEnabled = True
                                Me.IntegerUpDown05.IsEnabled = True
                                Me.AgencyComboBox.IsEnabled = True
                                Me.Button02.IsEnabled = True
                            End If
                        End If

                        ' Agencies(i) goes to AgencyComboBox for a fixed-rate record and to
                        ' ComboBox00 otherwise, and the other combo is cleared. Both are cleared
                        ' when the record has no agency. An unmatched name leaves the target
                        ' combo's earlier selection.
                        If AppState.HasAgency(i) = True Then
                            If AppState.FixedRates(i) = True Then
                                For j = 0 To Me.AgencyComboBox.Items.Count - 1
                                    If CStr(Me.AgencyComboBox.Items(j)) = AppState.Agencies(i) Then
                                        Me.AgencyComboBox.SelectedIndex = j
                                        Exit For
                                    End If
                                Next
                                Me.ComboBox00.SelectedIndex = -1
                            ElseIf AppState.FixedRates(i) = False Then
                                For j = 0 To Me.ComboBox00.Items.Count - 1
                                    If CStr(Me.ComboBox00.Items(j)) = AppState.Agencies(i) Then
                                        Me.ComboBox00.SelectedIndex = j
                                        Exit For
                                    End If
                                Next
                                Me.AgencyComboBox.SelectedIndex = -1
                            End If
                        ElseIf AppState.HasAgency(i) = False Then
                            Me.AgencyComboBox.SelectedIndex = -1
                            Me.ComboBox00.SelectedIndex = -1
                        End If

                        ' A linked record ticks CheckBox01 and selects its linked name by item
                        ' text. An unlinked record clears both controls.
                        If AppState.Linked(i) = True Then
                            Me.CheckBox01.IsChecked = True
                            For j = 0 To Me.ComboBox01.Items.Count - 1
                                If CStr(Me.ComboBox01.Items(j)) = AppState.LinkedNames(i) Then
                                    Me.ComboBox01.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        ElseIf AppState.Linked(i) = False Then
                            Me.CheckBox01.IsChecked = False
                            Me.ComboBox01.SelectedIndex = -1
                        End If

                        ' Resident maps to entry 0 and non-resident to entry 1, so this combo
                        ' always ends with a selection.
                        If AppState.Resident(i) = True Then
                            Me.ResidentComboBox.SelectedIndex = 0
                        ElseIf AppState.Resident(i) = False Then
                            Me.ResidentComboBox.SelectedIndex = 1
                        End If

                        ' A non-empty contract type selects ContractComboBox entry 1 or 0 from
                        ' ContractFlags. It then maps the type onto ComboBox04 entries 0 to 2 by
                        ' comparing it with three StringTable strings. A type equal to none of
                        ' them leaves ComboBox04 at -1 from the reset. With no contract type, both
                        ' combos go to entry 0 and the two value boxes show "-".
                        If AppState.ContractTypes(i) <> String.Empty Then
                            If AppState.ContractFlags(i) = True Then
                                Me.ContractComboBox.SelectedIndex = 1
                            ElseIf AppState.ContractFlags(i) = False Then
                                Me.ContractComboBox.SelectedIndex = 0
                            End If
                            Select Case AppState.ContractTypes(i)
                                Case String.Empty, StringTable.GetString(2107478551)
                                    Me.ComboBox04.SelectedIndex = 0
                                Case StringTable.GetString(2107478632)
                                    Me.ComboBox04.SelectedIndex = 1
                                Case StringTable.GetString(2107478643)
                                    Me.ComboBox04.SelectedIndex = 2
                            End Select
                            ' DetailUpDown01 already holds Detail01 from the copy above.
                            ' ContractValues2 replaces it here, and "-" replaces it in the branch
                            ' without a contract.
                            Me.IntegerUpDown01.Text = AppState.ContractValues1(i)
                            Me.DetailUpDown01.Text = AppState.ContractValues2(i)
                        Else
                            Me.ContractComboBox.SelectedIndex = 0
                            Me.ComboBox04.SelectedIndex = 0
                            Me.IntegerUpDown01.Text = "-"
                            Me.DetailUpDown01.Text = "-"
                        End If

                        ' The same six-code mapping as the period combo. Because ComboBox05 was
                        ' reset to -1, an unlisted contract period shows no selection.
                        If AppState.ContractPeriods(i) = "AM" Then
                            Me.ComboBox05.SelectedIndex = 0
                        ElseIf AppState.ContractPeriods(i) = "PM" Then
                            Me.ComboBox05.SelectedIndex = 1
                        ElseIf AppState.ContractPeriods(i) = "EV" Then
                            Me.ComboBox05.SelectedIndex = 2
                        ElseIf AppState.ContractPeriods(i) = "NT" Then
                            Me.ComboBox05.SelectedIndex = 3
                        ElseIf AppState.ContractPeriods(i) = "WE-END" Then
                            Me.ComboBox05.SelectedIndex = 4
                        ElseIf AppState.ContractPeriods(i) = "SA" Then
                            Me.ComboBox05.SelectedIndex = 5
                        End If

                        ' ComboBox06 is filled for the contract period before the slot lookup, so
                        ' the slot can be found by item text. An empty slot clears the selection.
                        RecordBuffers.FillPeriodList(Me.ComboBox06, AppState.ContractPeriods(i), False)

                        If AppState.ContractSlots(i) <> String.Empty Then
                            For j = 0 To Me.ComboBox06.Items.Count - 1
                                If CStr(Me.ComboBox06.Items(j)) = AppState.ContractSlots(i) Then
                                    Me.ComboBox06.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                        Else
                            Me.ComboBox06.SelectedIndex = -1
                        End If

                        ' Str ignores the thread culture, always using a period as decimal
                        ' separator, and puts a leading space before non-negative numbers. A count
                        ' of 3 shows as " 3", and -2 shows as "-2".
                        Me.SlotCountUpDown1.Text = Str(AppState.Counts(i, 0))
                        Me.SlotCountUpDown2.Text = Str(AppState.Counts(i, 1))

                        ' With a vehicle, the type is selected by item text and the free text is
                        ' copied. Without one, both are blanked to match the defaults set in the
                        ' reset block.
                        If AppState.HasVehicle(i) = True Then
                            Me.VehicleCheckBox.IsChecked = True
                            For j = 0 To Me.ButtonField04.Items.Count - 1
                                If CStr(Me.ButtonField04.Items(j)) = AppState.VehicleTypes(i) Then
                                    Me.ButtonField04.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                            Me.VehicleTextBox.Text = AppState.VehicleTexts(i)
                        ElseIf AppState.HasVehicle(i) = False Then
                            Me.VehicleCheckBox.IsChecked = False
                            Me.ButtonField04.SelectedIndex = -1
                            Me.VehicleTextBox.Text = String.Empty
                        End If

                        ' The flag is cleared before the other-artists list is rebuilt and before
                        ' ShowArtistCount is called, so both run with it False.
                        Me._isInitializing = False
                        ' _lastSearchText takes the selected list item itself, the same item whose
                        ' text matched the search key.
                        Me._lastSearchText = Me.ArtistsListBox.SelectedItem
                        ' Rebuilds ButtonField05 with every other filled slot, in slot order and
                        ' in the same "Prefix Suffix" form as the search key. For example, with
                        ' slots 0, 1 and 2 filled and slot 1 selected, it holds the texts of slots
                        ' 0 and 2, and never the shown artist.
                        Me.ButtonField05.Items.Clear()
                        For j = 0 To 8000
                            If j <> i AndAlso AppState.Prefixes(j) <> String.Empty Then
                                Me.ButtonField05.Items.Add(AppState.Prefixes(j) & " " & AppState.Suffixes(j))
                            End If
                        Next

                        ' Called once the other-artists list has been rebuilt and the initializing
                        ' flag lowered.
                        ShowArtistCount()

                        ' ButtonField07 is first set from DailyFlags alone, 1 when set and -1 when
                        ' not. If DailyRates equals an item of ButtonField06, that item is
                        ' selected and ButtonField07 becomes 1 or 0. So with the flag False, an
                        ' unmatched rate leaves ButtonField07 empty, while a matched rate selects
                        ' its entry 0.
                        If AppState.DailyFlags(i) = True Then
                            Me.ButtonField07.SelectedIndex = 1
                        Else
                            Me.ButtonField07.SelectedIndex = -1
                        End If

                        For j = 0 To Me.ButtonField06.Items.Count - 1
                            If CStr(Me.ButtonField06.Items(j)) = AppState.DailyRates(i) Then
                                Me.ButtonField06.SelectedIndex = j
                                If AppState.DailyFlags(i) = True Then
                                    Me.ButtonField07.SelectedIndex = 1
                                Else
                                    Me.ButtonField07.SelectedIndex = 0
                                End If
                                Exit For
                            End If
                        Next

                        ' A Date compared with Nothing in VB tests for its default value, midnight
                        ' on January 1 of year 1. Such a record leaves the picker empty from the
                        ' reset at the top.
                        If AppState.StartDates(i) = Nothing Then
                        Else
                            Me.StartDatePicker.SelectedDate = AppState.StartDates(i)
                        End If

                        ' Ends the search at the first matching slot, so any later slot with the
                        ' same name text is never shown.
                        Exit For
                    End If

                Next

            End If

        Catch ex As Exception
            ' Any exception from the steps above is logged as a StringTable prefix followed by the
            ' message and the full exception text. The remaining steps are skipped, and the form
            ' keeps whatever was already assigned.
            RecordBuffers.LogMessage(StringTable.GetString(2107601035) & ex.Message & " " & ex.ToString)
        Finally

        End Try

    End Sub
End Class
