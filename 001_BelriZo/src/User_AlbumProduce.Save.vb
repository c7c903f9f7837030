' Handlers for an album-production form that build up to 16 song slots and then save them as one
' album into RecordStore's parallel arrays. RefreshItemList moves list entries into the working
' list, capped at 16. AddSelectedItem and AdvanceToNextItem fill the per-slot arrays (_itemNames,
' Tags, Keys, Sources, Counts, Totals and others) at _currentIndex, and add to Cursor and
' _totalAmount. OnSaveClick then copies those arrays into the first free album slot, charges the
' weekly or management counters picked by DataFileImporter.IntValueThree at index IntValueTwo, and
' posts ledger entries through BatchProcessor. UndoPendingChange takes back only the added action
' cost while RecordStore.sMode holds a particular mode.
#Region "Imports"

Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

#End Region

Partial Public NotInheritable Class User_AlbumProduce
	Inherits UserControl

#Region "Declarations"

#End Region

#Region "Events"

	''' <summary>
	''' Saves the built album and its song slots, then settles counters and ledger entries. Every
	''' write goes straight into shared RecordStore arrays, so any writes made before an exception
	''' stay in place.
	''' </summary>
	Private Sub OnSaveClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SaveButton.Click
		' Each handler sets the thread's culture and UI culture again from the same decoded name,
		' so CStr and ScoreHelpers.FormatNumber in this handler use that culture.
		Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
		Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
		Dim albumIndex, li, m As Integer
		Dim bErrorEncountered As Boolean

		Dim sCheck As String : Dim nPos As Integer
		Dim bApos As Boolean

		m = 0
		albumIndex = 0
		li = 0
		bErrorEncountered = False
		bApos = True

		' The title is searched for two decoded substrings. If either one is found, bApos becomes
		' False, the message at the outer Else is shown and nothing is stored.
		sCheck = AlbumTitleBox.Text
		Try
			nPos = sCheck.IndexOf(StringDecoder.GetString(1203303571))
			If nPos > -1 Then bApos = False
			nPos = sCheck.IndexOf(StringDecoder.GetString(1203303579))
			If nPos > -1 Then bApos = False
			If bApos = True Then
				' Plain And evaluates both sides. A save needs a non-empty title and a selected
				' genre entry; otherwise one of the two messages below explains which is missing.
				If AlbumTitleBox.Text <> String.Empty And GenreComboBox.SelectedIndex <> -1 Then
					' Scans album slots 0 through 200 and uses the first slot whose title is
					' empty. If every slot is taken, nothing is written or charged and
					' bErrorEncountered stays False, but RemoveEntries below still runs.
					For albumIndex = 0 To 200
						If RecordStore.AlbumTitle(albumIndex) = String.Empty Then
							RecordStore.AlbumTitle(albumIndex) = AlbumTitleBox.Text
							RecordStore.AlbumLabel(albumIndex) = CStr(GenreComboBox.SelectedItem)
							RecordStore.AlbumGenre(albumIndex) = CurrentItem
							RecordStore.AlbumSubGenre(albumIndex) = SelectedCode
							RecordStore.AlbumProducer(albumIndex) = DataFileImporter.TextValueThree
							RecordStore.AlbumCrafter(albumIndex) = DataFileImporter.IntValueThree
							RecordStore.AlbumCraftsman(albumIndex) = DataFileImporter.IntValueTwo
							' The track count is Cursor, the running sum of Counts that
							' AddSelectedItem and AdvanceToNextItem add to slot by slot.
							RecordStore.AlbumTrackCount(albumIndex) = Cursor
							' A new album starts with zero sales, a zero review average and all
							' three status flags cleared.
							RecordStore.AlbumSales(albumIndex) = 0
							RecordStore.AlbumManual(albumIndex) = False
							RecordStore.AlbumPromoted(albumIndex) = False
							RecordStore.AlbumExported(albumIndex) = False
							RecordStore.AlbumReviewAVG(albumIndex) = 0

							'SONG COMPONENT
							For li = 0 To 15
								' Only slots with a name are copied, so gaps among the 16 slots
								' stay empty in the album's song columns.
								If _itemNames(li) <> String.Empty Then
									RecordStore.aaSongTitle(albumIndex, li) = _itemNames(li)
									RecordStore.aaArtist(albumIndex, li) = Flags(li)
									RecordStore.aaComposition(albumIndex, li) = Tags(li)
									RecordStore.aaArrangement(albumIndex, li) = Notes(li)
									RecordStore.aaRelease(albumIndex, li) = Keys(li)
									RecordStore.aaProduction(albumIndex, li) = Sources(li)
									RecordStore.aaTone(albumIndex, li) = Ranks(li)
									RecordStore.aaVocalist(albumIndex, li) = Levels(li)
									RecordStore.aaTechnical(albumIndex, li) = Points(li)

									' Notes and Keys hold a team member key written as TeamID, a
									' decoded separator and TeamCraftsman. When the slot has a
									' positive Totals cost, the first matching member is credited
									' with it. For example, Totals(li)=3 and a match at m=4 raise
									' Weekly_ActionsTaken(4) by 3. If both Notes and Keys name the
									' same member, that member is credited twice.
									If Notes(li) <> String.Empty AndAlso Totals(li) > 0 Then
										For m = 0 To RecordStore.TeamIndex
											If RecordStore.TeamID(m) <> String.Empty AndAlso RecordStore.TeamID(m) & StringDecoder.GetString(1203339491) & RecordStore.TeamCraftsman(m) = Notes(li) Then
												RecordStore.Weekly_ActionsTaken(m) = RecordStore.Weekly_ActionsTaken(m) + Totals(li)
												Exit For
											End If
										Next
									End If

									If Keys(li) <> String.Empty AndAlso Totals(li) > 0 Then
										For m = 0 To RecordStore.TeamIndex
											If RecordStore.TeamID(m) <> String.Empty AndAlso RecordStore.TeamID(m) & StringDecoder.GetString(1203339491) & RecordStore.TeamCraftsman(m) = Keys(li) Then
												RecordStore.Weekly_ActionsTaken(m) = RecordStore.Weekly_ActionsTaken(m) + Totals(li)
												Exit For
											End If
										Next
									End If
								End If

							Next

							' With IsPending, SelectedValue is posted to the ledger instead of
							' being deducted. Otherwise it is subtracted from the counter family
							' chosen by IntValueThree (1 is the weekly arrays, 2 is the management
							' arrays). Any other value changes neither family.
							If IsPending Then
								Call BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203349504), SelectedValue, String.Empty, DataFileImporter.TextValueThree & StringDecoder.GetString(1203303587) & AlbumTitleBox.Text)
							Else
								If DataFileImporter.IntValueThree = 1 Then
									RecordStore.Weekly_ActionsTaken(DataFileImporter.IntValueTwo) = RecordStore.Weekly_ActionsTaken(DataFileImporter.IntValueTwo) - SelectedValue
								ElseIf DataFileImporter.IntValueThree = 2 Then
									RecordStore.aManagementActionsTaken(DataFileImporter.IntValueTwo) = RecordStore.aManagementActionsTaken(DataFileImporter.IntValueTwo) - SelectedValue
								End If
							End If
							' TotalScore is always deducted from the same counter. The next block
							' then adds back the fixed production cost. For example, with
							' IsPending, Weekly_ActionsTaken=10, TotalScore=4 and
							' Weekly_cProduceAlbum=3, the result is 10-4+3=9.
							If DataFileImporter.IntValueThree = 1 Then
								RecordStore.Weekly_ActionsTaken(DataFileImporter.IntValueTwo) = RecordStore.Weekly_ActionsTaken(DataFileImporter.IntValueTwo) - TotalScore
							ElseIf DataFileImporter.IntValueThree = 2 Then
								RecordStore.aManagementActionsTaken(DataFileImporter.IntValueTwo) = RecordStore.aManagementActionsTaken(DataFileImporter.IntValueTwo) - TotalScore
							End If
							If DataFileImporter.IntValueThree = 1 Then
								RecordStore.Weekly_ActionsTaken(DataFileImporter.IntValueTwo) = RecordStore.Weekly_ActionsTaken(DataFileImporter.IntValueTwo) + RecordStore.Weekly_cProduceAlbum(DataFileImporter.IntValueTwo)
								' The s/f/a/o/p fields record the cost against AccountCodes(0). If
								' p is set and s is empty, s and f are set. If s already equals
								' the code, c is added to a. For any other s, o takes the code and
								' a is reset to c. If p is False, only an empty s is filled, and p
								' is switched on.
								If RecordStore.Weekly_pProduceAlbum(DataFileImporter.IntValueTwo) Then
									If RecordStore.Weekly_sProduceAlbum(DataFileImporter.IntValueTwo) = String.Empty Then
										RecordStore.Weekly_sProduceAlbum(DataFileImporter.IntValueTwo) = BatchProcessor.AccountCodes(0)
										RecordStore.Weekly_fProduceAlbum(DataFileImporter.IntValueTwo) = RecordStore.Weekly_cProduceAlbum(DataFileImporter.IntValueTwo)
									ElseIf RecordStore.Weekly_sProduceAlbum(DataFileImporter.IntValueTwo) = BatchProcessor.AccountCodes(0) Then
										RecordStore.Weekly_aProduceAlbum(DataFileImporter.IntValueTwo) = RecordStore.Weekly_aProduceAlbum(DataFileImporter.IntValueTwo) + RecordStore.Weekly_cProduceAlbum(DataFileImporter.IntValueTwo)
									Else
										RecordStore.Weekly_oProduceAlbum(DataFileImporter.IntValueTwo) = BatchProcessor.AccountCodes(0)
										RecordStore.Weekly_aProduceAlbum(DataFileImporter.IntValueTwo) = RecordStore.Weekly_cProduceAlbum(DataFileImporter.IntValueTwo)
									End If
								ElseIf RecordStore.Weekly_pProduceAlbum(DataFileImporter.IntValueTwo) = False Then
									If RecordStore.Weekly_sProduceAlbum(DataFileImporter.IntValueTwo) = String.Empty Then
										RecordStore.Weekly_sProduceAlbum(DataFileImporter.IntValueTwo) = BatchProcessor.AccountCodes(0)
										RecordStore.Weekly_fProduceAlbum(DataFileImporter.IntValueTwo) = RecordStore.Weekly_cProduceAlbum(DataFileImporter.IntValueTwo)
										RecordStore.Weekly_pProduceAlbum(DataFileImporter.IntValueTwo) = True
									End If
								End If
								' Posts the production cost to the ledger with a description built
								' from the producer text, a decoded separator and the album title.
								Call BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325359), RecordStore.Weekly_cProduceAlbum(DataFileImporter.IntValueTwo), String.Empty, DataFileImporter.TextValueThree & StringDecoder.GetString(1203303488) & AlbumTitleBox.Text)
								' Experience drops by whatever ScoreHelpers.RandomBetween(1, 5)
								' returns, converted with CInt.
								RecordStore.Weekly_Experience(DataFileImporter.IntValueTwo) = CInt(RecordStore.Weekly_Experience(DataFileImporter.IntValueTwo) - ScoreHelpers.RandomBetween(1, 5))
							ElseIf DataFileImporter.IntValueThree = 2 Then
								' The management branch mirrors the weekly one, using
								' aManagementActionCost and the management Exp fields in place of
								' the weekly fields.
								RecordStore.aManagementActionsTaken(DataFileImporter.IntValueTwo) = RecordStore.aManagementActionsTaken(DataFileImporter.IntValueTwo) + RecordStore.aManagementActionCost(DataFileImporter.IntValueTwo)
								If RecordStore.aManagementExpPos(DataFileImporter.IntValueTwo) Then
									If RecordStore.aManagementExpLast(DataFileImporter.IntValueTwo) = String.Empty Then
										RecordStore.aManagementExpLast(DataFileImporter.IntValueTwo) = BatchProcessor.AccountCodes(0)
										RecordStore.fManagementExp(DataFileImporter.IntValueTwo) = RecordStore.aManagementActionCost(DataFileImporter.IntValueTwo)
									ElseIf RecordStore.aManagementExpLast(DataFileImporter.IntValueTwo) = BatchProcessor.AccountCodes(0) Then
										RecordStore.qManagementExp(DataFileImporter.IntValueTwo) = RecordStore.qManagementExp(DataFileImporter.IntValueTwo) + RecordStore.aManagementActionCost(DataFileImporter.IntValueTwo)
									Else
										RecordStore.pManagementExp(DataFileImporter.IntValueTwo) = BatchProcessor.AccountCodes(0)
										RecordStore.qManagementExp(DataFileImporter.IntValueTwo) = RecordStore.aManagementActionCost(DataFileImporter.IntValueTwo)
									End If
								ElseIf RecordStore.aManagementExpPos(DataFileImporter.IntValueTwo) = False Then
									If RecordStore.aManagementExpLast(DataFileImporter.IntValueTwo) = String.Empty Then
										RecordStore.aManagementExpLast(DataFileImporter.IntValueTwo) = BatchProcessor.AccountCodes(0)
										RecordStore.fManagementExp(DataFileImporter.IntValueTwo) = RecordStore.aManagementActionCost(DataFileImporter.IntValueTwo)
										RecordStore.aManagementExpPos(DataFileImporter.IntValueTwo) = True
									End If
								End If
								' Every team member managed by this ManagementID gets
								' TeamSharePercent of the cost. CLng rounds the whole sum: 10 +
								' 200*15/100 gives 40, while 10 + 5*10/100 = 10.5 becomes 10 under
								' round-half-to-even.
								For li = 0 To RecordStore.TeamIndex
									If Not (RecordStore.TeamID(li) = String.Empty) And RecordStore.TeamManager(li) = RecordStore.ManagementID(DataFileImporter.IntValueTwo) Then
										RecordStore.Weekly_ActionsTaken(li) = CLng(RecordStore.Weekly_ActionsTaken(li) + RecordStore.aManagementActionCost(DataFileImporter.IntValueTwo) * RecordStore.TeamSharePercent(li) / 100)
									End If
								Next
								Call BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325359), RecordStore.aManagementActionCost(DataFileImporter.IntValueTwo), String.Empty, DataFileImporter.TextValueThree & StringDecoder.GetString(1203303488) & AlbumTitleBox.Text)
								RecordStore.aManagementExperience(DataFileImporter.IntValueTwo) = CInt(RecordStore.aManagementExperience(DataFileImporter.IntValueTwo) - ScoreHelpers.RandomBetween(1, 5))
							End If
							' Despite its name, this flag is set only after a successful save. It
							' triggers the mode switch below.
							bErrorEncountered = True

							MsgBox(StringDecoder.GetString(1203303526))

							' Leaves the slot scan so only one album slot is filled per save.
							Exit For
						End If
					Next

					' Runs whenever title and genre are present, whether or not a free slot was
					' found.
					Call RemoveEntries(AlbumTitleBox.Text)
				ElseIf AlbumTitleBox.Text = String.Empty Then
					MsgBox(StringDecoder.GetString(1203303471))
				ElseIf GenreComboBox.SelectedIndex = -1 Then
					MsgBox(StringDecoder.GetString(1203303882))
				End If

				' After a save, RecordStore.sMode is set and bTriggerModal is raised before
				' leaving. Failed validation paths fall through without changing the mode.
				If bErrorEncountered Then
					RecordStore.sMode = StringDecoder.GetString(1203310405)
					RecordStore.bTriggerModal = True
					Exit Sub
				End If
			Else
				MsgBox(StringDecoder.GetString(1203303918))
				Exit Sub
			End If

		Catch ex As Exception
			' Exceptions are logged with message and stack text and are not rethrown, so the user
			' gets no message for them.
			ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
		Finally
			albumIndex = 0
			li = 0
			m = 0
			bApos = False
			sCheck = Nothing
		End Try
	End Sub

	''' <summary>
	''' Returns to the main panel by showing the genre combo box and collapsing the listed action
	''' buttons. ActionButton11 keeps its current visibility.
	''' </summary>
	Private Sub ShowMainPanel(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ShowMainPanelButton.Click
		Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
		Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

		Try
			GenreComboBox.Visibility = Windows.Visibility.Visible
			ActionButton2.Visibility = Windows.Visibility.Collapsed
			ActionButton3.Visibility = Windows.Visibility.Collapsed
			ActionButton13.Visibility = Windows.Visibility.Collapsed
			ActionButton4.Visibility = Windows.Visibility.Collapsed
			ActionButton5.Visibility = Windows.Visibility.Collapsed
			ActionButton6.Visibility = Windows.Visibility.Collapsed
			ActionButton7.Visibility = Windows.Visibility.Collapsed
			ActionButton8.Visibility = Windows.Visibility.Collapsed
			ActionButton9.Visibility = Windows.Visibility.Collapsed
			ActionButton10.Visibility = Windows.Visibility.Collapsed
			ActionButton12.Visibility = Windows.Visibility.Collapsed
		Catch ex As Exception
			ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
		Finally
		End Try
	End Sub

	''' <summary>
	''' Works only when sMode equals one decoded mode. It subtracts the production cost and the
	''' managed members' shares that OnSaveClick added. It does not restore the deducted TotalScore
	''' or SelectedValue, the ledger postings, the experience loss or the stored album.
	''' </summary>
	Private Sub UndoPendingChange(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles UndoPendingChangeButton.Click
		If RecordStore.sMode = StringDecoder.GetString(1203309500) Then
			If DataFileImporter.IntValueThree = 1 Then
				RecordStore.Weekly_ActionsTaken(DataFileImporter.IntValueTwo) = RecordStore.Weekly_ActionsTaken(DataFileImporter.IntValueTwo) - RecordStore.Weekly_cProduceAlbum(DataFileImporter.IntValueTwo)
			ElseIf DataFileImporter.IntValueThree = 2 Then
				RecordStore.aManagementActionsTaken(DataFileImporter.IntValueTwo) = RecordStore.aManagementActionsTaken(DataFileImporter.IntValueTwo) - RecordStore.aManagementActionCost(DataFileImporter.IntValueTwo)
				For ln = 0 To RecordStore.TeamIndex
					If Not (RecordStore.TeamID(ln) = String.Empty) And RecordStore.TeamManager(ln) = RecordStore.ManagementID(DataFileImporter.IntValueTwo) Then
						' Uses the same share formula as the save path, with CLng rounding the
						' full difference.
						RecordStore.Weekly_ActionsTaken(ln) = CLng(RecordStore.Weekly_ActionsTaken(ln) - RecordStore.aManagementActionCost(DataFileImporter.IntValueTwo) * RecordStore.TeamSharePercent(ln) / 100)
					End If
				Next
			End If

			' Sets the same mode value that a successful save sets and raises the modal trigger.
			' No culture is set in this handler.
			RecordStore.sMode = StringDecoder.GetString(1203310405)
			RecordStore.bTriggerModal = True
		End If
	End Sub

	''' <summary>
	''' Adds the item shown in PageLabel to the current slot if the balance covers all costs so far
	''' plus this one.
	''' </summary>
	Private Sub AddSelectedItem(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles AddSelectedItemButton.Click
		Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
		Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
		Dim nTemp As Integer = 0

		Try
			' Both conditions are evaluated. For example, balance 100, _totalAmount 70 and Anchor
			' 40 give 110, which is over 100, so the balance message is shown instead. An empty or
			' Nothing PageLabel content also compares equal to String.Empty.
			If Not (CStr(PageLabel.Content) = String.Empty) And BatchProcessor.BalanceTotals(0) >= Anchor + _totalAmount Then
				' The item name is appended to the slot's existing name after a decoded separator,
				' so repeated adds build one longer name.
				_itemNames(_currentIndex) = _itemNames(_currentIndex) & StringDecoder.GetString(1203303863) & CStr(PageLabel.Content)
				Sources(_currentIndex) = CurrentItem
				Keys(_currentIndex) = CStr(PageLabel.Content)
				Counts(_currentIndex) = ComputeScore()
				Tags(_currentIndex) = StringDecoder.GetString(1203284585)
				' Cursor adds up the slot counts that become the album's track count on save.
				Cursor = Cursor + Counts(_currentIndex)
				' Anchor is added to both running totals and stored as the slot's Totals, which
				' OnSaveClick later credits to the matching team member.
				_totalAmount = _totalAmount + Anchor
				_runningTotal = _runningTotal + Anchor
				_albumId = Anchor
				Totals(_currentIndex) = Anchor
				' _canContinue chooses the next panel. If True, the slot display is refreshed and
				' ActionButton6 and ActionButton10 are shown. If False, ActionButton6 and
				' ActionButton11 are shown and the detail labels are filled from the current slot.
				If _canContinue Then
					Call UpdateSlotDisplay()
					GenreComboBox.Visibility = Windows.Visibility.Collapsed
					ActionButton2.Visibility = Windows.Visibility.Collapsed
					ActionButton3.Visibility = Windows.Visibility.Collapsed
					ActionButton13.Visibility = Windows.Visibility.Collapsed
					ActionButton4.Visibility = Windows.Visibility.Collapsed
					ActionButton5.Visibility = Windows.Visibility.Collapsed
					ActionButton6.Visibility = Windows.Visibility.Visible
					ActionButton7.Visibility = Windows.Visibility.Collapsed
					ActionButton8.Visibility = Windows.Visibility.Collapsed
					ActionButton9.Visibility = Windows.Visibility.Collapsed
					ActionButton10.Visibility = Windows.Visibility.Visible
					ActionButton11.Visibility = Windows.Visibility.Collapsed
					ActionButton12.Visibility = Windows.Visibility.Collapsed
				ElseIf _canContinue = False Then
					GenreComboBox.Visibility = Windows.Visibility.Collapsed
					ActionButton2.Visibility = Windows.Visibility.Collapsed
					ActionButton3.Visibility = Windows.Visibility.Collapsed
					ActionButton13.Visibility = Windows.Visibility.Collapsed
					ActionButton4.Visibility = Windows.Visibility.Collapsed
					ActionButton5.Visibility = Windows.Visibility.Collapsed
					ActionButton6.Visibility = Windows.Visibility.Visible
					ActionButton7.Visibility = Windows.Visibility.Collapsed
					ActionButton8.Visibility = Windows.Visibility.Collapsed
					ActionButton9.Visibility = Windows.Visibility.Collapsed
					ActionButton10.Visibility = Windows.Visibility.Collapsed
					ActionButton11.Visibility = Windows.Visibility.Visible
					ActionButton12.Visibility = Windows.Visibility.Collapsed
					FooterLabel.Content = StringDecoder.GetString(1203303746)
					DetailsHeaderLabel.Content = _itemNames(_currentIndex)
					BackNoteLabel.Content = CurrentItem
					DetailsRankLabel.Content = Ranks(_currentIndex)
					ShipCostLabel.Content = Levels(_currentIndex)
					DetailsPointsLabel.Content = Points(_currentIndex)
				End If
			ElseIf CStr(PageLabel.Content) = String.Empty Then
				MsgBox(StringDecoder.GetString(1203303768))
			ElseIf BatchProcessor.BalanceTotals(0) < Anchor + _totalAmount Then
				MsgBox(StringDecoder.GetString(1203303666))
			End If

		Catch ex As Exception
			ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
		Finally
			nTemp = 0
		End Try
	End Sub

	''' <summary>
	''' Moves through the slots and switches to the confirmation panel once Step reaches 0 or every
	''' slot has been passed.
	''' </summary>
	Private Sub AdvanceToNextItem(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles AdvanceToNextItemButton.Click
		Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
		Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
		Dim nTemp As Integer = 0

		Try
			' _itemCount - 1 + 1 equals _itemCount, so this is the end-of-slots case. The current
			' slot may still be scored before the confirmation labels and ActionButton12 are
			' shown.
			If [Step] = 0 Or _currentIndex = _itemCount - 1 + 1 Then
				' The slot is scored here only when ScoreMode equals a decoded value and
				' _canContinue is False. ScoreMode is then stored as the slot's tag, and its count
				' is added to Cursor.
				If ScoreMode = StringDecoder.GetString(1203284552) And Not _canContinue Then
					Tags(_currentIndex) = ScoreMode
					Counts(_currentIndex) = ComputeScore()
					Cursor = Cursor + Counts(_currentIndex)
					Sources(_currentIndex) = CurrentItem
				End If

				ConfirmTimeLabel.Content = CStr(Cursor) & StringDecoder.GetString(1203302971)
				ConfirmProducerLabel.Content = CurrentItem
				ConfirmCodeLabel.Content = SelectedCode
				ConfirmCostLabel.Content = ScoreHelpers.FormatNumber(_totalAmount)
				ConfirmArtistCostLabel.Content = ScoreHelpers.FormatNumber(TotalScore)
				GenreComboBox.Visibility = Windows.Visibility.Collapsed
				ActionButton2.Visibility = Windows.Visibility.Collapsed
				ActionButton3.Visibility = Windows.Visibility.Collapsed
				ActionButton13.Visibility = Windows.Visibility.Collapsed
				ActionButton4.Visibility = Windows.Visibility.Collapsed
				ActionButton5.Visibility = Windows.Visibility.Collapsed
				ActionButton6.Visibility = Windows.Visibility.Collapsed
				ActionButton7.Visibility = Windows.Visibility.Collapsed
				ActionButton8.Visibility = Windows.Visibility.Collapsed
				ActionButton9.Visibility = Windows.Visibility.Collapsed
				ActionButton10.Visibility = Windows.Visibility.Collapsed
				ActionButton11.Visibility = Windows.Visibility.Collapsed
				ActionButton12.Visibility = Windows.Visibility.Visible
				Exit Sub
			End If
			' Applies the same scoring to the current slot before moving on.
			If ScoreMode = StringDecoder.GetString(1203284552) And Not _canContinue Then
				Tags(_currentIndex) = ScoreMode
				Counts(_currentIndex) = ComputeScore()
				Cursor = Cursor + Counts(_currentIndex)
				Sources(_currentIndex) = CurrentItem
			End If
			' nTemp and _currentIndex rise together. For example, with index 0, _itemCount 3, Step
			' 3 and Flags F,T,F, slot 0 passes (Step 2, index 1). Slot 1 then stops the loop with
			' Step 1 and index 2, and because Step is not 0 and 2 is not 3, ActionButton6 and
			' ActionButton7 are shown.
			For nTemp = _currentIndex To _itemCount - 1
				If Flags(nTemp) Then
					[Step] = [Step] - 1
					GetLabel36.Content = [Step]
					_currentIndex = _currentIndex + 1
					' The guard avoids reading a name past the last filled slot when the index
					' reaches _itemCount.
					If _itemCount <> _currentIndex Then
						GetLabel38.Content = _itemNames(_currentIndex)
					End If

					If [Step] = 0 Or _currentIndex = _itemCount Then
						GenreComboBox.Visibility = Windows.Visibility.Collapsed
						ActionButton2.Visibility = Windows.Visibility.Collapsed
						ActionButton3.Visibility = Windows.Visibility.Collapsed
						ActionButton13.Visibility = Windows.Visibility.Collapsed
						ActionButton4.Visibility = Windows.Visibility.Collapsed
						ActionButton5.Visibility = Windows.Visibility.Collapsed
						ActionButton6.Visibility = Windows.Visibility.Collapsed
						ActionButton7.Visibility = Windows.Visibility.Collapsed
						ActionButton8.Visibility = Windows.Visibility.Collapsed
						ActionButton9.Visibility = Windows.Visibility.Collapsed
						ActionButton10.Visibility = Windows.Visibility.Collapsed
						ActionButton11.Visibility = Windows.Visibility.Collapsed
						ActionButton12.Visibility = Windows.Visibility.Visible

						ConfirmTimeLabel.Content = CStr(Cursor) & StringDecoder.GetString(1203302971)
						ConfirmProducerLabel.Content = CurrentItem
						ConfirmCodeLabel.Content = SelectedCode
						ConfirmCostLabel.Content = ScoreHelpers.FormatNumber(_totalAmount)
						ConfirmArtistCostLabel.Content = ScoreHelpers.FormatNumber(TotalScore)
					Else
						GenreComboBox.Visibility = Windows.Visibility.Collapsed
						ActionButton2.Visibility = Windows.Visibility.Collapsed
						ActionButton3.Visibility = Windows.Visibility.Collapsed
						ActionButton13.Visibility = Windows.Visibility.Collapsed
						ActionButton4.Visibility = Windows.Visibility.Collapsed
						ActionButton5.Visibility = Windows.Visibility.Collapsed
						ActionButton6.Visibility = Windows.Visibility.Visible
						ActionButton7.Visibility = Windows.Visibility.Visible
						ActionButton8.Visibility = Windows.Visibility.Collapsed
						ActionButton9.Visibility = Windows.Visibility.Collapsed
						ActionButton10.Visibility = Windows.Visibility.Collapsed
						ActionButton11.Visibility = Windows.Visibility.Collapsed
						ActionButton12.Visibility = Windows.Visibility.Collapsed
					End If
					Exit For
				End If
				' For a slot with no flag set, the labels show Step and the name before the
				' decrement, and the loop carries on to the next slot.
				GetLabel36.Content = [Step]
				GetLabel38.Content = _itemNames(_currentIndex)
				[Step] = [Step] - 1
				_currentIndex = _currentIndex + 1
			Next
		Catch ex As Exception
			ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
		Finally
			nTemp = 0
		End Try
	End Sub

	''' <summary>
	''' Moves every entry of ItemListBox1 into ItemListBox3 until 16 entries are held, then rebuilds
	''' ItemListBox1 from PendingNames without the moved names.
	''' </summary>
	Private Sub RefreshItemList(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RefreshItemListButton.Click
		Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
		Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
		Dim nj As Integer = 0
		Dim movedNames As String()
		Dim bDup As Boolean
		' movedNames holds 21 entries, more than the 16 that can be moved in one call, so the
		' free-entry search always finds room.
		movedNames = New String(20) {}

		bDup = False

		Try
			For nj = 0 To ItemListBox1.Items.Count - 1
				' When _itemCount reaches 16, the message is shown and moving stops. Entries not
				' moved come back below only if they are also in PendingNames.
				If _itemCount < 16 Then
					ItemListBox3.Items.Add(ItemListBox1.Items.Item(nj))
					_itemCount = _itemCount + 1

					For nk = 0 To 20
						If movedNames(nk) = String.Empty Then
							movedNames(nk) = CStr(ItemListBox1.Items.Item(nj))
							Exit For
						End If
					Next
				ElseIf _itemCount = 16 Then
					MsgBox(StringDecoder.GetString(1203303709))
					Exit For
				End If
			Next

			' The list is cleared before the rebuild, so only PendingNames entries 0 through 1000
			' that were not moved in this call reappear.
			ItemListBox1.Items.Clear()

			For i = 0 To 1000
				If PendingNames(i) <> String.Empty Then
					bDup = False
					For j = 0 To 20
						If movedNames(j) = PendingNames(i) Then
							bDup = True
							Exit For
						End If
					Next
					If bDup = False Then
						ItemListBox1.Items.Add(PendingNames(i))
					End If
				End If
			Next

			' Shows the updated count of entries held in ItemListBox3.
			InfoLabel4.Content = _itemCount

		Catch ex As Exception
			ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
		Finally
			nj = 0
			movedNames = Nothing
			bDup = False
		End Try
	End Sub

#End Region

End Class
