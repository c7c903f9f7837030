' Edits a fixed table of festival records kept in AppState as parallel lists, one per field,
' indexed by slot 0 to 20. FestivalList shows one row per filled slot, and rows are tied to slots
' only by matching name text. Selecting a row copies its slot into the editor controls, and Save
' writes the editor back to that slot or puts a new record in the first free slot.
' Reload_traderarray rebuilds the list and choices and must be followed by LoadImage_festivals,
' because it empties ImageBox down to the "none" entry that the image files are appended after.
' Most handlers first set the thread culture to en-GB.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls

Namespace ElleRia._1
Public NotInheritable Class Control_Edit_Festivals

    ''' <summary>
    ''' Row count last read from FestivalList by Count_Totalfestivals; NewFestivalButton_Click reads
    ''' it to cap the list at 20 rows.
    ''' </summary>
    Dim mtotalFestivals As Integer = 0
    Dim mlastfestivalselected As String
#Region "Festivals"
    ''' <summary>
    ''' Order matters here. Reload_traderarray clears ImageBox and adds "none" before
    ''' LoadImage_festivals appends the files, and the count is taken only after the list is filled.
    ''' </summary>
    Private Sub Control_Edit_Festivals_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The en-GB culture governs how dates and numbers are turned to and from text in the
        ' controls; for example, Now written to ArtistDatePicker.Text comes out with the day
        ' before the month.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        Reload_traderarray(String.Empty)
        LoadImage_festivals()
        Count_Totalfestivals()
    End Sub

    Private Sub LoadImage_festivals()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        ' Reads only the files directly inside pictures\festivals under the application folder;
        ' subfolders are not searched.
        Dim dirinfo As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory & "\pictures\festivals\")
        Dim files As FileInfo() = dirinfo.GetFiles
        Dim dirfi As FileInfo
        Try
            For Each dirfi In files
                ' Items are FileInfo objects, so the image text stored and matched elsewhere is
                ' each item's ToString. They follow the "none" entry at index 0 that
                ' Reload_traderarray adds.
                ImageBox.Items.Add(dirfi)
            Next
        Catch ex As Exception
            CryptoHelper.ReportError("Err:" & ex.Message & vbCrLf & ex.ToString)
        Finally
            dirinfo = Nothing
            files = Nothing
            dirfi = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Also handles MerchandiserButton clicks. The count includes unsaved "New Festival" rows,
    ''' because it counts list items rather than filled slots.
    ''' </summary>
    Private Sub Count_Totalfestivals() Handles MerchandiserButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        Dim i As Integer
        Try
            mtotalFestivals = 0
            ' For example, three saved festivals plus one placeholder row gives 4.
            mtotalFestivals = FestivalList.Items.Count
            TotalArtistsLabel.Content = mtotalFestivals
        Catch ex As Exception
            CryptoHelper.ReportError("Err:" & ex.Message & vbCrLf & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copies the editor controls into slot index when an existing festival is updated. Numeric
    ''' text is converted implicitly on assignment, and text that does not convert raises an error
    ''' that the Catch reports.
    ''' </summary>
    Private Sub AddItemtoArray_Festivals(ByVal index As Integer)
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        Try
            AppState.TextList168(index) = FestivalNameBox.Text
            AppState.StampList38(index) = ArtistDatePicker.Text
            AppState.IntList335(index) = DaysUpDown.Text
            AppState.TextList169(index) = GenreBox.SelectedItem
            ' Continent index 0 to 3 maps to a two-letter code that FestivalList_SelectionChanged
            ' maps back; any other index leaves the slot's previous code in place.
            Select Case ContinentBox.SelectedIndex
                Case 0 'North america
                    AppState.TextList170(index) = "US"
                Case 1 'Europe
                    AppState.TextList170(index) = "EU"
                Case 2 'South america
                    AppState.TextList170(index) = "SO"
                Case 3 'Australia
                    AppState.TextList170(index) = "AU"
            End Select
            AppState.IntList336(index) = PerformersUpDown.Text
            AppState.IntList337(index) = HeadlinersUpDown.Text
            AppState.IntList338(index) = QualityUpDown.Text
            ' Index 0 is the "none" entry and -1 means nothing is chosen; both store an empty
            ' image, which SelectionChanged turns back into index 0.
            If ImageBox.SelectedIndex = -1 Or ImageBox.SelectedIndex = 0 Then
                AppState.TextList171(index) = String.Empty
            Else
                AppState.TextList171(index) = ImageBox.SelectedItem.ToString
            End If
            ' Renames the selected row so it matches the slot's possibly new name, keeping the
            ' row-to-slot match by text intact. A row must be selected; with none, the index is -1
            ' and the resulting error is reported.
            FestivalList.Items.Item(FestivalList.SelectedIndex) = AppState.TextList168(index)
            FestivalList.Focus()
        Catch ex As Exception
            CryptoHelper.ReportError("Err:" & ex.Message & vbCrLf & ex.ToString)
        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds FestivalList from the filled slots. An empty argument lists them in slot order,
    ''' "Alphabetically" sorts them, and any other text leaves the list empty. It then refills the
    ''' fixed genre choices and resets ImageBox to the single "none" entry.
    ''' </summary>
    Private Sub Reload_traderarray(ByVal s As String)
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        ' Buffer of 21 entries, one per possible slot 0 to 20; unused entries stay Nothing.
        Dim names(20) As String
        Dim i As Integer = 0
        Dim c As Integer = 0
        Try

            mlastfestivalselected = s
            FestivalList.Items.Clear()
            If s = String.Empty Then
                For i = 0 To 20
                    ' VB compares Nothing as equal to String.Empty, so slots cleared with Nothing
                    ' by a delete count as empty here and in Save.
                    If Not AppState.TextList168(i) = String.Empty Then
                        FestivalList.Items.Add(AppState.TextList168(i))
                        For c = 0 To 20
                            If names(c) = String.Empty Then
                                names(c) = AppState.TextList168(i)
                                Exit For
                            End If
                        Next
                    End If
                Next i
            ElseIf s = "Alphabetically" Then
                For i = 0 To 20
                    If Not AppState.TextList168(i) = String.Empty Then
                        For c = 0 To 20
                            If names(c) = String.Empty Then
                                names(c) = AppState.TextList168(i)
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Unused entries are Nothing, so they sort first and are skipped below. For
                ' example, slots "Zed", empty and "Alpha" give a buffer of 19 Nothing entries
                ' followed by "Alpha" and "Zed", and the list shows Alpha then Zed. The comparison
                ' follows the current culture.
                Array.Sort(names)
                FestivalList.Items.Clear()
                For i = 0 To 20
                    If Not names(i) = String.Empty Then
                        FestivalList.Items.Add(names(i))
                    End If
                Next


            End If
            ' The genre text added here is what Save stores and what SelectionChanged searches
            ' for, so renaming an entry would stop older records from finding their genre.
            GenreBox.Items.Clear()
            GenreBox.Items.Add("Band")
            GenreBox.Items.Add("Nashville")
            GenreBox.Items.Add("Outlaw")
            GenreBox.Items.Add("Pop")
            GenreBox.Items.Add("Scene")
            GenreBox.Items.Add("Street")
            GenreBox.Items.Add("Punk")
            GenreBox.Items.Add("Blue Collar")
            GenreBox.Items.Add("Hick")
            GenreBox.Items.Add("Hip Hop")
            GenreBox.Items.Add("Gothic")
            GenreBox.Items.Add("Rave")
            GenreBox.Items.Add("Square")
            GenreBox.Items.Add("Surf")
            GenreBox.Items.Add("Jam")
            GenreBox.Items.Add("Metal")
            GenreBox.Items.Add("Indie")
            GenreBox.Items.Add("Country")

            ' Leaves "none" at index 0, which is treated as no image throughout; callers must run
            ' LoadImage_festivals afterwards to add the picture files.
            ImageBox.Items.Clear()
            ImageBox.Items.Add("none")

        Catch ex As Exception
            CryptoHelper.ReportError("Err:" & ex.Message & vbCrLf & ex.ToString)
        Finally
            i = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Adds a placeholder row and clears the editor fields; nothing is written to AppState until
    ''' Save.
    ''' </summary>
    Private Sub NewFestivalButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles NewFestivalButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        Try
            Count_Totalfestivals()
            ' Allows at most 20 rows, placeholders included; with 20 rows already present, the
            ' message is shown and no row is added.
            If mtotalFestivals < 20 Then
                FestivalList.Items.Add("New Festival")
                FestivalNameBox.Text = String.Empty
                ArtistDatePicker.Text = Now
                DaysUpDown.Text = "0"
                GenreBox.SelectedIndex = 0
                ContinentBox.SelectedIndex = 0
                QualityUpDown.Text = "0"
                HeadlinersUpDown.Text = "0"
                PerformersUpDown.Text = "0"
                ImageBox.SelectedIndex = 0
                ' Selecting the new row raises SelectionChanged. No slot normally holds the name
                ' "New Festival", so the cleared fields stay in the editor.
                FestivalList.SelectedItem = FestivalList.Items.Item(FestivalList.Items.Count - 1)
                Count_Totalfestivals()
                FestivalList.Focus()
            Else
                MsgBox(" Max festivalstoons")

            End If
        Catch ex As Exception
            CryptoHelper.ReportError("Err:" & ex.Message & vbCrLf & ex.ToString)
        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected row. A "New Festival" placeholder has no slot, so only its row goes; a
    ''' saved festival also has its slot cleared and the editor reset.
    ''' </summary>
    Private Sub DeleteFestivalButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles DeleteFestivalButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        Dim i As Integer = 0
        Try
            If CStr(FestivalList.SelectedItem) = "New Festival" Then
                FestivalList.Items.Remove(FestivalList.Items.Item(FestivalList.SelectedIndex))
            Else

                ' The non-empty check on the selected text matters: with no row selected, CStr
                ' gives an empty string, which would otherwise equal the first free slot.
                For i = 0 To 20

                    ' The slot is found by the selected row text, and only the first match is cleared.
                    If Not CStr(FestivalList.SelectedItem) = String.Empty AndAlso AppState.TextList168(i) = CStr(FestivalList.SelectedItem) Then
                        ' Nothing marks the slot as free, so the next new festival saved can reuse
                        ' it.
                        AppState.TextList168(i) = Nothing
                        AppState.StampList38(i) = Nothing
                        AppState.IntList335(i) = Nothing
                        AppState.TextList169(i) = Nothing
                        AppState.TextList170(i) = Nothing
                        AppState.IntList336(i) = Nothing
                        AppState.IntList337(i) = Nothing
                        AppState.IntList338(i) = Nothing
                        FestivalNameBox.Text = String.Empty
                        ArtistDatePicker.Text = Now
                        DaysUpDown.Text = "0"
                        GenreBox.SelectedIndex = 0
                        ContinentBox.SelectedIndex = 0
                        QualityUpDown.Text = "0"
                        HeadlinersUpDown.Text = "0"
                        PerformersUpDown.Text = "0"
                        ' -1 leaves no image selected, whereas NewFestivalButton_Click selects
                        ' "none".
                        ImageBox.SelectedIndex = -1
                        FestivalList.Items.Remove(FestivalList.Items.Item(FestivalList.SelectedIndex))
                        Exit For
                    End If
                Next i
            End If
            ' Recounts after either branch so the label matches the list.
            Count_Totalfestivals()

        Catch ex As Exception
            CryptoHelper.ReportError("Err:" & ex.Message & vbCrLf & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads the slot whose name equals the selected row into the editor. If no slot matches, as
    ''' for a placeholder row, the editor is left as it was.
    ''' </summary>
    Private Sub FestivalList_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles FestivalList.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        Dim i As Integer = 0
        Dim ii As Integer = 0
        Try
            For i = 0 To 20
                If CStr(FestivalList.SelectedItem) = AppState.TextList168(i) Then
                    FestivalNameBox.Text = AppState.TextList168(i)
                    ArtistDatePicker.Text = AppState.StampList38(i)
                    DaysUpDown.Text = AppState.IntList335(i)
                    ' Finds the stored genre by text among the GenreBox items; if none matches,
                    ' the previous selection stays.
                    For ii = 0 To GenreBox.Items.Count - 1
                        If GenreBox.Items.Item(ii).ToString = AppState.TextList169(i) Then
                            GenreBox.SelectedItem = GenreBox.Items.Item(ii).ToString
                            Exit For
                        End If
                    Next
                    ' Reverses the code mapping used in Save and AddItemtoArray_Festivals; an
                    ' unknown code leaves ContinentBox unchanged.
                    If AppState.TextList170(i) = "US" Then
                        ContinentBox.SelectedIndex = 0
                    ElseIf AppState.TextList170(i) = "EU" Then
                        ContinentBox.SelectedIndex = 1
                    ElseIf AppState.TextList170(i) = "SO" Then
                        ContinentBox.SelectedIndex = 2
                    ElseIf AppState.TextList170(i) = "AU" Then
                        ContinentBox.SelectedIndex = 3
                    End If
                    QualityUpDown.Text = AppState.IntList338(i)
                    HeadlinersUpDown.Text = AppState.IntList337(i)
                    PerformersUpDown.Text = AppState.IntList336(i)
                    If Not AppState.TextList171(i) = String.Empty Then
                        ' The image is matched by each item's ToString text, the same text Save
                        ' stores. A stored image that is no longer in the folder leaves the
                        ' previous selection.
                        For ii = 0 To ImageBox.Items.Count - 1
                            If ImageBox.Items.Item(ii).ToString = AppState.TextList171(i) Then
                                ImageBox.SelectedIndex = ii
                                Exit For
                            End If
                        Next
                    ElseIf AppState.TextList171(i) = String.Empty Then
                        ' An empty stored image selects the "none" entry at index 0.
                        ImageBox.SelectedIndex = 0
                    End If


                    Exit For
                End If
            Next i
        Catch ex As Exception
            CryptoHelper.ReportError("Err:" & ex.Message & vbCrLf & ex.ToString)
        Finally
            i = Nothing
            ii = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Validates the editor, then either updates the slot whose name matches the selected row, or
    ''' stores a new festival in the first free slot and rebuilds the list.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles SaveButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        Dim i As Integer = 0
        Dim _addItemtoarray As Boolean = False
        Dim _update As Boolean = False
        Try
            ' And evaluates every part, so each CInt runs, and a non-numeric value throws and is
            ' reported by the Catch. Days, quality, headliners and performers must each be at
            ' least 1; for example, quality 0 shows the missing-values message.
            If FestivalNameBox.Text <> String.Empty And
                               ArtistDatePicker.Text <> String.Empty And
                               CInt(DaysUpDown.Text) > 0 And CInt(QualityUpDown.Text) > 0 And
                               CInt(HeadlinersUpDown.Text) > 0 And CInt(PerformersUpDown.Text) > 0 Then

                ' A row must be selected and ContinentBox must have a selection; otherwise a
                ' message is shown and nothing is stored.
                If Not (System.Convert.ToString(FestivalList.SelectedItem) = String.Empty) Then
                    If Not (System.Convert.ToString(ContinentBox.SelectedItem) = String.Empty) Then
                        _addItemtoarray = True
                    Else
                        MsgBox("No genre selected.")
                    End If

                Else
                    MsgBox("No festivals selected.")
                End If
            Else
                MsgBox("Required values are missing or to low, check add again.")
            End If

            If _addItemtoarray = True Then
                If Not FestivalNameBox.Text = String.Empty Then
                    ' An existing festival is found by the selected row's text and updated in
                    ' place. This path returns before the duplicate-name check and the reload, so
                    ' that check applies only to new festivals.
                    For i = 0 To 20
                        If AppState.TextList168(i) = FestivalList.SelectedItem Then
                            AddItemtoArray_Festivals(i)
                            Exit Sub
                        End If

                    Next i
                    ' Reached for a placeholder row or for a row whose text matches no slot; a new
                    ' name equal to a saved one is refused.
                    For i = 0 To 20
                        If AppState.TextList168(i) = FestivalNameBox.Text Then
                            MsgBox("A festival with this name already exists.")
                            Exit Sub
                        End If
                    Next i

                    ' Fills the first free slot, where Nothing counts as free; for example, with
                    ' slots 0 and 2 filled and slot 1 freed by a delete, the new record goes to
                    ' slot 1. If all 21 slots are filled, nothing is stored, but the list is still
                    ' rebuilt below.
                    For i = 0 To 20
                        If AppState.TextList168(i) = String.Empty Then
                            AppState.TextList168(i) = FestivalNameBox.Text
                            AppState.StampList38(i) = ArtistDatePicker.Text
                            AppState.IntList335(i) = CInt(DaysUpDown.Text)
                            AppState.TextList169(i) = GenreBox.SelectedItem.ToString
                            Select Case ContinentBox.SelectedIndex
                                Case 0 'North america
                                    AppState.TextList170(i) = "US"
                                Case 1 'Europe
                                    AppState.TextList170(i) = "EU"
                                Case 2 'South america
                                    AppState.TextList170(i) = "SO"
                                Case 3 'Australia
                                    AppState.TextList170(i) = "AU"
                            End Select
                            AppState.IntList336(i) = CInt(PerformersUpDown.Text)
                            AppState.IntList337(i) = CInt(HeadlinersUpDown.Text)
                            AppState.IntList338(i) = CInt(QualityUpDown.Text)


                            If ImageBox.SelectedIndex = -1 Or ImageBox.SelectedIndex = 0 Then
                                AppState.TextList171(i) = String.Empty
                            Else
                                AppState.TextList171(i) = ImageBox.SelectedItem.ToString
                            End If

                            ' Renames the placeholder row, although the rebuild below replaces the
                            ' list anyway.
                            FestivalList.Items.Item(FestivalList.SelectedIndex) = FestivalNameBox.Text

                            Exit For
                        End If

                    Next i


                    ' Rebuilding in slot order drops any unsaved placeholder rows.
                    ' LoadImage_festivals must follow, because the rebuild empties ImageBox down
                    ' to "none".
                    Reload_traderarray(String.Empty)
                    LoadImage_festivals()
                    ' Selects the row of the festival just stored, wherever its slot puts it.
                    FestivalList.SelectedIndex = FestivalList.Items.IndexOf(FestivalNameBox.Text)

                End If

            End If

        Catch ex As Exception
            CryptoHelper.ReportError("Err:" & ex.Message & vbCrLf & ex.ToString)
        Finally
            i = 0
            _addItemtoarray = Nothing
            _update = Nothing

        End Try
    End Sub
#End Region

#Region "Back and sort"
    ''' <summary>
    ''' Sets CryptoHelper.ConfigText to "ControlSelectNewOrEdit" and raises IsConfigured. Nothing is
    ''' written to AppState here, so unsaved editor values are not kept.
    ''' </summary>
    Private Sub GoBackButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles GoBackButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-gb", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-gb", True)
        CryptoHelper.ConfigText = "ControlSelectNewOrEdit"
        CryptoHelper.IsConfigured = True
    End Sub

    ''' <summary>
    ''' The button's label holds the toggle state. "Sort A-Z" lists the festivals by name and
    ''' relabels the button; "Sort Z-A" returns to slot order and relabels it; any other label text
    ''' does nothing. Both paths reload the images, because Reload_traderarray empties ImageBox.
    ''' </summary>
    Private Sub AlphabeticalButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles AlphabeticalButton.Click
        If AlphaText.Text = "Sort A-Z" Then
            Reload_traderarray("Alphabetically")
            LoadImage_festivals()
            AlphaText.Text = "Sort Z-A"
        ElseIf AlphaText.Text = "Sort Z-A" Then
            Reload_traderarray(String.Empty)
            LoadImage_festivals()
            AlphaText.Text = "Sort A-Z"
        End If
    End Sub

#End Region

End Class
End Namespace
