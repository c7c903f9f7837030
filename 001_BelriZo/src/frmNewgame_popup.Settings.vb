' Loads saved new-game settings from an XML file in the application folder into the window's
' private fields, shows them in the form's controls, and checks those controls for missing
' entries. LoadSettings reads each element into a field and falls back to a default when the text
' is empty. On a missing file or any read error it sets a smaller fixed group of defaults instead,
' and on every path it ends by calling ApplyToControls. ApplyToControls matches stored strings
' against combo box items and maps numbers and flags to radio buttons and check boxes.
' ValidateInput later reads the controls and returns False when a required entry is empty or
' unselected. All three methods first set the thread culture from the same resource culture name,
' so dates and numbers convert alike in each.
Imports System.Xml
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit
Imports BelriZo.StringResources
Imports MySql.Data.MySqlClient
Imports BelriZo.ErrorLogger
Imports System.Windows.Threading
Imports System.Windows.Media.Animation

Partial Public Class frmNewgame_popup
    Inherits System.Windows.Window

#Region "Laguage Set xml"


    ''' <summary>
    ''' Fills the draft fields from the settings file and then always hands off to ApplyToControls,
    ''' whether the file was read fully, was missing, or failed part way.
    ''' </summary>
    Private Sub LoadSettings()
        ' The culture must be set before the CDate, CInt and CBool conversions below, because they
        ' parse text using the current culture. The True argument makes the culture use any user
        ' overrides of its settings.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringResources.GetString(1203339487), True)

        Dim myXmlDoc As New XmlDocument
        ' With no resolver, Load does not fetch external resources such as DTDs or entities
        ' referenced by the file.
        myXmlDoc.XmlResolver = Nothing
        Dim myelement As XmlNode
        Try
            ' BaseDirectory normally ends with a directory separator, so the resource file name is
            ' appended directly.
            If File.Exists(AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203311324)) = True Then ' If file exists
                myXmlDoc.Load(AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203311324)) ' load settings file

                ' Takes the first element with this tag anywhere in the document. If no such
                ' element exists, the indexer yields Nothing and reading InnerText throws. Control
                ' then jumps to the Catch, which abandons every later read but keeps the fields
                ' already assigned.
                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203307930))(0) ' Get Value
                ' Only a truly empty element triggers the default. Whitespace-only text is not
                ' empty and is stored as it stands.
                If myelement.InnerText <> String.Empty Then
                    _draftFirstName = myelement.InnerText
                Else ' if no value is returned
                    _draftFirstName = StringResources.GetString(1203311339)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203307963))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _draftSurname = myelement.InnerText
                Else ' if no value is returned
                    _draftSurname = StringResources.GetString(1203311358)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203307876))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    ' CDate parses with the culture set at the top of the method. Text it cannot
                    ' read as a date throws and sends control to the Catch.
                    _birthDate = CDate(myelement.InnerText)
                Else ' if no value is returned
                    _birthDate = CDate(StringResources.GetString(1203311244))
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203307781))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _draftNationality = myelement.InnerText
                Else ' if no value is returned
                    _draftNationality = StringResources.GetString(1203348678)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203307805))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    ' The default used here is the same resource string ApplyToControls checks to
                    ' select the first GoalCombo entry.
                    _mode = myelement.InnerText
                Else ' if no value is returned
                    _mode = StringResources.GetString(1203307816)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203307827))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _comment = myelement.InnerText
                Else ' if no value is returned
                    _comment = String.Empty
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308239))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _draftGender = myelement.InnerText
                Else ' if no value is returned
                    _draftGender = StringResources.GetString(1203308255)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308277))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _draftCountry = myelement.InnerText
                Else ' if no value is returned
                    _draftCountry = StringResources.GetString(1203340685)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308162))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _draftContinent = myelement.InnerText
                Else ' if no value is returned
                    _draftContinent = StringResources.GetString(1203348620)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308189))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _draftGenre = myelement.InnerText
                Else ' if no value is returned
                    _draftGenre = StringResources.GetString(1203344868)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308206))(0) ' Getelement
                If myelement.InnerText <> String.Empty Then
                    ' The stored integer picks a radio button in ApplyToControls. The empty-text
                    ' default of 1 selects the same button as 0.
                    _genderChoice = CInt(myelement.InnerText)
                Else ' if no value is returned
                    _genderChoice = 1
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308099))(0) ' Getelement
                If myelement.InnerText <> String.Empty Then
                    _maxHandles = CInt(myelement.InnerText)
                Else ' if no value is returned
                    _maxHandles = 1
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308125))(0) ' Getelement
                If myelement.InnerText <> String.Empty Then
                    ' CBool accepts "True"/"False" text and numeric strings, where zero is False.
                    ' Any other text throws.
                    _hasArtists = CBool(myelement.InnerText)
                Else ' if no value is returned
                    _hasArtists = True
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308150))(0) ' Getelement
                If myelement.InnerText <> String.Empty Then
                    _databasePath = myelement.InnerText
                Else ' if no value is returned
                    _databasePath = StringResources.GetString(1203307354)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308035))(0) ' Getelement
                If myelement.InnerText <> String.Empty Then
                    _saveName = myelement.InnerText
                Else ' if no value is returned
                    ' The default is a full path under the application folder. ApplyToControls
                    ' later rewrites part of this string before showing it.
                    _saveName = AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203311261)
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308060))(0) ' Getelement
                If myelement.InnerText IsNot String.Empty Then
                    _scoutingEnabled = CBool(myelement.InnerText)
                Else ' if no value is returned
                    _scoutingEnabled = True
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308083))(0) ' Getelement
                If myelement.InnerText IsNot String.Empty Then
                    _personalPageShown = CBool(myelement.InnerText)
                Else ' if no value is returned
                    _personalPageShown = True
                End If
                myelement = Nothing


                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308482))(0) ' Getelement
                If myelement.InnerText <> String.Empty Then
                    ' Values 0 to 3 map to radio buttons in ApplyToControls. Any other number
                    ' leaves those buttons unchanged.
                    _databaseSizeIndex = CInt(myelement.InnerText)
                Else ' if no value is returned
                    _databaseSizeIndex = 1
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308497))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _startDate = CDate(myelement.InnerText)
                Else ' if no value is returned
                    _startDate = CDate(StringResources.GetString(1203311173))
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308513))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _balanceEnabled = CBool(myelement.InnerText)
                Else ' if no value is returned
                    _balanceEnabled = False
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308541))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _hasSelectedAvatar = CBool(myelement.InnerText)
                Else ' if no value is returned
                    _hasSelectedAvatar = True
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308428))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _autoSaveChoice = myelement.InnerText
                Else ' if no value is returned
                    _autoSaveChoice = StringResources.GetString(1203311190)
                End If
                myelement = Nothing


                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308464))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _title = myelement.InnerText
                Else ' if no value is returned
                    _title = String.Empty
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308373))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _nickname = myelement.InnerText
                Else ' if no value is returned
                    _nickname = String.Empty
                End If
                myelement = Nothing

                myelement = myXmlDoc.GetElementsByTagName(StringResources.GetString(1203308399))(0) ' Get Value
                If myelement.InnerText <> String.Empty Then
                    _characterNameText = myelement.InnerText
                Else ' if no value is returned
                    _characterNameText = String.Empty
                End If
                myelement = Nothing


                ' Reached only when every element above was found and converted without an
                ' exception.
                ApplyToControls()
            Else ' if file isnt found

                ' Missing-file defaults cover only this group of fields. The name, nationality,
                ' country and other draft fields keep whatever values they held before the call.
                ' The start date defaults to tomorrow.
                _startDate = Now.AddDays(1)

                _balanceEnabled = True
                _hasSelectedAvatar = True
                _autoSaveChoice = StringResources.GetString(1203308452)
                _comment = String.Empty
                _title = StringResources.GetString(1203308359)
                _mode = StringResources.GetString(1203307816)
                ' _isPathSet is assigned only in this branch and in the Catch. ApplyToControls
                ' reads it when choosing the NewsletterCheck state.
                _isPathSet = True
                _nickname = String.Empty
                _characterNameText = String.Empty
                ApplyToControls()

            End If

        Catch cc_ex As Exception
            ' Applies the same defaults as the missing-file branch. Fields assigned from the file
            ' before the failure are kept, so the form can show a mix of file values and defaults.
            _startDate = Now.AddDays(1)

            _balanceEnabled = True
            _hasSelectedAvatar = True
            _autoSaveChoice = StringResources.GetString(1203308452)
            _comment = String.Empty
            _title = StringResources.GetString(1203308359)
            _mode = StringResources.GetString(1203307816)
            _isPathSet = True
            _nickname = String.Empty
            _characterNameText = String.Empty
            ApplyToControls()
            ' The Finally block still runs after this Return.
            Return


        Finally
            ' releases myXmlDoc object and releases the memory
            myXmlDoc = Nothing
            myelement = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copies the draft fields into the controls. Where a stored value has no matching item, it
    ''' uses a fallback selection or leaves the control as it was, depending on the control.
    ''' </summary>
    Private Sub ApplyToControls()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringResources.GetString(1203339487), True)

        Dim i As Integer = 0
        ' The Catch for this Try is empty. Any exception, such as an item that CStr cannot convert
        ' or an index past the end of a list, silently skips every remaining assignment. Controls
        ' set before that point keep their new values.
        Try
            PathTextBox.Text = _draftFirstName
            PlayerNameBox.Text = _draftSurname

            ' A DateTime field that was never assigned holds DateTime.MinValue. In that case the
            ' picker gets a date built from a resource prefix plus today's date minus eighteen
            ' years, formatted with a resource format string and parsed back by CDate.
            If _birthDate = DateTime.MinValue Or _birthDate = DateTime.MinValue Then
                BirthDatePicker.SelectedDate = CDate(StringResources.GetString(1203311202) & Now.AddYears(-18).ToString(StringResources.GetString(1203341465)))
            Else
                BirthDatePicker.SelectedDate = _birthDate

            End If
            ' Same approach for the end date, but with today's date. On the missing-file path
            ' _startDate is already tomorrow, so this fallback is not used there.
            If _startDate = DateTime.MinValue Or _startDate = DateTime.MinValue Then
                EndDatePicker.SelectedDate = CDate(StringResources.GetString(1203311202) & Now.ToString(StringResources.GetString(1203341465)))
            Else
                EndDatePicker.SelectedDate = _startDate

            End If


            ' SelectedDate is nullable. When it is Nothing, the comparison yields Nothing, the If
            ' treats that as False, and the error label is hidden. The label shows only for an
            ' exact MinValue date.
            If BirthDatePicker.SelectedDate = DateTime.MinValue Then
                BirthDateErrorLabel.Visibility = Windows.Visibility.Visible
            Else
                BirthDateErrorLabel.Visibility = Windows.Visibility.Hidden
            End If
            '#################################################
            If EndDatePicker.SelectedDate = DateTime.MinValue Then
                SchoolLabel.Visibility = Windows.Visibility.Visible
            Else
                SchoolLabel.Visibility = Windows.Visibility.Hidden
            End If
            ' Selects the item whose text equals the stored value, or item 0 once the last index
            ' is reached without a match. For example, with items A, B, C and stored value "B",
            ' the loop stops at i = 1. With "D" it reaches i = 2 and selects A. An empty list
            ' leaves the selection unchanged.
            For i = 0 To SchoolCombo.Items.Count - 1
                If CStr(SchoolCombo.Items.Item(i)) = _draftNationality Then


                    SchoolCombo.SelectedItem = SchoolCombo.Items.Item(i)
                    Exit For
                Else
                    If i = SchoolCombo.Items.Count - 1 Then
                        SchoolCombo.SelectedItem = SchoolCombo.Items.Item(0)
                    Else
                        Continue For
                    End If

                End If
            Next

            ' Same match-or-first-item selection as the loop above, keyed on _draftCountry.
            For i = 0 To LanguageComboBox.Items.Count - 1
                If CStr(LanguageComboBox.Items.Item(i)) = _draftCountry Then


                    LanguageComboBox.SelectedItem = LanguageComboBox.Items.Item(i)
                    Exit For
                Else
                    If i = LanguageComboBox.Items.Count - 1 Then
                        LanguageComboBox.SelectedItem = LanguageComboBox.Items.Item(0)
                    Else
                        Continue For
                    End If

                End If
            Next

            ' GenderBox takes the stored text directly, with no matching against a list.
            GenderBox.Text = _draftGender
            ' Same match-or-first-item selection, keyed on _draftContinent.
            For i = 0 To DifficultyComboBox.Items.Count - 1
                If CStr(DifficultyComboBox.Items.Item(i)) = _draftContinent Then


                    DifficultyComboBox.SelectedItem = DifficultyComboBox.Items.Item(i)
                    Exit For
                Else
                    If i = DifficultyComboBox.Items.Count - 1 Then
                        DifficultyComboBox.SelectedItem = DifficultyComboBox.Items.Item(0)
                    Else
                        Continue For
                    End If

                End If
            Next

            ' Same match-or-first-item selection, keyed on _draftGenre.
            For i = 0 To GenreComboBox.Items.Count - 1
                If CStr(GenreComboBox.Items.Item(i)) = _draftGenre Then


                    GenreComboBox.SelectedItem = GenreComboBox.Items.Item(i)
                    Exit For
                Else
                    If i = GenreComboBox.Items.Count - 1 Then
                        GenreComboBox.SelectedItem = GenreComboBox.Items.Item(0)
                    Else
                        Continue For
                    End If

                End If
            Next
            ' Values 0 and 1 both check OptionOneRadio. Values outside 0 to 3 change no radio
            ' button.
            If _genderChoice = 0 Then
                OptionOneRadio.IsChecked = True
            ElseIf _genderChoice = 1 Then
                OptionOneRadio.IsChecked = True
            ElseIf _genderChoice = 2 Then
                OptionThreeRadio.IsChecked = True
            ElseIf _genderChoice = 3 Then
                OptionFourRadio.IsChecked = True
            End If

            ArtistsCheckBox.IsChecked = _hasArtists
            ' Unlike the loops above, the no-match fallback here is item 1, so the list needs at
            ' least two items. With a single non-matching item the index throws and the empty
            ' Catch ends the method.
            For i = 0 To DatabaseComboBox.Items.Count - 1
                If CStr(DatabaseComboBox.Items.Item(i)) = _databasePath Then


                    DatabaseComboBox.SelectedItem = DatabaseComboBox.Items.Item(i)
                    Exit For
                Else
                    If i = DatabaseComboBox.Items.Count - 1 Then
                        DatabaseComboBox.SelectedItem = DatabaseComboBox.Items.Item(1)
                    Else
                        Continue For
                    End If

                End If
            Next

            ' Swaps one resource substring for another before display. If _saveName is Nothing
            ' here, the call throws and everything after it is skipped.
            _saveName = _saveName.Replace(StringResources.GetString(1203311223), StringResources.GetString(1203311224))
            ' An empty save name shows a default path under the application folder. It also checks
            ' NewsletterCheck and clears AgreeCheck, ignoring the stored flags.
            If _saveName = String.Empty Then

                RegionBox.Text = AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203311104)
                NewsletterCheck.IsChecked = True
                AgreeCheck.IsChecked = False

            Else
                RegionBox.Text = _saveName

                ' AgreeCheck mirrors _scoutingEnabled.
                If _scoutingEnabled = True Then
                    AgreeCheck.IsChecked = True
                ElseIf _scoutingEnabled = False Then
                    AgreeCheck.IsChecked = False
                Else
                    AgreeCheck.IsChecked = True
                End If
                ' NewsletterCheck ends up cleared only when _personalPageShown is False and
                ' _isPathSet is also False. For example, False and True leaves it checked.
                If _personalPageShown = True Then
                    NewsletterCheck.IsChecked = True
                ElseIf _isPathSet = False Then
                    NewsletterCheck.IsChecked = False
                Else
                    NewsletterCheck.IsChecked = True
                End If
            End If

            ' Values 0 and 1 both select OptionTwoRadio, 2 selects EuroRadio, and 3 selects
            ' OptionFiveRadio. Other values leave all three as they were.
            If _databaseSizeIndex = 0 Then
                OptionTwoRadio.IsChecked = True
            ElseIf _databaseSizeIndex = 1 Then
                OptionTwoRadio.IsChecked = True
            ElseIf _databaseSizeIndex = 2 Then
                EuroRadio.IsChecked = True
            ElseIf _databaseSizeIndex = 3 Then
                OptionFiveRadio.IsChecked = True
            End If
            ' The two check boxes are always set to opposite states.
            If _balanceEnabled = True Then
                EnableCheck.IsChecked = True
                BalanceOffCheck.IsChecked = False
            ElseIf _balanceEnabled = False Then
                EnableCheck.IsChecked = False
                BalanceOffCheck.IsChecked = True
            End If
            ' When True, the scouting combo takes its first item, which throws if the list is
            ' empty. The auto-save combo takes the matching item. A non-empty value with no match
            ' has no fallback and leaves the auto-save selection as it was.
            If _hasSelectedAvatar = True Then
                ScoutingComboBox.SelectedItem = ScoutingComboBox.Items.Item(0)
                If _autoSaveChoice = String.Empty Then
                    AutoSaveComboBox.SelectedIndex = 0
                Else
                    For i = 0 To AutoSaveComboBox.Items.Count - 1
                        If CStr(AutoSaveComboBox.Items.Item(i)) = _autoSaveChoice Then


                            AutoSaveComboBox.SelectedItem = AutoSaveComboBox.Items.Item(i)
                            Exit For
                        End If
                    Next
                End If
            ElseIf _hasSelectedAvatar = False Then
                ScoutingComboBox.SelectedIndex = 0
                AutoSaveComboBox.SelectedIndex = 0
            End If

            NicknameBox.Text = _comment
            ' An empty mode or the default mode string selects entry 0, and a second resource
            ' string selects entry 1. Any other value leaves GoalCombo unchanged.
            If _mode = String.Empty Then
                GoalCombo.SelectedIndex = 0
            ElseIf _mode = StringResources.GetString(1203307816) Then
                GoalCombo.SelectedIndex = 0
            ElseIf _mode = StringResources.GetString(1203311156) Then
                GoalCombo.SelectedIndex = 1
            End If
        Catch ex As Exception

        Finally
            i = 0
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when every required control holds a value. A failed check only clears the
    ''' flag, so all later checks still run.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringResources.GetString(1203339487), True)

        Dim canicreateuser = True
        Dim asd As String = String.Empty
        Try
            If PathTextBox.Text = String.Empty Then

                canicreateuser = False

            End If

            If PlayerNameBox.Text = String.Empty Then

                canicreateuser = False

            End If

            If BirthDatePicker.SelectedDate Is Nothing Then

                canicreateuser = False

            End If

            ' Fails only when both are missing. Either a typed gender or a selected account entry
            ' is enough.
            If GenderBox.Text = String.Empty And AccountComboBox.SelectedIndex = -1 Then

                canicreateuser = False

            End If


            ' With no selection, SelectedValue is Nothing and ToString throws. The Catch then
            ' returns the flag as it stood, so checks after that point are not applied.
            If GenreComboBox.SelectedValue.ToString = String.Empty Then


                canicreateuser = False
            End If

            If LanguageComboBox.SelectedValue.ToString = String.Empty Then


                canicreateuser = False
            End If


            If DatabaseComboBox.SelectedValue.ToString = String.Empty Then


                canicreateuser = False
            End If


            If EndDatePicker.SelectedDate Is Nothing Then

                canicreateuser = False

            End If

            ' At least one of these three radio buttons must be checked. They are the same buttons
            ' ApplyToControls chooses from _databaseSizeIndex.
            If OptionTwoRadio.IsChecked = False And OptionFiveRadio.IsChecked = False And EuroRadio.IsChecked = False Then

                canicreateuser = False

            End If

            Return canicreateuser

        Catch D_Err As Exception
            ' Logs the short message and the full exception text, joined by resource separator
            ' strings.
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & D_Err.Message & StringResources.GetString(1203339491) & D_Err.ToString)
            Return canicreateuser
        Finally
            ' The Finally runs after the return value has already been taken, so clearing the
            ' local here does not change what the caller receives.
            canicreateuser = False
            asd = Nothing
        End Try

    End Function

#End Region
End Class
