' Handles the save button of the album release screen. When the first balance total covers the two
' regional costs, the prepared release in prep slot DataFileImporter.IntValueSix becomes a stored
' release record in RecordStore, and the matching charges are then posted through BatchProcessor.
' Song averages and a capped percentage bonus are worked out from the prep song arrays first. The
' release then fills the first free release slot, the artist's or label's contract counters move
' on, and the owner's stored song records are rewritten with the release data. The prep slot is
' cleared only after every read of it, followed by the service, item-slot and base postings, while
' errors are logged and a Finally block resets all locals.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Threading
Imports System.Globalization
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl

    '********************************************************************************************************************************************************************
    '***********************************************************************Release Prep*********************************************************************************
    '********************************************************************************************************************************************************************
    Private Sub SaveAlbumRelease(sender As Object, e As RoutedEventArgs) Handles SaveAlbumReleaseButton.Click
        ' The formatting culture and the UI culture of the current thread are both set to one
        ' fixed culture before any number is turned into text. The CStr calls that write
        ' priorities, qualities, bonuses and staff amounts into stored strings therefore do not
        ' depend on the thread's earlier culture. The second argument True lets user overrides of
        ' that culture apply. The setting is not restored, so it stays on this thread after the
        ' handler returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' The counters and accumulators start at zero and are reset again in the Finally block. i
        ' walks the release slots, while k is shared by every inner loop, so each loop sets it
        ' again from its own start value.
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim songpriorityaverage As Integer 'Holds the average song priority amongst all songs in the release
        Dim songqualityaverage As Integer 'Holds the average song quality amongst all songs in the release
        Dim pricepercentagebonus As Integer 'Holds the percentage bonus that the release receives
        Dim pricepercentagebonusvalue As Integer 'Holds the bonus value that is added to the release percentage bonus
        ' contractdays holds the random length of the distribution contract in days, and
        ' contractenddate is that many days after RecordStore.Now2.
        Dim contractdays As Integer
        Dim contractenddate As DateTime
        Dim songfound As Boolean
        ' Each separator position holds one less than the index IndexOf finds, so a separator that
        ' is absent gives -2, because IndexOf returns -1.
        Dim separatorpos1 As Integer
        Dim separatorpos2 As Integer
        songpriorityaverage = 0
        songqualityaverage = 0
        pricepercentagebonus = 0
        pricepercentagebonusvalue = 0
        contractdays = 0
        Dim songfields() As String
        Dim songbasename As String
        Dim messagetext As String = String.Empty
        songfields = Nothing
        Dim songcount As Integer = 0
        songfound = False
        separatorpos1 = 0
        separatorpos2 = 0
        songbasename = String.Empty

        ' The outer Try exists only for its Finally, which clears the locals on every path. The
        ' inner Try catches any exception raised during the save and logs it.
        Try

            Try

                ' The save goes ahead only when the first balance total covers _costEurope plus
                ' _costAsia. Otherwise the Else branch shows a message, and nothing is written or
                ' posted. Example: a balance of 5000 against costs of 3000 and 2500 fails, since
                ' 5000 is below 5500.
                If BatchProcessor.BalanceTotals(0) >= _costEurope + _costAsia Then
                    'add up the song values of all songs in this release
                    For i = 0 To 15
                        ' Only named entries among the 16 prep song positions count, so empty
                        ' positions add no values and do not raise songcount.
                        If RecordStore.PrepSongNames(DataFileImporter.IntValueSix, i) <> String.Empty Then
                            songpriorityaverage = songpriorityaverage + RecordStore.PrepSongPriorities(DataFileImporter.IntValueSix, i)
                            songqualityaverage = songqualityaverage + RecordStore.PrepSongQualities(DataFileImporter.IntValueSix, i)
                            pricepercentagebonus = pricepercentagebonus + RecordStore.PrepSongBonuses(DataFileImporter.IntValueSix, i)

                            ' songcount is the divisor for all three averages that follow.
                            songcount = songcount + 1

                        End If
                    Next

                    'calculate the average song values
                    songpriorityaverage = CInt(songpriorityaverage / songcount)
                    ' CInt rounds the Double quotient to the nearest integer, and halves go to the
                    ' even neighbour. A quality total of 250 over 4 songs gives 62.5 and is stored
                    ' as 62, while 270 over 4 gives 67.5 and is stored as 68.
                    songqualityaverage = CInt(songqualityaverage / songcount)
                    ' The bonus is averaged before the marketing and checkbox extras are added.
                    ' Those extras are therefore whole points on top of the average, not averaged
                    ' themselves.
                    pricepercentagebonus = CInt(pricepercentagebonus / songcount)
                    'Marketing bonus based on the selected marketing discipline
                    '*******************************************************************************************
                    Select Case AlbumComboBox1.Text
                        ' The text of the first combo box picks one of three marketing choices.
                        ' Each choice adds a draw from ScoreHelpers.RandomBetween with its own
                        ' bounds: 1 and 3, 0 and 2, or 0 and 1. Any other text adds nothing.
                        ' pricepercentagebonusvalue only carries the draw into the sum.
                        Case StringDecoder.GetString(1203347196)
                            ' The draw passes through CInt, so a value that is not whole is
                            ' rounded before it is added.
                            pricepercentagebonusvalue = CInt(ScoreHelpers.RandomBetween(1, 3))
                            pricepercentagebonus = pricepercentagebonus + pricepercentagebonusvalue
                        Case StringDecoder.GetString(1203354414)
                            pricepercentagebonusvalue = CInt(ScoreHelpers.RandomBetween(0, 2))
                            pricepercentagebonus = pricepercentagebonus + pricepercentagebonusvalue
                        Case StringDecoder.GetString(1203347173)
                            pricepercentagebonusvalue = CInt(ScoreHelpers.RandomBetween(0, 1))
                            pricepercentagebonus = pricepercentagebonus + pricepercentagebonusvalue
                    End Select
                    'Extra bonus when the checkbox is ticked
                    '*******************************************************************************************
                    If AlbumCheckBox1.IsChecked = True Then
                        ' The checkbox extra is added after the marketing extra, so the two stack.
                        ' An average bonus of 95 plus draws of 3 and 4 reaches 102 and is then
                        ' capped at 100 below.
                        pricepercentagebonusvalue = CInt(ScoreHelpers.RandomBetween(2, 4))
                        pricepercentagebonus = pricepercentagebonus + pricepercentagebonusvalue
                    End If
                    'Set the averages and the percentage bonus to maximum 100
                    If songpriorityaverage > 100 Then
                        ' The caps are applied after all extras, so the stored priority, quality
                        ' and bonus never go above 100. No lower bound is enforced here.
                        songpriorityaverage = 100
                    End If
                    If songqualityaverage > 100 Then
                        songqualityaverage = 100
                    End If
                    If pricepercentagebonus > 100 Then
                        pricepercentagebonus = 100
                    End If

                    ' The owner type in DataFileImporter.IntValueThree decides whose last release
                    ' date becomes _startDate: 1 means an artist and 2 means a label, and any
                    ' other value skips this step. It runs before the slot search, so the date is
                    ' set even when no free release slot is found.
                    Select Case DataFileImporter.IntValueThree
                        'User as an Artist
                        Case 1
                            RecordStore.ArtistLastReleaseDates(_selectedIndex) = _startDate
                            'User as a label owner
                        Case 2
                            RecordStore.LabelLastReleaseDates(_selectedIndex) = _startDate

                    End Select

                    'Add the release info to the first available array entry
                    '************************************************************************************************
                    For i = 0 To 2000
                        ' The release goes into the first slot whose ReleaseNames entry is empty,
                        ' and the loop ends with Exit For once the prep data is cleared. If all
                        ' 2001 slots from 0 to 2000 are taken, no record is written, but the
                        ' postings after the loop still run.
                        If RecordStore.ReleaseNames(i) = String.Empty Then
                            ' The release name and label name come from the prep slot. The account
                            ' is the one at AccountCodes(0), which the postings below also use as
                            ' the paying account.
                            RecordStore.ReleaseNames(i) = RecordStore.PrepReleaseNames(DataFileImporter.IntValueSix)
                            RecordStore.ReleaseAccounts(i) = BatchProcessor.AccountCodes(0)
                            ' The owner index and type record which artist or label at
                            ' _selectedIndex owns the release, using the same 1 or 2 coding as
                            ' IntValueThree.
                            RecordStore.ReleaseOwnerIndexes(i) = _selectedIndex
                            RecordStore.ReleaseOwnerTypes(i) = DataFileImporter.IntValueThree
                            RecordStore.ReleaseCreatedDates(i) = RecordStore.Now2
                            RecordStore.ReleaseOwnerNames(i) = DataFileImporter.TextValueThree
                            ' The title set here from _albumName is replaced further down by the
                            ' prep title, so the prep title is the one the slot keeps.
                            RecordStore.ReleaseTitles(i) = _albumName
                            ' A new release starts active and not completed. It is also marked not
                            ' finished further down, with ReleaseSales and all eight region sales
                            ' counters set to 0.
                            RecordStore.ReleaseActive(i) = True
                            RecordStore.ReleaseCompleted(i) = False
                            RecordStore.ReleaseLabels(i, 0) = RecordStore.PrepLabelNames(DataFileImporter.IntValueSix)

                            ' Each release uses up one of the releases left in the owner's
                            ' contract. With one left, the contract ends and a notification is
                            ' sent. With more than one, the count drops by one, and a warning is
                            ' sent when it reaches one. A count of zero or below changes nothing.
                            If DataFileImporter.IntValueThree = 1 Then
                                ' Example: ArtistContractReleasesLeft of 1 means this release is
                                ' the last one under the contract. The terms, the releases left,
                                ' the contract label and the under-contract flag are therefore all
                                ' cleared.
                                If RecordStore.ArtistContractReleasesLeft(_selectedIndex) = 1 Then
                                    RecordStore.ArtistContractTerms(_selectedIndex) = 0
                                    RecordStore.ArtistContractReleasesLeft(_selectedIndex) = 0
                                    RecordStore.ArtistContractLabels(_selectedIndex) = String.Empty
                                    RecordStore.ArtistUnderContract(_selectedIndex) = False


                                    ' The count was set to 0 just above, so this branch always
                                    ' runs here and sends the contract-ended notification for the
                                    ' artist at _selectedIndex.
                                    If RecordStore.ArtistContractReleasesLeft(_selectedIndex) = 0 Then
                                        messagetext = String.Concat(StringDecoder.GetString(1203304602), RecordStore.ArtistFirstNames(_selectedIndex), StringDecoder.GetString(1203339491), RecordStore.ArtistLastNames(_selectedIndex), StringDecoder.GetString(1203304629))
                                        ' The first argument of AddNotification matches the owner
                                        ' type coding, so artist notices use 1 and the label
                                        ' notices further down use 2. The headline joins the
                                        ' artist's first and last names with fixed text, and the
                                        ' longer message text is built on the line above.
                                        SessionTables.AddNotification(1, _selectedIndex, String.Concat(RecordStore.ArtistFirstNames(_selectedIndex), StringDecoder.GetString(1203339491), RecordStore.ArtistLastNames(_selectedIndex), StringDecoder.GetString(1203304837)), messagetext, StringDecoder.GetString(1203342215), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203342227), False, String.Empty, String.Empty)
                                    End If
                                ElseIf RecordStore.ArtistContractReleasesLeft(_selectedIndex) > 1 Then
                                    ' Example: 3 releases left drops to 2 with no notice, while 2
                                    ' drops to 1 and triggers the last-release warning below.
                                    RecordStore.ArtistContractReleasesLeft(_selectedIndex) = RecordStore.ArtistContractReleasesLeft(_selectedIndex) - 1
                                    If RecordStore.ArtistContractReleasesLeft(_selectedIndex) = 1 Then
                                        messagetext = String.Concat(StringDecoder.GetString(1203304602), RecordStore.ArtistFirstNames(_selectedIndex), StringDecoder.GetString(1203339491), RecordStore.ArtistLastNames(_selectedIndex), StringDecoder.GetString(1203304860))
                                        SessionTables.AddNotification(1, _selectedIndex, String.Concat(RecordStore.ArtistFirstNames(_selectedIndex), StringDecoder.GetString(1203339491), RecordStore.ArtistLastNames(_selectedIndex), StringDecoder.GetString(1203304752)), messagetext, StringDecoder.GetString(1203342215), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203342227), False, String.Empty, String.Empty)

                                    End If
                                End If
                            ElseIf DataFileImporter.IntValueThree = 2 Then
                                ' For a label the same counting applies, and the artists signed to
                                ' it follow the label's contract state.
                                If RecordStore.LabelContractReleasesLeft(_selectedIndex) = 1 Then
                                    RecordStore.LabelContractTerms(_selectedIndex) = 0
                                    RecordStore.LabelContractReleasesLeft(_selectedIndex) = 0
                                    RecordStore.LabelContractPartners(_selectedIndex) = String.Empty
                                    RecordStore.LabelUnderContract(_selectedIndex) = False
                                    ' Every artist up to ArtistMaxIndex is checked. One that has a
                                    ' first name set, is signed to a label, and has a label name
                                    ' equal to this label's name loses its contract too, so no
                                    ' artist keeps a contract with a label whose own contract has
                                    ' ended.
                                    For k = 0 To RecordStore.ArtistMaxIndex

                                        ' Artist slots with Nothing as the first name are unused
                                        ' and are skipped.
                                        If RecordStore.ArtistFirstNames(k) IsNot Nothing Then
                                            ' And evaluates both sides, unlike AndAlso, so the
                                            ' label-name comparison also runs for unsigned
                                            ' artists; neither side has a side effect.
                                            If RecordStore.ArtistSignedToLabel(k) = True And (RecordStore.ArtistLabelNames(k) = RecordStore.LabelNames(_selectedIndex)) Then
                                                RecordStore.ArtistContractTerms(k) = 0
                                                RecordStore.ArtistContractReleasesLeft(k) = 0
                                                RecordStore.ArtistContractLabels(k) = String.Empty
                                                RecordStore.ArtistUnderContract(k) = False
                                            End If
                                        End If
                                    Next


                                    ' As in the artist case, the count is already 0 here, so the
                                    ' label's contract-ended notification is always sent.
                                    If RecordStore.LabelContractReleasesLeft(_selectedIndex) = 0 Then


                                        messagetext = String.Concat(StringDecoder.GetString(1203304602), RecordStore.LabelNames(_selectedIndex), StringDecoder.GetString(1203305163))
                                        SessionTables.AddNotification(2, _selectedIndex, String.Concat(RecordStore.LabelNames(_selectedIndex), StringDecoder.GetString(1203304837)), messagetext, StringDecoder.GetString(1203342215), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203342227), False, String.Empty, String.Empty)
                                    End If
                                ElseIf RecordStore.LabelContractReleasesLeft(_selectedIndex) > 1 Then
                                    RecordStore.LabelContractReleasesLeft(_selectedIndex) = RecordStore.LabelContractReleasesLeft(_selectedIndex) - 1
                                    ' After the decrement, each matching signed artist copies the
                                    ' label's terms and remaining count, so the artist counters
                                    ' stay equal to the label's.
                                    For k = 0 To RecordStore.ArtistMaxIndex
                                        If RecordStore.ArtistFirstNames(k) IsNot Nothing Then
                                            If RecordStore.ArtistSignedToLabel(k) = True And (RecordStore.ArtistLabelNames(k) = RecordStore.LabelNames(_selectedIndex)) Then
                                                RecordStore.ArtistContractTerms(k) = RecordStore.LabelContractTerms(_selectedIndex)
                                                RecordStore.ArtistContractReleasesLeft(k) = RecordStore.LabelContractReleasesLeft(_selectedIndex)
                                            End If
                                        End If
                                    Next
                                    ' When the label reaches its last remaining release, the owner
                                    ' receives a type 2 warning built the same way as the artist
                                    ' one.
                                    If RecordStore.LabelContractReleasesLeft(_selectedIndex) = 1 Then
                                        messagetext = String.Concat(StringDecoder.GetString(1203304602), RecordStore.LabelNames(_selectedIndex), StringDecoder.GetString(1203304860))
                                        SessionTables.AddNotification(2, _selectedIndex, String.Concat(RecordStore.LabelNames(_selectedIndex), StringDecoder.GetString(1203304752)), messagetext, StringDecoder.GetString(1203342215), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203342227), False, String.Empty, String.Empty)
                                    End If
                                End If
                            End If
                            ' Format and label are stored at index 0 of their per-release arrays.
                            RecordStore.ReleaseFormats(i, 0) = RecordStore.PrepFormats(DataFileImporter.IntValueSix)
                            ' The four marketing choices are stored as the text of combo boxes 2
                            ' to 5. The selected items of those same boxes drive the service
                            ' postings after the slot loop.
                            RecordStore.ReleaseDisciplines(i, 0) = AlbumComboBox2.Text
                            RecordStore.ReleaseDisciplines(i, 1) = AlbumComboBox3.Text
                            RecordStore.ReleaseDisciplines(i, 2) = AlbumComboBox4.Text
                            RecordStore.ReleaseDisciplines(i, 3) = AlbumComboBox5.Text
                            ' The status is stored as the string form of 1, not as a number.
                            RecordStore.ReleaseStatus(i) = CStr(1)

                            ' Staff assignments are copied only when the second combo box has any
                            ' items. Among entries 0 to 10, empty names are skipped and leave that
                            ' staff position of the slot unchanged. Amounts are stored as text in
                            ' the culture set at the top.
                            If AlbumComboBox2.Items.Count > 0 Then

                                For k = 0 To 10
                                    If _assignedNames(k) <> String.Empty Then
                                        RecordStore.ReleaseStaffNames(i, k) = _assignedNames(k)

                                        RecordStore.ReleaseStaffAmounts(i, k) = CStr(_assignedAmounts(k))
                                    End If
                                Next
                            End If

                            ' These values were prepared elsewhere on the screen. The quantity and
                            ' download fields pass through CInt, which rounds to the nearest
                            ' integer.
                            RecordStore.ReleaseRatings(i) = _averageRating
                            RecordStore.ReleaseFirstAmounts(i) = CInt(_firstQuantity)
                            RecordStore.ReleaseSecondAmounts(i) = CInt(_option2Amount)
                            RecordStore.ReleaseThirdAmounts(i) = CInt(_option3Amount)
                            RecordStore.ReleaseDownloadTotals(i) = CInt(_downloadTotal)
                            ' ReleaseExtraCosts holds Subtotal9 alone, while the total cost below
                            ' adds Subtotal1 through Subtotal9, so Subtotal9 counts in both.
                            RecordStore.ReleaseExtraCosts(i) = Subtotal9
                            RecordStore.ReleaseBaseRewards(i) = SavedBaseReward
                            RecordStore.ReleaseBonusRewards(i) = SavedBonusReward
                            RecordStore.ReleasePrizeTotals(i) = SavedPrizeTotal

                            'total cost of this release
                            RecordStore.ReleaseTotalCosts(i) = Subtotal1 + Subtotal2 + Subtotal3 + Subtotal4 + Subtotal5 + Subtotal6 + Subtotal7 + Subtotal8 + Subtotal9
                            ' The contract length is a random day count drawn with bounds 25 and
                            ' 40 and rounded by CInt. A draw of 30 puts the end date 30 days after
                            ' RecordStore.Now2.
                            contractdays = CInt(ScoreHelpers.RandomBetween(25, 40)) 'generates the length of the distribution contract
                            contractenddate = RecordStore.Now2.AddDays(contractdays)
                            RecordStore.ReleaseContractEndDates(i) = contractenddate 'defines the end date of the distribution contract
                            ' The capped averages and bonus from the start of the method are
                            ' stored here, and sales start at zero.
                            RecordStore.ReleaseQualities(i) = songqualityaverage
                            RecordStore.ReleasePriorities(i) = songpriorityaverage
                            RecordStore.ReleaseBonuses(i) = pricepercentagebonus
                            RecordStore.ReleaseSales(i) = 0
                            RecordStore.ReleaseFirstQuantities(i) = FirstQuantity
                            RecordStore.ReleaseSecondQuantities(i) = SecondQuantity
                            RecordStore.ReleaseThirdQuantities(i) = ThirdQuantity
                            RecordStore.ReleaseFourthQuantities(i) = FourthQuantity
                            ' The start, end, deadline and digital dates come from fields set
                            ' elsewhere on the screen.
                            RecordStore.ReleaseStartDates(i) = _startDate
                            RecordStore.ReleaseEndDates(i) = EndDate
                            RecordStore.ReleaseDeadlineDates(i) = _deadlineDate
                            RecordStore.ReleaseDigitalDates(i) = _digitalDate
                            RecordStore.ReleaseFinished(i) = False
                            ' The artist name at index 0 is DataFileImporter.TextValueThree, the
                            ' same value stored as the owner name and later matched against piece
                            ' 2 of the song records.
                            RecordStore.ReleaseArtistNames(i, 0) = DataFileImporter.TextValueThree
                            RecordStore.ReleaseRegionSales1(i) = 0
                            RecordStore.ReleaseRegionSales2(i) = 0
                            RecordStore.ReleaseRegionSales3(i) = 0
                            RecordStore.ReleaseRegionSales4(i) = 0
                            RecordStore.ReleaseRegionSales5(i) = 0
                            RecordStore.ReleaseRegionSales6(i) = 0
                            RecordStore.ReleaseRegionSales7(i) = 0
                            RecordStore.ReleaseRegionSales8(i) = 0
                            RecordStore.ReleaseArtworkFiles(i) = SelectedFileName
                            ' The discipline cost is the sum of the same four amounts that the
                            ' service loops post below, one for each of combo boxes 2 to 5.
                            RecordStore.ReleaseDisciplineCosts(i) = _firstSubtotal + _downloadCount + _radioCostEurope + _fourthSubtotal
                            ' The slot cost equals the combined amount later posted in one
                            ' transaction to AccountCodes(0). The slot names keep the four
                            ' ItemNames that select the payee accounts.
                            RecordStore.ReleaseSlotCosts(i) = SlotAmounts(0) + SlotAmounts(1) + SlotAmounts(2) + SlotAmounts(3)
                            RecordStore.ReleaseSlotNames(i, 0) = ItemNames(0)
                            RecordStore.ReleaseSlotNames(i, 1) = ItemNames(1)
                            RecordStore.ReleaseSlotNames(i, 2) = ItemNames(2)
                            RecordStore.ReleaseSlotNames(i, 3) = ItemNames(3)
                            ' The release remark is the same fixed text later written into pieces
                            ' 34 and 46 of the matched song records.
                            RecordStore.ReleaseRemarks(i) = StringDecoder.GetString(1203353356)

                            ' A score entry is recorded under the player's first and last names
                            ' joined by a fixed separator, once per saved release.
                            ItemCatalog2.AddItemScore(String.Concat(RecordStore.PlayerFirstName, StringDecoder.GetString(1203339491), RecordStore.PlayerLastName), StringDecoder.GetString(1203333861))
                            'set the release exposure level
                            If DataFileImporter.IntValueThree = 1 Then
                                ' Exposure comes from the artist when IntValueThree is 1 and from
                                ' the label for any other value, and it is passed through CInt.
                                RecordStore.ReleaseExposure(i, 0) = CInt(RecordStore.ArtistExposure(_selectedIndex))
                            Else
                                RecordStore.ReleaseExposure(i, 0) = CInt(RecordStore.LabelExposure(_selectedIndex))
                            End If


                            ' This assignment is the one that stays, replacing the _albumName
                            ' title stored earlier.
                            RecordStore.ReleaseTitles(i) = RecordStore.PrepTitles(DataFileImporter.IntValueSix)
                            ' Song data is copied position by position, only where the slot's song
                            ' name is still empty and the prep song name is set. A slot that
                            ' already holds a song at a position keeps it.
                            For k = 0 To 15
                                If RecordStore.ReleaseSongNames(i, k) = String.Empty And RecordStore.PrepSongNames(DataFileImporter.IntValueSix, k) <> String.Empty Then

                                    RecordStore.ReleaseSongNames(i, k) = RecordStore.PrepSongNames(DataFileImporter.IntValueSix, k)
                                    RecordStore.ReleaseSongPriorities(i, k) = RecordStore.PrepSongPriorities(DataFileImporter.IntValueSix, k)
                                    RecordStore.ReleaseSongBonuses(i, k) = RecordStore.PrepSongBonuses(DataFileImporter.IntValueSix, k)
                                    RecordStore.ReleaseSongQualities(i, k) = RecordStore.PrepSongQualities(DataFileImporter.IntValueSix, k)
                                    RecordStore.ReleaseSongCredits(i, k) = RecordStore.PrepSongCredits(DataFileImporter.IntValueSix, k)
                                    RecordStore.ReleaseSongStudios(i, k) = RecordStore.PrepSongStudios(DataFileImporter.IntValueSix, k)
                                    RecordStore.ReleaseSongStyles(i, k) = RecordStore.PrepSongStyles(DataFileImporter.IntValueSix, k)
                                    RecordStore.ReleaseSongSales(k) = 0
                                    RecordStore.ReleaseSongPlays(k) = 0
                                End If
                            Next

                            ' Each prepared song is matched against the owner's stored song
                            ' records, so that those records carry the release data: priority,
                            ' quality, bonus, studio, credits, source, style and format.
                            For songIndex As Integer = 0 To 15
                                If RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex) <> String.Empty Then 'ensures that an empty song entry does not pass through to the loops below
                                    songfound = False
                                    'get the song name in front of the separator if there is one, else the full value
                                    separatorpos1 = RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex).IndexOf(StringDecoder.GetString(1203304996)) - 1
                                    separatorpos2 = RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex).IndexOf(StringDecoder.GetString(1203305000)) - 1
                                    If separatorpos1 > 0 Then
                                        ' The base name keeps the characters in front of the
                                        ' separator, minus one more. A name with the separator at
                                        ' index 6 yields its first 5 characters. The first
                                        ' separator is checked before the second one.
                                        songbasename = RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex).Substring(0, RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex).IndexOf(StringDecoder.GetString(1203304996)) - 1)

                                    ElseIf separatorpos2 > 0 Then
                                        songbasename = RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex).Substring(0, RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex).IndexOf(StringDecoder.GetString(1203305000)) - 1)

                                    Else
                                        ' Without a usable separator, the full prepared name is
                                        ' the base name.
                                        songbasename = RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex)

                                    End If

                                    Select Case DataFileImporter.IntValueThree
                                        Case 1
                                            ' Up to 1001 stored song records of the selected
                                            ' artist are scanned. Empty entries are skipped, and
                                            ' the first match ends the scan, so at most one record
                                            ' per song is rewritten.
                                            For k = 0 To 1000

                                                If RecordStore.ArtistSongRecords(_selectedIndex, k) <> String.Empty Then

                                                    songfields = Nothing

                                                    ' Records are split on the caret. Matching and
                                                    ' rebuilding use the pieces at even positions from 0
                                                    ' to 46, so a record with fewer pieces raises an
                                                    ' exception that the Catch block logs.
                                                    songfields = RecordStore.ArtistSongRecords(_selectedIndex, k).Split("^"c)

                                                    ' A record matches when its first piece equals the
                                                    ' base name and its third piece equals
                                                    ' DataFileImporter.TextValueThree, the same name
                                                    ' stored as the release owner and artist.
                                                    If songbasename = songfields(0) And songfields(2) = DataFileImporter.TextValueThree Then
                                                        songfound = True
                                                        ' Pieces 20, 22, 24, 28 and 30 take the prep
                                                        ' priority, quality, bonus, studio and credits. The
                                                        ' numbers become text through CStr in the thread
                                                        ' culture set at the top.
                                                        songfields(20) = CStr(RecordStore.PrepSongPriorities(DataFileImporter.IntValueSix, songIndex))
                                                        songfields(22) = CStr(RecordStore.PrepSongQualities(DataFileImporter.IntValueSix, songIndex))
                                                        songfields(24) = CStr(RecordStore.PrepSongBonuses(DataFileImporter.IntValueSix, songIndex))
                                                        songfields(28) = RecordStore.PrepSongStudios(DataFileImporter.IntValueSix, songIndex)
                                                        songfields(30) = RecordStore.PrepSongCredits(DataFileImporter.IntValueSix, songIndex)
                                                        ' The source of the prep song decides piece 32. The
                                                        ' first and third known sources write the prep label
                                                        ' name, and the second writes fixed text. A source
                                                        ' that matches none of them leaves piece 32
                                                        ' unchanged.
                                                        If RecordStore.PrepSongSources(DataFileImporter.IntValueSix, songIndex) = StringDecoder.GetString(1203284552) Then

                                                            songfields(32) = RecordStore.PrepLabelNames(DataFileImporter.IntValueSix)
                                                        ElseIf RecordStore.PrepSongSources(DataFileImporter.IntValueSix, songIndex) = StringDecoder.GetString(1203284585) Then
                                                            songfields(32) = StringDecoder.GetString(1203344390)


                                                        ElseIf RecordStore.PrepSongSources(DataFileImporter.IntValueSix, songIndex) = StringDecoder.GetString(1203284573) Then
                                                            songfields(32) = RecordStore.PrepLabelNames(DataFileImporter.IntValueSix)

                                                        End If

                                                        ' Pieces 34 and 46 get the same fixed text as the
                                                        ' release remark, and pieces 42 and 44 take the song
                                                        ' style and the release format.
                                                        songfields(34) = StringDecoder.GetString(1203353356)
                                                        songfields(42) = RecordStore.PrepSongStyles(DataFileImporter.IntValueSix, songIndex)
                                                        songfields(44) = RecordStore.PrepFormats(DataFileImporter.IntValueSix)
                                                        songfields(46) = StringDecoder.GetString(1203353356)

                                                        ' The record is rebuilt from the full prep song
                                                        ' name, not the base name. The even pieces 2 to 46
                                                        ' follow, joined by a fixed separator string, and
                                                        ' odd pieces are not written back.
                                                        RecordStore.ArtistSongRecords(_selectedIndex, k) = String.Concat(RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex), StringDecoder.GetString(1203355583), songfields(2), StringDecoder.GetString(1203355583), songfields(4), StringDecoder.GetString(1203355583), songfields(6), StringDecoder.GetString(1203355583), songfields(8), StringDecoder.GetString(1203355583), songfields(10), StringDecoder.GetString(1203355583), songfields(12), StringDecoder.GetString(1203355583), songfields(14), StringDecoder.GetString(1203355583), songfields(16), StringDecoder.GetString(1203355583), songfields(18), StringDecoder.GetString(1203355583), songfields(20), StringDecoder.GetString(1203355583), songfields(22), StringDecoder.GetString(1203355583), songfields(24), StringDecoder.GetString(1203355583), songfields(26), StringDecoder.GetString(1203355583), songfields(28), StringDecoder.GetString(1203355583), songfields(30), StringDecoder.GetString(1203355583), songfields(32), StringDecoder.GetString(1203355583), songfields(34), StringDecoder.GetString(1203355583), songfields(36), StringDecoder.GetString(1203355583), songfields(38), StringDecoder.GetString(1203355583), songfields(40), StringDecoder.GetString(1203355583), songfields(42), StringDecoder.GetString(1203355583), songfields(44), StringDecoder.GetString(1203355583), songfields(46))

                                                        ' Exit For stops at the first matching record, so
                                                        ' later duplicates of the same song stay as they
                                                        ' were.
                                                        Exit For

                                                    End If
                                                End If
                                            Next
                                        Case 2
                                            ' Label owners get the same update on their
                                            ' LabelSongRecords, with the same match rule, field
                                            ' changes and rebuild.
                                            For k = 0 To 1000

                                                If RecordStore.LabelSongRecords(_selectedIndex, k) <> String.Empty Then

                                                    songfields = Nothing

                                                    songfields = RecordStore.LabelSongRecords(_selectedIndex, k).Split("^"c)

                                                    If songbasename = songfields(0) And songfields(2) = DataFileImporter.TextValueThree Then
                                                        songfound = True
                                                        songfields(20) = CStr(RecordStore.PrepSongPriorities(DataFileImporter.IntValueSix, songIndex))
                                                        songfields(22) = CStr(RecordStore.PrepSongQualities(DataFileImporter.IntValueSix, songIndex))
                                                        songfields(24) = CStr(RecordStore.PrepSongBonuses(DataFileImporter.IntValueSix, songIndex))
                                                        songfields(28) = RecordStore.PrepSongStudios(DataFileImporter.IntValueSix, songIndex)
                                                        songfields(30) = RecordStore.PrepSongCredits(DataFileImporter.IntValueSix, songIndex)
                                                        If RecordStore.PrepSongSources(DataFileImporter.IntValueSix, songIndex) = StringDecoder.GetString(1203284552) Then

                                                            songfields(32) = RecordStore.PrepLabelNames(DataFileImporter.IntValueSix)
                                                        ElseIf RecordStore.PrepSongSources(DataFileImporter.IntValueSix, songIndex) = StringDecoder.GetString(1203284585) Then
                                                            songfields(32) = StringDecoder.GetString(1203344390)


                                                        ElseIf RecordStore.PrepSongSources(DataFileImporter.IntValueSix, songIndex) = StringDecoder.GetString(1203284573) Then
                                                            songfields(32) = RecordStore.PrepLabelNames(DataFileImporter.IntValueSix)

                                                        End If

                                                        songfields(34) = StringDecoder.GetString(1203353356)
                                                        songfields(42) = RecordStore.PrepSongStyles(DataFileImporter.IntValueSix, songIndex)
                                                        songfields(44) = RecordStore.PrepFormats(DataFileImporter.IntValueSix)
                                                        songfields(46) = StringDecoder.GetString(1203353356)

                                                        ' This is the same rebuild as for artists, written
                                                        ' back to the label's record at position k.
                                                        RecordStore.LabelSongRecords(_selectedIndex, k) = String.Concat(RecordStore.PrepSongNames(DataFileImporter.IntValueSix, songIndex), StringDecoder.GetString(1203355583), songfields(2), StringDecoder.GetString(1203355583), songfields(4), StringDecoder.GetString(1203355583), songfields(6), StringDecoder.GetString(1203355583), songfields(8), StringDecoder.GetString(1203355583), songfields(10), StringDecoder.GetString(1203355583), songfields(12), StringDecoder.GetString(1203355583), songfields(14), StringDecoder.GetString(1203355583), songfields(16), StringDecoder.GetString(1203355583), songfields(18), StringDecoder.GetString(1203355583), songfields(20), StringDecoder.GetString(1203355583), songfields(22), StringDecoder.GetString(1203355583), songfields(24), StringDecoder.GetString(1203355583), songfields(26), StringDecoder.GetString(1203355583), songfields(28), StringDecoder.GetString(1203355583), songfields(30), StringDecoder.GetString(1203355583), songfields(32), StringDecoder.GetString(1203355583), songfields(34), StringDecoder.GetString(1203355583), songfields(36), StringDecoder.GetString(1203355583), songfields(38), StringDecoder.GetString(1203355583), songfields(40), StringDecoder.GetString(1203355583), songfields(42), StringDecoder.GetString(1203355583), songfields(44), StringDecoder.GetString(1203355583), songfields(46))

                                                        Exit For

                                                    End If
                                                End If
                                            Next


                                    End Select


                                    ' The base name and separator positions are reset before the
                                    ' next song; they are computed again before each use.
                                    songbasename = Nothing
                                    separatorpos1 = 0
                                    separatorpos2 = 0

                                End If
                            Next

                            ' The prep slot is emptied only after the release, its songs and the
                            ' song records have been built from it, because all of those steps
                            ' read the prep arrays. Moving this earlier would store empty values.
                            RecordStore.PrepReleaseNames(DataFileImporter.IntValueSix) = Nothing
                            RecordStore.PrepLabelNames(DataFileImporter.IntValueSix) = Nothing
                            RecordStore.PrepTitles(DataFileImporter.IntValueSix) = Nothing
                            RecordStore.PrepFormats(DataFileImporter.IntValueSix) = Nothing
                            RecordStore.PrepNotes(DataFileImporter.IntValueSix) = Nothing
                            RecordStore.PrepValue1(DataFileImporter.IntValueSix) = 0
                            RecordStore.PrepValue2(DataFileImporter.IntValueSix) = 0
                            RecordStore.PrepValue3(DataFileImporter.IntValueSix) = 0
                            RecordStore.PrepValue4(DataFileImporter.IntValueSix) = 0
                            RecordStore.PrepFlag(DataFileImporter.IntValueSix) = False


                            ' All 16 song positions of the prep slot are cleared: text to Nothing,
                            ' numbers to 0 and the selection to False.
                            For clearIndex As Integer = 0 To 15
                                RecordStore.PrepSongNames(DataFileImporter.IntValueSix, clearIndex) = Nothing
                                RecordStore.PrepSongSelected(DataFileImporter.IntValueSix, clearIndex) = False
                                RecordStore.PrepSongSources(DataFileImporter.IntValueSix, clearIndex) = Nothing
                                RecordStore.PrepSongCredits(DataFileImporter.IntValueSix, clearIndex) = Nothing
                                RecordStore.PrepSongStudios(DataFileImporter.IntValueSix, clearIndex) = Nothing
                                RecordStore.PrepSongStyles(DataFileImporter.IntValueSix, clearIndex) = Nothing
                                RecordStore.PrepSongPriorities(DataFileImporter.IntValueSix, clearIndex) = 0
                                RecordStore.PrepSongQualities(DataFileImporter.IntValueSix, clearIndex) = 0
                                RecordStore.PrepSongBonuses(DataFileImporter.IntValueSix, clearIndex) = 0

                            Next

                            ' Clearing the lock, confirmation and stage leaves the prep slot free
                            ' for a new release.
                            RecordStore.PrepLocked(DataFileImporter.IntValueSix) = False
                            RecordStore.PrepConfirmed(DataFileImporter.IntValueSix) = False
                            RecordStore.PrepStage(DataFileImporter.IntValueSix) = 0

                            ' Exit For ends the slot search after the first free slot is filled,
                            ' so one save creates one release.
                            Exit For
                        End If
                    Next

                    ' Each entry from 0 to 170 whose service name is the very object selected in
                    ' the second combo box gets the _firstSubtotal charge; Is compares references.
                    ' An owner other than AccountCodes(0) receives one posting and AccountCodes(0)
                    ' another. When AccountCodes(0) owns the service, both postings name it. A
                    ' service with no owner gets only the AccountCodes(0) posting.
                    For k = 0 To 170
                        If RecordStore.ServiceNames(k) Is AlbumComboBox2.SelectedItem Then
                            If RecordStore.ServiceOwners(k) <> String.Empty And RecordStore.ServiceOwners(k) <> BatchProcessor.AccountCodes(0) Then
                                BatchProcessor.PostTransaction(RecordStore.ServiceOwners(k), StringDecoder.GetString(1203354941), _firstSubtotal, RecordStore.ServiceOwners(k), String.Concat(StringDecoder.GetString(1203305017), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _firstSubtotal, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305453), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            ElseIf RecordStore.ServiceOwners(k) <> String.Empty And RecordStore.ServiceOwners(k) = BatchProcessor.AccountCodes(0) Then
                                ' In this branch the fourth argument is AccountCodes(0) instead of
                                ' the owner, but both are equal here.
                                BatchProcessor.PostTransaction(RecordStore.ServiceOwners(k), StringDecoder.GetString(1203354941), _firstSubtotal, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305017), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _firstSubtotal, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305453), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            ElseIf RecordStore.ServiceOwners(k) = String.Empty Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _firstSubtotal, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305453), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            End If
                        End If
                    Next

                    ' The third combo box's service is charged _downloadCount, with its own
                    ' description texts but the same three owner cases.
                    For k = 0 To 170
                        If RecordStore.ServiceNames(k) Is AlbumComboBox3.SelectedItem Then
                            If RecordStore.ServiceOwners(k) <> String.Empty And RecordStore.ServiceOwners(k) <> BatchProcessor.AccountCodes(0) Then
                                BatchProcessor.PostTransaction(RecordStore.ServiceOwners(k), StringDecoder.GetString(1203354941), _downloadCount, RecordStore.ServiceOwners(k), String.Concat(StringDecoder.GetString(1203305372), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _downloadCount, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305404), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            ElseIf RecordStore.ServiceOwners(k) <> String.Empty And RecordStore.ServiceOwners(k) = BatchProcessor.AccountCodes(0) Then
                                BatchProcessor.PostTransaction(RecordStore.ServiceOwners(k), StringDecoder.GetString(1203354941), _downloadCount, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305372), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _downloadCount, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305404), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            ElseIf RecordStore.ServiceOwners(k) = String.Empty Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _downloadCount, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305404), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            End If
                        End If
                    Next

                    ' The fourth combo box's service is charged _radioCostEurope, again under the
                    ' same owner cases.
                    For k = 0 To 170
                        If RecordStore.ServiceNames(k) Is AlbumComboBox4.SelectedItem Then
                            If RecordStore.ServiceOwners(k) <> String.Empty And RecordStore.ServiceOwners(k) <> BatchProcessor.AccountCodes(0) Then
                                BatchProcessor.PostTransaction(RecordStore.ServiceOwners(k), StringDecoder.GetString(1203354941), _radioCostEurope, RecordStore.ServiceOwners(k), String.Concat(StringDecoder.GetString(1203305311), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _radioCostEurope, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305221), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            ElseIf RecordStore.ServiceOwners(k) <> String.Empty And RecordStore.ServiceOwners(k) = BatchProcessor.AccountCodes(0) Then
                                BatchProcessor.PostTransaction(RecordStore.ServiceOwners(k), StringDecoder.GetString(1203354941), _radioCostEurope, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305311), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _radioCostEurope, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305221), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            ElseIf RecordStore.ServiceOwners(k) = String.Empty Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _radioCostEurope, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305221), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            End If
                        End If
                    Next

                    ' The fifth combo box's service is charged _fourthSubtotal, the last of the
                    ' four amounts summed into ReleaseDisciplineCosts.
                    For k = 0 To 170
                        If RecordStore.ServiceNames(k) Is AlbumComboBox5.SelectedItem Then
                            If RecordStore.ServiceOwners(k) <> String.Empty And RecordStore.ServiceOwners(k) <> BatchProcessor.AccountCodes(0) Then
                                BatchProcessor.PostTransaction(RecordStore.ServiceOwners(k), StringDecoder.GetString(1203354941), _fourthSubtotal, RecordStore.ServiceOwners(k), String.Concat(StringDecoder.GetString(1203305262), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _fourthSubtotal, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305673), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            ElseIf RecordStore.ServiceOwners(k) <> String.Empty And RecordStore.ServiceOwners(k) = BatchProcessor.AccountCodes(0) Then
                                BatchProcessor.PostTransaction(RecordStore.ServiceOwners(k), StringDecoder.GetString(1203354941), _fourthSubtotal, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305262), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _fourthSubtotal, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305673), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            ElseIf RecordStore.ServiceOwners(k) = String.Empty Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), _fourthSubtotal, BatchProcessor.AccountCodes(0), String.Concat(StringDecoder.GetString(1203305673), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                            End If
                        End If
                    Next

                    ' Each of the four item slots that has a name is paid its SlotAmounts entry.
                    ' The name is looked up among the account codes from 0 to
                    ' RecordStore.MaxIndex. The first matching account gets one posting with its
                    ' account type, and a name with no matching code posts nothing.
                    If ItemNames(0) <> String.Empty Then
                        For slot As Integer = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(slot) = ItemNames(0) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(slot), StringDecoder.GetString(1203355591), SlotAmounts(0), BatchProcessor.AccountTypes(slot), String.Concat(StringDecoder.GetString(1203305719), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                Exit For
                            End If
                        Next
                    End If
                    If ItemNames(1) <> String.Empty Then
                        For slot As Integer = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(slot) = ItemNames(1) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(slot), StringDecoder.GetString(1203355591), SlotAmounts(1), BatchProcessor.AccountTypes(slot), String.Concat(StringDecoder.GetString(1203305719), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                Exit For
                            End If
                        Next
                    End If
                    If ItemNames(2) <> String.Empty Then
                        For slot As Integer = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(slot) = ItemNames(2) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(slot), StringDecoder.GetString(1203355591), SlotAmounts(2), BatchProcessor.AccountTypes(slot), String.Concat(StringDecoder.GetString(1203305719), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                Exit For
                            End If
                        Next
                    End If
                    If ItemNames(3) <> String.Empty Then
                        For slot As Integer = 0 To RecordStore.MaxIndex
                            If BatchProcessor.AccountCodes(slot) = ItemNames(3) Then
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(slot), StringDecoder.GetString(1203355591), SlotAmounts(3), BatchProcessor.AccountTypes(slot), String.Concat(StringDecoder.GetString(1203305719), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                                Exit For
                            End If
                        Next
                    End If

                    ' AccountCodes(0) is then charged once for the sum of all four slot amounts,
                    ' the same total stored as ReleaseSlotCosts, with an empty fourth argument.
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203355525), SlotAmounts(0) + SlotAmounts(1) + SlotAmounts(2) + SlotAmounts(3), String.Empty, String.Concat(StringDecoder.GetString(1203305622), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))
                    ' The last posting charges AccountCodes(0) the BaseAmount prepared elsewhere
                    ' on the screen.
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203355030), BaseAmount, String.Empty, String.Concat(StringDecoder.GetString(1203305654), DataFileImporter.TextValueThree, StringDecoder.GetString(1203337142)))

                    ' The confirmation appears only after all records and postings are done. The
                    ' status text and the DataChanged flag are then set to mark the saved data as
                    ' changed.
                    MsgBox(StringDecoder.GetString(1203305545))

                    RecordStore.StatusText = StringDecoder.GetString(1203310405)
                    RecordStore.DataChanged = True

                Else

                    ' With too low a balance, only this message is shown, and no record, contract
                    ' or posting changes.
                    MsgBox(StringDecoder.GetString(1203305478))

                End If

            Catch ex As Exception

                ' Any exception during the save is logged with its message and its full text,
                ' joined by a fixed separator. No message is shown, and steps completed before the
                ' exception are kept.
                ScoreHelpers.WriteErrorLog(String.Concat(StringDecoder.GetString(1203341522), ex.Message, StringDecoder.GetString(1203339491), ex.ToString()))

            End Try

        Finally

            ' The Finally block runs on every path, including after a logged exception, and sets
            ' every local back to its starting value.
            i = 0
            k = 0
            songpriorityaverage = 0
            songqualityaverage = 0
            pricepercentagebonus = 0
            pricepercentagebonusvalue = 0
            contractdays = 0
            contractenddate = Nothing
            messagetext = Nothing
            songfields = Nothing
            songcount = 0
            songfound = False
            separatorpos1 = 0
            separatorpos2 = 0
            songbasename = Nothing

        End Try

    End Sub

End Class
