' Lets the user browse, add, edit and delete records kept in AppState's parallel arrays, slots 0
' to 500, with the name in TextList92 as the key shown in the lWriters list. On load the fixed
' combo items are filled and bAddWriterAr rebuilds the list from the arrays. Selecting a list item
' copies that slot into the text boxes and combos, and Save writes them back either over the slot
' named by the selection or into the first slot with an empty name. A change in cboContinent
' refills cboCountry through bWriterFilter, so the continent must be set before the country. Each
' handler first sets the thread culture, which governs the text-to-number and text-to-date
' conversions here, and passes any exception text to CryptoHelper.cjh.
#Region "Imports"

Imports System.Threading
Imports System.Windows
Imports System.Globalization

Imports System.Windows.Controls

#End Region

Namespace ElleRia._1
''' <summary>
''' Holds no record data of its own: every array index used here (0 to 500) addresses the same slot
''' across all of AppState's parallel arrays.
''' </summary>
Public NotInheritable Class Control_Edit_Writers : Inherits System.Windows.Controls.UserControl

#Region "Variables"

   ''' <summary>
   ''' The last item count of lWriters, refreshed by CountWriters; Cmd_Add_Writer reads it to
   ''' enforce its limit of 500.
   ''' </summary>
   Dim w_number_of_Writers As Integer
   Dim w_filter As String


#End Region

#Region "Form Functions"

   ''' <summary>
   ''' Counts list items, not filled slots, so a pending unsaved placeholder added by Cmd_Add_Writer
   ''' is included in the total.
   ''' </summary>
   Private Sub CountWriters() Handles bWriterdetails.Click
      ' The culture is built with user overrides on (second argument True), so the OS user's
      ' settings for that culture apply to later number and date formatting.
      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)

      Dim j As Integer = 0
      Try

         w_number_of_Writers = 0
         w_number_of_Writers = Me.lWriters.Items.Count
         Me.lblTotalArtists.Content = w_number_of_Writers

      Catch ex As Exception
         ' Both the short message and the full exception text, with the stack trace, are joined
         ' with table strings and handed to CryptoHelper.cjh; the same pattern ends every handler
         ' here.
         CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & StringTable.amp(1090255256) & ex.ToString())
      Finally
         j = Nothing

      End Try
   End Sub

#End Region

