' Counts filled slots in the shared RecordStore, SlotScheduler and QueueTables arrays and shows
' the totals in labels on two panels, only one of which is visible at a time. Loading the control,
' or clicking the first stats button, shows the first panel and runs ArtistStats. The second stats
' button shows the other panel, runs LeagueStats, and then fills SetFreeAgentsLabel from
' QueueTables.PendingCount. Several other handlers write into the same shared arrays by appending
' generated entries, overwriting numeric fields or setting flags to True. Apart from the two stats
' buttons, no handler sets a count label, so new totals appear only when a stats button is clicked
' again. Most counts treat a slot as filled when its string differs from String.Empty, which under
' VB comparison also leaves out slots still holding Nothing.
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_AdminStats
    Inherits UserControl

    ''' <summary>
    ''' Fills every label on the first panel. Each count is a full scan over a fixed index range of
    ''' one shared array, and its label is written as soon as that scan ends. Any exception is
    ''' caught once at the end of the method, so one failing scan skips every count after it.
    ''' </summary>
    Private Sub ArtistStats()
        ' These two culture lines run before the Try, so a failure while building the CultureInfo
        ' is not logged by the Catch below and leaves this method. The culture stays on the
        ' calling thread after the method returns, so later code on that thread also sees it.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)


        ' Each counter starts at 0 and rises at most once per slot. The largest possible value is
        ' therefore the slot count of its loop, for example 30001 for the DatabaseSongs scan over
        ' 0 to 30000.
        Dim Totallive_Singles As Long = 0
        Dim Totallive_Albums As Long = 0
        Dim Totalold_Singles As Long = 0
        Dim Totalold_Albums As Long = 0
        Dim TotalSongsDB As Long = 0
        Dim TotalNoArtists As Long = 0
        Dim TotalNoBands As Long = 0
        Dim TotalSignedBands As Long = 0
        Dim TotalSignedArtists As Long = 0
        Dim TotalRetiredArtists As Integer = 0
        Dim TotalRetiredBands As Integer = 0
        Dim TotalDeadArtists As Integer = 0
        Dim TotalTourPractice As Integer = 0
        Dim TotalSoloart As Long = 0
        Dim TotalRapper As Long = 0

        Dim TotalDJ As Long = 0
        Dim TotalDrummer As Long = 0
        Dim TotalBassist As Long = 0
        Dim tDance As Integer = 0
        Dim tTrance As Integer = 0
        Dim tTechno As Integer = 0
        Dim tJPop As Integer = 0
        Dim tCountry As Integer = 0
        Dim tSoul As Integer = 0
        Dim tPop As Integer = 0
        Dim tTeenpop As Integer = 0
        Dim tRock As Integer = 0
        Dim tIndie As Integer = 0
        Dim tMetal As Integer = 0
        Dim TRap As Integer = 0
        Dim THipHop As Integer = 0
        Dim TRNB As Integer = 0

        Try
            '
            ' resettings
            '
            lblSongsDB.Content = String.Empty
            ' All labels are blanked before counting starts. If the Catch ends the run partway,
            ' labels whose counts finished show fresh numbers and the rest stay empty, rather than
            ' keeping values from an earlier click.
            SetLiveSinglesLabel.Content = String.Empty
            SetLiveAlbumsLabel.Content = String.Empty
            SetOldSinglesLabel.Content = String.Empty
            SetOldAlbumsLabel.Content = String.Empty
            SetNoArtistsLabel.Content = String.Empty
            lblNoBands.Content = String.Empty
            SetSignedArtistsLabel.Content = String.Empty
            lblSignedBands.Content = String.Empty
            lblSolo.Content = String.Empty
            SetRappersLabel.Content = String.Empty
            SetDjsLabel.Content = String.Empty
            SetDrummersLabel.Content = String.Empty
            SetBassistsLabel.Content = String.Empty
            SetDanceLabel.Content = String.Empty
            SetTranceLabel.Content = String.Empty
            SetTechnoLabel.Content = String.Empty
            SetJPopLabel.Content = String.Empty
            lblCountry.Content = String.Empty
            lblSoul.Content = String.Empty
            SetPopLabel.Content = String.Empty
            SetTeenPopLabel.Content = String.Empty
            SetRockLabel.Content = String.Empty
            lblIndie.Content = String.Empty
            SetMetalLabel.Content = String.Empty
            lblRap.Content = String.Empty
            SetHipHopLabel.Content = String.Empty
            lblRAndB.Content = String.Empty
            SetRetiredArtistsLabel.Content = String.Empty
            lblRetiredBands.Content = String.Empty
            SetDeadArtistsLabel.Content = String.Empty
            SetTourPracticeLabel.Content = String.Empty

            '
            ' tour practices
            '
            For b = 0 To 6000
                ' VB string comparison treats Nothing as equal to String.Empty, so slots that were
                ' never assigned are not counted. The bound is inclusive, so slots 0 to 6000 are
                ' read, and TourPractices must reach index 6000 or the Catch ends all the counting that
                ' follows.
                If RecordStore.TourPractices(b) <> String.Empty Then
                    TotalTourPractice += 1
                End If
            Next
            ' Written straight after its loop, so this label is already filled even if a later
            ' scan throws.
            SetTourPracticeLabel.Content = TotalTourPractice
            '
            ' songs in database
            '
            For b = 0 To 30000
                ' The range 0 to 30000 matches the slots that CreateManuOrder can fill, so entries
                ' added there show up in this total on the next click.
                If RecordStore.DatabaseSongs(b) <> String.Empty Then
                    TotalSongsDB += 1
                End If
            Next
            lblSongsDB.Content = TotalSongsDB
            '
            ' live singles
            '
            For b = 0 To 2000
                ' Scans EventTitles slots 0 to 2000, so that array must reach index 2000 or the
                ' Catch stops every count below.
                If RecordStore.EventTitles(b) <> String.Empty Then
                    Totallive_Singles += 1
                End If
            Next
            SetLiveSinglesLabel.Content = Totallive_Singles
            '
            ' live albums
            '
            For b = 0 To 2000
                If RecordStore.ahn(b) <> String.Empty Then
                    Totallive_Albums += 1
                End If
            Next
            SetLiveAlbumsLabel.Content = Totallive_Albums
            '
            ' old singles
            '
            For b = 0 To 60000
                ' This is the widest scan in the method, at 60001 slots, so OldSingleRecords must
                ' reach index 60000.
                If RecordStore.OldSingleRecords(b) <> String.Empty Then
                    Totalold_Singles += 1
                End If
            Next
            SetOldSinglesLabel.Content = Totalold_Singles
            '
            ' old albums
            '
            For b = 0 To 35000
                If RecordStore.OldAlbumRecords(b) <> String.Empty Then
                    Totalold_Albums += 1
                End If
            Next
            SetOldAlbumsLabel.Content = Totalold_Albums
            '
            ' number of artists
            '
            For b = 0 To 3000
                ' This total is the base for the signed, solo, role and genre counts further down.
                ' Each of those also requires RecordStore.ud(b) to be non-empty over the same
                ' range 0 to 3000.
                If RecordStore.ud(b) <> String.Empty Then
                    TotalNoArtists += 1
                End If
            Next
            SetNoArtistsLabel.Content = TotalNoArtists
            '
            ' number of bands
            '
            For b = 0 To 500
                ' Scans slots 0 to 500 of RecordStore.zf. The signed-bands loop below reuses the
                ' same range.
                If RecordStore.zf(b) <> String.Empty Then
                    TotalNoBands += 1
                End If
            Next
            lblNoBands.Content = TotalNoBands
            '
            ' signed artists
            '
            For b = 0 To 3000
                ' A slot counts only when ud is non-empty, uo is True, ScoreHelpers.IsSpecialCode
                ' returns True for un, and ul is False. A slot with uo True but ul also True is
                ' left out. The same last two tests gate every genre count below, so the genre
                ' totals come from this subset.
                If RecordStore.ud(b) <> String.Empty And RecordStore.uo(b) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    TotalSignedArtists += 1
                End If
            Next
            SetSignedArtistsLabel.Content = TotalSignedArtists
            '
            ' signed bands
            '
            For b = 0 To 500
                ' A slot counts here only when zf is non-empty and zi is True. A True zi on a slot
                ' whose zf is empty adds nothing.
                If RecordStore.zf(b) <> String.Empty And RecordStore.zi(b) Then
                    TotalSignedBands += 1
                End If
            Next
            lblSignedBands.Content = TotalSignedBands
            '
            ' solo artists
            '
            For b = 0 To 3000
                ' The slot's un must equal the decoded string exactly, since the comparison is
                ' case-sensitive. The total is held until lblSolo is set after the retired counts,
                ' so a failure in those loops leaves lblSolo blank even though this scan finished.
                If RecordStore.ud(b) <> String.Empty And RecordStore.un(b) = StringDecoder.GetString(1203324287) Then
                    TotalSoloart += 1
                End If
            Next

            For b = 0 To 1000
                If RecordStore.RetiredArtistFirstNames(b) <> String.Empty Then
                    ' Only slots with a non-empty RetiredArtistFirstNames entry are checked. An RetiredArtistStatus value of 1 adds to
                    ' the retired total, 2 adds to the dead total, and any other value adds to
                    ' neither.
                    If RecordStore.RetiredArtistStatus(b) = 1 Then
                        TotalRetiredArtists += 1
                    ElseIf RecordStore.RetiredArtistStatus(b) = 2 Then
                        TotalDeadArtists += 1
                    End If
                End If
            Next
            ' Both labels are written together after the single loop that fed them.
            SetRetiredArtistsLabel.Content = TotalRetiredArtists
            SetDeadArtistsLabel.Content = TotalDeadArtists

            For b = 0 To 250
                ' Scans RetiredBandNames slots 0 to 250. Listallnames_Click reads the same range.
                If RecordStore.RetiredBandNames(b) <> String.Empty Then
                    TotalRetiredBands += 1
                End If
            Next
            lblRetiredBands.Content = TotalRetiredBands
            ' Set only here, after the retired scans, although its count was finished earlier.
            lblSolo.Content = TotalSoloart
            '
            ' rappers
            '
            For b = 0 To 3000
                ' Built like the solo count, but un is compared to a different decoded string. The
                ' DJ, drummer and bassist loops follow the same pattern with their own strings.
                If RecordStore.ud(b) <> String.Empty And RecordStore.un(b) = StringDecoder.GetString(1203324172) Then
                    TotalRapper += 1
                End If
            Next
            SetRappersLabel.Content = TotalRapper
            '
            ' DJs
            '
            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.un(b) = StringDecoder.GetString(1203324177) Then
                    TotalDJ += 1
                End If
            Next
            SetDjsLabel.Content = TotalDJ
            '
            ' drummers
            '
            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.un(b) = StringDecoder.GetString(1203288544) Then
                    TotalDrummer += 1
                End If
            Next
            SetDrummersLabel.Content = TotalDrummer
            '
            ' bassists
            '
            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.un(b) = StringDecoder.GetString(1203288566) Then
                    TotalBassist += 1
                End If
            Next
            SetBassistsLabel.Content = TotalBassist
            '
            ' genres
            '
            For b = 0 To 3000
                ' Each genre loop compares uk to its own decoded string and also applies the ud,
                ' IsSpecialCode and ul tests from the signed count. Only the uo test is left out.
                ' A slot with the matching uk but ul True is therefore not counted under any
                ' genre.
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344390) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tDance += 1
                End If
            Next
            SetDanceLabel.Content = tDance

            For b = 0 To 3000
                ' Same test as the dance loop, with the trance string. Each of the following genre
                ' loops changes only that string and the counter it raises.
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344436) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tTrance += 1
                End If
            Next
            SetTranceLabel.Content = tTrance

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344441) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tTechno += 1
                End If
            Next
            SetTechnoLabel.Content = tTechno

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344849) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tJPop += 1
                End If
            Next
            SetJPopLabel.Content = tJPop

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203341555) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tCountry += 1
                End If
            Next
            lblCountry.Content = tCountry

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344846) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tSoul += 1
                End If
            Next
            lblSoul.Content = tSoul

            For b = 0 To 3000
                ' The pop and teen-pop loops compare against separate decoded strings with exact
                ' equality. A slot is counted under teen pop only if its uk equals that second
                ' string.
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344493) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tPop += 1
                End If
            Next
            SetPopLabel.Content = tPop

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344503) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tTeenpop += 1
                End If
            Next
            SetTeenPopLabel.Content = tTeenpop

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344868) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tRock += 1
                End If
            Next
            SetRockLabel.Content = tRock

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344879) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tIndie += 1
                End If
            Next
            lblIndie.Content = tIndie

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344883) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    tMetal += 1
                End If
            Next
            SetMetalLabel.Content = tMetal

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344394) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    TRap += 1
                End If
            Next
            lblRap.Content = TRap

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344412) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    THipHop += 1
                End If
            Next
            SetHipHopLabel.Content = THipHop

            For b = 0 To 3000
                If RecordStore.ud(b) <> String.Empty And RecordStore.uk(b) = StringDecoder.GetString(1203344418) AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(b)) And Not RecordStore.ul(b)) Then
                    TRNB += 1
                End If
            Next
            ' Reaching this line means every scan above finished without an exception.
            lblRAndB.Content = TRNB

        Catch ex As Exception
            ' Logs the exception's message and its full text, joined by decoded strings. The
            ' exception is not rethrown, so the calling handler carries on normally.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fills the labels on the second panel. Unlike ArtistStats, it usually sets labels in groups
    ''' after several loops, so one failing scan can leave several labels blank at once.
    ''' </summary>
    Private Sub LeagueStats()
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' b is declared at method level, so every For loop below reuses this same variable.
        Dim b As Integer = 0
        Dim TotalNoTours As Long = 0
        Dim TotalOldTours As Long = 0
        Dim TotalStudios As Integer = 0
        Dim totalManufacturers As Integer = 0
        Dim TotalPromotionBooks As Integer = 0
        Dim TotalPracticesBooked As Integer = 0
        Dim TotalBandsOnOfferQueue As Integer = 0
        Dim TotalManuOrders As Integer = 0
        Dim TotalToursQueued As Integer = 0

        Try
            '
            ' resettings
            '
            SetNoToursLabel.Content = String.Empty
            SetOldToursLabel.Content = String.Empty
            lblStudios.Content = String.Empty
            lblManufacturers.Content = String.Empty
            lblPromotionbooks.Content = String.Empty
            SetPracticesBookedLabel.Content = String.Empty
            SetOfferQueueLabel.Content = String.Empty
            SetManuOrdersLabel.Content = String.Empty
            SetToursQueuedLabel.Content = String.Empty
            '
            ' number of tours
            '
            For b = 0 To 1000
                ' Scans SlotScheduler.SlotNames slots 0 to 1000. Its label is not written until
                ' the following scan also ends.
                If SlotScheduler.SlotNames(b) <> String.Empty Then
                    TotalNoTours += 1
                End If
            Next
            '
            ' old tours
            '
            For b = 0 To 10000
                ' Scans HistoryKeys slots 0 to 10000, the same range that CreateReleases reads.
                If SlotScheduler.HistoryKeys(b) <> String.Empty Then
                    TotalOldTours += 1
                End If
            Next
            ' Both tour labels are set only after both scans, so a failure in the second scan
            ' leaves both blank.
            SetNoToursLabel.Content = TotalNoTours
            SetOldToursLabel.Content = TotalOldTours
            '
            ' booked studios
            '
            For b = 0 To 250
                ' Scans BookedStudioNames slots 0 to 250. CreateManuOrder writes slot 1 of this
                ' array into every entry it builds.
                If RecordStore.BookedStudioNames(b) <> String.Empty Then
                    TotalStudios += 1
                End If
            Next
            '
            ' manufacturers
            '
            For b = 0 To 170
                ' Scans ManufacturerNames slots 0 to 170.
                If RecordStore.ManufacturerNames(b) <> String.Empty Then
                    totalManufacturers += 1
                End If
            Next
            lblStudios.Content = TotalStudios
            lblManufacturers.Content = totalManufacturers
            '
            ' promotion books
            '
            For b = 0 To 6000
                ' The four counts that follow are shown together at the lblPromotionbooks line. An
                ' exception in any of the four loops leaves all four labels empty.
                If RecordStore.PromotionBookings(b) <> String.Empty Then
                    TotalPromotionBooks += 1
                End If
            Next
            '
            ' booked practices
            '
            For b = 0 To 6000
                ' This reads the same TourPractices slots as the tour-practice count on the first panel, so
                ' the two labels show the same number.
                If RecordStore.TourPractices(b) <> String.Empty Then
                    TotalPracticesBooked += 1
                End If
            Next
            '
            ' offer queue
            '
            For b = 0 To 2500
                ' Scans QueueTables.QueueNames slots 0 to 2500.
                If QueueTables.QueueNames(b) <> String.Empty Then
                    TotalBandsOnOfferQueue += 1
                End If
            Next
            '
            ' orders at manufacturers
            '
            For b = 0 To 100
                ' Scans ManufacturerOrders slots 0 to 100.
                If RecordStore.ManufacturerOrders(b) <> String.Empty Then
                    TotalManuOrders += 1
                End If
            Next
            lblPromotionbooks.Content = TotalPromotionBooks
            SetPracticesBookedLabel.Content = TotalPracticesBooked
            SetOfferQueueLabel.Content = TotalBandsOnOfferQueue
            SetManuOrdersLabel.Content = TotalManuOrders
            '
            ' queued tours
            '
            For b = 0 To 1000
                ' Scans QueueKeys slots 0 to 1000 and is the last count on this panel.
                If SlotScheduler.QueueKeys(b) <> String.Empty Then
                    TotalToursQueued += 1
                End If
            Next
            '
            SetToursQueuedLabel.Content = TotalToursQueued

        Catch ex As Exception
            ' Logs the same way as ArtistStats, with the same decoded prefix and separator, so log
            ' lines from the two panels look alike.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            b = 0
            TotalNoTours = 0
            TotalOldTours = 0
            TotalStudios = 0
            totalManufacturers = 0
            TotalPromotionBooks = 0
            TotalPracticesBooked = 0
            TotalBandsOnOfferQueue = 0
            TotalManuOrders = 0
        End Try
    End Sub

    ''' <summary>
    ''' Hidden, unlike Collapsed, still reserves layout space for the panel it hides. The counts are
    ''' rebuilt on every click, so the panel reflects array changes made since the last click.
    ''' </summary>
    Private Sub Click_Cstats(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bStats1.Click
        CStats1.Visibility = Windows.Visibility.Visible
        SetStatsPanelTwo.Visibility = Windows.Visibility.Hidden
        ArtistStats()
    End Sub

    ''' <summary>
    ''' Shows the second panel and hides the first before recounting.
    ''' </summary>
    Private Sub btnCStats_Click_1(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetStatsTwoButton.Click
        CStats1.Visibility = Windows.Visibility.Hidden
        SetStatsPanelTwo.Visibility = Windows.Visibility.Visible
        LeagueStats()
        ' Set after LeagueStats returns. LeagueStats catches its own exceptions, so this line runs
        ' even when those counts stop partway.
        SetFreeAgentsLabel.Content = QueueTables.PendingCount
    End Sub

    ''' <summary>
    ''' Does the same as the first stats button, then fills cboLabels once per Loaded event.
    ''' </summary>
    Private Sub UserControl_Loaded_1(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        CStats1.Visibility = Windows.Visibility.Visible
        SetStatsPanelTwo.Visibility = Windows.Visibility.Hidden
        ArtistStats()

        ' Reads BatchProcessor.AccountCodes from index 0 to RecordStore.MaxIndex, so that array
        ' must be at least that long. Empty slots are skipped, and repeated codes are added as
        ' they stand.
        For y = 0 To RecordStore.MaxIndex
            If BatchProcessor.AccountCodes(y) <> String.Empty Then
                cboLabels.Items.Add(BatchProcessor.AccountCodes(y))
            End If
        Next y
    End Sub

    Private Sub CreateManuOrder(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetFirstButton.Click
        '
        ' manuInt = 1 means artist
        ' manuInt = 2 means band
        '
        Dim TotalProduce As String
        Dim I As Integer
        Dim manuInt As Integer
        Dim B As Integer = 0
        Dim X As Integer = 0

        TotalProduce = String.Empty
        manuInt = 0
        I = 0
        Dim partbandname As String
        Dim partbandFound As Boolean
        partbandname = String.Empty
        partbandFound = False

        ' Rebuilt on each of the ten passes before it is used.
        Dim TotalProduceNum As String = String.Empty

        '
        ' finds artist number
        '
        For a = 0 To RecordStore.ta
            If RecordStore.ud(a) <> String.Empty Then
                ' Matching ignores letter case, because both sides are upper-cased. txtArtistName
                ' must hold ud and ue joined by the decoded separator.
                If RecordStore.ud(a).ToUpper & StringDecoder.GetString(1203339491) & RecordStore.ue(a).ToUpper = txtArtistName.Text.ToUpper Then
                    I = a
                    ' partbandname keeps the stored casing, not the casing typed in the box.
                    partbandname = RecordStore.ud(a) & StringDecoder.GetString(1203339491) & RecordStore.ue(a)
                    manuInt = 1
                    ' The matched slot's uk value goes into each entry. The band branch uses zg
                    ' for the same purpose.
                    TotalProduce = RecordStore.uk(a)
                    partbandFound = True
                    Exit For
                End If
            End If
        Next
        ' The band search runs only when the first search found nothing, so a name that matches
        ' both always resolves to the ud/ue slot.
        If partbandFound = False Then
            '
            ' finds band number
            '

            For a = 0 To RecordStore.tb
                If RecordStore.zf(a) <> String.Empty Then
                    ' Also compared in upper case, but against zf alone, with no separator.
                    If RecordStore.zf(a).ToUpper = txtArtistName.Text.ToUpper Then
                        I = a
                        partbandname = RecordStore.zf(a)
                        manuInt = 2
                        TotalProduce = RecordStore.zg(a)
                        partbandFound = True
                        Exit For
                    End If
                End If
            Next
        End If

        ' With no match, the handler ends without writing anything or showing a message.
        If partbandFound = False Then Exit Sub

        ' Ten passes give entry ids ending in 1 through 10. For example, with 7 in SetDigitBox,
        ' the tenth id is 7, the decoded separator, then 10.
        For X = 1 To 10
            TotalProduceNum = (String.Empty)
            B = 0
            ' Each pass takes the first empty DatabaseSongs slot from 0. Because the previous pass just
            ' filled its slot, consecutive entries land in the next free slots. With slots 0 to 4
            ' filled, the ten entries go to 5 through 14.
            Do
                ' Each pass checks at most slots 0 to 30000 and stops at the first empty one. If
                ' every slot is filled, the loop ends with B at 30001 and that pass writes nothing
                ' and reports nothing.
                If RecordStore.DatabaseSongs(B) = String.Empty Then
                    ' The id is SetDigitBox.Text as typed. The box is not checked, so empty or
                    ' repeated ids are written as given.
                    TotalProduceNum = (SetDigitBox.Text & StringDecoder.GetString(1203302426) & X)
                    ' The studio field is always BookedStudioNames(1), whatever artist or band was matched.
                    RecordStore.DatabaseSongs(B) = TotalProduceNum & StringDecoder.GetString(1203355583) & partbandname & StringDecoder.GetString(1203355583) & I & StringDecoder.GetString(1203355583) & manuInt & StringDecoder.GetString(1203302447) & CInt(ScoreHelpers.RandomBetween(50, 99)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 99)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 99)) & StringDecoder.GetString(1203355583) & RecordStore.Now2 & StringDecoder.GetString(1203337510) & TotalProduce & StringDecoder.GetString(1203355583) & True & StringDecoder.GetString(1203355583) & True & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203355583) & partbandname & StringDecoder.GetString(1203355583) & RecordStore.BookedStudioNames(1) & StringDecoder.GetString(1203355583) & True

                    Exit Do
                End If
                ' B is increased before the Until test, so slot 30000 is still tried and only the
                ' move to 30001 ends the search.
                B += 1
            Loop Until B > 30000
        Next
    End Sub

    ''' <summary>
    ''' For each AccountCodes slot equal to the selected text, scans Claims slots 0 to 250 and shows
    ''' the ItemValues entry of the first match. When nothing matches, lblCeoSalary keeps its
    ''' previous content.
    ''' </summary>
    Private Sub cboLabels_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboLabels.SelectionChanged
        For b = 0 To RecordStore.MaxIndex
            ' When SelectedItem is Nothing, CStr returns Nothing, which VB's = treats as equal to
            ' an empty AccountCodes slot, so such a slot can still match.
            If BatchProcessor.AccountCodes(b) = CStr(cboLabels.SelectedItem) Then
                For f = 0 To 250
                    If BatchProcessor.Claims(f) = BatchProcessor.AccountCodes(b) Then
                        ' The Exit For leaves only the Claims loop. The outer loop keeps scanning,
                        ' and a repeated account code writes the label again with the same first
                        ' match.
                        lblCeoSalary.Content = BatchProcessor.ItemValues(f)

                        Exit For
                    End If
                Next
            End If
        Next
    End Sub


    Private Sub CreateSongs(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetCreateSongsButton.Click
        Dim TotalProduce As String = String.Empty
        Dim z As Integer = 0
        Dim I As Integer = 0

        Dim partbandname As String
        partbandname = String.Empty

        Dim b1 As Integer
        b1 = 0

        ' The artist and the band are both matched against
        ' txtArtistName. Neither comparison uses ToUpper. With no selection, b1 stays 0 and
        ' nothing is written below, but the message box still appears.
        Select Case SetArtistBandComboBox.SelectedIndex
            ' Index 0 searches the ud/ue slots and index 1 searches the zf slots. b1 stores 1 or 2
            ' and is written into each row.
            Case 0
                b1 = 1
                For b = 0 To RecordStore.ta
                    If RecordStore.ud(b) & StringDecoder.GetString(1203339491) & RecordStore.ue(b) = txtArtistName.Text Then
                        I = b
                        ' The uk value is what ends up in partbandname. The typed name itself
                        ' reaches the row through txtArtistName.Text.
                        partbandname = RecordStore.uk(b)

                        Exit For
                    End If
                Next
            Case 1
                b1 = 2
                For b = 0 To RecordStore.tb
                    If RecordStore.zf(b) = txtArtistName.Text Then
                        I = b
                        ' The band branch takes zg here, as CreateManuOrder does.
                        partbandname = RecordStore.zg(b)

                        Exit For
                    End If
                Next
        End Select


        Dim xx As Integer
        ' Text that fails IsNumeric ends the handler before any write and before the message box.
        ' Text that passes, such as 2.6, is rounded by CInt, giving 3 songs.
        If Not IsNumeric(SetNoSongsBox.Text) Then Exit Sub
        ' Any index other than 0 or 1, including -1 when nothing is chosen, writes no rows but
        ' still reaches the message box.
        Select Case SetProducedComboBox.SelectedIndex
            Case 0
                If b1 = 1 Then
                    ' Only numeric text reaches CInt, and this handler has no Try. A count of 0
                    ' or less writes nothing.
                    For xx = 1 To CInt(SetNoSongsBox.Text)
                        ' The host name is picked at random from indexes 0 to 9988, so two songs
                        ' in one batch can receive the same name.
                        TotalProduce = HostNameTables.HostNames(CInt(ScoreHelpers.RandomBetween(0, 9988)))
                        ' Each song takes the first empty slot from 0 to 1000 in row I. When the
                        ' row is full, that song is dropped and the remaining songs are still
                        ' attempted.
                        For z = 0 To 1000
                            If RecordStore.yl(I, z) = String.Empty Then

                                ' Rows written from case 0 carry True then False in the two
                                ' Boolean fields, and True after the last separator.
                                RecordStore.yl(I, z) = TotalProduce & StringDecoder.GetString(1203355583) & txtArtistName.Text & StringDecoder.GetString(1203355583) & I & StringDecoder.GetString(1203355583) & b1 & StringDecoder.GetString(1203302852) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & RecordStore.Now2 & StringDecoder.GetString(1203337510) & partbandname & StringDecoder.GetString(1203355583) & True & StringDecoder.GetString(1203355583) & False & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203302884) & True

                                Exit For
                            End If
                        Next z
                    Next xx
                ElseIf b1 = 2 Then
                    For xx = 1 To CInt(SetNoSongsBox.Text)
                        TotalProduce = HostNameTables.HostNames(CInt(ScoreHelpers.RandomBetween(0, 9988)))
                        For z = 0 To 1000
                            If RecordStore.acx(I, z) = String.Empty Then

                                ' Same layout as the yl row above, stored in the acx array
                                ' instead.
                                RecordStore.acx(I, z) = TotalProduce & StringDecoder.GetString(1203355583) & txtArtistName.Text & StringDecoder.GetString(1203355583) & I & StringDecoder.GetString(1203355583) & b1 & StringDecoder.GetString(1203302852) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & RecordStore.Now2 & StringDecoder.GetString(1203337510) & partbandname & StringDecoder.GetString(1203355583) & True & StringDecoder.GetString(1203355583) & False & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203302884) & True

                                Exit For
                            End If
                        Next z
                    Next xx
                End If
            Case 1
                If b1 = 1 Then
                    For xx = 1 To CInt(SetNoSongsBox.Text)
                        TotalProduce = HostNameTables.HostNames(CInt(ScoreHelpers.RandomBetween(0, 9988)))
                        For z = 0 To 1000
                            If RecordStore.yl(I, z) = String.Empty Then

                                ' Rows written from case 1 carry False in both Boolean fields and
                                ' False at the end, after a different decoded separator than case
                                ' 0 uses.
                                RecordStore.yl(I, z) = TotalProduce & StringDecoder.GetString(1203355583) & txtArtistName.Text & StringDecoder.GetString(1203355583) & I & StringDecoder.GetString(1203355583) & b1 & StringDecoder.GetString(1203302852) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & RecordStore.Now2 & StringDecoder.GetString(1203337510) & partbandname & StringDecoder.GetString(1203355583) & False & StringDecoder.GetString(1203355583) & False & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203337510) & False

                                Exit For
                            End If
                        Next z
                    Next xx
                ElseIf b1 = 2 Then
                    For xx = 1 To CInt(SetNoSongsBox.Text)
                        TotalProduce = HostNameTables.HostNames(CInt(ScoreHelpers.RandomBetween(0, 9988)))
                        For z = 0 To 1000
                            If RecordStore.acx(I, z) = String.Empty Then

                                ' Same layout as the case 1 yl row, stored in acx.
                                RecordStore.acx(I, z) = TotalProduce & StringDecoder.GetString(1203355583) & txtArtistName.Text & StringDecoder.GetString(1203355583) & I & StringDecoder.GetString(1203355583) & b1 & StringDecoder.GetString(1203302852) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & CInt(ScoreHelpers.RandomBetween(50, 100)) & StringDecoder.GetString(1203355583) & RecordStore.Now2 & StringDecoder.GetString(1203337510) & partbandname & StringDecoder.GetString(1203355583) & False & StringDecoder.GetString(1203355583) & False & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203355583) & 0 & StringDecoder.GetString(1203337510) & False

                                Exit For
                            End If
                        Next z
                    Next xx
                End If

        End Select
        ' Shown every time the handler gets this far, including when no row was written.
        MsgBox(StringDecoder.GetString(1203302787))
    End Sub

    ''' <summary>
    ''' Overwrites four numeric fields of the first slot whose name equals SetRepArtistBox exactly,
    ''' including letter case. When nothing matches, nothing changes and no message appears.
    ''' </summary>
    Private Sub EditRepertoire(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetEditRepButton.Click
        Dim i As Integer
        Dim b1 As Boolean
        i = 0
        b1 = False


        For a = 0 To RecordStore.ta
            ' The box must hold ud and ue joined by the decoded separator, with the stored casing.
            If SetRepArtistBox.Text = RecordStore.ud(a) & StringDecoder.GetString(1203339491) & RecordStore.ue(a) Then
                i = 1
                ' Each box is converted as it is assigned. If a later box cannot be converted, the
                ' fields set before it keep their new values.
                RecordStore.vi(a) = CInt(SetNaBox.Text)
                RecordStore.vj(a) = CInt(SetUkBox.Text)
                RecordStore.vl(a) = CInt(SetEuropeBox.Text)
                RecordStore.vk(a) = CInt(SetAsiaBox.Text)
                b1 = True
                Exit For
            End If
        Next

        ' The zf slots are searched only when no ud/ue slot matched.
        If b1 = False Then
            For c = 0 To RecordStore.tb
                If SetRepArtistBox.Text = RecordStore.zf(c) Then
                    i = 2
                    ' Uses the same box order as the first branch, into aag, aah, aaj and aai.
                    RecordStore.aag(c) = CInt(SetNaBox.Text)
                    RecordStore.aah(c) = CInt(SetUkBox.Text)
                    RecordStore.aaj(c) = CInt(SetEuropeBox.Text)
                    RecordStore.aai(c) = CInt(SetAsiaBox.Text)
                    b1 = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Collects each distinct pair of HistoryStatuses and HistoryKeys, joined by the decoded
    ''' separator, into a local array of 10001 slots.
    ''' </summary>
    Private Sub CreateReleases(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetSecondButton.Click
        Dim tempreleasenames(10000) As String
        Dim alreadyListed As Boolean

        '
        ' eliminates duplicate names
        '
        For b = 0 To 10000
            ' Only slots with a non-empty HistoryKeys value are taken, while HistoryStatuses can
            ' be empty.
            If SlotScheduler.HistoryKeys(b) <> String.Empty Then
                alreadyListed = False
                For c = 0 To 10000
                    ' This check does not stop at the first hit, so every one of the 10001 slots
                    ' is compared for each history entry.
                    If tempreleasenames(c) = SlotScheduler.HistoryStatuses(b) & StringDecoder.GetString(1203339491) & SlotScheduler.HistoryKeys(b) Then
                        alreadyListed = True
                    End If
                Next
                If alreadyListed = False Then
                    For c = 0 To 10000
                        ' New pairs go into the first empty slot, so the filled slots stay
                        ' contiguous from 0. Two history slots with equal status and key add only
                        ' one pair.
                        If tempreleasenames(c) = String.Empty Then
                            tempreleasenames(c) = SlotScheduler.HistoryStatuses(b) & StringDecoder.GetString(1203339491) & SlotScheduler.HistoryKeys(b)
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Delegates wholly to SlotScheduler.CompactEntries. No labels are refreshed here, so the tour
    ''' counts change only on the next click of the second stats button.
    ''' </summary>
    Private Sub Findartist(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetThirdButton.Click
        SlotScheduler.CompactEntries()
    End Sub

    Private Sub Listallnames_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetFourthButton.Click

        For a = 0 To 250
            ' Only the first matching RetiredBandNames slot writes a line, and the scan stops there.
            If RecordStore.RetiredBandNames(a) = StringDecoder.GetString(1203302808) Then
                ' Prints a single fixed decoded line, whichever slot matched.
                Console.WriteLine(StringDecoder.GetString(1203302838))
                Exit For
            End If
        Next
    End Sub

    Private Sub Listallquestions_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetFindButton.Click
        ' Prints RecordStore.te before the scan begins.
        Console.WriteLine(RecordStore.te)
        For a = 0 To 1000
            ' VB compares a string with Nothing the same way it compares it with String.Empty, so
            ' both empty and unset slots are skipped.
            If RecordStore.RetiredArtistFirstNames(a) <> Nothing Then
                ' Each non-empty slot is printed before the match test. For example, a match at
                ' slot 3 with slots 0 to 3 filled prints four entry lines and then the found line.
                Console.WriteLine(RecordStore.RetiredArtistFirstNames(a) & StringDecoder.GetString(1203339491) & RecordStore.are(a) & StringDecoder.GetString(1203302841) & RecordStore.arf(a) & StringDecoder.GetString(1203302728) & RecordStore.RetiredArtistGenres(a))

                ' The match ignores letter case, joining RetiredArtistFirstNames and are with the
                ' decoded separator.
                If SetFindArtistBox.Text.ToUpper = (RecordStore.RetiredArtistFirstNames(a).ToUpper & StringDecoder.GetString(1203339491) & RecordStore.are(a).ToUpper) Then
                    Console.WriteLine(StringDecoder.GetString(1203302750))
                    Exit For
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets yf to True for every slot from 0 to RecordStore.ta and acs to True for every slot from
    ''' 0 to RecordStore.tb, without any condition. Repeated clicks give the same result.
    ''' </summary>
    Private Sub UnBlockAllChars(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SetTurnOffScoutingButton.Click
        For b = 0 To RecordStore.ta
            RecordStore.yf(b) = True
        Next
        For b = 0 To RecordStore.tb
            RecordStore.acs(b) = True
        Next
    End Sub
End Class
