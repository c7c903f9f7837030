' Edits producer records that live in parallel, slot-indexed AppState arrays, scanning slots 0 to
' 500 and using the name in TextList70 as the key that links each list entry to its slot. On load
' the fixed choice lists are filled and LProducers is built from the non-empty names. Selecting an
' entry copies the first slot with that name into the input controls, and Save writes the inputs
' back either into the slot named by the selection or into the first empty slot. Changing the type
' in CboContinent refills CboCountry through ProducersGenreRefresh, and LoadArticle depends on
' that refill before it selects the stored value. Every method except SortArticles sets de-DE
' culture on the thread so numbers and dates are shown and parsed in one format, and the methods
' with a Try block send exceptions to CryptoHelper.ReportBug instead of letting them propagate.
Imports System.Threading
Imports System.Windows


Namespace ElleRia._1
Public NotInheritable Class Control_Edit_Producers
    ''' <summary>
    ''' Row count of LProducers as last taken by ProducersStatistik; CreateNewArticle refreshes it
    ''' right before checking it against the 500 limit, so an old value never decides that check.
    ''' </summary>
    Private producerCount As Integer
    Dim CDateTag As String


    ' Tag Routine
    Private Sub ProducersStatistik() Handles BProducerDetails.Click

        ' With de-DE on the current thread, later CInt, CLng, CDate and CStr calls use German
        ' number and date formats; each method repeats it so the format holds whichever one runs
        ' first.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)



        ' Here and in the other Try blocks, an exception is passed as message plus full text to
        ' CryptoHelper.ReportBug and then swallowed, so the steps after the failing line are
        ' skipped but the screen keeps running.
        Try

            producerCount = 0

            ' This counts list entries, not filled slots, so an unsaved "New" placeholder is
            ' counted too.
            producerCount = LProducers.Items.Count

            lblTotalArtists.Content = producerCount

        Catch ex As Exception

            CryptoHelper.ReportBug(ex.Message & "-" & ex.ToString)

        Finally

        End Try

    End Sub

    ' Change Genre List depending of Producer Type
    Private Sub ProducersGenreRefresh(ByVal CMediatype As String)

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Try

            ' Genres Book
            CboCountry.Items.Clear()

            ' The list is cleared first, so an unknown type string leaves it empty with nothing
            ' selected; each known type then rebuilds its own fixed list.
            If CMediatype = "Book" Then

                CboCountry.Items.Clear()
                CboCountry.Items.Add("Audio Book (Abridged)")
                CboCountry.Items.Add("Audio Book (Unabridged)")
                CboCountry.Items.Add("Audio Book (Language Learning)")
                CboCountry.Items.Add("Audio Book (Classics)")
                CboCountry.Items.Add("Audio Book (History)")
                CboCountry.Items.Add("Audio Book (Comedy)")
                CboCountry.Items.Add("Audio Book (Other)")

                ' For Book the last of the 7 entries is preselected, index 6, "Audio Book
                ' (Other)".
                CboCountry.SelectedIndex = CboCountry.Items.Count - 1

                Exit Sub

            End If

            ' Genres Audio
            If CMediatype = "Audio" Then

                '1
                CboCountry.Items.Clear()
                CboCountry.Items.Add("Pop")
                '2
                CboCountry.Items.Add("Hip-Hop")
                '3
                CboCountry.Items.Add("Classical Music")
                '4
                CboCountry.Items.Add("Jazz")
                '5
                CboCountry.Items.Add("Soul")
                '6
                CboCountry.Items.Add("Soundtrack")
                '7
                CboCountry.Items.Add("Reggae & Dub")
                '8
                CboCountry.Items.Add("Hard Rock")
                '9
                CboCountry.Items.Add("Heavy Metal")
                '10
                CboCountry.Items.Add("Grunge")
                '11
                CboCountry.Items.Add("Hard Core")
                '12
                CboCountry.Items.Add("Progressive")
                '13
                CboCountry.Items.Add("Alternative")
                '14
                CboCountry.Items.Add("Punk")
                '15
                CboCountry.Items.Add("Latino")
                '16
                CboCountry.Items.Add("Country & Western")
                '17
                CboCountry.Items.Add("Folk")
                '18
                CboCountry.Items.Add("Children's")
                '19
                CboCountry.Items.Add("Dance")
                '20
                CboCountry.Items.Add("Disco")
                '21
                CboCountry.Items.Add("Funk")
                '22
                CboCountry.Items.Add("Kids' Music")
                '23
                CboCountry.Items.Add("Gospel")
                '24
                CboCountry.Items.Add("Techno")
                '25
                CboCountry.Items.Add("House")
                '26
                CboCountry.Items.Add("Rock & Roll")
                '27
                CboCountry.Items.Add("Rockabilly")
                '28
                CboCountry.Items.Add("Calypso")
                '29
                CboCountry.Items.Add("Dancehall")
                '30
                CboCountry.Items.Add("Easy Listening")
                '31
                CboCountry.Items.Add("New Wave")

                ' For Audio the last of the 31 entries, index 30, is preselected.
                CboCountry.SelectedIndex = CboCountry.Items.Count - 1

                Exit Sub

            End If

            ' Genres Type 3
            If CMediatype = "Type 3" Then

                CboCountry.Items.Clear()
                CboCountry.Items.Add("Genre 1")
                CboCountry.Items.Add("Genre 2")
                CboCountry.Items.Add("Genre 3")
                CboCountry.Items.Add("Genre 4")
                CboCountry.Items.Add("Genre 5")
                CboCountry.Items.Add("Genre 6")
                CboCountry.Items.Add("Genre 7")
                CboCountry.Items.Add("Genre 8")
                CboCountry.Items.Add("Genre 9")
                CboCountry.Items.Add("Genre 10")
                CboCountry.Items.Add("Genre 11")
                CboCountry.Items.Add("Genre 12")
                CboCountry.Items.Add("Genre 13")
                CboCountry.Items.Add("Genre 14")
                CboCountry.Items.Add("Genre 15")
                CboCountry.Items.Add("Genre 16")
                CboCountry.Items.Add("Genre 17")
                CboCountry.Items.Add("Genre 18")
                CboCountry.Items.Add("Genre 19")
                CboCountry.Items.Add("Genre 20")
                CboCountry.Items.Add("Genre 21")
                CboCountry.Items.Add("Genre 22")
                CboCountry.Items.Add("Genre 23")
                CboCountry.Items.Add("Genre 24")
                CboCountry.Items.Add("Genre 25")
                CboCountry.Items.Add("Genre 26")
                CboCountry.Items.Add("Genre 27")
                CboCountry.Items.Add("Genre 28")
                CboCountry.Items.Add("Genre 29")

                ' Unlike the other two types, Type 3 preselects its first entry.
                CboCountry.SelectedIndex = 0

            End If

        Catch ex As Exception

            CryptoHelper.ReportBug(ex.Message & "-" & ex.ToString)

        Finally

        End Try

    End Sub


    ' Save Routine 
    Private Sub ProducersSaveArticle(ByVal producerSlot As Integer)

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Try

            ' All seven inputs are converted before any AppState write, so a blank or non-numeric
            ' field, for example IRating holding "abc", throws here and leaves the slot untouched.
            Dim newCommercial As Integer = CInt(ICommercial.Text)
            Dim newFee As Long = CLng(IFee.Text)
            Dim newMarketing As Integer = CInt(IMarketing.Text)
            Dim newQuality As Integer = CInt(IQuality.Text)
            Dim newRating As Integer = CInt(IRating.Text)
            Dim newRoyalty As Integer = CInt(IRoyalty.Text)
            Dim newDate As Date = CDate(DProducerdate.Text)
            AppState.IntList182(producerSlot) = newCommercial
            AppState.LongList122(producerSlot) = newFee
            ' LongList123 has no input on this screen; every save through this method resets it to
            ' 0.
            AppState.LongList123(producerSlot) = 0
            AppState.IntList183(producerSlot) = newMarketing
            AppState.TextList70(producerSlot) = TxtProducername.Text
            AppState.IntList184(producerSlot) = newQuality
            AppState.IntList181(producerSlot) = newRating
            AppState.IntList185(producerSlot) = newRoyalty
            AppState.TextList71(producerSlot) = CStr(CboGenre.SelectedItem)
            AppState.TextList73(producerSlot) = CStr(CboContinent.SelectedItem)
            AppState.TextList74(producerSlot) = CStr(CboCountry.SelectedItem)
            AppState.StampList25(producerSlot) = newDate
            AppState.TextList72(producerSlot) = CStr(CboGender.SelectedItem)

            ' The list entry at the selected position is replaced with the saved name, so a
            ' renamed record shows its new name without a reload.
            LProducers.Items(LProducers.SelectedIndex) = AppState.TextList70(producerSlot)
            LProducers.Focus()

        Catch ex As Exception

            CryptoHelper.ReportBug(ex.Message & "-" & ex.ToString)

        Finally

        End Try

    End Sub

    ' Search Article
    Private Sub OpenArticlesByName(ByVal sortOrder As String)

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim TempArray() As String
        Dim i As Integer = 0

        ' ReDim gives 501 entries, indices 0 to 500, one per scanned slot, all starting as
        ' Nothing.
        ReDim TempArray(500)

        Try

            LProducers.Items.Clear()

            ' An empty sortOrder lists names in slot order and "Sorted" lists them alphabetically;
            ' any other value leaves the list empty but still refills CboGenre below.
            If sortOrder = String.Empty Then

                ' VB string comparison treats Nothing and "" as equal, so slots cleared to Nothing
                ' by DeleteArticle are skipped just like never-used ones.
                For i = 0 To 500

                    ' Search: Only load Articles
                    If AppState.TextList70(i) <> (String.Empty) Then

                        ' Add
                        LProducers.Items.Add(AppState.TextList70(i))

                        ' Fill TempArray
                        For k As Integer = 0 To 500
                            If TempArray(k) = (String.Empty) Then
                                TempArray(k) = AppState.TextList70(i)
                                Exit For
                            End If
                        Next

                    End If
                Next

                ' Sort: Load ArticleNames
            ElseIf sortOrder = ("Sorted") Then

                For i = 0 To 500

                    ' Search: Only load Articles
                    If AppState.TextList70(i) <> (String.Empty) Then

                        ' Fill TempArray
                        For k As Integer = 0 To 500

                            ' Each name goes into the first still-empty TempArray entry, keeping
                            ' the names packed from index 0 in slot order before sorting.
                            If TempArray(k) = (String.Empty) Then
                                TempArray(k) = AppState.TextList70(i)
                                Exit For
                            End If

                        Next

                    End If

                Next

                ' Load TempArray, alphabetically
                Array.Sort(TempArray)

                ' Array.Sort ran on all 501 entries: Nothing entries come ahead of any name, and
                ' names compare under the current de-DE culture, so slots "Zoe", Nothing, "anna"
                ' end as Nothing, "anna", "Zoe".
                LProducers.Items.Clear()

                For k As Integer = 0 To 500

                    ' Search: Only load Articles
                    If TempArray(k) <> (String.Empty) Then
                        ' The Nothing entries that sorted to the front are filtered out here, so
                        ' only real names reach the list.
                        LProducers.Items.Add(TempArray(k))
                    End If

                Next
            End If

            ' CboGenre is rebuilt with 18 fixed entries on every reload, which also drops its
            ' current selection; LoadArticle and CreateNewArticle select into it by text or by
            ' position.
            CboGenre.Items.Clear()
            CboGenre.Items.Add("New")
            CboGenre.Items.Add("Twinkle")
            CboGenre.Items.Add("Bubble")
            CboGenre.Items.Add("Marbel")
            CboGenre.Items.Add("Quartz")
            CboGenre.Items.Add("Ruby")
            CboGenre.Items.Add("Emerald")
            CboGenre.Items.Add("Diamond")
            CboGenre.Items.Add("Artist")
            CboGenre.Items.Add("Author")
            CboGenre.Items.Add("Producer")
            CboGenre.Items.Add("Professor")
            CboGenre.Items.Add("Entry 13")
            CboGenre.Items.Add("Entry 14")
            CboGenre.Items.Add("Entry 15")
            CboGenre.Items.Add("Entry 16")
            CboGenre.Items.Add("Entry 17")
            CboGenre.Items.Add("Entry 18")

            ' Statistik
            ProducersStatistik()

        Catch ex As Exception

            CryptoHelper.ReportBug(ex.Message & "-" & ex.ToString)

        Finally
            i = 0
        End Try

    End Sub

    ' Go Back
    Private Sub GoBack(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BGoBack.Click

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        ' Only these two CryptoHelper values are set; nothing is saved here, so edits not yet
        ' saved stay out of AppState.
        CryptoHelper.ConfigText = "Artists_Load"
        CryptoHelper.IsConfigured = True

    End Sub

    ' Setup Values
    Private Sub ProducerLoadDetails(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        ' Required Elements
        CboGender.Items.Clear()
        ' The order matters: LoadArticle maps "Male" to index 0 and "Female" to index 1.
        CboGender.Items.Add("Male")
        CboGender.Items.Add("Female")

        ' Types
        CboContinent.Items.Clear()
        ' Book, Audio, Type 3 must stay in this order because ProducersTypeChanged turns
        ' SelectedIndex 0, 1, 2 back into these names; the types are filled before the producer
        ' list so LoadArticle can find stored types.
        CboContinent.Items.Add("Book")
        CboContinent.Items.Add("Audio")
        CboContinent.Items.Add("Type 3")

        ' Overall
        OpenArticlesByName(String.Empty)

    End Sub

    ' New Article
    Private Sub CreateNewArticle(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BNewProducers.Click

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Try

            ' Must run first: it refreshes producerCount with the current row count used by
            ' the limit check below.
            ProducersStatistik()

            ' Up to 500 list entries are allowed; at 500 the message is shown and nothing else
            ' changes.
            If producerCount < 500 Then

                ' The "New" placeholder uses no slot; SaveArticle claims an empty slot only when
                ' it is saved.
                LProducers.Items.Add("New")

                TxtProducername.Text = String.Empty
                ' The default date is 20 years before now, written by CStr in de-DE format so
                ' CDate can read it back on save.
                DProducerdate.Text = CStr(Now.AddYears(-20))

                IRating.Text = String.Empty
                IQuality.Text = String.Empty
                IMarketing.Text = String.Empty
                ICommercial.Text = String.Empty
                IRoyalty.Text = String.Empty

                CboGender.SelectedIndex = 0
                ' Setting index 0 raises ProducersTypeChanged only if the index actually changes,
                ' so the explicit Book refresh below fills CboCountry even when it was already 0.
                CboContinent.SelectedIndex = 0
                ProducersGenreRefresh("Book")
                ' Overrides the Book default of the last entry, picking "Audio Book (Abridged)".
                CboCountry.SelectedIndex = 0

                IFee.Text = "0"

                CboGenre.SelectedIndex = 0

                ' Selecting the placeholder raises LoadArticle, which finds no slot named "New"
                ' unless one exists, so the inputs keep the blank values set above.
                LProducers.SelectedItem = LProducers.Items(LProducers.Items.Count - 1)
                LProducers.Focus()

            Else

                MsgBox("The maximum number of producers has been reached.", MsgBoxStyle.OkOnly)

            End If

        Catch ex As Exception

            CryptoHelper.ReportBug(ex.Message & "-" & ex.ToString)

        Finally

        End Try

    End Sub

    ' Delete Article
    Private Sub DeleteArticle(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BDeleteProducers.Click

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim producerSlot As Integer = 0

        Try

            ' Cancel New Entry
            If CType(LProducers.SelectedItem, String) = ("New") Then

                ' A placeholder has no slot behind it, so it is only removed from the list.
                LProducers.Items.Remove(LProducers.Items.Item(LProducers.SelectedIndex))

            Else

                ' Set to Nothing
                For producerSlot = 0 To 500

                    ' The slot is found by the selected list name, and only the first slot with
                    ' that name is cleared. Setting the name to Nothing makes the slot count as
                    ' free for SaveArticle.
                    If Not CStr(LProducers.SelectedItem) = String.Empty AndAlso AppState.TextList70(producerSlot) = CType(LProducers.SelectedItem, String) Then

                        ' Numeric fields are reset to 0 and the text and date fields to Nothing.
                        AppState.IntList182(producerSlot) = 0
                        AppState.LongList122(producerSlot) = 0
                        AppState.LongList123(producerSlot) = 0
                        AppState.IntList183(producerSlot) = 0
                        AppState.TextList70(producerSlot) = Nothing
                        AppState.IntList184(producerSlot) = 0
                        AppState.IntList181(producerSlot) = 0
                        AppState.IntList185(producerSlot) = 0
                        AppState.TextList72(producerSlot) = Nothing
                        AppState.StampList25(producerSlot) = Nothing
                        AppState.TextList73(producerSlot) = Nothing
                        AppState.TextList74(producerSlot) = Nothing

                        'Eingabe entfernen
                        TxtProducername.Text = String.Empty

                        IRating.Text = String.Empty
                        IQuality.Text = String.Empty
                        IMarketing.Text = String.Empty
                        ICommercial.Text = String.Empty
                        IRoyalty.Text = String.Empty


                        ' Remove Producers from Listbox 
                        TxtProducername.Text = String.Empty
                        ' Removing the selected entry clears the selection and raises LoadArticle;
                        ' with Nothing selected, VB equality matches the first empty slot, so its
                        ' zero values appear in the inputs.
                        LProducers.Items.Remove(LProducers.Items.Item(LProducers.SelectedIndex))

                        Exit For

                    End If
                Next

            End If

        Catch ex As Exception

            CryptoHelper.ReportBug(ex.Message & "-" & ex.ToString)

        Finally

            producerSlot = 0

        End Try

    End Sub

    ' Load Details 
    Private Sub LoadArticle(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles LProducers.SelectionChanged

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim z As Integer = 0
        Dim currentGenreLoop As Integer = 0

        ' Only the first slot whose name equals the selected text is loaded; with duplicate names,
        ' later slots are never shown.
        Try

            ' Search: Only load Articles
            For z = 0 To 500

                ' Swtich Articles
                If CType(LProducers.SelectedItem, String) = AppState.TextList70(z) Then

                    ' Main Details
                    TxtProducername.Text = AppState.TextList70(z)

                    ' Statistik
                    IRating.Text = CStr(AppState.IntList181(z))
                    IQuality.Text = CStr(AppState.IntList184(z))
                    IRating.Text = CStr(AppState.IntList181(z))
                    IMarketing.Text = CStr(AppState.IntList183(z))
                    ICommercial.Text = CStr(AppState.IntList182(z))
                    IRoyalty.Text = CStr(AppState.IntList185(z))
                    ' The fee and the date below are formatted under de-DE, the same culture
                    ' SaveArticle parses them with, so an unchanged record survives a save.
                    IFee.Text = CStr(AppState.LongList122(z))

                    ' Rubric
                    DProducerdate.Text = CStr(AppState.StampList25(z))

                    ' A Nothing or "" gender, which VB treats as equal, falls back to index 0; any
                    ' other text keeps the previous selection.
                    Select Case AppState.TextList72(z)
                        Case (String.Empty)
                            CboGender.SelectedIndex = 0
                        Case "Male"
                            CboGender.SelectedIndex = 0
                        Case "Female"
                            CboGender.SelectedIndex = 1
                    End Select

                    ' Continent
                    For currentGenreLoop = 0 To (CboContinent.Items.Count - 1)
                        ' Setting SelectedIndex here raises ProducersTypeChanged, which refills
                        ' CboCountry for that type; the search below needs that list to be
                        ' current, so these two loops must stay in this order.
                        If CboContinent.Items.Item(currentGenreLoop) = AppState.TextList73(z) Then
                            CboContinent.SelectedIndex = currentGenreLoop
                            Exit For
                        End If
                    Next ' currentGenreLoop

                    ' country
                    For currentGenreLoop = 0 To (CboCountry.Items.Count - 1)
                        ' If no entry matches, the refill's default stays selected, for example
                        ' "Audio Book (Other)" for Book.
                        If CboCountry.Items.Item(currentGenreLoop) = AppState.TextList74(z) Then
                            CboCountry.SelectedIndex = currentGenreLoop
                            Exit For
                        End If
                    Next ' currentGenreLoop

                    ' Genre
                    If AppState.TextList71(z) = Nothing Then
                        ' In VB the = Nothing test is also true for "", so both fall back to the
                        ' first entry, "New".
                        CboGenre.SelectedIndex = 0
                    Else
                        For currentGenreLoop = 0 To (CboGenre.Items.Count - 1)
                            If CboGenre.Items(currentGenreLoop).ToString = AppState.TextList71(z) Then
                                CboGenre.SelectedIndex = currentGenreLoop
                                Exit For
                            End If
                        Next 'currentGenreLoop
                    End If


                    ' Leaves the slot loop at the first match, so later slots with the same name
                    ' are not read.
                    Exit For

                End If
            Next ' z

        Catch ex As Exception

            CryptoHelper.ReportBug(ex.Message & "-" & ex.ToString)

        Finally

            z = 0
            currentGenreLoop = 0

        End Try

    End Sub

    ' Save Details 
    Private Sub SaveArticle(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BSave.Click

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim producerSlot As Integer = 0

        ' Nothing is saved while the name box is empty.
        Try

            ' Security: Search for empty Fields
            If TxtProducername.Text <> (String.Empty) And TxtProducername.Text <> (String.Empty) Then

                ' Search: Article exist
                For producerSlot = 0 To 500

                    ' The slot is found by the name selected in the list, not the name in the text
                    ' box, so an existing record can be renamed in place; a "New" placeholder
                    ' finds no slot and falls through to the empty-slot search.
                    If AppState.TextList70(producerSlot) <> String.Empty AndAlso AppState.TextList70(producerSlot) = LProducers.SelectedItem Then

                        ' Speichern
                        ProducersSaveArticle(producerSlot)

                        Exit Sub

                    End If

                Next 'producerSlot

                ' Save Values : Add New Entry
                For producerSlot = 0 To 500

                    ' The first slot whose name is Nothing or "" takes the new record; if every
                    ' scanned slot is filled, the click ends without a message.
                    If AppState.TextList70(producerSlot) = (String.Empty) Then

                        ' Parsing comes before any write, so a bad number or date throws before
                        ' the slot is claimed and it stays free.
                        Dim newCommercial As Integer = CInt(ICommercial.Text)
                        Dim newFee As Long = CLng(IFee.Text)
                        Dim newMarketing As Integer = CInt(IMarketing.Text)
                        Dim newQuality As Integer = CInt(IQuality.Text)
                        Dim newRating As Integer = CInt(IRating.Text)
                        Dim newRoyalty As Integer = CInt(IRoyalty.Text)
                        Dim newDate As Date = CDate(DProducerdate.Text)

                        ' Main Details
                        AppState.IntList182(producerSlot) = newCommercial
                        AppState.LongList122(producerSlot) = newFee
                        AppState.LongList123(producerSlot) = 0
                        AppState.IntList183(producerSlot) = newMarketing
                        ' Writing the name is what marks this slot as used for every later search.
                        AppState.TextList70(producerSlot) = TxtProducername.Text

                        ' Statistik
                        AppState.IntList184(producerSlot) = newQuality
                        AppState.IntList181(producerSlot) = newRating
                        AppState.IntList185(producerSlot) = newRoyalty

                        AppState.TextList71(producerSlot) = CStr(CboGenre.SelectedItem)
                        AppState.TextList73(producerSlot) = CStr(CboContinent.SelectedItem)
                        AppState.TextList74(producerSlot) = CStr(CboCountry.SelectedItem)

                        AppState.StampList25(producerSlot) = newDate
                        AppState.TextList72(producerSlot) = CStr(CboGender.SelectedItem)

                        ' Replaces the placeholder text with the typed name before the list is
                        ' rebuilt below.
                        If LProducers.SelectedIndex >= 0 Then LProducers.Items(LProducers.SelectedIndex) = TxtProducername.Text

                        ' Update List
                        If TxtAlpha.Text = "by ID" Then
                            ' TxtAlpha shows the label of the next toggle, so "by ID" means the
                            ' list is currently alphabetical and is rebuilt sorted.
                            OpenArticlesByName("Sorted")
                        Else
                            OpenArticlesByName(String.Empty)
                        End If

                        ' Select the saved entry
                        LProducers.SelectedItem = AppState.TextList70(producerSlot)

                        Exit For

                    End If
                Next 'producerSlot

            End If

        Catch ex As Exception

            CryptoHelper.ReportBug(ex.Message & "-" & ex.ToString)

        Finally

            producerSlot = 0

        End Try

    End Sub

    ' Change Type
    Private Sub ProducersTypeChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles CboContinent.SelectionChanged

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Try

            ' The indices follow the order in which ProducerLoadDetails added the types; -1, seen
            ' when nothing is selected, matches no case and leaves CboCountry as it is.
            Select Case CboContinent.SelectedIndex
                Case 0
                    ProducersGenreRefresh("Book")
                Case 1
                    ProducersGenreRefresh("Audio")
                Case 2
                    ProducersGenreRefresh("Type 3")
            End Select

        Catch ex As Exception

            CryptoHelper.ReportBug(ex.Message & "-" & ex.ToString)

        Finally

        End Try

    End Sub

    ' Alphabetically 
    Private Sub SortArticles(sender As Object, e As RoutedEventArgs) Handles BAlphabetically.Click

        ' TxtAlpha names the order the next click will apply and is flipped after each reload; any
        ' other text makes the click do nothing.
        If TxtAlpha.Text = "Alphabetically" Then

            OpenArticlesByName("Sorted")
            TxtAlpha.Text = "by ID"

        ElseIf TxtAlpha.Text = "by ID" Then

            OpenArticlesByName(String.Empty)
            TxtAlpha.Text = "Alphabetically"

        End If

    End Sub

End Class
End Namespace
