' Edits award records kept in parallel arrays indexed by slot, through a list of award names,
' several field boxes and ten genre combo boxes. Loading rebuilds the list from the names in slots
' 0 to 20, and gives every genre box a blank entry plus each non-empty name from the genre table,
' slots 0 to 100. Picking a list entry copies the slot with that name into the controls and turns
' each stored genre slot number back into a box selection, with 999 meaning no genre. Save checks
' the fields and the genre rules, then rewrites the slot that already holds the typed name or
' fills the first empty slot, and rebuilds the list. The select, delete and save paths find a slot
' by its name alone, so the name is the key that ties the list to the arrays.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Threading
Imports System.Globalization

Namespace ValraRex
Partial Public Class uAwards
    ''' <summary>
    ''' Holds the number of entries in the award list as CountAwards last counted it; the code here
    ''' writes it there and shows it in the count label.
    ''' </summary>
    Dim MaxAwards As Integer

    ''' <summary>
    ''' Counts what the list shows, not the filled slots, so it must run after the list is rebuilt;
    ''' ClearTextBoxes calls it as its last step. An entry added by the Add buttons is therefore
    ''' never counted, and the next rebuild drops it unless it was saved.
    ''' </summary>
    Private Sub CountAwards()
        ' Every handler and helper here pins the thread culture to en-US first, so the date text
        ' made by CType(Now, String) and CStr of a stored date parses back through CType(...,
        ' DateTime), and the rating text through CInt, in one fixed format whatever the machine's
        ' regional settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        'Loaded - Awards
        '-------------------------------------------------------------------------------------------------'
        Dim x As Integer = 0
        Try
            MaxAwards = 0
            ' After a rebuild this equals the number of slots among 0 to 20 with a non-empty name;
            ' for example, three named slots give the label text Awards: 3.
            MaxAwards = lawards.Items.Count
            lblTotalArtists.Content = "Awards: " & CType(MaxAwards, String)
        Catch ex As Exception
            ' Errors are shown, not rethrown, so a failure leaves the label as it was and the
            ' caller carries on with its next step.
            ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Gives all ten element boxes the same items: a blank entry at index 0, then each non-empty
    ''' genre name in slot order.
    ''' </summary>
    Private Sub FillComboBoxes()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        'FILL AWARD ELEMENTS
        '-------------------------------------------------------------------------------------------------'
        Dim x As Integer = 0
        Try
            ' Each box is cleared first, so a refill on save or a second Loaded does not repeat the
            ' entries. The blank first entry lets a box show no element. It also means combo index 0
            ' never matches a genre slot.
            cboElements1.Items.Clear()
            cboElements2.Items.Clear()
            cboElements3.Items.Clear()
            cboElements4.Items.Clear()
            cboElements5.Items.Clear()
            cboElements6.Items.Clear()
            cboElements7.Items.Clear()
            cboElements8.Items.Clear()
            cboElements9.Items.Clear()
            cboElements10.Items.Clear()
            cboElements1.Items.Add(String.Empty)
            cboElements2.Items.Add(String.Empty)
            cboElements3.Items.Add(String.Empty)
            cboElements4.Items.Add(String.Empty)
            cboElements5.Items.Add(String.Empty)
            cboElements6.Items.Add(String.Empty)
            cboElements7.Items.Add(String.Empty)
            cboElements8.Items.Add(String.Empty)
            cboElements9.Items.Add(String.Empty)
            cboElements10.Items.Add(String.Empty)

            x = 0
            ' Slots 0 to 100 are read, so the genre table must hold at least 101 entries. Empty
            ' slots are skipped, so a box index is not a genre slot: with slots 0 and 2 filled and
            ' slot 1 empty, the items are blank, slot 0, slot 2, so slot 0 sits at index 1 and
            ' slot 2 at index 2. This is why selections are matched back to slots by text.
            For x = 0 To 100
                ' VB string comparison treats Nothing as equal to an empty string, so unset genre
                ' slots are skipped here as well.
                If arraySongGenres(x) <> String.Empty Then
                    cboElements1.Items.Add(arraySongGenres(x))
                    cboElements2.Items.Add(arraySongGenres(x))
                    cboElements3.Items.Add(arraySongGenres(x))
                    cboElements4.Items.Add(arraySongGenres(x))
                    cboElements5.Items.Add(arraySongGenres(x))
                    cboElements6.Items.Add(arraySongGenres(x))
                    cboElements7.Items.Add(arraySongGenres(x))
                    cboElements8.Items.Add(arraySongGenres(x))
                    cboElements9.Items.Add(arraySongGenres(x))
                    cboElements10.Items.Add(arraySongGenres(x))
                End If
            Next

        Catch ex As Exception
            ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Writes the controls into the existing award slot ID. bSave_Click calls it when the typed
    ''' name already occupies a slot among 0 to 20, so the name is rewritten unchanged, and the list
    ''' is not rebuilt afterwards.
    ''' </summary>
    Private Sub FillAwardControls(ByVal ID As Integer)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        'FILL AWARD DATA FROM CONTROLS----------------------------------------------------------------------------------------------
        Dim x As Integer = 0
        Try
            ' Fields are written one at a time in this order, so if the date or rating conversion
            ' throws, the name, and also the date when only the rating fails, are already stored
            ' when the Catch reports the error.
            arrayAwardnames(ID) = txtAwardname.Text
            arrayAwardDate(ID) = CType(dArtistdate.Text, DateTime)
            ' The continent comes from the box text here, while the new-slot path in bSave_Click
            ' maps SelectedIndex 0 to 3 to fixed names; lawards_SelectionChanged restores a
            ' selection only for those four names.
            arrayAwardContinent(ID) = cboContinent.Text
            ' CInt throws on text that is not a number and rounds a decimal one to an Integer with
            ' banker's rounding, so 2.5 is stored as 2.
            arrayAwardOpponentID(ID) = CInt(iRating.Text)
            arrayAwardLive(ID) = CType(chkLive.IsChecked, Boolean)
            arrayAwardImage(ID) = txtImage.Text

            'GENRES
            For x = 0 To 100
                ' Each box is resolved to the first genre slot whose name equals its selected
                ' text, and that slot number goes into the matching column, 0 to 9, of the award's
                ' row; a box showing the name held in slot 7 stores 7.
                If CStr(cboElements1.SelectedItem) = arraySongGenres(x) Then
                    ' A box with no selection reads as an empty string, like the blank first
                    ' entry, so it does not stop the update of the later boxes.
                    arrayAwardARGenres(ID, 0) = x
                    Exit For
                ElseIf x = 100 Then
                    ' 999 is written only once slot 100 is passed without a match. An empty
                    ' selection matches the first empty genre slot if the table has one, so that
                    ' slot's number is stored instead, and on reload it maps back to the blank
                    ' entry, whose text is also empty.
                    arrayAwardARGenres(ID, 0) = 999
                End If
            Next

            ' Boxes 2 to 10 repeat the same search, box N writing column N-1.
            For x = 0 To 100
                If CStr(cboElements2.SelectedItem) = arraySongGenres(x) Then
                    arrayAwardARGenres(ID, 1) = x
                    Exit For
                ElseIf x = 100 Then
                    arrayAwardARGenres(ID, 1) = 999
                End If
            Next

            For x = 0 To 100
                If CStr(cboElements3.SelectedItem) = arraySongGenres(x) Then
                    arrayAwardARGenres(ID, 2) = x
                    Exit For
                ElseIf x = 100 Then
                    arrayAwardARGenres(ID, 2) = 999
                End If
            Next

            For x = 0 To 100
                If CStr(cboElements4.SelectedItem) = arraySongGenres(x) Then
                    arrayAwardARGenres(ID, 3) = x
                    Exit For
                ElseIf x = 100 Then
                    arrayAwardARGenres(ID, 3) = 999
                End If
            Next

            For x = 0 To 100
                If CStr(cboElements5.SelectedItem) = arraySongGenres(x) Then
                    arrayAwardARGenres(ID, 4) = x
                    Exit For
                ElseIf x = 100 Then
                    arrayAwardARGenres(ID, 4) = 999
                End If
            Next

            For x = 0 To 100
                If CStr(cboElements6.SelectedItem) = arraySongGenres(x) Then
                    arrayAwardARGenres(ID, 5) = x
                    Exit For
                ElseIf x = 100 Then
                    arrayAwardARGenres(ID, 5) = 999
                End If
            Next

            For x = 0 To 100
                If CStr(cboElements7.SelectedItem) = arraySongGenres(x) Then
                    arrayAwardARGenres(ID, 6) = x
                    Exit For
                ElseIf x = 100 Then
                    arrayAwardARGenres(ID, 6) = 999
                End If
            Next

            For x = 0 To 100
                If CStr(cboElements8.SelectedItem) = arraySongGenres(x) Then
                    arrayAwardARGenres(ID, 7) = x
                    Exit For
                ElseIf x = 100 Then
                    arrayAwardARGenres(ID, 7) = 999
                End If
            Next

            For x = 0 To 100
                If CStr(cboElements9.SelectedItem) = arraySongGenres(x) Then
                    arrayAwardARGenres(ID, 8) = x
                    Exit For
                ElseIf x = 100 Then
                    arrayAwardARGenres(ID, 8) = 999
                End If
            Next

            For x = 0 To 100
                If CStr(cboElements10.SelectedItem) = arraySongGenres(x) Then
                    arrayAwardARGenres(ID, 9) = x
                    Exit For
                ElseIf x = 100 Then
                    arrayAwardARGenres(ID, 9) = 999
                End If
            Next
        Catch ex As Exception
            ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the award list from the name array and recounts it, so the list order follows slot
    ''' order rather than the order in which awards were added.
    ''' </summary>
    Private Sub ClearTextBoxes()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        'CLEAR ARTISTS----------------------------------------------------------------------------------------------------------------
        Dim x As Integer = 0
        Try

            ' Clearing also drops any unsaved New Award entries, since they exist only in the list
            ' and not in the arrays.
            lawards.Items.Clear()
            'FILL ARTISTS-------------------------------------------------------------------------------------------
            For x = 0 To 20
                ' Only slots 0 to 20 are listed, so at most 21 awards appear; a slot emptied by
                ' Delete holds Nothing, which compares equal to an empty string and is skipped.
                If arrayAwardnames(x) <> String.Empty Then
                    lawards.Items.Add(arrayAwardnames(x))
                End If
            Next

            ' The count is taken after the refill, so it equals the number of named slots among 0
            ' to 20.
            CountAwards()

        Catch ex As Exception
            ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Both the list and the box items are rebuilt from the arrays on each load, so the view starts
    ''' from the arrays' current contents rather than from what the controls held before.
    ''' </summary>
    Private Sub uAwards_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            ' The two rebuilds read separate arrays, names for the list and genres for the boxes,
            ' and neither uses the other's result.
            ClearTextBoxes()
            FillComboBoxes()
        Catch ex As Exception
            ' Both helpers catch their own errors, so this Catch sees only what escapes them.
            ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Starts an unsaved award: the list gains a New Award entry and the fields get defaults, and
    ''' nothing reaches the arrays until Save.
    ''' </summary>
    Private Sub bAddNew_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bAddNew.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Try
            Try
                ' This text is what bDelete_Click tests to remove an unsaved entry without
                ' touching the arrays.
                lawards.Items.Add("New Award")
                txtAwardname.Text = String.Empty
                ' With the culture pinned above, Now becomes en-US date and time text, which Save
                ' later parses back with CType(..., DateTime).
                dArtistdate.Text = CType(Now, String)
                ' Index 0 is the entry Save maps to North America, so the continent check passes
                ' without further input.
                cboContinent.SelectedIndex = 0
                chkLive.IsChecked = True
                ' A rating of 1 passes Save's test that CInt(iRating.Text) is above 0, so only the
                ' name still has to be typed before Save accepts the entry.
                iRating.Text = "1"
                txtImage.Text = String.Empty
                cboElements1.Text = String.Empty
                cboElements2.Text = String.Empty
                cboElements3.Text = String.Empty
                cboElements4.Text = String.Empty
                cboElements5.Text = String.Empty
                cboElements6.Text = String.Empty
                cboElements7.Text = String.Empty
                cboElements8.Text = String.Empty
                cboElements9.Text = String.Empty
                cboElements10.Text = String.Empty

                ' Selecting the new entry raises lawards_SelectionChanged; unless a slot among 0
                ' to 20 was saved under the name New Award, no slot matches and the defaults above
                ' stay in the controls.
                lawards.SelectedItem = lawards.Items.Item(lawards.Items.Count - 1)

            Catch ex As Exception
                ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
            Finally

            End Try

        Finally
        End Try


    End Sub

    ''' <summary>
    ''' Removes the selected award: an unsaved entry only leaves the list, while a saved award also
    ''' has its slot emptied so that Save can reuse it.
    ''' </summary>
    Private Sub bDelete_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bDelete.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim x As Integer = 0
        Try
            Try
                ' The unsaved entry is recognised by its text alone, so this branch needs no array
                ' lookup and ends the handler at once.
                If CType(lawards.SelectedItem, String) = "New Award" Then
                    lawards.Items.Remove(lawards.Items.Item(lawards.SelectedIndex))
                    Exit Sub
                End If

                ' The slot is found by the name the list shows; only the first slot with that name
                ' is emptied, and Save never stores a second slot under a name already held in
                ' slots 0 to 20.
                For x = 0 To 100
                    If arrayAwardnames(x) = CStr(lawards.SelectedItem) Then
                        ' Nothing resets each field to its type's default. The name becomes
                        ' Nothing, which the list rebuild and Save's search for a free slot treat
                        ' as empty, so the next new award reuses this slot and Save then rewrites
                        ' its genre columns 0 to 9.
                        arrayAwardnames(x) = Nothing
                        arrayAwardDate(x) = Nothing
                        arrayAwardContinent(x) = Nothing
                        arrayAwardOpponentID(x) = Nothing
                        arrayAwardLive(x) = Nothing
                        arrayAwardImage(x) = Nothing
                        arrayAwardARGenres(x, 0) = Nothing
                        arrayAwardARGenres(x, 1) = Nothing
                        arrayAwardARGenres(x, 2) = Nothing
                        arrayAwardARGenres(x, 3) = Nothing
                        arrayAwardARGenres(x, 4) = Nothing
                        arrayAwardARGenres(x, 5) = Nothing
                        arrayAwardARGenres(x, 6) = Nothing
                        arrayAwardARGenres(x, 7) = Nothing
                        arrayAwardARGenres(x, 8) = Nothing
                        arrayAwardARGenres(x, 9) = Nothing
                        arrayAwardARGenres(x, 10) = Nothing
                        arrayAwardARGenres(x, 11) = Nothing
                        arrayAwardARGenres(x, 12) = Nothing
                        arrayAwardARGenres(x, 13) = Nothing
                        arrayAwardARGenres(x, 14) = Nothing
                        arrayAwardARGenres(x, 15) = Nothing
                        arrayAwardARGenres(x, 16) = Nothing
                        arrayAwardARGenres(x, 17) = Nothing
                        arrayAwardARGenres(x, 18) = Nothing
                        arrayAwardARGenres(x, 19) = Nothing

                        ' The count label is updated only by ClearTextBoxes, which this path does
                        ' not call, so it keeps its old value until the next rebuild.
                        lawards.Items.Remove(lawards.Items.Item(lawards.SelectedIndex))

                        ' Name, continent, rating, live flag and image are reset here; the date
                        ' and the element boxes keep their values.
                        txtAwardname.Text = String.Empty
                        cboContinent.SelectedItem = Nothing
                        iRating.Text = Nothing
                        chkLive.IsChecked = False
                        txtImage.Text = String.Empty
                        txtImage.Focus()
                        Exit Sub
                    End If
                Next

            Catch ex As Exception
                ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
            Finally

            End Try

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Copies the slot whose name equals the selected list text into the controls; a text with no
    ''' matching slot among 0 to 20, such as the New Award entry, changes nothing.
    ''' </summary>
    Private Sub lawards_SelectionChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lawards.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim x As Integer = 0
        Dim y As Integer = 0
        Try
            Try
                ' Only slots 0 to 20 are searched, the same range the list is built from.
                For x = 0 To 20
                    ' With no selection CStr gives Nothing, which VB compares equal to an empty
                    ' name, so in that case the first unused slot among 0 to 20, if any, is the
                    ' one matched.
                    If arrayAwardnames(x) = CStr(lawards.SelectedItem) Then
                        txtAwardname.Text = CType(arrayAwardnames(x), String)
                        ' Only these four names restore a selection; any other stored text,
                        ' including Nothing in a new or emptied slot, leaves the continent box as
                        ' it was.
                        Select Case CType(arrayAwardContinent(x), String)
                            Case "North America"
                                cboContinent.SelectedIndex = 0
                            Case "South America"
                                cboContinent.SelectedIndex = 1
                            Case "Europe"
                                cboContinent.SelectedIndex = 2
                            Case "Asia"
                                cboContinent.SelectedIndex = 3
                            Case Else
                        End Select


                        ' CStr formats the stored date with the en-US culture set above, matching
                        ' the text that Save and FillAwardControls parse back.
                        dArtistdate.Text = CStr(arrayAwardDate(x))
                        chkLive.IsChecked = CType(arrayAwardLive(x), Boolean)
                        iRating.Text = CStr(arrayAwardOpponentID(x))
                        txtImage.Text = CType(arrayAwardImage(x), String)


                        ' 999 marks a box with no genre and leaves that box's current selection
                        ' untouched. Any other value is a genre slot: its name is looked up and
                        ' the item with the same text is selected, since box indexes differ from
                        ' slot numbers. With slot 0 filled and slot 1 empty, a stored 2 selects
                        ' box index 2.
                        If arrayAwardARGenres(x, 0) <> 999 Then
                            For y = 0 To cboElements1.Items.Count - 1
                                If cboElements1.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 0)) Then
                                    cboElements1.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        ' Boxes 2 to 10 repeat the same steps with columns 1 to 9.
                        If arrayAwardARGenres(x, 1) <> 999 Then
                            For y = 0 To cboElements2.Items.Count - 1
                                If cboElements2.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 1)) Then
                                    cboElements2.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        If arrayAwardARGenres(x, 2) <> 999 Then
                            For y = 0 To cboElements3.Items.Count - 1
                                If cboElements3.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 2)) Then
                                    cboElements3.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        If arrayAwardARGenres(x, 3) <> 999 Then
                            For y = 0 To cboElements4.Items.Count - 1
                                If cboElements4.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 3)) Then
                                    cboElements4.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        If arrayAwardARGenres(x, 4) <> 999 Then
                            For y = 0 To cboElements5.Items.Count - 1
                                If cboElements5.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 4)) Then
                                    cboElements5.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        If arrayAwardARGenres(x, 5) <> 999 Then
                            For y = 0 To cboElements6.Items.Count - 1
                                If cboElements6.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 5)) Then
                                    cboElements6.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        If arrayAwardARGenres(x, 6) <> 999 Then
                            For y = 0 To cboElements7.Items.Count - 1
                                If cboElements7.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 6)) Then
                                    cboElements7.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        If arrayAwardARGenres(x, 7) <> 999 Then
                            For y = 0 To cboElements8.Items.Count - 1
                                If cboElements8.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 7)) Then
                                    cboElements8.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        If arrayAwardARGenres(x, 8) <> 999 Then
                            For y = 0 To cboElements9.Items.Count - 1
                                If cboElements9.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 8)) Then
                                    cboElements9.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        If arrayAwardARGenres(x, 9) <> 999 Then
                            For y = 0 To cboElements10.Items.Count - 1
                                If cboElements10.Items.Item(y).ToString = arraySongGenres(arrayAwardARGenres(x, 9)) Then
                                    cboElements10.SelectedIndex = y
                                    Exit For
                                End If
                            Next
                        End If

                        ' Stops at the first slot carrying the selected name.
                        Exit For

                    End If
                Next

            Catch ex As Exception
                ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
            Finally

            End Try

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form, then either updates the slot that already carries the typed name or
    ''' stores the form in the first empty slot among 0 to 20, and finally rebuilds the list and the
    ''' boxes.
    ''' </summary>
    Private Sub bSave_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bSave.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim z As Integer = 0
        Dim SaveOverride As Boolean = False
        Dim NewArtist As Boolean = False
        ' The typed name, not the selected list text, is the key for the whole save: it picks the
        ' slot to update, becomes a new slot's name and is selected in the rebuilt list at the
        ' end.
        Dim ExistingArtist As String = txtAwardname.Text
        Dim SiteName As String = String.Empty
        ' Holds the text of each element box, index 0 to 9 for boxes 1 to 10, and is read only by
        ' the duplicate test below.
        Dim arrayCurrentGenre(9) As String
        Dim FoundOpGenres As Boolean = False
        ' Counted before the Try; GetConflictCount catches its own errors and returns whatever it
        ' had counted by then.
        Dim ConflictCount As Integer = GetConflictCount()

        Try
            ' All five tests must pass: non-empty name, a continent selection with text, rating
            ' above 0, at most five boxes on category-2 genres, and non-empty date text. VB's And
            ' evaluates every operand, so with no continent selected SelectedItem.ToString throws,
            ' as CInt does on a non-numeric rating; both go to the Catch rather than to the
            ' message at the end. A rating of 0 with everything else filled fails here and leads
            ' to that message.
            If txtAwardname.Text <> String.Empty And cboContinent.SelectedItem.ToString <> String.Empty And CInt(iRating.Text) > 0 And ConflictCount <= 5 And dArtistdate.Text <> String.Empty Then
                'DO NOT SAVE AN ARTIST WITH BLANK NAME                                               NAME SHOULDN'T BE EMPTY
                'DO NOT SAVE AN ARTIST WITH BLANK CONTINENT                                          CONTINENT SHOULDN'T BE BLANK
                'DO NOT SAVE AN ARTIST WITH BLANK USER SITE                                          USER SITE SHOULDN'T BE BLANK
                NewArtist = True
            End If

            ' An unselected box gives an empty string, and so does the blank first entry, so both
            ' count as no genre in the duplicate test.
            If cboElements1.SelectedIndex <> -1 Then
                arrayCurrentGenre(0) = cboElements1.SelectedItem.ToString
            Else
                arrayCurrentGenre(0) = String.Empty
            End If

            If cboElements2.SelectedIndex <> -1 Then
                arrayCurrentGenre(1) = cboElements2.SelectedItem.ToString
            Else
                arrayCurrentGenre(1) = String.Empty
            End If

            If cboElements3.SelectedIndex <> -1 Then
                arrayCurrentGenre(2) = cboElements3.SelectedItem.ToString
            Else
                arrayCurrentGenre(2) = String.Empty
            End If

            If cboElements4.SelectedIndex <> -1 Then
                arrayCurrentGenre(3) = cboElements4.SelectedItem.ToString
            Else
                arrayCurrentGenre(3) = String.Empty
            End If

            If cboElements5.SelectedIndex <> -1 Then
                arrayCurrentGenre(4) = cboElements5.SelectedItem.ToString
            Else
                arrayCurrentGenre(4) = String.Empty
            End If

            If cboElements6.SelectedIndex <> -1 Then
                arrayCurrentGenre(5) = cboElements6.SelectedItem.ToString
            Else
                arrayCurrentGenre(5) = String.Empty
            End If

            If cboElements7.SelectedIndex <> -1 Then
                arrayCurrentGenre(6) = cboElements7.SelectedItem.ToString
            Else
                arrayCurrentGenre(6) = String.Empty
            End If

            If cboElements8.SelectedIndex <> -1 Then
                arrayCurrentGenre(7) = cboElements8.SelectedItem.ToString
            Else
                arrayCurrentGenre(7) = String.Empty
            End If

            If cboElements9.SelectedIndex <> -1 Then
                arrayCurrentGenre(8) = cboElements9.SelectedItem.ToString
            Else
                arrayCurrentGenre(8) = String.Empty
            End If

            If cboElements10.SelectedIndex <> -1 Then
                arrayCurrentGenre(9) = cboElements10.SelectedItem.ToString
            Else
                arrayCurrentGenre(9) = String.Empty
            End If

            'SEARCH FOR CONFLICTING GENRES INPUTTED                            IF MATCH IS FOUND                                             IF MATCH IS NOT A PARENT CATEGORY                       IF MATCH ISN'T ALREADY FOUND
            For y = 0 To 9
                ' Empty entries are skipped, so several blank boxes never count as a duplicate.
                If arrayCurrentGenre(y) <> String.Empty Then
                    For z = 0 To 9
                        ' For each filled box y, the first other box z showing the same text is
                        ' found and its text is looked up in the genre table. Checking only that
                        ' first duplicate is enough, since every duplicate has the same text.
                        If arrayCurrentGenre(z) = arrayCurrentGenre(y) And y <> z Then
                            If z = 0 Then
                                For x = 0 To 100
                                    ' Together the two category tests mean category 1: a repeated
                                    ' genre in category 1 is refused, while repeats of any other
                                    ' category are allowed. If boxes 2 and 5 both show a
                                    ' category-1 genre, the pass with y = 1 and z = 4 sets the
                                    ' flag here.
                                    If cboElements1.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        ' The label sits just before Next of the y loop, so the
                                        ' jump ends work for this box and the loop carries on with
                                        ' the next y while the flag stays set.
                                        GoTo EndGenreConflict
                                    End If
                                Next
                            ElseIf z = 1 Then
                                For x = 0 To 100
                                    If cboElements2.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        GoTo EndGenreConflict
                                    End If
                                Next
                            ElseIf z = 2 Then
                                For x = 0 To 100
                                    If cboElements3.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        GoTo EndGenreConflict
                                    End If
                                Next
                            ElseIf z = 3 Then
                                For x = 0 To 100
                                    If cboElements4.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        GoTo EndGenreConflict
                                    End If
                                Next
                            ElseIf z = 4 Then
                                For x = 0 To 100
                                    If cboElements5.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        GoTo EndGenreConflict
                                    End If
                                Next
                            ElseIf z = 5 Then
                                For x = 0 To 100
                                    If cboElements6.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        GoTo EndGenreConflict
                                    End If
                                Next
                            ElseIf z = 6 Then
                                For x = 0 To 100
                                    If cboElements7.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        GoTo EndGenreConflict
                                    End If
                                Next
                            ElseIf z = 7 Then
                                For x = 0 To 100
                                    If cboElements8.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        GoTo EndGenreConflict
                                    End If
                                Next
                            ElseIf z = 8 Then
                                For x = 0 To 100
                                    If cboElements9.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        GoTo EndGenreConflict
                                    End If
                                Next
                            ElseIf z = 9 Then
                                For x = 0 To 100
                                    If cboElements10.SelectedItem.ToString = arraySongGenres(x) AndAlso arraySongGenresParentCategory(x) <> 2 AndAlso arraySongGenresParentCategory(x) = 1 Then
                                        FoundOpGenres = True
                                        ' Box 10 has no jump; this Exit For and the one after the
                                        ' block end the search for this y in the same way the jump
                                        ' does.
                                        Exit For
                                    End If
                                Next
                            End If
                            ' Reached after the first duplicate is checked, whether or not it was
                            ' category 1, so no later box is compared with y.
                            Exit For
                        End If
                    Next
                End If
EndGenreConflict:
            Next

            If FoundOpGenres = True Then
                MsgBox("You can only have One Old School Option per opposition." & vbCrLf & "(A Parent Category)")
            End If

            ' The save branch runs only when the field checks pass and no repeated parent genre was
            ' found. So the warning above stops the save, and the message at the end appears when
            ' either test fails.
            If NewArtist = True And FoundOpGenres = False Then
                ' With nothing selected CStr gives Nothing, which equals an empty string, so Save
                ' needs a selected list entry, saved or new, and otherwise stops without a
                ' message.
                If CStr(lawards.SelectedItem) = String.Empty Then Exit Sub

                ' A typed name already held by a slot among 0 to 20 updates that slot through
                ' FillAwardControls and ends the save; the list keeps its entries, as the name is
                ' unchanged.
                For x = 0 To 20
                    If arrayAwardnames(x) = ExistingArtist Then
                        FillAwardControls(x)
                        Exit Sub
                    End If
                Next

                ' Otherwise the first slot whose name is empty or Nothing, such as one emptied by
                ' Delete, takes the new award. When all 21 slots are in use no slot is written,
                ' but the rebuild below still runs.
                For x = 0 To 20
                    If arrayAwardnames(x) = String.Empty Then
                        arrayAwardnames(x) = ExistingArtist
                        arrayAwardDate(x) = CType(dArtistdate.Text, DateTime)
                        ' Index 0 to 3 becomes one of the four names that lawards_SelectionChanged
                        ' restores; any other index leaves the slot's continent as it was.
                        Select Case cboContinent.SelectedIndex
                            Case 0
                                arrayAwardContinent(x) = "North America"
                            Case 1
                                arrayAwardContinent(x) = "South America"
                            Case 2
                                arrayAwardContinent(x) = "Europe"
                            Case 3
                                arrayAwardContinent(x) = "Asia"
                        End Select
                        arrayAwardOpponentID(x) = CInt(iRating.Text)
                        arrayAwardLive(x) = CType(chkLive.IsChecked, Boolean)
                        arrayAwardImage(x) = txtImage.Text

                        ' Unlike FillAwardControls, an unselected box stores 999 here directly
                        ' without a search.
                        If cboElements1.SelectedIndex <> -1 Then
                            'GENRES
                            For y = 0 To 100
                                ' A selected name is stored as the first genre slot with equal
                                ' text; the blank entry's empty text matches the first empty genre
                                ' slot if there is one, and 999 is stored only when slot 100 is
                                ' passed without a match.
                                If cboElements1.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 0) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 0) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 0) = 999
                        End If
                        ' Boxes 2 to 10 repeat the same steps into columns 1 to 9.
                        If cboElements2.SelectedIndex <> -1 Then
                            For y = 0 To 100
                                If cboElements2.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 1) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 1) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 1) = 999
                        End If
                        If cboElements3.SelectedIndex <> -1 Then
                            For y = 0 To 100
                                If cboElements3.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 2) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 2) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 2) = 999
                        End If
                        If cboElements4.SelectedIndex <> -1 Then
                            For y = 0 To 100
                                If cboElements4.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 3) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 3) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 3) = 999
                        End If
                        If cboElements5.SelectedIndex <> -1 Then
                            For y = 0 To 100
                                If cboElements5.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 4) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 4) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 4) = 999
                        End If
                        If cboElements6.SelectedIndex <> -1 Then
                            For y = 0 To 100
                                If cboElements6.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 5) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 5) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 5) = 999
                        End If
                        If cboElements7.SelectedIndex <> -1 Then
                            For y = 0 To 100
                                If cboElements7.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 6) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 6) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 6) = 999
                        End If
                        If cboElements8.SelectedIndex <> -1 Then
                            For y = 0 To 100
                                If cboElements8.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 7) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 7) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 7) = 999
                        End If
                        If cboElements9.SelectedIndex <> -1 Then
                            For y = 0 To 100
                                If cboElements9.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 8) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 8) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 8) = 999
                        End If
                        If cboElements10.SelectedIndex <> -1 Then
                            For y = 0 To 100
                                If cboElements10.SelectedItem.ToString = arraySongGenres(y) Then
                                    arrayAwardARGenres(x, 9) = y
                                    Exit For
                                ElseIf y = 100 Then
                                    arrayAwardARGenres(x, 9) = 999
                                End If
                            Next
                        Else
                            arrayAwardARGenres(x, 9) = 999
                        End If
                        ' One free slot is filled per save, so a single new award never occupies
                        ' two slots.
                        Exit For
                    End If
                Next

                ' The list and its count are rebuilt from the arrays, so a newly stored award shows
                ' its saved name in place of "New Award" and Delete finds its slot by that name.
                ClearTextBoxes()
                FillComboBoxes()

                ' This selects the award just stored, wherever its slot puts it in the list, and so
                ' loads its stored elements back into the boxes that the refill above emptied.
                lawards.SelectedItem = ExistingArtist

            Else
                MsgBox("You Can Not Add a Award Without a Name, Continent or a User Award!")
            End If
        Catch ex As Exception
            ' Conversion errors from the checks above and from the date text land here; anything
            ' already written to a slot before the error keeps its new value, so a new slot can
            ' hold its name but older values in its other fields.
            ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Counts how many of the ten boxes show a genre whose parent category is 2, at most one per
    ''' box, so the result runs from 0 to 10; bSave_Click refuses the save when it is above 5.
    ''' </summary>
    Private Function GetConflictCount() As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim x As Integer = 0
        Dim ConflictCount As Integer = 0
        Try
            If cboElements1.SelectedIndex <> -1 Then
                For x = 0 To 100
                    ' Only a category-2 match ends the scan; a name match in another category
                    ' keeps scanning, so a later slot with the same name and category 2 still
                    ' counts the box once. Boxes 1, 3 and 4 on category-2 genres and box 2 on a
                    ' category-1 genre give 3.
                    If cboElements1.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If

            If cboElements2.SelectedIndex <> -1 Then
                For x = 0 To 100
                    If cboElements2.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If

            If cboElements3.SelectedIndex <> -1 Then
                For x = 0 To 100
                    If cboElements3.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If

            If cboElements4.SelectedIndex <> -1 Then
                For x = 0 To 100
                    If cboElements4.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If

            If cboElements5.SelectedIndex <> -1 Then
                For x = 0 To 100
                    If cboElements5.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If

            If cboElements6.SelectedIndex <> -1 Then
                For x = 0 To 100
                    If cboElements6.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If

            If cboElements7.SelectedIndex <> -1 Then
                For x = 0 To 100
                    If cboElements7.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If

            If cboElements8.SelectedIndex <> -1 Then
                For x = 0 To 100
                    If cboElements8.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If

            If cboElements9.SelectedIndex <> -1 Then
                For x = 0 To 100
                    If cboElements9.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If

            If cboElements10.SelectedIndex <> -1 Then
                For x = 0 To 100
                    If cboElements10.SelectedItem.ToString = arraySongGenres(x) Then
                        If arraySongGenresParentCategory(x) = 2 Then
                            ConflictCount += 1
                            Exit For
                        ElseIf arraySongGenresParentCategory(x) = 1 Then

                        End If
                    End If
                Next
            End If
            Return ConflictCount
        Catch ex As Exception
            ShowError("Error: " & ex.Message & vbCrLf & vbCrLf & ex.ToString)
            ' After an error the partial count is returned, so Save's limit test still covers the
            ' boxes checked before the failure.
            Return ConflictCount
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Sets ActivePage to "1" and MainNoRaise to True and nothing else; nothing is saved, so edits
    ''' not yet stored stay only in the controls.
    ''' </summary>
    Private Sub bGoBack_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bGoBack.Click
        ActivePage = "1"
        MainNoRaise = True
    End Sub

    ''' <summary>
    ''' Second Add button; bAddNew_Click ignores sender and e, so forwarding them unchanged is
    ''' enough.
    ''' </summary>
    Private Sub bAddNew2_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bAddNew2.Click
        bAddNew_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Second Delete button; bDelete_Click ignores sender and e, so forwarding them unchanged is
    ''' enough.
    ''' </summary>
    Private Sub bDelete2_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bDelete2.Click
        bDelete_Click(sender, e)
    End Sub


End Class
End Namespace