#Region "Filter"

   ''' <summary>
   ''' Refills cboCountry for one of the three filter values that Control_Edit_Writers_Loaded puts
   ''' into cboContinent. Any other value leaves cboCountry empty, because it is cleared before any
   ''' match is tested.
   ''' </summary>
   Private Sub bWriterFilter(ByVal Filter As String)
      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)

      Try
         Me.cboCountry.Items.Clear()

         ' First filter: 8 entries, then the last one (index 7) is preselected.
         If Filter = StringTable.amp(1090255248) Then

            Me.cboCountry.Items.Clear()
            Me.cboCountry.Items.Add(StringTable.amp(1090255948))
            Me.cboCountry.Items.Add(StringTable.amp(1090255966))
            Me.cboCountry.Items.Add(StringTable.amp(1090256802))
            Me.cboCountry.Items.Add(StringTable.amp(1090256772))
            Me.cboCountry.Items.Add(StringTable.amp(1090256646))
            Me.cboCountry.Items.Add(StringTable.amp(1090256664))
            Me.cboCountry.Items.Add(StringTable.amp(1090256539))
            Me.cboCountry.Items.Add(StringTable.amp(1090255356))
            ' Exit Sub still runs the empty Finally block; it stops the later filter tests from
            ' running against the just-filled list.
            Me.cboCountry.SelectedIndex = Me.cboCountry.Items.Count - 1

            Exit Sub

         End If

         ' Second filter: 31 entries, with the last one (index 30) preselected.
         If Filter = StringTable.amp(1090255152) Then

            Me.cboCountry.Items.Clear()
            Me.cboCountry.Items.Add(StringTable.amp(1090253704))
            Me.cboCountry.Items.Add(StringTable.amp(1090253822))
            Me.cboCountry.Items.Add(StringTable.amp(1090253808))
            Me.cboCountry.Items.Add(StringTable.amp(1090253762))
            Me.cboCountry.Items.Add(StringTable.amp(1090253607))
            Me.cboCountry.Items.Add(StringTable.amp(1090253622))
            Me.cboCountry.Items.Add(StringTable.amp(1090253597))
            Me.cboCountry.Items.Add(StringTable.amp(1090253670))
            Me.cboCountry.Items.Add(StringTable.amp(1090253688))
            Me.cboCountry.Items.Add(StringTable.amp(1090253642))
            Me.cboCountry.Items.Add(StringTable.amp(1090253660))
            Me.cboCountry.Items.Add(StringTable.amp(1090253475))
            Me.cboCountry.Items.Add(StringTable.amp(1090253493))
            Me.cboCountry.Items.Add(StringTable.amp(1090253446))
            Me.cboCountry.Items.Add(StringTable.amp(1090253546))
            Me.cboCountry.Items.Add(StringTable.amp(1090253506))
            Me.cboCountry.Items.Add(StringTable.amp(1090253526))
            Me.cboCountry.Items.Add(StringTable.amp(1090253367))
            Me.cboCountry.Items.Add(StringTable.amp(1090255124))
            Me.cboCountry.Items.Add(StringTable.amp(1090253432))
            Me.cboCountry.Items.Add(StringTable.amp(1090253388))
            Me.cboCountry.Items.Add(StringTable.amp(1090256288))
            Me.cboCountry.Items.Add(StringTable.amp(1090256270))
            Me.cboCountry.Items.Add(StringTable.amp(1090256259))
            Me.cboCountry.Items.Add(StringTable.amp(1090255109))
            Me.cboCountry.Items.Add(StringTable.amp(1090255204))
            Me.cboCountry.Items.Add(StringTable.amp(1090256170))
            Me.cboCountry.Items.Add(StringTable.amp(1090256189))
            Me.cboCountry.Items.Add(StringTable.amp(1090256177))
            Me.cboCountry.Items.Add(StringTable.amp(1090256130))
            Me.cboCountry.Items.Add(StringTable.amp(1090256226))

            Me.cboCountry.SelectedIndex = Me.cboCountry.Items.Count - 1

            Exit Sub
         End If

         ' Third filter: 29 entries; unlike the other two, this list preselects its first entry.
         If Filter = StringTable.amp(1090255176) Then

            Me.cboCountry.Items.Clear()
            Me.cboCountry.Items.Add(StringTable.amp(1090254393))
            Me.cboCountry.Items.Add(StringTable.amp(1090255199))
            Me.cboCountry.Items.Add(StringTable.amp(1090254444))
            Me.cboCountry.Items.Add(StringTable.amp(1090254463))
            Me.cboCountry.Items.Add(StringTable.amp(1090253231))
            Me.cboCountry.Items.Add(StringTable.amp(1090253219))
            Me.cboCountry.Items.Add(StringTable.amp(1090253213))
            Me.cboCountry.Items.Add(StringTable.amp(1090253310))
            Me.cboCountry.Items.Add(StringTable.amp(1090253298))
            Me.cboCountry.Items.Add(StringTable.amp(1090253268))
            Me.cboCountry.Items.Add(StringTable.amp(1090253110))
            Me.cboCountry.Items.Add(StringTable.amp(1090253069))
            Me.cboCountry.Items.Add(StringTable.amp(1090253087))
            Me.cboCountry.Items.Add(StringTable.amp(1090253122))
            Me.cboCountry.Items.Add(StringTable.amp(1090252964))
            Me.cboCountry.Items.Add(StringTable.amp(1090252987))
            Me.cboCountry.Items.Add(StringTable.amp(1090252938))
            Me.cboCountry.Items.Add(StringTable.amp(1090252952))
            Me.cboCountry.Items.Add(StringTable.amp(1090253025))
            Me.cboCountry.Items.Add(StringTable.amp(1090253004))
            Me.cboCountry.Items.Add(StringTable.amp(1090253020))
            Me.cboCountry.Items.Add(StringTable.amp(1090252842))
            Me.cboCountry.Items.Add(StringTable.amp(1090252858))
            Me.cboCountry.Items.Add(StringTable.amp(1090254451))
            Me.cboCountry.Items.Add(StringTable.amp(1090252831))
            Me.cboCountry.Items.Add(StringTable.amp(1090252910))
            Me.cboCountry.Items.Add(StringTable.amp(1090252878))
            Me.cboCountry.Items.Add(StringTable.amp(1090253730))
            Me.cboCountry.Items.Add(StringTable.amp(1090253748))
            Me.cboCountry.SelectedIndex = 0

         End If


      Catch ex As Exception
         CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & StringTable.amp(1090255256) & ex.ToString())

      Finally


      End Try
   End Sub

   ''' <summary>
   ''' Rebuilds lWriters from TextList92 and then refills cboGenre and the count label. An empty
   ''' filter keeps slot order; the sort filter lists names alphabetically; any other filter leaves
   ''' the list empty but still refills the genre combo.
   ''' </summary>
   Private Sub bAddWriterAr(ByVal Filter As String)
      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)

      Dim i As Integer = 0
      ' 501 elements (indices 0 to 500), matching the slot range, so every non-empty name fits.
      Dim A(500) As String

      Try
         Me.lWriters.Items.Clear()

         If Filter = String.Empty Then
            i = 0
            Do
               ' A slot counts as in use only when its name is non-empty; the other arrays of an
               ' empty-named slot are ignored here.
               If AppState.TextList92(i) <> String.Empty Then
                  Me.lWriters.Items.Add(AppState.TextList92(i))
                  ' Scans A for its first unused element; since names are copied in order, this is
                  ' the next index after the last one filled.
                  Dim freeSlot As Integer = 0
                  Do
                     If A(freeSlot) = String.Empty Then
                        A(freeSlot) = AppState.TextList92(i)
                        Exit Do
                     End If
                     freeSlot = freeSlot + 1
                  Loop While freeSlot <= 500
               End If
               i = i + 1
            Loop While i <= 500

         ElseIf Filter = StringTable.amp(1090255187) Then 'Sort Writers A-Z

            ' Copies the non-empty names into A so they can be sorted without changing slot order
            ' in AppState.
            i = 0
            Do
               If Not AppState.TextList92(i) = String.Empty Then
                  Dim freeSlot As Integer = 0
                  Do
                     If A(freeSlot) = String.Empty Then
                        A(freeSlot) = AppState.TextList92(i)
                        Exit Do
                     End If
                     freeSlot = freeSlot + 1
                  Loop While freeSlot <= 500
               End If
               i = i + 1
            Loop While i <= 500

            ' Array.Sort uses the current culture just set, so the order depends on it. Unused
            ' elements sort ahead of names and are skipped below; for example, slots "B", empty,
            ' "A" give A-sorted output "A", "B".
            Array.Sort(A)
            Me.lWriters.Items.Clear()
            Dim sortedIndex = 0
            Do
               If Not A(sortedIndex) = String.Empty Then
                  Me.lWriters.Items.Add(A(sortedIndex))
               End If
               sortedIndex = sortedIndex + 1
            Loop While sortedIndex <= 500
         End If

         ' Cleared first so repeated rebuilds do not duplicate the 17 genre entries.
         Me.cboGenre.Items.Clear()
         Me.cboGenre.Items.Add(StringTable.amp(1090255071))
         Me.cboGenre.Items.Add(StringTable.amp(1090255061))
         Me.cboGenre.Items.Add(StringTable.amp(1090254891))
         Me.cboGenre.Items.Add(StringTable.amp(1090254909))
         Me.cboGenre.Items.Add(StringTable.amp(1090254897))
         Me.cboGenre.Items.Add(StringTable.amp(1090254850))
         Me.cboGenre.Items.Add(StringTable.amp(1090254873))
         Me.cboGenre.Items.Add(StringTable.amp(1090254956))
         Me.cboGenre.Items.Add(StringTable.amp(1090254947))
         Me.cboGenre.Items.Add(StringTable.amp(1090254967))
         Me.cboGenre.Items.Add(StringTable.amp(1090254923))
         Me.cboGenre.Items.Add(StringTable.amp(1090254941))
         Me.cboGenre.Items.Add(StringTable.amp(1090255790))
         Me.cboGenre.Items.Add(StringTable.amp(1090255779))
         Me.cboGenre.Items.Add(StringTable.amp(1090255794))
         Me.cboGenre.Items.Add(StringTable.amp(1090255752))
         Me.cboGenre.Items.Add(StringTable.amp(1090255775))

         ' Updates w_number_of_Writers and the label from the list just rebuilt.
         CountWriters()

      Catch ex As Exception
         CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & StringTable.amp(1090255256) & ex.ToString())
      Finally
         i = 0
      End Try
   End Sub

