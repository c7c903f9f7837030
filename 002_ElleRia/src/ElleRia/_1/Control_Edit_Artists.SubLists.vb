' Fills the drop-down lists of the artist editing control from a string table, and tracks how many
' artists the list box holds. PopulateByIndex rebuilds SetComboBox10 from the index chosen in
' SetComboBox09. PopulateCountries rebuilds SortComboBox from a continent string. LoadAllEntries
' fills SetComboBox05 from AppState.TextList28 when the control raises Loaded, and UpdateCount
' copies ArtistListBox's item count into a field and a label. Every method first switches the
' current thread's culture and UI culture to the same string-table culture name, and each reports
' exceptions caught in its Try as a message box built from the same two string-table fragments
' instead of rethrowing.
Imports System.Windows
Imports System.Windows.Controls

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Artists
	Inherits UserControl

	''' <summary>
	''' artistCount holds the last count written by UpdateCount. It is 0 until UpdateCount runs and again
	''' after a failed read.
	''' </summary>
	Dim artistCount As Integer

	''' <summary>
	''' Rebuilds SetComboBox10 so its contents follow the selection in SetComboBox09. Indices 0 to 5
	''' each map to a fixed run of StringTable ids, added in the order written, and the first of
	''' them is then selected. The list is cleared before the index is read, so index -1 or any
	''' index above 5 leaves it empty with nothing selected. Example: SelectedIndex 3 adds the 14
	''' strings of Case 3 and selects the one from id 1090256218.
	''' </summary>
	Private Sub PopulateByIndex()
		' The thread culture change outlives this method and affects every later culture-sensitive
		' call on the same thread. Because it sits before the Try, a failure to build the
		' CultureInfo reaches the caller rather than the message box. The True argument lets the
		' user's overrides of that culture's settings apply.
		System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetString(1090254260), True)
		' CurrentUICulture is set separately because it governs resource lookup, while
		' CurrentCulture governs formatting and comparison.
		System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetString(1090254260), True)
		Try
			' Clearing first keeps each call from appending to the previous list; on a ComboBox
			' this also drops the current selection.
			Me.SetComboBox10.Items.Clear()

			Select Case Me.SetComboBox09.SelectedIndex
				' With nothing chosen in SetComboBox09 the method leaves SetComboBox10 empty; Exit
				' Sub inside the Try still runs the empty Finally.
				Case -1
					Exit Sub
				' Case 0 adds 52 entries, the longest run. The counts for cases 0 to 5 are 52, 50,
				' 48, 14, 23 and 13, so the valid indices of SetComboBox10 depend on which case
				' ran last.
				Case 0
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254216))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254234))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254319))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254307))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254322))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254273))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254291))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254114))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254131))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254098))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254185))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254157))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253988))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254000))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253955))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253975))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254079))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254065))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254016))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254036))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253865))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253885))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253838))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253850))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253934))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253920))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253938))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253894))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253911))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254760))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254783))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254732))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254748))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254830))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254847))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254833))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254789))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254807))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254632))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254650))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254603))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254614))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254696))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254711))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254661))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254681))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254505))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254520))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254479))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254465))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254482))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254567))
					' Selecting index 0 gives SetComboBox10 a selection whenever a list was
					' loaded; in WPF, setting SelectedIndex raises SelectionChanged, so any
					' handler on that box runs here with the first entry.
					Me.SetComboBox10.SelectedIndex = 0

				' Case 1 adds 50 entries. Several ids here and in Cases 2 and 4 also appear in
				' PopulateCountries, so changing one StringTable entry alters both drop-downs.
				Case 1
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254582))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254532))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254550))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254375))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254393))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254342))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254363))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254444))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254463))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254451))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254404))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254427))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253231))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253219))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253235))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253190))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253213))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253294))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253310))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253298))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253255))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253268))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253097))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253110))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253069))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253087))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253166))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253153))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253168))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253122))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253142))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252964))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252987))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252938))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252952))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253036))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253025))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253004))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253020))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252842))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252858))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090254451))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252814))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252831))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252910))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252899))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252878))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252885))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253730))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253748))
					Me.SetComboBox10.SelectedIndex = 0

				' Case 2 adds 48 entries; ids 1090253036 and 1090252910 are also used in Case 1,
				' so the same text can appear under two parent choices.
				Case 2
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253704))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253722))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253804))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253822))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253808))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253762))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253607))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253622))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253576))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253597))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253670))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253688))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253642))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253660))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253649))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253475))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253493))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253446))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253464))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253546))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253564))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253506))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253526))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253355))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253367))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253319))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253332))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253432))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253388))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253406))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253395))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256288))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256270))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256259))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256276))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256359))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090253036))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256377))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256326))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256347))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256170))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256189))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256177))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256130))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090252910))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256144))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256226))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256207))
					Me.SetComboBox10.SelectedIndex = 0

				' Case 3 adds 14 entries, none of whose ids PopulateCountries uses.
				Case 3
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256218))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256042))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256033))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256048))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256027))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256106))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256123))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256079))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256093))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256081))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255909))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255887))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255875))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255892))
					Me.SetComboBox10.SelectedIndex = 0

				' Case 4 adds 23 entries. Seven of them (1090255948, 1090255966, 1090256802,
				' 1090256772, 1090256646, 1090256664, 1090256539) are, in the same order, the
				' first seven entries PopulateCountries adds when continent matches id 1090255248.
				Case 4
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255974))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255948))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255966))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255953))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256802))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256823))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256772))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256795))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256874))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256883))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256833))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256851))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256675))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256695))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256646))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256664))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256749))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256765))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256718))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256722))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256544))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256539))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256609))
					Me.SetComboBox10.SelectedIndex = 0

				' Case 5 adds 13 entries and is the highest index handled; a SetComboBox09
				' selection past index 5 produces an empty SetComboBox10.
				Case 5
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256589))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256605))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256431))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256416))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256436))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256391))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256409))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256485))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256502))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256457))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090256476))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255279))
					Me.SetComboBox10.Items.Add(StringTable.GetString(1090255265))
					Me.SetComboBox10.SelectedIndex = 0

			End Select

		Catch ex As Exception
			' The message joins fragment 1090255281, the exception message, fragment 1090255256
			' and ex.ToString, which repeats the message with its type and stack trace. The method
			' then returns normally, so callers cannot tell that SetComboBox10 may be only partly
			' filled.
			MessageBox.Show(StringTable.GetString(1090255281) + ex.Message + StringTable.GetString(1090255256) + ex.ToString)
		Finally
		End Try
	End Sub

	''' <summary>
	''' Copies the item count of ArtistListBox into artistCount and the anz_artists label. Nothing here
	''' follows later changes to the list, so the label is current only right after this runs.
	''' </summary>
	Private Sub UpdateCount()

		' Same culture switch as in the other methods, again placed outside the Try.
		System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetString(1090254260), True)
		System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetString(1090254260), True)

		Dim i As Integer = 0

		Try
			' artistCount is reset before the read. If reading Count throws, artistCount stays 0 while the
			' label keeps its previous content.
			artistCount = 0

			' Example: with 12 entries in ArtistListBox, artistCount becomes 12 and the label then
			' shows 12.
			artistCount = Me.ArtistListBox.Items.Count

			' The Integer is boxed into Content and rendered as text by the label. The label is
			' written only after a successful read, so it never shows the transient 0 set just
			' above.
			Me.anz_artists.Content = artistCount

		Catch ex As Exception
			' Errors are reported rather than rethrown, so callers continue with whatever
			' artistCount now holds.
			MessageBox.Show(StringTable.GetString(1090255281) + ex.Message + StringTable.GetString(1090255256) + ex.ToString)
		Finally
			i = 0
		End Try
	End Sub

	''' <summary>
	''' Runs on the control's Loaded event and fills SetComboBox05 with every non-empty entry of
	''' AppState.TextList28 from index 0 to 500, keeping their order and skipping blanks without
	''' leaving gaps. WPF can raise Loaded more than once for the same control, for example after it
	''' is removed from and re-added to the visual tree. That is why the list is cleared first
	''' instead of appended to.
	''' </summary>
	Private Sub LoadAllEntries() Handles Me.Loaded
		System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetString(1090254260), True)
		System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetString(1090254260), True)

		Me.SetComboBox05.Items.Clear()

		Dim I As Integer = 0

		Try
			' The bounds are inclusive, so 501 positions are read. If indexing TextList28 throws
			' before position 500, the Catch reports it and SetComboBox05 keeps the entries
			' already added. Example: with only positions 0, 1 and 4 filled, the box gets three
			' items in that order.
			For I = 0 To 500
				' VB string comparison treats Nothing as equal to String.Empty, so unset entries
				' are skipped as well as empty ones; strings made only of spaces are not empty and
				' are added.
				If AppState.TextList28(I) <> String.Empty Then
					Me.SetComboBox05.Items.Add(AppState.TextList28(I))
				End If
			Next

		Catch ex As Exception
			MessageBox.Show(StringTable.GetString(1090255281) + ex.Message + StringTable.GetString(1090255256) + ex.ToString)
		Finally
			I = 0
		End Try
	End Sub

	''' <summary>
	''' Rebuilds SortComboBox for the given continent string by comparing it with StringTable
	''' entries. Ids 1090255248 and 1090255346 are tested first with If, then ids 1090255152 and
	''' 1090255176 in a Select Case, giving lists of 8, 4, 30 and 29 entries. Each branch then sets
	''' Text to one of the strings it just added, which in a non-editable WPF ComboBox selects the
	''' matching item. The text passed in must equal the stored string under VB's string =
	''' comparison.
	''' </summary>
	Private Sub PopulateCountries(ByVal continent As String)

		System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetString(1090254260), True)
		System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetString(1090254260), True)

		Try
			' Clearing before the tests makes a continent that matches none of the four values end
			' with an empty list and no shown value.
			Me.SortComboBox.Items.Clear()

			If continent = StringTable.GetString(1090255248) Then

				Me.SortComboBox.Items.Clear()

				Me.SortComboBox.Items.Add(StringTable.GetString(1090255948))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090255966))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090256802))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090256772))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090256646))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090256664))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090256539))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090255356))
				' Text is set to the last of the eight strings added, so that entry becomes the
				' shown value.
				Me.SortComboBox.Text = StringTable.GetString(1090255356)

			ElseIf continent = StringTable.GetString(1090255346) Then

				Me.SortComboBox.Items.Clear()

				Me.SortComboBox.Items.Add(StringTable.GetString(1090255307))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090255325))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090255313))
				Me.SortComboBox.Items.Add(StringTable.GetString(1090255136))
				' Here the first of the four entries becomes the shown value.
				Me.SortComboBox.Text = StringTable.GetString(1090255307)

			Else
				' Select Case compares continent with each Case expression in order, calling
				' GetString for a case only when the earlier cases did not match.
				Select Case continent
					Case StringTable.GetString(1090255152)
						Me.SortComboBox.Items.Clear()

						Me.SortComboBox.Items.Add(StringTable.GetString(1090253660))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253475))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090256288))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090255109))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090256189))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253506))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253493))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253808))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090256177))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090256270))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253670))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253546))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090256259))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253704))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253822))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253762))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253607))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253622))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253597))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253688))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253642))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253446))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253526))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253367))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090255124))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253432))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253388))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090255204))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090256170))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090256130))
						' The first of the 30 entries becomes the shown value.
						Me.SortComboBox.Text = StringTable.GetString(1090253660)

					' This branch adds 29 entries, many of whose ids also appear in Case 1 of
					' PopulateByIndex.
					Case StringTable.GetString(1090255176)
						Me.SortComboBox.Items.Clear()

						Me.SortComboBox.Items.Add(StringTable.GetString(1090255199))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090254393))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090254444))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090254463))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253231))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253219))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253213))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253310))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253298))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253020))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253268))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253110))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253069))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253087))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090252964))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253122))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090252987))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090252938))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090252952))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090254451))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253025))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253004))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090252842))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090252858))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090252831))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090252910))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090252878))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253730))
						Me.SortComboBox.Items.Add(StringTable.GetString(1090253748))
						' Unlike the other branches, the shown value is the eighth entry added, id
						' 1090253310, rather than the first or the last.
						Me.SortComboBox.Text = StringTable.GetString(1090253310)

				End Select
			End If

		Catch ex As Exception
			' Failures are reported in the same message format and not rethrown; SortComboBox may
			' then hold only part of a list.
			MessageBox.Show(StringTable.GetString(1090255281) + ex.Message + StringTable.GetString(1090255256) + ex.ToString)
		Finally
		End Try
	End Sub

End Class
End Namespace
