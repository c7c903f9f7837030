' When an entry in ListBox048 is chosen, the code clears a block of labels, progress bars and an
' image, finds the matching caret-delimited record and fills those controls from numbered fields
' of it. Two record sources are searched: RecordBuilder.Options rows, matched on their first and
' third fields, and RecordBuilder.LocalEntries rows, matched on their first field once a decoded
' marker is stripped from the selected text. Both paths look up a picture file by name through
' RecordStore and take a key from the parallel RecordBuilder.Selections and ActiveKeys arrays. The
' other handlers switch which canvases are visible, and one of them chooses between an open and a
' closed period view by comparing RecordStore.Now2 with RecordBuilder.WeekDates.
Imports System.Windows
Imports System.Threading
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports MySql.Data.MySqlClient
Imports System.Windows.Controls
Imports System.Globalization
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Media.Imaging
Imports System.Windows.Interop

Partial Public NotInheritable Class User_XFactor
    Inherits UserControl

    ''' <summary>
    ''' Fills the detail controls for the selected list entry; any exception, such as a short row, a
    ''' non-numeric field or a missing picture, is caught and dropped, so controls set before the
    ''' failure keep their new values and the rest stay cleared.
    ''' </summary>
    Private Sub OnItemSelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ListBox048.SelectionChanged
        ' The thread culture is set before any CInt, CDate or date formatting below, because those
        ' conversions parse and print the record fields using the current culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = 0
        Dim n As Integer = 0
        Dim fields() As String = Nothing
        Dim selectedText As String = CStr(ListBox048.SelectedItem)
        Dim key As String = StringDecoder.GetString(1203265947)
        Dim idx As Integer = 0
        Dim selectedName As String = String.Empty

        Try
            ' The result picks the branch: -1 (marker absent) or 0 (marker at the start) goes to
            ' the Options search, and only a marker found after the first character reaches the
            ' LocalEntries branch.
            idx = selectedText.IndexOf(key)
            ' Every display control is cleared first, so a selection that matches no record, or a
            ' field that fails to convert, never leaves values from the previous selection.
            Label051.Content = String.Empty
            ProgressBar060.Value = 0.0
            ProgressBar063.Value = 0.0
            ProgressBar066.Value = 0.0
            ProgressBar069.Value = 0.0
            ProgressBar072.Value = 0.0
            ProgressBar075.Value = 0.0
            ProgressBar078.Value = 0.0
            ProgressBar053.Value = 0.0
            ProgressBarField66.Value = 0.0
            ProgressBarField42.Value = 0.0
            Label081.Content = String.Empty
            Label061.Content = String.Empty
            Label064.Content = String.Empty
            Label067.Content = String.Empty
            Label070.Content = String.Empty
            Label073.Content = String.Empty
            Label076.Content = String.Empty
            LabelField36.Content = String.Empty
            Label054.Content = String.Empty
            Label057.Content = String.Empty
            Label086.Content = String.Empty
            Label02.Content = String.Empty
            Label04.Content = String.Empty
            Label08.Content = String.Empty
            Label112.Content = String.Empty
            Label153.Content = String.Empty
            Label172.Content = String.Empty
            Label084.Content = String.Empty
            Image13.Source = Nothing
            ' An empty selection stops here, leaving everything cleared.
            If selectedText = String.Empty Then
            ElseIf idx <= 0 Then
                i = 0
                ' Scans Options entries 0 through 32, so that array needs at least 33 slots; blank
                ' entries are skipped and the Exit While further down stops at the first match.
                While i <= 32
                    If RecordBuilder.Options(i) <> String.Empty Then
                        fields = Nothing
                        fields = RecordBuilder.Options(i).Split("^"c)
                        ' A row matches when the list text equals field 0, a decoded separator and
                        ' field 2 joined together, which is the same string written to Label051.
                        If CStr(ListBox048.SelectedItem) = fields(0) & StringDecoder.GetString(1203339491) & fields(2) Then
                            Label051.Content = fields(0) & StringDecoder.GetString(1203339491) & fields(2)
                            ' Each matching row needs at least 67 fields, since index 66 is read;
                            ' the bars take fields 26, 30, 34 and 38, then 28, 32 and 36, not in
                            ' index order, and the labels below follow the same pairing.
                            ProgressBar060.Value = CInt(fields(26))
                            ProgressBar063.Value = CInt(fields(30))
                            ProgressBar066.Value = CInt(fields(34))
                            ProgressBar069.Value = CInt(fields(38))
                            ProgressBar072.Value = CInt(fields(28))
                            ProgressBar075.Value = CInt(fields(32))
                            ProgressBar078.Value = CInt(fields(36))
                            ProgressBar053.Value = CInt(fields(64))
                            ProgressBarField66.Value = CInt(fields(66))
                            ProgressBarField42.Value = CInt(fields(42))
                            Label112.Content = fields(10)
                            ' Field 4 is parsed as a date in the culture set above and printed
                            ' with a decoded format string.
                            Label153.Content = CDate(fields(4)).ToString(StringDecoder.GetString(1203330196))
                            Label172.Content = fields(8)
                            n = 0
                            ' Searches RecordStore.PictureNames entries 0 through 200 for the name
                            ' in field 8; both sides pass through proper-case conversion, so names
                            ' differing only in letter case still match.
                            Do While n <= 200
                                If StrConv(RecordStore.PictureNames(n), vbProperCase) = StrConv(fields(8), vbProperCase) Then
                                    ' In Visual Basic a string equals Nothing when it is empty, so
                                    ' an empty field 8 that matches an empty picture name ends the
                                    ' search without loading an image.
                                    If fields(8) = Nothing Then
                                        Exit Do
                                    Else
                                        'make the image
                                        Dim img_bi As BitmapImage = New BitmapImage()
                                        img_bi.BeginInit()
                                        ' The image path is the application base directory, a
                                        ' decoded folder segment and the stored file name;
                                        ' UriSource has to be set between BeginInit and EndInit
                                        ' for the BitmapImage to load it.
                                        img_bi.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & RecordStore.PictureFiles(n), UriKind.Absolute)
                                        img_bi.EndInit()
                                        Image13.Stretch = Stretch.Fill
                                        Image13.Source = img_bi
                                        Image13.ToolTip = fields(8)
                                        Exit Do
                                    End If
                                End If
                                n = n + 1
                            Loop


                            ' Field 40 must convert to a Boolean, and it chooses which of two
                            ' decoded texts Label081 shows.
                            If CBool(fields(40)) Then
                                Label081.Content = StringDecoder.GetString(1203303098)
                            Else
                                Label081.Content = StringDecoder.GetString(1203302988)
                            End If

                            ' Each text label shows the same field as its paired bar, converted
                            ' with CInt and given a decoded suffix; CInt rounds, so a field of
                            ' 42.6 displays as 43.
                            Label061.Content = CStr(CInt(fields(26))) & StringDecoder.GetString(1203282612)
                            Label064.Content = CStr(CInt(fields(30))) & StringDecoder.GetString(1203282612)
                            Label067.Content = CStr(CInt(fields(34))) & StringDecoder.GetString(1203282612)
                            Label070.Content = CStr(CInt(fields(38))) & StringDecoder.GetString(1203282612)
                            Label073.Content = CStr(CInt(fields(28))) & StringDecoder.GetString(1203282612)
                            Label076.Content = CStr(CInt(fields(32))) & StringDecoder.GetString(1203282612)
                            LabelField36.Content = CStr(CInt(fields(36))) & StringDecoder.GetString(1203282612)
                            Label054.Content = CStr(CInt(fields(64))) & StringDecoder.GetString(1203282612)
                            Label057.Content = CStr(CInt(fields(66))) & StringDecoder.GetString(1203282612)
                            Label084.Content = CStr(CInt(fields(42))) & StringDecoder.GetString(1203282612)

                            ' Field 16 is compared as a Boolean: false shows decoded placeholder
                            ' texts, true shows fields 18 and 20, and a value that will not
                            ' convert throws and ends the handler.
                            If fields(16) = False Then
                                Label086.Content = StringDecoder.GetString(1203302988)
                                Label02.Content = StringDecoder.GetString(1203329813)
                                Label04.Content = StringDecoder.GetString(1203324287)
                            ElseIf fields(16) = True Then
                                Label086.Content = StringDecoder.GetString(1203303098)
                                Label02.Content = fields(18)
                                Label04.Content = fields(20)
                            End If


                            ' Counts the months between the date in field 4 and a fixed date
                            ' literal; the result decides which selection code is looked up for
                            ' Label08.
                            Dim monthCount As Integer = CInt(ScoreHelpers.MonthsBetween(CDate(fields(4)), #10/17/1973#))

                            ' More than 25 months uses one selection code; otherwise field 10
                            ' chooses between two codes, and if field 10 matches neither case,
                            ' Label08 stays empty.
                            If monthCount > 25 Then
                                n = 0
                                While n <= 3
                                    ' Selections and ActiveKeys are read as parallel arrays of at
                                    ' least four entries; the key at the first index whose
                                    ' selection equals the code is shown, and if none matches
                                    ' Label08 stays empty.
                                    If RecordBuilder.Selections(n) = StringDecoder.GetString(1203265961) Then
                                        Label08.Content = RecordBuilder.ActiveKeys(n)
                                        Exit While
                                    End If
                                    n = n + 1
                                End While
                            Else
                                Select Case fields(10)
                                    Case StringDecoder.GetString(1203307816)
                                        n = 0
                                        While n <= 3
                                            If RecordBuilder.Selections(n) = StringDecoder.GetString(1203265983) Then
                                                Label08.Content = RecordBuilder.ActiveKeys(n)
                                                Exit While
                                            End If
                                            n = n + 1
                                        End While
                                    Case StringDecoder.GetString(1203311156)
                                        n = 0
                                        While n <= 3
                                            If RecordBuilder.Selections(n) = StringDecoder.GetString(1203265858) Then
                                                Label08.Content = RecordBuilder.ActiveKeys(n)
                                                Exit While
                                            End If
                                            n = n + 1
                                        End While
                                End Select
                            End If

                            ' Leaves the Options scan after the first matching row, so later rows
                            ' with the same text are never shown.
                            Exit While
                        End If

                    End If
                    i = i + 1
                End While
            ElseIf idx > -1 Then
                ' The name to match is the selected text with every occurrence of a decoded marker
                ' removed.
                selectedName = selectedText.Replace(StringDecoder.GetString(1203265567), String.Empty)
                i = 0
                ' Only LocalEntries 0 through 3 are searched, and the first row whose field 0
                ' equals the name wins.
                While i <= 3
                    If RecordBuilder.LocalEntries(i) <> String.Empty Then
                        fields = Nothing
                        fields = RecordBuilder.LocalEntries(i).Split("^"c)
                        If selectedName = fields(0) Then
                            Label051.Content = selectedName
                            ' These rows use a different layout: the same bars read fields 22, 26,
                            ' 30 and 34, then 24, 28 and 32, then 54 and 56, so each row needs at
                            ' least 57 fields.
                            ProgressBar060.Value = CInt(fields(22))
                            ProgressBar063.Value = CInt(fields(26))
                            ProgressBar066.Value = CInt(fields(30))
                            ProgressBar069.Value = CInt(fields(34))
                            ProgressBar072.Value = CInt(fields(24))
                            ProgressBar075.Value = CInt(fields(28))
                            ProgressBar078.Value = CInt(fields(32))
                            ProgressBar053.Value = CInt(fields(54))
                            ProgressBarField66.Value = CInt(fields(56))
                            ' This layout has no value for the last bar, so it is held at zero and
                            ' its label Label084 keeps the empty text from the clearing step.
                            ProgressBarField42.Value = 0.0
                            Label081.Content = StringDecoder.GetString(1203329813)
                            Label112.Content = StringDecoder.GetString(1203329813)
                            Label153.Content = StringDecoder.GetString(1203329813)
                            ' Field 12 holds the picture name here; the lookup works the same way
                            ' as in the Options branch.
                            Label172.Content = fields(12)
                            n = 0
                            Do While n <= 200
                                If StrConv(RecordStore.PictureNames(n), vbProperCase) = StrConv(fields(12), vbProperCase) Then
                                    If fields(12) = Nothing Then
                                        Exit Do
                                    Else
                                        'make the image
                                        Dim img_bi As BitmapImage = New BitmapImage()
                                        img_bi.BeginInit()
                                        img_bi.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & RecordStore.PictureFiles(n), UriKind.Absolute)
                                        img_bi.EndInit()
                                        Image13.Stretch = Stretch.Fill
                                        Image13.Source = img_bi
                                        Image13.ToolTip = fields(12)
                                        Exit Do
                                    End If
                                End If
                                n = n + 1
                            Loop


                            Label061.Content = CStr(CInt(fields(22))) & StringDecoder.GetString(1203282612)
                            Label064.Content = CStr(CInt(fields(26))) & StringDecoder.GetString(1203282612)
                            Label067.Content = CStr(CInt(fields(30))) & StringDecoder.GetString(1203282612)
                            Label070.Content = CStr(CInt(fields(34))) & StringDecoder.GetString(1203282612)
                            Label073.Content = CStr(CInt(fields(24))) & StringDecoder.GetString(1203282612)
                            Label076.Content = CStr(CInt(fields(28))) & StringDecoder.GetString(1203282612)
                            LabelField36.Content = CStr(CInt(fields(32))) & StringDecoder.GetString(1203282612)
                            Label054.Content = CStr(CInt(fields(54))) & StringDecoder.GetString(1203282612)
                            Label057.Content = CStr(CInt(fields(56))) & StringDecoder.GetString(1203282612)
                            ' The date, status and two detail labels have no source in this layout
                            ' and get a decoded placeholder text.
                            Label086.Content = StringDecoder.GetString(1203329813)
                            Label02.Content = StringDecoder.GetString(1203329813)
                            Label04.Content = StringDecoder.GetString(1203329813)


                            ' Local entries always look up one fixed selection code, without the
                            ' month or field-based choice used for Options rows.
                            n = 0
                            While n <= 3
                                If RecordBuilder.Selections(n) = StringDecoder.GetString(1203265878) Then
                                    Label08.Content = RecordBuilder.ActiveKeys(n)
                                    Exit While
                                End If
                                n = n + 1
                            End While
                            Exit While
                        End If

                    End If
                    i = i + 1
                End While
            End If

        Catch ex As Exception
        Finally
            i = 0
            n = 0
            fields = Nothing
            selectedText = Nothing
            key = Nothing
            idx = 0
            selectedName = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Hides the other panels, then shows the open or the closed period canvas depending on the
    ''' current time.
    ''' </summary>
    Private Sub UpdateDateVisibility(sender As Object, e As RoutedEventArgs) Handles firstButton.Click
        Canvas07.Visibility = Visibility.Collapsed
        Canvas044.Visibility = Visibility.Collapsed
        PanelCanvasA.Visibility = Visibility.Collapsed
        Canvas18.Visibility = Visibility.Collapsed
        OpenPeriodCanvas.Visibility = Visibility.Collapsed
        PanelCanvasB.Visibility = Visibility.Collapsed
        CPromoteArtist.Visibility = Visibility.Hidden

        ' The open period starts 14 days before the first week date, so a first week date on day
        ' 15 gives a start of day 1.
        Dim current_date As DateTime = RecordBuilder.WeekDates(0).AddDays(-14)

        ' Both comparisons are strict, so a time exactly at the start or at WeekDates(9) shows the
        ' closed canvas; WeekDates needs at least ten entries.
        If RecordStore.Now2 > current_date And RecordBuilder.WeekDates(9) > RecordStore.Now2 Then
            ClosedPeriodCanvas.Visibility = Visibility.Collapsed
            OpenPeriodCanvas.Visibility = Visibility.Visible
        Else
            ClosedPeriodCanvas.Visibility = Visibility.Visible
            OpenPeriodCanvas.Visibility = Visibility.Collapsed
        End If
    End Sub


    Private Sub OnRefreshClicked(sender As Object, e As RoutedEventArgs) Handles sixthButton.Click
        ' ShowUpcomingDate runs before the collapses below, so these four canvases end up hidden
        ' whatever it set; Canvas18, ClosedPeriodCanvas and PanelCanvasB are not changed here.
        ShowUpcomingDate()
        OpenPeriodCanvas.Visibility = Visibility.Collapsed
        Canvas07.Visibility = Visibility.Collapsed
        Canvas044.Visibility = Visibility.Collapsed
        PanelCanvasA.Visibility = Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Shows only Canvas07 among the main panels; CPromoteArtist is Hidden rather than Collapsed,
    ''' so it keeps its layout space while invisible.
    ''' </summary>
    Private Sub OnResetClicked(sender As Object, e As RoutedEventArgs) Handles secondButton.Click
        OpenPeriodCanvas.Visibility = Visibility.Collapsed
        Canvas07.Visibility = Visibility.Visible
        Canvas044.Visibility = Visibility.Collapsed
        PanelCanvasA.Visibility = Visibility.Collapsed
        Canvas18.Visibility = Visibility.Collapsed
        ClosedPeriodCanvas.Visibility = Visibility.Collapsed
        PanelCanvasB.Visibility = Visibility.Collapsed
        CPromoteArtist.Visibility = Visibility.Hidden
        ' Puts ComboBox11 back on its first item; if the index actually changes, WPF raises that
        ' combo box's SelectionChanged event.
        ComboBox11.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Shows only Canvas044 among the main panels and leaves CPromoteArtist as it was.
    ''' </summary>
    Private Sub ShowDetailsPanel(sender As Object, e As RoutedEventArgs) Handles thirdButton.Click
        OpenPeriodCanvas.Visibility = Visibility.Collapsed
        Canvas07.Visibility = Visibility.Collapsed
        Canvas044.Visibility = Visibility.Visible
        PanelCanvasA.Visibility = Visibility.Collapsed
        Canvas18.Visibility = Visibility.Collapsed
        ClosedPeriodCanvas.Visibility = Visibility.Collapsed
        PanelCanvasB.Visibility = Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Buttons 41 to 43 each show one of Canvas30, Canvas44 and Canvas55 and collapse the other
    ''' two, so only one of the three is visible after any of these clicks.
    ''' </summary>
    Private Sub ShowPanelOne(sender As Object, e As RoutedEventArgs) Handles Button41.Click
        Canvas30.Visibility = Visibility.Visible
        Canvas44.Visibility = Visibility.Collapsed
        Canvas55.Visibility = Visibility.Collapsed
    End Sub

    Private Sub ShowPanelTwo(sender As Object, e As RoutedEventArgs) Handles Button42.Click
        Canvas30.Visibility = Visibility.Collapsed
        Canvas44.Visibility = Visibility.Visible
        Canvas55.Visibility = Visibility.Collapsed
    End Sub

    Private Sub ShowPanelThree(sender As Object, e As RoutedEventArgs) Handles Button43.Click
        Canvas30.Visibility = Visibility.Collapsed
        Canvas44.Visibility = Visibility.Collapsed
        Canvas55.Visibility = Visibility.Visible
    End Sub


End Class