#End Region

#Region "Artists Properties"

   ''' <summary>
   ''' Overwrites slot i with the form values and renames the selected list item. The caller must
   ''' pass the slot whose name matches the current list selection.
   ''' </summary>
   Private Sub UpdateNewWriter(ByVal i As Integer)
      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)

      Try

         ' Option Strict is off. Empty or non-numeric text throws here, before any field of the
         ' slot is written.
         Dim commercial As Integer = Me.iCommercial.Text
         Dim marketing As Integer = Me.iMarketing.Text
         Dim quality As Integer = Me.iQuality.Text
         Dim fee As Long = Me.iFee.Text
         Dim royalty As Integer = Me.iRoyalty.Text
         Dim writerDate As Date = Me.dWriterDate.Text
         ' The name is taken from the text box, so a selection "X" saved with the text "Y" renames
         ' slot i to "Y".
         AppState.TextList92(i) = Me.txtWritername.Text
         AppState.IntList206(i) = commercial
         AppState.IntList207(i) = marketing
         AppState.IntList208(i) = quality
         AppState.TextList93(i) = Me.cboGenre.SelectedItem
         AppState.LongList130(i) = fee
         AppState.IntList209(i) = royalty
         ' This value is reset to 0 on every edit, not kept from the earlier contents of the slot.
         AppState.LongList131(i) = 0
         AppState.TextList95(i) = Me.cboContinent.SelectedItem
         AppState.TextList96(i) = Me.cboCountry.SelectedItem
         AppState.StampList27(i) = writerDate
         AppState.TextList94(i) = Me.cboGender.SelectedItem

         ' Runs after the slot is written; if nothing is selected, the index lookup throws and is
         ' logged, leaving the slot updated but the list text unchanged.
         Me.lWriters.Items.Item(Me.lWriters.SelectedIndex) = AppState.TextList92(i)

         Me.lWriters.Focus()

      Catch ex As Exception
         CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & StringTable.amp(1090255256) & ex.ToString())
      Finally

      End Try
   End Sub

