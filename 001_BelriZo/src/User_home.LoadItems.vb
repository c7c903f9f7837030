' Rebuilds the eight-slot question view of the user home control from the shared SessionTables
' arrays. It first blanks every slot and the parallel Item arrays, then copies session entries
' with a non-empty note into those arrays, highest session index first, keeping only pinned
' entries when the sort-order box is checked. Unless only a refresh is asked for, it then rebuilds
' the subject drop-down from the distinct categories of the copied entries. Eight near-identical
' loops then fill the slots in turn, each continuing its search from the index the previous slot
' stopped at, so one loop counter carries state between them and the loops must stay in this
' order. Any exception is logged and swallowed, leaving the slots that were not yet reached blank.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public NotInheritable Class User_home
    Inherits UserControl

    ''' <summary>
    ''' One text per item index 0 to 1000, filled from SessionTables.SessionPaths in step with the
    ''' other Item arrays; the 1001 elements match the loop bound of 1000 used throughout this
    ''' method.
    ''' </summary>
    Dim ItemImageTexts(1000) As String

    ''' <summary>
    ''' Loads the named Q&A's for the 8 userinterface areas
    ''' </summary>
    Private Sub LoadItems(ByVal RefreshFilter As Boolean)
        ' Sets the culture of the calling thread, which must be the thread owning these controls
        ' since they are touched directly; the setting outlives this call and applies to every
        ' later formatting and parsing on that thread.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-GB", True)
        ' m_intCurrentRowQuestionsBox is reused by every loop below; in the eight slot loops its
        ' value after one loop is the starting point of the next, so nothing may assign it between
        ' them.
        Dim m_intCurrentRowQuestionsBox As Integer = 0
        Dim m_intCurrentRowFilterQuestionsBox As Integer = 0
        Dim m_intCurrentRowAnswerBox As Integer = 0
        ' Eight separate bitmaps, one per slot: a BitmapImage can go through BeginInit and EndInit
        ' only once, so one instance could not be loaded with a second file.
        Dim m_bitmapQuestionImage As New BitmapImage
        Dim m_bitmapQuestionImage2 As New BitmapImage
        Dim m_bitmapQuestionImage3 As New BitmapImage
        Dim m_bitmapQuestionImage4 As New BitmapImage
        Dim m_bitmapQuestionImage5 As New BitmapImage
        Dim m_bitmapQuestionImage6 As New BitmapImage
        Dim m_bitmapQuestionImage7 As New BitmapImage
        Dim m_bitmapQuestionImage8 As New BitmapImage
        ' Set for each candidate entry in the slot loops to record whether it passes the subject
        ' filter.
        Dim m_bInFilteredSubject As Boolean = False

        Try
            ' Reset here and again just before the slot loops; the second reset is the value the
            ' first slot loop actually reads.
            SlotOffset = 0
            'Eerst alles leegmaken
            NewsImage1.Source = Nothing
            ' All eight slots are blanked first; any slot whose search below finds no entry keeps
            ' this empty, hidden, unchecked state. FontWeight is not reset here.
            NewsImage2.Source = Nothing
            NewsImage3.Source = Nothing
            NewsImage4.Source = Nothing
            NewsImage5.Source = Nothing
            NewsImage6.Source = Nothing
            NewsImage7.Source = Nothing
            NewsImage8.Source = Nothing
            NewsLabel1.Content = String.Empty
            NewsLabel2.Content = String.Empty
            NewsLabel3.Content = String.Empty
            NewsLabel4.Content = String.Empty
            NewsLabel5.Content = String.Empty
            NewsLabel6.Content = String.Empty
            NewsLabel7.Content = String.Empty
            NewsLabel8.Content = String.Empty
            ' Labels and check boxes are hidden, not only emptied, so unfilled slots show nothing;
            ' a slot loop makes them visible again only when it assigns an entry.
            NewsLabel1.Visibility = Windows.Visibility.Hidden
            NewsLabel2.Visibility = Windows.Visibility.Hidden
            NewsLabel3.Visibility = Windows.Visibility.Hidden
            NewsLabel4.Visibility = Windows.Visibility.Hidden
            NewsLabel5.Visibility = Windows.Visibility.Hidden
            NewsLabel6.Visibility = Windows.Visibility.Hidden
            NewsLabel7.Visibility = Windows.Visibility.Hidden
            NewsLabel8.Visibility = Windows.Visibility.Hidden
            NewsCheck1.IsChecked = False
            NewsCheck2.IsChecked = False
            NewsCheck3.IsChecked = False
            NewsCheck4.IsChecked = False
            NewsCheck5.IsChecked = False
            NewsCheck6.IsChecked = False
            NewsCheck7.IsChecked = False
            NewsCheck8.IsChecked = False
            NewsCheck1.Visibility = Windows.Visibility.Hidden
            NewsCheck2.Visibility = Windows.Visibility.Hidden
            NewsCheck3.Visibility = Windows.Visibility.Hidden
            NewsCheck4.Visibility = Windows.Visibility.Hidden
            NewsCheck5.Visibility = Windows.Visibility.Hidden
            NewsCheck6.Visibility = Windows.Visibility.Hidden
            NewsCheck7.Visibility = Windows.Visibility.Hidden
            NewsCheck8.Visibility = Windows.Visibility.Hidden
            ' NewsItemLabel holds the Item index a slot shows; clearing it means an unfilled slot
            ' points at no entry.
            NewsItemLabel1.Content = String.Empty
            NewsItemLabel2.Content = String.Empty
            NewsItemLabel3.Content = String.Empty
            NewsItemLabel4.Content = String.Empty
            NewsItemLabel5.Content = String.Empty
            NewsItemLabel6.Content = String.Empty
            NewsItemLabel7.Content = String.Empty
            NewsItemLabel8.Content = String.Empty

            ' ItemCount is rebuilt from zero by the copy loop; it counts copied entries, not the
            ' ones that later pass the subject filter.
            ItemCount = 0

            ' Clearing is required before copying: each entry is placed at the first position
            ' whose ItemNames is empty, so a stale name from an earlier call would make that
            ' position be skipped and shift the entries after it.
            For m_intCurrentRowFilterQuestionsBox = 0 To 1000
                ItemNames(m_intCurrentRowFilterQuestionsBox) = Nothing
                ItemDates(m_intCurrentRowFilterQuestionsBox) = Nothing
                ItemCodes(m_intCurrentRowFilterQuestionsBox) = Nothing
                ImagePaths(m_intCurrentRowFilterQuestionsBox) = Nothing
                ItemTags(m_intCurrentRowFilterQuestionsBox) = Nothing
                ItemFlags(m_intCurrentRowFilterQuestionsBox) = Nothing
                IsBoldItem(m_intCurrentRowFilterQuestionsBox) = Nothing
                ItemCategories(m_intCurrentRowFilterQuestionsBox) = Nothing
                ItemStates(m_intCurrentRowFilterQuestionsBox) = Nothing
                ItemNotes(m_intCurrentRowFilterQuestionsBox) = Nothing
                ItemImageTexts(m_intCurrentRowFilterQuestionsBox) = Nothing
            Next

            'Loop door de volle NamedQuestions lijst en toon alles onder elkaar in de Filtered-Named-Questions listbox
            'Probeer netjes de lijst aflopend op datum namen te tonen
            Dim m_BlnCurrentSortSetting As Boolean = True
            ' IsChecked is a nullable Boolean: when it is True only pinned entries are copied;
            ' when it is False or Nothing the comparison is not True and the Else branch copies
            ' every entry with a note.
            If QuestionListSortOrder.IsChecked = m_BlnCurrentSortSetting Then

                ' Walking the session arrays from 1000 down while filling Item positions from 0 up
                ' reverses the order: with notes only at session indices 3, 7 and 10, ItemNames(0)
                ' gets entry 10, ItemNames(1) gets 7 and ItemNames(2) gets 3, and ItemCount ends
                ' at 3.
                For m_intCurrentRowQuestionsBox = 1000 To 0 Step -1

                    ' An entry qualifies here only if its note is non-empty and it is pinned; in
                    ' Visual Basic a Nothing string compares equal to String.Empty, so unset notes
                    ' are skipped as well.
                    If Not SessionTables.SessionNotes(m_intCurrentRowQuestionsBox) = String.Empty And SessionTables.SessionPinned(m_intCurrentRowQuestionsBox) Then

                        'We boeken in de FilteredNamedQuestionList, deze is gesorteerd op datum, nieuwste eerst
                        'We moeten dus eerst lege plaatsen boven in zoeken.
                        For m_intCurrentRowFilterQuestionsBox = 0 To 1000
                            'En vinden een lege plaats
                            If ItemNames(m_intCurrentRowFilterQuestionsBox) = String.Empty Then
                                'en booken bovenin FilterList op volgorde van de sorted-named-list
                                ItemNames(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionNotes(m_intCurrentRowQuestionsBox)
                                ' Fields are renamed on the way: expiries become ItemDates, roles
                                ' ItemCodes, scopes ImagePaths (later used to build the slot image
                                ' path), origins ItemTags, labels ItemCategories (the subject
                                ' filter key), pinned becomes IsBoldItem, titles ItemNotes and
                                ' paths ItemImageTexts.
                                ItemDates(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionExpiries(m_intCurrentRowQuestionsBox)
                                ItemCodes(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionRoles(m_intCurrentRowQuestionsBox)
                                ImagePaths(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionScopes(m_intCurrentRowQuestionsBox)
                                ItemTags(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionOrigins(m_intCurrentRowQuestionsBox)
                                ItemFlags(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionFlagged(m_intCurrentRowQuestionsBox)
                                IsBoldItem(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionPinned(m_intCurrentRowQuestionsBox)
                                ItemCategories(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionLabels(m_intCurrentRowQuestionsBox)
                                ItemStates(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionMarked(m_intCurrentRowQuestionsBox)
                                ItemNotes(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionTitles(m_intCurrentRowQuestionsBox)
                                ItemImageTexts(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionPaths(m_intCurrentRowQuestionsBox)

                                ' Stop at the first free position, or the same session entry would
                                ' be written into every remaining empty position. Because
                                ' positions fill in order and each copied note is non-empty, the
                                ' free position found is always index ItemCount.
                                Exit For
                            End If

                        Next

                        'Counter+1
                        ItemCount = ItemCount + 1
                    End If

                Next

            Else

                ' Unfiltered branch: the same reverse copy, but every entry with a non-empty note
                ' is taken whether pinned or not.
                For m_intCurrentRowQuestionsBox = 1000 To 0 Step -1

                    If Not SessionTables.SessionNotes(m_intCurrentRowQuestionsBox) = String.Empty Then

                        'We boeken in de FilteredNamedQuestionList, deze is gesorteerd op datum, nieuwste eerst
                        'We moeten dus eerst lege plaatsen boven in zoeken.
                        For m_intCurrentRowFilterQuestionsBox = 0 To 1000
                            'En vinden een lege plaats
                            If ItemNames(m_intCurrentRowFilterQuestionsBox) = String.Empty Then
                                'en booken bovenin FilterList op volgorde van de sorted-named-list
                                ItemNames(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionNotes(m_intCurrentRowQuestionsBox)
                                ' Same field mapping as the pinned-only branch; a change to either
                                ' copy block has to be made in both.
                                ItemDates(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionExpiries(m_intCurrentRowQuestionsBox)
                                ItemCodes(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionRoles(m_intCurrentRowQuestionsBox)
                                ImagePaths(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionScopes(m_intCurrentRowQuestionsBox)
                                ItemTags(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionOrigins(m_intCurrentRowQuestionsBox)
                                ItemFlags(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionFlagged(m_intCurrentRowQuestionsBox)
                                IsBoldItem(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionPinned(m_intCurrentRowQuestionsBox)
                                ItemCategories(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionLabels(m_intCurrentRowQuestionsBox)
                                ItemStates(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionMarked(m_intCurrentRowQuestionsBox)
                                ItemNotes(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionTitles(m_intCurrentRowQuestionsBox)
                                ItemImageTexts(m_intCurrentRowFilterQuestionsBox) = SessionTables.SessionPaths(m_intCurrentRowQuestionsBox)

                                Exit For
                            End If

                        Next

                        'Counter+1
                        ItemCount = ItemCount + 1
                    End If

                Next

            End If

            ' With RefreshFilter True the drop-down keeps its items and selection, so a category
            ' that no longer occurs among the loaded entries stays listed; only False rebuilds it.
            If RefreshFilter = False Then
                'Vul de keuze uit Vragen Filter-Listbox met dit vakgebied (alleen als deze nog niet in de lijst staat)
                SubjectFilter.Items.Clear()
                ' The placeholder sits at index 0, which the slot loops treat like no selection
                ' and so show every subject. A category whose text equals this placeholder matches
                ' it in the scan below and is never added separately.
                SubjectFilter.Items.Add("<Alle vakken>")

                'We vullen de listbox oplopend met vakken
                For m_intCurrentRowQuestionsBox = 0 To 1000
                    ' Only loaded entries with a category contribute, in first-seen order: for
                    ' categories Math, Bio, Math at positions 0 to 2 the list becomes placeholder,
                    ' Math, Bio.
                    If ItemNames(m_intCurrentRowQuestionsBox) <> String.Empty And ItemCategories(m_intCurrentRowQuestionsBox) <> String.Empty Then
                        'We need to fill this listbox with the same subjects for appearence
                        'Loop through all items in filtername listbox
                        For m_intCurrentRowFilterQuestionsBox = 0 To SubjectFilter.Items.Count - 1

                            ' The subject is already listed, so the scan for this entry ends
                            ' without adding it.
                            If CStr(SubjectFilter.Items(m_intCurrentRowFilterQuestionsBox)) = ItemCategories(m_intCurrentRowQuestionsBox) Then
                                'Subjectname found breaking loop
                                Exit For
                            Else
                                ' Reaching the last item without a match means the subject is new.
                                ' Since the list always holds at least the placeholder, the scan
                                ' runs at least once for each qualifying entry.
                                If m_intCurrentRowFilterQuestionsBox = SubjectFilter.Items.Count - 1 Then
                                    'Combobox does not have the subjectname (last item is reached)
                                    'So we can add this subjectname to dropdown
                                    SubjectFilter.Items.Add(ItemCategories(m_intCurrentRowQuestionsBox))
                                    Exit For
                                End If
                            End If

                        Next

                    End If
                Next
            End If

            ' Page count uses floating division and rounds up: 17 items give 17 / 8 = 2.125, so
            ' Maximum 3, while 16 give exactly 2. It is based on ItemCount, so entries hidden by
            ' the subject filter still count.
            QuestionListSelector.Maximum = Math.Ceiling(ItemCount / 8)
            QuestionListSelector.Minimum = 1
            ' Shows the total of loaded entries, again ignoring the subject filter.
            AllQuestionsCounter.Content = CStr(ItemCount) & " open vragen"

            ' Because SlotOffset is forced to 0 here, the first slot loop always searches from
            ' index 0, whatever value an earlier call left.
            SlotOffset = 0

            ' Zero loaded entries swaps the tool canvas for the empty-state image and label; this
            ' depends on ItemCount alone, so a subject filter that matches nothing still shows the
            ' canvas with all slots blank.
            If ItemCount = 0 Then
                AdminToolsCanvas.Visibility = Windows.Visibility.Hidden
                NoEmailsImage.Visibility = Windows.Visibility.Visible
                NoEmailsLabel.Visibility = Windows.Visibility.Visible
            Else
                AdminToolsCanvas.Visibility = Windows.Visibility.Visible
                NoEmailsImage.Visibility = Windows.Visibility.Hidden
                NoEmailsLabel.Visibility = Windows.Visibility.Hidden
            End If

            ' Slot 1 searches from SlotOffset, and each later slot from just after the entry the
            ' slot before it found, for the first entry that passes the subject filter. Without a
            ' filter the entries are packed, so slot n shows entry SlotOffset + n - 1.
            For m_intCurrentRowQuestionsBox = SlotOffset To 1000
                'Laat alleen die Q&A's zien waar de via Filter aangepaste Listbox voor geselecteerd is (of als er niks is geselecteerd of de eerste regel "<alle vakken>" actief is dan alles wordt getoond)
                If Not ItemNames(m_intCurrentRowQuestionsBox) = String.Empty Then
                    ' Reset for each candidate so the result for the previous entry cannot carry
                    ' over.
                    m_bInFilteredSubject = False

                    ' SelectedIndex -1 means nothing chosen and 0 the placeholder; both let every
                    ' entry through. Otherwise the selected text must equal the entry's category.
                    If SubjectFilter.SelectedIndex = -1 Or SubjectFilter.SelectedIndex = 0 Then
                        m_bInFilteredSubject = True
                    ElseIf CStr(SubjectFilter.SelectedItem) = ItemCategories(m_intCurrentRowQuestionsBox) Then
                        m_bInFilteredSubject = True
                    End If

                    If m_bInFilteredSubject Then

                        ' Every filled slot is unchecked, so check marks from a previous page or
                        ' filter never carry over.
                        NewsLabel1.Content = ItemNames(m_intCurrentRowQuestionsBox)
                        NewsCheck1.IsChecked = False

                        ' The flag is reused with the value False: bold marking of pinned entries
                        ' applies only when the sort box is unchecked, where pinned and unpinned
                        ' entries are mixed. When it is checked every loaded entry is pinned and
                        ' FontWeight is left as it was.
                        m_BlnCurrentSortSetting = False
                        If QuestionListSortOrder.IsChecked = m_BlnCurrentSortSetting Then
                            If IsBoldItem(m_intCurrentRowQuestionsBox) Then
                                NewsLabel1.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel1.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel1.Visibility = Windows.Visibility.Visible
                        NewsCheck1.Visibility = Windows.Visibility.Visible
                        ' BeginInit and EndInit bracket the UriSource assignment; the file is
                        ' looked up under the Images folder of the application base directory
                        ' using the entry's ImagePaths value.
                        m_bitmapQuestionImage.BeginInit()
                        m_bitmapQuestionImage.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\Images\" & ImagePaths(m_intCurrentRowQuestionsBox), UriKind.Absolute)
                        m_bitmapQuestionImage.EndInit()
                        NewsImage1.Stretch = Stretch.Fill
                        NewsImage1.Source = m_bitmapQuestionImage
                        ' Records which Item index this slot shows, so the slot can be matched
                        ' back to the parallel arrays.
                        NewsItemLabel1.Content = m_intCurrentRowQuestionsBox
                        ' Exit For leaves the counter at the found index; the slot 2 loop starts
                        ' one past it.
                        Exit For

                    End If

                End If
            Next

            ' Slots 2 to 8 repeat the slot 1 logic, each starting just after the index the previous
            ' slot stopped at. A change to one slot has to be made in all eight.
            For m_intCurrentRowQuestionsBox = m_intCurrentRowQuestionsBox + 1 To 1000
                'Laat alleen die Q&A's zien waar de via Filter aangepaste Listbox voor geselecteerd is (of als er niks is geselecteerd of de eerste regel "<alle vakken>" actief is dan alles wordt getoond)
                If Not ItemNames(m_intCurrentRowQuestionsBox) = String.Empty Then
                    ' If slot 1 found nothing, its loop ran to completion and left the counter at
                    ' 1001, so this loop starts at 1002, never runs and leaves slot 2 blank; each
                    ' later slot then starts even higher and stays blank too.
                    m_bInFilteredSubject = False

                    If SubjectFilter.SelectedIndex = -1 Or SubjectFilter.SelectedIndex = 0 Then
                        m_bInFilteredSubject = True
                    ElseIf CStr(SubjectFilter.SelectedItem) = ItemCategories(m_intCurrentRowQuestionsBox) Then
                        m_bInFilteredSubject = True
                    End If

                    If m_bInFilteredSubject Then

                        NewsLabel2.Content = ItemNames(m_intCurrentRowQuestionsBox)
                        NewsCheck2.IsChecked = False

                        m_BlnCurrentSortSetting = False
                        If QuestionListSortOrder.IsChecked = m_BlnCurrentSortSetting Then
                            If IsBoldItem(m_intCurrentRowQuestionsBox) Then
                                NewsLabel2.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel2.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel2.Visibility = Windows.Visibility.Visible
                        NewsCheck2.Visibility = Windows.Visibility.Visible
                        m_bitmapQuestionImage2.BeginInit()
                        ' Its own bitmap instance, because each BitmapImage can be initialised
                        ' only once.
                        m_bitmapQuestionImage2.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\Images\" & ImagePaths(m_intCurrentRowQuestionsBox), UriKind.Absolute)
                        m_bitmapQuestionImage2.EndInit()
                        NewsImage2.Stretch = Stretch.Fill
                        NewsImage2.Source = m_bitmapQuestionImage2
                        NewsItemLabel2.Content = m_intCurrentRowQuestionsBox
                        Exit For

                    End If

                End If
            Next

            ' With subject Bio selected and categories Math, Bio, Math, Bio, Bio at positions 0 to
            ' 4, slot 1 stops at 1 and slot 2 at 3, so this loop starts at 4 and shows position 4;
            ' slots 4 to 8 then find nothing and stay blank.
            For m_intCurrentRowQuestionsBox = m_intCurrentRowQuestionsBox + 1 To 1000
                'Laat alleen die Q&A's zien waar de via Filter aangepaste Listbox voor geselecteerd is (of als er niks is geselecteerd of de eerste regel "<alle vakken>" actief is dan alles wordt getoond)
                If Not ItemNames(m_intCurrentRowQuestionsBox) = String.Empty Then
                    m_bInFilteredSubject = False

                    If SubjectFilter.SelectedIndex = -1 Or SubjectFilter.SelectedIndex = 0 Then
                        m_bInFilteredSubject = True
                    ElseIf CStr(SubjectFilter.SelectedItem) = ItemCategories(m_intCurrentRowQuestionsBox) Then
                        m_bInFilteredSubject = True
                    End If

                    If m_bInFilteredSubject Then

                        NewsLabel3.Content = ItemNames(m_intCurrentRowQuestionsBox)
                        NewsCheck3.IsChecked = False

                        m_BlnCurrentSortSetting = False
                        If QuestionListSortOrder.IsChecked = m_BlnCurrentSortSetting Then
                            If IsBoldItem(m_intCurrentRowQuestionsBox) Then
                                NewsLabel3.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel3.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel3.Visibility = Windows.Visibility.Visible
                        NewsCheck3.Visibility = Windows.Visibility.Visible
                        m_bitmapQuestionImage3.BeginInit()
                        m_bitmapQuestionImage3.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\Images\" & ImagePaths(m_intCurrentRowQuestionsBox), UriKind.Absolute)
                        m_bitmapQuestionImage3.EndInit()
                        NewsImage3.Stretch = Stretch.Fill
                        NewsImage3.Source = m_bitmapQuestionImage3
                        NewsItemLabel3.Content = m_intCurrentRowQuestionsBox
                        Exit For

                    End If

                End If
            Next

            ' As in every slot loop, the start value is evaluated once on entry from the index
            ' slot 3 stopped at; reordering these blocks would change which entries each slot
            ' shows.
            For m_intCurrentRowQuestionsBox = m_intCurrentRowQuestionsBox + 1 To 1000
                'Laat alleen die Q&A's zien waar de via Filter aangepaste Listbox voor geselecteerd is (of als er niks is geselecteerd of de eerste regel "<alle vakken>" actief is dan alles wordt getoond)
                If Not ItemNames(m_intCurrentRowQuestionsBox) = String.Empty Then
                    m_bInFilteredSubject = False

                    If SubjectFilter.SelectedIndex = -1 Or SubjectFilter.SelectedIndex = 0 Then
                        m_bInFilteredSubject = True
                    ElseIf CStr(SubjectFilter.SelectedItem) = ItemCategories(m_intCurrentRowQuestionsBox) Then
                        m_bInFilteredSubject = True
                    End If

                    If m_bInFilteredSubject Then

                        NewsLabel4.Content = ItemNames(m_intCurrentRowQuestionsBox)
                        NewsCheck4.IsChecked = False

                        m_BlnCurrentSortSetting = False
                        If QuestionListSortOrder.IsChecked = m_BlnCurrentSortSetting Then
                            If IsBoldItem(m_intCurrentRowQuestionsBox) Then
                                NewsLabel4.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel4.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel4.Visibility = Windows.Visibility.Visible
                        NewsCheck4.Visibility = Windows.Visibility.Visible
                        m_bitmapQuestionImage4.BeginInit()
                        m_bitmapQuestionImage4.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\Images\" & ImagePaths(m_intCurrentRowQuestionsBox), UriKind.Absolute)
                        m_bitmapQuestionImage4.EndInit()
                        NewsImage4.Stretch = Stretch.Fill
                        NewsImage4.Source = m_bitmapQuestionImage4
                        NewsItemLabel4.Content = m_intCurrentRowQuestionsBox
                        Exit For

                    End If

                End If
            Next

            ' Without a filter and with ten loaded entries, slots 1 to 4 stop at positions 0 to 3,
            ' so this loop shows position 4.
            For m_intCurrentRowQuestionsBox = m_intCurrentRowQuestionsBox + 1 To 1000
                'Laat alleen die Q&A's zien waar de via Filter aangepaste Listbox voor geselecteerd is (of als er niks is geselecteerd of de eerste regel "<alle vakken>" actief is dan alles wordt getoond)
                If Not ItemNames(m_intCurrentRowQuestionsBox) = String.Empty Then
                    m_bInFilteredSubject = False

                    If SubjectFilter.SelectedIndex = -1 Or SubjectFilter.SelectedIndex = 0 Then
                        m_bInFilteredSubject = True
                    ElseIf CStr(SubjectFilter.SelectedItem) = ItemCategories(m_intCurrentRowQuestionsBox) Then
                        m_bInFilteredSubject = True
                    End If

                    If m_bInFilteredSubject Then

                        NewsLabel5.Content = ItemNames(m_intCurrentRowQuestionsBox)
                        NewsCheck5.IsChecked = False

                        m_BlnCurrentSortSetting = False
                        If QuestionListSortOrder.IsChecked = m_BlnCurrentSortSetting Then
                            If IsBoldItem(m_intCurrentRowQuestionsBox) Then
                                NewsLabel5.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel5.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel5.Visibility = Windows.Visibility.Visible
                        NewsCheck5.Visibility = Windows.Visibility.Visible
                        ' An exception raised while building this image, or anywhere in a slot,
                        ' jumps to Catch, so the slots after it keep their cleared state and
                        ' SlotOffset stays 0.
                        m_bitmapQuestionImage5.BeginInit()
                        m_bitmapQuestionImage5.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\Images\" & ImagePaths(m_intCurrentRowQuestionsBox), UriKind.Absolute)
                        m_bitmapQuestionImage5.EndInit()
                        NewsImage5.Stretch = Stretch.Fill
                        NewsImage5.Source = m_bitmapQuestionImage5
                        NewsItemLabel5.Content = m_intCurrentRowQuestionsBox
                        Exit For

                    End If

                End If
            Next

            ' Slot 6 follows the same rules; NewsItemLabel6 and NewsImage6 are written only when
            ' an entry passes the filter.
            For m_intCurrentRowQuestionsBox = m_intCurrentRowQuestionsBox + 1 To 1000
                'Laat alleen die Q&A's zien waar de via Filter aangepaste Listbox voor geselecteerd is (of als er niks is geselecteerd of de eerste regel "<alle vakken>" actief is dan alles wordt getoond)
                If Not ItemNames(m_intCurrentRowQuestionsBox) = String.Empty Then
                    m_bInFilteredSubject = False

                    If SubjectFilter.SelectedIndex = -1 Or SubjectFilter.SelectedIndex = 0 Then
                        m_bInFilteredSubject = True
                    ElseIf CStr(SubjectFilter.SelectedItem) = ItemCategories(m_intCurrentRowQuestionsBox) Then
                        m_bInFilteredSubject = True
                    End If

                    If m_bInFilteredSubject Then

                        NewsLabel6.Content = ItemNames(m_intCurrentRowQuestionsBox)
                        NewsCheck6.IsChecked = False

                        m_BlnCurrentSortSetting = False
                        If QuestionListSortOrder.IsChecked = m_BlnCurrentSortSetting Then
                            If IsBoldItem(m_intCurrentRowQuestionsBox) Then
                                NewsLabel6.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel6.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel6.Visibility = Windows.Visibility.Visible
                        NewsCheck6.Visibility = Windows.Visibility.Visible
                        m_bitmapQuestionImage6.BeginInit()
                        m_bitmapQuestionImage6.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\Images\" & ImagePaths(m_intCurrentRowQuestionsBox), UriKind.Absolute)
                        m_bitmapQuestionImage6.EndInit()
                        NewsImage6.Stretch = Stretch.Fill
                        NewsImage6.Source = m_bitmapQuestionImage6
                        NewsItemLabel6.Content = m_intCurrentRowQuestionsBox
                        Exit For

                    End If

                End If
            Next

            ' Slot 7 starts one past the index slot 6 stopped at, or past 1000 when any earlier
            ' slot found nothing.
            For m_intCurrentRowQuestionsBox = m_intCurrentRowQuestionsBox + 1 To 1000
                'Laat alleen die Q&A's zien waar de via Filter aangepaste Listbox voor geselecteerd is (of als er niks is geselecteerd of de eerste regel "<alle vakken>" actief is dan alles wordt getoond)
                If Not ItemNames(m_intCurrentRowQuestionsBox) = String.Empty Then
                    m_bInFilteredSubject = False

                    If SubjectFilter.SelectedIndex = -1 Or SubjectFilter.SelectedIndex = 0 Then
                        m_bInFilteredSubject = True
                    ElseIf CStr(SubjectFilter.SelectedItem) = ItemCategories(m_intCurrentRowQuestionsBox) Then
                        m_bInFilteredSubject = True
                    End If

                    If m_bInFilteredSubject Then

                        NewsLabel7.Content = ItemNames(m_intCurrentRowQuestionsBox)
                        NewsCheck7.IsChecked = False

                        m_BlnCurrentSortSetting = False
                        If QuestionListSortOrder.IsChecked = m_BlnCurrentSortSetting Then
                            If IsBoldItem(m_intCurrentRowQuestionsBox) Then
                                NewsLabel7.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel7.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel7.Visibility = Windows.Visibility.Visible
                        NewsCheck7.Visibility = Windows.Visibility.Visible
                        m_bitmapQuestionImage7.BeginInit()
                        m_bitmapQuestionImage7.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\Images\" & ImagePaths(m_intCurrentRowQuestionsBox), UriKind.Absolute)
                        m_bitmapQuestionImage7.EndInit()
                        NewsImage7.Stretch = Stretch.Fill
                        NewsImage7.Source = m_bitmapQuestionImage7
                        NewsItemLabel7.Content = m_intCurrentRowQuestionsBox
                        Exit For

                    End If

                End If
            Next

            ' The last slot loop; the counter value it leaves is not read afterwards, apart from
            ' being reset in Finally.
            For m_intCurrentRowQuestionsBox = m_intCurrentRowQuestionsBox + 1 To 1000
                'Laat alleen die Q&A's zien waar de via Filter aangepaste Listbox voor geselecteerd is (of als er niks is geselecteerd of de eerste regel "<alle vakken>" actief is dan alles wordt getoond)
                If Not ItemNames(m_intCurrentRowQuestionsBox) = String.Empty Then
                    m_bInFilteredSubject = False

                    If SubjectFilter.SelectedIndex = -1 Or SubjectFilter.SelectedIndex = 0 Then
                        m_bInFilteredSubject = True
                    ElseIf CStr(SubjectFilter.SelectedItem) = ItemCategories(m_intCurrentRowQuestionsBox) Then
                        m_bInFilteredSubject = True
                    End If

                    If m_bInFilteredSubject Then

                        NewsLabel8.Content = ItemNames(m_intCurrentRowQuestionsBox)
                        NewsCheck8.IsChecked = False

                        m_BlnCurrentSortSetting = False
                        If QuestionListSortOrder.IsChecked = m_BlnCurrentSortSetting Then
                            If IsBoldItem(m_intCurrentRowQuestionsBox) Then
                                NewsLabel8.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel8.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel8.Visibility = Windows.Visibility.Visible
                        NewsCheck8.Visibility = Windows.Visibility.Visible
                        m_bitmapQuestionImage8.BeginInit()
                        m_bitmapQuestionImage8.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\Images\" & ImagePaths(m_intCurrentRowQuestionsBox), UriKind.Absolute)
                        m_bitmapQuestionImage8.EndInit()
                        NewsImage8.Stretch = Stretch.Fill
                        NewsImage8.Source = m_bitmapQuestionImage8
                        NewsItemLabel8.Content = m_intCurrentRowQuestionsBox
                        Exit For

                    End If

                End If
            Next

            ' Reached only when all eight searches finished without an exception; after an
            ' exception SlotOffset keeps the 0 set before the slot loops.
            SlotOffset = 8

        Catch ex As Exception
            ' The exception is logged with its full text and not rethrown, so the caller continues
            ' as if loading succeeded, with only the slots filled before the failure showing
            ' entries.
            ErrorLogger.WriteErrorLog("User_home, function Setcategories level 1: " & ex.Message & " - " & ex.ToString)

        Finally
            ' Assigning Nothing sets the Integer and Boolean locals to 0 and False and drops the
            ' local bitmap references; bitmaps already assigned to Image controls remain in use
            ' through those controls.
            m_intCurrentRowQuestionsBox = Nothing
            m_intCurrentRowFilterQuestionsBox = Nothing
            m_intCurrentRowAnswerBox = Nothing
            m_bitmapQuestionImage = Nothing
            m_bitmapQuestionImage2 = Nothing
            m_bitmapQuestionImage3 = Nothing
            m_bitmapQuestionImage4 = Nothing
            m_bitmapQuestionImage5 = Nothing
            m_bitmapQuestionImage6 = Nothing
            m_bitmapQuestionImage7 = Nothing
            m_bitmapQuestionImage8 = Nothing
            m_bInFilteredSubject = Nothing
        End Try
    End Sub

End Class
