' Rebuilds the item list whenever a new entry is picked in ThirdSelector. The selected index picks
' a fixed sequence of string-table entries, and _labelIndex is set to the length of that sequence.
' Next, if the member at _memberIndex has a stored name matching the FirstLongInput selection but
' a stored afx value that differs from the new selection, ten saved label names are copied from
' AppState into _labelNames. Last, FourthSelector and two group labels are emptied. Any exception
' along this path is logged through RecordBuffers.LogError and not rethrown.
Imports System.Threading
Imports System.Windows.Controls
#Region " User Bands Usercontrol "
Partial Public NotInheritable Class User_Bands
	Inherits UserControl

#Region " Band Size Changed "

	''' <summary>
	''' Event handler for ThirdSelector.SelectionChanged, so it runs on the UI thread each time the
	''' selection changes, including changes made in code. Indices 0 through 54 each have a case.
	''' Any other index, such as -1 when the selection is cleared, matches no case. In that event
	''' ItemListBox and _labelIndex keep whatever the previous call left, but the AppState check and
	''' the clearing steps below still run.
	''' </summary>
	Private Sub OnBandSizeChanged(sender As Object, e As SelectionChangedEventArgs) Handles ThirdSelector.SelectionChanged

		' Sets the thread culture from a string-table entry, with user overrides enabled by the
		' True argument. The setting is not restored when the handler returns, so every later
		' culture-sensitive formatting or parsing on this thread uses it. It is assigned before
		' the Try, so a bad culture name throws out of the handler instead of reaching the logging
		' Catch.
		Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringTable.cka(2107601214), True)
		' The UI culture takes the same name, so resource lookups on this thread follow the same
		' culture as formatting does.
		Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringTable.cka(2107601214), True)
		Try
			' Every case first clears ItemListBox and then adds its own entries in a fixed order.
			' In each of the 55 cases, _labelIndex equals the number of entries that case adds,
			' ranging from 2 to 10. The same table entry may be added more than once, so list
			' positions matter, not distinct values.
			Select Case ThirdSelector.SelectedIndex
				Case 0
					' Clearing first stops entries from an earlier selection from piling up in
					' front of the new ones.
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480842))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					' Worked example: index 0 adds two entries, so _labelIndex becomes 2. A later
					' index 2 clears those and adds three copies of one entry, so _labelIndex
					' becomes 3.
					_labelIndex = 2
				Case 1
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					' The same entry is added twice. The list then holds two separate positions
					' with equal text, and the count of 2 counts both.
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					_labelIndex = 2
				Case 2
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					_labelIndex = 3
				Case 3
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 2
				Case 4
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 3
				' Index 5 adds four copies of one entry. Indices 3 to 6 and 20 to 24 form a run
				' using that same entry, and each step adds one more copy.
				Case 5
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 4
				Case 6
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 5
				Case 7
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 4
				Case 8
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 3
				' Index 9 shares its first four entries, in the same order, with index 7 and adds
				' a fifth. Because _labelIndex is the count, it goes from 4 to 5.
				Case 9
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					_labelIndex = 5
				Case 10
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					_labelIndex = 4
				Case 11
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 5
				Case 12
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 3
				Case 13
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480896))
					_labelIndex = 3
				Case 14
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480896))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					_labelIndex = 4
				Case 15
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480896))
					ItemListBox.Items.Add(StringTable.cka(2107480983))
					_labelIndex = 4
				Case 16
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480983))
					_labelIndex = 3
				Case 17
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480842))
					ItemListBox.Items.Add(StringTable.cka(2107480842))
					_labelIndex = 2
				Case 18
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107480842))
					_labelIndex = 5
				Case 19
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107481057))
					_labelIndex = 6
				Case 20
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 6
				Case 21
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 7
				Case 22
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 8
				Case 23
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 9
				' Index 24 is the largest of its run, with ten copies of one entry. Its count of
				' 10 matches the ten _labelNames slots (0 to 9) filled by the restore step below.
				Case 24
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 10
				Case 25
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 2
				Case 26
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					_labelIndex = 4
				Case 27
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					ItemListBox.Items.Add(StringTable.cka(2107480842))
					_labelIndex = 4
				Case 28
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480842))
					_labelIndex = 2
				Case 29
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107481057))
					_labelIndex = 3
				Case 30
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 4
				Case 31
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107481057))
					_labelIndex = 7
				Case 32
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107481057))
					_labelIndex = 8
				Case 33
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					_labelIndex = 3
				Case 34
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					_labelIndex = 3
				Case 35
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 3
				Case 36
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					_labelIndex = 4
				Case 37
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					_labelIndex = 4
				Case 38
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					_labelIndex = 6
				Case 39
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					_labelIndex = 4
				Case 40
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 6
				Case 41
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					' Index 41 is the other case that reaches the maximum count of 10, here using
					' ten copies of another entry.
					_labelIndex = 10
				Case 42
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107481057))
					ItemListBox.Items.Add(StringTable.cka(2107481057))
					_labelIndex = 3
				Case 43
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					_labelIndex = 3
				Case 44
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					_labelIndex = 3
				Case 45
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107481057))
					_labelIndex = 6
				Case 46
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					' The two entries added at the end of index 46 appear in no other case, which
					' brings the count to 7.
					ItemListBox.Items.Add(StringTable.cka(2107480916))
					ItemListBox.Items.Add(StringTable.cka(2107480996))
					_labelIndex = 7
				Case 47
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 3
				Case 48
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					ItemListBox.Items.Add(StringTable.cka(2107480983))
					_labelIndex = 3
				Case 49
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480837))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					ItemListBox.Items.Add(StringTable.cka(2107481057))
					_labelIndex = 6
				Case 50
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 5
				Case 51
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					_labelIndex = 2
				Case 52
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480851))
					ItemListBox.Items.Add(StringTable.cka(2107480945))
					ItemListBox.Items.Add(StringTable.cka(2107480887))
					_labelIndex = 4
				Case 53
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					_labelIndex = 4
				Case 54
					ItemListBox.Items.Clear()
					ItemListBox.Items.Add(StringTable.cka(2107480866))
					ItemListBox.Items.Add(StringTable.cka(2107480929))
					' Index 54 is the last case handled, and its count is 2. Any selection index
					' above 54 leaves the list and count from the previous call unchanged.
					_labelIndex = 2
			End Select

			' Restores saved names only for a member whose stored afn value is not empty and
			' equals the text of the FirstLongInput selection. VB's And does not short-circuit, so
			' both comparisons are always evaluated. An out-of-range _memberIndex or a failing
			' lookup therefore throws into the Catch below.
			If AppState.afn(_memberIndex) <> String.Empty And CStr(FirstLongInput.SelectedItem) = AppState.afn(_memberIndex) Then
				' Names are copied only when the stored afx value differs from the newly selected
				' ThirdSelector item. For example, if the stored afx equals the new selection's
				' text, _labelNames keeps its current contents.
				If AppState.afx(_memberIndex) <> CStr(ThirdSelector.SelectedItem) Then
					' All ten slots are copied from afv, indexed by member and slot, whatever
					' _labelIndex is. For example, with a count of 3, slots 3 to 9 are still
					' overwritten with the stored values.
					_labelNames(0) = AppState.afv(_memberIndex, 0)
					_labelNames(1) = AppState.afv(_memberIndex, 1)
					_labelNames(2) = AppState.afv(_memberIndex, 2)
					_labelNames(3) = AppState.afv(_memberIndex, 3)
					_labelNames(4) = AppState.afv(_memberIndex, 4)
					_labelNames(5) = AppState.afv(_memberIndex, 5)
					_labelNames(6) = AppState.afv(_memberIndex, 6)
					_labelNames(7) = AppState.afv(_memberIndex, 7)
					_labelNames(8) = AppState.afv(_memberIndex, 8)
					_labelNames(9) = AppState.afv(_memberIndex, 9)
				End If
			End If

			' After the list is rebuilt, FourthSelector is emptied and both group labels are
			' blanked. This handler leaves them empty, so a FourthSelector choice made for the
			' previous size does not carry over.
			FourthSelector.Items.Clear()
			SeventhGroupLabel.Content = String.Empty
			FourthGroupLabel.Content = String.Empty

		Catch ex As Exception
			' Logs the message and the full exception text, stack trace included, between two
			' string-table entries, then swallows the exception. A failure partway through a case
			' can leave ItemListBox cleared or only partly filled and _labelIndex holding its
			' previous value. A failure in the AppState check also skips the clearing of
			' FourthSelector and the two labels.
			RecordBuffers.LogError(StringTable.cka(2107601035) & ex.Message & StringTable.cka(2107601122) & ex.ToString)
		Finally
		End Try

	End Sub

#End Region

End Class
#End Region