#End Region

   ''' <summary>
   ''' Order matters: the continent items must exist before bAddWriterAr and any selection, because
   ''' lWriters_SelectionChanged looks up saved continents by item text.
   ''' </summary>
   Private Sub Control_Edit_Writers_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded

      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)

      Me.cboGender.Items.Clear()
      Me.cboGender.Items.Add(StringTable.amp(1090255762))
      Me.cboGender.Items.Add(StringTable.amp(1090255849))

      Me.cboContinent.Items.Clear()
      ' These three strings are the same values bWriterFilter and cKeyFilter test, so index 0, 1
      ' and 2 map to its three country lists.
      Me.cboContinent.Items.Add(StringTable.amp(1090255248))
      Me.cboContinent.Items.Add(StringTable.amp(1090255152))
      Me.cboContinent.Items.Add(StringTable.amp(1090255176))

      Me.bAddWriterAr(String.Empty)
      Me.lWriters.Visibility = Visibility.Visible

   End Sub

   ''' <summary>
   ''' Starts a new entry by adding a placeholder item to the list and resetting the form; nothing
   ''' is written to AppState until Save.
   ''' </summary>
   Private Sub Cmd_Add_Writer(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bNewWriter.Click
      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)

      Try
         Me.CountWriters()

         ' The count includes earlier unsaved placeholders, so they also use up the limit of 500.
         If Me.w_number_of_Writers < 500 Then

            ' This placeholder text is what Cmd_Delete_Writer checks to remove an unsaved entry
            ' from the list only.
            Me.lWriters.Items.Add(StringTable.amp(1090255714))
            Me.txtWritername.Text = String.Empty
            Me.iFee.Text = StringTable.amp(1090248717)
            Me.iQuality.Text = StringTable.amp(1090250580)
            Me.iCommercial.Text = StringTable.amp(1090250580)
            Me.iMarketing.Text = StringTable.amp(1090250580)
            Me.cboGenre.SelectedIndex = 0
            Me.iRoyalty.Text = StringTable.amp(1090250580)
            ' Default date is twenty years before now, turned into text under the culture set
            ' above.
            Me.dWriterDate.Text = Now.AddYears(-20)
            Me.cboGender.SelectedIndex = 0
            ' If the index actually changes, cKeyFilter fires and already refills cboCountry; the
            ' direct call below makes sure the list is filled even when the index was already 0.
            Me.cboContinent.SelectedIndex = 0
            Me.bWriterFilter(StringTable.amp(1090255248))
            ' Overrides the filter's own choice: the first filter preselects index 7 of its 8
            ' entries, and this moves it to 0.
            Me.cboCountry.SelectedIndex = 0
            ' Selecting the placeholder fires lWriters_SelectionChanged, which finds no slot with
            ' that text unless one holds it, so the defaults just set stay in the form.
            Me.lWriters.SelectedItem = Me.lWriters.Items.Item(Me.lWriters.Items.Count - 1)
            Me.lWriters.Focus()

         Else
            MsgBox(StringTable.amp(1090255702), MsgBoxStyle.OkOnly, Nothing)
         End If

      Catch ex As Exception
         CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & StringTable.amp(1090255256) & ex.ToString())
      Finally

      End Try
   End Sub

   ''' <summary>
   ''' Clears the first slot whose name equals the selected list item and removes that item; a
   ''' placeholder is only removed from the list, since no slot holds it.
   ''' </summary>
   Private Sub Cmd_Delete_Writer(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bDeleteWriter.Click
      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)


      Dim j As Integer = 0
      Try

         If CStr(Me.lWriters.SelectedItem) = StringTable.amp(1090255714) Then
            Me.lWriters.Items.Remove(Me.lWriters.Items.Item(Me.lWriters.SelectedIndex))
            Exit Sub
         End If

         For j = 0 To 500
            ' The match is on the list selection, not on the name in the text box. With duplicate
            ' names, only the lowest slot is cleared.
            If Not CStr(Me.lWriters.SelectedItem) = String.Empty AndAlso AppState.TextList92(j) = CStr(Me.lWriters.SelectedItem) Then

               ' All thirteen parallel arrays of the slot are reset, so a later Save sees an empty
               ' name and can reuse this slot.
               AppState.IntList205(j) = Nothing
               AppState.TextList92(j) = Nothing
               AppState.IntList206(j) = Nothing
               AppState.IntList207(j) = Nothing
               AppState.IntList208(j) = Nothing
               AppState.TextList93(j) = Nothing
               AppState.LongList130(j) = Nothing
               AppState.IntList209(j) = Nothing
               AppState.LongList131(j) = Nothing
               AppState.TextList94(j) = Nothing
               AppState.StampList27(j) = Nothing
               AppState.TextList95(j) = Nothing
               AppState.TextList96(j) = Nothing

               ' Gender, continent and country are left as they were; only these fields are reset.
               Me.txtWritername.Text = String.Empty
               Me.iFee.Text = StringTable.amp(1090248717)
               Me.iQuality.Text = StringTable.amp(1090250580)
               Me.iCommercial.Text = StringTable.amp(1090250580)
               Me.iMarketing.Text = StringTable.amp(1090250580)
               Me.cboGenre.SelectedIndex = 0
               Me.iRoyalty.Text = StringTable.amp(1090250580)
               Me.dWriterDate.Text = String.Empty
               ' Removing the selected item changes the selection and fires
               ' lWriters_SelectionChanged, which may then load other values into the fields.
               Me.lWriters.Items.Remove(Me.lWriters.Items.Item(Me.lWriters.SelectedIndex))

               Exit For
            End If
         Next

      Catch ex As Exception
         CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & StringTable.amp(1090255256) & ex.ToString())

      Finally
         j = 0

      End Try
   End Sub

   ''' <summary>
   ''' Saves the form. It updates the slot named by the current selection if one exists; otherwise
   ''' it fills the first slot with an empty name. If all 501 slots are in use, nothing is written.
   ''' </summary>
   Private Sub bSave_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bSave.Click

      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)

      Dim i As Integer = 0
      Dim z As Boolean = False

      Try
         ' Both a name and a date are required; after a delete the date is blank, so it must be
         ' re-entered before saving.
         If Not Me.txtWritername.Text = String.Empty And Not Me.dWriterDate.Text = String.Empty Then
            ' Matching is on the selected list text, so a new placeholder selection finds no slot
            ' and falls through to the add loop.
            For i = 0 To 500
               If AppState.TextList92(i) <> String.Empty AndAlso AppState.TextList92(i) = Me.lWriters.SelectedItem Then
                  UpdateNewWriter(i)
                  Exit Sub
               End If
            Next

            For i = 0 To 500
               'Find Emptyspace
               If AppState.TextList92(i) = String.Empty Then
                  'Add Writer
                  AppState.IntList205(i) = i
                  ' Text is converted implicitly under the current culture; a non-numeric value
                  ' throws here and the exception is logged.
                  AppState.IntList206(i) = Me.iCommercial.Text
                  AppState.IntList207(i) = Me.iMarketing.Text
                  AppState.IntList208(i) = Me.iQuality.Text
                  AppState.TextList93(i) = Me.cboGenre.SelectedItem.ToString
                  AppState.LongList130(i) = Me.iFee.Text
                  AppState.IntList209(i) = Me.iRoyalty.Text
                  AppState.LongList131(i) = 0
                  AppState.TextList95(i) = Me.cboContinent.SelectedItem
                  AppState.TextList96(i) = Me.cboCountry.SelectedItem
                  AppState.StampList27(i) = Me.dWriterDate.Text
                  AppState.TextList94(i) = Me.cboGender.SelectedItem
                  ' The name is written last, so if an earlier conversion throws, the slot still
                  ' has an empty name and stays free.
                  AppState.TextList92(i) = Me.txtWritername.Text
                  ' Swaps the placeholder text for the real name before the rebuild, which
                  ' replaces the whole list from TextList92.
                  If Me.lWriters.SelectedIndex >= 0 Then Me.lWriters.Items.Item(Me.lWriters.SelectedIndex) = Me.txtWritername.Text
                  ' The rebuild clears the list and loses the selection, so the new name is
                  ' reselected on the next line to load it back into the form.
                  bAddWriterAr(String.Empty)
                  Me.lWriters.SelectedItem = AppState.TextList92(i)
                  Exit For
               End If
            Next
         End If

      Catch ex As Exception
         CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & StringTable.amp(1090255256) & ex.ToString())
      Finally
         i = 0
         z = False
      End Try
   End Sub

