' Edits a fixed table of up to 101 elements, held in six parallel arrays indexed by slot, through
' a WPF list and a set of combo boxes. The list lElements shows each slot whose name is not empty.
' Selecting an entry copies that slot's values into the text box and combo boxes, and saving
' copies them back, either over the selected slot or into the first free one. Saving and adding
' rebuild the list through UAward_Elements_New, which also refreshes the count label and refills
' cboGenre. Combo choices are stored either as index plus one or as fixed strings, and the same
' mappings appear in three places that must stay in step.
Imports System.Globalization
Imports System.Threading

Namespace ValraRex
Partial Public NotInheritable Class UAward_Elements
    ''' <summary>
    ''' Number of entries in lElements, recomputed when the form loads and after each list rebuild,
    ''' and used only for the total label.
    ''' </summary>
    Dim vCount As Integer


    ''' <summary>
    ''' Runs on the Loaded event and again at the end of each list rebuild, so after a rebuild the
    ''' label shows the new item count.
    ''' </summary>
    Private Sub UAward_Elements_Loaded() Handles Me.Loaded
        ' Each handler here begins by forcing English culture on the current thread, so
        ' culture-sensitive formatting inside it does not vary with the machine's regional
        ' settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
        Dim vLoopCnt As Integer = 0
        Try
            vCount = 0
            vCount = lElements.Items.Count
            lblTotalArtists.Content = Awards_Const_TotalElements & vCount
        Catch ex As Exception
            MessageBox_Show(Awards_Const_Error & ex.Message & Awards_Const_ErrorDetail & ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Writes the form's current values into slot vLoopCnt, overwriting the name too, so saving
    ''' with a changed text box renames the slot. The mappings here must match the save loop in
    ''' bSave_Click and the reverse mapping in lElements_SelectionChanged.
    ''' </summary>
    Private Sub UAward_Elements_Clear(ByVal vLoopCnt As Integer)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")

        Try
            vElementName(vLoopCnt) = txtElementName.Text
            ' Stored one above the combo index, so index 0 is kept as 1 and index 1 as 2;
            ' lElements_SelectionChanged maps only 1 and 2 back.
            vType(vLoopCnt) = CboType.SelectedIndex + 1
            vElement(vLoopCnt) = cboGenre.Text
            ' An index outside 0 to 2, such as -1 when nothing is selected, matches no case and
            ' leaves the slot's previous gender in place.
            Select Case cboGender.SelectedIndex
                Case 0
                    vGender(vLoopCnt) = String_Empty
                Case 1
                    vGender(vLoopCnt) = String_Male
                Case 2
                    vGender(vLoopCnt) = String_Female
            End Select
            ' vGenre takes cboElementAorS's index plus one; values 1 to 3 are the ones read back
            ' on selection.
            vGenre(vLoopCnt) = cboElementAorS.SelectedIndex + 1

            ' Continent index 0 to 4 maps to a fixed string kept in vElementAorS; an unmatched
            ' index keeps the old value, as with gender.
            Select Case cboContinent.SelectedIndex
                Case 0
                    vElementAorS(vLoopCnt) = String_Empty
                Case 1
                    vElementAorS(vLoopCnt) = String_Instrument
                Case 2
                    vElementAorS(vLoopCnt) = String_Technique
                Case 3
                    vElementAorS(vLoopCnt) = String_Theory
                Case 4
                    vElementAorS(vLoopCnt) = String_Composition
            End Select
        Catch ex As Exception
            MessageBox_Show(Awards_Const_Error & ex.Message & Awards_Const_ErrorDetail & ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the list from the slots in slot order, skipping free ones, then refreshes the total
    ''' and refills cboGenre. Clearing cboGenre's items drops its selection until a later list
    ''' selection sets it again from a slot.
    ''' </summary>
    Private Sub UAward_Elements_New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
        Dim vLoopCnt As Integer = 0
        Try
            lElements.Items.Clear()
            For vLoopCnt = 0 To 100
                ' In Visual Basic a Nothing string compares equal to String.Empty, so slots
                ' cleared to Nothing by bDelete_Click are skipped as well.
                If Not vElementName(vLoopCnt) = String.Empty Then
                    lElements.Items.Add(vElementName(vLoopCnt))
                End If
            Next
            ' Called after the rebuild so the total label counts the new list; any "New Element"
            ' placeholder is gone, since Items.Clear removed it.
            UAward_Elements_Loaded()

            cboGenre.Items.Clear()
            ' String_Empty comes first, so the resets that set cboGenre.SelectedIndex to 0 select
            ' it.
            cboGenre.Items.Add(String_Empty)
            cboGenre.Items.Add(String_Piano)
            cboGenre.Items.Add(String_Guitar)
            cboGenre.Items.Add(String_Drumkit)
            cboGenre.Items.Add(String_String_Guitar)
            cboGenre.Items.Add(String_Flute)
            cboGenre.Items.Add(String_Clarinet)
            cboGenre.Items.Add(String_Oboe)
            cboGenre.Items.Add(String_Trumpet)
            cboGenre.Items.Add(String_French_Horn)
            cboGenre.Items.Add(String_Trombone)
            cboGenre.Items.Add(String_Tuba)
            cboGenre.Items.Add(String_Violin)
            cboGenre.Items.Add(String_Viola)
            cboGenre.Items.Add(String_Cello)
            cboGenre.Items.Add(String_Bass)
            cboGenre.Items.Add(String_Harp)
            cboGenre.Items.Add(String_Timpani)
        Catch ex As Exception
            MessageBox_Show(Awards_Const_Error & ex.Message & Awards_Const_ErrorDetail & ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' bAddNew.Click is also handled by cmdCreateElement_Click, so one click runs both the rebuild
    ''' here and the placeholder append there.
    ''' </summary>
    Private Sub bAddNew_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bAddNew.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
        Try
            UAward_Elements_New()
        Catch myex As Exception
            MessageBox_Show(Awards_Const_Error & myex.Message & Awards_Const_ErrorDetail & myex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Loads the first slot whose name equals the selected entry into the form and stops there, so
    ''' with duplicate names only the lower slot is ever shown.
    ''' </summary>
    Private Sub lElements_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles lElements.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
        Dim vLoopCnt As Integer = 0
        Dim vLoopCnt2 As Integer = 0
        Try
            For vLoopCnt = 0 To 100
                ' If SelectedItem is Nothing, CStr gives Nothing, which compares equal to a free
                ' slot's name, so the first free slot's values are loaded.
                If CStr(lElements.SelectedItem) = vElementName(vLoopCnt) Then
                    txtElementName.Text = vElementName(vLoopCnt)
                    Select Case vGender(vLoopCnt)
                        Case String_Empty
                            cboGender.SelectedIndex = 0
                        Case String_Male
                            cboGender.SelectedIndex = 1
                        Case String_Female
                            cboGender.SelectedIndex = 2
                    End Select
                    ' cboGenre is matched by text rather than index because the slot keeps the
                    ' item's text; a text not in the list leaves the current selection.
                    For vLoopCnt2 = 0 To (cboGenre.Items.Count - 1)
                        If cboGenre.Items(vLoopCnt2).ToString = vElement(vLoopCnt) Then
                            cboGenre.SelectedIndex = vLoopCnt2
                            Exit For
                        End If
                    Next
                    ' Reverses the plus-one storage: 1 and 2 give indices 0 and 1, and any other
                    ' value leaves CboType as it was.
                    If vType(vLoopCnt) = 1 Then
                        CboType.SelectedIndex = 0
                    ElseIf vType(vLoopCnt) = 2 Then
                        CboType.SelectedIndex = 1
                    End If

                    ' vGenre 1 to 3 gives cboElementAorS index 0 to 2.
                    If vGenre(vLoopCnt) = 2 Then
                        cboElementAorS.SelectedIndex = 1
                    ElseIf vGenre(vLoopCnt) = 3 Then
                        cboElementAorS.SelectedIndex = 2
                    ElseIf vGenre(vLoopCnt) = 1 Then
                        cboElementAorS.SelectedIndex = 0
                    End If

                    ' The same string-to-index table as in UAward_Elements_Clear, read backwards.
                    Select Case vElementAorS(vLoopCnt)
                        Case String_Instrument
                            cboContinent.SelectedIndex = 1
                        Case String_Technique
                            cboContinent.SelectedIndex = 2
                        Case String_Theory
                            cboContinent.SelectedIndex = 3
                        Case String_Composition
                            cboContinent.SelectedIndex = 4
                        Case String_Empty
                            cboContinent.SelectedIndex = 0
                    End Select
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox_Show(Awards_Const_Error & ex.Message & Awards_Const_ErrorDetail & ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Appends a "New Element" placeholder that exists only in the list until bSave_Click stores
    ''' it, resets the combos and selects it. Unless a slot was saved under that name, the selection
    ''' finds no slot, so the text box keeps its current text.
    ''' </summary>
    Private Sub cmdCreateElement_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bAddNew.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
        Try
            lElements.Items.Add("New Element")
            cboContinent.SelectedIndex = 0
            CboType.SelectedIndex = 0
            cboGender.SelectedIndex = 0
            cboGenre.SelectedIndex = 0
            cboElementAorS.SelectedIndex = 0
            lElements.SelectedItem = lElements.Items.Item(lElements.Items.Count - 1)
        Catch ex As Exception
            MessageBox_Show(Awards_Const_Error & ex.Message & Awards_Const_ErrorDetail & ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' A placeholder is only dropped from the list. A saved element also has its slot set to
    ''' Nothing in all six arrays, which frees the slot for the next save.
    ''' </summary>
    Private Sub bDelete_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bDelete.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
        Dim vLoopCnt As Integer = 0
        Try
            If CStr(lElements.SelectedItem) = "New Element" Then
                lElements.Items.Remove(lElements.Items.Item(lElements.SelectedIndex))
            Else
                For vLoopCnt = 0 To 100
                    If vElementName(vLoopCnt) = CStr(lElements.SelectedItem) Then
                        vElementName(vLoopCnt) = Nothing
                        vType(vLoopCnt) = Nothing
                        vElement(vLoopCnt) = Nothing
                        vGender(vLoopCnt) = Nothing
                        vGenre(vLoopCnt) = Nothing
                        vElementAorS(vLoopCnt) = Nothing

                        ' The form is reset after the removal, so it ends blank even if removing
                        ' the selected entry changes the selection and loads other values.
                        lElements.Items.Remove(lElements.Items.Item(lElements.SelectedIndex))
                        txtElementName.Text = String.Empty
                        cboContinent.SelectedIndex = 0
                        CboType.SelectedIndex = 0
                        cboGender.SelectedIndex = 0
                        cboGenre.SelectedIndex = 0
                        cboElementAorS.SelectedIndex = 0
                        cboGender.Focus()
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox_Show(Awards_Const_Error & ex.Message & Awards_Const_ErrorDetail & ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Updates the selected element's slot if its name is found, and otherwise stores the form as a
    ''' new element in the first free slot. CboType is not part of the completeness check.
    ''' </summary>
    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bSave.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
        Dim vLoopCnt As Integer = 0
        Dim allFilled As Boolean = False
        Dim vCheckElementName As String
        vCheckElementName = txtElementName.Text

        Try
            ' A Nothing SelectedItem in any of these counts as empty, so the message below is shown.
            If (Not txtElementName.Text = String.Empty And Not System.Convert.ToString(lElements.SelectedItem) = String.Empty And
                Not System.Convert.ToString(cboGender.SelectedItem) = String.Empty And Not System.Convert.ToString(cboGenre.SelectedItem) = String.Empty And
                Not System.Convert.ToString(cboElementAorS.SelectedItem) = String.Empty And Not System.Convert.ToString(cboContinent.SelectedItem) = String.Empty) Then
                allFilled = True
            End If
            If allFilled = True Then
                If Not txtElementName.Text = String.Empty Then
                    ' The selected element is updated in place, under the name in the box, and
                    ' the list is rebuilt with that entry selected.
                    For vLoopCnt = 0 To 100
                        ' allFilled guarantees the selected entry is not empty, so this cannot
                        ' match a free slot; a selected placeholder matches nothing and falls
                        ' through to the new-slot loop.
                        If vElementName(vLoopCnt) = CStr(lElements.SelectedItem) Then
                            UAward_Elements_Clear(vLoopCnt)
                            UAward_Elements_New()
                            lElements.SelectedItem = vCheckElementName
                            Exit Sub
                        End If
                    Next

                    ' A new name takes the first free slot. If all 101 slots are taken, nothing is
                    ' stored and a message is shown.
                    For vLoopCnt = 0 To 100
                        ' A name already used by another slot is not rejected: a duplicate fills a
                        ' second slot, and name lookups elsewhere stop at the lower one.
                        If vElementName(vLoopCnt) = String.Empty Then
                            vElementName(vLoopCnt) = vCheckElementName
                            ' This block repeats the mapping in UAward_Elements_Clear, and the two
                            ' must be changed together.
                            vType(vLoopCnt) = CboType.SelectedIndex + 1
                            Select Case cboGender.SelectedIndex
                                Case 0
                                    vGender(vLoopCnt) = String_Empty
                                Case 1
                                    vGender(vLoopCnt) = String_Male
                                Case 2
                                    vGender(vLoopCnt) = String_Female
                            End Select
                            vElement(vLoopCnt) = cboGenre.Text
                            vGenre(vLoopCnt) = cboElementAorS.SelectedIndex + 1

                            Select Case cboContinent.SelectedIndex
                                Case 0
                                    vElementAorS(vLoopCnt) = String_Empty
                                Case 1
                                    vElementAorS(vLoopCnt) = String_Instrument
                                Case 2
                                    vElementAorS(vLoopCnt) = String_Technique
                                Case 3
                                    vElementAorS(vLoopCnt) = String_Theory
                                Case 4
                                    vElementAorS(vLoopCnt) = String_Composition
                            End Select


                            Exit For
                        End If
                    Next
                    ' When no slot is free, the loop runs through 100 and leaves the counter at
                    ' 101, which is how a full table is detected.
                    If vLoopCnt > 100 Then
                        MsgBox("All element slots are in use. The element was not saved.")
                        Exit Sub
                    End If

                    lElements.Items(lElements.SelectedIndex) = txtElementName.Text
                    UAward_Elements_New()
                    ' After the rebuild this selects the entry of the element just saved.
                    lElements.SelectedItem = vCheckElementName

                End If
            Else
                ' Shown when any of the six checked fields is blank.
                MsgBox(Awards_Const_AddStartErrorElement)
            End If

        Catch ex As Exception
            MessageBox_Show(Awards_Const_Error & ex.Message & Awards_Const_ErrorDetail & ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' bAddNew2 only appends a placeholder; unlike bAddNew, it does not rebuild the list first.
    ''' </summary>
    Private Sub TotalElements_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bAddNew2.Click
        cmdCreateElement_Click(sender, e)
    End Sub


    ''' <summary>
    ''' bDelete2 deletes exactly as bDelete does.
    ''' </summary>
    Private Sub bDelete_Click_1(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bDelete2.Click
        bDelete_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Only sets these two shared values; nothing on this form changes here.
    ''' </summary>
    Private Sub bGoBack_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bGoBack.Click
        vTabButtons_Entry = TotalAwards_Const_ButtonAwards
        vOnlyOnce = True
    End Sub

End Class
End Namespace
