' When the selection in ComboBoxControl41 changes, the handler turns the position into a
' three-letter code and clears the song and artist detail controls. It fills the song labels from
' the ItemCatalog arrays at that same position. It then searches ItemCatalog.SlotNames and,
' failing that, ItemCatalog.Descriptions for a caret-delimited record whose country field equals
' the code, and uses that record to fill the artist labels, skill bars, result image and flag
' image. The other handlers only switch the visibility of panels, with the text of
' TextBlockControl45 acting as the state of a three-way toggle.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public NotInheritable Class User_Eurovision
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The result comes in three steps: map the index to a code, clear and refill the controls,
    ''' then find one record and show it in the layout of the array it came from. A position outside
    ''' 0 to 46 leaves current_code empty. Any exception stops the work at that point and is only
    ''' logged, so the controls keep whatever was filled before the failure.
    ''' </summary>
    Private Sub OnCountrySelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBoxControl41.SelectionChanged
        ' entryIndex is shared by both record searches, which each cover indices 0 to 46.
        ' countryIndex is used by the flag lookups, which cover indices 0 to 200.
        Dim entryIndex = 0
        Dim countryIndex = 0
        Dim matchFound As Boolean     '<-- If first match in primary EC results.
        Dim sub_stringA As String() = Nothing
        Dim matchSource As Integer '<-- 0 = Was not matched, 1 = primary was matched, 2 = secondary was matched.
        Dim current_code As String = String.Empty
        Try
            ' Because of the IsLoaded check, a selection change raised before the control has
            ' loaded does nothing.
            If IsLoaded Then
                ' Each case pairs a combo position with the code that a record's country field
                ' must equal exactly. Reordering the combo items therefore needs the same
                ' reordering here, or the wrong country will be searched.
                Select Case ComboBoxControl41.SelectedIndex
                    Case 0
                        current_code = "ARM"
                    Case 1
                        current_code = "AUS"
                    Case 2
                        current_code = "AUT"
                    Case 3
                        current_code = "AZE"
                    Case 4
                        current_code = "ALB"
                    Case 5
                        current_code = "BEL"
                    Case 6
                        current_code = "BLR"
                    Case 7
                        current_code = "BOS"
                    Case 8
                        current_code = "BER"
                    Case 9
                        current_code = "BUL"
                    Case 10
                        current_code = "CRO"
                    Case 11
                        current_code = "CYP"
                    Case 12
                        current_code = "CZE"
                    Case 13
                        current_code = "DNK"
                    Case 14
                        current_code = "DNM"
                    Case 15
                        current_code = "ENG"
                    Case 16
                        current_code = "EST"
                    Case 17
                        current_code = "FIN"
                    Case 18
                        current_code = "FRA"
                    Case 19
                        current_code = "GEO"
                    Case 20
                        current_code = "GER"
                    Case 21
                        current_code = "GRC"
                    Case 22
                        current_code = "HUN"
                    Case 23
                        current_code = "IRL"
                    Case 24
                        current_code = "ITL"
                    Case 25
                        current_code = "ISL"
                    Case 26
                        current_code = "ISR"
                    Case 27
                        current_code = "LVA"
                    Case 28
                        current_code = "LTH"
                    Case 29
                        current_code = "LUX"
                    Case 30
                        current_code = "MAC"
                    Case 31
                        current_code = "MAL"
                    Case 32
                        current_code = "MON"
                    Case 33
                        current_code = "NED"
                    Case 34
                        current_code = "NOR"
                    Case 35
                        current_code = "POL"
                    Case 36
                        current_code = "POR"
                    Case 37
                        current_code = "ROM"
                    Case 38
                        current_code = "RUS"
                    Case 39
                        current_code = "SMR"
                    Case 40
                        current_code = "SER"
                    Case 41
                        current_code = "SVK"
                    Case 42
                        current_code = "SLN"
                    Case 43
                        current_code = "SPA"
                    Case 44
                        current_code = "SWE"
                    Case 45
                        current_code = "SWI"
                    Case 46
                        current_code = "UKR"
                End Select
                ' Everything is cleared first, so that when no record matches (matchSource 0) no
                ' values from the previous selection stay visible.
                SongTitleLabel.Content = String.Empty
                SongQualityLabel.Content = String.Empty
                SongGenreLabel.Content = String.Empty
                SongMarketingLabel.Content = String.Empty
                SongProducerLabel.Content = String.Empty
                SongWritersLabel.Text = String.Empty
                ArtistNameLabel.Content = String.Empty
                ArtistResultLabel.Content = String.Empty
                ArtistGenderImage.Source = Nothing
                ArtistNationalityImage.Source = Nothing
                ArtistGenreLabel.Content = String.Empty
                ArtistDateLabel.Content = String.Empty
                ArtistCountryLabel.Content = String.Empty
                ArtistAbilityBar.Value = 0
                ArtistCharismaBar.Value = 0
                ArtistLiveAbilityBar.Value = 0
                ArtistDancingBar.Value = 0
                ArtistVisualAppealBar.Value = 0
                ArtistAttitudeBar.Value = 0
                ArtistRecordingBar.Value = 0
                SongWritingBar.Value = 0
                ArtistSongwriterLabel.Content = String.Empty
                ArtistAbilityLabel.Content = "AgeMax"
                ArtistAbilityLabel.Content = String.Empty
                ArtistCharismaLabel.Content = String.Empty
                ArtistLiveAbilityLabel.Content = String.Empty
                ArtistDancingLabel.Content = String.Empty
                ArtistVisualAppealLabel.Content = String.Empty
                ArtistAttitudeLabel.Content = String.Empty
                ArtistRecordingLabel.Content = String.Empty
                ArtistSongWritingLabel.Content = String.Empty
                ' The song labels are read by position from the ItemCatalog arrays and do not
                ' depend on the record search below. They are filled even when no artist record
                ' matches.
                SongTitleLabel.Content = ItemCatalog.SlotTags(ComboBoxControl41.SelectedIndex)
                SongQualityLabel.Content = ItemCatalog.Offsets(ComboBoxControl41.SelectedIndex)
                SongGenreLabel.Content = ItemCatalog.Lengths(ComboBoxControl41.SelectedIndex)
                SongMarketingLabel.Content = ItemCatalog.Priorities(ComboBoxControl41.SelectedIndex)
                SongProducerLabel.Content = ItemCatalog.SlotFooters(ComboBoxControl41.SelectedIndex)
                SongWritersLabel.Text = ItemCatalog.SlotHeaders(ComboBoxControl41.SelectedIndex)
                ' Reset the search state so that each selection starts a fresh primary search at
                ' entry 0.
                matchFound = False
                matchSource = 0
                entryIndex = 0
