' Builds a WPF user control that shows schedule, category and roster data from the shared
' RecordBuilder and RecordStore modules, and lets the user filter a list of entries by category.
' When the control loads, ResetVisibility collapses several elements, fills the category and entry
' lists, and calls RefreshAllDisplays to copy keys, categories, week dates and page details into
' labels, lists and buttons. Choosing a category later runs PopulateFilteredList again with the
' selected text. Each data method first sets the thread culture, then clears its targets before
' filling them. Exceptions are logged and not rethrown, so a failure leaves a display partly
' filled.
Imports System.Windows
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit
Partial Public NotInheritable Class User_XFactor
    Inherits UserControl

    ''' <summary>
    ''' Index into WeekDates of the slot ShowUpcomingDate matched last; it keeps its previous value
    ''' when no slot matches.
    ''' </summary>
    Private _matchIndex As Integer
    ''' <summary>
    ''' Both slot arrays hold four elements, indices 0 to 3, because VB array bounds are inclusive.
    ''' </summary>
    Private _primarySlots(3) As String
    Private _secondarySlots(3) As String

#Region "Functions"
    ''' <summary>
    ''' Fills PromoteArtistsCombo with qualifying records: the name must not be empty,
    ''' ScoreHelpers.IsSpecialCode must accept the code, and the status must equal
    ''' BatchProcessor.AccountCodes(0). BatchProcessor.AccountTypes(0) then picks which of four
    ''' scores must reach at least 90.
    ''' </summary>
    Private Sub OnLoadedInit()
        ' The culture is fixed before any work, so conversions and formatting later in the method
        ' follow one culture whatever the machine's settings; True lets user overrides apply when
        ' that culture matches the system one.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        Try
            '---Clear
            PromoteArtistsCombo.Items.Clear()
            PromoteAmountUpDown.Text = StringDecoder.GetString(1203363732)

            ' The upper bound is inclusive, so LastIndex itself is checked; a LastIndex of -1 runs
            ' no iterations.
            For i = 0 To RecordStore.LastIndex
                If RecordStore.Names(i) <> String.Empty And _
                    ScoreHelpers.IsSpecialCode(RecordStore.Codes(i)) AndAlso _
                    RecordStore.Statuses(i) = BatchProcessor.AccountCodes(0) Then
                    ' The first type tests ScoreA, the second ScoreB, the third ScoreD and the
                    ' fourth ScoreC; a type matching no case adds nothing. Example: under the
                    ' first type, a ScoreA of 90 qualifies and 89 does not.
                    Select Case BatchProcessor.AccountTypes(0)
                        Case StringDecoder.GetString(1203340776)
                            If RecordStore.ScoreA(i) >= 90 Then
                                ' The item text is the name, a separator and the description, the
                                ' same form in every score case.
                                PromoteArtistsCombo.Items.Add(RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.Descriptions(i))
                            End If
                        Case StringDecoder.GetString(1203340676)
                            If RecordStore.ScoreB(i) >= 90 Then
                                PromoteArtistsCombo.Items.Add(RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.Descriptions(i))
                            End If
                        Case StringDecoder.GetString(1203340685)
                            If RecordStore.ScoreD(i) >= 90 Then
                                PromoteArtistsCombo.Items.Add(RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.Descriptions(i))
                            End If
                        Case StringDecoder.GetString(1203340690)
                            If RecordStore.ScoreC(i) >= 90 Then
                                PromoteArtistsCombo.Items.Add(RecordStore.Names(i) & StringDecoder.GetString(1203339491) & RecordStore.Descriptions(i))
                            End If
                    End Select
                End If
            Next i

        Catch ex As Exception
            ' The message and full exception text are logged and the exception is not rethrown, so
            ' items added before the failure stay in the combo.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Looks for the WeekDates slot that equals RecordStore.Now2 when both are formatted with one
    ''' pattern and that is strictly earlier than Now2. It stores that slot in _matchIndex and
    ''' updates Label12 and Canvas18 according to which slot matched.
    ''' </summary>
    Private Sub ShowUpcomingDate()
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        Try
            '---Clear
            ListBox73.Items.Clear()
            Label12.Content = String.Empty

            '---Fill
            i = 9
            ' Scanning from 9 down means the highest matching index wins; if none match, Label12
            ' stays empty and Canvas18 keeps its visibility.
            Do Until i < 0
                ' For a Date, comparing with Nothing tests against the default date, so unset
                ' slots are skipped. Two moments equal at the pattern's precision but different in
                ' finer parts pass the second test, and the third then requires the slot to be
                ' before Now2.
                If RecordBuilder.WeekDates(i) <> Nothing AndAlso RecordBuilder.WeekDates(i).ToString(StringDecoder.GetString(1203316277)) = RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) AndAlso RecordBuilder.WeekDates(i) < RecordStore.Now2 Then
                    _matchIndex = i
                    Select Case i
                        ' Slots 0 to 7 map one to one onto ChosenCategories, so that array needs
                        ' at least eight entries.
                        Case 0 To 7
                            Canvas18.Visibility = Windows.Visibility.Collapsed
                            Label12.Content = RecordBuilder.ChosenCategories(i)

                            Exit Sub
                        Case 8
                            Canvas18.Visibility = Windows.Visibility.Collapsed
                            Label12.Content = RecordBuilder.PageNames(8) & StringDecoder.GetString(1203265674) & RecordBuilder.PageNames(1)

                            Exit Sub
                        ' Slot 9 shows Canvas18 and lists the non-empty names among the first
                        ' three DraftNames and MirrorNames entries.
                        Case 9

                            Canvas18.Visibility = Windows.Visibility.Visible
                            For k = 0 To 2
                                If RecordBuilder.DraftNames(k) <> String.Empty Then
                                    ListBox73.Items.Add(RecordBuilder.DraftNames(k))
                                End If
                            Next k
                            Label12.Content = StringDecoder.GetString(1203265692)

                            For j = 0 To 2
                                If RecordBuilder.MirrorNames(j) <> String.Empty Then
                                    ListBox80.Items.Add(RecordBuilder.MirrorNames(j))
                                End If
                            Next j

                            ' Exit Sub inside Try still runs the Finally block.
                            Exit Sub
                    End Select

                End If

                i = i - 1
            Loop

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Adds six fixed category labels; each one equals a non-empty case tag in
    ''' PopulateFilteredList, and the first is the tag ResetVisibility uses for the initial list.
    ''' </summary>
    Private Sub FillCategoryItems()
        CategoryComboBox.Items.Add(StringDecoder.GetString(1203265717))
        CategoryComboBox.Items.Add(StringDecoder.GetString(1203265604))
        CategoryComboBox.Items.Add(StringDecoder.GetString(1203265622))
        CategoryComboBox.Items.Add(StringDecoder.GetString(1203265638))
        CategoryComboBox.Items.Add(StringDecoder.GetString(1203265655))
        CategoryComboBox.Items.Add(StringDecoder.GetString(1203265548))
    End Sub

    ''' <summary>
    ''' Rebuilds ListBox048 from two '^'-delimited record arrays, LocalEntries (indices 0 to 3) and
    ''' Options (0 to 32), choosing the records by Tag; a Tag matching no case leaves the list
    ''' empty.
    ''' </summary>
    Private Sub PopulateFilteredList(ByVal Tag As String)
        ' The culture matters here because CDate reads field 4 by the current culture, so the
        ' stored date text is parsed the same way on every machine.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0
        Dim entryFields() As String = Nothing
        Dim monthCount As Integer = 0

        Try
            '---Clear 
            ListBox048.Items.Clear()

            '---Fill
            Select Case Tag
                ' An empty tag, which CStr also produces for no selection, and the first category
                ' both list every local entry with a non-empty first field, followed by every
                ' option whose field 16 converts to False.
                Case String.Empty, StringDecoder.GetString(1203265717)
                    For i = 0 To 3
                        If RecordBuilder.LocalEntries(i) <> String.Empty Then
                            entryFields = Nothing
                            '---Split
                            entryFields = RecordBuilder.LocalEntries(i).Split("^"c)
                            If entryFields(0) <> String.Empty Then
                                ' Local entries show only their first field plus a fixed suffix,
                                ' while option entries show field 0, a separator and field 2.
                                ListBox048.Items.Add(entryFields(0) & StringDecoder.GetString(1203265567))
                            End If
                        End If
                    Next i
                    For i = 0 To 32
                        If RecordBuilder.Options(i) <> String.Empty Then
                            entryFields = Nothing
                            '---Split
                            entryFields = RecordBuilder.Options(i).Split("^"c)
                            ' An option record needs at least 17 fields, and field 16 must convert
                            ' with CBool; otherwise the exception stops the fill and is logged,
                            ' keeping the items added so far. And evaluates both sides, so CBool
                            ' runs even when field 0 is empty.
                            If entryFields(0) <> String.Empty And Not CBool(entryFields(16)) Then
                                ListBox048.Items.Add(entryFields(0) & StringDecoder.GetString(1203339491) & entryFields(2))
                            End If
                        End If
                    Next i
                Case StringDecoder.GetString(1203265655)
                    For i = 0 To 32
                        If RecordBuilder.Options(i) <> String.Empty Then
                            entryFields = Nothing
                            '---Split
                            entryFields = RecordBuilder.Options(i).Split("^"c)
                            ' monthCount is whatever MonthsBetween returns for field 4 read as a
                            ' date and 1 January 1700. Records above 25 go to this category and
                            ' records at 25 or below go to the next two; for example, 26 lands
                            ' here and 25 does not.
                            monthCount = CInt(ScoreHelpers.MonthsBetween(CDate(entryFields(4)), #1/1/1700#))
                            If entryFields(0) <> String.Empty And Not CBool(entryFields(16)) And monthCount > 25 Then
                                ListBox048.Items.Add(entryFields(0) & StringDecoder.GetString(1203339491) & entryFields(2))
                            End If
                        End If
                    Next i
                Case StringDecoder.GetString(1203265622)
                    For i = 0 To 32
                        If RecordBuilder.Options(i) <> String.Empty Then
                            entryFields = Nothing
                            '---Split
                            entryFields = RecordBuilder.Options(i).Split("^"c)
                            monthCount = CInt(ScoreHelpers.MonthsBetween(CDate(entryFields(4)), #1/1/1700#))
                            ' This case and the next share the unflagged, 25-or-fewer test and
                            ' differ only in the value field 10 must equal.
                            If entryFields(0) <> String.Empty And Not CBool(entryFields(16)) And monthCount <= 25 And entryFields(10) = StringDecoder.GetString(1203307816) Then
                                ListBox048.Items.Add(entryFields(0) & StringDecoder.GetString(1203339491) & entryFields(2))
                            End If
                        End If
                    Next i
                Case StringDecoder.GetString(1203265638)
                    For i = 0 To 32
                        If RecordBuilder.Options(i) <> String.Empty Then
                            entryFields = Nothing
                            '---Split
                            entryFields = RecordBuilder.Options(i).Split("^"c)
                            monthCount = CInt(ScoreHelpers.MonthsBetween(CDate(entryFields(4)), #1/1/1700#))
                            If entryFields(0) <> String.Empty And Not CBool(entryFields(16)) And monthCount <= 25 And entryFields(10) = StringDecoder.GetString(1203311156) Then
                                ListBox048.Items.Add(entryFields(0) & StringDecoder.GetString(1203339491) & entryFields(2))
                            End If
                        End If
                    Next i
                ' This category lists only the local entries, with no options.
                Case StringDecoder.GetString(1203265604)
                    For i = 0 To 3
                        If RecordBuilder.LocalEntries(i) <> String.Empty Then
                            entryFields = Nothing
                            '---Split
                            entryFields = RecordBuilder.LocalEntries(i).Split("^"c)
                            If entryFields(0) <> String.Empty Then
                                ListBox048.Items.Add(entryFields(0) & StringDecoder.GetString(1203265567))
                            End If
                        End If
                    Next i
                ' This is the only case that lists options whose field 16 is True, and it lists no
                ' local entries.
                Case StringDecoder.GetString(1203265548)
                    For i = 0 To 32
                        If RecordBuilder.Options(i) <> String.Empty Then
                            entryFields = Nothing
                            '---Split
                            entryFields = RecordBuilder.Options(i).Split("^"c)
                            If entryFields(0) <> String.Empty And CBool(entryFields(16)) Then
                                ListBox048.Items.Add(entryFields(0) & StringDecoder.GetString(1203339491) & entryFields(2))
                            End If
                        End If
                    Next i
            End Select

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally
            i = 0
            entryFields = Nothing
            monthCount = 0
        End Try
    End Sub

    ''' <summary>
    ''' Copies shared RecordBuilder state into the control's labels, lists and buttons, and chooses
    ''' the text for Border81.
    ''' </summary>
    Private Sub RefreshAllDisplays()
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0

        Try
            '---Clear
            CategoryComboBox.Items.Clear()
            ComboBox11.Items.Clear()
            CurrentJudges.Items.Clear()
            ' The four judge labels are only cleared here; nothing in this method fills them
            ' again.
            CurrentJudgeNameLabel.Content = String.Empty
            CurrentJudgeSalaryLabel.Content = String.Empty
            CurrentJudgeContractedLabel.Content = String.Empty
            CurrentJudgeRemainingLabel.Content = String.Empty
            '---Fill
            i = 200
            ' Counting down from 200 needs at least 201 Catalog entries and puts items in reverse
            ' index order, with Catalog(200) first.
            Do Until i < 0
                If RecordBuilder.Catalog(i) <> String.Empty Then
                    CategoryComboBox.Items.Add(RecordBuilder.Catalog(i))
                End If
                i = i - 1
            Loop
            ' ActiveKeys 0 to 3 fill four groups of labels, so an empty key gives a blank label,
            ' while CurrentJudges and ComboBox11 skip empty keys.
            KeyLabel1.Content = RecordBuilder.ActiveKeys(0)
            Canvas5.Content = RecordBuilder.ActiveKeys(1)
            CPromoteMakeOffer.Content = RecordBuilder.ActiveKeys(2)
            KeyLabel4.Content = RecordBuilder.ActiveKeys(3)
            For i = 0 To 3
                If RecordBuilder.ActiveKeys(i) <> String.Empty Then
                    CurrentJudges.Items.Add(RecordBuilder.ActiveKeys(i))
                End If
            Next i
            CurrentHostNameLabel.Content = RecordBuilder.CurrentPageId
            ' Only the tick count goes through FormatNumber; the other host fields are shown as
            ' stored.
            CurrentHostSalaryLabel.Content = ScoreHelpers.FormatNumber(RecordBuilder.CurrentPageTicks)
            CurrentHostContractedLabel.Content = RecordBuilder.CurrentPageRetries
            CurrentHostRemainingLabel.Content = RecordBuilder.PrimaryRank
            Label022.Content = RecordBuilder.CurrentPageId
            For i = 0 To 3
                If RecordBuilder.ActiveKeys(i) <> String.Empty Then
                    ComboBox11.Items.Add(RecordBuilder.ActiveKeys(i))
                End If
            Next i
            SecondKeyLabel1.Content = RecordBuilder.ActiveKeys(0)
            Label672.Content = RecordBuilder.ActiveKeys(1)
            Label69.Content = RecordBuilder.ActiveKeys(2)
            Label71.Content = RecordBuilder.ActiveKeys(3)
            Label29.Content = RecordBuilder.ActiveKeys(0)
            Label31.Content = RecordBuilder.ActiveKeys(1)
            ThirdKeyLabel3.Content = RecordBuilder.ActiveKeys(2)
            ThirdKeyLabel4.Content = RecordBuilder.ActiveKeys(3)
            FourthKeyLabel1.Content = RecordBuilder.ActiveKeys(0)
            Label503.Content = RecordBuilder.ActiveKeys(1)
            Label52.Content = RecordBuilder.ActiveKeys(2)
            Label542.Content = RecordBuilder.ActiveKeys(3)
            Button41.Content = RecordBuilder.ChosenCategories(0)
            Button42.Content = RecordBuilder.ChosenCategories(1)
            Button43.Content = RecordBuilder.ChosenCategories(2)
            PromoteArtistButton.Content = RecordBuilder.ChosenCategories(3)
            Canvas17.Content = RecordBuilder.ChosenCategories(4)
            CategoryLabel6.Content = RecordBuilder.ChosenCategories(5)
            Canvas74.Content = RecordBuilder.ChosenCategories(6)
            Canvas75.Content = RecordBuilder.ChosenCategories(7)
            ' All eight week dates use one shared pattern, so an unset slot shows the default date
            ' in that pattern.
            Canvas029.Content = RecordBuilder.WeekDates(0).ToString(StringDecoder.GetString(1203324372))
            Canvas045.Content = RecordBuilder.WeekDates(1).ToString(StringDecoder.GetString(1203324372))
            DateLabel3.Content = RecordBuilder.WeekDates(2).ToString(StringDecoder.GetString(1203324372))
            Canvas30.Content = RecordBuilder.WeekDates(3).ToString(StringDecoder.GetString(1203324372))
            Canvas55.Content = RecordBuilder.WeekDates(4).ToString(StringDecoder.GetString(1203324372))
            Canvas82.Content = RecordBuilder.WeekDates(5).ToString(StringDecoder.GetString(1203324372))
            DateLabel7.Content = RecordBuilder.WeekDates(6).ToString(StringDecoder.GetString(1203324372))
            TextBlock5.Content = RecordBuilder.WeekDates(7).ToString(StringDecoder.GetString(1203324372))
            Border81.Content = String.Empty
            For i = 0 To 7
                ' This uses the same format test as ShowUpcomingDate but requires the date to be
                ' after Now2, and it scans upward, so the lowest matching index wins.
                If RecordBuilder.WeekDates(i) <> Nothing AndAlso RecordBuilder.WeekDates(i).ToString(StringDecoder.GetString(1203316277)) = RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) AndAlso RecordBuilder.WeekDates(i) > RecordStore.Now2 Then
                    Border81.Content = RecordBuilder.WeekDates(i).ToString(StringDecoder.GetString(1203324372))
                    Exit For
                End If
            Next i
            ' An empty Border81 means no slot matched; ArchiveFlags(0) then picks one of two fixed
            ' texts.
            If CStr(Border81.Content) = String.Empty Then
                If RecordBuilder.ArchiveFlags(0) Then
                    Border81.Content = StringDecoder.GetString(1203265582)
                Else
                    Border81.Content = StringDecoder.GetString(1203265599)
                End If
            End If
            DetailsPanel.Visibility = Windows.Visibility.Collapsed
            ' This re-shows the CategoryComboBox that ResetVisibility collapsed just before
            ' calling this method.
            CategoryComboBox.Visibility = Windows.Visibility.Visible

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally
            i = 0
        End Try
    End Sub

#End Region

    '---Init
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Controls"
    ''' <summary>
    ''' WPF can raise Loaded more than once, and each time this rebuilds everything in the order
    ''' shown: fixed categories first, then the initial unfiltered entry list, then the full
    ''' refresh.
    ''' </summary>
    Private Sub ResetVisibility(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        '---Make Controls Invisible
        CategoryComboBox.Visibility = Windows.Visibility.Collapsed
        Button76.Visibility = Windows.Visibility.Collapsed
        Canvas044.Visibility = Windows.Visibility.Collapsed
        DateLabel7.Visibility = Windows.Visibility.Collapsed
        Canvas18.Visibility = Windows.Visibility.Collapsed
        DetailsPanel.Visibility = Windows.Visibility.Collapsed
        KeyLabel1.Visibility = Windows.Visibility.Collapsed
        FillCategoryItems()
        ' The first category tag gives the same list as an empty tag.
        PopulateFilteredList(StringDecoder.GetString(1203265717))
        RefreshAllDisplays()
        ' The start-time label is skipped while the first week date is unset.
        If RecordBuilder.WeekDates(0) <> Nothing Then
            ' The start time is two weeks before WeekDates(0): a number formatted from that
            ' earlier date and converted with CInt goes through FormatOrdinal, followed by more
            ' text from the same date. Example: 15 March minus 14 days gives 1 March.
            XFactorStartTimeLabel.Content = StringDecoder.GetString(1203266006) & ScoreHelpers.FormatOrdinal(CInt(RecordBuilder.WeekDates(0).AddDays(-14).ToString(StringDecoder.GetString(1203310585)))) & StringDecoder.GetString(1203339491) & RecordBuilder.WeekDates(0).AddDays(-14).ToString(StringDecoder.GetString(1203338292)) & StringDecoder.GetString(1203347105)
        End If
    End Sub

    ''' <summary>
    ''' SelectedItem is Nothing after the selection clears; CStr turns it into an empty string,
    ''' which PopulateFilteredList treats like the first category.
    ''' </summary>
    Private Sub OnFilterChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles CategoryComboBox.SelectionChanged
        PopulateFilteredList(CStr(CategoryComboBox.SelectedItem))
    End Sub

#End Region

End Class