#Region "List Writers"

   ''' <summary>
   ''' Loads the first slot whose name equals the selected text into the form. If SelectedItem is
   ''' Nothing, CStr gives Nothing, which VB string comparison treats as equal to an empty string,
   ''' so a slot with an empty name can match.
   ''' </summary>
   Private Sub lWriters_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles lWriters.SelectionChanged

      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)

      Dim i As Integer = 0
      Dim ii As Integer = 0

      Try

         For i = 0 To 500
            If CStr(Me.lWriters.SelectedItem) = AppState.TextList92(i) Then

               Me.txtWritername.Text = AppState.TextList92(i)
               Me.iQuality.Text = AppState.IntList208(i)
               Me.iCommercial.Text = AppState.IntList206(i)
               Me.iMarketing.Text = AppState.IntList207(i)
               Me.iRoyalty.Text = AppState.IntList209(i)
               Me.iFee.Text = AppState.LongList130(i)
               Me.dWriterDate.Text = AppState.StampList27(i)

               ' An empty value or the first gender entry selects index 0 and the second selects
               ' index 1; any other value leaves the current choice.
               Select Case AppState.TextList94(i)
                  Case String.Empty : Me.cboGender.SelectedIndex = 0
                  Case Is = StringTable.amp(1090255762) : Me.cboGender.SelectedIndex = 0
                  Case Is = StringTable.amp(1090255849) : Me.cboGender.SelectedIndex = 1
               End Select

               ' Setting the continent index fires cKeyFilter, which refills cboCountry, so this
               ' must come before the country lookup below. If the index does not change, the
               ' existing country list is searched.
               For ii = 0 To Me.cboContinent.Items.Count - 1
                  If Me.cboContinent.Items.Item(ii) = AppState.TextList95(i) Then Me.cboContinent.SelectedIndex = ii : Exit For
               Next

               For ii = 0 To Me.cboCountry.Items.Count - 1
                  If Me.cboCountry.Items.Item(ii) = AppState.TextList96(i) Then Me.cboCountry.SelectedIndex = ii : Exit For
               Next

               ' Matched by text; if the saved genre is not among the 17 items, the previous
               ' choice stays.
               For ii = 0 To Me.cboGenre.Items.Count - 1
                  If Me.cboGenre.Items.Item(ii).ToString = AppState.TextList93(i) Then Me.cboGenre.SelectedItem = Me.cboGenre.Items.Item(ii).ToString : Exit For
               Next

               Exit Sub
            End If
         Next

      Catch ex As Exception
         CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & StringTable.amp(1090255256) & ex.ToString())
      Finally
         i = 0
         ii = 0

      End Try
   End Sub

   ''' <summary>
   ''' Sets two shared values on CryptoHelper and does nothing else in this control.
   ''' </summary>
   Private Sub bGoBack_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bGoBack.Click
      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)

      CryptoHelper.ConfigText = StringTable.amp(1090250095)
      CryptoHelper.IsConfigured = True
   End Sub

#End Region

#Region "Combos"

   ''' <summary>
   ''' Maps the continent index to the same three strings that fill cboContinent. Index -1, as after
   ''' a clear, matches no case and leaves cboCountry unchanged.
   ''' </summary>
   Private Sub cKeyFilter(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboContinent.SelectionChanged
      Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.amp(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.amp(1090254260), True)


      Try
         Select Case Me.cboContinent.SelectedIndex
            Case Is = 0
               Me.bWriterFilter(StringTable.amp(1090255248))
            Case Is = 1
               Me.bWriterFilter(StringTable.amp(1090255152))
            Case Is = 2
               Me.bWriterFilter(StringTable.amp(1090255176))
         End Select

      Catch ex As Exception
         CryptoHelper.cjh(StringTable.amp(1090255281) & ex.Message & StringTable.amp(1090255256) & ex.ToString())
      Finally

      End Try
   End Sub

#End Region

End Class
End Namespace
