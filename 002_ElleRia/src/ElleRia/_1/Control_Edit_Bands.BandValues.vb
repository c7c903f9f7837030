Imports System.Windows
Imports System.Windows.Controls

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Bands
    Inherits UserControl

    ''' <summary>
    ''' Loads the settings of the band chosen in ComboBox_Bands. The band is found by comparing CStr
    ''' of the selected item with each stored name. If no slot matches, nothing is loaded after the
    ''' first RefreshControls call.
    ''' </summary>
    Private Sub ComboBox_Bands_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)

        ' Index of the matching band slot. Every Globals.Band* array is read at this index and
        ' slots 0 to 500 are searched, so BandNames needs at least 501 entries or the search
        ' throws IndexOutOfRangeException.
        Dim get_i_of_coms_sel As Integer = 0
        Dim seq_i As Integer = 0
        Dim crnt_name_str As String = String.Empty

        ' Runs before any field is filled, and again once all values are loaded.
        RefreshControls()

        'Set selected indexes of combobox from arrays
        For get_i_of_coms_sel = 0 To 500
            If Globals.BandNames(get_i_of_coms_sel) <> CStr(ComboBox_Bands.SelectedItem) Then Continue For


            TextBox_BandName.Text = Globals.BandNames(get_i_of_coms_sel)
            CType(UpDown_Value1, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue1(get_i_of_coms_sel))
            CType(UpDown_Value2, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue2(get_i_of_coms_sel))
            CType(UpDown_Value3, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue3(get_i_of_coms_sel))
            CType(UpDown_Value4, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue4(get_i_of_coms_sel))
            CType(UpDown_Value5, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue5(get_i_of_coms_sel))
            CType(UpDown_Value6, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue6(get_i_of_coms_sel))
            CType(UpDown_Value7, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue7(get_i_of_coms_sel))
            CType(UpDown_Field1, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField1Value(get_i_of_coms_sel))
            CType(UpDown_Field2, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField2Value(get_i_of_coms_sel))

            ' The branches below choose by band type: 4, 3, 2, 5 or any other. Each sets the
            ' layout item, the labels and visibility of the frequency fields, and fills them from
            ' the frequency table. Fields a branch does not touch are not changed by it.
            Dim should_not_diff_loop As Integer
            Dim q_q As Integer, q_q1 As Integer

            'Condition for separation
            If Globals.BandTypes(get_i_of_coms_sel) = 4 Then


                ComboBox_BandLayout.SelectedIndex = 0


                Label_Field1.Content = i.amo(690599238)
                Label_Field1.Visibility = Visibility.Visible
                TextBox_Field1.Visibility = Visibility.Visible
                UpDown_Field1.Visibility = Visibility.Visible
                ' Each field is cleared before its lookup, so a band with no matching frequency
                ' row shows an empty box instead of the previous band's value.
                TextBox_Field1.Text = String.Empty

                Label_Field2.Content = i.amo(690599175)
                Label_Field2.Visibility = Visibility.Visible
                TextBox_Field2.Visibility = Visibility.Visible
                TextBox_Field2.Text = String.Empty
                UpDown_Field2.Visibility = Visibility.Visible

                Label_Field3.Content = i.amo(690599177)
                Label_Field3.Visibility = Visibility.Visible
                TextBox_Field3.Visibility = Visibility.Visible
                TextBox_Field3.Text = String.Empty
                UpDown_Field3.Visibility = Visibility.Visible

                Label_Field4.Content = i.amo(690599221)
                Label_Field4.Visibility = Visibility.Visible
                TextBox_Field4.Visibility = Visibility.Visible
                TextBox_Field4.Text = String.Empty
                UpDown_Field4.Visibility = Visibility.Visible

                ' Frequency rows 0 to 3000 are scanned, so the Freq arrays need at least 3001
                ' entries. The first row with this band's name and role wins. Its text is
                ' FreqPart1, the i.amo(690599759) separator and FreqPart2 joined. With no match
                ' the field stays empty.
                For should_not_diff_loop = 0 To 3000
                    If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599238) Then TextBox_Field1.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                Next
                For should_not_diff_loop = 0 To 3000
                    If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599175) Then TextBox_Field2.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                Next
                For should_not_diff_loop = 0 To 3000
                    If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599177) Then TextBox_Field3.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                Next
                For should_not_diff_loop = 0 To 3000
                    If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599221) Then TextBox_Field4.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                Next


                'Select item
                For q_q = 0 To ComboBox_BandKind.Items.Count - 1
                    ' Type 4 matches the kind list by ToString, while the other branches read a
                    ' property through CallByName.
                    If ComboBox_BandKind.Items.Item(q_q).ToString() = Globals.BandKinds(get_i_of_coms_sel) Then

                        ComboBox_BandKind.SelectedIndex = q_q
                        Exit For
                    End If
                Next q_q


            ElseIf Globals.BandTypes(get_i_of_coms_sel) = 3 Then


                ' Type 3 decides which role goes in the third field. A row with role 690599177 is
                ' preferred, then one with role 690599221.
                For should_not_diff_loop = 0 To 3000
                    If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599177) Then


                        crnt_name_str = i.amo(690599177)
                        Exit For


                    End If
                Next


                ' Comparing a String to Nothing with = is also true for String.Empty, so this
                ' holds while neither lookup has matched.
                If crnt_name_str = Nothing Then

                    For should_not_diff_loop = 0 To 3000
                        If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599221) Then


                            crnt_name_str = i.amo(690599221)
                            Exit For


                        End If
                    Next

                End If

                ' With neither role present, the third field falls back to role 690599177, so the
                ' layout list gets Items(2) in that case.
                If crnt_name_str = Nothing Then

                    crnt_name_str = i.amo(690599177)


                End If


                ' Role 690599221 selects layout item 1 and role 690599177 item 2. Items(2)
                ' requires the layout list to hold at least three items.
                If crnt_name_str = i.amo(690599221) Then

                    ComboBox_BandLayout.SelectedItem = ComboBox_BandLayout.Items(1)


                ElseIf crnt_name_str = i.amo(690599177) Then

                    ComboBox_BandLayout.SelectedItem = ComboBox_BandLayout.Items(2)


                End If


                Label_Field1.Content = i.amo(690599238)
                Label_Field1.Visibility = Visibility.Visible
                TextBox_Field1.Visibility = Visibility.Visible
                UpDown_Field1.Visibility = Visibility.Visible
                TextBox_Field1.Text = String.Empty

                Label_Field2.Content = i.amo(690599175)
                Label_Field2.Visibility = Visibility.Visible
                TextBox_Field2.Visibility = Visibility.Visible
                TextBox_Field2.Text = String.Empty
                UpDown_Field2.Visibility = Visibility.Visible


                ' The third field's label names the role chosen above, and its lookup below uses
                ' the same role, so label and value refer to one role.
                If crnt_name_str = i.amo(690599221) Then

                    Label_Field3.Content = i.amo(690599221)
                    Label_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Text = String.Empty
                    UpDown_Field3.Visibility = Visibility.Visible


                ElseIf crnt_name_str = i.amo(690599177) Then

                    Label_Field3.Content = i.amo(690599177)
                    Label_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Text = String.Empty
                    UpDown_Field3.Visibility = Visibility.Visible


                End If


                For should_not_diff_loop = 0 To 3000
                    If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599238) Then TextBox_Field1.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                Next
                For should_not_diff_loop = 0 To 3000
                    If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599175) Then TextBox_Field2.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                Next


                ' crnt_name_str holds one of the two roles here, so exactly one of these lookups
                ' runs.
                If crnt_name_str = i.amo(690599221) Then

                    For should_not_diff_loop = 0 To 3000
                        If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599221) Then TextBox_Field3.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                    Next


                ElseIf crnt_name_str = i.amo(690599177) Then

                    For should_not_diff_loop = 0 To 3000
                        If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599177) Then TextBox_Field3.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                    Next

                End If


                ' Type 3 uses only three fields, so the fourth is hidden and cleared.
                Label_Field4.Content = String.Empty
                Label_Field4.Visibility = Visibility.Hidden
                TextBox_Field4.Visibility = Visibility.Hidden
                TextBox_Field4.Text = String.Empty
                UpDown_Field4.Visibility = Visibility.Hidden


                ' DisplayLayout gets a different key for types 3, 2 and the rest, while types 4
                ' and 5 do not call it.
                DisplayLayout(i.amo(690597669))


                'Select item
                For q_q = 0 To ComboBox_BandKind.Items.Count - 1
                    If CallByName(ComboBox_BandKind.Items(q_q), i.amo(690597641), CallType.Get) = Globals.BandKinds(get_i_of_coms_sel) Then

                        ComboBox_BandKind.SelectedItem = CallByName(ComboBox_BandKind.Items(q_q), i.amo(690597641), CallType.Get)

                        Exit For
                    End If
                Next q_q


            ElseIf Globals.BandTypes(get_i_of_coms_sel) = 2 Then


                ' Type 2 acts only for this one kind. For other kinds the fields and layout are
                ' not changed here, and the kind is still selected at the end.
                If Globals.BandKinds(get_i_of_coms_sel) = i.amo(690599455) Then


                    'Band index
                    ComboBox_BandLayout.Text = CStr(ComboBox_BandLayout.Items(3))


                    'Band frequency field
                    Label_Field1.Content = i.amo(690599203)
                    Label_Field1.Visibility = Visibility.Visible
                    TextBox_Field1.Visibility = Visibility.Visible
                    UpDown_Field1.Visibility = Visibility.Visible
                    TextBox_Field1.Text = String.Empty

                    'Band VFO field 
                    Label_Field2.Content = i.amo(690599203)
                    Label_Field2.Visibility = Visibility.Visible
                    TextBox_Field2.Visibility = Visibility.Visible
                    TextBox_Field2.Text = String.Empty
                    UpDown_Field2.Visibility = Visibility.Visible


                    'Band frequency, VFO
                    For should_not_diff_loop = 0 To 3000
                        ' Both fields share one role. The first matching row goes to Field1 and
                        ' the next one to Field2, then the scan stops. This relies on Field1 being
                        ' cleared above, and a band with only one such row leaves Field2 empty.
                        If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599203) Then

                            If TextBox_Field1.Text = String.Empty Then
                                TextBox_Field1.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop)
                            ElseIf TextBox_Field1.Text <> String.Empty Then
                                TextBox_Field2.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop)
                                Exit For
                            End If

                        End If
                    Next


                    'Rx field
                    Label_Field3.Content = String.Empty
                    Label_Field3.Visibility = Visibility.Hidden
                    TextBox_Field3.Visibility = Visibility.Hidden
                    TextBox_Field3.Text = String.Empty
                    UpDown_Field3.Visibility = Visibility.Hidden


                    'Tx field
                    Label_Field4.Content = String.Empty
                    Label_Field4.Visibility = Visibility.Hidden
                    TextBox_Field4.Visibility = Visibility.Hidden
                    TextBox_Field4.Text = String.Empty
                    UpDown_Field4.Visibility = Visibility.Hidden


                    DisplayLayout(i.amo(690597714))


                    'Select item
                    For q_q1 = 0 To ComboBox_BandKind.Items.Count - 1
                        If CallByName(ComboBox_BandKind.Items(q_q1), i.amo(690597641), CallType.Get) = Globals.BandKinds(get_i_of_coms_sel) Then

                            ComboBox_BandKind.SelectedItem = CallByName(ComboBox_BandKind.Items(q_q1), i.amo(690597641), CallType.Get)

                            Exit For
                        End If
                    Next q_q1


                End If


            ElseIf Globals.BandTypes(get_i_of_coms_sel) = 5 Then


                ' Type 5 has two kind groups. Kinds in neither group leave the fields and layout
                ' unchanged here.
                If Globals.BandKinds(get_i_of_coms_sel) = i.amo(690599461) Or Globals.BandKinds(get_i_of_coms_sel) = i.amo(690599553) Then

                    ComboBox_BandLayout.SelectedIndex = 5

                    'Band frequency field
                    Label_Field1.Content = i.amo(690597639)
                    Label_Field1.Visibility = Visibility.Visible
                    TextBox_Field1.Visibility = Visibility.Visible
                    UpDown_Field1.Visibility = Visibility.Visible
                    TextBox_Field1.Text = String.Empty

                    'Band VFO field 
                    Label_Field2.Content = i.amo(690597639)
                    Label_Field2.Visibility = Visibility.Visible
                    TextBox_Field2.Visibility = Visibility.Visible
                    TextBox_Field2.Text = String.Empty
                    UpDown_Field2.Visibility = Visibility.Visible

                    'Rx field
                    Label_Field3.Content = i.amo(690597639)
                    Label_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Text = String.Empty
                    UpDown_Field3.Visibility = Visibility.Visible

                    'Tx field
                    Label_Field4.Content = i.amo(690597639)
                    Label_Field4.Visibility = Visibility.Visible
                    TextBox_Field4.Visibility = Visibility.Visible
                    TextBox_Field4.Text = String.Empty
                    UpDown_Field4.Visibility = Visibility.Visible


                    'Guard vfo field
                    Label_Field5.Content = i.amo(690597639)
                    Label_Field5.Visibility = Visibility.Visible
                    TextBox_Field5.Visibility = Visibility.Visible
                    TextBox_Field5.Text = String.Empty
                    UpDown_Field5.Visibility = Visibility.Visible


                    ' Rows with role 690599238 fill Field1 to Field5 in table order, one row per
                    ' field. An empty box marks the next free field, which is why all five are
                    ' cleared above. The scan stops once Field5 is filled, and with fewer rows the
                    ' later fields stay empty.
                    For should_not_diff_loop = 0 To 3000
                        If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599238) Then

                            If TextBox_Field1.Text = String.Empty Then TextBox_Field1.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Continue For
                            If TextBox_Field2.Text = String.Empty Then TextBox_Field2.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Continue For
                            If TextBox_Field3.Text = String.Empty Then TextBox_Field3.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Continue For
                            If TextBox_Field4.Text = String.Empty Then TextBox_Field4.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Continue For
                            If TextBox_Field5.Text = String.Empty Then
                                TextBox_Field5.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop)
                                Exit For
                            End If

                        End If
                    Next


                ElseIf Globals.BandKinds(get_i_of_coms_sel) = i.amo(690599636) Or Globals.BandKinds(get_i_of_coms_sel) = i.amo(690599617) Or Globals.BandKinds(get_i_of_coms_sel) = i.amo(690599613) Or Globals.BandKinds(get_i_of_coms_sel) = i.amo(690599593) Then


                    ' This group does not set labels or visibility. Field5 is looked up first with
                    ' role 690599415, and whether it got a value picks the layout: item 7 when it
                    ' did, item 6 when not.
                    TextBox_Field5.Text = String.Empty
                    For should_not_diff_loop = 0 To 3000
                        If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599415) Then TextBox_Field5.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                    Next


                    If TextBox_Field5.Text <> String.Empty Then


                        'Tx band
                        ComboBox_BandLayout.SelectedItem = ComboBox_BandLayout.Items(7)


                        'Rx band frequency
                        For should_not_diff_loop = 0 To 3000
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599238) Then TextBox_Field1.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                        'Rx band vfo
                        For should_not_diff_loop = 0 To 3000
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599175) Then TextBox_Field2.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                        'Rx band tx
                        For should_not_diff_loop = 0 To 3000
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599177) Then TextBox_Field3.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                        'Tx band frequency
                        For should_not_diff_loop = 0 To 3000
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599221) Then TextBox_Field4.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                        'Tx band vfo
                        For should_not_diff_loop = 0 To 3000
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599415) Then TextBox_Field5.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                    Else


                        ComboBox_BandLayout.SelectedItem = ComboBox_BandLayout.Items(6)


                        'Rx band frequency
                        For should_not_diff_loop = 0 To 3000
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599238) Then TextBox_Field1.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                        'Rx band vfo
                        For should_not_diff_loop = 0 To 3000
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599175) Then TextBox_Field2.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                        'Rx band tx
                        For should_not_diff_loop = 0 To 3000
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599177) Then TextBox_Field3.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                        'Tx band frequency
                        For should_not_diff_loop = 0 To 3000
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599221) Then TextBox_Field4.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                        'Tx band vfo
                        For should_not_diff_loop = 0 To 3000
                            ' Without a 690599415 row, Field5 takes the first 690599175 row whose
                            ' text differs from Field2, which is the second distinct VFO value. If
                            ' every such row equals Field2, this loop does not set Field5.
                            If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599175) And TextBox_Field2.Text <> Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) Then TextBox_Field5.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                        Next


                    End If


                End If


            Else


                'Select item
                ComboBox_BandLayout.SelectedItem = ComboBox_BandLayout.Items(4)


                'Band frequency field
                Label_Field1.Content = i.amo(690599198)
                ' Types other than 2 to 5 show two fields, with role 690599198 in the first and
                ' 690599238 in the second. The third and fourth are hidden and cleared.
                Label_Field1.Visibility = Visibility.Visible
                TextBox_Field1.Visibility = Visibility.Visible
                UpDown_Field1.Visibility = Visibility.Visible
                TextBox_Field1.Text = String.Empty

                'Band VFO field
                Label_Field2.Content = i.amo(690599238)
                Label_Field2.Visibility = Visibility.Visible
                TextBox_Field2.Visibility = Visibility.Visible
                TextBox_Field2.Text = String.Empty
                UpDown_Field2.Visibility = Visibility.Visible


                'Edit fields
                For should_not_diff_loop = 0 To 3000
                    If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599198) Then TextBox_Field1.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                Next
                For should_not_diff_loop = 0 To 3000
                    If Globals.FreqBandNames(should_not_diff_loop) = Globals.BandNames(get_i_of_coms_sel) And Globals.FreqRoles(should_not_diff_loop) = i.amo(690599238) Then TextBox_Field2.Text = Globals.FreqPart1(should_not_diff_loop) + i.amo(690599759) + Globals.FreqPart2(should_not_diff_loop) : Exit For
                Next

                Label_Field3.Content = String.Empty
                Label_Field3.Visibility = Visibility.Hidden
                TextBox_Field3.Visibility = Visibility.Hidden
                TextBox_Field3.Text = String.Empty
                UpDown_Field3.Visibility = Visibility.Hidden


                Label_Field4.Content = String.Empty
                Label_Field4.Visibility = Visibility.Hidden
                TextBox_Field4.Visibility = Visibility.Hidden
                TextBox_Field4.Text = String.Empty
                UpDown_Field4.Visibility = Visibility.Hidden


                DisplayLayout(i.amo(690597698))


                'Select item
                Dim q_q10 As Integer
                For q_q10 = 0 To ComboBox_BandKind.Items.Count - 1
                    If CallByName(ComboBox_BandKind.Items(q_q10), i.amo(690597641), CallType.Get) = Globals.BandKinds(get_i_of_coms_sel) Then

                        ComboBox_BandKind.SelectedItem = CallByName(ComboBox_BandKind.Items(q_q10), i.amo(690597641), CallType.Get)

                        Exit For
                    End If
                Next q_q10


            End If


            ' These values are written after the branch for every type. The Field3 and Field4
            ' up-downs are set here whether or not the branch shows those fields.
            CType(UpDown_Field5, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField5Value(get_i_of_coms_sel))
            CType(UpDown_Value8, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue8(get_i_of_coms_sel))
            CType(UpDown_Value9, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue9(get_i_of_coms_sel))
            CType(UpDown_Value10, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue10(get_i_of_coms_sel))
            CType(UpDown_Value11, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue11(get_i_of_coms_sel))
            CType(UpDown_Value12, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue12(get_i_of_coms_sel))
            CType(UpDown_Value13, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue13(get_i_of_coms_sel))
            CType(UpDown_Value14, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue14(get_i_of_coms_sel))
            CType(UpDown_Value15, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue15(get_i_of_coms_sel))
            CType(UpDown_Value16, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue16(get_i_of_coms_sel))
            CType(UpDown_Field3, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField3Value(get_i_of_coms_sel))
            CType(UpDown_Field4, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField4Value(get_i_of_coms_sel))

            ' Must follow the writes above. An empty stored value is replaced by the
            ' i.amo(690599391) text.
            If CType(UpDown_Field3, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = String.Empty Then CType(UpDown_Field3, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = i.amo(690599391)
            If CType(UpDown_Field4, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = String.Empty Then CType(UpDown_Field4, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = i.amo(690599391)

            CheckBox_Option1.IsChecked = Globals.BandOption1(get_i_of_coms_sel)
            CheckBox_Option2.IsChecked = Globals.BandOption2(get_i_of_coms_sel)


            ' Called once all fields hold the band's values, and the list selections below are
            ' made after it.
            RefreshControls()

            'Select items in combobox
            For seq_i = 0 To ComboBox_Setting1.Items.Count - 1
                ' Setting1 and Setting3 are matched by item text. A stored value with no matching
                ' item leaves the current selection unchanged.
                If ComboBox_Setting1.Items.Item(seq_i).ToString() = Globals.BandSetting1(get_i_of_coms_sel) Then

                    ComboBox_Setting1.SelectedItem = ComboBox_Setting1.Items.Item(seq_i).ToString() : Exit For

                End If
            Next
            ' Setting2 maps four fixed values to indexes 0 to 3 by position, so reordering the
            ' list items changes which value each index means. Any other value leaves the
            ' selection unchanged.
            Select Case Globals.BandSetting2(get_i_of_coms_sel)
                Case (i.amo(690599751))
                    ComboBox_Setting2.SelectedIndex = 0
                Case (i.amo(690599717))
                    ComboBox_Setting2.SelectedIndex = 1
                Case (i.amo(690599911))
                    ComboBox_Setting2.SelectedIndex = 2
                Case (i.amo(690599839))
                    ComboBox_Setting2.SelectedIndex = 3
            End Select
            For seq_i = 0 To ComboBox_Setting3.Items.Count - 1
                If ComboBox_Setting3.Items.Item(seq_i).ToString() = Globals.BandSetting3(get_i_of_coms_sel) Then ComboBox_Setting3.SelectedIndex = seq_i : Exit For
            Next
            ' Final kind selection by item text for every type, including type 5 and the type 2
            ' kinds that select nothing above. When both this and an earlier match find an item,
            ' this one is applied last.
            For seq_i = 0 To ComboBox_BandKind.Items.Count - 1
                If ComboBox_BandKind.Items.Item(seq_i).ToString() = Globals.BandKinds(get_i_of_coms_sel) Then ComboBox_BandKind.SelectedIndex = seq_i : Exit For
            Next

            ' Stops at the first band slot with the selected name, so later slots with the same
            ' name are never shown.
            Exit For

        Next

    End Sub


End Class
End Namespace
