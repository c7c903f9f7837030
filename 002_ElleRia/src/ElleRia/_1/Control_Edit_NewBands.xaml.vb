' Edits the bands kept in shared AppState arrays, slots 0 to 500, and links them to people in a
' second AppState table, slots 0 to 3000. Selecting an LBands entry copies a band slot into the
' form and into two member arrays. bSaveMember changes mNewMembers one slot at a time, and bSave
' writes the form back, either into the first unused slot or over the slot that already has the
' typed name. A band and its people are joined two ways: by the band name copied into TextList15,
' and by the person key built as TextList8, the separator and TextList9. A handler that throws is
' caught and reported through CryptoHelper.bMsg, and any writes made before the throw stay in
' place.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls


Namespace ElleRia._1
''' <summary>
''' Code-behind for a WPF control. The few fields below hold only form state. Every band and person
''' record read or written here lives in AppState arrays reached through the type name, so the
''' records outlive this control.
''' </summary>
Public NotInheritable Class Control_Edit_NewBands
   ''' <summary>
   ''' Member keys chosen in the form for the loaded band, indexed by the position of the
   ''' lMembertype entry. The array has seven entries (0 to 6), but cboBandType_SelectionChanged
   ''' never sets more than five slots. It is filled from TextGrid3 when a band is loaded, changed
   ''' by mSaveMember, and reaches AppState only when bSave runs.
   ''' </summary>
   Dim mNewMembers(6) As String
   Dim mSpareMembers(6) As String
   ''' <summary>
   ''' Number of entries in LBands at the last m2VisibleMembers call. The count includes placeholder
   ''' entries that clickNew added and that have not been saved yet. clickNew refuses to add another
   ''' entry once this count reaches 500.
   ''' </summary>
   Dim mBandCount As Int32
   ''' <summary>
   ''' Slot index of the band that m2LBandSelectionChanged loaded last. Only
   ''' cboBandType_SelectionChanged reads it. Saving does not use it, because save looks up the band
   ''' by name.
   ''' </summary>
   Dim mCurrentBand As Int32 = 0
   ''' <summary>
   ''' Member keys as stored in TextGrid3 when the band was loaded. mNewBand compares each slot with
   ''' mNewMembers to decide which person to release and which to link. lMembertype_SelectionChanged
   ''' also uses it to keep those people out of the candidate list.
   ''' </summary>
   Dim mOldMembers(6) As String
   ''' <summary>
   ''' Slot count of the selected band type, from 2 to 5. Only cboBandType_SelectionChanged sets it.
   ''' Both save paths walk slots 0 to mMemberSlots - 1, so for a three-slot type, entries 3 to 6 of
   ''' the member arrays link no one.
   ''' </summary>
   Dim mMemberSlots As Int32 = 0

   Dim mSpareText As String
   ''' <summary>
   ''' Recounts LBands and shows the number in lblTotalArtists. clickNew relies on this count for
   ''' its 500 limit. m2UpdateCombobands calls it after every rebuild, so the label and mBandCount
   ''' follow the list.
   ''' </summary>
   Private Sub m2VisibleMembers()
      ' Every method except mCreationAlphabeticallyHelp starts by setting the thread culture and
      ' UI culture to the same string-table culture name. The implicit Text-to-number conversions,
      ' the number-to-text conversions on load, CDate and the string sort in m2UpdateCombobands
      ' all use the current culture. Setting it first means a number shown on load converts back
      ' the same way when it is saved.
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Dim mCount As Int32 = 0
      Try
         mBandCount = 0
         mBandCount = LBands.Items.Count
         ' Placeholder entries are counted too, so two unsaved New presses raise the shown total
         ' by two.
         lblTotalArtists.Content = mBandCount
      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally
      End Try
   End Sub
   ''' <summary>
   ''' Refills cboLabel with the non-empty entries of TextList137. Clearing the items also drops the
   ''' current selection, so a caller that wants a label shown must select it again afterwards.
   ''' m2LBandSelectionChanged does this by searching the new items for the stored text.
   ''' </summary>
   Private Sub m2UpdateComboArtists()
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      cboLabel.Items.Clear()
      Dim i As Int32 = 0
      ' Only indexes 1 to 40 are read, and entry 0 is never offered. The list order follows
      ' TextList137, and empty entries leave no gap.
      For i = 1 To 40
         If AppState.TextList137(i) <> String.Empty Then
            cboLabel.Items.Add(AppState.TextList137(i))
         End If
      Next
   End Sub
   ''' <summary>
   ''' Writes the form over the existing band record at index mBand. All four checks run, and each
   ''' shows its own message before the save is refused. A combo with no selection counts as empty
   ''' and shows its message.
   ''' </summary>
   Private Sub mNewBand(mBand As Int32)
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Dim i As Int32 = 0
      Dim ii As Int32 = 0
      Dim iii As Int32 = 0
      Dim mok As Boolean = True
      Dim mTemp As Boolean = False

      Try

         If System.Convert.ToString(cboContinent.SelectedItem) = String.Empty Then
            MsgBox(StringTable.GetText(1090252570))
            mok = False
         End If
         If System.Convert.ToString(cboCountry.SelectedItem) = String.Empty Then
            MsgBox(StringTable.GetText(1090252621))
            mok = False
         End If
         If System.Convert.ToString(cboBandType.SelectedItem) = String.Empty Then
            MsgBox(StringTable.GetText(1090252478))
            mok = False
         End If
         If cboGenre.SelectedItem = String.Empty Then
            MsgBox(StringTable.GetText(1090252433))
            mok = False
         End If
         If mok Then
            ' On this update path the name is written first. If a later Text conversion throws,
            ' the slot keeps the new name and every field written before the failure. The catch
            ' then reports the error, and neither the member loop nor the list refresh runs.
            AppState.TextList28(mBand) = txtBandName.Text
            ' Turns the selection index back into one of the four continent keys.
            ' m2LBandSelectionChanged and m2UpdateCombolabels switch on the same keys, so index 2
            ' stores the third key and is read back as index 2 on load. An index outside 0 to 3
            ' leaves the stored value unchanged.
            Select Case cboContinent.SelectedIndex
               Case 0
                  AppState.TextList31(mBand) = StringTable.GetText(1090255248)
               Case 1
                  AppState.TextList31(mBand) = StringTable.GetText(1090255346)
               Case 2
                  AppState.TextList31(mBand) = StringTable.GetText(1090255152)
               Case 3
                  AppState.TextList31(mBand) = StringTable.GetText(1090255176)
            End Select

            AppState.TextList32(mBand) = cboCountry.SelectedItem.ToString
            ' Each text box is converted implicitly to the field's numeric type under the culture
            ' set above. Text that is empty or not a number throws, and the save ends in the
            ' catch.
            AppState.IntList68(mBand) = IEnergy.Text
            AppState.IntList69(mBand) = IMotivation.Text
            AppState.IntList59(mBand) = IAbility.Text
            AppState.IntList60(mBand) = IVisual.Text
            AppState.IntList61(mBand) = ICharisma.Text
            AppState.IntList62(mBand) = IAttitude.Text
            AppState.IntList63(mBand) = Ilive.Text
            AppState.IntList64(mBand) = IRecording.Text
            AppState.IntList65(mBand) = IDancing.Text

            AppState.TextList29(mBand) = cboGenre.SelectedItem
            ' FlagList28 is set True on every save of this band. Deletion sets it back to False.
            AppState.FlagList28(mBand) = True
            AppState.IntList74(mBand) = IUSA.Text
            AppState.IntList75(mBand) = IUK.Text
            AppState.IntList77(mBand) = IEurope.Text
            AppState.IntList76(mBand) = IAsia.Text
            AppState.IntList78(mBand) = IAlbums.Text
            AppState.IntList79(mBand) = IAlbumsRemaining.Text
            AppState.LongList36(mBand) = IAdvance.Text
            AppState.LongList35(mBand) = IRoyalty.Text
            AppState.IntList81(mBand) = ITourRoyalty.Text
            AppState.LongList37(mBand) = Isignon.Text

            ' With a cboLabel entry selected, its text is stored and FlagList22 is set. With none
            ' selected, both are cleared. A band saved without a label later loads with cboLabel
            ' unselected, because no entry matches the empty text.
            If cboLabel.SelectedIndex <> -1 Then
               AppState.TextList30(mBand) = cboLabel.SelectedItem
               AppState.FlagList22(mBand) = True
            ElseIf cboLabel.SelectedIndex = -1 Then
               AppState.TextList30(mBand) = String.Empty
               AppState.FlagList22(mBand) = False
            End If

            AppState.IntList99(mBand) = iCurrentRating.Text
            AppState.IntList100(mBand) = iPotentialRating.Text
            ' IsChecked is a nullable Boolean. A null value matches neither branch, so the stored
            ' FlagList31 keeps its previous value. chk1HitWonder below follows the same rule.
            If chkSuperstar.IsChecked = True Then
               AppState.FlagList31(mBand) = True
            ElseIf chkSuperstar.IsChecked = False Then
               AppState.FlagList31(mBand) = False
            End If
            If chk1HitWonder.IsChecked = True Then
               AppState.FlagList32(mBand) = True
            ElseIf chk1HitWonder.IsChecked = False Then
               AppState.FlagList32(mBand) = False
            End If

            ' The slot count of the current band type is stored with the band. Only slots 0 to
            ' mMemberSlots - 1 are processed in the loop, so switching to a smaller type leaves
            ' the higher TextGrid3 entries of this band as they were.
            AppState.IntList58(mBand) = mMemberSlots
            For i = 0 To mMemberSlots - 1
               ' Each slot falls into one of three cases. A new key that differs from the old one
               ' releases the old person and links the new one. The same key kept means the person
               ' is only refreshed. An empty new key, which means nothing was chosen and load
               ' found nothing, leaves the slot untouched.
               If mNewMembers(i) <> String.Empty And mNewMembers(i) <> mOldMembers(i) Then
                  ' A person is found by rebuilding the key from TextList8, the separator and
                  ' TextList9 and comparing it with the stored key. The search stops at the first
                  ' match, so if two people share a key, only the lower index is ever touched.
                  For ii = 0 To 3000
                     If AppState.TextList8(ii) <> String.Empty Then
                        If AppState.TextList8(ii) & StringTable.GetText(1090255256) & AppState.TextList9(ii) = mOldMembers(i) Then
                           ' Releasing the old person clears the band name, FlagList3, the album
                           ' and contract figures and the label fields. LongList8, LongList6 and
                           ' LongList9 are refilled from bRandom, keyed by the person's index.
                           ' clickDelete and the delete-all handler apply the same reset.
                           AppState.TextList15(ii) = String.Empty
                           AppState.FlagList3(ii) = False
                           AppState.IntList31(ii) = 0
                           AppState.IntList32(ii) = 0
                           AppState.LongList7(ii) = 0
                           AppState.LongList5(ii) = 0
                           AppState.TextList17(ii) = String.Empty
                           AppState.FlagList4(ii) = False
                           AppState.LongList8(ii) = CryptoHelper.bRandom(1, ii, StringTable.GetText(1090252484), 0, 0, 0, 0)
                           AppState.LongList6(ii) = CryptoHelper.bRandom(1, ii, StringTable.GetText(1090252502), 0, 0, 0, 0)
                           AppState.LongList9(ii) = CryptoHelper.bRandom(1, ii, StringTable.GetText(1090252328), 0, 0, 0, 0)
                           Exit For
                        End If
                     End If
                  Next
                  ' The second search links the new person. It copies the band name and the album,
                  ' royalty and sign-on figures from the form, and sets LongList8 and LongList6 to
                  ' zero. If no person has this key, nothing is linked, but TextGrid3 still
                  ' records the key below.
                  For ii = 0 To 3000
                     If AppState.TextList8(ii) <> String.Empty Then
                        If AppState.TextList8(ii) & StringTable.GetText(1090255256) & AppState.TextList9(ii) = mNewMembers(i) Then
                           AppState.TextList15(ii) = txtBandName.Text
                           AppState.FlagList3(ii) = True
                           AppState.IntList31(ii) = IAlbums.Text
                           AppState.IntList32(ii) = IAlbumsRemaining.Text
                           ' LongList7 takes the same albums-remaining text as IntList32, so the
                           ' two start equal.
                           AppState.LongList7(ii) = IAlbumsRemaining.Text
                           AppState.LongList5(ii) = IRoyalty.Text
                           AppState.LongList9(ii) = Isignon.Text
                           AppState.LongList8(ii) = 0
                           AppState.LongList6(ii) = 0
                           ' The person's TextList17 and FlagList4 follow cboLabel exactly as the
                           ' band's TextList30 and FlagList22 do above. A person in a band with no
                           ' label ends up with an empty TextList17.
                           If cboLabel.SelectedIndex <> -1 Then
                              AppState.TextList17(ii) = cboLabel.SelectedItem

                              AppState.FlagList4(ii) = True
                           ElseIf cboLabel.SelectedIndex <> -1 Then
                              Exit For
                           Else
                              AppState.TextList17(ii) = String.Empty
                              AppState.FlagList4(ii) = False
                           End If
                           Exit For
                        End If
                     End If
                  Next
                  ' TextGrid3 is written only in this replace case. In the keep case below, the
                  ' slot already holds the same key.
                  AppState.TextGrid3(mBand, i) = mNewMembers(i)
               ElseIf mNewMembers(i) = mOldMembers(i) And mNewMembers(i) <> String.Empty Then
                  For ii = 0 To 3000
                     If AppState.TextList8(ii) <> String.Empty Then
                        If AppState.TextList8(ii) & StringTable.GetText(1090255256) & AppState.TextList9(ii) = mNewMembers(i) Then
                           AppState.TextList15(ii) = txtBandName.Text
                           AppState.FlagList3(ii) = True
                           AppState.IntList31(ii) = IAlbums.Text
                           AppState.IntList32(ii) = IAlbumsRemaining.Text
                           AppState.LongList7(ii) = IAlbumsRemaining.Text
                           AppState.LongList5(ii) = IRoyalty.Text
                           AppState.LongList9(ii) = Isignon.Text
                           AppState.LongList8(ii) = 0
                           AppState.LongList6(ii) = 0
                           If cboLabel.SelectedIndex <> -1 Then
                              AppState.TextList17(ii) = cboLabel.SelectedItem

                              AppState.FlagList4(ii) = True
                           ElseIf cboLabel.SelectedIndex <> -1 Then
                              Exit For
                           Else
                              AppState.TextList17(ii) = String.Empty
                              AppState.FlagList4(ii) = False
                           End If
                           Exit For
                        End If
                     End If
                  Next
               End If
            Next
            ' The band type is stored as the text of the selected entry. On load,
            ' m2LBandSelectionChanged matches it against the cboBandType texts.
            AppState.TextList33(mBand) = cboBandType.SelectedItem.ToString
            ' The list is rebuilt in slot order even when the sorted view was active. Then the
            ' saved name is selected again. Because Items.Clear left nothing selected, this
            ' selection is a change, so m2LBandSelectionChanged reloads the band and refreshes
            ' mOldMembers from the TextGrid3 row just written.
            m2UpdateCombobands(String.Empty)
            For i = 0 To LBands.Items.Count - 1
               If LBands.Items(i) = AppState.TextList28(mBand) Then
                  LBands.SelectedIndex = i
                  Exit For
               End If
            Next
         End If

      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally
         i = 0
         ii = 0
         iii = 0
         mok = False
         mTemp = False
      End Try
   End Sub
   ''' <summary>
   ''' An empty mTask lists the band names in slot order. The string-table key that
   ''' mCreationAlphabeticallyHelp passes lists them sorted. Any other value leaves LBands empty. In
   ''' every case the count is refreshed at the end through m2VisibleMembers.
   ''' </summary>
   Private Sub m2UpdateCombobands(ByVal mTask As String)
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Dim i As Int32 = 0
      Dim ii As Int32 = 0
      ' bTemp has 501 entries, one for each band slot, so every named slot fits even when all of
      ' them are used.
      Dim bTemp(500) As String
      Try

         LBands.Items.Clear()
         If mTask = String.Empty Then
            ' An unused slot holds Nothing or an empty string, and the VB <> comparison treats
            ' both as empty, so only named slots are listed.
            For i = 0 To 500
               If AppState.TextList28(i) <> String.Empty Then
                  LBands.Items.Add(AppState.TextList28(i))
                  ' Each name goes into the first empty bTemp entry, which packs the names to the
                  ' front. With names only in slots 3 and 7, they land in bTemp(0) and bTemp(1),
                  ' and entries 2 to 500 stay Nothing.
                  For ii = 0 To 500
                     If bTemp(ii) = String.Empty Then
                        bTemp(ii) = AppState.TextList28(i)
                        Exit For
                     End If
                  Next
               End If
            Next
         ElseIf mTask = StringTable.GetText(1090255187) Then
            For i = 0 To 500
               If AppState.TextList28(i) <> String.Empty Then
                  For ii = 0 To 500
                     If bTemp(ii) = String.Empty Then
                        bTemp(ii) = AppState.TextList28(i)
                        Exit For
                     End If
                  Next
               End If
            Next
            ' Array.Sort on strings compares with the current culture, set at the top of this
            ' method, and orders Nothing entries before any text. The loop below skips those
            ' entries, so 501 entries holding two names add just the two names, in sorted order.
            Array.Sort(bTemp) 'Sorting the array
            LBands.Items.Clear()
            For i = 0 To 500
               If bTemp(i) <> String.Empty Then
                  LBands.Items.Add(bTemp(i))
               End If
            Next
         End If
         m2VisibleMembers()
      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally
         i = 0
      End Try
   End Sub
   ''' <summary>
   ''' Replaces the items of cboCountry with a fixed list for one of the four continent keys, the
   ''' same keys stored in TextList31. It then sets the combo text to one entry of that list. An
   ''' unknown key leaves the combo empty. A caller that needs a stored country must call this first
   ''' and then search the new items, as m2LBandSelectionChanged does.
   ''' </summary>
   Private Sub m2UpdateCombolabels(ByVal continentKey As String)
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Try
         cboCountry.Items.Clear()
         If continentKey = StringTable.GetText(1090255248) Then
            cboCountry.Items.Clear()
            cboCountry.Items.Add(StringTable.GetText(1090255948))
            cboCountry.Items.Add(StringTable.GetText(1090255966))
            cboCountry.Items.Add(StringTable.GetText(1090256802))
            cboCountry.Items.Add(StringTable.GetText(1090256772))
            cboCountry.Items.Add(StringTable.GetText(1090256646))
            cboCountry.Items.Add(StringTable.GetText(1090256664))
            cboCountry.Items.Add(StringTable.GetText(1090256539))
            cboCountry.Items.Add(StringTable.GetText(1090255356))
            cboCountry.Text = StringTable.GetText(1090255356)
            ' Each branch returns once its list is loaded, so only one list is ever present at a
            ' time.
            Exit Sub
         ElseIf continentKey = StringTable.GetText(1090255346) Then
            cboCountry.Items.Clear()
            cboCountry.Items.Add(StringTable.GetText(1090255307))
            cboCountry.Items.Add(StringTable.GetText(1090255325))
            cboCountry.Items.Add(StringTable.GetText(1090255313))
            cboCountry.Items.Add(StringTable.GetText(1090255136))
            cboCountry.Text = StringTable.GetText(1090255307)
            Exit Sub
         ElseIf continentKey = StringTable.GetText(1090255152) Then
            cboCountry.Items.Clear()
            cboCountry.Items.Add(StringTable.GetText(1090253660))
            cboCountry.Items.Add(StringTable.GetText(1090253475))
            cboCountry.Items.Add(StringTable.GetText(1090256288))
            cboCountry.Items.Add(StringTable.GetText(1090255109))
            cboCountry.Items.Add(StringTable.GetText(1090256189))
            cboCountry.Items.Add(StringTable.GetText(1090253506))
            cboCountry.Items.Add(StringTable.GetText(1090253493))
            cboCountry.Items.Add(StringTable.GetText(1090253808))
            cboCountry.Items.Add(StringTable.GetText(1090256177))
            cboCountry.Items.Add(StringTable.GetText(1090256270))
            cboCountry.Items.Add(StringTable.GetText(1090253670))
            cboCountry.Items.Add(StringTable.GetText(1090253546))
            cboCountry.Items.Add(StringTable.GetText(1090256259))
            cboCountry.Items.Add(StringTable.GetText(1090253704))
            cboCountry.Items.Add(StringTable.GetText(1090253822))
            cboCountry.Items.Add(StringTable.GetText(1090253762))
            cboCountry.Items.Add(StringTable.GetText(1090253607))
            cboCountry.Items.Add(StringTable.GetText(1090253622))
            cboCountry.Items.Add(StringTable.GetText(1090253597))
            cboCountry.Items.Add(StringTable.GetText(1090253688))
            cboCountry.Items.Add(StringTable.GetText(1090253642))
            cboCountry.Items.Add(StringTable.GetText(1090253446))
            cboCountry.Items.Add(StringTable.GetText(1090253526))
            cboCountry.Items.Add(StringTable.GetText(1090253367))
            cboCountry.Items.Add(StringTable.GetText(1090255124))
            cboCountry.Items.Add(StringTable.GetText(1090253432))
            cboCountry.Items.Add(StringTable.GetText(1090253388))
            cboCountry.Items.Add(StringTable.GetText(1090255204))
            cboCountry.Items.Add(StringTable.GetText(1090256170))
            cboCountry.Items.Add(StringTable.GetText(1090256130))
            cboCountry.Text = StringTable.GetText(1090253660)
            Exit Sub
         ElseIf continentKey = StringTable.GetText(1090255176) Then
            cboCountry.Items.Clear()
            cboCountry.Items.Add(StringTable.GetText(1090255199))
            cboCountry.Items.Add(StringTable.GetText(1090254393))
            cboCountry.Items.Add(StringTable.GetText(1090254444))
            cboCountry.Items.Add(StringTable.GetText(1090254463))
            cboCountry.Items.Add(StringTable.GetText(1090253231))
            cboCountry.Items.Add(StringTable.GetText(1090253219))
            cboCountry.Items.Add(StringTable.GetText(1090253213))
            cboCountry.Items.Add(StringTable.GetText(1090253310))
            cboCountry.Items.Add(StringTable.GetText(1090253298))
            cboCountry.Items.Add(StringTable.GetText(1090253020))
            cboCountry.Items.Add(StringTable.GetText(1090253268))
            cboCountry.Items.Add(StringTable.GetText(1090253110))
            cboCountry.Items.Add(StringTable.GetText(1090253069))
            cboCountry.Items.Add(StringTable.GetText(1090253087))
            cboCountry.Items.Add(StringTable.GetText(1090252964))
            cboCountry.Items.Add(StringTable.GetText(1090253122))
            cboCountry.Items.Add(StringTable.GetText(1090252987))
            cboCountry.Items.Add(StringTable.GetText(1090252938))
            cboCountry.Items.Add(StringTable.GetText(1090252952))
            cboCountry.Items.Add(StringTable.GetText(1090254451))
            cboCountry.Items.Add(StringTable.GetText(1090253025))
            cboCountry.Items.Add(StringTable.GetText(1090253004))
            cboCountry.Items.Add(StringTable.GetText(1090252842))
            cboCountry.Items.Add(StringTable.GetText(1090252858))
            cboCountry.Items.Add(StringTable.GetText(1090252831))
            cboCountry.Items.Add(StringTable.GetText(1090252910))
            cboCountry.Items.Add(StringTable.GetText(1090252878))
            cboCountry.Items.Add(StringTable.GetText(1090253730))
            cboCountry.Items.Add(StringTable.GetText(1090253748))
            cboCountry.Text = StringTable.GetText(1090253310)
         End If
      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally

      End Try
   End Sub
   ''' <summary>
   ''' Indexes 0 to 10 follow the order of the eleven entries that m2UpdateComboboxes adds. Each
   ''' case rebuilds lMembertype with one entry per slot and sets mMemberSlots to the same count:
   ''' index 8 adds five entries and sets 5, index 1 adds two and sets 2. An index of -1, as after
   ''' the combo is cleared, matches no case and leaves both as they were.
   ''' </summary>
   Private Sub cboBandType_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboBandType.SelectionChanged
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Try
         Select Case cboBandType.SelectedIndex

            Case 0
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255826))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               mMemberSlots = 2
            Case 1
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255809))
               lMembertype.Items.Add(StringTable.GetText(1090255809))
               mMemberSlots = 2
            Case 2
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255809))
               lMembertype.Items.Add(StringTable.GetText(1090255809))
               lMembertype.Items.Add(StringTable.GetText(1090255809))
               mMemberSlots = 3
            Case 3
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               mMemberSlots = 3
            Case 4

               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               mMemberSlots = 4
            Case 5
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               mMemberSlots = 5
            Case 6
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255677))
               lMembertype.Items.Add(StringTable.GetText(1090255659))
               lMembertype.Items.Add(StringTable.GetText(1090255823))
               mMemberSlots = 4
            Case 7
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255677))
               lMembertype.Items.Add(StringTable.GetText(1090255823))
               mMemberSlots = 3
            Case 8
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255677))
               lMembertype.Items.Add(StringTable.GetText(1090255659))
               lMembertype.Items.Add(StringTable.GetText(1090255823))
               lMembertype.Items.Add(StringTable.GetText(1090255629))
               mMemberSlots = 5
            Case 9
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255677))
               lMembertype.Items.Add(StringTable.GetText(1090255659))
               lMembertype.Items.Add(StringTable.GetText(1090255629))
               mMemberSlots = 4
            Case 10
               lMembertype.Items.Clear()
               lMembertype.Items.Add(StringTable.GetText(1090255866))
               lMembertype.Items.Add(StringTable.GetText(1090255677))
               lMembertype.Items.Add(StringTable.GetText(1090255677))
               lMembertype.Items.Add(StringTable.GetText(1090255659))
               lMembertype.Items.Add(StringTable.GetText(1090255823))
               mMemberSlots = 5
         End Select

         ' This runs when the list still shows the loaded band and the chosen type differs from
         ' its stored type. mOldMembers is then reloaded from that band's TextGrid3 row, so the
         ' people stored before the type change still count as old when mNewBand runs. During
         ' load, m2LBandSelectionChanged selects the stored type, so the types match and this
         ' reload is skipped. mNewMembers is left as it is.
         If AppState.TextList28(mCurrentBand) <> String.Empty And CStr(LBands.SelectedItem) = AppState.TextList28(mCurrentBand) AndAlso AppState.TextList33(mCurrentBand) <> cboBandType.SelectedItem Then
            mOldMembers(0) = AppState.TextGrid3(mCurrentBand, 0)
            mOldMembers(1) = AppState.TextGrid3(mCurrentBand, 1)
            mOldMembers(2) = AppState.TextGrid3(mCurrentBand, 2)
            mOldMembers(3) = AppState.TextGrid3(mCurrentBand, 3)
            mOldMembers(4) = AppState.TextGrid3(mCurrentBand, 4)
            mOldMembers(5) = AppState.TextGrid3(mCurrentBand, 5)
            mOldMembers(6) = AppState.TextGrid3(mCurrentBand, 6)
         End If
         ' The candidates and the shown member belong to the previous role list, so they are
         ' cleared here. lMembertype_SelectionChanged fills them again when an entry is picked.
         cboAvailableMembers.Items.Clear()
         lblCurrentMember.Content = String.Empty
         lblMemberRole.Content = String.Empty


      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally

      End Try
   End Sub
   ''' <summary>
   ''' Builds the candidate list for the chosen slot. A person qualifies when TextList8 is set,
   ''' TextList17 is empty, TextList16 equals the selected lMembertype text, FlagList3 is False, and
   ''' their key is in neither member array. The empty entry added first lets the user pick nothing,
   ''' so that mSaveMember falls back to txtRandomArtist.
   ''' </summary>
   Private Sub lMembertype_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles lMembertype.SelectionChanged
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Dim i As Int32 = 0

      Dim mTemp As Boolean = False
      Try
         ' Selection changes raised before IsLoaded is True, for example while the lists are first
         ' built, are ignored.
         If Me.IsLoaded Then
            cboAvailableMembers.Items.Clear()
            lblCurrentMember.Content = String.Empty
            lblMemberRole.Content = String.Empty
            If CStr(lMembertype.SelectedItem) <> String.Empty Then
               cboAvailableMembers.Items.Add(String.Empty)
               mTemp = False
               For i = 0 To 3000
                  If AppState.TextList8(i) <> String.Empty Then
                     mTemp = False
                     If AppState.TextList17(i) = String.Empty And AppState.TextList16(i) = lMembertype.SelectedItem And Not AppState.FlagList3(i) Then
                        Dim ii As Int32 = 0
                        ' All seven entries of both arrays are checked, so anyone already placed
                        ' in any slot of this band, whether chosen now or stored, is not offered a
                        ' second time.
                        For ii = 0 To 6
                           If mNewMembers(ii) = AppState.TextList8(i) & StringTable.GetText(1090255256) & AppState.TextList9(i) Or mOldMembers(ii) = AppState.TextList8(i) & StringTable.GetText(1090255256) & AppState.TextList9(i) Then
                              mTemp = True
                              Exit For
                           End If
                        Next
                        If Not mTemp Then
                           cboAvailableMembers.Items.Add(AppState.TextList8(i) & StringTable.GetText(1090255256) & AppState.TextList9(i))
                        End If
                     End If
                  End If
               Next
            End If
            ' Shows the slot's chosen member, or else the stored one. For example, with index 2
            ' selected and mNewMembers(2) empty, mOldMembers(2) is shown.
            If lMembertype.SelectedIndex > -1 Then
               If mNewMembers(lMembertype.SelectedIndex) <> String.Empty Then
                  lblCurrentMember.Content = mNewMembers(lMembertype.SelectedIndex)
               ElseIf mOldMembers(lMembertype.SelectedIndex) <> String.Empty Then
                  lblCurrentMember.Content = mOldMembers(lMembertype.SelectedIndex)
               Else
                  lblCurrentMember.Content = String.Empty
               End If
            End If

         End If
      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally
         i = 0
         mTemp = False
      End Try
   End Sub
   ''' <summary>
   ''' The three panel buttons each show one of CPersonal, CReputation and CBandMembers and hide the
   ''' other two, so exactly one panel is visible after any of them.
   ''' </summary>
   Private Sub mShowPersonal(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bPersonal.Click
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      CBandMembers.Visibility = Visibility.Hidden

      CReputation.Visibility = Visibility.Hidden
      CPersonal.Visibility = Visibility.Visible
   End Sub
   Private Sub mShowReputation(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bReputation.Click
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      CBandMembers.Visibility = Visibility.Hidden
      CReputation.Visibility = Visibility.Visible
      CPersonal.Visibility = Visibility.Hidden

   End Sub
   Private Sub mShowMembers(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bMembers.Click
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      CBandMembers.Visibility = Visibility.Visible
      CReputation.Visibility = Visibility.Hidden
      CPersonal.Visibility = Visibility.Hidden
   End Sub
   ''' <summary>
   ''' Adds a placeholder entry to LBands and resets the form to the defaults for a new band.
   ''' Nothing reaches AppState until bSave runs. bSave takes the first unused slot and renames the
   ''' selected placeholder to the typed name.
   ''' </summary>
   Private Sub clickNew(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bNewBand.Click
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Try
         ' The count is taken again first, because mBandCount is only as current as its last
         ' m2VisibleMembers call. At 500 entries, unsaved placeholders included, the else branch
         ' shows a message instead of adding one.
         m2VisibleMembers()
         If mBandCount < 500 Then
            CBandMembers.Visibility = Visibility.Hidden
            CReputation.Visibility = Visibility.Hidden
            CPersonal.Visibility = Visibility.Visible
            LBands.Items.Add(StringTable.GetText(1090255714))
            txtBandName.Text = String.Empty
            ' Changing the index raises mContinentChanged, which loads the countries. The explicit
            ' call below loads them even when the index was already 0 and no event fired, so
            ' country index 0 is then valid.
            cboContinent.SelectedIndex = 0
            m2UpdateCombolabels(StringTable.GetText(1090255248))
            cboCountry.SelectedIndex = 0
            IEnergy.Text = StringTable.GetText(1090255730)
            IMotivation.Text = StringTable.GetText(1090255730)

            IAbility.Text = StringTable.GetText(1090255637)
            IVisual.Text = StringTable.GetText(1090255637)
            ICharisma.Text = StringTable.GetText(1090255637)
            IAttitude.Text = StringTable.GetText(1090255637)
            Ilive.Text = StringTable.GetText(1090255637)
            IRecording.Text = StringTable.GetText(1090255637)
            IDancing.Text = StringTable.GetText(1090255637)
            cboGenre.SelectedIndex = 0
            IUSA.Text = StringTable.GetText(1090255637)
            IEurope.Text = StringTable.GetText(1090255637)
            IUK.Text = StringTable.GetText(1090255637)
            IAsia.Text = StringTable.GetText(1090255637)
            IAlbums.Text = StringTable.GetText(1090255637)
            IAlbumsRemaining.Text = StringTable.GetText(1090255637)

            IAdvance.Text = StringTable.GetText(1090248717)
            Isignon.Text = StringTable.GetText(1090248717)
            IRoyalty.Text = StringTable.GetText(1090255688)
            ITourRoyalty.Text = StringTable.GetText(1090255681)

            ' Entries 0 to 5 of both arrays are cleared, which covers the five slots that the
            ' largest band type uses.
            mNewMembers(0) = String.Empty
            mNewMembers(1) = String.Empty
            mNewMembers(2) = String.Empty
            mNewMembers(3) = String.Empty
            mNewMembers(4) = String.Empty
            mNewMembers(5) = String.Empty
            mOldMembers(0) = String.Empty
            mOldMembers(1) = String.Empty
            mOldMembers(2) = String.Empty
            mOldMembers(3) = String.Empty
            mOldMembers(4) = String.Empty
            mOldMembers(5) = String.Empty
            ' Rebuilding cboBandType leaves it with no selection. lMembertype therefore stays
            ' empty until a type is chosen, and mMemberSlots keeps the count of the last type
            ' chosen until then.
            m2UpdateComboboxes()
            m2UpdateComboArtists()
            lMembertype.Items.Clear()
            ' After m2UpdateComboArtists refilled it, cboLabel has no selection and holds no empty
            ' entry. No label is selected, and a save stores an empty label.
            cboLabel.SelectedItem = String.Empty
            LBands.Focus()
            ' Selecting the placeholder runs m2LBandSelectionChanged. It finds no slot with that
            ' name and leaves the reset form in place.
            LBands.SelectedItem = LBands.Items(LBands.Items.Count - 1)
         Else
            MsgBox(StringTable.GetText(1090255702))
         End If
      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally

      End Try
   End Sub
   ''' <summary>
   ''' If the selected entry is a placeholder, it is only removed from the list. Otherwise the slot
   ''' with the selected name is found, every person whose TextList15 holds that name is released,
   ''' all of the band's fields are cleared, and then the form is reset and the lists are rebuilt.
   ''' </summary>
   Private Sub clickDelete(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bDeleteBand.Click
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Dim i As Int32 = 0
      Dim ii As Int32 = 0
      Dim iii As Int32 = 0

      Try
         If CStr(LBands.SelectedItem) = StringTable.GetText(1090255714) Then
            LBands.Items.Remove(LBands.Items(LBands.SelectedIndex))
         Else

            For i = 0 To 500
               ' The non-empty test is needed. With nothing selected, CStr returns an empty
               ' string, and VB treats that as equal to the Nothing in an unused slot, so without
               ' the test the first unused slot would match.
               If CStr(LBands.SelectedItem) <> String.Empty AndAlso AppState.TextList28(i) = CStr(LBands.SelectedItem) Then
                  For ii = 0 To 3000
                     ' People are released by band name, not through TextGrid3. Anyone whose
                     ' TextList15 names this band is freed, including anyone whose key sits beyond
                     ' the band type's slot count.
                     If AppState.TextList8(ii) <> String.Empty AndAlso AppState.TextList15(ii) = AppState.TextList28(i) Then
                        AppState.TextList15(ii) = String.Empty
                        AppState.FlagList3(ii) = False
                        AppState.IntList31(ii) = 0
                        AppState.IntList32(ii) = 0
                        AppState.LongList7(ii) = 0
                        AppState.LongList5(ii) = 0
                        AppState.TextList17(ii) = String.Empty
                        AppState.FlagList4(ii) = False
                        AppState.LongList8(ii) = CryptoHelper.bRandom(1, ii, StringTable.GetText(1090252484), 0, 0, 0, 0)
                        AppState.LongList6(ii) = CryptoHelper.bRandom(1, ii, StringTable.GetText(1090252502), 0, 0, 0, 0)
                        AppState.LongList9(ii) = CryptoHelper.bRandom(1, ii, StringTable.GetText(1090252328), 0, 0, 0, 0)
                     End If
                  Next
                  ' Every band field is reset to Nothing, zero, False or a default DateTime.
                  ' TextList28 then reads as empty, so the next create can take this slot.
                  AppState.IntList57(i) = 0
                  AppState.TextList28(i) = Nothing
                  AppState.TextList29(i) = Nothing
                  AppState.IntList58(i) = 0
                  AppState.FlagList22(i) = False
                  AppState.TextList30(i) = Nothing
                  AppState.TextList31(i) = Nothing
                  AppState.TextList31(i) = Nothing
                  AppState.TextList32(i) = Nothing
                  AppState.TextGrid3(i, 0) = Nothing
                  AppState.TextGrid3(i, 1) = Nothing
                  AppState.TextGrid3(i, 2) = Nothing
                  AppState.TextGrid3(i, 3) = Nothing
                  AppState.IntList59(i) = 0
                  AppState.IntList60(i) = 0
                  AppState.IntList61(i) = 0
                  AppState.IntList62(i) = 0
                  AppState.IntList63(i) = 0
                  AppState.IntList64(i) = 0
                  AppState.IntList65(i) = 0
                  AppState.FlagList23(i) = False
                  AppState.TextGrid4(i, 0) = Nothing
                  AppState.TextGrid4(i, 1) = Nothing
                  AppState.TextGrid4(i, 2) = Nothing
                  AppState.TextGrid4(i, 3) = Nothing
                  AppState.TextGrid4(i, 4) = Nothing
                  AppState.TextGrid4(i, 5) = Nothing
                  AppState.IntList66(i) = 0
                  AppState.IntList67(i) = 0
                  AppState.IntList68(i) = 0
                  AppState.IntList69(i) = 0
                  AppState.FlagList24(i) = False
                  AppState.IntList70(i) = 0
                  AppState.IntList71(i) = 0
                  AppState.IntList72(i) = 0
                  AppState.IntList73(i) = 0
                  AppState.IntList74(i) = 0
                  AppState.IntList75(i) = 0
                  AppState.IntList76(i) = 0
                  AppState.IntList77(i) = 0
                  AppState.IntGrid5(i, 0) = 0
                  AppState.IntGrid5(i, 1) = 0
                  AppState.IntGrid5(i, 2) = 0
                  AppState.IntGrid5(i, 3) = 0
                  AppState.IntGrid5(i, 4) = 0
                  AppState.IntGrid5(i, 5) = 0
                  AppState.IntGrid5(i, 6) = 0
                  AppState.IntGrid5(i, 7) = 0
                  AppState.IntGrid5(i, 8) = 0
                  AppState.IntGrid5(i, 9) = 0
                  AppState.IntGrid5(i, 10) = 0
                  AppState.IntGrid5(i, 11) = 0
                  AppState.IntGrid6(i, 0) = 0
                  AppState.IntGrid6(i, 1) = 0
                  AppState.IntGrid6(i, 2) = 0
                  AppState.IntGrid6(i, 3) = 0
                  AppState.IntGrid6(i, 4) = 0
                  AppState.IntGrid6(i, 5) = 0
                  AppState.IntGrid6(i, 6) = 0
                  AppState.IntGrid6(i, 7) = 0
                  AppState.IntGrid6(i, 8) = 0
                  AppState.IntGrid6(i, 9) = 0
                  AppState.IntGrid6(i, 10) = 0
                  AppState.IntGrid6(i, 11) = 0
                  AppState.IntGrid7(i, 0) = 0
                  AppState.IntGrid7(i, 1) = 0
                  AppState.IntGrid7(i, 2) = 0
                  AppState.IntGrid7(i, 3) = 0
                  AppState.IntGrid7(i, 4) = 0
                  AppState.IntGrid7(i, 5) = 0
                  AppState.IntGrid7(i, 6) = 0
                  AppState.IntGrid7(i, 7) = 0
                  AppState.IntGrid7(i, 8) = 0
                  AppState.IntGrid7(i, 9) = 0
                  AppState.IntGrid7(i, 10) = 0
                  AppState.IntGrid7(i, 11) = 0
                  AppState.IntGrid8(i, 0) = 0
                  AppState.IntGrid8(i, 1) = 0
                  AppState.IntGrid8(i, 2) = 0
                  AppState.IntGrid8(i, 3) = 0
                  AppState.IntGrid8(i, 4) = 0
                  AppState.IntGrid8(i, 5) = 0
                  AppState.IntGrid8(i, 6) = 0
                  AppState.IntGrid8(i, 7) = 0
                  AppState.IntGrid8(i, 8) = 0
                  AppState.IntGrid8(i, 9) = 0
                  AppState.IntGrid8(i, 10) = 0
                  AppState.IntGrid8(i, 11) = 0
                  AppState.IntList78(i) = 0
                  AppState.IntList79(i) = 0
                  AppState.LongList35(i) = 0
                  AppState.LongList36(i) = 0
                  AppState.IntList80(i) = 0
                  AppState.LongList37(i) = 0
                  AppState.FlagList25(i) = False
                  AppState.TextList34(i) = Nothing
                  AppState.TextList35(i) = Nothing
                  AppState.LongList39(i) = 0
                  AppState.LongList40(i) = 0
                  AppState.LongList38(i) = 0
                  AppState.LongList41(i) = 0
                  AppState.LongList42(i) = 0
                  AppState.LongList43(i) = 0
                  AppState.LongList44(i) = 0
                  AppState.LongList45(i) = 0
                  AppState.LongList46(i) = 0
                  AppState.LongList47(i) = 0
                  AppState.LongList48(i) = 0
                  AppState.LongList49(i) = 0
                  AppState.LongList50(i) = 0
                  AppState.LongList51(i) = 0
                  AppState.LongList52(i) = 0
                  AppState.LongList53(i) = 0
                  AppState.LongList54(i) = 0
                  AppState.LongList55(i) = 0
                  AppState.LongList56(i) = 0
                  AppState.IntList84(i) = 0
                  AppState.IntList85(i) = 0
                  AppState.IntList86(i) = 0
                  AppState.IntList87(i) = 0
                  AppState.IntList88(i) = 0
                  AppState.IntList89(i) = 0
                  AppState.IntList90(i) = 0
                  AppState.IntList91(i) = 0
                  AppState.IntList92(i) = 0
                  AppState.StampList11(i) = New DateTime
                  AppState.StampList12(i) = New DateTime
                  AppState.FlagList28(i) = False
                  AppState.TextList36(i) = Nothing
                  AppState.IntList93(i) = 0
                  AppState.IntList94(i) = 0
                  AppState.IntList95(i) = 0
                  AppState.IntList96(i) = 0
                  AppState.TextList38(i) = Nothing
                  AppState.IntList97(i) = 0
                  AppState.TextList39(i) = Nothing
                  AppState.StampList10(i) = New DateTime
                  AppState.IntList81(i) = 0
                  AppState.FlagList29(i) = False
                  AppState.FlagList30(i) = False
                  AppState.IntList98(i) = 0
                  AppState.TextList41(i) = Nothing
                  AppState.TextList40(i) = Nothing
                  AppState.IntList99(i) = 0
                  AppState.IntList100(i) = 0
                  AppState.FlagList31(i) = False
                  AppState.FlagList32(i) = False
                  AppState.TextGrid3(i, 4) = Nothing
                  AppState.TextGrid3(i, 5) = Nothing
                  AppState.TextGrid3(i, 6) = Nothing
                  AppState.TextList33(i) = Nothing
                  ' Removal by index uses the selection that led to this slot. The list is rebuilt
                  ' in slot order a few lines later anyway.
                  LBands.Items.Remove(LBands.Items(LBands.SelectedIndex))
                  txtBandName.Text = String.Empty
                  cboContinent.SelectedIndex = 0
                  m2UpdateCombolabels(StringTable.GetText(1090255248))
                  cboCountry.SelectedIndex = 0
                  IEnergy.Text = StringTable.GetText(1090255637)
                  IMotivation.Text = StringTable.GetText(1090255637)
                  IAbility.Text = StringTable.GetText(1090255637)
                  IVisual.Text = StringTable.GetText(1090255637)
                  ICharisma.Text = StringTable.GetText(1090255637)
                  IAttitude.Text = StringTable.GetText(1090255637)
                  Ilive.Text = StringTable.GetText(1090255637)
                  IRecording.Text = StringTable.GetText(1090255637)
                  IDancing.Text = StringTable.GetText(1090255637)
                  cboGenre.SelectedIndex = 0
                  IUSA.Text = StringTable.GetText(1090255637)
                  IEurope.Text = StringTable.GetText(1090255637)
                  IUK.Text = StringTable.GetText(1090255637)
                  IAsia.Text = StringTable.GetText(1090255637)
                  IAlbums.Text = StringTable.GetText(1090255492)
                  IAlbumsRemaining.Text = StringTable.GetText(1090255492)
                  IAdvance.Text = StringTable.GetText(1090248717)
                  Isignon.Text = StringTable.GetText(1090248717)
                  IRoyalty.Text = StringTable.GetText(1090255688)
                  ITourRoyalty.Text = StringTable.GetText(1090255681)
                  m2UpdateComboArtists()
                  cboLabel.SelectedItem = String.Empty
                  lMembertype.Items.Clear()
                  m2UpdateComboboxes()
                  m2UpdateCombobands(String.Empty)
                  ' Selecting type 0 makes cboBandType_SelectionChanged rebuild lMembertype with
                  ' two entries and set mMemberSlots to 2.
                  cboBandType.SelectedIndex = 0
                  Exit For
               End If
            Next

         End If

      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally
         i = 0
         ii = 0
         iii = 0

      End Try
   End Sub
   ''' <summary>
   ''' Writes a string-table text and True into two CryptoHelper members and does nothing more. What
   ''' follows depends on the code that reads them.
   ''' </summary>
   Private Sub m2GoBack(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bGoBack.Click
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      CryptoHelper.ConfigText = StringTable.GetText(1090250095)
      CryptoHelper.IsConfigured = True
   End Sub
   ''' <summary>
   ''' Fills cboGenre with seven fixed entries. Only m2Create2 calls it, so the list is built once
   ''' per load. A saved genre is matched against these texts when its band is loaded.
   ''' </summary>
   Private Sub m2UpdateComboGenre()
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      cboGenre.Items.Clear()
      cboGenre.Items.Add(StringTable.GetText(1090254956))
      cboGenre.Items.Add(StringTable.GetText(1090254947))
      cboGenre.Items.Add(StringTable.GetText(1090255775))
      cboGenre.Items.Add(StringTable.GetText(1090255752))
      cboGenre.Items.Add(StringTable.GetText(1090255071))
      cboGenre.Items.Add(StringTable.GetText(1090254909))
      cboGenre.Items.Add(StringTable.GetText(1090255779))
   End Sub
   ''' <summary>
   ''' Save. If a stored band already has the name in txtBandName, that record is updated through
   ''' mNewBand and nothing else runs. Records are matched by name, not by mCurrentBand, so editing
   ''' the name of a loaded band goes down the create path. An empty name is refused and nothing is
   ''' saved.
   ''' </summary>
   Private Sub m2AddCreateBands(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bSave.Click

      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Dim i As Int32 = 0
      Dim ii As Int32 = 0
      Dim iii As Int32 = 0

      Dim mok As Boolean = True
      Dim mTemp As Boolean = False
      Try
         ' An empty name ends the save with no message and no change.
         If txtBandName.Text = String.Empty Then Exit Sub
         ' The name check runs before any validation, so an existing band is validated inside
         ' mNewBand instead. If two slots share a name, only the lower one is ever updated.
         For i = 0 To 500
            If AppState.TextList28(i) = txtBandName.Text Then
               mNewBand(i)
               Exit Sub
            End If
         Next
         ' Convert.ToString turns a missing selection into an empty string. Each unselected combo
         ' therefore shows its own message, and nothing is stored if any check fails.
         If System.Convert.ToString(cboContinent.SelectedItem) = String.Empty Then
            MsgBox(StringTable.GetText(1090252570))
            mok = False
         End If
         If System.Convert.ToString(cboCountry.SelectedItem) = String.Empty Then
            MsgBox(StringTable.GetText(1090252621))
            mok = False
         End If
         If System.Convert.ToString(cboBandType.SelectedItem) = String.Empty Then
            MsgBox(StringTable.GetText(1090252478))
            mok = False
         End If
         If cboGenre.SelectedItem = String.Empty Then
            MsgBox(StringTable.GetText(1090252433))
            mok = False
         End If
         If mok Then

            ' The first unused slot is taken, where unused means TextList28 is empty or Nothing.
            ' If all 501 slots are named, the loop ends with nothing stored and no message.
            For i = 0 To 500
               If AppState.TextList28(i) = String.Empty Then
                  Select Case cboContinent.SelectedIndex
                     Case 0
                        AppState.TextList31(i) = StringTable.GetText(1090255248)
                     Case 1
                        AppState.TextList31(i) = StringTable.GetText(1090255346)
                     Case 2
                        AppState.TextList31(i) = StringTable.GetText(1090255152)
                     Case 3
                        AppState.TextList31(i) = StringTable.GetText(1090255176)
                  End Select

                  AppState.TextList32(i) = cboCountry.SelectedItem.ToString
                  AppState.IntList68(i) = IEnergy.Text
                  AppState.IntList69(i) = IMotivation.Text
                  AppState.IntList59(i) = IAbility.Text
                  AppState.IntList60(i) = IVisual.Text
                  AppState.IntList61(i) = ICharisma.Text
                  AppState.IntList62(i) = IAttitude.Text
                  AppState.IntList63(i) = Ilive.Text
                  AppState.IntList64(i) = IRecording.Text
                  AppState.IntList65(i) = IDancing.Text

                  AppState.TextList29(i) = cboGenre.SelectedItem
                  AppState.FlagList28(i) = True
                  AppState.IntList74(i) = IUSA.Text
                  AppState.IntList75(i) = IUK.Text
                  AppState.IntList77(i) = IEurope.Text
                  AppState.IntList76(i) = IAsia.Text
                  AppState.IntList78(i) = IAlbums.Text
                  AppState.IntList79(i) = IAlbumsRemaining.Text
                  AppState.LongList36(i) = IAdvance.Text
                  AppState.LongList35(i) = IRoyalty.Text
                  AppState.IntList81(i) = ITourRoyalty.Text
                  AppState.LongList37(i) = Isignon.Text

                  If cboLabel.SelectedIndex <> -1 Then
                     AppState.TextList30(i) = cboLabel.SelectedItem
                     AppState.FlagList22(i) = True
                  ElseIf cboLabel.SelectedIndex = -1 Then
                     AppState.TextList30(i) = String.Empty
                     AppState.FlagList22(i) = False
                  End If

                  AppState.IntList99(i) = iCurrentRating.Text
                  AppState.IntList100(i) = iPotentialRating.Text
                  ' The name, which takes the slot, is written only after the conversions above, so
                  ' text that does not convert leaves the slot unused.
                  AppState.TextList28(i) = txtBandName.Text

                  ' A null IsChecked matches neither branch and keeps whatever the slot held. On a
                  ' slot cleared by a delete, that value is False.
                  If chkSuperstar.IsChecked = True Then
                     AppState.FlagList31(i) = True
                  ElseIf chkSuperstar.IsChecked = False Then
                     AppState.FlagList31(i) = False
                  End If
                  If chk1HitWonder.IsChecked = True Then
                     AppState.FlagList32(i) = True
                  ElseIf chk1HitWonder.IsChecked = False Then
                     AppState.FlagList32(i) = False
                  End If

                  AppState.IntList58(i) = mMemberSlots
                  ' Only slots 0 to mMemberSlots - 1 are used to link people, each found by its
                  ' key. An empty entry matches no one, because every person searched has a
                  ' non-empty TextList8, so each key built here is non-empty.
                  For iii = 0 To mMemberSlots - 1
                     For ii = 0 To 3000
                        If AppState.TextList8(ii) <> String.Empty Then
                           If AppState.TextList8(ii) & StringTable.GetText(1090255256) & AppState.TextList9(ii) = mNewMembers(iii) Then
                              AppState.TextList15(ii) = txtBandName.Text
                              AppState.FlagList3(ii) = True
                              AppState.IntList31(ii) = IAlbums.Text
                              AppState.IntList32(ii) = IAlbumsRemaining.Text
                              AppState.LongList7(ii) = IAlbumsRemaining.Text
                              AppState.LongList5(ii) = IRoyalty.Text
                              AppState.LongList9(ii) = Isignon.Text
                              AppState.LongList8(ii) = 0
                              AppState.LongList6(ii) = 0
                              If cboLabel.SelectedIndex <> -1 Then
                                 AppState.TextList17(ii) = cboLabel.SelectedItem

                                 AppState.FlagList4(ii) = True
                              ElseIf cboLabel.SelectedIndex <> -1 Then
                                 Exit For
                              Else
                                 AppState.TextList17(ii) = String.Empty
                                 AppState.FlagList4(ii) = False
                              End If
                              Exit For
                           End If
                        End If
                     Next

                  Next
                  ' TextGrid3 receives entries 0 to 5 of mNewMembers whatever the slot count.
                  ' Entry 6 is not written on this path.
                  AppState.TextGrid3(i, 0) = mNewMembers(0)
                  AppState.TextGrid3(i, 1) = mNewMembers(1)
                  AppState.TextGrid3(i, 2) = mNewMembers(2)
                  AppState.TextGrid3(i, 3) = mNewMembers(3)
                  AppState.TextGrid3(i, 4) = mNewMembers(4)
                  AppState.TextGrid3(i, 5) = mNewMembers(5)
                  AppState.TextList33(i) = cboBandType.SelectedItem.ToString
                  ' The selected list entry, normally clickNew's placeholder, is renamed to the
                  ' saved name. With no selection the index is -1, and the catch reports the error
                  ' after the record has already been stored.
                  LBands.Items(LBands.SelectedIndex) = txtBandName.Text
                  ' The saved name is then selected by text. When this changes the selection,
                  ' m2LBandSelectionChanged loads the new slot and sets mCurrentBand to it.
                  For iii = 0 To LBands.Items.Count - 1
                     If LBands.Items(iii) = txtBandName.Text Then
                        LBands.SelectedIndex = iii
                        Exit For
                     End If
                  Next
                  Exit For
               End If
            Next

         End If


      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally
         i = 0
         ii = 0
         iii = 0
         mok = False
         mTemp = False
      End Try
   End Sub
   ''' <summary>
   ''' Loads the slot whose name equals the selected entry into the form and both member arrays. An
   ''' empty selection matches the first unused slot, because VB treats an empty string and Nothing
   ''' as equal. A name found in no slot, such as clickNew's placeholder, leaves the form as it is.
   ''' </summary>
   Private Sub m2LBandSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles LBands.SelectionChanged
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Dim i As Int32 = 0
      Dim ii As Int32 = 0
      Try
         For i = 0 To 500
            If AppState.TextList28(i) = CStr(LBands.SelectedItem) Then
               ' Rebuilding cboBandType first clears its selection. Selecting the stored type at
               ' the end is then always a real change, so cboBandType_SelectionChanged runs even
               ' when the previous band had the same type.
               m2UpdateComboboxes()
               lMembertype.Items.Clear()
               ' The member arrays are emptied first. A band whose stored type matches no
               ' cboBandType entry therefore ends up with no members and no lMembertype entries.
               mNewMembers(0) = String.Empty
               mNewMembers(1) = String.Empty
               mNewMembers(2) = String.Empty
               mNewMembers(3) = String.Empty
               mNewMembers(4) = String.Empty
               mNewMembers(5) = String.Empty
               mOldMembers(0) = String.Empty
               mOldMembers(1) = String.Empty
               mOldMembers(2) = String.Empty
               mOldMembers(3) = String.Empty
               mOldMembers(4) = String.Empty
               mOldMembers(5) = String.Empty
               ' mCurrentBand is set before cboBandType changes, so cboBandType_SelectionChanged
               ' compares against this band and not the previous one.
               mCurrentBand = i
               txtBandName.Text = AppState.TextList28(i)
               ' The stored numbers become text through implicit conversion under the culture set
               ' above. Save converts the text back the same way.
               IEnergy.Text = AppState.IntList68(i)
               IMotivation.Text = AppState.IntList69(i)
               IAbility.Text = AppState.IntList59(i)
               IVisual.Text = AppState.IntList60(i)
               ICharisma.Text = AppState.IntList61(i)
               IAttitude.Text = AppState.IntList62(i)
               Ilive.Text = AppState.IntList63(i)
               IRecording.Text = AppState.IntList64(i)
               IDancing.Text = AppState.IntList65(i)
               IUSA.Text = AppState.IntList74(i)
               IUK.Text = AppState.IntList75(i)
               IEurope.Text = AppState.IntList77(i)
               IAsia.Text = AppState.IntList76(i)
               IAlbums.Text = AppState.IntList78(i)
               IAlbumsRemaining.Text = AppState.IntList79(i)
               IAdvance.Text = AppState.LongList36(i)
               Isignon.Text = AppState.LongList37(i)
               IRoyalty.Text = AppState.LongList35(i)
               ITourRoyalty.Text = AppState.IntList81(i)
               iCurrentRating.Text = AppState.IntList99(i)
               iPotentialRating.Text = AppState.IntList100(i)

               If iCurrentRating.Text = String.Empty Then iCurrentRating.Text = StringTable.GetText(1090255637)
               If iPotentialRating.Text = String.Empty Then iPotentialRating.Text = StringTable.GetText(1090255637)

               chkSuperstar.IsChecked = AppState.FlagList31(i)
               chk1HitWonder.IsChecked = AppState.FlagList32(i)
               m2UpdateComboArtists()

               ' The label is matched by text. A stored label that is missing from cboLabel leaves
               ' it unselected, and saving then stores an empty label.
               For ii = 0 To cboLabel.Items.Count - 1
                  If cboLabel.Items(ii).ToString = AppState.TextList30(i) Then
                     cboLabel.SelectedItem = cboLabel.Items(ii).ToString
                     Exit For
                  End If
               Next
               ' Setting cboContinent raises mContinentChanged when the index changes, and the
               ' explicit call covers the case where it was already at that index. The country
               ' search below needs this list loaded first. A key that matches no case leaves the
               ' previous country list in place.
               Select Case AppState.TextList31(i)

                  Case StringTable.GetText(1090255248)
                     cboContinent.SelectedIndex = 0
                     m2UpdateCombolabels(StringTable.GetText(1090255248))
                  Case StringTable.GetText(1090255346)
                     cboContinent.SelectedIndex = 1
                     m2UpdateCombolabels(StringTable.GetText(1090255346))
                  Case StringTable.GetText(1090255152)
                     cboContinent.SelectedIndex = 2
                     m2UpdateCombolabels(StringTable.GetText(1090255152))
                  Case StringTable.GetText(1090255176)
                     cboContinent.SelectedIndex = 3
                     m2UpdateCombolabels(StringTable.GetText(1090255176))

               End Select
               ' The country is selected by its text among the items just loaded. A stored country
               ' that is not in the list leaves the combo with the default text set by
               ' m2UpdateCombolabels.
               For ii = 0 To cboCountry.Items.Count - 1
                  If cboCountry.Items(ii).ToString = AppState.TextList32(i) Then
                     cboCountry.SelectedIndex = ii
                     Exit For
                  End If
               Next
               ' cboGenre is not rebuilt here, so a stored genre that matches no entry keeps the
               ' previous band's selection.
               For ii = 0 To cboGenre.Items.Count - 1
                  If cboGenre.Items(ii) = AppState.TextList29(i) Then
                     cboGenre.SelectedIndex = ii
                     Exit For
                  End If
               Next
               ' The member arrays are filled before SelectedIndex is set, because that assignment
               ' runs cboBandType_SelectionChanged at once, and it builds lMembertype and sets
               ' mMemberSlots. Its own reload check sees matching types and leaves mOldMembers
               ' alone. Exit Sub ends the load. If no entry matches, the loop ends and the arrays
               ' stay empty.
               For ii = 0 To cboBandType.Items.Count - 1
                  If cboBandType.Items(ii) = AppState.TextList33(i) Then
                     mOldMembers(0) = AppState.TextGrid3(i, 0)
                     mOldMembers(1) = AppState.TextGrid3(i, 1)
                     mOldMembers(2) = AppState.TextGrid3(i, 2)
                     mOldMembers(3) = AppState.TextGrid3(i, 3)
                     mOldMembers(4) = AppState.TextGrid3(i, 4)
                     mOldMembers(5) = AppState.TextGrid3(i, 5)
                     mOldMembers(6) = AppState.TextGrid3(i, 6)
                     mNewMembers(0) = AppState.TextGrid3(i, 0)
                     mNewMembers(1) = AppState.TextGrid3(i, 1)
                     mNewMembers(2) = AppState.TextGrid3(i, 2)
                     mNewMembers(3) = AppState.TextGrid3(i, 3)
                     mNewMembers(4) = AppState.TextGrid3(i, 4)
                     mNewMembers(5) = AppState.TextGrid3(i, 5)
                     mNewMembers(6) = AppState.TextGrid3(i, 6)
                     cboBandType.SelectedIndex = ii
                     Exit Sub
                  End If
               Next
               Exit Sub
            End If
         Next
      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally
         i = 0
         ii = 0
      End Try
   End Sub
   ''' <summary>
   ''' Puts a member key into mNewMembers at the selected lMembertype index and touches nothing in
   ''' AppState; bSave does that. A candidate from cboAvailableMembers wins over txtRandomArtist,
   ''' and the empty leading entry and the string-table text excluded here do not count as
   ''' candidates. With no lMembertype selection the index is -1, and the catch reports the error.
   ''' </summary>
   Private Sub mSaveMember(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bSaveMember.Click
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Try
         If CStr(cboAvailableMembers.SelectedItem) <> String.Empty And CStr(cboAvailableMembers.SelectedItem) <> StringTable.GetText(1090255036) Then
            mNewMembers(lMembertype.SelectedIndex) = CStr(cboAvailableMembers.SelectedItem)
         ElseIf txtRandomArtist.Text <> String.Empty Then
            ' Typed text is stored as a key without any check. A save links a person only if some
            ' TextList8, separator and TextList9 together equal it, so other text ends up in
            ' TextGrid3 with no linked person.
            mNewMembers(lMembertype.SelectedIndex) = txtRandomArtist.Text
         End If
         If mNewMembers(lMembertype.SelectedIndex) <> String.Empty Then

            lblCurrentMember.Content = mNewMembers(lMembertype.SelectedIndex)
         Else
            If mOldMembers(lMembertype.SelectedIndex) <> String.Empty Then
               lblCurrentMember.Content = mOldMembers(lMembertype.SelectedIndex)
            End If
         End If
      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally

      End Try
   End Sub
   ''' <summary>
   ''' Keeps cboCountry in step with cboContinent. Indexes 0 to 3 give the same four keys that the
   ''' save paths store. Any other index leaves cboCountry as it was.
   ''' </summary>
   Private Sub mContinentChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboContinent.SelectionChanged
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Try
         Select Case cboContinent.SelectedIndex
            Case 0
               m2UpdateCombolabels(StringTable.GetText(1090255248))
            Case 1
               m2UpdateCombolabels(StringTable.GetText(1090255346))
            Case 2
               m2UpdateCombolabels(StringTable.GetText(1090255152))
            Case 3
               m2UpdateCombolabels(StringTable.GetText(1090255176))
         End Select
      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally

      End Try
   End Sub
   ''' <summary>
   ''' Rebuilds cboBandType with eleven entries. Their order defines indexes 0 to 10 in
   ''' cboBandType_SelectionChanged, and their texts are what TextList33 stores and what load
   ''' matches. Clearing the items drops the selection and runs that handler with index -1.
   ''' </summary>
   Private Sub m2UpdateComboboxes()
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      cboBandType.Items.Clear()
      cboBandType.Items.Add(StringTable.GetText(1090252349))
      cboBandType.Items.Add(StringTable.GetText(1090252299))
      cboBandType.Items.Add(StringTable.GetText(1090252307))
      cboBandType.Items.Add(StringTable.GetText(1090252411))
      cboBandType.Items.Add(StringTable.GetText(1090252358))
      cboBandType.Items.Add(StringTable.GetText(1090252373))
      cboBandType.Items.Add(StringTable.GetText(1090251168))
      cboBandType.Items.Add(StringTable.GetText(1090251244))
      cboBandType.Items.Add(StringTable.GetText(1090251204))
      cboBandType.Items.Add(StringTable.GetText(1090251012))
      cboBandType.Items.Add(StringTable.GetText(1090251121))
   End Sub
   ''' <summary>
   ''' Runs on Loaded. It fills LBands in slot order, shows CPersonal, and builds the band-type and
   ''' genre lists. lMembertype_SelectionChanged ignores changes until IsLoaded is True.
   ''' </summary>
   Private Sub m2Create2(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      m2UpdateCombobands(String.Empty)
      CBandMembers.Visibility = Visibility.Hidden
      CReputation.Visibility = Visibility.Hidden
      CPersonal.Visibility = Visibility.Visible
      m2UpdateComboboxes()
      m2UpdateComboGenre()
   End Sub
   ''' <summary>
   ''' After a Yes/No question, releases every person linked to any named band and clears all 501
   ''' band slots, named or not. The form, both member arrays and mCurrentBand keep their values.
   ''' Only lMembertype and LBands are emptied.
   ''' </summary>
   Private Sub mCreationHelp(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bDeleteAll.Click
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Dim i As Int32 = 0

      Dim msgText As [String] = Nothing
      Dim msgAnswer As MsgBoxResult
      Dim msgStyle As MsgBoxStyle = MsgBoxStyle.OkOnly
      Dim ctitle As [String] = Nothing
      msgAnswer = CType(0, MsgBoxResult)
      Try
         msgText = StringTable.GetText(1090250941)
         ' DefaultButton2 makes No the default answer, so pressing Enter cancels the wipe.
         msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2
         ctitle = StringTable.GetText(1090249862)
         msgAnswer = MsgBox(msgText, msgStyle, ctitle)
         If msgAnswer = vbYes Then
            'Removing Band from entire package
            For i = 0 To 500
               ' Releasing runs only for named slots, because people are found by matching
               ' TextList15 against the band name.
               If AppState.TextList28(i) <> String.Empty Then
                  'Removes Person from Created Band

                  For ii As Int32 = 0 To 3000
                     If AppState.TextList8(ii) <> String.Empty AndAlso AppState.TextList15(ii) = AppState.TextList28(i) Then
                        AppState.TextList15(ii) = String.Empty
                        AppState.FlagList3(ii) = False
                        AppState.IntList31(ii) = 0
                        AppState.IntList32(ii) = 0
                        AppState.LongList7(ii) = 0
                        AppState.LongList5(ii) = 0
                        AppState.TextList17(ii) = String.Empty
                        AppState.FlagList4(ii) = False
                        AppState.LongList8(ii) = CryptoHelper.bRandom(1, ii, StringTable.GetText(1090252484), 0, 0, 0, 0)
                        AppState.LongList6(ii) = CryptoHelper.bRandom(1, ii, StringTable.GetText(1090252502), 0, 0, 0, 0)
                        AppState.LongList9(ii) = CryptoHelper.bRandom(1, ii, StringTable.GetText(1090252328), 0, 0, 0, 0)
                     End If
                  Next

               End If
               'Removing Band from Packgage.
               AppState.IntList57(i) = 0
               ' The clearing below runs for every slot in 0 to 500, so unused slots are reset as
               ' well.
               AppState.TextList28(i) = Nothing
               AppState.TextList29(i) = Nothing
               AppState.IntList58(i) = 0
               AppState.FlagList22(i) = False
               AppState.TextList30(i) = Nothing
               AppState.TextList31(i) = Nothing
               AppState.TextList31(i) = Nothing
               AppState.TextList32(i) = Nothing
               AppState.TextGrid3(i, 0) = Nothing
               AppState.TextGrid3(i, 1) = Nothing
               AppState.TextGrid3(i, 2) = Nothing
               AppState.TextGrid3(i, 3) = Nothing
               AppState.IntList59(i) = 0
               AppState.IntList60(i) = 0
               AppState.IntList61(i) = 0
               AppState.IntList62(i) = 0
               AppState.IntList63(i) = 0
               AppState.IntList64(i) = 0
               AppState.IntList65(i) = 0
               AppState.FlagList23(i) = False
               AppState.TextGrid4(i, 0) = Nothing
               AppState.TextGrid4(i, 1) = Nothing
               AppState.TextGrid4(i, 2) = Nothing
               AppState.TextGrid4(i, 3) = Nothing
               AppState.TextGrid4(i, 4) = Nothing
               AppState.TextGrid4(i, 5) = Nothing
               AppState.IntList66(i) = 0
               AppState.IntList67(i) = 0
               AppState.IntList68(i) = 0
               AppState.IntList69(i) = 0
               AppState.FlagList24(i) = False
               AppState.IntList70(i) = 0
               AppState.IntList71(i) = 0
               AppState.IntList72(i) = 0
               AppState.IntList73(i) = 0
               AppState.IntList74(i) = 0
               AppState.IntList75(i) = 0
               AppState.IntList76(i) = 0
               AppState.IntList77(i) = 0
               AppState.IntGrid5(i, 0) = 0
               AppState.IntGrid5(i, 1) = 0
               AppState.IntGrid5(i, 2) = 0
               AppState.IntGrid5(i, 3) = 0
               AppState.IntGrid5(i, 4) = 0
               AppState.IntGrid5(i, 5) = 0
               AppState.IntGrid5(i, 6) = 0
               AppState.IntGrid5(i, 7) = 0
               AppState.IntGrid5(i, 8) = 0
               AppState.IntGrid5(i, 9) = 0
               AppState.IntGrid5(i, 10) = 0
               AppState.IntGrid5(i, 11) = 0
               AppState.IntGrid6(i, 0) = 0
               AppState.IntGrid6(i, 1) = 0
               AppState.IntGrid6(i, 2) = 0
               AppState.IntGrid6(i, 3) = 0
               AppState.IntGrid6(i, 4) = 0
               AppState.IntGrid6(i, 5) = 0
               AppState.IntGrid6(i, 6) = 0
               AppState.IntGrid6(i, 7) = 0
               AppState.IntGrid6(i, 8) = 0
               AppState.IntGrid6(i, 9) = 0
               AppState.IntGrid6(i, 10) = 0
               AppState.IntGrid6(i, 11) = 0
               AppState.IntGrid7(i, 0) = 0
               AppState.IntGrid7(i, 1) = 0
               AppState.IntGrid7(i, 2) = 0
               AppState.IntGrid7(i, 3) = 0
               AppState.IntGrid7(i, 4) = 0
               AppState.IntGrid7(i, 5) = 0
               AppState.IntGrid7(i, 6) = 0
               AppState.IntGrid7(i, 7) = 0
               AppState.IntGrid7(i, 8) = 0
               AppState.IntGrid7(i, 9) = 0
               AppState.IntGrid7(i, 10) = 0
               AppState.IntGrid7(i, 11) = 0
               AppState.IntGrid8(i, 0) = 0
               AppState.IntGrid8(i, 1) = 0
               AppState.IntGrid8(i, 2) = 0
               AppState.IntGrid8(i, 3) = 0
               AppState.IntGrid8(i, 4) = 0
               AppState.IntGrid8(i, 5) = 0
               AppState.IntGrid8(i, 6) = 0
               AppState.IntGrid8(i, 7) = 0
               AppState.IntGrid8(i, 8) = 0
               AppState.IntGrid8(i, 9) = 0
               AppState.IntGrid8(i, 10) = 0
               AppState.IntGrid8(i, 11) = 0
               AppState.IntList78(i) = 0
               AppState.IntList79(i) = 0
               AppState.LongList35(i) = 0
               AppState.LongList36(i) = 0
               AppState.IntList80(i) = 0
               AppState.LongList37(i) = 0
               AppState.FlagList25(i) = False
               AppState.TextList34(i) = Nothing
               AppState.TextList35(i) = Nothing
               AppState.LongList39(i) = 0
               AppState.LongList40(i) = 0
               AppState.LongList38(i) = 0
               AppState.LongList41(i) = 0
               AppState.LongList42(i) = 0
               AppState.LongList43(i) = 0
               AppState.LongList44(i) = 0
               AppState.LongList45(i) = 0
               AppState.LongList46(i) = 0
               AppState.LongList47(i) = 0
               AppState.LongList48(i) = 0
               AppState.LongList49(i) = 0
               AppState.LongList50(i) = 0
               AppState.LongList51(i) = 0
               AppState.LongList52(i) = 0
               AppState.LongList53(i) = 0
               AppState.LongList54(i) = 0
               AppState.LongList55(i) = 0
               AppState.LongList56(i) = 0
               AppState.IntList84(i) = 0
               AppState.IntList85(i) = 0
               AppState.IntList86(i) = 0
               AppState.IntList87(i) = 0
               AppState.IntList88(i) = 0
               AppState.IntList89(i) = 0
               AppState.IntList90(i) = 0
               AppState.IntList91(i) = 0
               AppState.IntList92(i) = 0
               AppState.StampList11(i) = New DateTime
               AppState.StampList12(i) = New DateTime
               AppState.FlagList28(i) = False
               AppState.TextList36(i) = Nothing
               AppState.IntList93(i) = 0
               AppState.IntList94(i) = 0
               AppState.IntList95(i) = 0
               AppState.IntList96(i) = 0
               AppState.TextList38(i) = Nothing
               AppState.IntList97(i) = 0
               AppState.TextList39(i) = Nothing
               AppState.StampList10(i) = New DateTime
               AppState.IntList81(i) = 0
               AppState.FlagList29(i) = False
               AppState.FlagList30(i) = False
               AppState.IntList98(i) = 0
               AppState.TextList41(i) = Nothing
               AppState.TextList40(i) = Nothing
               AppState.IntList99(i) = 0
               AppState.IntList100(i) = 0
               AppState.FlagList31(i) = False
               AppState.FlagList32(i) = False
               AppState.TextGrid3(i, 4) = Nothing
               AppState.TextGrid3(i, 5) = Nothing
               AppState.TextGrid3(i, 6) = Nothing
               AppState.TextList33(i) = Nothing
            Next
            ' The completion message comes after the loop. A throw partway through leaves the
            ' earlier slots cleared and both lists as they were.
            MsgBox(StringTable.GetText(1090250989))
            lMembertype.Items.Clear()
            LBands.Items.Clear()

         End If


      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally
         i = 0
         msgAnswer = CType(0, MsgBoxResult)
         msgStyle = MsgBoxStyle.OkOnly
         msgText = Nothing
         ctitle = Nothing
      End Try
   End Sub
   ''' <summary>
   ''' After confirmation, creates a person from the text in txtRandomArtist in the first free
   ''' person slot, with random values and no band. TextList16 is set to the selected lMembertype
   ''' text, so lMembertype_SelectionChanged offers the person for that entry. It does not add the
   ''' person to the band; mSaveMember and bSave do that through txtRandomArtist.
   ''' </summary>
   Private Sub mCreateRandomArtist(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bBandRandom.Click
      Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)
      Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetText(1090254260), True)

      Dim i As Int32 = 0
      Dim ii As Int32 = 0
      Dim msgText As [String] = Nothing
      Dim mok As Boolean = True
      Dim mDay As Int32 = 0
      Dim mMonth As Int32 = 0
      Dim mRandom As Int32 = 0
      Dim mYear As Int32 = 0
      Dim msgAnswer As MsgBoxResult
      Dim msgStyle As MsgBoxStyle = MsgBoxStyle.OkOnly
      Dim mDate As DateTime = Nothing
      Dim ctitle As [String] = Nothing
      msgAnswer = CType(0, MsgBoxResult)
      Try
         Dim mParts() As String
         msgText = StringTable.GetText(1090250965)
         msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2
         ctitle = StringTable.GetText(1090249862)
         msgAnswer = MsgBox(msgText, msgStyle, ctitle)
         If msgAnswer = vbYes Then
            ' Duplicate test: the typed text is compared with every person's key. One match sets
            ' mok to False, and the else branch below then shows a message and creates nothing.
            If txtRandomArtist.Text <> String.Empty Then
               For i = 0 To 3000
                  If AppState.TextList8(i) <> String.Empty AndAlso AppState.TextList8(i) & StringTable.GetText(1090255256) & AppState.TextList9(i) = txtRandomArtist.Text Then
                     mok = False
                     Exit For
                  End If
               Next
            End If
            If txtRandomArtist.Text <> String.Empty Then
               If mok Then
                  For i = 0 To 3000
                     ' A free person slot is one whose TextList8 is empty. The first one found is
                     ' used.
                     If AppState.TextList8(i) = String.Empty Then
                        ' The split is on a space, while the duplicate test joins with the
                        ' string-table separator, so the two agree only when that separator is a
                        ' single space. Only the first two words are kept: "First Middle Last"
                        ' stores "First" and "Middle". With one word, TextList9 is stored empty.
                        mParts = txtRandomArtist.Text.Split(" "c)
                        ' IntList9 holds the slot's own index.
                        AppState.IntList9(i) = i
                        AppState.TextList8(i) = mParts(0)
                        If mParts.Length > 1 Then
                           AppState.TextList9(i) = mParts(1)
                        Else
                           AppState.TextList9(i) = String.Empty
                        End If
                        lblCurrentMember.Content = AppState.TextList8(i) & StringTable.GetText(1090255256) & AppState.TextList9(i)
                        ' With a day of at most 28, any month from 1 to 12 gives a real date.
                        ' PadLeft and CInt turn 7 into "07" and then back into 7, so the value is
                        ' unchanged.
                        mDay = CInt(CryptoHelper.bRandom(1, 28).ToString.PadLeft(2, "0"c))
                        mMonth = CInt(CryptoHelper.bRandom(1, 12).ToString.PadLeft(2, "0"c))
                        ' The year bounds are the number read from Now through a string-table
                        ' format, minus 35 and minus 20.
                        mYear = CInt(CryptoHelper.bRandom(CInt(Now.ToString(StringTable.GetText(1090251680))) - 35, CInt(Now.ToString(StringTable.GetText(1090251680))) - 20))
                        ' CDate parses the day, month and year joined by a string-table separator
                        ' under the culture set at the top. That culture's date order decides
                        ' which part is read as the day.
                        AppState.StampList2(i) = CDate(mDay & StringTable.GetText(1090251703) & mMonth & StringTable.GetText(1090251703) & mYear)
                        AppState.TextList10(i) = StringTable.GetText(1090255248)
                        AppState.TextList11(i) = StringTable.GetText(1090255356)
                        ' Two-way choice: only a result of 1 or 2 sets TextList12.
                        mRandom = CInt(CryptoHelper.bRandom(1, 2))
                        If mRandom = 1 Then
                           AppState.TextList12(i) = StringTable.GetText(1090255762)
                        ElseIf mRandom = 2 Then
                           AppState.TextList12(i) = StringTable.GetText(1090255849)
                        End If
                        AppState.TextList13(i) = StringTable.GetText(1090255356)
                        AppState.TextList14(i) = StringTable.GetText(1090255071)
                        ' FlagList3 False, together with TextList15 and TextList17 empty, are the
                        ' candidate conditions that lMembertype_SelectionChanged checks.
                        AppState.FlagList3(i) = False
                        AppState.TextList15(i) = String.Empty
                        ' With no lMembertype selection, CStr gives an empty string.
                        ' lMembertype_SelectionChanged only searches for a non-empty text, so such
                        ' a person is never offered.
                        AppState.TextList16(i) = CStr(lMembertype.SelectedItem)
                        AppState.FlagList4(i) = False
                        AppState.TextList17(i) = String.Empty
                        AppState.FlagList5(i) = False
                        AppState.IntList10(i) = CInt(CryptoHelper.bRandom(1, 100))
                        AppState.IntList11(i) = CInt(CryptoHelper.bRandom(1, 100))
                        AppState.IntList12(i) = CInt(CryptoHelper.bRandom(1, 100))
                        AppState.IntList13(i) = CInt(CryptoHelper.bRandom(1, 100))
                        AppState.IntList14(i) = CInt(CryptoHelper.bRandom(1, 100))
                        AppState.IntList15(i) = CInt(CryptoHelper.bRandom(1, 100))
                        AppState.IntList16(i) = CInt(CryptoHelper.bRandom(1, 100))
                        mRandom = CInt(CryptoHelper.bRandom(1, 2))
                        If mRandom = 1 Then
                           AppState.FlagList6(i) = True
                           AppState.IntList17(i) = CInt(CryptoHelper.bRandom(1, 100))
                        ElseIf mRandom = 2 Then
                           AppState.FlagList6(i) = False
                           AppState.IntList17(i) = 0
                        End If
                        AppState.FlagList7(i) = False
                        For ii = 0 To 5
                           AppState.TextGrid1(i, ii) = Nothing
                        Next
                        AppState.IntList18(i) = 0
                        AppState.IntList19(i) = 100
                        AppState.IntList20(i) = 100
                        AppState.IntList21(i) = 100
                        AppState.IntList22(i) = 100
                        AppState.FlagList8(i) = False
                        AppState.IntList23(i) = CInt(CryptoHelper.bRandom(1, 100))
                        AppState.IntList24(i) = CInt(CryptoHelper.bRandom(1, 100))
                        AppState.IntList25(i) = CInt(CryptoHelper.bRandom(1, 100))
                        AppState.IntList26(i) = CInt(CryptoHelper.bRandom(1, 100))
                        For ii = 0 To 11
                           AppState.IntGrid1(i, ii) = 0
                           AppState.IntGrid2(i, ii) = 0
                           AppState.IntGrid3(i, ii) = 0
                           AppState.IntGrid4(i, ii) = 0
                        Next
                        AppState.StampList3(i) = DateTime.MinValue
                        AppState.FlagList9(i) = False
                        AppState.StampList4(i) = DateTime.MinValue
                        AppState.IntList27(i) = 0
                        AppState.IntList28(i) = 0
                        AppState.IntList29(i) = 0
                        AppState.IntList30(i) = 0
                        AppState.IntList31(i) = 0
                        AppState.IntList32(i) = 0
                        ' These three get the same bRandom reset that a released person gets,
                        ' keyed by this slot's index.
                        AppState.LongList8(i) = CryptoHelper.bRandom(1, i, StringTable.GetText(1090252484), 0, 0, 0, 0)
                        AppState.LongList6(i) = CryptoHelper.bRandom(1, i, StringTable.GetText(1090252502), 0, 0, 0, 0)
                        AppState.LongList9(i) = CryptoHelper.bRandom(1, i, StringTable.GetText(1090252328), 0, 0, 0, 0)
                        AppState.LongList5(i) = 0
                        AppState.LongList7(i) = 0
                        AppState.IntList33(i) = 90
                        AppState.StampList5(i) = DateTime.MinValue
                        AppState.FlagList10(i) = False
                        AppState.TextList18(i) = String.Empty
                        AppState.TextList19(i) = String.Empty
                        AppState.LongList10(i) = 0
                        AppState.LongList11(i) = 0
                        AppState.FlagList11(i) = False
                        AppState.IntList34(i) = 0
                        AppState.FlagList12(i) = False
                        AppState.IntList35(i) = 0
                        AppState.IntList36(i) = 0
                        AppState.IntList37(i) = 0
                        AppState.IntList38(i) = 0
                        AppState.IntList39(i) = 0
                        AppState.IntList40(i) = 0
                        AppState.IntList41(i) = 0
                        AppState.IntList42(i) = 0
                        AppState.IntList43(i) = 0
                        AppState.IntList44(i) = 0
                        AppState.StampList6(i) = DateTime.MinValue
                        AppState.StampList7(i) = DateTime.MinValue
                        AppState.LongList12(i) = 0
                        AppState.LongList13(i) = 0
                        AppState.LongList14(i) = 0
                        AppState.LongList15(i) = 0
                        AppState.LongList16(i) = 0
                        AppState.LongList17(i) = 0
                        AppState.LongList18(i) = 0
                        AppState.LongList19(i) = 0
                        AppState.LongList20(i) = 0
                        AppState.LongList21(i) = 0
                        AppState.LongList22(i) = 0
                        AppState.LongList23(i) = 0
                        AppState.LongList24(i) = 0
                        AppState.LongList25(i) = 0
                        AppState.LongList26(i) = 0
                        AppState.LongList27(i) = 0
                        AppState.LongList28(i) = 0
                        AppState.LongList29(i) = 0
                        AppState.LongList30(i) = 0
                        AppState.LongList31(i) = 0
                        AppState.LongList32(i) = 0
                        AppState.IntList45(i) = 0
                        AppState.IntList46(i) = 0
                        AppState.IntList47(i) = 0
                        AppState.IntList48(i) = 0
                        AppState.IntList49(i) = 0
                        AppState.TextList20(i) = String.Empty
                        AppState.TextList21(i) = String.Empty
                        AppState.IntList50(i) = 0
                        AppState.TextList22(i) = String.Empty
                        AppState.FlagList13(i) = False
                        AppState.FlagList14(i) = False
                        AppState.TextList23(i) = String.Empty
                        AppState.IntList51(i) = 0
                        AppState.IntList52(i) = 0
                        AppState.TextList24(i) = String.Empty
                        ' Clears TextGrid2 entries 0 to 500 for this slot.
                        For ii = 0 To 500
                           AppState.TextGrid2(i, ii) = Nothing
                        Next
                        AppState.IntList53(i) = CInt(CryptoHelper.bRandom(1, 100))
                        ' IntList54 is IntList53 plus a second random amount, capped at 200. For
                        ' example, 90 plus 15 gives 105, which is kept as is.
                        AppState.IntList54(i) = AppState.IntList53(i) + CInt(CryptoHelper.bRandom(1, 20))
                        If AppState.IntList54(i) > 200 Then
                           AppState.IntList54(i) = 200
                        End If
                        AppState.FlagList15(i) = False
                        AppState.FlagList16(i) = False
                        AppState.LongList33(i) = 0
                        AppState.StampList8(i) = DateTime.MinValue
                        AppState.StampList9(i) = DateTime.MinValue
                        AppState.FlagList17(i) = False
                        AppState.FlagList18(i) = False
                        AppState.FlagList19(i) = False
                        AppState.TextList25(i) = String.Empty
                        AppState.IntList55(i) = 0
                        AppState.IntList56(i) = 0
                        AppState.LongList34(i) = 0
                        AppState.FlagList20(i) = False
                        AppState.FlagList21(i) = False
                        AppState.TextList26(i) = String.Empty
                        Exit For
                     End If
                  Next
                  ' This message follows the loop whether or not a free slot was found.
                  MsgBox(StringTable.GetText(1090251663))
               ElseIf Not mok Then
                  MsgBox(StringTable.GetText(1090251665))
               End If
            ElseIf txtRandomArtist.Text = String.Empty Then
               MsgBox(StringTable.GetText(1090251737))
            End If
         End If
      Catch ex As Exception
         CryptoHelper.bMsg(StringTable.GetText(1090255281) & ex.Message & StringTable.GetText(1090255256) & ex.ToString)
      Finally
         i = 0
         ii = 0
         mok = False
         msgText = Nothing
         ctitle = Nothing
         msgStyle = MsgBoxStyle.OkOnly
         msgAnswer = CType(0, MsgBoxResult)
         mDay = 0
         mMonth = 0
         mYear = 0
         mDate = Nothing
         mRandom = 0
      End Try
   End Sub
   ''' <summary>
   ''' Switches LBands between slot order and sorted order. txtAlpha holds one of two string-table
   ''' texts that records the current mode, and any other text does nothing. m2UpdateCombobands sets
   ''' the culture for the sort itself. The sorted view lasts until a save or delete rebuilds the
   ''' list in slot order.
   ''' </summary>
   Private Sub mCreationAlphabeticallyHelp(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bAlphabetically.Click
      If txtAlpha.Text = StringTable.GetText(1090249789) Then
         m2UpdateCombobands(StringTable.GetText(1090255187))
         txtAlpha.Text = StringTable.GetText(1090249728)
      ElseIf txtAlpha.Text = StringTable.GetText(1090249728) Then
         m2UpdateCombobands(String.Empty)
         txtAlpha.Text = StringTable.GetText(1090249789)
      End If
   End Sub
End Class
End Namespace
