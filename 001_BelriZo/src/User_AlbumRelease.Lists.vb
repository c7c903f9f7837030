' Fills the release screen's combo boxes and labels from parallel arrays, and works out the
' figures the screen shows from what the user has picked. Artist names come from one row of the
' artist table, chosen by DataFileImporter.IntValueSix. Genres, mixing packages and labels are
' filtered by flag, by country or by pack price band. GetAlbumButton3, GetAlbumButton4 and aral
' are filled both by the label routines and by the artist or package routines, so the order of
' calls decides what those lists hold. Every method switches the current thread to the en-IN
' culture and leaves it set, and that culture then governs how numbers and dates are formatted.
Imports System.Data.OleDb
Imports System.Threading
Imports System.Globalization
Imports System.Text
Imports System.Timers
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

#Region "Private Declarations"
    ''' <summary>
    ''' The release's artist slots, the price list and its rates are the game's own tables.
    ''' </summary>
    Private ReadOnly Property DArtistList As String(,)
        Get
            Return RecordStore.ArtistNames
        End Get
    End Property
    Private ReadOnly Property ListOfGradeText As String()
        Get
            Return RecordStore.ItemNames
        End Get
    End Property
    Private ReadOnly Property ListOfGradePrice As Object()
        Get
            Return RecordStore.ItemRates
        End Get
    End Property
    ''' <summary>
    ''' The other tables these lists and rates read: contact details per artist, genres with their
    ''' four flags, mixing packages, the two rate tables with their four limits, label names with
    ''' country and pack price, the publisher grades and the player's grade. Nothing in these files
    ''' fills them, so the lists they feed stay empty until something does.
    ''' </summary>
    Dim sDenomination(2000) As String
    Dim sFirstName(2000) As String
    Dim sMobile(2000) As String
    Dim sEmailID(2000) As String
    Dim GenresList(100) As String
    Dim MusicGenres(100, 3) As Boolean
    Dim MixingPackage(10) As String
    ''' <summary>
    ''' Inclusive upper bound for the price-pair search in ShowRateForSelection; it must stay within
    ''' the 0..150 range of sPrice1, sPrice2 and vLim1 to vLim4.
    ''' </summary>
    Dim vMP2Price1Index As Integer
    Dim sPrice1(150) As String
    Dim sPrice2(150) As String
    Dim vLim1(150) As Integer
    Dim vLim2(150) As Integer
    Dim vLim3(150) As Integer
    Dim vLim4(150) As Integer
    Dim vMusic As String = String.Empty
    ''' <summary>
    ''' Inclusive upper bound for the sAPTitle search in ShowRateForSelection; it must stay at or
    ''' below 150.
    ''' </summary>
    Dim vBPackageIndex As Integer
    Dim sAPTitle(150) As String
    Dim vC08P05Len1(150) As Integer
    Dim vC08P05Len2(150) As Integer
    Dim vC08P05Len3(150) As Integer
    Dim vC08P05Len4(150) As Integer
    ''' <summary>
    ''' sLabels, sCountry and sLabelPackPrice are parallel: index i describes one label, and the
    ''' loops over 0 To 170 cover all 171 slots.
    ''' </summary>
    Dim sLabels(170) As String
    Dim sCountry(170) As String
    Dim sLabelPackPrice(170) As Long
    Dim ListOfPublisherGradeText(10) As String
    Dim ListOfPublisherGradePrice(10) As Long
    Dim ListOfPublisherGradeMinPrice(10) As Long
    Dim ListOfPublisherGradeMaxPrice(10) As Long
    Dim PercentageGrade(0, 0) As Integer
    Dim SessionIdentity As Integer
#End Region

#Region "ArtistList"
    ''' <summary>
    ''' Rebuilds aral from row DataFileImporter.IntValueSix of the artist table, reading columns 0
    ''' to 15 and skipping empty slots so that gaps leave no blank entries.
    ''' </summary>
    Private Sub PopulateItemsList()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-IN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-IN", True)
        Dim i As Integer = 0
        Try
            Me.aral.Items.Clear()
            For i = 0 To 15
                ' An IntValueSix outside the table's first dimension throws here, and the catch
                ' only logs, so aral is left cleared.
                If Not (DArtistList(DataFileImporter.IntValueSix, i) = String.Empty) Then
                    Me.aral.Items.Add(DArtistList(DataFileImporter.IntValueSix, i))
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Shows the contact details for the artist at index IntValueSix, blanks the eight result
    ''' labels, and refills GetAlbumButton4 with that artist's non-empty names from columns 0 to 15.
    ''' </summary>
    Private Sub PopulateFormControls()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-IN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-IN", True)
        Dim i As Integer = 0
        Try
            Me.GetAlbumButton4.Items.Clear()
            Me.Label38.Content = sDenomination(DataFileImporter.IntValueSix)
            Me.Label40.Content = sFirstName(DataFileImporter.IntValueSix)
            ' The first name is also kept in _artistFilter, so other code reading that field sees
            ' the artist shown here.
            Me._artistFilter = sFirstName(DataFileImporter.IntValueSix)
            Me.Label56.Content = sMobile(DataFileImporter.IntValueSix)
            Me.Label58.Content = sEmailID(DataFileImporter.IntValueSix)
            Me.Label44.Content = String.Empty
            Me.Label46.Content = String.Empty
            Me.Label48.Content = String.Empty
            Me.Label50.Content = String.Empty
            Me.Label52.Content = String.Empty
            Me.Label54.Content = String.Empty
            Me.Label60.Content = String.Empty
            Me.Label62.Content = String.Empty
            For i = 0 To 15
                If Not (DArtistList(DataFileImporter.IntValueSix, i) = String.Empty) Then
                    Me.GetAlbumButton4.Items.Add(DArtistList(DataFileImporter.IntValueSix, i))
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub
#End Region

#Region "Genres"
    ''' <summary>
    ''' Spreads each non-empty genre across four combo boxes by its four flags; a genre whose flags
    ''' are all set appears in all four boxes, and one with none set appears in no box.
    ''' </summary>
    Private Sub FillFilteredLists()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-IN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-IN", True)
        Dim i As Integer = 0
        Try
            Me.ComboBox1.Items.Clear() : Me.ComboBox2.Items.Clear() : Me.ComboBox3.Items.Clear() : Me.ComboBox4.Items.Clear()
            For i = 0 To 100
                If Not (GenresList(i) = String.Empty) Then
                    If MusicGenres(i, 0) = True Then
                        Me.ComboBox1.Items.Add(GenresList(i))
                    End If
                    If MusicGenres(i, 1) = True Then
                        Me.ComboBox2.Items.Add(GenresList(i))
                    End If
                    If MusicGenres(i, 2) = True Then
                        Me.ComboBox3.Items.Add(GenresList(i))
                    End If
                    If MusicGenres(i, 3) = True Then
                        Me.ComboBox4.Items.Add(GenresList(i))
                    End If
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Splits _firstSubtotal into four shares of 20, 25, 21 and 15 percent and shows their sum. For
    ''' example, 100000 gives 20000, 25000, 21000 and 15000, totalling 81000. CLng rounds half to
    ''' even, so a share of 2.5 becomes 2.
    ''' </summary>
    Private Sub ShowPercentageAmounts()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-IN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-IN", True)
        Subtotal1 = 0 : Subtotal2 = 0 : Subtotal3 = 0 : Subtotal4 = 0
        Subtotal1 = CLng(_firstSubtotal * 0.2)
        Subtotal2 = CLng(_firstSubtotal * 0.25)
        Subtotal3 = CLng(_firstSubtotal * 0.21)
        Subtotal4 = CLng(_firstSubtotal * 0.15)

        Me.GetActionButton33.Content = ScoreHelpers.FormatNumber(Subtotal1)
        Me.GetAutoSelectButton.Content = ScoreHelpers.FormatNumber(Subtotal2)
        Me.Label222.Content = ScoreHelpers.FormatNumber(Subtotal3)
        Me.aAP04Lbl.Content = ScoreHelpers.FormatNumber(Subtotal4)
        Me.Label35.Content = ScoreHelpers.FormatNumber(Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4)

        ' The five second-column figures are always shown as zero here, whatever values they held
        ' before.
        Me.Label27.Content = ScoreHelpers.FormatNumber(0L)
        Me.aAA02Lbl.Content = ScoreHelpers.FormatNumber(0L)
        Me.Label31.Content = ScoreHelpers.FormatNumber(0L)
        Me.Label33.Content = ScoreHelpers.FormatNumber(0L)
        Me.Label36.Content = ScoreHelpers.FormatNumber(0L)
    End Sub

    ''' <summary>
    ''' Appends every non-empty mixing package to GetAlbumButton3 without clearing it first, so a
    ''' repeat call, or a call after InitializeComboBoxes, adds to what is already there.
    ''' </summary>
    Private Sub PopulateSelectionList()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-IN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-IN", True)
        Dim i As Integer = 0
        Try
            For i = 0 To 10
                If Not (MixingPackage(i) = String.Empty) Then
                    Me.GetAlbumButton3.Items.Add(MixingPackage(i))
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub
    '##########################################################################
    Private Sub ShowRateForSelection()
        ' Mode 1 (IntValueThree = 1) matches TextValueThree against the joined sPrice1 and sPrice2
        ' pair. Mode 2 matches it against sAPTitle. Any other mode leaves the rating and caption
        ' unchanged.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-IN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-IN", True)
        Dim x As Integer = 0
        Dim i As Integer = 0
        Dim tiLen(3) As Integer
        Dim tsl(3) As String
        Try
            If DataFileImporter.IntValueThree = 1 Then
                For x = 0 To vMP2Price1Index
                    ' The text must equal the two price strings joined by the same separator used
                    ' in the error log, so a pair built with any other separator never matches.
                    If DataFileImporter.TextValueThree = sPrice1(x) & StringDecoder.GetString(1203339491) & sPrice2(x) Then
                        _selectedIndex = x
                        tiLen(0) = vLim1(x)
                        tiLen(1) = vLim2(x)
                        tiLen(2) = vLim4(x)
                        tiLen(3) = vLim3(x)
                        ' The four limits are sorted with this comparer, and only the element it
                        ' puts first, tiLen(0), picks the rating band; tsl carries no data and
                        ' only rides along in the sort.
                        Dim aA As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                        Array.Sort(tiLen, tsl, aA)
                        ' Bands: 0 to 45 gives 0.79, 46 to 80 gives 0.99, and 81 or more gives
                        ' 1.29. For example, if tiLen(0) is 60, the caption becomes vMusic
                        ' followed by 0.99. A negative value matches no band and keeps the
                        ' previous _averageRating.
                        If tiLen(0) >= 0 And tiLen(0) <= 45 Then
                            _averageRating = 0.79
                        ElseIf tiLen(0) >= 46 And tiLen(0) <= 80 Then
                            _averageRating = 0.99
                        ElseIf tiLen(0) >= 81 Then
                            _averageRating = 1.29
                        End If
                        Me.GetCaptionLabel20.Content = vMusic & _averageRating
                        ' Only the first matching index is used; _selectedIndex keeps it for other
                        ' code.
                        Exit For
                    End If
                Next
            ElseIf DataFileImporter.IntValueThree = 2 Then
                For x = 0 To vBPackageIndex
                    If DataFileImporter.TextValueThree = sAPTitle(x) Then
                        _selectedIndex = x
                        tiLen(0) = vC08P05Len1(x)
                        tiLen(1) = vC08P05Len2(x)
                        tiLen(2) = vC08P05Len4(x)
                        tiLen(3) = vC08P05Len3(x)
                        Dim aA As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                        Array.Sort(tiLen, tsl, aA)
                        ' Same bands as mode 1, but at the package rates 9.99, 10.99 and 11.99.
                        If tiLen(0) >= 0 And tiLen(0) <= 45 Then
                            _averageRating = 9.99
                        ElseIf tiLen(0) >= 46 And tiLen(0) <= 80 Then
                            _averageRating = 10.99
                        ElseIf tiLen(0) >= 81 Then
                            _averageRating = 11.99
                        End If
                        Me.GetCaptionLabel20.Content = vMusic & _averageRating
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            x = Nothing : i = Nothing : tiLen(3) = Nothing : tsl(3) = Nothing
        End Try
    End Sub