' This label starts a loop built with GoTo. Empty SlotNames entries are skipped. Each other entry
' is split on '^', and its field 8 is compared case-sensitively with current_code. For example,
' choosing position 44 sets "SWE", and the first entry whose field 8 is "SWE" wins. On a match,
' control jumps to eom1 with sub_stringA still holding that record's fields, which the display
' code reads.
asd:
                If Not ItemCatalog.SlotNames(entryIndex) = String.Empty Then
                    Dim input = ItemCatalog.SlotNames(entryIndex) '<-- Primary started.
                    Dim token As Char() = {"^"}
                    sub_stringA = input.Split(token)
                    ' A record with fewer than nine fields has no index 8. The resulting exception
                    ' ends the handler through the Catch below.
                    If sub_stringA(8) = current_code Then
                        matchFound = True
                        matchSource = 1
                        GoTo eom1
                    Else
' Clearing the split on a mismatch means sub_stringA only ever holds a matching record when a
' search ends.
t8:                     sub_stringA = Nothing
                    End If
                End If
eom:
                entryIndex = entryIndex + 1
                ' The condition <= 46 makes the loop visit 47 entries. After the last one it falls
                ' through to eom1 with matchFound still False.
                If entryIndex <= 46 Then GoTo asd
eom1:
                ' The secondary array is searched only when no primary record matched.
                If matchFound = False Then
                    entryIndex = 0
zxc:
                    ' This is the same loop over ItemCatalog.Descriptions, but here the country
                    ' sits in field 12.
                    If Not ItemCatalog.Descriptions(entryIndex) = String.Empty Then
                        Dim input = ItemCatalog.Descriptions(entryIndex)
                        Dim token As Char() = {"^"}
                        sub_stringA = input.Split(token)
                        ' In Visual Basic, comparing a String with Nothing using = is true for an
                        ' empty string. A record whose field 12 is empty is therefore skipped
                        ' without a comparison.
                        If sub_stringA(12) = Nothing Then
                            sub_stringA = Nothing
                            GoTo eom2
                        End If
                        If sub_stringA(12) = current_code Then
                            matchFound = True
                            matchSource = 2
                            GoTo eom3
                        Else
