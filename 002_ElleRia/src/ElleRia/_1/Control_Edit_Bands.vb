' Validates the band register boxes on this edit control and, when the check passes, copies the
' control's current settings into the shared per-band arrays and updates matching entries of
' ParamSet1. UpdateCarmaBand first sets the thread culture. It then uses cbo_Register_Description
' to decide which combo boxes are required, checks each one for text, and searches ParamSet1 for
' an entry with that name and an expected Type. An empty required box shows a message and stops
' before anything is written. After a successful search the method fills slot selectedCarmaBand of
' the StrMain, IntMain, longMain and boolMain arrays, flags feed and cover entries, refreshes
' custom-frequency entries tied to the band, and renames the selected feed combo item.
Imports System.Globalization
Imports System.Threading

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Bands
    Inherits System.Windows.Controls.UserControl



    ''' <summary>
    ''' selectedCarmaBand is used only as the index into the per-band arrays. Every stored value is
    ''' read from this control's own boxes, so they must already hold the intended settings. Nothing
    ''' is written unless a branch below sets bSuccess.
    ''' </summary>
    Private Sub UpdateCarmaBand(selectedCarmaBand As Integer)

        'Carma Band
        'Set Culture

        Thread.CurrentThread.CurrentCulture = New CultureInfo(My.Resources.str54)

        ' The UI culture is taken from the same resource value, so both cultures agree for the
        ' rest of the thread's work.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(My.Resources.str54)

        ' Any one matching search sets bSuccess, and nothing clears it again. A later box whose
        ' name finds no match does not undo an earlier match. It stays False only when every
        ' search in the chosen branch fails or when no branch runs.
        Dim bSuccess As Boolean = False

        Dim temp1 As Integer = 0
        Dim temp2 As Integer
        Dim temp3 As Integer

        ' temp3 is the scan index. Each search resets it to 0 before walking ParamSet1.
        temp3 = 0 'loop pointer

        ' Each SelectedIndex from 0 to 7 picks which register boxes are required and which Type
        ' each name must have. Any other index, such as -1 with nothing selected, runs no branch,
        ' leaves bSuccess False and saves nothing.
        If cbo_Register_Description.SelectedIndex = 0 Then

            temp1 = 4 'number of assignments in original band

            If (cboFeedBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                ' The scan covers indices 0 through 3000 inclusive, so ParamSet1 must have at
                ' least 3001 elements. Reaching the end without a match just leaves bSuccess
                ' unchanged.
                While (temp3 <= 3000)
                    ' VB's And does not short-circuit, so Name, Type and IsAssigned are all read
                    ' for every element visited. A match needs the same name, Type equal to str67,
                    ' and IsAssigned set.
                    If (ParamSet1(temp3).Name = cboFeedBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str67 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                ' An empty required box shows the str10 message and leaves before any array is
                ' written, even when earlier searches in this branch already matched.
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            ' The cover name must belong to an assigned entry of Type str61.
            If (cboCoverBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboCoverBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str61 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            ' The period name must belong to an assigned entry of Type str62.
            If (cboPeriodBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboPeriodBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str62 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            ' The offset name must belong to an assigned entry of Type str68, a Type that no other
            ' branch checks.
            If (cboOffsetBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)

                    If (ParamSet1(temp3).Name = cboOffsetBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str68 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If



        ElseIf cbo_Register_Description.SelectedIndex = 1 Then

            ' Index 1 requires only the feed, cover and period boxes. Unlike index 0, these
            ' searches ignore IsAssigned, so an unassigned entry with the right name and Type
            ' still counts.
            temp1 = 3 'original band length is 3 items

            If (cboFeedBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboFeedBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str67) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboCoverBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboCoverBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str61) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboPeriodBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboPeriodBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str62) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

        ElseIf cbo_Register_Description.SelectedIndex = 2 Then
            ' Index 2 applies exactly the same three checks as index 1.
            temp1 = 3

            If (cboFeedBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboFeedBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str67) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboCoverBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboCoverBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str61) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboPeriodBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboPeriodBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str62) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

        ElseIf cbo_Register_Description.SelectedIndex = 3 Then
            ' Index 3 requires only feed and cover, and both must be assigned. Here the feed name
            ' must have Type str70 rather than str67.
            temp1 = 2

            If (cboFeedBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboFeedBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str70 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboCoverBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboCoverBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str61 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

        ElseIf cbo_Register_Description.SelectedIndex = 4 Then
            ' Index 4 requires an assigned str69 feed and an assigned cover of Type str67, then
            ' also a cover band type selection.
            temp1 = 2

            If (cboFeedBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboFeedBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str69 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboCoverBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboCoverBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str67 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            ' With no selection, SelectedItem is Nothing, and in this late-bound comparison
            ' Nothing equals String.Empty, so it also takes the str16 message path. Any selection
            ' falls through the empty Then branch and continues.
            If (cbo_Sel_Cover_Band_Type.SelectedItem <> String.Empty) Then

            Else
                MsgBox(My.Resources.str16)
                Exit Sub
            End If

        ElseIf cbo_Register_Description.SelectedIndex = 5 Then
            ' Index 5 requires all four boxes to name assigned entries: feed and cover of Type
            ' str67, period and offset of Type str70.
            temp1 = 5

            If (cboFeedBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboFeedBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str67 And ParamSet1(temp3).IsAssigned) Then

                        bSuccess = True

                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboCoverBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboCoverBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str67 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboPeriodBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboPeriodBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str70 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboOffsetBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboOffsetBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str70 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

        ElseIf cbo_Register_Description.SelectedIndex = 6 Then
            ' Index 6 repeats the index 1 checks, without IsAssigned.
            temp1 = 5

            If (cboFeedBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboFeedBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str67) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboCoverBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboCoverBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str61) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboPeriodBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboPeriodBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str62) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

        ElseIf cbo_Register_Description.SelectedIndex = 7 Then
            ' Index 7 requires four assigned entries: a str67 feed, a str61 cover, and str69 for
            ' both period and offset.
            temp1 = 5

            If (cboFeedBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboFeedBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str67 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboCoverBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboCoverBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str61 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboPeriodBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboPeriodBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str69 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

            If (cboOffsetBandRegister1.Text <> String.Empty) Then

                temp3 = 0
                While (temp3 <= 3000)
                    If (ParamSet1(temp3).Name = cboOffsetBandRegister1.Text And ParamSet1(temp3).Type = My.Resources.str69 And ParamSet1(temp3).IsAssigned) Then
                        bSuccess = True
                        Exit While
                    End If

                    temp3 = temp3 + 1
                End While
            Else
                MsgBox(My.Resources.str10)
                Exit Sub
            End If

        End If


        ' Everything below runs only after validation. It fills slot selectedCarmaBand of each
        ' per-band array from the current control values.
        If bSuccess Then

            StrMainCarmaBand(selectedCarmaBand) = TextBox4.Text

            ' Only _tmpInputSignalType values 0 to 3 set a signal name. Any other value leaves the
            ' band's previous StrMainSignalName entry as it was.
            If (_tmpInputSignalType = 0) Then
                StrMainSignalName(selectedCarmaBand) = My.Resources.str75
            ElseIf (_tmpInputSignalType = 1) Then
                StrMainSignalName(selectedCarmaBand) = My.Resources.str78
            ElseIf (_tmpInputSignalType = 2) Then
                StrMainSignalName(selectedCarmaBand) = My.Resources.str84
            ElseIf (_tmpInputSignalType = 3) Then
                StrMainSignalName(selectedCarmaBand) = My.Resources.str88
            End If

            ' The frequency mechanism is stored both as item and as index. The same index later
            ' supplies bit19 and bit20 of the band's custom-frequency entries.
            StrMainFreqMechanism(selectedCarmaBand) = slctd_Freq_Mech.SelectedItem

            IntMainFreqMechSelIndex(selectedCarmaBand) = slctd_Freq_Mech.SelectedIndex

            ' These numeric values are copied as read, with no range check in this method.
            IntMainPeriodValue(selectedCarmaBand) = NumFreqPerInt.Value

            IntMainFreqValue(selectedCarmaBand) = NumFreqRegister1.Value

            IntMainOffsetValue(selectedCarmaBand) = NumPhaseRegister1.Value

            IntMainAmplitudeValue(selectedCarmaBand) = NumAmplRegister1.Value

            IntMainCarrierFreqOffsetValue(selectedCarmaBand) = NumCarrierFreqOffsetValue.Value

            IntMainCarrierPhaseOffsetValue(selectedCarmaBand) = NumCarrierPhaseValue.Value

            longMainCarrierFreqValue(selectedCarmaBand) = NumCarrierFreqValue.Value

            longMainChipRateValue(selectedCarmaBand) = NumChipRateValue.Value

            IntMainPiViValue(selectedCarmaBand) = Num_PIVi_Register1.Value

            longMainNcoFreqIncrValue(selectedCarmaBand) = Num_CodePhase_Register1.Value


            ' Saving depends on SelectedIndex, not on the Text checked during validation. Cover
            ' text that is not a list item passes validation, yet it is stored as String.Empty
            ' with BoolMainshouldSelectCover False.
            If (cboCoverBandRegister1.SelectedIndex <> -1) Then

                strMainCoverName(selectedCarmaBand) = cboCoverBandRegister1.SelectedItem
                BoolMainshouldSelectCover(selectedCarmaBand) = True


            ElseIf (cboCoverBandRegister1.SelectedIndex = -1) Then

                strMainCoverName(selectedCarmaBand) = String.Empty
                BoolMainshouldSelectCover(selectedCarmaBand) = False


            End If


            intMainIoutDivRegValue(selectedCarmaBand) = Narrow_Band_DTF_33_8_Reg.Value

            intMainDoutDivRegValue(selectedCarmaBand) = Narrow_Band_DTF_8_2_Reg.Value



            ' IsChecked is a nullable Boolean. If it is Nothing, neither comparison is True, so
            ' boolMainconfigasRefCARMA keeps whatever value the band had before.
            If (CheckBox_Timing_Cntrl_Or_Dest_Rgstr1.IsChecked = True) Then

                boolMainconfigasRefCARMA(selectedCarmaBand) = True

            ElseIf (CheckBox_Timing_Cntrl_Or_Dest_Rgstr1.IsChecked = False) Then


                boolMainconfigasRefCARMA(selectedCarmaBand) = False

            End If


            ' A checked box stores the delay and enables propagation, and an unchecked box stores
            ' delay 0 and disables it. An indeterminate box (Nothing) changes neither array.
            If (CBx_Propagte_Cntrl_Rgstr1_Config_Pt.IsChecked = True) Then

                intMainPropagationDelayPeriod(selectedCarmaBand) = Num_Propagte_Cntrl_Rgstr1_Config_Pt.Value

                boolMainpropagationEnabled(selectedCarmaBand) = True

            ElseIf (CBx_Propagte_Cntrl_Rgstr1_Config_Pt.IsChecked = False) Then

                intMainPropagationDelayPeriod(selectedCarmaBand) = 0

                boolMainpropagationEnabled(selectedCarmaBand) = False

            End If


            longmainstartTimeValue(selectedCarmaBand) = Num_Period_Register1.Value
            longmainendTimeValue(selectedCarmaBand) = Num_Offset_Register1.Value


            ' Each time register is stored both as an index and as item text. With no selection
            ' the index is -1 and the stored item is Nothing.
            SelIndmainstartTimeValue(selectedCarmaBand) = select_Period_or_Mixer_Stage2.SelectedIndex
            SelIndmainendTimeValue(selectedCarmaBand) = select_Gate_Delay_Measure1.SelectedIndex

            strMainStartTimeRegName(selectedCarmaBand) = select_Period_or_Mixer_Stage2.SelectedItem
            strMainEndTimeRegName(selectedCarmaBand) = select_Gate_Delay_Measure1.SelectedItem


            'Update sum_sel_m to other arrays


            Dim loopindex As Integer = 0

            ' Unlike the validation scans, this loop stops at IntFilledParamSets1 (inclusive) and
            ' matches on Name alone. Every filled entry with the feed name is flagged, whatever
            ' its Type, and duplicates are all flagged.
            While (loopindex <= IntFilledParamSets1)
                If (ParamSet1(loopindex).Name = cboFeedBandRegister1.Text And bSuccess) Then

                    ParamSet1(loopindex).isSelectedAsFeed = True
                    ParamSet1(loopindex).scanSetupDone = False
                    ParamSet1(loopindex).ifOutFeedNum = CInt(Num_Feed_Rgstr_Attached_Memory_Location1.Value)
                    ParamSet1(loopindex).ifOutCoverNum = CInt(Num_Cover_Rgstr_Attached_Memory_Location4.Value)
                    ' CInt parses TextBox4.Text under the thread culture set above. Non-numeric
                    ' text throws InvalidCastException after most band arrays have already been
                    ' written. A fractional value such as 2.5 rounds to even, giving 2.
                    ParamSet1(loopindex).mainCarmaBand = CInt(TextBox4.Text)

                End If

                loopindex = loopindex + 1

            End While

            loopindex = 0

            While (loopindex <= IntFilledParamSets1)
                ' The cover pass mirrors the feed pass for entries named like the cover box,
                ' setting isSelectedAsCover. An entry named in both boxes ends up with both flags
                ' and the same ifOut and band numbers.
                If (ParamSet1(loopindex).Name = cboCoverBandRegister1.Text And bSuccess) Then

                    ParamSet1(loopindex).isSelectedAsCover = True
                    ParamSet1(loopindex).scanSetupDone = False
                    ParamSet1(loopindex).ifOutFeedNum = CInt(Num_Feed_Rgstr_Attached_Memory_Location1.Value)
                    ParamSet1(loopindex).ifOutCoverNum = CInt(Num_Cover_Rgstr_Attached_Memory_Location4.Value)
                    ParamSet1(loopindex).mainCarmaBand = CInt(TextBox4.Text)


                End If

                loopindex = loopindex + 1

            End While

            loopindex = 0


            'Update Custom Frequencies from CARMA Bands to ComboBoxes and their backing array strings

            While (loopindex <= 3000)

                ' Only custom-frequency entries whose name equals _tmpCarmaBandType concatenated
                ' with _tmpMainCarmaBandNumber are touched. This pass scans the full 0 to 3000
                ' range rather than the filled count.
                If (ParamSet1(loopindex).isCustomFreq And ParamSet1(loopindex).name = (_tmpCarmaBandType & _tmpMainCarmaBandNumber).ToString) Then

                    ' useCarmaCarrier copies the cover flag just stored. A band with a selected
                    ' cover therefore leaves the entry's frequency fields untouched.
                    ParamSet1(loopindex).useCarmaCarrier = BoolMainshouldSelectCover(selectedCarmaBand)

                    If (ParamSet1(loopindex).useCarmaCarrier = False) Then

                        ' The mechanism index is split into two bits. Index 2 gives bit19 0 and
                        ' bit20 1, and index 3 gives 1 and 1. With no selection the index is -1,
                        ' whose two's-complement bits also give 1 and 1.
                        ParamSet1(loopindex).bit19 = (slctd_Freq_Mech.SelectedIndex And 1)
                        ParamSet1(loopindex).bit20 = ((slctd_Freq_Mech.SelectedIndex And 2) >> 1)

                        ' FS, MS, PS and AS_0 take the same control values stored above in
                        ' IntMainPeriodValue, IntMainFreqValue, IntMainOffsetValue and
                        ' IntMainAmplitudeValue, so entry and band hold matching numbers.
                        ParamSet1(loopindex).FS = NumFreqPerInt.Value
                        ParamSet1(loopindex).MS = NumFreqRegister1.Value
                        ParamSet1(loopindex).PS = NumPhaseRegister1.Value

                        ParamSet1(loopindex).AS_0 = NumAmplRegister1.Value

                    End If

                End If

                loopindex = loopindex + 1

            End While

            ' The selected feed item is replaced by the band name from TextBox4. The feed combo
            ' must therefore have a selected item (SelectedIndex not -1) at this point.
            cboFeedBandRegister1.Items(cboFeedBandRegister1.SelectedIndex) = StrMainCarmaBand(selectedCarmaBand)


            cboFeedBandRegister1.Focus()

        End If

        'Updates done

    End Sub


End Class
End Namespace