#End Region

#Region "SearchArtistLabels ComboBox"
    ''' <summary>
    ''' Rebuilds GetAlbumButton1 with the labels of pCountry. An empty pState applies no price
    ''' filter. Otherwise pState picks one of three pack price bands: 0 to 50000, 50001 to 100000,
    ''' or 100001 and up. An unrecognised pState, or a negative price, leaves those labels out, so
    ''' the list may end up empty.
    ''' </summary>
    Private Sub FilterItemsByPriceBand(pCountry As String, pState As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-IN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-IN", True)
        Dim i As Integer = 0
        Try
            Me.GetAlbumButton1.Items.Clear()
            If pState = String.Empty Then
                For i = 0 To 170
                    ' VB's And evaluates both sides, and both must hold: the label is non-empty
                    ' and its country matches exactly, with case significant.
                    If Not (sLabels(i) = String.Empty) And (sCountry(i) = pCountry) Then
                        Me.GetAlbumButton1.Items.Add(sLabels(i))
                    End If
                Next
            Else
                For i = 0 To 170
                    If Not (sLabels(i) = String.Empty) And (sCountry(i) = pCountry) Then
                        If (pState = StringDecoder.GetString(1203347173)) Then
                            If (sLabelPackPrice(i) >= 0 And sLabelPackPrice(i) <= 50000) Then
                                Me.GetAlbumButton1.Items.Add(sLabels(i))
                            End If
                        ElseIf (pState = StringDecoder.GetString(1203347196)) Then
                            If (sLabelPackPrice(i) >= 50001 And sLabelPackPrice(i) <= 100000) Then
                                Me.GetAlbumButton1.Items.Add(sLabels(i))
                            End If
                        ElseIf (pState = StringDecoder.GetString(1203347088)) Then
                            If (sLabelPackPrice(i) >= 100001) Then
                                Me.GetAlbumButton1.Items.Add(sLabels(i))
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sends each label into one of four lists according to its country and selects the first entry
    ''' of each. It then fills GetAlbumButton1 with the same country's labels that GetAlbumButton2
    ''' received.
    ''' </summary>
    Private Sub InitializeComboBoxes()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-IN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-IN", True)
        Dim i As Integer = 0
        Try
            For i = 0 To 170

                ' There is no empty-label check here, so a slot whose country matches but whose
                ' name is empty adds a blank item. The four lists are not cleared first, so
                ' repeated calls duplicate their entries.
                Select Case sCountry(i)
                    Case StringDecoder.GetString(1203340676)
                        Me.GetAlbumButton3.Items.Add(sLabels(i))
                    Case StringDecoder.GetString(1203340776)
                        Me.GetAlbumButton2.Items.Add(sLabels(i))
                    Case StringDecoder.GetString(1203340685)
                        Me.GetAlbumButton4.Items.Add(sLabels(i))
                    Case StringDecoder.GetString(1203340690)
                        Me.aral.Items.Add(sLabels(i))
                End Select

            Next

            ' Items(0) throws if a list is still empty; the catch logs it, and any later
            ' selections and the GetAlbumButton1 rebuild are skipped.
            Me.GetAlbumButton3.SelectedItem = Me.GetAlbumButton3.Items(0)
            Me.GetAlbumButton2.SelectedItem = Me.GetAlbumButton2.Items(0)
            Me.GetAlbumButton4.SelectedItem = Me.GetAlbumButton4.Items(0)
            Me.aral.SelectedItem = Me.aral.Items(0)


            Me.GetAlbumButton1.Items.Clear()
            For i = 0 To 170
                If Not (sLabels(i) = String.Empty) And (sCountry(i) = StringDecoder.GetString(1203340776)) Then
                    Me.GetAlbumButton1.Items.Add(sLabels(i))
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub
#End Region

#Region "Load Music Genres LAYOUT FOR LANGUAGES LARGE 2014 0825"
    ''' <summary>
    ''' Turns the two selected labels into day offsets, each found by dividing a quantity by that
    ''' label's pack price, and from those sets the release dates. It then always refreshes the
    ''' schedule.
    ''' </summary>
    Private Sub UpdateCalculatedResults()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-IN", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-IN", True)
        Dim k As Integer = 0

        Try


            For k = 0 To 170
                ' Is compares references, so a match needs the very string instance that was added
                ' to the combo box from sLabels, not merely equal text.
                If sLabels(k) Is Me.GetAlbumButton2.SelectedItem Then
                    ' For example, FirstQuantity 150000 with a pack price of 60000 gives 2.5,
                    ' which Math.Round takes to 2 by rounding half to even. A zero price gives
                    ' Infinity or NaN, and CInt then throws, which the catch logs.
                    _dateCount = CInt(System.Math.Round(CDbl(FirstQuantity / sLabelPackPrice(k))))
                    Exit For
                End If
            Next

            ' Only _lastDateIndex is reset before its search; if no label in GetAlbumButton2
            ' matches, _dateCount keeps its value from the previous call.
            _lastDateIndex = 0
            For k = 0 To 170
                If sLabels(k) Is Me.GetAlbumButton3.SelectedItem Then
                    _lastDateIndex = CInt(System.Math.Round(CDbl(SecondQuantity / sLabelPackPrice(k))))
                    Exit For
                End If
            Next
            Me.Button22.Content = _dateCount & StringDecoder.GetString(1203304348)
            Me.GetActionButton192.Content = _lastDateIndex & StringDecoder.GetString(1203304348)
            ' _firstDay and _lastDay both take the smaller offset, so with offsets of 2 and 5 both
            ' become Now2 plus 2 days. _distributionDate and _anchorDate keep each offset
            ' separately.
            If _dateCount >= _lastDateIndex Then
                _firstDay = Now2.AddDays(_lastDateIndex)
                _lastDay = Now2.AddDays(_lastDateIndex)
            Else
                _firstDay = Now2.AddDays(_dateCount)
                _lastDay = Now2.AddDays(_dateCount)
            End If
            _distributionDate = Now2.AddDays(_dateCount)
            _anchorDate = Now2.AddDays(_lastDateIndex)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Because RefreshReleaseSchedule runs in Finally, the schedule is redrawn from
            ' _firstDay even when a step above has thrown, in which case it uses whatever
            ' _firstDay held before this call.
            k = Nothing : _monthIndex = Nothing
            Me.RefreshReleaseSchedule(_firstDay, 0)
        End Try

    End Sub
#End Region

End Class