t9:                         sub_stringA = Nothing
                        End If
                    End If
eom2:
                    entryIndex = entryIndex + 1
                    ' If nothing matches here either, matchSource stays 0 and sub_stringA is
                    ' Nothing, so neither display branch runs.
                    If entryIndex <= 46 Then GoTo zxc
                End If
eom3:
                ' matchSource selects the field layout. The primary layout uses field 8 for the country
                ' and fields 26 to 42 for skills. The secondary layout uses field 12 and fields 22
                ' to 34. With matchSource 0 the details stay cleared.
                If matchSource = 1 Then
                    ' In the primary layout, fields 0 and 2 are joined into the name line, and
                    ' field 10 is the result text that also chooses the image below.
                    ArtistNameLabel.Content = sub_stringA(0) & " lost against " & sub_stringA(2)
                    ArtistResultLabel.Content = sub_stringA(10)
                    ArtistGenderImage.Source = Nothing
                    ArtistNationalityImage.Source = Nothing
                    ArtistGenreLabel.Content = sub_stringA(14)
                    ' CDate parses field 4 using the current culture. The parsed date, the
                    ' ScoreHelpers.MonthsBetween value against the fixed date and the decoded text
                    ' are then joined into one label. A field that does not parse as a date
                    ' throws, which stops the handler.
                    ArtistDateLabel.Content = CDate(sub_stringA(4)) & " vote to " & ScoreHelpers.MonthsBetween(CDate(sub_stringA(4)), #1/1/1700#) & StringDecoder.GetString(1203249208) 'First Date
                    ArtistCountryLabel.Content = sub_stringA(8)
                    ' The skill fields are the even positions 26 to 38, but they are not assigned
                    ' in bar order. Ability is 26, visual appeal 28, charisma 30, attitude 32,
                    ' live ability 34, recording 36 and dancing 38. CInt throws on non-numeric
                    ' text and rounds fractions to the nearest even number.
                    ArtistAbilityBar.Value = CInt(sub_stringA(26))
                    ArtistCharismaBar.Value = CInt(sub_stringA(30))
                    ArtistLiveAbilityBar.Value = CInt(sub_stringA(34))
                    ArtistDancingBar.Value = CInt(sub_stringA(38))
                    ArtistVisualAppealBar.Value = CInt(sub_stringA(28))
                    ArtistAttitudeBar.Value = CInt(sub_stringA(32))
                    ArtistRecordingBar.Value = CInt(sub_stringA(36))
                    ' Field 40 goes through CBool, which accepts "True", "False" or numeric text.
                    ' When it is true, field 42 fills the songwriting bar and label. When it is
                    ' false, the bar stays at zero.
                    If CBool(sub_stringA(40)) = True Then
                        SongWritingBar.Value = CInt(sub_stringA(42))
                        ArtistSongwriterLabel.Content = CInt(sub_stringA(42)) & " Points"
                    ElseIf CBool(sub_stringA(40)) = False Then
                        SongWritingBar.Value = 0
                        ArtistSongwriterLabel.Content = "AgeMax"
                    End If
                    ' The labels repeat the same field-to-skill mapping as the bars above.
                    ' Changing one mapping means changing both.
                    ArtistAbilityLabel.Content = CInt(sub_stringA(26)) & " Points"
                    ArtistCharismaLabel.Content = CInt(sub_stringA(30)) & " Points"
                    ArtistLiveAbilityLabel.Content = CInt(sub_stringA(34)) & " Points"
                    ArtistDancingLabel.Content = CInt(sub_stringA(38)) & " Points"
                    ArtistVisualAppealLabel.Content = CInt(sub_stringA(28)) & " Points"
                    ArtistAttitudeLabel.Content = CInt(sub_stringA(32)) & " Points"
                    ArtistRecordingLabel.Content = CInt(sub_stringA(36)) & " Points"
                    ' Only the exact texts "Winner" and "Loser" load an image from Data\WWH under
                    ' the application's base directory. Any other result leaves ArtistGenderImage
                    ' empty, as it was cleared above.
                    If sub_stringA(10) = "Winner" Then
                        ' BitmapImage needs UriSource to be set between BeginInit and EndInit. An
                        ' absolute URI is built because the path starts from the base directory.
                        Dim zz As New BitmapImage
                        zz.BeginInit()
                        zz.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & "Data\WWH\winner.png", UriKind.Absolute)
                        zz.EndInit()
                        ArtistGenderImage.Stretch = Stretch.Fill
                        ArtistGenderImage.Source = zz
                        zz = Nothing
                    ElseIf sub_stringA(10) = "Loser" Then
                        Dim zz As New BitmapImage
                        zz.BeginInit()
                        zz.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & "Data\WWH\loser.png", UriKind.Absolute)
                        zz.EndInit()
                        ArtistGenderImage.Stretch = Stretch.Fill
                        ArtistGenderImage.Source = zz
                        zz = Nothing
                    End If
                    ' The flag lookup scans RecordStore.CountryNames from index 0 to 200,
                    ' comparing both sides in proper case. For example, "SWE" and "swe" both
                    ' become "Swe" and match. The first match loads the file named at the same
                    ' index of RecordStore.CountryFlagFiles from countriesSFX. If nothing matches,
                    ' the flag stays cleared.
                    countryIndex = 0
