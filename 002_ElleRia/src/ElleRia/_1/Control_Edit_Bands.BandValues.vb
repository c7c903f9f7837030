' Loads the stored settings of one band into this editing control when the user picks a band name
' in ComboBox_Bands. The handler finds the first slot in the Globals band arrays whose name
' matches the selection and copies that slot's numeric values, options and settings into the
' up-down boxes, check boxes and combo boxes. It then reads the band's type code to choose a
' layout and relabel, show or hide up to five field rows. It fills each text field by scanning the
' parallel Globals frequency arrays for rows with the same band name and a given role.
' RefreshControls is called once before anything is loaded and again after all values are in
' place.
Imports System.Windows
Imports System.Windows.Controls

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Bands
    Inherits UserControl

    ''' <summary>
    ''' Every result comes from the shared Globals arrays, indexed by one band slot, plus the Freq*
    ''' arrays for frequency text. When no slot name equals the selection, only the first
    ''' RefreshControls call runs and the controls keep their earlier values. If several slots share
    ''' a name, the Exit For at the end of the loop means only the lowest-numbered one is loaded.
    ''' </summary>
    Private Sub ComboBox_Bands_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)

        ' Band slot being scanned; the loop covers slots 0 through 500, so the band arrays must
        ' hold at least 501 entries or indexing throws.
        Dim bandSlot As Integer = 0
        Dim itemIndex As Integer = 0
        ' Used only by the type 3 branch, where it records which role fills the third field row;
        ' it starts empty so that branch can tell when no role has been found yet.
        Dim thirdFieldRole As String = String.Empty

        ' Runs before any value is copied, so whatever RefreshControls sets here is then
        ' overwritten by the slot's own data below.
        RefreshControls()

        'Set selected indexes of combobox from arrays
        For bandSlot = 0 To 500
            ' Compares against the combo box's selected item as a string; slots whose names do not
            ' match are skipped without touching any control.
            If Globals.BandNames(bandSlot) <> CStr(ComboBox_Bands.SelectedItem) Then Continue For


            TextBox_BandName.Text = Globals.BandNames(bandSlot)
            ' Each up-down box is cast to the Xceed InputBase so its Text can be set directly from
            ' the stored value converted with CStr.
            CType(UpDown_Value1, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue1(bandSlot))
            CType(UpDown_Value2, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue2(bandSlot))
            CType(UpDown_Value3, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue3(bandSlot))
            CType(UpDown_Value4, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue4(bandSlot))
            CType(UpDown_Value5, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue5(bandSlot))
            CType(UpDown_Value6, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue6(bandSlot))
            CType(UpDown_Value7, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue7(bandSlot))
            CType(UpDown_Field1, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField1Value(bandSlot))
            CType(UpDown_Field2, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField2Value(bandSlot))

            ' Row index into the parallel Freq* arrays (band name, role, part 1, part 2); each
            ' lookup scans rows 0 through 3000.
            Dim freqRow As Integer
            Dim kindIndex As Integer, kindIndex2 As Integer

            'Condition for separation
            If Globals.BandTypes(bandSlot) = 4 Then


                ' Type 4 always uses layout index 0 and shows all four field rows, each labelled
                ' with the role that fills it.
                ComboBox_BandLayout.SelectedIndex = 0


                Label_Field1.Content = i.amo(690599238)
                Label_Field1.Visibility = Visibility.Visible
                TextBox_Field1.Visibility = Visibility.Visible
                UpDown_Field1.Visibility = Visibility.Visible
                ' Each text box is cleared before its lookup, so a band with no matching frequency
                ' row shows an empty field instead of the last band's text.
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

                ' Each of these four scans stops at the first row that has this band's name and
                ' the given role, and shows its two parts joined by the i.amo(690599759)
                ' separator. For example, if rows 12 and 40 both match, only row 12 is shown.
                For freqRow = 0 To 3000
                    If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599238) Then TextBox_Field1.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                Next
                For freqRow = 0 To 3000
                    If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599175) Then TextBox_Field2.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                Next
                For freqRow = 0 To 3000
                    If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599177) Then TextBox_Field3.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                Next
                For freqRow = 0 To 3000
                    If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599221) Then TextBox_Field4.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                Next


                'Select item
                For kindIndex = 0 To ComboBox_BandKind.Items.Count - 1
                    ' Selects the kind by comparing each item's ToString with the stored kind;
                    ' when nothing matches, the selection stays as it was.
                    If ComboBox_BandKind.Items.Item(kindIndex).ToString() = Globals.BandKinds(bandSlot) Then

                        ComboBox_BandKind.SelectedIndex = kindIndex
                        Exit For
                    End If
                Next kindIndex


            ElseIf Globals.BandTypes(bandSlot) = 3 Then


                ' Type 3 shows only three rows, and the third row can take one of two roles. A row
                ' with role 690599177 for this band is looked for first.
                For freqRow = 0 To 3000
                    If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599177) Then


                        thirdFieldRole = i.amo(690599177)
                        Exit For


                    End If
                Next


                ' A VB String compared with = Nothing is True when the string is empty, so this
                ' runs only when the first scan found nothing.
                If thirdFieldRole = Nothing Then

                    For freqRow = 0 To 3000
                        If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599221) Then


                            thirdFieldRole = i.amo(690599221)
                            Exit For


                        End If
                    Next

                End If

                ' If neither role has a row for this band, the third row falls back to role
                ' 690599177, so thirdFieldRole is never empty after this point.
                If thirdFieldRole = Nothing Then

                    thirdFieldRole = i.amo(690599177)


                End If


                ' The layout follows the chosen role: role 690599221 selects layout item 1, and
                ' role 690599177 selects item 2.
                If thirdFieldRole = i.amo(690599221) Then

                    ComboBox_BandLayout.SelectedItem = ComboBox_BandLayout.Items(1)


                ElseIf thirdFieldRole = i.amo(690599177) Then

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


                ' The third row's label is set to the same role used later to fill it, so the
                ' label and the value always match.
                If thirdFieldRole = i.amo(690599221) Then

                    Label_Field3.Content = i.amo(690599221)
                    Label_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Text = String.Empty
                    UpDown_Field3.Visibility = Visibility.Visible


                ElseIf thirdFieldRole = i.amo(690599177) Then

                    Label_Field3.Content = i.amo(690599177)
                    Label_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Visibility = Visibility.Visible
                    TextBox_Field3.Text = String.Empty
                    UpDown_Field3.Visibility = Visibility.Visible


                End If


                For freqRow = 0 To 3000
                    If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599238) Then TextBox_Field1.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                Next
                For freqRow = 0 To 3000
                    If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599175) Then TextBox_Field2.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                Next


                ' thirdFieldRole holds one of the two roles here, so exactly one of these lookups
                ' runs.
                If thirdFieldRole = i.amo(690599221) Then

                    For freqRow = 0 To 3000
                        If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599221) Then TextBox_Field3.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                    Next


                ElseIf thirdFieldRole = i.amo(690599177) Then

                    For freqRow = 0 To 3000
                        If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599177) Then TextBox_Field3.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                    Next

                End If


                ' The fourth row is hidden and cleared because type 3 uses only three rows.
                Label_Field4.Content = String.Empty
                Label_Field4.Visibility = Visibility.Hidden
                TextBox_Field4.Visibility = Visibility.Hidden
                TextBox_Field4.Text = String.Empty
                UpDown_Field4.Visibility = Visibility.Hidden


                ' DisplayLayout receives a layout key for this branch; types 2 and the Else branch
                ' pass different keys, while types 4 and 5 do not call it here.
                DisplayLayout(i.amo(690597669))


                'Select item
                For kindIndex = 0 To ComboBox_BandKind.Items.Count - 1
                    ' Here the kind is matched by reading a named property of each item through
                    ' CallByName, not ToString, and the selected item is set to that property
                    ' value.
                    If CallByName(ComboBox_BandKind.Items(kindIndex), i.amo(690597641), CallType.Get) = Globals.BandKinds(bandSlot) Then

                        ComboBox_BandKind.SelectedItem = CallByName(ComboBox_BandKind.Items(kindIndex), i.amo(690597641), CallType.Get)

                        Exit For
                    End If
                Next kindIndex


            ElseIf Globals.BandTypes(bandSlot) = 2 Then


                ' Type 2 is laid out only when the stored kind equals i.amo(690599455); any other
                ' type 2 kind leaves the fields as RefreshControls set them.
                If Globals.BandKinds(bandSlot) = i.amo(690599455) Then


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
                    For freqRow = 0 To 3000
                        If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599203) Then

                            If TextBox_Field1.Text = String.Empty Then
                                TextBox_Field1.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow)
                            ElseIf TextBox_Field1.Text <> String.Empty Then
                                TextBox_Field2.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow)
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
                    For kindIndex2 = 0 To ComboBox_BandKind.Items.Count - 1
                        If CallByName(ComboBox_BandKind.Items(kindIndex2), i.amo(690597641), CallType.Get) = Globals.BandKinds(bandSlot) Then

                            ComboBox_BandKind.SelectedItem = CallByName(ComboBox_BandKind.Items(kindIndex2), i.amo(690597641), CallType.Get)

                            Exit For
                        End If
                    Next kindIndex2


                End If


            ElseIf Globals.BandTypes(bandSlot) = 5 Then


                ' Type 5 has two sub-layouts chosen by kind; a type 5 band of any other kind gets
                ' neither, and its field rows keep whatever RefreshControls left.
                If Globals.BandKinds(bandSlot) = i.amo(690599461) Or Globals.BandKinds(bandSlot) = i.amo(690599553) Then

                    ' These two kinds use layout index 5 and show five rows, all labelled alike,
                    ' filled in order from rows with one shared role.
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


                    ' Each matching row fills the first still-empty field, and Continue For moves
                    ' on to the next row. The scan stops once field 5 is filled, so at most five
                    ' rows are used; with three matches, fields 4 and 5 stay empty.
                    For freqRow = 0 To 3000
                        If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599238) Then

                            If TextBox_Field1.Text = String.Empty Then TextBox_Field1.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Continue For
                            If TextBox_Field2.Text = String.Empty Then TextBox_Field2.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Continue For
                            If TextBox_Field3.Text = String.Empty Then TextBox_Field3.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Continue For
                            If TextBox_Field4.Text = String.Empty Then TextBox_Field4.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Continue For
                            If TextBox_Field5.Text = String.Empty Then
                                TextBox_Field5.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow)
                                Exit For
                            End If

                        End If
                    Next


                ElseIf Globals.BandKinds(bandSlot) = i.amo(690599636) Or Globals.BandKinds(bandSlot) = i.amo(690599617) Or Globals.BandKinds(bandSlot) = i.amo(690599613) Or Globals.BandKinds(bandSlot) = i.amo(690599593) Then


                    ' Field 5 is cleared first and then used as a probe: it stays empty only when
                    ' no row with role 690599415 exists for this band.
                    TextBox_Field5.Text = String.Empty
                    For freqRow = 0 To 3000
                        If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599415) Then TextBox_Field5.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                    Next


                    ' A non-empty field 5 selects layout item 7, and each of the five fields takes
                    ' the first row of its own role, so field 5 is filled again from the same row
                    ' the probe found.
                    If TextBox_Field5.Text <> String.Empty Then


                        'Tx band
                        ComboBox_BandLayout.SelectedItem = ComboBox_BandLayout.Items(7)


                        'Rx band frequency
                        For freqRow = 0 To 3000
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599238) Then TextBox_Field1.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                        'Rx band vfo
                        For freqRow = 0 To 3000
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599175) Then TextBox_Field2.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                        'Rx band tx
                        For freqRow = 0 To 3000
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599177) Then TextBox_Field3.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                        'Tx band frequency
                        For freqRow = 0 To 3000
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599221) Then TextBox_Field4.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                        'Tx band vfo
                        For freqRow = 0 To 3000
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599415) Then TextBox_Field5.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                    Else


                        ' Without a role 690599415 row, layout item 6 is used and field 5 gets a
                        ' second row of field 2's role instead.
                        ComboBox_BandLayout.SelectedItem = ComboBox_BandLayout.Items(6)


                        'Rx band frequency
                        For freqRow = 0 To 3000
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599238) Then TextBox_Field1.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                        'Rx band vfo
                        For freqRow = 0 To 3000
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599175) Then TextBox_Field2.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                        'Rx band tx
                        For freqRow = 0 To 3000
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599177) Then TextBox_Field3.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                        'Tx band frequency
                        For freqRow = 0 To 3000
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599221) Then TextBox_Field4.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                        'Tx band vfo
                        For freqRow = 0 To 3000
                            ' Takes the first row of field 2's role whose joined text differs from
                            ' field 2, in effect the second distinct value. If every matching row
                            ' gives the same text, field 5 stays empty.
                            If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599175) And TextBox_Field2.Text <> Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) Then TextBox_Field5.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                        Next


                    End If


                End If


            Else


                'Select item
                ComboBox_BandLayout.SelectedItem = ComboBox_BandLayout.Items(4)


                'Band frequency field
                Label_Field1.Content = i.amo(690599198)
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
                For freqRow = 0 To 3000
                    If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599198) Then TextBox_Field1.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                Next
                For freqRow = 0 To 3000
                    If Globals.FreqBandNames(freqRow) = Globals.BandNames(bandSlot) And Globals.FreqRoles(freqRow) = i.amo(690599238) Then TextBox_Field2.Text = Globals.FreqPart1(freqRow) + i.amo(690599759) + Globals.FreqPart2(freqRow) : Exit For
                Next

                ' Rows 3 and 4 are hidden and cleared because this layout uses only two rows.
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
                Dim kindIndex3 As Integer
                For kindIndex3 = 0 To ComboBox_BandKind.Items.Count - 1
                    If CallByName(ComboBox_BandKind.Items(kindIndex3), i.amo(690597641), CallType.Get) = Globals.BandKinds(bandSlot) Then

                        ComboBox_BandKind.SelectedItem = CallByName(ComboBox_BandKind.Items(kindIndex3), i.amo(690597641), CallType.Get)

                        Exit For
                    End If
                Next kindIndex3


            End If


            ' These values are copied after the layout branches on every path, so they do not
            ' depend on the type code.
            CType(UpDown_Field5, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField5Value(bandSlot))
            CType(UpDown_Value8, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue8(bandSlot))
            CType(UpDown_Value9, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue9(bandSlot))
            CType(UpDown_Value10, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue10(bandSlot))
            CType(UpDown_Value11, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue11(bandSlot))
            CType(UpDown_Value12, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue12(bandSlot))
            CType(UpDown_Value13, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue13(bandSlot))
            CType(UpDown_Value14, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue14(bandSlot))
            CType(UpDown_Value15, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue15(bandSlot))
            CType(UpDown_Value16, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandValue16(bandSlot))
            CType(UpDown_Field3, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField3Value(bandSlot))
            CType(UpDown_Field4, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = CStr(Globals.BandField4Value(bandSlot))

            ' If the stored field 3 or field 4 value converts to an empty string, the box is given
            ' the i.amo(690599391) text so it never shows empty.
            If CType(UpDown_Field3, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = String.Empty Then CType(UpDown_Field3, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = i.amo(690599391)
            If CType(UpDown_Field4, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = String.Empty Then CType(UpDown_Field4, Xceed.Wpf.Toolkit.Primitives.InputBase).Text = i.amo(690599391)

            CheckBox_Option1.IsChecked = Globals.BandOption1(bandSlot)
            CheckBox_Option2.IsChecked = Globals.BandOption2(bandSlot)


            ' The second RefreshControls call runs with the slot's values and layout already in
            ' place, before the setting combo boxes are selected.
            RefreshControls()

            'Select items in combobox
            For itemIndex = 0 To ComboBox_Setting1.Items.Count - 1
                If ComboBox_Setting1.Items.Item(itemIndex).ToString() = Globals.BandSetting1(bandSlot) Then

                    ComboBox_Setting1.SelectedItem = ComboBox_Setting1.Items.Item(itemIndex).ToString() : Exit For

                End If
            Next
            ' Setting 2 maps four stored values to indexes 0 through 3; any other value leaves the
            ' current selection unchanged.
            Select Case Globals.BandSetting2(bandSlot)
                Case (i.amo(690599751))
                    ComboBox_Setting2.SelectedIndex = 0
                Case (i.amo(690599717))
                    ComboBox_Setting2.SelectedIndex = 1
                Case (i.amo(690599911))
                    ComboBox_Setting2.SelectedIndex = 2
                Case (i.amo(690599839))
                    ComboBox_Setting2.SelectedIndex = 3
            End Select
            For itemIndex = 0 To ComboBox_Setting3.Items.Count - 1
                If ComboBox_Setting3.Items.Item(itemIndex).ToString() = Globals.BandSetting3(bandSlot) Then ComboBox_Setting3.SelectedIndex = itemIndex : Exit For
            Next
            ' The kind is selected once more by ToString after RefreshControls, for every type
            ' code, including type 5 paths that do not select it earlier.
            For itemIndex = 0 To ComboBox_BandKind.Items.Count - 1
                If ComboBox_BandKind.Items.Item(itemIndex).ToString() = Globals.BandKinds(bandSlot) Then ComboBox_BandKind.SelectedIndex = itemIndex : Exit For
            Next

            ' Stops after the first slot whose name matches, so later slots with the same name are
            ' never loaded.
            Exit For

        Next

    End Sub


End Class
End Namespace
