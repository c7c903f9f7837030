' Validates the band editor's four required selections, then writes the control's selections,
' check boxes and numeric inputs into the shared AppState arrays at band index e, and resets that
' band's counters, series, totals, slots and notes to starting values. Numeric text is converted
' with CInt or CLng under an en-US culture. Six value groups are each averaged, and each average
' seeds a twelve-slot history. The enable check box decides which inputs feed the primary, plt and
' standard fields. A pass over the label rows then moves record assignments, keyed by prefix and
' suffix, from old label names to this band, after which RefreshBands runs and the data file
' selector is pointed back at the saved band name.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

    ''' <summary>
    ''' Works by side effect on AppState at index e and returns nothing. e is used for the first
    ''' time after validation, so an index outside the bounds of the Band arrays raises
    ''' IndexOutOfRangeException at the first write, and the Catch below reports it. Any exception
    ''' in the Try body stops the save at that point. Fields already written keep their new values,
    ''' and the remaining fields keep whatever they held before, so a failed save can leave a band
    ''' partly updated.
    ''' </summary>
    Private Sub SaveBandSettings(ByVal e As Integer)
        ' CInt and CLng on strings parse with the current thread culture. Under en-US "." is the
        ' decimal separator and "," the group separator, so "1,234" reads as 1234 and CInt("2.6")
        ' rounds to 3. Nothing here restores the previous cultures, so both stay in effect on this
        ' thread after the method returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        ' z is shared as the counter for the six sum loops, the two record scans per label row and
        ' the final selector search. total holds the running sum of one group at a time and is
        ' reset before each group.
        Dim z As Integer = 0
        Dim total As Integer
        Dim i As Integer = 0
        Dim checksPassed As Boolean
        checksPassed = True
        total = 0
        Try
            ' Each failed check shows its own message, so several boxes can appear in a row. checksPassed
            ' gathers the results, and nothing is stored unless all four checks pass. These three
            ' lines test SelectedItem for Nothing before calling ToString, so an empty selection
            ' shows the message.
            If DataFileSelector.SelectedItem Is Nothing OrElse DataFileSelector.SelectedItem.ToString = String.Empty Then Call MsgBox("You need to select an SA data file to add this line onto the end of", , ) : checksPassed = False
            If ItemListBox.SelectedItem Is Nothing OrElse ItemListBox.SelectedItem.ToString = String.Empty Then Call MsgBox("You need to select an IP to add this line onto the end of", , ) : checksPassed = False
            If ThirdSelector.SelectedItem Is Nothing OrElse ThirdSelector.SelectedItem.ToString = String.Empty Then Call MsgBox("You need to select a power table for this line", , ) : checksPassed = False
            ' This check needs no explicit Nothing test. CStr(Nothing) yields Nothing, and Visual
            ' Basic's = operator treats a Nothing string as equal to String.Empty, so a missing
            ' antenna selection also shows the message and clears checksPassed.
            If CStr(AntennaSelector.SelectedItem) = String.Empty Then Call MsgBox("You need to select a antenna for this line", , ) : checksPassed = False

            ' If any check failed, the method skips everything below and exits after the message
            ' boxes without touching AppState.
            If checksPassed = True Then

                ' The selector's display text becomes the band name. The same Text is written to
                ' each record claimed in the label loop, and after RefreshBands the selector is
                ' searched for an item whose text equals this saved name.
                AppState.BandNames(e) = DataFileSelector.Text

                ' Maps the selector position to a short band code. For example, SelectedIndex 3
                ' stores "DL". The earlier check guarantees a selection, but an index of 6 or more
                ' matches no Case, and BandCodes(e) then keeps its previous value.
                Select Case DataFileSelector.SelectedIndex
                    Case 0 : AppState.BandCodes(e) = "u"
                    Case 1 : AppState.BandCodes(e) = "UL"
                    Case 2 : AppState.BandCodes(e) = "D"
                    Case 3 : AppState.BandCodes(e) = "DL"
                    Case 4 : AppState.BandCodes(e) = "e"
                    Case 5 : AppState.BandCodes(e) = "E"
                End Select
                ' The raw SelectedItem objects are stored here. SetSelector55 is not among the
                ' validated selectors, so BandOptionNames(e) can receive Nothing.
                AppState.BandItemNames(e) = ItemListBox.SelectedItem
                AppState.BandOptionNames(e) = SetSelector55.SelectedItem
                AppState.BandPowerTables(e) = ThirdSelector.SelectedItem.ToString

                '-----------plt

                If EnableCheckBox.IsChecked = True Then
                    ' Reached only when IsChecked is True. IsChecked is a Nullable(Of Boolean), so
                    ' when it is Nothing neither this branch nor the ElseIf runs, and the plt
                    ' flag, plt presence and plt name keep their previous values.
                    AppState.BandPltFlags(e) = True
                    ' In checked mode SecondSelector supplies the plt name. SelectedIndex -1 means
                    ' nothing is chosen, which records no plt and an empty name rather than
                    ' Nothing.
                    If SecondSelector.SelectedIndex <> -1 Then
                        AppState.BandHasPlt(e) = True
                        AppState.BandPltNames(e) = SecondSelector.SelectedItem
                    Else
                        AppState.BandHasPlt(e) = False
                        AppState.BandPltNames(e) = String.Empty
                    End If
                ElseIf EnableCheckBox.IsChecked = False Then
                    AppState.BandPltFlags(e) = False
                    ' In unchecked mode FirstSelector supplies the plt name instead, with the same
                    ' -1 rule as the checked branch.
                    If FirstSelector.SelectedIndex <> -1 Then
                        AppState.BandHasPlt(e) = True
                        AppState.BandPltNames(e) = FirstSelector.SelectedItem
                    Else
                        AppState.BandHasPlt(e) = False
                        AppState.BandPltNames(e) = String.Empty
                    End If
                End If
                AppState.BandAntennas(e) = AntennaSelector.SelectedItem
                ' _labelIndex is the count of label rows kept for this band. The same value bounds
                ' the label loop further down, so the stored count matches the rows processed
                ' there.
                AppState.BandLabelCounts(e) = _labelIndex
                AppState.BandAntennaFlags(e) = SetCheckBox51.IsChecked

                ' The seventeen base values read their controls out of numeric name order. For
                ' example, Base05 comes from SetNumericInput26 while Base08 comes from
                ' SetNumericInput12, so preserve this mapping when adding or moving inputs. CInt
                ' throws InvalidCastException on non-numeric text and OverflowException beyond the
                ' Int32 range. If FirstLongInput held "abc", the name, code, items and plt fields
                ' above would already be saved when the Catch runs.
                AppState.BandBase01(e) = CInt(FirstLongInput.Text)
                AppState.BandBase02(e) = CInt(SetNumericInput06.Text)
                AppState.BandBase03(e) = CInt(SetNumericInput08.Text)
                AppState.BandBase04(e) = CInt(SetNumericInput10.Text)
                AppState.BandBase05(e) = CInt(SetNumericInput26.Text)
                AppState.BandBase06(e) = CInt(SetNumericInput28.Text)
                AppState.BandBase07(e) = CInt(SetNumericInput30.Text)
                AppState.BandBase08(e) = CInt(SetNumericInput12.Text)
                AppState.BandBase09(e) = CInt(SetNumericInput14.Text)
                AppState.BandBase10(e) = CInt(SetNumericInput16.Text)
                AppState.BandBase11(e) = CInt(SetNumericInput18.Text)
                AppState.BandBase12(e) = CInt(SetNumericInput32.Text)
                AppState.BandBase13(e) = CInt(SetNumericInput34.Text)
                AppState.BandBase14(e) = CInt(SetNumericInput36.Text)
                AppState.BandBase15(e) = CInt(SetNumericInput20.Text)
                AppState.BandBase16(e) = CInt(SetNumericInput22.Text)
                AppState.BandBase17(e) = CInt(SetNumericInput24.Text)

                ' Each Current value is set equal to the Base value just read, so a save replaces
                ' whatever current value the band held with its configured base.
                AppState.BandCurrent01(e) = AppState.BandBase01(e)
                AppState.BandCurrent02(e) = AppState.BandBase02(e)
                AppState.BandCurrent03(e) = AppState.BandBase03(e)
                AppState.BandCurrent04(e) = AppState.BandBase04(e)
                AppState.BandCurrent05(e) = AppState.BandBase05(e)
                AppState.BandCurrent06(e) = AppState.BandBase06(e)
                AppState.BandCurrent07(e) = AppState.BandBase07(e)
                AppState.BandCurrent08(e) = AppState.BandBase08(e)
                AppState.BandCurrent09(e) = AppState.BandBase09(e)
                AppState.BandCurrent10(e) = AppState.BandBase10(e)
                AppState.BandCurrent11(e) = AppState.BandBase11(e)
                AppState.BandCurrent12(e) = AppState.BandBase12(e)
                AppState.BandCurrent13(e) = AppState.BandBase13(e)
                AppState.BandCurrent14(e) = AppState.BandBase14(e)
                AppState.BandCurrent15(e) = AppState.BandBase15(e)
                AppState.BandCurrent16(e) = AppState.BandBase16(e)
                AppState.BandCurrent17(e) = AppState.BandBase17(e)

                ' Clears the six link slots, 0 through 5, together with their count, so the link
                ' flag, the names and the count agree at zero after the save.
                AppState.BandLinked(e) = False
                AppState.BandLinks(e, 0) = String.Empty
                AppState.BandLinks(e, 1) = String.Empty
                AppState.BandLinks(e, 2) = String.Empty
                AppState.BandLinks(e, 3) = String.Empty
                AppState.BandLinks(e, 4) = String.Empty
                AppState.BandLinks(e, 5) = String.Empty
                AppState.BandLinkCount(e) = 0
                AppState.BandLocked(e) = False
                AppState.BandCounter1(e) = 0
                AppState.BandCounter2(e) = 0
                AppState.BandCounter3(e) = 0
                AppState.BandCounter4(e) = 0

                ' The range and its maximum are parsed from the same text, so each pair starts
                ' equal. CLng accepts values beyond the Int32 range that CInt would reject.
                AppState.BandRangeA(e) = CLng(SetNumericInput47.Text)
                AppState.BandRangeAMax(e) = CLng(SetNumericInput47.Text)
                AppState.BandRangeB(e) = CLng(LimitInput1.Text)
                AppState.BandRangeBMax(e) = CLng(LimitInput1.Text)
                AppState.BandRangeC(e) = CLng(LimitInput2.Text)
                AppState.BandRangeCMax(e) = CLng(LimitInput2.Text)

                ' Group 1 holds 29 values at indices 0 to 28, so BandGroup1Values needs a second
                ' dimension of at least 29. The first seven values come from odd-numbered
                ' SetNumericInput controls, 67 to 79, and the rest come from BandValue1 to
                ' BandValue22.
                AppState.BandGroup1Values(e, 0) = CInt(SetNumericInput67.Text)
                AppState.BandGroup1Values(e, 1) = CInt(SetNumericInput69.Text)
                AppState.BandGroup1Values(e, 2) = CInt(SetNumericInput71.Text)
                AppState.BandGroup1Values(e, 3) = CInt(SetNumericInput73.Text)
                AppState.BandGroup1Values(e, 4) = CInt(SetNumericInput75.Text)
                AppState.BandGroup1Values(e, 5) = CInt(SetNumericInput77.Text)
                AppState.BandGroup1Values(e, 6) = CInt(SetNumericInput79.Text)
                AppState.BandGroup1Values(e, 7) = CInt(BandValue1.Text)
                AppState.BandGroup1Values(e, 8) = CInt(BandValue2.Text)
                AppState.BandGroup1Values(e, 9) = CInt(BandValue3.Text)
                AppState.BandGroup1Values(e, 10) = CInt(BandValue4.Text)
                AppState.BandGroup1Values(e, 11) = CInt(BandValue5.Text)
                AppState.BandGroup1Values(e, 12) = CInt(BandValue6.Text)
                AppState.BandGroup1Values(e, 13) = CInt(BandValue7.Text)
                AppState.BandGroup1Values(e, 14) = CInt(BandValue8.Text)
                AppState.BandGroup1Values(e, 15) = CInt(BandValue9.Text)
                AppState.BandGroup1Values(e, 16) = CInt(BandValue10.Text)
                AppState.BandGroup1Values(e, 17) = CInt(BandValue11.Text)
                AppState.BandGroup1Values(e, 18) = CInt(BandValue12.Text)
                AppState.BandGroup1Values(e, 19) = CInt(BandValue13.Text)
                AppState.BandGroup1Values(e, 20) = CInt(BandValue14.Text)
                AppState.BandGroup1Values(e, 21) = CInt(BandValue15.Text)
                AppState.BandGroup1Values(e, 22) = CInt(BandValue16.Text)
                AppState.BandGroup1Values(e, 23) = CInt(BandValue17.Text)
                AppState.BandGroup1Values(e, 24) = CInt(BandValue18.Text)
                AppState.BandGroup1Values(e, 25) = CInt(BandValue19.Text)
                AppState.BandGroup1Values(e, 26) = CInt(BandValue20.Text)
                AppState.BandGroup1Values(e, 27) = CInt(BandValue21.Text)
                AppState.BandGroup1Values(e, 28) = CInt(BandValue22.Text)

                total = 0
                z = 0
                ' Do Until z > 28 runs for z = 0 through 28, which is 29 additions and matches the
                ' divisor 28 + 1 below. If the group gains or loses an entry, the loop bound and
                ' the divisor must change together.
                Do Until z > 28
                    ' total is an Integer, so a sum beyond Int32 range raises OverflowException. The
                    ' Catch then reports it, and the averages and everything after this point are
                    ' left unsaved.
                    total = total + AppState.BandGroup1Values(e, z)
                    z = z + 1
                Loop
                ' The / operator divides as Double, and CInt then rounds to the nearest integer.
                ' For example, a total of 100 gives 3.448 and stores 3, and a total of 116 gives
                ' exactly 4. Because 29 is odd, an integer total can never divide to exactly .5,
                ' so the round-half-to-even rule never applies. A negative total such as -100
                ' stores -3.
                AppState.BandGroup1Average(e) = CInt(total / (28 + 1))

                ' Group 2 holds 35 values at indices 0 to 34. Indices 0 to 8 come from BandValue25
                ' to BandValue33, and 9 to 34 come from BandValueBox1 to BandValueBox26.
                AppState.BandGroup2Values(e, 0) = CInt(BandValue25.Text)
                AppState.BandGroup2Values(e, 1) = CInt(BandValue26.Text)
                AppState.BandGroup2Values(e, 2) = CInt(BandValue27.Text)
                AppState.BandGroup2Values(e, 3) = CInt(BandValue28.Text)
                AppState.BandGroup2Values(e, 4) = CInt(BandValue29.Text)
                AppState.BandGroup2Values(e, 5) = CInt(BandValue30.Text)
                AppState.BandGroup2Values(e, 6) = CInt(BandValue31.Text)
                AppState.BandGroup2Values(e, 7) = CInt(BandValue32.Text)
                AppState.BandGroup2Values(e, 8) = CInt(BandValue33.Text)
                AppState.BandGroup2Values(e, 9) = CInt(BandValueBox1.Text)
                AppState.BandGroup2Values(e, 10) = CInt(BandValueBox2.Text)
                AppState.BandGroup2Values(e, 11) = CInt(BandValueBox3.Text)
                AppState.BandGroup2Values(e, 12) = CInt(BandValueBox4.Text)
                AppState.BandGroup2Values(e, 13) = CInt(BandValueBox5.Text)
                AppState.BandGroup2Values(e, 14) = CInt(BandValueBox6.Text)
                AppState.BandGroup2Values(e, 15) = CInt(BandValueBox7.Text)
                AppState.BandGroup2Values(e, 16) = CInt(BandValueBox8.Text)
                AppState.BandGroup2Values(e, 17) = CInt(BandValueBox9.Text)
                AppState.BandGroup2Values(e, 18) = CInt(BandValueBox10.Text)
                AppState.BandGroup2Values(e, 19) = CInt(BandValueBox11.Text)
                AppState.BandGroup2Values(e, 20) = CInt(BandValueBox12.Text)
                AppState.BandGroup2Values(e, 21) = CInt(BandValueBox13.Text)
                AppState.BandGroup2Values(e, 22) = CInt(BandValueBox14.Text)
                AppState.BandGroup2Values(e, 23) = CInt(BandValueBox15.Text)
                AppState.BandGroup2Values(e, 24) = CInt(BandValueBox16.Text)
                AppState.BandGroup2Values(e, 25) = CInt(BandValueBox17.Text)
                AppState.BandGroup2Values(e, 26) = CInt(BandValueBox18.Text)
                AppState.BandGroup2Values(e, 27) = CInt(BandValueBox19.Text)
                AppState.BandGroup2Values(e, 28) = CInt(BandValueBox20.Text)
                AppState.BandGroup2Values(e, 29) = CInt(BandValueBox21.Text)
                AppState.BandGroup2Values(e, 30) = CInt(BandValueBox22.Text)
                AppState.BandGroup2Values(e, 31) = CInt(BandValueBox23.Text)
                AppState.BandGroup2Values(e, 32) = CInt(BandValueBox24.Text)
                AppState.BandGroup2Values(e, 33) = CInt(BandValueBox25.Text)
                AppState.BandGroup2Values(e, 34) = CInt(BandValueBox26.Text)

                total = 0
                z = 0
                Do Until z > 34
                    total = total + AppState.BandGroup2Values(e, z)
                    z = z + 1
                Loop
                ' The divisor is 35, matching the 35 additions of the loop above. For example, a
                ' total of 700 stores 20, and a total of 718 gives 20.51 and stores 21.
                AppState.BandGroup2Average(e) = CInt(total / (34 + 1))

                ' Group 3 holds nine values. The last two come from the two up-down controls, not
                ' from BandValueBox inputs.
                AppState.BandGroup3Values(e, 0) = CInt(BandValueBox29.Text)
                AppState.BandGroup3Values(e, 1) = CInt(BandValueBox30.Text)
                AppState.BandGroup3Values(e, 2) = CInt(BandValueBox31.Text)
                AppState.BandGroup3Values(e, 3) = CInt(BandValueBox32.Text)
                AppState.BandGroup3Values(e, 4) = CInt(BandValueBox33.Text)
                AppState.BandGroup3Values(e, 5) = CInt(BandValueBox34.Text)
                AppState.BandGroup3Values(e, 6) = CInt(BandValueBox35.Text)
                AppState.BandGroup3Values(e, 7) = CInt(SetFirstUpDown.Text)
                AppState.BandGroup3Values(e, 8) = CInt(SetSecondUpDown.Text)

                total = 0
                z = 0
                Do Until z > 8
                    total = total + AppState.BandGroup3Values(e, z)
                    z = z + 1
                Loop
                ' The divisor is 9. For example, a total of 50 gives 5.56 and stores 6, and a
                ' total of 48 gives 5.33 and stores 5.
                AppState.BandGroup3Average(e) = CInt(total / (8 + 1))
                ' Group 4 holds 39 values. Index 0 reads SetFifthUpDown, index 25 reads
                ' SetIntegerUpDown12 in place of a BandParamInput, and indices 34 to 38 read
                ' SetIntegerUpDown02, 04, 06, 08 and 14, so the control numbering does not follow
                ' the array index.
                AppState.BandGroup4Values(e, 0) = (CInt(SetFifthUpDown.Text))
                AppState.BandGroup4Values(e, 1) = (CInt(BandParamInput1.Text))
                AppState.BandGroup4Values(e, 2) = (CInt(BandParamInput2.Text))
                AppState.BandGroup4Values(e, 3) = (CInt(BandParamInput3.Text))
                AppState.BandGroup4Values(e, 4) = (CInt(BandParamInput4.Text))
                AppState.BandGroup4Values(e, 5) = (CInt(BandParamInput5.Text))
                AppState.BandGroup4Values(e, 6) = (CInt(BandParamInput6.Text))
                AppState.BandGroup4Values(e, 7) = (CInt(BandParamInput7.Text))
                AppState.BandGroup4Values(e, 8) = (CInt(BandParamInput8.Text))
                AppState.BandGroup4Values(e, 9) = (CInt(BandParamInput9.Text))
                AppState.BandGroup4Values(e, 10) = (CInt(BandParamInput10.Text))
                AppState.BandGroup4Values(e, 11) = (CInt(BandParamInput11.Text))
                AppState.BandGroup4Values(e, 12) = (CInt(BandParamInput12.Text))
                AppState.BandGroup4Values(e, 13) = (CInt(BandParamInput13.Text))
                AppState.BandGroup4Values(e, 14) = (CInt(BandParamInput14.Text))
                AppState.BandGroup4Values(e, 15) = (CInt(BandParamInput15.Text))
                AppState.BandGroup4Values(e, 16) = (CInt(BandParamInput16.Text))
                AppState.BandGroup4Values(e, 17) = (CInt(BandParamInput17.Text))
                AppState.BandGroup4Values(e, 18) = (CInt(BandParamInput18.Text))
                AppState.BandGroup4Values(e, 19) = (CInt(BandParamInput19.Text))
                AppState.BandGroup4Values(e, 20) = (CInt(BandParamInput20.Text))
                AppState.BandGroup4Values(e, 21) = (CInt(BandParamInput21.Text))
                AppState.BandGroup4Values(e, 22) = (CInt(BandParamInput22.Text))
                AppState.BandGroup4Values(e, 23) = (CInt(BandParamInput23.Text))
                AppState.BandGroup4Values(e, 24) = (CInt(BandParamInput24.Text))
                AppState.BandGroup4Values(e, 25) = (CInt(SetIntegerUpDown12.Text))
                AppState.BandGroup4Values(e, 26) = (CInt(BandParamInput26.Text))
                AppState.BandGroup4Values(e, 27) = (CInt(BandParamInput27.Text))
                AppState.BandGroup4Values(e, 28) = (CInt(BandParamInput28.Text))
                AppState.BandGroup4Values(e, 29) = (CInt(BandParamInput29.Text))
                AppState.BandGroup4Values(e, 30) = (CInt(BandParamInput30.Text))
                AppState.BandGroup4Values(e, 31) = (CInt(BandParamInput31.Text))
                AppState.BandGroup4Values(e, 32) = (CInt(BandParamInput32.Text))
                AppState.BandGroup4Values(e, 33) = (CInt(BandParamInput33.Text))
                AppState.BandGroup4Values(e, 34) = (CInt(SetIntegerUpDown02.Text))
                AppState.BandGroup4Values(e, 35) = (CInt(SetIntegerUpDown04.Text))
                AppState.BandGroup4Values(e, 36) = (CInt(SetIntegerUpDown06.Text))
                AppState.BandGroup4Values(e, 37) = (CInt(SetIntegerUpDown08.Text))
                AppState.BandGroup4Values(e, 38) = (CInt(SetIntegerUpDown14.Text))

                total = 0
                z = 0
                Do Until z > 38
                    total = total + AppState.BandGroup4Values(e, z)
                    z = z + 1
                Loop
                ' The divisor is 39, matching the loop bound of 38. For example, a total of 390
                ' stores 10, and a total of 400 gives 10.26 and also stores 10.
                AppState.BandGroup4Average(e) = CInt(total / (38 + 1))
                ' Group 5 holds 17 values, read from the even-numbered SetIntegerUpDown controls
                ' 26 through 58 in order.
                AppState.BandGroup5Values(e, 0) = CInt(SetIntegerUpDown26.Text)
                AppState.BandGroup5Values(e, 1) = CInt(SetIntegerUpDown28.Text)
                AppState.BandGroup5Values(e, 2) = CInt(SetIntegerUpDown30.Text)
                AppState.BandGroup5Values(e, 3) = CInt(SetIntegerUpDown32.Text)
                AppState.BandGroup5Values(e, 4) = CInt(SetIntegerUpDown34.Text)
                AppState.BandGroup5Values(e, 5) = CInt(SetIntegerUpDown36.Text)
                AppState.BandGroup5Values(e, 6) = CInt(SetIntegerUpDown38.Text)
                AppState.BandGroup5Values(e, 7) = CInt(SetIntegerUpDown40.Text)
                AppState.BandGroup5Values(e, 8) = CInt(SetIntegerUpDown42.Text)
                AppState.BandGroup5Values(e, 9) = CInt(SetIntegerUpDown44.Text)
                AppState.BandGroup5Values(e, 10) = CInt(SetIntegerUpDown46.Text)
                AppState.BandGroup5Values(e, 11) = CInt(SetIntegerUpDown48.Text)
                AppState.BandGroup5Values(e, 12) = CInt(SetIntegerUpDown50.Text)
                AppState.BandGroup5Values(e, 13) = CInt(SetIntegerUpDown52.Text)
                AppState.BandGroup5Values(e, 14) = CInt(SetIntegerUpDown54.Text)
                AppState.BandGroup5Values(e, 15) = CInt(SetIntegerUpDown56.Text)
                AppState.BandGroup5Values(e, 16) = CInt(SetIntegerUpDown58.Text)

                total = 0
                z = 0
                Do Until z > 16
                    total = total + AppState.BandGroup5Values(e, z)
                    z = z + 1
                Loop
                ' The divisor is 17. For example, a total of 60 gives 3.53 and stores 4.
                AppState.BandGroup5Average(e) = CInt(total / (16 + 1))

                ' The group 6 average is zeroed before its inputs are read. If one of the nine
                ' conversions below throws, the band is left with 0 as this average rather than
                ' its previous value.
                AppState.BandGroup6Average(e) = 0
                AppState.BandGroup6Values(e, 0) = CInt(SetIntegerUpDown70.Text)
                AppState.BandGroup6Values(e, 1) = CInt(BandExtraInput.Text)
                AppState.BandGroup6Values(e, 2) = CInt(FirstIntegerInput.Text)
                AppState.BandGroup6Values(e, 3) = CInt(SecondIntegerInput.Text)
                AppState.BandGroup6Values(e, 4) = CInt(ThirdIntegerInput.Text)
                AppState.BandGroup6Values(e, 5) = CInt(FourthIntegerInput.Text)
                AppState.BandGroup6Values(e, 6) = CInt(FifthIntegerInput.Text)
                AppState.BandGroup6Values(e, 7) = CInt(SixthIntegerInput.Text)
                AppState.BandGroup6Values(e, 8) = CInt(SeventhIntegerInput.Text)
                total = 0
                z = 0
                Do Until z > 8
                    total = total + AppState.BandGroup6Values(e, z)
                    z = z + 1
                Loop
                ' The divisor is 9. For example, a total of 10 gives 1.11 and stores 1.
                AppState.BandGroup6Average(e) = CInt(total / (8 + 1))

                ' Each of the six histories has twelve slots, 0 to 11. Every slot is filled with
                ' the group's new average, so a saved band's history starts flat at its current
                ' average instead of keeping values from before the save.
                AppState.BandGroup1History(e, 0) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 1) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 2) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 3) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 4) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 5) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 6) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 7) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 8) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 9) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 10) = AppState.BandGroup1Average(e)
                AppState.BandGroup1History(e, 11) = AppState.BandGroup1Average(e)

                AppState.BandGroup2History(e, 0) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 1) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 2) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 3) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 4) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 5) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 6) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 7) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 8) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 9) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 10) = AppState.BandGroup2Average(e)
                AppState.BandGroup2History(e, 11) = AppState.BandGroup2Average(e)

                AppState.BandGroup3History(e, 0) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 1) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 2) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 3) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 4) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 5) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 6) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 7) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 8) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 9) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 10) = AppState.BandGroup3Average(e)
                AppState.BandGroup3History(e, 11) = AppState.BandGroup3Average(e)

                AppState.BandGroup4History(e, 0) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 1) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 2) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 3) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 4) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 5) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 6) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 7) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 8) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 9) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 10) = AppState.BandGroup4Average(e)
                AppState.BandGroup4History(e, 11) = AppState.BandGroup4Average(e)

                AppState.BandGroup5History(e, 0) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 1) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 2) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 3) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 4) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 5) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 6) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 7) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 8) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 9) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 10) = AppState.BandGroup5Average(e)
                AppState.BandGroup5History(e, 11) = AppState.BandGroup5Average(e)

                AppState.BandGroup6History(e, 0) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 1) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 2) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 3) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 4) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 5) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 6) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 7) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 8) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 9) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 10) = AppState.BandGroup6Average(e)
                AppState.BandGroup6History(e, 11) = AppState.BandGroup6Average(e)

                ' This branch follows the same tri-state rule as the plt block above. When
                ' checked, primary and secondary come from the fourteenth and fifteenth inputs,
                ' the plt numbers are read and the standard fields are zeroed. When unchecked, the
                ' roles are swapped. When IsChecked is Nothing, none of these fields are written.
                If EnableCheckBox.IsChecked = True Then
                    AppState.BandPrimaryValue(e) = CInt(FourteenthIntegerInput.Text)
                    AppState.BandSecondaryValue(e) = CInt(FifteenthIntegerInput.Text)

                    AppState.BandPltFlags(e) = True

                    ' BandPltValueA reads SeventeenthIntegerInput and BandPltValueB reads
                    ' SixteenthIntegerInput, so the input numbering runs opposite to the A and B
                    ' order.
                    AppState.BandPltLongA(e) = CLng(ThirdLongInput.Text)
                    AppState.BandPltValueA(e) = CInt(SeventeenthIntegerInput.Text)
                    AppState.BandPltValueB(e) = CInt(SixteenthIntegerInput.Text)
                    AppState.BandPltLongB(e) = CLng(FourthLongInput.Text)

                    AppState.BandPltLongC(e) = CLng(FifthLongInput.Text)
                    AppState.BandStdValueA(e) = 0
                    AppState.BandStdLongA(e) = 0
                    AppState.BandStdLongA(e) = 0
                    AppState.BandStdValueA(e) = 0
                    AppState.BandStdValueB(e) = 0
                    AppState.BandStdLongB(e) = 0

                    ' The extra flags and values are cleared in both branches, so a save leaves
                    ' them off and at zero whichever mode is chosen.
                    AppState.BandExtraFlagA(e) = False
                    AppState.BandExtraValueA(e) = 0
                    AppState.BandExtraFlagB(e) = False
                    AppState.BandExtraValueB(e) = 0

                ElseIf EnableCheckBox.IsChecked = False Then
                    AppState.BandPrimaryValue(e) = CInt(TenthIntegerInput.Text)
                    AppState.BandSecondaryValue(e) = CInt(EleventhIntegerInput.Text)
                    AppState.BandStdValueB(e) = CInt(ThirteenthIntegerInput.Text)
                    AppState.BandStdLongB(e) = CLng(SecondLongInput.Text)

                    ' FirstLongInput is the same text already stored in BandBase01, here converted
                    ' with CLng instead of CInt.
                    AppState.BandStdLongA(e) = CLng(FirstLongInput.Text)
                    AppState.BandStdValueA(e) = CInt(TwelfthIntegerInput.Text)

                    AppState.BandExtraFlagA(e) = False
                    AppState.BandExtraValueA(e) = 0
                    AppState.BandExtraFlagB(e) = False
                    AppState.BandExtraValueB(e) = 0

                    ' In unchecked mode the plt flag is forced off and the plt numbers are zeroed,
                    ' so numbers from an earlier checked save do not remain.
                    AppState.BandPltFlags(e) = False
                    AppState.BandPltLongA(e) = 0
                    AppState.BandPltValueA(e) = 0
                    AppState.BandPltValueB(e) = 0
                    AppState.BandPltLongB(e) = 0
                    AppState.BandPltLongC(e) = 0

                End If

                ' The status flag, texts and longs are cleared on each successful save.
                AppState.BandStatusFlag(e) = False
                AppState.BandStatusTextA(e) = String.Empty
                AppState.BandStatusTextB(e) = String.Empty
                AppState.BandStatusLongB(e) = 0
                AppState.BandStatusLongA(e) = 0

                ' Series 1 to 3 each have a count field that is set to zero together with their
                ' six slots, 0 to 5.
                AppState.BandSeriesCount1(e) = 0
                AppState.BandSeries1(e, 0) = 0
                AppState.BandSeries1(e, 1) = 0
                AppState.BandSeries1(e, 2) = 0
                AppState.BandSeries1(e, 3) = 0
                AppState.BandSeries1(e, 4) = 0
                AppState.BandSeries1(e, 5) = 0

                AppState.BandSeriesCount2(e) = 0
                AppState.BandSeries2(e, 0) = 0
                AppState.BandSeries2(e, 1) = 0
                AppState.BandSeries2(e, 2) = 0
                AppState.BandSeries2(e, 3) = 0
                AppState.BandSeries2(e, 4) = 0
                AppState.BandSeries2(e, 5) = 0

                AppState.BandSeriesCount3(e) = 0
                AppState.BandSeries3(e, 0) = 0
                AppState.BandSeries3(e, 1) = 0
                AppState.BandSeries3(e, 2) = 0
                AppState.BandSeries3(e, 3) = 0
                AppState.BandSeries3(e, 4) = 0
                AppState.BandSeries3(e, 5) = 0

                ' Series 4 and 5 have their six slots zeroed here, but no count field is reset for
                ' them in this method.
                AppState.BandSeries4(e, 0) = 0
                AppState.BandSeries4(e, 1) = 0
                AppState.BandSeries4(e, 2) = 0
                AppState.BandSeries4(e, 3) = 0
                AppState.BandSeries4(e, 4) = 0
                AppState.BandSeries4(e, 5) = 0

                AppState.BandSeries5(e, 0) = 0
                AppState.BandSeries5(e, 1) = 0
                AppState.BandSeries5(e, 2) = 0
                AppState.BandSeries5(e, 3) = 0
                AppState.BandSeries5(e, 4) = 0
                AppState.BandSeries5(e, 5) = 0

                AppState.BandCounter5(e) = 0
                AppState.BandCounter6(e) = 0
                AppState.BandDateA(e) = Nothing
                AppState.BandDateB(e) = Nothing

                AppState.BandSeries6(e, 0) = 0
                AppState.BandSeries6(e, 1) = 0
                AppState.BandSeries6(e, 2) = 0
                AppState.BandSeries6(e, 3) = 0
                AppState.BandSeries6(e, 4) = 0
                AppState.BandSeries6(e, 5) = 0

                AppState.BandSeries6(e, 1) = 0
                AppState.BandSeries6(e, 1) = 0
                AppState.BandSeries6(e, 2) = 0
                AppState.BandSeries6(e, 3) = 0
                AppState.BandSeries6(e, 4) = 0
                AppState.BandSeries6(e, 5) = 0

                AppState.BandSeries7(e, 0) = 0
                AppState.BandSeries7(e, 1) = 0
                AppState.BandSeries7(e, 2) = 0
                AppState.BandSeries7(e, 3) = 0
                AppState.BandSeries7(e, 4) = 0
                AppState.BandSeries7(e, 5) = 0

                AppState.BandSeries8(e, 0) = 0
                AppState.BandSeries8(e, 1) = 0
                AppState.BandSeries8(e, 2) = 0
                AppState.BandSeries8(e, 3) = 0
                AppState.BandSeries8(e, 4) = 0
                AppState.BandSeries8(e, 5) = 0

                AppState.BandSeries9(e, 0) = 0
                AppState.BandSeries9(e, 1) = 0
                AppState.BandSeries9(e, 2) = 0
                AppState.BandSeries9(e, 3) = 0
                AppState.BandSeries9(e, 4) = 0
                AppState.BandSeries9(e, 5) = 0

                AppState.BandSeries10(e, 0) = 0
                AppState.BandSeries10(e, 1) = 0
                AppState.BandSeries10(e, 2) = 0
                AppState.BandSeries10(e, 3) = 0
                AppState.BandSeries10(e, 4) = 0
                AppState.BandSeries10(e, 5) = 0

                AppState.BandSeries11(e, 0) = 0
                AppState.BandSeries11(e, 1) = 0
                AppState.BandSeries11(e, 2) = 0
                AppState.BandSeries11(e, 3) = 0
                AppState.BandSeries11(e, 4) = 0
                AppState.BandSeries11(e, 5) = 0

                ' Totals 01 to 31 are zeroed here, and totals 32 to 34 are zeroed further down,
                ' together with notes A to J, counters 7 to 13 and flags A to J.
                AppState.BandTotal01(e) = 0
                AppState.BandTotal02(e) = 0
                AppState.BandTotal03(e) = 0
                AppState.BandTotal04(e) = 0
                AppState.BandTotal05(e) = 0
                AppState.BandTotal06(e) = 0
                AppState.BandTotal07(e) = 0
                AppState.BandTotal08(e) = 0
                AppState.BandTotal09(e) = 0
                AppState.BandTotal10(e) = 0
                AppState.BandTotal11(e) = 0
                AppState.BandTotal12(e) = 0
                AppState.BandTotal13(e) = 0
                AppState.BandTotal14(e) = 0
                AppState.BandTotal15(e) = 0
                AppState.BandTotal16(e) = 0
                AppState.BandTotal17(e) = 0
                AppState.BandTotal18(e) = 0
                AppState.BandTotal19(e) = 0
                AppState.BandTotal20(e) = 0
                AppState.BandTotal21(e) = 0
                AppState.BandTotal22(e) = 0
                AppState.BandTotal23(e) = 0
                AppState.BandTotal24(e) = 0
                AppState.BandTotal25(e) = 0
                AppState.BandTotal26(e) = 0
                AppState.BandTotal27(e) = 0
                AppState.BandTotal28(e) = 0
                AppState.BandTotal29(e) = 0
                AppState.BandTotal30(e) = 0
                AppState.BandNoteA(e) = String.Empty
                AppState.BandTotal31(e) = 0
                ' A successful save always marks the band as enabled, whatever its previous state
                ' was.
                AppState.BandEnabled(e) = True
                AppState.BandNoteB(e) = String.Empty
                AppState.BandCounter7(e) = 0
                AppState.BandCounter8(e) = 0
                AppState.BandCounter9(e) = 0
                AppState.BandCounter10(e) = 0
                AppState.BandNoteC(e) = String.Empty
                AppState.BandNoteD(e) = String.Empty
                AppState.BandCounter11(e) = 0
                AppState.BandNoteE(e) = String.Empty
                AppState.BandFlagA(e) = False
                AppState.BandFlagB(e) = False
                AppState.BandCounter12(e) = 0
                AppState.BandNoteF(e) = String.Empty
                ' SecondLongInput is also read with CLng for BandStdLongB and RecordDue. Here CInt
                ' is used instead, so text beyond the Int32 range that CLng accepts raises
                ' OverflowException at this line, and the rest of the save is skipped.
                AppState.BandItemValue(e) = CInt(SecondLongInput.Text)
                AppState.BandAntennaValue(e) = CInt(SetNumericInput01.Text)
                ' IsChecked is a Nullable(Of Boolean), and it is stored as returned by the check
                ' box.
                AppState.BandFileChecked(e) = SetCheckBox02.IsChecked
                AppState.BandItemChecked(e) = SetCheckBox03.IsChecked
                AppState.BandFlagC(e) = False
                AppState.BandCounter13(e) = 0
                AppState.BandTotal32(e) = 0
                AppState.BandTotal33(e) = 0
                AppState.BandTotal34(e) = 0
                AppState.BandFlagD(e) = False
                AppState.BandNoteG(e) = String.Empty
                AppState.BandDateC(e) = Nothing
                AppState.BandSlotFlags(e, 0) = False
                AppState.BandSlotFlags(e, 1) = False
                AppState.BandSlotFlags(e, 2) = False
                AppState.BandSlotFlags(e, 3) = False
                AppState.BandSlotFlags(e, 4) = False
                AppState.BandSlotFlags(e, 5) = False

                AppState.BandSlotNames(e, 0) = String.Empty
                AppState.BandSlotNames(e, 1) = String.Empty
                AppState.BandSlotNames(e, 2) = String.Empty
                AppState.BandSlotNames(e, 3) = String.Empty
                AppState.BandSlotNames(e, 4) = String.Empty
                AppState.BandSlotNames(e, 5) = String.Empty

                AppState.BandSlotDates(e, 0) = Nothing
                AppState.BandSlotDates(e, 1) = Nothing
                AppState.BandSlotDates(e, 2) = Nothing
                AppState.BandSlotDates(e, 3) = Nothing
                AppState.BandSlotDates(e, 4) = Nothing
                AppState.BandSlotDates(e, 5) = Nothing

                AppState.BandSlotValues(e, 0) = 0
                AppState.BandSlotValues(e, 1) = 0
                AppState.BandSlotValues(e, 2) = 0
                AppState.BandSlotValues(e, 3) = 0
                AppState.BandSlotValues(e, 4) = 0
                AppState.BandSlotValues(e, 5) = 0

                AppState.BandFlagE(e) = False
                AppState.BandFlagF(e) = False
                AppState.BandFlagG(e) = False
                AppState.BandFlagH(e) = False
                AppState.BandFlagI(e) = False
                AppState.BandFlagJ(e) = False
                AppState.BandNoteH(e) = String.Empty
                ' Both percentages start at 100 after a save.
                AppState.BandPercentA(e) = 100
                AppState.BandPercentB(e) = 100
                AppState.BandNoteI(e) = String.Empty
                AppState.BandNoteJ(e) = String.Empty

                ' The first three selection slots take their selectors' items without validation,
                ' so they can hold Nothing. Slot 3 is always emptied.
                AppState.BandSelections(e, 0) = SetSelector38.SelectedItem
                AppState.BandSelections(e, 1) = SetSelector40.SelectedItem
                AppState.BandSelections(e, 2) = SetSelector42.SelectedItem
                AppState.BandSelections(e, 3) = String.Empty

                ' Each label row i falls into one of three cases. If _bandNames(i) is empty, the
                ' row is skipped. If it differs from _labelNames(i), the record keyed by the label
                ' name is released and the record keyed by the band name is claimed. If the two
                ' are equal, the record is only claimed again with current values. When
                ' _labelIndex is 0 the loop does not run.
                For i = 0 To _labelIndex - 1
                    ' And evaluates both comparisons; neither has side effects, so the result
                    ' equals what AndAlso would give.
                    If _bandNames(i) <> String.Empty And _bandNames(i) <> _labelNames(i) Then
                        ' Scans record indices 0 through 8000 inclusive, so Prefixes, Suffixes and
                        ' the Record arrays need at least 8001 elements. Entries with an empty
                        ' prefix are skipped. A record's key is its prefix, a colon and its
                        ' suffix, so "AB" and "12" form "AB:12". Exit For stops at the first
                        ' match, so only the lowest index with a given key is released.
                        For z = 0 To 8000
                            If AppState.Prefixes(z) <> String.Empty Then
                                If (AppState.Prefixes(z) & ":" & AppState.Suffixes(z)) = _labelNames(i) Then
                                    AppState.RecordBandNames(z) = String.Empty
                                    AppState.RecordAssigned(z) = False
                                    AppState.RecordValueA(z) = 0
                                    AppState.RecordValueB(z) = 0
                                    AppState.RecordLongA(z) = 0
                                    AppState.RecordValueC(z) = 0
                                    AppState.RecordPltValue(z) = 0
                                    AppState.RecordPltLong(z) = 0
                                    AppState.RecordPltCounter(z) = 0
                                    AppState.RecordPltLongA(z) = 0
                                    AppState.RecordPltLongB(z) = 0
                                    AppState.RecordPltNames(z) = String.Empty
                                    AppState.RecordHasPlt(z) = False
                                    ' Instead of zeroing them, the release step reloads RecordAll,
                                    ' RecordVa and RecordDue through RecordBuffers.ReadValue. Each
                                    ' column expression is wrapped in COALESCE(...,0), which
                                    ' yields 0 where the column is NULL.
                                    AppState.RecordAll(z) = RecordBuffers.ReadValue(1, z, "COALESCE(xall,0)", 0, 0, 0, 0)
                                    AppState.RecordVa(z) = RecordBuffers.ReadValue(1, z, "COALESCE(xva,0)", 0, 0, 0, 0)
                                    AppState.RecordDue(z) = RecordBuffers.ReadValue(1, z, "COALESCE(ydue,0)", 0, 0, 0, 0)
                                    Exit For
                                End If
                            End If
                        Next
                        ' This second scan claims the record whose key equals the new band name.
                        ' Like the release scan, it uses the same 0 to 8000 range, skips empty
                        ' prefixes and stops at the first match.
                        For z = 0 To 8000
                            If AppState.Prefixes(z) <> String.Empty Then
                                If (AppState.Prefixes(z) & ":" & AppState.Suffixes(z)) = _bandNames(i) Then
                                    ' The claimed record is tagged with the data file selector's
                                    ' text, which is the same value saved in BandNames(e).
                                    AppState.RecordBandNames(z) = DataFileSelector.Text
                                    AppState.RecordAssigned(z) = True
                                    '-----------plt
                                    If EnableCheckBox.IsChecked = True Then


                                        ' Checked mode mirrors the band-level plt block:
                                        ' SecondSelector gives the plt name, and -1 records no
                                        ' plt.
                                        If SecondSelector.SelectedIndex <> -1 Then
                                            AppState.RecordPltNames(z) = SecondSelector.SelectedItem
                                            AppState.RecordHasPlt(z) = True
                                        ElseIf SecondSelector.SelectedIndex = -1 Then
                                            AppState.RecordPltNames(z) = String.Empty
                                            AppState.RecordHasPlt(z) = False
                                        End If
                                        ' In checked mode RecordLongA, RecordValueC and RecordDue
                                        ' are not written, so they keep their earlier values,
                                        ' while RecordAll, RecordVa and the plt counters and longs
                                        ' are zeroed.
                                        AppState.RecordValueA(z) = CInt(FourteenthIntegerInput.Text)
                                        AppState.RecordValueB(z) = (CInt(FifteenthIntegerInput.Text))

                                        AppState.RecordPltValue(z) = (CInt(SixteenthIntegerInput.Text))
                                        AppState.RecordPltLong(z) = CLng(ThirdLongInput.Text)
                                        AppState.RecordPltCounter(z) = 0
                                        AppState.RecordAll(z) = 0
                                        AppState.RecordVa(z) = 0
                                        AppState.RecordPltLongA(z) = 0
                                        AppState.RecordPltLongB(z) = 0

                                    ElseIf EnableCheckBox.IsChecked = False Then
                                        ' Unchecked mode takes the plt name from FirstSelector,
                                        ' with the same -1 rule.
                                        If FirstSelector.SelectedIndex <> -1 Then

                                            AppState.RecordPltNames(z) = FirstSelector.SelectedItem
                                            AppState.RecordHasPlt(z) = True
                                        ElseIf FirstSelector.SelectedIndex = -1 Then
                                            AppState.RecordPltNames(z) = String.Empty
                                            AppState.RecordHasPlt(z) = False
                                        End If
                                        ' These record values come from the same inputs that fill
                                        ' the band's unchecked primary, secondary and standard
                                        ' fields, so a claimed record matches its band's saved
                                        ' numbers.
                                        AppState.RecordValueA(z) = CInt(TenthIntegerInput.Text)
                                        AppState.RecordValueB(z) = CInt(EleventhIntegerInput.Text)
                                        AppState.RecordLongA(z) = CLng(FirstLongInput.Text)
                                        AppState.RecordValueC(z) = CInt(TwelfthIntegerInput.Text)
                                        ' RecordDue is parsed with CLng here, while the band-level
                                        ' BandItemValue reads the same text with CInt.
                                        AppState.RecordDue(z) = CLng(SecondLongInput.Text)

                                        AppState.RecordAll(z) = 0
                                        AppState.RecordVa(z) = 0
                                        AppState.RecordPltValue(z) = 0
                                        AppState.RecordPltLong(z) = 0
                                        AppState.RecordPltCounter(z) = 0
                                        AppState.RecordPltLongA(z) = 0
                                        AppState.RecordPltLongB(z) = 0

                                    End If
                                    If EnableCheckBox.IsChecked = True Then
                                        If SecondSelector.SelectedIndex <> -1 Then
                                            AppState.RecordHasPlt(z) = True
                                            AppState.RecordPltNames(z) = SecondSelector.SelectedItem
                                        Else
                                            AppState.RecordHasPlt(z) = False
                                            AppState.RecordPltNames(z) = String.Empty
                                        End If
                                    ElseIf EnableCheckBox.IsChecked = False Then
                                        If FirstSelector.SelectedIndex <> -1 Then
                                            AppState.RecordHasPlt(z) = True
                                            AppState.RecordPltNames(z) = FirstSelector.SelectedItem
                                        Else
                                            AppState.RecordHasPlt(z) = False
                                            AppState.RecordPltNames(z) = String.Empty
                                        End If
                                    End If
                                    Exit For
                                End If
                            End If
                        Next
                        ' The band stores the new label name and type for row i only in this
                        ' renamed branch. In the unchanged-name branch, BandLabelNames(e, i) and
                        ' BandLabelTypes(e, i) are not written.
                        AppState.BandLabelNames(e, i) = _bandNames(i)
                        AppState.BandLabelTypes(e, i) = _bandTypeNames(i)
                    ElseIf _bandNames(i) = _labelNames(i) And _bandNames(i) <> String.Empty Then

                        '-----------plt
                        For z = 0 To 8000
                            ' With the band name equal to the label name there is nothing to
                            ' release. The record keyed by that name is claimed again, so its band
                            ' name, plt choice and values follow the editor's current inputs.
                            If AppState.Prefixes(z) <> String.Empty Then
                                If (AppState.Prefixes(z) & ":" & AppState.Suffixes(z)) = _bandNames(i) Then
                                    AppState.RecordBandNames(z) = DataFileSelector.Text
                                    AppState.RecordAssigned(z) = True
                                    '-----------plt
                                    If EnableCheckBox.IsChecked = True Then


                                        ' The checked and unchecked handling below matches the
                                        ' renamed branch above, so the same fields are set or left
                                        ' untouched in both cases.
                                        If SecondSelector.SelectedIndex <> -1 Then
                                            AppState.RecordPltNames(z) = SecondSelector.SelectedItem
                                            AppState.RecordHasPlt(z) = True
                                        ElseIf SecondSelector.SelectedIndex = -1 Then
                                            AppState.RecordPltNames(z) = String.Empty
                                            AppState.RecordHasPlt(z) = False
                                        End If
                                        AppState.RecordValueA(z) = CInt(FourteenthIntegerInput.Text)
                                        AppState.RecordValueB(z) = (CInt(FifteenthIntegerInput.Text))

                                        AppState.RecordPltValue(z) = (CInt(SixteenthIntegerInput.Text))
                                        AppState.RecordPltLong(z) = CLng(ThirdLongInput.Text)
                                        AppState.RecordPltCounter(z) = 0
                                        AppState.RecordAll(z) = 0
                                        AppState.RecordVa(z) = 0
                                        AppState.RecordPltLongA(z) = 0
                                        AppState.RecordPltLongB(z) = 0

                                    ElseIf EnableCheckBox.IsChecked = False Then
                                        If FirstSelector.SelectedIndex <> -1 Then

                                            AppState.RecordPltNames(z) = FirstSelector.SelectedItem
                                            AppState.RecordHasPlt(z) = True
                                        ElseIf FirstSelector.SelectedIndex = -1 Then
                                            AppState.RecordPltNames(z) = String.Empty
                                            AppState.RecordHasPlt(z) = False
                                        End If
                                        AppState.RecordValueA(z) = CInt(TenthIntegerInput.Text)
                                        AppState.RecordValueB(z) = CInt(EleventhIntegerInput.Text)
                                        AppState.RecordLongA(z) = CLng(FirstLongInput.Text)
                                        AppState.RecordValueC(z) = CInt(TwelfthIntegerInput.Text)
                                        AppState.RecordDue(z) = CLng(SecondLongInput.Text)

                                        AppState.RecordAll(z) = 0
                                        AppState.RecordVa(z) = 0
                                        AppState.RecordPltValue(z) = 0
                                        AppState.RecordPltLong(z) = 0
                                        AppState.RecordPltCounter(z) = 0
                                        AppState.RecordPltLongA(z) = 0
                                        AppState.RecordPltLongB(z) = 0

                                    End If
                                    If EnableCheckBox.IsChecked = True Then
                                        If SecondSelector.SelectedIndex <> -1 Then
                                            AppState.RecordHasPlt(z) = True
                                            AppState.RecordPltNames(z) = SecondSelector.SelectedItem
                                        Else
                                            AppState.RecordHasPlt(z) = False
                                            AppState.RecordPltNames(z) = String.Empty
                                        End If
                                    ElseIf EnableCheckBox.IsChecked = False Then
                                        If FirstSelector.SelectedIndex <> -1 Then
                                            AppState.RecordHasPlt(z) = True
                                            AppState.RecordPltNames(z) = FirstSelector.SelectedItem
                                        Else
                                            AppState.RecordHasPlt(z) = False
                                            AppState.RecordPltNames(z) = String.Empty
                                        End If
                                    End If
                                    Exit For
                                End If
                            End If
                        Next


                    End If
                Next
                AppState.BandPowerTables(e) = ThirdSelector.SelectedItem.ToString
                ' RefreshBands runs after the band, its histories and the claimed records are
                ' written, so it sees the saved state.
                RefreshBands(True, String.Empty)

                ' Reselects the saved band by comparing item text with BandNames(e), not by stored
                ' index, and stops at the first matching item. If no item matches, the selection
                ' stays as RefreshBands left it.
                For z = 0 To DataFileSelector.Items.Count - 1
                    If CStr(DataFileSelector.Items(z)) = AppState.BandNames(e) Then
                        DataFileSelector.SelectedIndex = z
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ' Builds the report from a StringTable text, then the exception message, then
            ' ex.ToString. ToString repeats the type, the message and the stack trace.
            RecordBuffers.ShowError(StringTable.GetText(2107601035) & ex.Message & ":" & ex.ToString)
        Finally
            z = 0
            i = 0
            checksPassed = False
            total = 0
        End Try
    End Sub
End Class