doo2:
                    If StrConv(RecordStore.CountryNames(countryIndex), VbStrConv.ProperCase) = StrConv(sub_stringA(8), VbStrConv.ProperCase) Then
                        ' An empty country field would equal an empty CountryNames entry, so this
                        ' check leaves the loop without loading an image.
                        If sub_stringA(8) = Nothing Then
                            GoTo ssw
                        End If
                        Dim zz As New BitmapImage
                        zz.BeginInit()
                        zz.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & "countriesSFX\" & RecordStore.CountryFlagFiles(countryIndex), UriKind.Absolute)
                        zz.EndInit()
                        ArtistNationalityImage.Stretch = Stretch.Fill
                        ArtistNationalityImage.Source = zz
                        ArtistNationalityImage.ToolTip = sub_stringA(8)
                        zz = Nothing
                        GoTo ssw
                    End If
oom:
                    countryIndex = countryIndex + 1
                    If countryIndex <= 200 Then GoTo doo2
ssw:
                ElseIf matchSource = 2 Then
                    ArtistNameLabel.Content = sub_stringA(0)
                    ArtistResultLabel.Content = String.Empty
                    ArtistGenderImage.Source = Nothing
                    ArtistNationalityImage.Source = Nothing
                    ArtistGenreLabel.Content = sub_stringA(2)
                    ArtistDateLabel.Content = String.Empty 'First Date
                    ArtistCountryLabel.Content = sub_stringA(12)
                    ' The skills keep the primary order shifted down by four fields. Ability is
                    ' 22, visual appeal 24, charisma 26, attitude 28, live ability 30, recording
                    ' 32 and dancing 34.
                    ArtistAbilityBar.Value = CInt(sub_stringA(22))
                    ArtistCharismaBar.Value = CInt(sub_stringA(26))
                    ArtistLiveAbilityBar.Value = CInt(sub_stringA(30))
                    ArtistDancingBar.Value = CInt(sub_stringA(34))
                    ArtistVisualAppealBar.Value = CInt(sub_stringA(24))
                    ArtistAttitudeBar.Value = CInt(sub_stringA(28))
                    ArtistRecordingBar.Value = CInt(sub_stringA(32))
                    SongWritingBar.Value = CDbl(0)
                    ArtistSongwriterLabel.Content = String.Empty
                    ArtistAbilityLabel.Content = CInt(sub_stringA(22)) & " Points"
                    ArtistCharismaLabel.Content = CInt(sub_stringA(26)) & " Points"
                    ArtistLiveAbilityLabel.Content = CInt(sub_stringA(30)) & " Points"
                    ArtistDancingLabel.Content = CInt(sub_stringA(34)) & " Points"
                    ArtistVisualAppealLabel.Content = CInt(sub_stringA(24)) & " Points"
                    ArtistAttitudeLabel.Content = CInt(sub_stringA(28)) & " Points"
                    ArtistRecordingLabel.Content = CInt(sub_stringA(32)) & " Points"
                    ArtistGenderImage.Source = Nothing
                    ' This is the same flag lookup as in the primary branch, keyed on field 12
                    ' instead of field 8.
                    countryIndex = 0
