' Edits the bands kept in the shared Town arrays: band slots use indexes 0 to 500, and characters
' use indexes 0 to 3000. A character is linked to the UI only by the full name built as first
' name, Town.tt.Stat.Text140 and last name. That string fills cboAvailableMembers, is copied into
' the five cboBandMember boxes, and is matched again when a band is deleted. Loading the control
' fills the available list with characters of the chosen type who are not in a band. Each add
' button moves one of those names into a member box. Deleting a band clears its band slot and
' frees the characters named in the member boxes.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports Microsoft.Win32


Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Bands
    Inherits UserControl

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses in this class, such as btnRemoveBand.Click,
    ''' attach to these controls' events.
    ''' </summary>
    Friend WithEvents BandGrid As Grid
    Friend WithEvents lstBands As ListBox
    Friend WithEvents btnAddBand As Button
    Friend WithEvents btnRemoveBand As Button
    Friend WithEvents BandCanvas As Canvas
    Friend WithEvents udBands As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents cboBands As ComboBox
    Friend WithEvents cboAvailableMembers As ComboBox
    ''' <summary>
    ''' cboBand_Dimensions, cboBand_Description and cboBand_Icon are IntegerUpDown controls despite
    ''' the prefix, and the code below writes to their Text directly.
    ''' </summary>
    Friend WithEvents cboBand_Dimensions As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents cboBand_Description As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents cboBand_Icon As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents Band1_Leader As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents Band2_Leader As Xceed.Wpf.Toolkit.IntegerUpDown

    ''' <summary>
    ''' Deletes the band whose name is selected in cboBands and resets the editor. Only the first
    ''' band slot whose BandName matches is cleared, because the loop exits after that slot.
    ''' </summary>
    Private Sub btnRemoveBand_Click(sender As Object, e As RoutedEventArgs) Handles btnRemoveBand.Click
        Dim i As Integer = 0
        Try
            ' An entry equal to Town.tt.Stat.Text7 is only removed from the combo list, and no
            ' Town band data is touched.
            If CStr(cboBands.SelectedItem) = (Town.tt.Stat.Text7) Then
                cboBands.Items.Remove(cboBands.Items(cboBands.SelectedIndex))
                Exit Sub
            End If
            For i = 0 To 500
                If Town.BandName(i) = CStr(cboBands.SelectedItem) Then
                    ' Each parallel band array is cleared at the same index i, so no field of the
                    ' deleted band is left at that slot. BandCanBeRecruited is set to False
                    ' explicitly rather than Nothing.
                    Town.BandName(i) = Nothing
                    Town.BandDescription(i) = Nothing
                    Town.BandIcon(i) = Nothing
                    Town.Band_X_Dimension(i) = Nothing
                    Town.Band_Y_Dimension(i) = Nothing
                    Town.Band1_Leader(i) = Nothing
                    Town.Band1_Soldiers(i) = Nothing
                    Town.Band2_Leader(i) = Nothing
                    Town.Band2_Soldiers(i) = Nothing
                    Town.Band3_Leader(i) = Nothing
                    Town.Band3_Soldiers(i) = Nothing
                    Town.Band4_Leader(i) = Nothing
                    Town.BandTag(i) = Nothing
                    Town.bnd_Loot_Books(i) = Nothing

                    Town.bnd_Loot_Groceries(i) = Nothing
                    Town.bnd_Loot_Munitions(i) = Nothing
                    Town.bnd_Loot_Fuel(i) = Nothing
                    Town.bnd_ATV(i) = Nothing
                    Town.bnd_Pickup(i) = Nothing
                    Town.BandCanAttackTown(i) = Nothing
                    Town.BandCanAttackFOB(i) = Nothing
                    Town.bnd_Loot_Extra1(i) = Nothing
                    Town.bnd_Loot_Extra2(i) = Nothing
                    Town.BandCanBeRecruited(i) = False
                    Town.BandRecruitmentDescription(i) = Nothing

                    ' The selected entry is removed by its position, before the selection is moved
                    ' to index 0.
                    cboBands.Items.Remove(cboBands.Items(cboBands.SelectedIndex))

                    cboBands.Text = String.Empty
                    cboBands.SelectedIndex = 0

                    ' Called directly with a string rather than as an event, so the
                    ' selection-change logic runs for the reset state.
                    cboBand_SelectionChanged(Town.tt.Stat.Text140)
                    cboAvailableMembers.SelectedIndex = 0
                    cboBand_Dimensions.Text = Town.tt.Stat.Text13
                    cboBand_Description.Text = Town.tt.Stat.Text13
                    cboBand_Icon.Text = Town.tt.Stat.Text13
                    Band1_Leader.Text = Town.tt.Stat.Text13
                    Band2_Leader.Text = Town.tt.Stat.Text13
                    ' udBands.Text and cboBand_Dimensions.Text are set here and again below, and
                    ' the later value, Text140, is what remains.
                    udBands.Text = Town.tt.Stat.Text13
                    Band3_Leader.Text = Town.tt.Stat.Text13
                    Band4_Leader.Text = Town.tt.Stat.Text13
                    cboBand_X_Dimension.Text = Town.tt.Stat.Text13
                    cboCanAttackTown.SelectedIndex = 0
                    cboBand_Y_Dimension.Text = Town.tt.Stat.Text13
                    Band1_Soldiers.Text = Town.tt.Stat.Text13
                    Band2_Soldiers.Text = Town.tt.Stat.Text13
                    Band3_Soldiers.Text = Town.tt.Stat.Text13
                    BandDescriptionBox.Text = Town.tt.Stat.Text34
                    BandRecruitmentdescriptionbox.Text = Town.tt.Stat.Text34
                    udBands.Text = Town.tt.Stat.Text140
                    cboBand_Dimensions.Text = Town.tt.Stat.Text140
                    udBand_Value1.Text = ""
                    udBand_Value2.Text = ""
                    Clear_Band_Loot()
                    cboCanAttackFOB.SelectedItem = String.Empty
                    ' The member boxes are still filled at this point, and they are only cleared
                    ' after these loops. Clearing them first would leave nothing for the loops to
                    ' match. Each loop frees only the first character whose full name equals the
                    ' box text.
                    For m = 0 To 3000
                        If Town.Char_FirstName(m) & Town.tt.Stat.Text140 & Town.Char_LastName(m) = cboBandMember1.Text Then
                            ' Freeing a character resets every band field to its empty value: not
                            ' in a band, no band name, position, loot, slot or role, and not a
                            ' leader.
                            Town.Char_In_Band_ID(m) = False
                            Town.Char_Band_Name(m) = String.Empty
                            Town.Char_Band_X(m) = 0
                            Town.Char_Band_Y(m) = 0
                            Town.Char_Band_Loot3(m) = 0
                            Town.Char_Band_Loot1(m) = 0
                            Town.Char_Band_Loot5(m) = 0
                            Town.Char_Band_Loot4(m) = 0
                            Town.Char_Band_Loot2(m) = 0
                            Town.Char_Band_Slot(m) = 0
                            Town.Char_Band_Role(m) = String.Empty
                            Town.Char_Is_Band_Leader(m) = False
                            Exit For
                        End If
                    Next
                    For p = 0 To 3000
                        If Town.Char_FirstName(p) & Town.tt.Stat.Text140 & Town.Char_LastName(p) = cboBandMember2.Text Then
                            Town.Char_In_Band_ID(p) = False
                            Town.Char_Band_Name(p) = String.Empty
                            Town.Char_Band_X(p) = 0
                            Town.Char_Band_Y(p) = 0
                            Town.Char_Band_Loot3(p) = 0
                            Town.Char_Band_Loot1(p) = 0
                            Town.Char_Band_Loot5(p) = 0
                            Town.Char_Band_Loot4(p) = 0
                            Town.Char_Band_Loot2(p) = 0
                            Town.Char_Band_Slot(p) = 0
                            Town.Char_Band_Role(p) = String.Empty
                            Town.Char_Is_Band_Leader(p) = False
                            Exit For
                        End If
                    Next

                    ' Members 3 and 4 are freed only when Sheet_Type at the band's own index i is
                    ' 3 or more. Members 1, 2 and 5 are freed regardless of Sheet_Type.
                    If Town.Sheet_Type(i) >= 3 Then
                        For o = 0 To 3000
                            If Town.Char_FirstName(o) & Town.tt.Stat.Text140 & Town.Char_LastName(o) = cboBandMember3.Text Then
                                Town.Char_In_Band_ID(o) = False
                                Town.Char_Band_Name(o) = String.Empty
                                Town.Char_Band_X(o) = 0
                                Town.Char_Band_Y(o) = 0
                                Town.Char_Band_Loot3(o) = 0
                                Town.Char_Band_Loot1(o) = 0
                                Town.Char_Band_Loot5(o) = 0
                                Town.Char_Band_Loot4(o) = 0
                                Town.Char_Band_Loot2(o) = 0
                                Town.Char_Band_Slot(o) = 0
                                Town.Char_Band_Role(o) = String.Empty
                                Town.Char_Is_Band_Leader(o) = False
                                Exit For
                            End If
                        Next
                    End If
                    If Town.Sheet_Type(i) >= 3 Then
                        For n = 0 To 3000
                            If Town.Char_FirstName(n) & Town.tt.Stat.Text140 & Town.Char_LastName(n) = cboBandMember4.Text Then
                                Town.Char_In_Band_ID(n) = False
                                Town.Char_Band_Name(n) = String.Empty
                                Town.Char_Band_X(n) = 0
                                Town.Char_Band_Y(n) = 0
                                Town.Char_Band_Loot3(n) = 0
                                Town.Char_Band_Loot1(n) = 0
                                Town.Char_Band_Loot5(n) = 0
                                Town.Char_Band_Loot4(n) = 0
                                Town.Char_Band_Loot2(n) = 0
                                Town.Char_Band_Slot(n) = 0
                                Town.Char_Band_Role(n) = String.Empty
                                Town.Char_Is_Band_Leader(n) = False
                                Exit For
                            End If
                        Next

                    End If

                    For q = 0 To 3000
                        If Town.Char_FirstName(q) & Town.tt.Stat.Text140 & Town.Char_LastName(q) = cboBandMember5.Text Then
                            Town.Char_In_Band_ID(q) = False
                            Town.Char_Band_Name(q) = String.Empty
                            Town.Char_Band_X(q) = 0
                            Town.Char_Band_Y(q) = 0
                            Town.Char_Band_Loot3(q) = 0
                            Town.Char_Band_Loot1(q) = 0
                            Town.Char_Band_Loot5(q) = 0
                            Town.Char_Band_Loot4(q) = 0
                            Town.Char_Band_Loot2(q) = 0
                            Town.Char_Band_Slot(q) = 0
                            Town.Char_Band_Role(q) = String.Empty
                            Town.Char_Is_Band_Leader(q) = False
                            Exit For
                        End If
                    Next

                    ' The member boxes are cleared only after all the member loops above have read
                    ' them.
                    cboBandMember1.Text = Nothing
                    cboBandMember2.Text = Nothing
                    cboBandMember3.Text = Nothing
                    cboBandMember4.Text = Nothing
                    cboBandMember5.Text = Nothing
                    cboBandMember4_Section.SelectedIndex = 0
                    cboBands.Focus()
                    ' Stops after the first matching band, so a later slot with the same name
                    ' keeps its data.
                    Exit For
                End If

            Next
        Catch ex As Exception
            ' Any exception is logged with its message and full ToString. Changes already made to
            ' Town arrays or controls before the failure are kept.
            Log_Error(Town.tt.Stat.Text318 & ex.Message & Town.tt.Stat.Text140 & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' The called method reads neither sender nor e, so passing the control and Nothing is enough
    ''' to fill the available list when the control loads.
    ''' </summary>
    Private Sub Control_Edit_Bands_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        cboBandMember1_SelectionChanged_1(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds cboAvailableMembers from scratch. It lists every character with a non-empty first
    ''' name, whose AI type equals the type chosen in cboBand_Setup_CharType, and who is not already
    ''' in a band.
    ''' </summary>
    Private Sub cboBandMember1_SelectionChanged_1(sender As Object, e As SelectionChangedEventArgs)
        Dim i As Integer = 0, myType As String = String.Empty
        Try

            cboAvailableMembers.Items.Clear()
            ' Indexes 0 to 6 map to fixed Town.tt.Stat strings. Any other index, such as -1 when
            ' nothing is selected, leaves myType empty, so only characters whose AI type equals
            ' the empty string can pass the check below. For example, index 2 selects Text435.
            Select Case cboBand_Setup_CharType.SelectedIndex
                Case 0

                    myType = Town.tt.Stat.Text437
                Case 1

                    myType = Town.tt.Stat.Text436
                Case 2

                    myType = Town.tt.Stat.Text435
                Case 3

                    myType = Town.tt.Stat.Text434
                Case 4

                    myType = Town.tt.Stat.Text433
                Case 5

                    myType = Town.tt.Stat.Text432
                Case 6

                    myType = Town.tt.Stat.Text440

            End Select
            For i = 0 To 3000
                ' And is not short-circuiting, so both comparisons are evaluated for every index.
                ' Char_In_Band_ID is treated as a Boolean flag here.
                If Town.Char_FirstName(i) <> String.Empty And Town.Char_AI_Type(i) = myType Then
                    If Town.Char_In_Band_ID(i) = False Then
                        cboAvailableMembers.Items.Add(Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i))
                    End If
                End If

            Next

        Catch ex As Exception
            Log_Error(Town.tt.Stat.Text318 & ex.Message & Town.tt.Stat.Text140 & ex.ToString)
        Finally
            i = 0
            myType = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Places the selected available character into member slot 1, but only if its AI type equals
    ''' the role shown in lblBand1_Role. The handler writes only the combo text and the available
    ''' list, and it does not set the character's band fields in Town.
    ''' </summary>
    Private Sub btnBand1_Add_Click_1(sender As Object, e As RoutedEventArgs)
        Dim i As Integer = 0
        Try

            For i = 0 To 3000
                If Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i) = CStr(cboAvailableMembers.SelectedItem) Then
                    ' Appending "" turns a Nothing AI type into an empty string before comparing
                    ' it with the label content.
                    If Town.Char_AI_Type(i) & "" = CStr(lblBand1_Role.Content) Then
                        cboBandMember1.Text = Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i)
                        cboAvailableMembers.Items.Remove(cboAvailableMembers.Items(cboAvailableMembers.SelectedIndex))
                        Exit For
                    Else
                        ' A type mismatch shows a message, and the loop keeps scanning. If several
                        ' characters share the full name, the message can appear more than once,
                        ' and a later one with the right type can still be placed.
                        MsgBox(Town.tt.Stat.Text190)

                    End If
                End If
            Next
        Catch ex As Exception
            Log_Error(Town.tt.Stat.Text318 & ex.Message & Town.tt.Stat.Text140 & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the slot 1 handler, checked against lblBand2_Role and writing to
    ''' cboBandMember2.
    ''' </summary>
    Private Sub btnBand2_Add_Click_1(sender As Object, e As RoutedEventArgs)
        Dim i As Integer = 0
        Try
            For i = 0 To 3000
                If Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i) = CStr(cboAvailableMembers.SelectedItem) Then
                    If Town.Char_AI_Type(i) & "" = CStr(lblBand2_Role.Content) Then
                        cboBandMember2.Text = Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i)
                        cboAvailableMembers.Items.Remove(cboAvailableMembers.Items(cboAvailableMembers.SelectedIndex))
                        Exit For
                    Else
                        MsgBox(Town.tt.Stat.Text190)

                    End If
                End If
            Next
        Catch ex As Exception
            Log_Error(Town.tt.Stat.Text318 & ex.Message & Town.tt.Stat.Text140 & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Runs only after the control has loaded. It refilters cboAvailableMembers to the characters
    ''' whose upper-cased full name equals the upper-cased text typed in the box, so the match
    ''' ignores case.
    ''' </summary>
    Private Sub cboBand_Dimensions_SelectionChanged_1(sender As Object, e As RoutedEventArgs)
        Dim i As Integer = 0
        Try
            If Me.IsLoaded Then
                cboAvailableMembers.Items.Clear()
                For i = 0 To 3000
                    ' Unlike the load-time filter, this check does not skip characters already in
                    ' a band. It also compares against SelectedItem.ToString instead of the mapped
                    ' Text43x strings. With no type selected, SelectedItem is Nothing and ToString
                    ' throws, and the Catch block logs that.
                    If UCase(Town.Char_FirstName(i)) & Town.tt.Stat.Text140 & UCase(Town.Char_LastName(i)) = UCase(cboAvailableMembers.Text) And Town.Char_AI_Type(i) = cboBand_Setup_CharType.SelectedItem.ToString Then
                        cboAvailableMembers.Items.Add(Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i))
                    End If
                Next
            End If

        Catch ex As Exception
            Log_Error(Town.tt.Stat.Text318 & ex.Message & Town.tt.Stat.Text140 & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the slot 1 handler, checked against lblBand3_Role and writing to
    ''' cboBandMember3.
    ''' </summary>
    Private Sub btnBand3_Add_Click_1(sender As Object, e As RoutedEventArgs)
        Dim i As Integer = 0
        Try
            For i = 0 To 3000
                If Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i) = CStr(cboAvailableMembers.SelectedItem) Then
                    If Town.Char_AI_Type(i) & "" = CStr(lblBand3_Role.Content) Then
                        cboBandMember3.Text = Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i)
                        cboAvailableMembers.Items.Remove(cboAvailableMembers.Items(cboAvailableMembers.SelectedIndex))
                        Exit For
                    Else
                        MsgBox(Town.tt.Stat.Text190)

                    End If
                End If
            Next
        Catch ex As Exception
            Log_Error(Town.tt.Stat.Text318 & ex.Message & Town.tt.Stat.Text140 & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the slot 1 handler, checked against lblBand4_Role and writing to
    ''' cboBandMember4.
    ''' </summary>
    Private Sub btnBand4_Add_Click_1(sender As Object, e As RoutedEventArgs)
        Dim i As Integer = 0
        Try
            For i = 0 To 3000
                If Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i) = CStr(cboAvailableMembers.SelectedItem) Then
                    If Town.Char_AI_Type(i) & "" = CStr(lblBand4_Role.Content) Then
                        cboBandMember4.Text = Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i)
                        cboAvailableMembers.Items.Remove(cboAvailableMembers.Items(cboAvailableMembers.SelectedIndex))
                        Exit For
                    Else
                        MsgBox(Town.tt.Stat.Text190)

                    End If
                End If
            Next
        Catch ex As Exception
            Log_Error(Town.tt.Stat.Text318 & ex.Message & Town.tt.Stat.Text140 & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the slot 1 handler, checked against lblBand5_Role and writing to
    ''' cboBandMember5.
    ''' </summary>
    Private Sub btnBand5_Add_Click_1(sender As Object, e As RoutedEventArgs)
        Dim i As Integer = 0
        Try
            For i = 0 To 3000
                ' Slot 5 uses the same role check as the other slots. The delete handler frees
                ' members 1 to 5.
                If Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i) = CStr(cboAvailableMembers.SelectedItem) Then
                    If Town.Char_AI_Type(i) & "" = CStr(lblBand5_Role.Content) Then
                        cboBandMember5.Text = Town.Char_FirstName(i) & Town.tt.Stat.Text140 & Town.Char_LastName(i)
                        cboAvailableMembers.Items.Remove(cboAvailableMembers.Items(cboAvailableMembers.SelectedIndex))
                        Exit For
                    Else
                        MsgBox(Town.tt.Stat.Text190)

                    End If
                End If
            Next
        Catch ex As Exception
            Log_Error(Town.tt.Stat.Text318 & ex.Message & Town.tt.Stat.Text140 & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Empties only the slot 2 box. The character's Town band fields are not changed, and its name
    ''' is not put back into cboAvailableMembers.
    ''' </summary>
    Private Sub btnRemoveBandMember2_Click(sender As Object, e As RoutedEventArgs)
        cboBandMember2.Text = String.Empty
    End Sub

End Class
End Namespace
