' Code-behind for a WPF editor that keeps up to 101 award entries in parallel AppState arrays,
' where slot i of TextList163 holds the name and the same index in IntList333, TextList164 to
' TextList167 and IntList334 holds that entry's other values. The list box shows the non-empty
' names in slot order, and every lookup finds a slot by comparing its name with the list row, so
' names act as keys. Selecting a row copies the slot into the combos. Saving either overwrites the
' slot that matches the selected row or fills the first free slot, then rebuilds the list.
' Deleting clears the slot, and changing the type combo enables, disables or presets the other
' combos.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls


Namespace ElleRia._1
Public NotInheritable Class Control_Edit_Award_Elements
    ''' <summary>
    ''' Holds the item count shown in TotalArtistsLabel. awarddetails resets and refills it each
    ''' time it runs.
    ''' </summary>
    Private totalElements As Int32

    ''' <summary>
    ''' Counts rows in the list box, not filled slots, so placeholder rows added by the new-entry
    ''' button are counted too. It runs on its button and after the list is rebuilt or a row is
    ''' deleted.
    ''' </summary>
    Private Sub awarddetails() Handles AwardDetailsButton.Click
        ' Every handler sets the thread culture and UI culture to en-US before doing any work, so
        ' culture-sensitive formatting on this thread uses that culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim j As Int32 = 0
        Try
            totalElements = 0
            totalElements = ElementsList.Items.Count()
            TotalArtistsLabel.Content = "Total Elements: " & totalElements

        Catch ex As Exception
            'Add to logger instance
            CryptoHelper.LogError("Error during award Details " & ex.Message & "---" & ex.ToString)

        Finally
            j = 0
        End Try

    End Sub 'awarddetails

    ''' <summary>
    ''' Overwrites slot i from the current form controls. Callers choose i by matching the selected
    ''' row's text against TextList163. A combo whose index matches no case leaves that slot's
    ''' previous string in place. If no row is selected, the list update throws after the slot has
    ''' already been written, and the Catch logs it.
    ''' </summary>
    Private Sub AddElementToArray(ByVal i As Integer)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")

        Try

            AppState.TextList163(i) = ElementNameTextBox.Text
            ' Stored as index + 1 so that 0 can mark a deleted slot. For example, the third
            ' category (index 2) is stored as 3. The restore maps each stored value back to the
            ' index it came from.
            AppState.IntList333(i) = TypeComboBox.SelectedIndex + 1
            ' Genre is kept as the combo's displayed text rather than its index. The selection
            ' handler finds it again by comparing that text with each combo item.
            AppState.TextList164(i) = GenreComboBox.Text

            ' Maps indexes 0 to 2 to fixed strings. The selection handler maps the same strings
            ' back to the same indexes, so the two lists must stay in step.
            Select Case GenderComboBox.SelectedIndex
                Case 0
                    AppState.TextList165(i) = "N/A"
                Case 1
                    AppState.TextList165(i) = "Single"
                Case 2
                    AppState.TextList165(i) = "Compilation"

            End Select
            ' Stored as index + 1 in the same way as IntList333. On restore, 1, 2 and 3 become
            ' indexes 0, 1 and 2, and any other value becomes 0.
            AppState.IntList334(i) = ElementAorSComboBox.SelectedIndex + 1
            ' Indexes 0 to 4 become strings that the selection handler matches back one by one. An
            ' index outside that range leaves the slot's old string.
            Select Case ContinentComboBox.SelectedIndex
                Case 0
                    AppState.TextList166(i) = "N/A"
                Case 1
                    AppState.TextList166(i) = "Male"
                Case 2
                    AppState.TextList166(i) = "Female"
                Case 3
                    AppState.TextList166(i) = "Both"
                Case 4
                    AppState.TextList166(i) = "Unknown"
            End Select

            ' Both no selection (-1) and the first entry store "N/A", so this field always gets a
            ' value even when the combo was never touched.
            Select Case ReleaseTypeComboBox.SelectedIndex
                Case -1
                    AppState.TextList167(i) = "N/A"
                Case 0
                    AppState.TextList167(i) = "N/A"
                Case 1
                    AppState.TextList167(i) = "Artist"
                Case 2
                    AppState.TextList167(i) = "MUSICGENRE"
            End Select


            ' The visible row is renamed to the saved name so that later lookups, which compare
            ' row text with TextList163, still find this slot after a rename.
            ElementsList.Items(ElementsList.SelectedIndex) = AppState.TextList163(i)
            ElementsList.Focus()
        Catch ex As Exception
            'Add to logger instance
            CryptoHelper.LogError("Error during award Details " & ex.Message & "---" & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the list from slots 0 to 100 in slot order and refreshes the count. It then refills
    ''' the genre combo, clearing it first so repeated calls after each save do not duplicate items.
    ''' Clearing the list also drops any placeholder rows.
    ''' </summary>
    Private Sub LoadElements()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim i As Integer = 0
        Try

            ElementsList.Items.Clear()

            For i = 0 To 100
                ' VB's = treats Nothing and String.Empty as equal, so both never-filled slots and
                ' slots deleted by setting the name to Nothing are skipped.
                If AppState.TextList163(i) = String.Empty Then
                Else : ElementsList.Items.Add(AppState.TextList163(i))
                End If

            Next

            ' Called after the fill so the label reflects the rebuilt list.
            awarddetails()

            ' Item order matters: "N/A" must stay at index 0, because the new and delete handlers
            ' reset the genre combo by selecting index 0. Restore matches saved genres by this
            ' exact text.
            GenreComboBox.Items.Clear()
            GenreComboBox.Items.Add("N/A")
            GenreComboBox.Items.Add("Arabic")
            GenreComboBox.Items.Add("Arabic (Tunisia)")
            GenreComboBox.Items.Add("Italian (Italy)")
            GenreComboBox.Items.Add("Dutch (Belgium)")
            GenreComboBox.Items.Add("Dutch (Netherlands)")
            GenreComboBox.Items.Add("English (United States)")
            GenreComboBox.Items.Add("English (United Kingdom)")
            GenreComboBox.Items.Add("French (France)")
            GenreComboBox.Items.Add("French (Canada)")
            GenreComboBox.Items.Add("German (Germany)")
            GenreComboBox.Items.Add("Korean (Republic of Korea)")
            GenreComboBox.Items.Add("Portuguese (Brazil)")
            GenreComboBox.Items.Add("Portuguese (Portugal)")
            GenreComboBox.Items.Add("Spanish (Chile)")
            GenreComboBox.Items.Add("Spanish (Spain)")
            GenreComboBox.Items.Add("Spanish (Mexico)")
            GenreComboBox.Items.Add("Turkish (Turkey)")


        Catch ex As Exception
            'Add to logger instance
            CryptoHelper.LogError("Error during award Details " & ex.Message & "---" & ex.ToString)

        Finally
            i = 0
        End Try

    End Sub 'LoadElements

    ''' <summary>
    ''' Runs on Loaded, which WPF can raise more than once. LoadElements clears both lists first, so
    ''' a repeat call does not duplicate rows.
    ''' </summary>
    Private Sub Load(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            LoadElements()
        Catch ex As Exception
            CryptoHelper.LogError("Error during award Details " & ex.Message & "---" & ex.ToString)

        Finally

        End Try

    End Sub 'Load

    ''' <summary>
    ''' Scans slots 0 to 100 for the first name equal to the selected row and copies that slot into
    ''' the controls, so with duplicate names the lowest slot wins. With no selection, CStr yields
    ''' Nothing, which equals the first empty slot's name, so that slot is loaded and the name box
    ''' is cleared.
    ''' </summary>
    Private Sub LoadElementsSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles ElementsList.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim i As Integer = 0
        Dim j As Integer = 0
        Try

            For i = 0 To 100
                If CStr(ElementsList.SelectedItem) = AppState.TextList163(i) Then
                    ElementNameTextBox.Text = AppState.TextList163(i)

                    ' A string that is not one of the three known values leaves the gender combo
                    ' where it was.
                    Dim ElementT As String = AppState.TextList165(i)
                    Select Case ElementT
                        Case "N/A"
                            GenderComboBox.SelectedIndex = 0
                        Case "Single"
                            GenderComboBox.SelectedIndex = 1
                        Case "Compilation"
                            GenderComboBox.SelectedIndex = 2
                    End Select

                    ' Selects the first genre item whose text equals the stored text. When nothing
                    ' matches, the previous genre selection stays.
                    For j = 0 To GenreComboBox.Items.Count - 1
                        If GenreComboBox.Items(j).ToString = AppState.TextList164(i) Then
                            GenreComboBox.SelectedIndex = j
                            Exit For
                        End If
                    Next

                    ' Every positive stored value maps to value - 1; for example, 7 selects index
                    ' 6. A value of 0, the deleted marker, leaves the combo unchanged. Setting the
                    ' type can fire cbotype_SelectionChanged, which may preset
                    ' ElementAorSComboBox.
                    If AppState.IntList333(i) = 1 Then
                        TypeComboBox.SelectedIndex = 0
                    ElseIf AppState.IntList333(i) = 2 Then
                        TypeComboBox.SelectedIndex = 1
                    ElseIf AppState.IntList333(i) = 3 Then
                        TypeComboBox.SelectedIndex = 2
                    ElseIf AppState.IntList333(i) = 4 Then
                        TypeComboBox.SelectedIndex = 3
                    ElseIf AppState.IntList333(i) = 5 Then
                        TypeComboBox.SelectedIndex = 4
                    ElseIf AppState.IntList333(i) > 5 Then
                        TypeComboBox.SelectedIndex = AppState.IntList333(i) - 1
                    End If

                    If AppState.TextList167(i) = "N/A" Then
                        ReleaseTypeComboBox.SelectedIndex = 0
                    ElseIf AppState.TextList167(i) = "Artist" Then
                        ReleaseTypeComboBox.SelectedIndex = 1
                    ElseIf AppState.TextList167(i) = "MUSICGENRE" Then
                        ReleaseTypeComboBox.SelectedIndex = 2
                    Else
                        ReleaseTypeComboBox.SelectedIndex = 0
                    End If

                    ' Restored after the type so the stored value replaces any preset that the
                    ' type change just applied. Any value other than 1, 2 or 3, including the
                    ' deleted marker 0, selects index 0.
                    If AppState.IntList334(i) = 2 Then
                        ElementAorSComboBox.SelectedIndex = 1
                    ElseIf AppState.IntList334(i) = 3 Then
                        ElementAorSComboBox.SelectedIndex = 2
                    ElseIf AppState.IntList334(i) = 1 Then
                        ElementAorSComboBox.SelectedIndex = 0
                    Else
                        ElementAorSComboBox.SelectedIndex = 0

                    End If


                    ' Continent is restored last because each known string leaves the handler
                    ' right away. The Exit For below is reached only when the string is none of
                    ' the five, for example Nothing.
                    Dim ElementS As String = AppState.TextList166(i)
                    Select Case ElementS
                        Case "Male"
                            ContinentComboBox.SelectedIndex = 1
                            Exit Sub
                        Case "Female"
                            ContinentComboBox.SelectedIndex = 2
                            Exit Sub
                        Case "Both"
                            ContinentComboBox.SelectedIndex = 3
                            Exit Sub
                        Case "Unknown"
                            ContinentComboBox.SelectedIndex = 4
                            Exit Sub
                        Case "N/A"
                            ContinentComboBox.SelectedIndex = 0
                            Exit Sub


                    End Select
                    Exit For

                End If

            Next

        Catch ex As Exception
            'Add to logger instance
            CryptoHelper.LogError("Error during award Details " & ex.Message & "---" & ex.ToString)

        Finally
            i = 0
            j = 0

        End Try

    End Sub 'LoadElementsSelectionChanged

    ''' <summary>
    ''' Adds a placeholder row that matches no slot and resets the combos to their first items
    ''' before selecting it. ElementAorSComboBox is reset after TypeComboBox, so any preset fired by
    ''' the type change is overwritten with 0.
    ''' </summary>
    Private Sub btnNewArtist_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles NewCategoryButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            ElementsList.Items.Add("--INSERIR NOVO 'PRÊMIO' CLIQUE AQUI--")

            ContinentComboBox.SelectedIndex = 0
            TypeComboBox.SelectedIndex = 0
            GenderComboBox.SelectedIndex = 0
            GenreComboBox.SelectedIndex = 0
            ElementAorSComboBox.SelectedIndex = 0

            ' Selecting the placeholder fires the selection handler. It finds no slot with this
            ' text, so the reset values stay, and Save then takes its new-entry path.
            ElementsList.SelectedItem = ElementsList.Items(ElementsList.Items.Count - 1)

        Catch ex As Exception
            'Add to logger instance
            CryptoHelper.LogError("Error during award Details " & ex.Message & "---" & ex.ToString)

        Finally

        End Try

    End Sub 'btnNewArtist_Click

    ''' <summary>
    ''' A placeholder row has no slot, so it is only removed from the list. Any other row clears the
    ''' first slot whose name matches it. An empty selection is excluded so it cannot match an empty
    ''' slot, and when no slot matches, nothing happens and no message appears.
    ''' </summary>
    Private Sub btnDeleteArtistCat_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DeleteCategoryButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim j As Int32 = 0
        Try
            If CStr(ElementsList.SelectedItem) = "--INSERIR NOVO 'PRÊMIO' CLIQUE AQUI--" Then
                ElementsList.Items.Remove(ElementsList.Items(ElementsList.SelectedIndex))
            Else
                For j = 0 To 100
                    If Not CStr(ElementsList.SelectedItem) = String.Empty AndAlso AppState.TextList163(j) = CStr(ElementsList.SelectedItem) Then
                        ' A name of Nothing marks the slot free: LoadElements skips it and Save's
                        ' free-slot search reuses it. The zeros are the deleted marker used by the
                        ' index + 1 scheme.
                        AppState.TextList163(j) = Nothing
                        AppState.IntList333(j) = 0
                        AppState.TextList164(j) = Nothing
                        AppState.TextList165(j) = Nothing
                        AppState.IntList334(j) = 0
                        AppState.TextList166(j) = Nothing
                        ' Removing the selected row changes the selection and can run the
                        ' selection handler. The resets that follow run after it, so they decide
                        ' what the form finally shows.
                        ElementsList.Items.Remove(ElementsList.Items(ElementsList.SelectedIndex))
                        awarddetails()
                        ElementNameTextBox.Text = String.Empty
                        ContinentComboBox.SelectedIndex = 0
                        TypeComboBox.SelectedIndex = 0
                        GenderComboBox.SelectedIndex = 0
                        GenreComboBox.SelectedIndex = 0
                        ElementAorSComboBox.SelectedIndex = 0
                        ElementsList.Focus()
                        MsgBox("Elemento apagado com sucesso")
                        Exit Sub
                    End If
                Next
            End If


        Catch ex As Exception
            'Add to logger instance
            CryptoHelper.LogError("Error during award Details " & ex.Message & "---" & ex.ToString)

        Finally
            j = 0
        End Try

    End Sub 'btnDeleteArtistCat_Click

    ''' <summary>
    ''' Tries three paths in order. If the selected row names an existing slot, that slot is
    ''' overwritten and no duplicate-name check runs. Otherwise a name already stored is rejected.
    ''' Otherwise the entry goes into the first free slot. For example, with the placeholder
    ''' selected, slots 0 to 3 filled and the name "Best Album" new, the entry lands in slot 4.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SaveButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")

        Dim ValidationElement As Boolean
        Dim ValidationElement1 As Boolean
        Dim i As Int32 = 0
        ValidationElement1 = False
        ValidationElement = False
        Dim elementName As String = ElementNameTextBox.Text


        Try

            ' Each test reads as (x = String.Empty) = False, meaning "not empty". With no
            ' selection in the list or any of these combos, Convert.ToString gives an empty
            ' string, so the test fails and the message below is shown.
            If (ElementNameTextBox.Text = String.Empty = False) And (System.Convert.ToString(ElementsList.SelectedItem) = String.Empty = False) And (System.Convert.ToString(GenderComboBox.SelectedItem) = String.Empty = False) And (System.Convert.ToString(GenreComboBox.SelectedItem) = String.Empty = False) And (System.Convert.ToString(ElementAorSComboBox.SelectedItem) = String.Empty = False) And (System.Convert.ToString(ContinentComboBox.SelectedItem) = String.Empty = False) Then
                ValidationElement = True
            End If
            If ValidationElement = True Then
                If ElementNameTextBox.Text = String.Empty = False Then
                    For i = 0 To 100
                        ' The selected row is compared as an Object against the slot's string. The
                        ' placeholder text matches no slot, so new entries fall through to the
                        ' checks below.
                        If AppState.TextList163(i) = ElementsList.SelectedItem Then
                            AddElementToArray(i)
                            Exit Sub
                        End If
                    Next
                    ' Runs only for new entries, because the update path above leaves the handler
                    ' first.
                    For i = 0 To 100
                        If AppState.TextList163(i) = elementName Then
                            MsgBox("Já existe um elemento com este nome!")
                            Exit Sub
                        End If
                    Next
                    For i = 0 To 100
                        ' The first empty or deleted slot takes a new entry. If all 101 slots are
                        ' filled, nothing is stored and a message is shown below.
                        If AppState.TextList163(i) = String.Empty Then
                            ' Fills the new slot with the same mappings as AddElementToArray,
                            ' including the index + 1 storage for IntList333 and IntList334.
                            AppState.TextList163(i) = elementName
                            AppState.IntList333(i) = TypeComboBox.SelectedIndex + 1
                            Select Case GenderComboBox.SelectedIndex
                                Case 0
                                    AppState.TextList165(i) = "N/A"

                                Case 1
                                    AppState.TextList165(i) = "Single"
                                Case 2
                                    AppState.TextList165(i) = "Compilation"

                            End Select
                            AppState.TextList164(i) = GenreComboBox.Text
                            AppState.IntList334(i) = ElementAorSComboBox.SelectedIndex + 1
                            Select Case ContinentComboBox.SelectedIndex
                                Case 0
                                    AppState.TextList166(i) = "N/A"
                                Case 1
                                    AppState.TextList166(i) = "Male"
                                Case 2
                                    AppState.TextList166(i) = "Female"
                                Case 3
                                    AppState.TextList166(i) = "Both"
                                Case 4
                                    AppState.TextList166(i) = "Unknown"
                            End Select
                            Select Case ReleaseTypeComboBox.SelectedIndex
                                Case -1
                                    AppState.TextList167(i) = "N/A"
                                Case 0
                                    AppState.TextList167(i) = "N/A"
                                Case 1
                                    AppState.TextList167(i) = "Artist"
                                Case 2
                                    AppState.TextList167(i) = "MUSICGENRE"
                            End Select

                            Exit For
                        End If
                    Next
                    ' After a For loop runs to completion, i is one past its upper bound, so 101
                    ' means no free slot was found. An Exit For leaves i at the slot that was
                    ' used, which is 100 or less.
                    If i > 100 Then
                        MsgBox("Não há espaço para novos elementos!")
                        Exit Sub
                    End If

                    ' The list is rebuilt in slot order right after this, and the new entry is
                    ' then selected by its name.
                    ElementsList.Items(ElementsList.SelectedIndex) = ElementNameTextBox.Text
                    ' The rebuild discards the renamed placeholder row and lists the new slot
                    ' under its stored name.
                    LoadElements()
                    ' Setting the index runs the selection handler, which reloads the form from
                    ' the new slot. IndexOf returns -1 if the name is absent, which clears the
                    ' selection.
                    ElementsList.SelectedIndex = ElementsList.Items.IndexOf(elementName)

                End If

            Else : MsgBox("Preencha todos os campos antes de gravar!")

            End If



        Catch ex As Exception
            'Add to logger instance
            CryptoHelper.LogError("Error during award Details " & ex.Message & "---" & ex.ToString)

        Finally
            i = 0
            ValidationElement1 = Nothing
            ValidationElement = Nothing
            elementName = Nothing

        End Try

    End Sub 'btnSave_Click


    ''' <summary>
    ''' Only sets these two CryptoHelper values. Nothing on this control is cleared, so entries
    ''' already written to the AppState arrays stay as they are.
    ''' </summary>
    Private Sub bGoBack_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles GoBackButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        CryptoHelper.ConfigText = "Editor/Main"
        CryptoHelper.IsConfigured = True

    End Sub 'bGoBack_Click

    ''' <summary>
    ''' Enables or disables the other combos by type index, and for indexes 0, 1, 2, 6, 7 and 8 also
    ''' presets ElementAorSComboBox. For example, index 2 selects entry 2 and disables it, and Save
    ''' then stores IntList334 as 3. Save reads disabled combos too, and an index outside 0 to 8
    ''' changes nothing.
    ''' </summary>
    Private Sub cbotype_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles TypeComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Select Case TypeComboBox.SelectedIndex
            Case 0, 1


                GenderComboBox.IsEnabled = True
                GenreComboBox.IsEnabled = True
                ElementAorSComboBox.IsEnabled = True
                ContinentComboBox.IsEnabled = True
                ReleaseTypeComboBox.IsEnabled = True
                ElementAorSComboBox.SelectedIndex = 1
            Case 2


                GenderComboBox.IsEnabled = False
                GenreComboBox.IsEnabled = True
                ElementAorSComboBox.SelectedIndex = 2
                ElementAorSComboBox.IsEnabled = False
                ContinentComboBox.IsEnabled = True
                ReleaseTypeComboBox.IsEnabled = False
            Case 3


                GenderComboBox.IsEnabled = True
                GenreComboBox.IsEnabled = False
                ElementAorSComboBox.IsEnabled = False
                ContinentComboBox.IsEnabled = True
                ReleaseTypeComboBox.IsEnabled = False

            ' This case leaves ReleaseTypeComboBox enabled or disabled as the previous type set
            ' it.
            Case 4


                GenderComboBox.IsEnabled = False
                GenreComboBox.IsEnabled = True
                ElementAorSComboBox.IsEnabled = False
                ContinentComboBox.IsEnabled = True

            Case 5


                GenderComboBox.IsEnabled = False
                GenreComboBox.IsEnabled = True
                ElementAorSComboBox.IsEnabled = False
                ContinentComboBox.IsEnabled = True
                ReleaseTypeComboBox.IsEnabled = False

            Case 6


                GenderComboBox.IsEnabled = True
                GenreComboBox.IsEnabled = True
                ElementAorSComboBox.IsEnabled = False
                ElementAorSComboBox.SelectedIndex = 1
                ContinentComboBox.IsEnabled = True
                ReleaseTypeComboBox.IsEnabled = False

            Case 7
                GenderComboBox.IsEnabled = False
                GenreComboBox.IsEnabled = True
                ElementAorSComboBox.IsEnabled = False
                ElementAorSComboBox.SelectedIndex = 0
                ContinentComboBox.IsEnabled = True
                ReleaseTypeComboBox.IsEnabled = False

            Case 8


                GenderComboBox.IsEnabled = True
                GenreComboBox.IsEnabled = True
                ElementAorSComboBox.IsEnabled = False
                ElementAorSComboBox.SelectedIndex = 0
                ContinentComboBox.IsEnabled = True
                ReleaseTypeComboBox.IsEnabled = False

        End Select

    End Sub 'cbotype_SelectionChanged

End Class 'Control_Edit_Award_Elements
End Namespace