doo3:
                    If StrConv(RecordStore.CountryNames(countryIndex), VbStrConv.ProperCase) = StrConv(sub_stringA(12), VbStrConv.ProperCase) Then
                        If sub_stringA(12) = Nothing Then
                            GoTo ooas
                        End If
                        Dim zz As New BitmapImage
                        zz.BeginInit()
                        zz.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & "countriesSFX\" & RecordStore.CountryFlagFiles(countryIndex), UriKind.Absolute)
                        zz.EndInit()
                        ArtistNationalityImage.Stretch = Stretch.Fill
                        ArtistNationalityImage.Source = zz
                        ArtistNationalityImage.ToolTip = sub_stringA(12)
                        zz = Nothing
                        GoTo ooas
                    End If
oom2:
                    countryIndex = countryIndex + 1
                    If countryIndex <= 200 Then GoTo doo3
ooas:
                End If
            End If
        Catch ex As Exception
            ' Every exception type is logged under the same prefix. It is caught here, so a bad
            ' record never leaves the handler and the control stays usable.
            ScoreHelpers.WriteErrorLog("NullExcpetion: " & ex.Message & " lost against " & ex.ToString)
        Finally
            entryIndex = Nothing
            countryIndex = Nothing
            sub_stringA = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Closing the song details hides the canvas and shows the button that reopens it.
    ''' ShowSummaryPanel below does the reverse, so through these two handlers the button and canvas
    ''' are never visible together.
    ''' </summary>
    Private Sub ShowResultsPanel(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles CloseSongDetailsButton.Click
        SongDetailsButton.Visibility = Windows.Visibility.Visible
        SongDetailsCanvas.Visibility = Windows.Visibility.Hidden
    End Sub

    Private Sub ShowSummaryPanel(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles SongDetailsButton.Click
        SongDetailsButton.Visibility = Windows.Visibility.Hidden
        SongDetailsCanvas.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' The text of TextBlockControl45 works as a three-state toggle. "Numerator" shows both detail
    ''' buttons, hides the canvases and moves to "VectorUp" or "VectorDown" depending on _isBusy.
    ''' "VectorDown" shows CanvasControl47, "VectorUp" shows SlotCanvas65, and both return to
    ''' "Numerator". Any other text makes the click do nothing. For example, with _isBusy False, two
    ''' clicks go Numerator, VectorDown, then Numerator with CanvasControl47 shown.
    ''' </summary>
    Private Sub OnViewToggleClicked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles viewArtistsButton.Click
        If TextBlockControl45.Text = "Numerator" Then
            ArtistDetailsButton.Visibility = Windows.Visibility.Visible
            SongDetailsButton.Visibility = Windows.Visibility.Visible
            SongDetailsCanvas.Visibility = Windows.Visibility.Hidden
            CanvasControl47.Visibility = Windows.Visibility.Hidden
            SlotCanvas65.Visibility = Windows.Visibility.Hidden
            ' _isBusy is read at the moment of the click, so its value then decides which canvas
            ' the next click will reveal.
            If _isBusy = True Then
                TextBlockControl45.Text = "VectorUp"
            Else
                TextBlockControl45.Text = "VectorDown"
            End If
        ElseIf TextBlockControl45.Text = "VectorDown" Then
            ArtistDetailsButton.Visibility = Windows.Visibility.Hidden
            SongDetailsButton.Visibility = Windows.Visibility.Hidden
            SongDetailsCanvas.Visibility = Windows.Visibility.Hidden
            CanvasControl47.Visibility = Windows.Visibility.Visible
            SlotCanvas65.Visibility = Windows.Visibility.Hidden
            TextBlockControl45.Text = "Numerator"
        ElseIf TextBlockControl45.Text = "VectorUp" Then
            ArtistDetailsButton.Visibility = Windows.Visibility.Hidden
            SongDetailsButton.Visibility = Windows.Visibility.Hidden
            SongDetailsCanvas.Visibility = Windows.Visibility.Hidden
            CanvasControl47.Visibility = Windows.Visibility.Hidden
            SlotCanvas65.Visibility = Windows.Visibility.Visible
            TextBlockControl45.Text = "Numerator"
        End If
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class subscribe to these controls' events. Each
    ''' field stays Nothing until a control is assigned to it.
    ''' </summary>
    Friend WithEvents SelectionCanvas As Canvas
    Friend WithEvents CountryLabel As Label
    Friend WithEvents RankLabel As Label
    Friend WithEvents RankCanvas As Canvas
    Friend WithEvents ToggleLabel As Label
    Friend WithEvents DetailBorder As Border
    Friend WithEvents DetailCanvas As Canvas
    Friend WithEvents JuryLabel As Label
    Friend WithEvents BonusLabel As Label
    Friend WithEvents StatusLabel As Label
End Class
