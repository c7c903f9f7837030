Imports System.IO
Imports System.Xml
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Holds one set of preferences in private fields and moves it between three places: an XML file,
''' the members of o, and the WPF controls of this UserControl. The Loaded handler fills the combo
''' boxes, then compares o.rp with StringDecoder.GetString(1203364846) to pick a source: the file
''' through LoadCustomerMarketData_XMLFile, or o through LoadStaffData. Both loaders end in
''' LoadReadData, which pushes the fields into the controls. Save_xmlFile reads the controls back
''' into the fields and rewrites the file. Field names often do not match the control they feed, so
''' follow the assignments rather than the names.
''' </summary>
Public NotInheritable Class User_Preference
    Inherits UserControl

    ''' <summary>
    ''' Shown in txtFirstN and read back from it on save. Like every string field here, it is
    ''' Nothing until a loader, a reset or Save_xmlFile sets it.
    ''' </summary>
    Dim CustomerMarketID As String
    Dim CustomerMarketName As String
    ''' <summary>
    ''' Drives the DAge picker. Date.MinValue, which is also what Nothing gives a Date, makes
    ''' LoadReadData fall back to a date eighteen years before today.
    ''' </summary>
    Dim CustomerMarketCompanyStartingDate As Date
    ''' <summary>
    ''' Despite its name, this holds the text matched against the CNat combo items, and Save_xmlFile
    ''' refills it from CNat.Text.
    ''' </summary>
    Dim CustomerMarketStaffAge As String
    Dim CustomerMarketOwnedByMe As String
    ''' <summary>
    ''' Holds the selected cboContinent item; selecting that item repopulates cboCountry through
    ''' Combo_Selection_Changed.
    ''' </summary>
    Dim CustomerMarketStaffNationality As String
    Dim CustomerMarketCountry As String
    ''' <summary>
    ''' Holds the selected cboGenre item, not a cboContinent value.
    ''' </summary>
    Dim CustomerMarketContinent As String
    ''' <summary>
    ''' 1, 2 or 3 for REasy, RNormal and RHard. A 0, as left by a reset, is shown as REasy too.
    ''' </summary>
    Dim CustomerMarketNoOfStaffType As Integer
    Dim CustomerMarketHaveStaff As Boolean
    ''' <summary>
    ''' Text of the selected CDatabasesize item. Save_xmlFile does not write this text itself; it
    ''' maps each of the four item strings to its own stored value.
    ''' </summary>
    Dim CustomerMarketUserPicture As String
    ''' <summary>
    ''' Path shown in txtDataDir. When it is empty, LoadReadData shows the application base
    ''' directory joined with StringDecoder.GetString(1203311261).
    ''' </summary>
    Dim CustomerMarketUserPictureURL As String
    ''' <summary>
    ''' 1, 2 or 3 for RPound, REuro and RDollar. LoadStaffData converts the text in o.tf into this
    ''' number.
    ''' </summary>
    Dim CustomerMarketScoreFrequency As Integer
    Dim CustomerMarketScoreStartingDate As Date
    ''' <summary>
    ''' Mirrors cbkDefaultData. LoadStaffData derives it from whether o.ti is empty rather than from
    ''' a stored flag.
    ''' </summary>
    Dim CustomerMarketEnableAutoSave As Boolean
    ''' <summary>
    ''' True selects REnable and False selects RDisable.
    ''' </summary>
    Dim CustomerMarketEnablePopulateCombo As Boolean
    ''' <summary>
    ''' True selects cboAutoSave item 0 and keeps a cboFrequency choice. False selects item 1 and
    ''' clears cboFrequency.
    ''' </summary>
    Dim CustomerMarketDefaultDataDir As Boolean
    Dim CustomerMarketLocateDefaultDataDir As String
    ''' <summary>
    ''' Full path of the picture shown in txtUserPicture and previewed in IPreview. It must be an
    ''' absolute path, or building the preview Uri throws.
    ''' </summary>
    Dim CustomerMarketArtist As String
    ''' <summary>
    ''' Read from the file or from o.si but shown in no control. Every save replaces it with
    ''' StringDecoder.GetString(1203308359).
    ''' </summary>
    Dim CustomerMarketPopulateComboStartingDate As String
    ''' <summary>
    ''' Selects cboGender index 1 only when it equals StringDecoder.GetString(1203311156); any other
    ''' value selects index 0.
    ''' </summary>
    Dim CustomerMarketGenre As String
    ''' <summary>
    ''' Mirrors chkRealDB; LoadStaffData does not set it, so in that branch it keeps its earlier
    ''' value.
    ''' </summary>
    Dim CustomerMarketEnableLoadDefaultData As Boolean
    Dim CustomerMarketEmailForUserName As String
    ''' <summary>
    ''' Holds the stored password value, normally the SHA-1 hex from the last save, not the typed
    ''' password. LoadReadData puts it into txtPassword so that Save_xmlFile can tell an untouched
    ''' box from a new entry.
    ''' </summary>
    Dim CustomerMarketPasswordForPassword As String
    ''' <summary>
    ''' Only read from the file and written back unchanged. No control sets it, and LoadStaffData
    ''' leaves it as it was.
    ''' </summary>
    Dim CustomerMarketLevel As Integer
    ''' <summary>
    ''' Cleared at the start of each Save_xmlFile run and set only by its Catch. Update_BtnClick
    ''' checks it to decide whether to show the confirmation.
    ''' </summary>
    Dim SaveFailed As Boolean

    Public _dataDirectory As String

    ''' <summary>
    ''' Reads each preference into the fields from an XML file in the application base directory,
    ''' one tag at a time, and substitutes a fixed default when a tag's text is empty. It then calls
    ''' LoadReadData. Any exception, such as a missing tag or an unparsable number or date, is
    ''' logged and ends the load where it happened. Fields read so far keep their new values, later
    ''' fields keep their old ones, and the controls are not refreshed.
    ''' </summary>
    Private Sub LoadCustomerMarketData_XMLFile()

        ' Every method here starts by setting both thread cultures to the culture named by
        ' StringDecoder.GetString(1203339487), with user overrides honoured through the True
        ' argument. CDate, CInt, CBool and Now.ToString in this class all follow the current
        ' culture, so parsing and formatting use this culture whichever handler ran first.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim mXml As New XmlDocument
        Dim mXmlNode As XmlNode

        Try
            ' When the file is absent, nothing is read and LoadReadData is not called, so the
            ' controls keep the defaults the Loaded handler set.
            If File.Exists(AppDomain.CurrentDomain.BaseDirectory() & StringDecoder.GetString(1203311324)) = True Then

                ' With no resolver, Load resolves no external DTDs or entities referenced by the
                ' file.
                mXml.XmlResolver = Nothing
                mXml.Load(AppDomain.CurrentDomain.BaseDirectory() & StringDecoder.GetString(1203311324))

                ' GetElementsByTagName searches the whole document and (0) takes the first match,
                ' so element order in the file does not matter. If the tag is missing, the item is
                ' Nothing and reading InnerText throws. Control then goes to the Catch, and every
                ' later tag is skipped.
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203307930))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketID = mXmlNode.InnerText
                Else
                    CustomerMarketID = StringDecoder.GetString(1203311339)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203307963))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketName = mXmlNode.InnerText
                Else
                    CustomerMarketName = StringDecoder.GetString(1203311358)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203307876))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    ' CDate parses with the thread culture set above. Text it cannot parse throws
                    ' and ends the load here.
                    CustomerMarketCompanyStartingDate = CDate(mXmlNode.InnerText)
                Else
                    CustomerMarketCompanyStartingDate = CDate(StringDecoder.GetString(1203311244))
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203307781))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketStaffAge = mXmlNode.InnerText
                Else
                    CustomerMarketStaffAge = StringDecoder.GetString(1203348678)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203307805))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketGenre = mXmlNode.InnerText
                Else
                    CustomerMarketGenre = StringDecoder.GetString(1203307816)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203307827))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketArtist = mXmlNode.InnerText
                Else
                    ' The fallback is an empty path, which keeps LoadReadData from building a
                    ' picture preview.
                    CustomerMarketArtist = String.Empty
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308239))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketOwnedByMe = mXmlNode.InnerText
                Else
                    CustomerMarketOwnedByMe = StringDecoder.GetString(1203308255)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308277))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketStaffNationality = mXmlNode.InnerText
                Else
                    CustomerMarketStaffNationality = StringDecoder.GetString(1203340685)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308162))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketCountry = mXmlNode.InnerText
                Else
                    CustomerMarketCountry = StringDecoder.GetString(1203348620)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308189))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketContinent = mXmlNode.InnerText
                Else
                    CustomerMarketContinent = StringDecoder.GetString(1203344868)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308206))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    ' CInt throws on non-numeric text and rounds fractional text to the nearest
                    ' even whole number, so "2.5" becomes 2.
                    CustomerMarketNoOfStaffType = CInt(mXmlNode.InnerText)
                Else
                    CustomerMarketNoOfStaffType = 1
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308099))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketLevel = CInt(mXmlNode.InnerText)
                Else
                    CustomerMarketLevel = 1
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308125))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    ' CBool accepts the "True"/"False" text that CStr of a Boolean produces in
                    ' Save_xmlFile. It also accepts numeric text, where 0 means False.
                    CustomerMarketHaveStaff = CBool(mXmlNode.InnerText)
                Else
                    CustomerMarketHaveStaff = True
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308150))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketUserPicture = mXmlNode.InnerText
                Else
                    ' Whatever is read here is later matched against the CDatabasesize item text.
                    ' This fallback is the same StringDecoder string that LoadComboItems adds as
                    ' item 1.
                    CustomerMarketUserPicture = StringDecoder.GetString(1203307354)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308035))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketUserPictureURL = mXmlNode.InnerText
                Else
                    ' Same default path that LoadReadData uses for an empty value.
                    CustomerMarketUserPictureURL = System.AppDomain.CurrentDomain.BaseDirectory() + StringDecoder.GetString(1203311261)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308060))(0)
                If mXmlNode.InnerText IsNot String.Empty Then
                    CustomerMarketEnableAutoSave = CBool(mXmlNode.InnerText)
                Else
                    CustomerMarketEnableAutoSave = True
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308083))(0)
                If mXmlNode.InnerText IsNot String.Empty Then
                    CustomerMarketEnableLoadDefaultData = CBool(mXmlNode.InnerText)
                Else
                    CustomerMarketEnableLoadDefaultData = True
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308482))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketScoreFrequency = CInt(mXmlNode.InnerText)
                Else
                    CustomerMarketScoreFrequency = 1
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308497))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketScoreStartingDate = CDate(mXmlNode.InnerText)
                Else
                    ' The fallback text is also parsed by CDate under the thread culture.
                    CustomerMarketScoreStartingDate = CDate(StringDecoder.GetString(1203311173))
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308513))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketEnablePopulateCombo = CBool(mXmlNode.InnerText)
                Else
                    CustomerMarketEnablePopulateCombo = False
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308541))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketDefaultDataDir = CBool(mXmlNode.InnerText)
                Else
                    CustomerMarketDefaultDataDir = True
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308428))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketLocateDefaultDataDir = mXmlNode.InnerText
                Else
                    ' LoadReadData looks this value up among the cboFrequency items.
                    CustomerMarketLocateDefaultDataDir = StringDecoder.GetString(1203311190)
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308464))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketPopulateComboStartingDate = mXmlNode.InnerText
                Else
                    CustomerMarketPopulateComboStartingDate = String.Empty
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308373))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    CustomerMarketEmailForUserName = mXmlNode.InnerText
                Else
                    CustomerMarketEmailForUserName = String.Empty
                End If

                mXmlNode = Nothing
                mXmlNode = mXml.GetElementsByTagName(StringDecoder.GetString(1203308399))(0)
                If mXmlNode.InnerText <> String.Empty Then
                    ' Normally the value Save_xmlFile wrote: either the SHA-1 hex it computed or
                    ' the stored value it kept.
                    CustomerMarketPasswordForPassword = mXmlNode.InnerText
                Else
                    CustomerMarketPasswordForPassword = String.Empty
                End If

                mXmlNode = Nothing
                ' Reached only when every tag was found and converted.
                Call LoadReadData()
            End If

        Catch ex As Exception
            ' The error is logged and swallowed, so the Loaded handler carries on and enables the
            ' controls even after a failed load.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        Finally
            mXml = Nothing
            mXmlNode = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Fills the fields from o's members and from element 0 of BatchProcessor.AccountCodes and
    ''' BatchProcessor.UnitTitles, then calls LoadReadData. The Loaded handler uses it when o.rp
    ''' differs from StringDecoder.GetString(1203364846).
    ''' </summary>
    Private Sub LoadStaffData()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            CustomerMarketID = o.rw
            CustomerMarketName = o.rx
            CustomerMarketCompanyStartingDate = o.ry
            ' Emptied rather than copied. LoadReadData then finds no matching item, unless an
            ' item's text is empty, and selects the first CNat item.
            CustomerMarketStaffAge = String.Empty
            CustomerMarketOwnedByMe = BatchProcessor.AccountCodes(0)
            CustomerMarketStaffNationality = String.Empty
            CustomerMarketCountry = o.sa
            CustomerMarketContinent = BatchProcessor.UnitTitles(0)

            ' Sets the radio directly as well as the field. An o.sb outside 1 to 3 leaves both
            ' unchanged.
            If o.sb = 1 Then
                REasy.IsChecked = True
                CustomerMarketNoOfStaffType = 1
            ElseIf o.sb = 2 Then
                RNormal.IsChecked = True
                CustomerMarketNoOfStaffType = 2
            ElseIf o.sb = 3 Then
                RHard.IsChecked = True
                CustomerMarketNoOfStaffType = 3
            End If

            CustomerMarketHaveStaff = o.sc
            ' The o.th values 1 to 4 become the four CDatabasesize item strings in list order. Any
            ' other value keeps its number as text, which LoadReadData treats like any unmatched
            ' text, selecting item 1.
            CustomerMarketUserPicture = CStr(o.th)
            If o.th = 1 Then
                CustomerMarketUserPicture = StringDecoder.GetString(1203347173)
            ElseIf o.th = 2 Then
                CustomerMarketUserPicture = StringDecoder.GetString(1203307354)
            ElseIf o.th = 3 Then
                CustomerMarketUserPicture = StringDecoder.GetString(1203347196)
            ElseIf o.th = 4 Then
                CustomerMarketUserPicture = StringDecoder.GetString(1203347088)
            End If
            ' Copied from o.ti, the same member that decides auto-save below. In this branch a
            ' non-empty path therefore always comes with auto-save off.
            CustomerMarketUserPictureURL = o.ti

            ' Turns the o.ti-independent o.tf text into the number LoadReadData expects: the first
            ' string gives 1 (RPound), the second 3 (RDollar) and the third 2 (REuro).
            ' Return_Click writes the same three strings from the same radios, so a round trip
            ' keeps the choice. Any other text leaves the field unchanged.
            If o.tf = StringDecoder.GetString(1203311471) Then
                CustomerMarketScoreFrequency = 1
            ElseIf o.tf = StringDecoder.GetString(1203311480) Then
                CustomerMarketScoreFrequency = 3
            ElseIf o.tf = StringDecoder.GetString(1203311479) Then
                CustomerMarketScoreFrequency = 2
            End If
            CustomerMarketScoreStartingDate = o.te

            ' An empty o.ti turns auto-save on, and any path turns it off.
            If o.ti = String.Empty Then
                CustomerMarketEnableAutoSave = True
            Else
                CustomerMarketEnableAutoSave = False
            End If

            CustomerMarketEnablePopulateCombo = o.sd
            CustomerMarketDefaultDataDir = o.se
            CustomerMarketLocateDefaultDataDir = o.sf
            CustomerMarketArtist = o.sg
            CustomerMarketPopulateComboStartingDate = o.si
            CustomerMarketGenre = o.sk
            CustomerMarketEmailForUserName = o.rb
            CustomerMarketPasswordForPassword = o.rc

            ' Runs inside this Try, so an exception in LoadReadData, such as a relative picture
            ' path, is logged here and leaves the later controls unset.
            Call LoadReadData()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Pushes every field into its control; it never writes the file or o. Both loaders and
    ''' ReSetClick call it. It needs the combo boxes filled by LoadComboItems first, because it
    ''' indexes cboAutoSave.Items and cboFrequency.Items directly. Unlike its callers it has no Try,
    ''' so an exception stops it part-way and reaches the caller's Catch.
    ''' </summary>
    Private Sub LoadReadData()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        txtFirstN.Text = CustomerMarketID
        txtSurname.Text = CustomerMarketName

        ' Or evaluates both tests, and for a Date both compare against the same default value.
        ' When the date is unset, the picker gets StringDecoder.GetString(1203311202) joined with
        ' the date eighteen years ago in the StringDecoder format, parsed back by CDate.
        If CustomerMarketCompanyStartingDate = Date.MinValue Or CustomerMarketCompanyStartingDate = Nothing Then
            DAge.SelectedDate = CDate(StringDecoder.GetString(1203311202) & (Now.AddYears(-18).ToString(StringDecoder.GetString(1203341465))))
        Else
            DAge.SelectedDate = CustomerMarketCompanyStartingDate
        End If

        ' Selects the first item whose text equals the field. If no item matches, the last pass
        ' selects item 0, so items [A, B, C] and a field of Z end on A. An empty combo runs no
        ' pass and keeps its selection.
        For i = 0 To CNat.Items.Count - 1
            If CStr(CNat.Items(i)) = CustomerMarketStaffAge Then
                CNat.SelectedItem = CNat.Items(i)
                Exit For
            Else
                If i = CNat.Items.Count - 1 Then
                    CNat.SelectedItem = CNat.Items(0)
                End If
            End If
        Next

        ' Setting SelectedItem to a different item raises SelectionChanged.
        ' Combo_Selection_Changed then refills cboCountry with the list for this selection before
        ' cboCountry is matched below.
        For i = 0 To cboContinent.Items.Count - 1
            If CStr(cboContinent.Items(i)) = CustomerMarketStaffNationality Then
                cboContinent.SelectedItem = cboContinent.Items(i)
                Exit For
            Else
                If i = cboContinent.Items.Count - 1 Then
                    cboContinent.SelectedItem = cboContinent.Items(0)
                End If
            End If
        Next

        ' A plain text box, so the value is shown exactly as stored, with no lookup or fallback.
        txtCName.Text = CustomerMarketOwnedByMe

        For i = 0 To cboContinent.Items.Count - 1
            If CStr(cboContinent.Items(i)) = CustomerMarketStaffNationality Then
                cboContinent.SelectedItem = cboContinent.Items(i)
                Exit For
            Else
                If i = cboContinent.Items.Count - 1 Then
                    cboContinent.SelectedItem = cboContinent.Items(0)
                End If
            End If
        Next

        ' Must follow the cboContinent selection, because that selection decides which strings
        ' cboCountry holds. A stored country absent from that list selects the first country
        ' instead.
        For i = 0 To cboCountry.Items.Count - 1
            If CStr(cboCountry.Items(i)) = CustomerMarketCountry Then
                cboCountry.SelectedItem = cboCountry.Items(i)
                Exit For
            Else
                If i = cboCountry.Items.Count - 1 Then
                    cboCountry.SelectedItem = cboCountry.Items(0)
                End If
            End If
        Next

        For i = 0 To cboGenre.Items.Count - 1
            If CStr(cboGenre.Items(i)) = CustomerMarketContinent Then
                cboGenre.SelectedItem = cboGenre.Items(i)
                Exit For
            Else
                If i = cboGenre.Items.Count - 1 Then
                    cboGenre.SelectedItem = cboGenre.Items(0)
                End If
            End If
        Next

        ' Both 0 and 1 select REasy, so a reset or never-set value shows the first option. Values
        ' above 3 leave the radios as they are.
        If CustomerMarketNoOfStaffType = 0 Then
            REasy.IsChecked = True
        ElseIf CustomerMarketNoOfStaffType = 1 Then
            REasy.IsChecked = True
        ElseIf CustomerMarketNoOfStaffType = 2 Then
            RNormal.IsChecked = True
        ElseIf CustomerMarketNoOfStaffType = 3 Then
            RHard.IsChecked = True
        End If

        If CustomerMarketHaveStaff = True Then
            cboHaveArtists.IsChecked = True
        Else
            cboHaveArtists.IsChecked = False
        End If

        ' Unlike the other lookups, the no-match case selects item 1, which is the same
        ' StringDecoder string the XML loader uses as its default.
        For i = 0 To CDatabasesize.Items.Count - 1
            If CStr(CDatabasesize.Items(i)) = CustomerMarketUserPicture Then
                CDatabasesize.SelectedItem = CDatabasesize.Items(i)
                Exit For
            Else
                If i = CDatabasesize.Items.Count - 1 Then
                    CDatabasesize.SelectedItem = CDatabasesize.Items(1)
                End If
            End If
        Next

        ' Every occurrence of StringDecoder.GetString(1203256811) is replaced with
        ' StringDecoder.GetString(1203256828) in the field itself, not only in the displayed copy.
        ' VB string comparison treats Nothing as equal to String.Empty, so a Nothing field skips
        ' the replace and gets the default path below.
        If CustomerMarketUserPictureURL <> String.Empty Then
            CustomerMarketUserPictureURL = CustomerMarketUserPictureURL.Replace(StringDecoder.GetString(1203256811), StringDecoder.GetString(1203256828))
        End If

        If CustomerMarketUserPictureURL = String.Empty Then
            txtDataDir.Text = AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311261)
        Else
            txtDataDir.Text = CustomerMarketUserPictureURL
        End If

        ' Only 1, 2 and 3 choose a radio. A 0 after a reset leaves whichever radio was already
        ' checked.
        If CustomerMarketScoreFrequency = 1 Then
            RPound.IsChecked = True
        ElseIf CustomerMarketScoreFrequency = 1 Then
            RPound.IsChecked = True
        ElseIf CustomerMarketScoreFrequency = 2 Then
            REuro.IsChecked = True
        ElseIf CustomerMarketScoreFrequency = 3 Then
            RDollar.IsChecked = True
        End If

        ' An unset start date shows today, built and parsed like the DAge fallback.
        If CustomerMarketScoreStartingDate = Date.MinValue Or CustomerMarketScoreStartingDate = Nothing Then
            DStartDate.SelectedDate = CDate(StringDecoder.GetString(1203311202) & (Now.ToString(StringDecoder.GetString(1203341465))))
        Else
            DStartDate.SelectedDate = CustomerMarketScoreStartingDate
        End If

        ' Order matters with the two Checked handlers: checking cbkDefaultData unchecks chkRealDB,
        ' and checking chkRealDB just below unchecks cbkDefaultData. With both flags True, the
        ' screen ends with chkRealDB checked and cbkDefaultData unchecked.
        If CustomerMarketEnableAutoSave = True Then
            cbkDefaultData.IsChecked = True
        ElseIf CustomerMarketEnableAutoSave = False Then
            cbkDefaultData.IsChecked = False
        Else
            cbkDefaultData.IsChecked = False
        End If

        If CustomerMarketEnableLoadDefaultData = True Then
            chkRealDB.IsChecked = True
        ElseIf CustomerMarketEnableLoadDefaultData = False Then
            chkRealDB.IsChecked = False
        Else
            chkRealDB.IsChecked = False
        End If

        ' Both radios are set explicitly, although the Checked handlers would also clear the other
        ' one.
        If CustomerMarketEnablePopulateCombo = True Then
            REnable.IsChecked = True
            RDisable.IsChecked = False
        ElseIf CustomerMarketEnablePopulateCombo = False Then
            REnable.IsChecked = False
            RDisable.IsChecked = True
        End If

        If CustomerMarketDefaultDataDir = True Then
            cboAutoSave.SelectedItem = cboAutoSave.Items(0)
            ' A value matching no cboFrequency item leaves the current selection unchanged,
            ' because this loop has no fallback. An empty value selects item 0.
            If CustomerMarketLocateDefaultDataDir <> String.Empty Then
                For i = 0 To cboFrequency.Items.Count - 1
                    If CStr(cboFrequency.Items(i)) = CustomerMarketLocateDefaultDataDir Then
                        cboFrequency.SelectedItem = cboFrequency.Items(i)
                        Exit For
                    End If
                Next
            Else
                cboFrequency.SelectedItem = cboFrequency.Items(0)
            End If
        ElseIf CustomerMarketDefaultDataDir = False Then
            cboAutoSave.SelectedItem = cboAutoSave.Items(1)
            ' Clears the cboFrequency choice, matching the empty location Save_xmlFile stores when
            ' cboAutoSave shows item 1.
            cboFrequency.SelectedItem = Nothing
        End If

        txtUserPicture.Text = CustomerMarketArtist

        Dim bitmap_ As System.Windows.Media.Imaging.BitmapImage

        ' The Uri constructor throws for a path that is not absolute, which ends this method
        ' before cboGender, txtUsername and txtPassword are set. An empty value leaves whatever
        ' preview IPreview already had.
        If CustomerMarketArtist <> String.Empty Then
            bitmap_ = New System.Windows.Media.Imaging.BitmapImage()
            bitmap_.BeginInit()
            bitmap_.UriSource = New Uri(CustomerMarketArtist, UriKind.Absolute)
            bitmap_.EndInit()
            IPreview.Stretch = System.Windows.Media.Stretch.Fill
            IPreview.Source = bitmap_

        End If

        If CustomerMarketGenre = StringDecoder.GetString(1203307816) Then
            cboGender.SelectedIndex = 0
        ElseIf CustomerMarketGenre = StringDecoder.GetString(1203311156) Then
            cboGender.SelectedIndex = 1
        Else
            cboGender.SelectedIndex = 0
        End If

        ' txtPassword receives the stored hash, not a readable password. Save_xmlFile keeps that
        ' hash when the box still holds it unchanged.
        txtUsername.Text = CustomerMarketEmailForUserName
        txtPassword.Password = CustomerMarketPasswordForPassword

    End Sub

    ''' <summary>
    ''' Copies the controls into the fields, then writes every field as one child element of a
    ''' single root element, replacing the file. The tag names are the same StringDecoder strings
    ''' LoadCustomerMarketData_XMLFile searches for, so the two methods must change together.
    ''' </summary>
    Private Sub Save_xmlFile()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim CustomerMarketString As Integer = 0
        Dim CustomerMarketPassword As String = String.Empty
        Dim CustomerMarketEmail As String = String.Empty
        Dim Result As String = String.Empty
        ' Cleared first, so the flag reflects only this call.
        SaveFailed = False

        Dim XmlSettings As New XmlWriterSettings
        ' XmlWriter.Create creates or truncates the file at once, and it runs before the Try. A
        ' failure to open the file therefore throws out of this method without setting SaveFailed.
        Dim mXmlWriter As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(StringDecoder.GetString(1203308002), XmlSettings)
        Dim TextToEncrypt As String
        ' A non-empty box that still holds the stored value, as LoadReadData filled it, keeps that
        ' value. Anything else is hashed by DatabaseManager.ComputeSha1Hex from the lower-cased
        ' user name followed by the lower-cased password. For user "Ann" and password "Pw" the
        ' input is "annpw", so passwords differing only in letter case store the same value. This
        ' also runs before the Try.
        If txtPassword.Password <> String.Empty AndAlso txtPassword.Password = CustomerMarketPasswordForPassword Then
            TextToEncrypt = CustomerMarketPasswordForPassword
        Else
            TextToEncrypt = DatabaseManager.ComputeSha1Hex(txtUsername.Text.ToLower & txtPassword.Password.ToLower)
        End If

        Try
            '------Capture Data To Transfer--------
            CustomerMarketPasswordForPassword = TextToEncrypt
            ' Text boxes are copied exactly as typed, with no trimming or checks.
            CustomerMarketID = txtFirstN.Text
            CustomerMarketName = txtSurname.Text

            ' Nothing gives a DateTime its default, and GetValueOrDefault returns that same
            ' default when the picker has no date. An empty DAge therefore stores the
            ' StringDecoder fallback date.
            Dim TempCustomerMarketCompanyStartingDate As DateTime = Nothing
            If DAge.SelectedDate.GetValueOrDefault() = TempCustomerMarketCompanyStartingDate Then
                CustomerMarketCompanyStartingDate = CDate(StringDecoder.GetString(1203256778))
            Else
                CustomerMarketCompanyStartingDate = DAge.SelectedDate
            End If
            ' CNat is read through its Text. The combos below use SelectedItem, which gives
            ' Nothing when no item is selected.
            CustomerMarketStaffAge = CNat.Text
            CustomerMarketOwnedByMe = txtCName.Text
            CustomerMarketStaffNationality = CStr(cboContinent.SelectedItem)
            CustomerMarketCountry = CStr(cboCountry.SelectedItem)
            CustomerMarketContinent = CStr(cboGenre.SelectedItem)

            ' Each checked radio overwrites the field in turn. If none is checked, the field keeps
            ' its previous value.
            If REasy.IsChecked = True Then
                CustomerMarketNoOfStaffType = 1
            End If

            If RNormal.IsChecked = True Then
                CustomerMarketNoOfStaffType = 2
            End If

            If RHard.IsChecked = True Then
                CustomerMarketNoOfStaffType = 3
            End If

            If cboHaveArtists.IsChecked = True Then
                CustomerMarketHaveStaff = True
            Else
                CustomerMarketHaveStaff = False
            End If

            ' Mapped to its stored value by the Select Case in the writer block below.
            CustomerMarketUserPicture = CStr(CDatabasesize.SelectedItem)

            ' Whatever txtDataDir holds, typed or chosen through Browse_Click, is stored without
            ' checking that it exists.
            CustomerMarketUserPictureURL = txtDataDir.Text

            If RPound.IsChecked = True Then
                CustomerMarketScoreFrequency = 1
            End If
            If REuro.IsChecked = True Then
                CustomerMarketScoreFrequency = 2
            End If
            If RDollar.IsChecked = True Then
                CustomerMarketScoreFrequency = 3
            End If

            ' An IsChecked of Nothing matches neither branch, so the field keeps its value.
            If REnable.IsChecked = True Then
                CustomerMarketEnablePopulateCombo = True
            ElseIf REnable.IsChecked = False Then
                CustomerMarketEnablePopulateCombo = False
            End If

            ' With no start date, Date.MinValue is stored and written through the same format
            ' string as the other date.
            CustomerMarketScoreStartingDate = DStartDate.SelectedDate.GetValueOrDefault()

            If cbkDefaultData.IsChecked = True Then
                CustomerMarketEnableAutoSave = True
            ElseIf cbkDefaultData.IsChecked = False Then
                CustomerMarketEnableAutoSave = False
            End If

            If chkRealDB.IsChecked = True Then
                CustomerMarketEnableLoadDefaultData = True
            ElseIf chkRealDB.IsChecked = False Then
                CustomerMarketEnableLoadDefaultData = False
            End If

            ' Compared with the two strings LoadComboItems put in cboAutoSave, with item 0 meaning
            ' True. With no selection neither branch runs, and both fields stay as they were.
            If CStr(cboAutoSave.SelectedItem) = StringDecoder.GetString(1203311523) Then
                CustomerMarketDefaultDataDir = True
                CustomerMarketLocateDefaultDataDir = CStr(cboFrequency.SelectedItem)
            ElseIf CStr(cboAutoSave.SelectedItem) = StringDecoder.GetString(1203311537) Then
                CustomerMarketDefaultDataDir = False
                CustomerMarketLocateDefaultDataDir = String.Empty
            End If

            CustomerMarketArtist = txtUserPicture.Text
            ' Every save stores this fixed value and also copies it into o.si, where LoadStaffData
            ' reads it back.
            CustomerMarketPopulateComboStartingDate = StringDecoder.GetString(1203308359)
            o.si = StringDecoder.GetString(1203308359)

            ' No selection (-1) is stored the same as index 0.
            If cboGender.SelectedIndex = -1 Then
                CustomerMarketGenre = StringDecoder.GetString(1203307816)
            ElseIf cboGender.SelectedIndex = 0 Then
                CustomerMarketGenre = StringDecoder.GetString(1203307816)
            ElseIf cboGender.SelectedIndex = 1 Then
                CustomerMarketGenre = StringDecoder.GetString(1203311156)
            End If

            CustomerMarketEmailForUserName = txtUsername.Text

            '-------write data to the xmlfile---------

            With mXmlWriter
                ' Child order does not matter to the loader, which finds each tag by name anywhere
                ' in the document.
                .WriteStartDocument()
                .WriteStartElement(StringDecoder.GetString(1203307927))

                .WriteStartElement(StringDecoder.GetString(1203307930))
                .WriteString(CustomerMarketID)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203307963))
                .WriteString(CustomerMarketName)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203307876))
                ' Written with the StringDecoder format string and read back by CDate under the
                ' thread culture, so that format must stay parseable by CDate there.
                .WriteString(CustomerMarketCompanyStartingDate.ToString(StringDecoder.GetString(1203324372)))
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203307781))
                .WriteString(CustomerMarketStaffAge)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203307805))
                .WriteString(CustomerMarketGenre)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203307827))
                .WriteString(CustomerMarketArtist)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308239))
                .WriteString(CustomerMarketOwnedByMe)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308277))
                .WriteString(CustomerMarketStaffNationality)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308162))
                .WriteString(CustomerMarketCountry)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308189))
                .WriteString(CustomerMarketContinent)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308206))
                ' Written as a plain number. LoadReadData needs 1 to 3 to select a radio.
                .WriteString(CStr(CustomerMarketNoOfStaffType))
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308099))
                .WriteString(CStr(CustomerMarketLevel))
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308125))
                ' CStr of a Boolean gives "True" or "False", which CBool parses back on load.
                .WriteString(CStr(CustomerMarketHaveStaff))
                .WriteEndElement()

                ' Each of the four CDatabasesize item strings writes its own value under the same
                ' tag. Because VB string comparison treats Nothing as equal to String.Empty, an
                ' unselected combo takes the last case. A value matching none of the cases writes
                ' no element for this tag, and the next load then stops at it.
                Select Case CustomerMarketUserPicture
                    Case StringDecoder.GetString(1203347173)
                        .WriteStartElement(StringDecoder.GetString(1203308150))
                        .WriteString(StringDecoder.GetString(1203308219))
                        .WriteEndElement()
                    Case StringDecoder.GetString(1203307354)
                        .WriteStartElement(StringDecoder.GetString(1203308150))
                        .WriteString(StringDecoder.GetString(1203308155))
                        .WriteEndElement()
                    Case StringDecoder.GetString(1203347196)
                        .WriteStartElement(StringDecoder.GetString(1203308150))
                        .WriteString(StringDecoder.GetString(1203256795))
                        .WriteEndElement()
                    Case StringDecoder.GetString(1203347088)
                        .WriteStartElement(StringDecoder.GetString(1203308150))
                        .WriteString(StringDecoder.GetString(1203256803))
                        .WriteEndElement()
                    Case String.Empty
                        .WriteStartElement(StringDecoder.GetString(1203308150))
                        .WriteString(StringDecoder.GetString(1203308155))
                        .WriteEndElement()
                End Select

                .WriteStartElement(StringDecoder.GetString(1203308035))
                .WriteString(CustomerMarketUserPictureURL)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308060))
                .WriteString(CStr(CustomerMarketEnableAutoSave))
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308083))
                .WriteString(CStr(CustomerMarketEnableLoadDefaultData))
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308482))
                .WriteString(CStr(CustomerMarketScoreFrequency))
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308497))
                .WriteString(CustomerMarketScoreStartingDate.ToString(StringDecoder.GetString(1203324372)))
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308513))
                .WriteString(CStr(CustomerMarketEnablePopulateCombo))
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308541))
                .WriteString(CStr(CustomerMarketDefaultDataDir))
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308428))
                .WriteString(CustomerMarketLocateDefaultDataDir)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308464))
                .WriteString(CustomerMarketPopulateComboStartingDate)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308373))
                .WriteString(CustomerMarketEmailForUserName)
                .WriteEndElement()

                .WriteStartElement(StringDecoder.GetString(1203308399))
                ' The stored value is the hash or kept value chosen before the Try, never the
                ' typed text.
                .WriteString(CustomerMarketPasswordForPassword)
                .WriteEndElement()

                .WriteEndElement()
                .WriteEndDocument()

                ' Closing here flushes the document to the file before Finally runs.
                .Close()
            End With

        Catch ex As Exception
            ' Only exceptions raised inside the Try set this flag.
            SaveFailed = True
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            CustomerMarketString = 0
            CustomerMarketPassword = Nothing
            CustomerMarketEmail = Nothing
            Result = Nothing
            XmlSettings = Nothing
            ' On the error path the Close inside the With block was skipped, so this releases the
            ' file.
            If mXmlWriter IsNot Nothing Then mXmlWriter.Close()
            mXmlWriter = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Clears and refills the fixed lists: 71 CNat entries, 17 cboGenre entries, the 4 cboContinent
    ''' keys, the 4 CDatabasesize items, the 2 cboAutoSave items and the 3 cboFrequency items.
    ''' Clearing first stops repeated calls from duplicating entries. Other methods compare against
    ''' these StringDecoder strings or index them by position, so an entry cannot move or change
    ''' without its matching comparisons changing too.
    ''' </summary>
    Private Sub LoadComboItems()

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            CNat.Items.Clear()
            CNat.Items.Add(StringDecoder.GetString(1203348521))
            CNat.Items.Add(StringDecoder.GetString(1203311161))
            CNat.Items.Add(StringDecoder.GetString(1203349206))
            CNat.Items.Add(StringDecoder.GetString(1203311567))
            CNat.Items.Add(StringDecoder.GetString(1203348543))
            CNat.Items.Add(StringDecoder.GetString(1203348568))
            CNat.Items.Add(StringDecoder.GetString(1203348941))
            CNat.Items.Add(StringDecoder.GetString(1203348962))
            CNat.Items.Add(StringDecoder.GetString(1203349186))
            CNat.Items.Add(StringDecoder.GetString(1203349223))
            CNat.Items.Add(StringDecoder.GetString(1203311582))
            CNat.Items.Add(StringDecoder.GetString(1203349238))
            CNat.Items.Add(StringDecoder.GetString(1203311587))
            CNat.Items.Add(StringDecoder.GetString(1203348977))
            CNat.Items.Add(StringDecoder.GetString(1203348871))
            CNat.Items.Add(StringDecoder.GetString(1203348480))
            CNat.Items.Add(StringDecoder.GetString(1203348678))
            CNat.Items.Add(StringDecoder.GetString(1203348892))
            CNat.Items.Add(StringDecoder.GetString(1203348898))
            CNat.Items.Add(StringDecoder.GetString(1203348735))
            CNat.Items.Add(StringDecoder.GetString(1203348555))
            CNat.Items.Add(StringDecoder.GetString(1203348620))
            CNat.Items.Add(StringDecoder.GetString(1203348912))
            CNat.Items.Add(StringDecoder.GetString(1203349242))
            CNat.Items.Add(StringDecoder.GetString(1203349134))
            CNat.Items.Add(StringDecoder.GetString(1203348502))
            CNat.Items.Add(StringDecoder.GetString(1203349150))
            CNat.Items.Add(StringDecoder.GetString(1203348551))
            CNat.Items.Add(StringDecoder.GetString(1203311606))
            CNat.Items.Add(StringDecoder.GetString(1203349155))
            CNat.Items.Add(StringDecoder.GetString(1203349175))
            CNat.Items.Add(StringDecoder.GetString(1203349078))
            CNat.Items.Add(StringDecoder.GetString(1203349083))
            CNat.Items.Add(StringDecoder.GetString(1203348806))
            CNat.Items.Add(StringDecoder.GetString(1203349102))
            CNat.Items.Add(StringDecoder.GetString(1203348811))
            CNat.Items.Add(StringDecoder.GetString(1203348827))
            CNat.Items.Add(StringDecoder.GetString(1203349116))
            CNat.Items.Add(StringDecoder.GetString(1203348843))
            CNat.Items.Add(StringDecoder.GetString(1203349014))
            CNat.Items.Add(StringDecoder.GetString(1203348626))
            CNat.Items.Add(StringDecoder.GetString(1203311492))
            CNat.Items.Add(StringDecoder.GetString(1203348863))
            CNat.Items.Add(StringDecoder.GetString(1203348719))
            CNat.Items.Add(StringDecoder.GetString(1203348595))
            CNat.Items.Add(StringDecoder.GetString(1203348995))
            CNat.Items.Add(StringDecoder.GetString(1203349018))
            CNat.Items.Add(StringDecoder.GetString(1203349033))
            CNat.Items.Add(StringDecoder.GetString(1203348516))
            CNat.Items.Add(StringDecoder.GetString(1203348652))
            CNat.Items.Add(StringDecoder.GetString(1203349051))
            CNat.Items.Add(StringDecoder.GetString(1203348659))
            CNat.Items.Add(StringDecoder.GetString(1203349468))
            CNat.Items.Add(StringDecoder.GetString(1203348696))
            CNat.Items.Add(StringDecoder.GetString(1203348749))
            CNat.Items.Add(StringDecoder.GetString(1203349487))
            CNat.Items.Add(StringDecoder.GetString(1203348769))
            CNat.Items.Add(StringDecoder.GetString(1203349060))
            CNat.Items.Add(StringDecoder.GetString(1203349503))
            CNat.Items.Add(StringDecoder.GetString(1203348590))
            CNat.Items.Add(StringDecoder.GetString(1203348784))
            CNat.Items.Add(StringDecoder.GetString(1203349391))
            CNat.Items.Add(StringDecoder.GetString(1203349455))
            CNat.Items.Add(StringDecoder.GetString(1203349395))
            CNat.Items.Add(StringDecoder.GetString(1203311497))
            CNat.Items.Add(StringDecoder.GetString(1203349410))
            CNat.Items.Add(StringDecoder.GetString(1203349431))
            CNat.Items.Add(StringDecoder.GetString(1203341545))
            CNat.Items.Add(StringDecoder.GetString(1203349322))
            CNat.Items.Add(StringDecoder.GetString(1203348692))
            CNat.Items.Add(StringDecoder.GetString(1203349336))

            cboGenre.Items.Clear()
            cboGenre.Items.Add(StringDecoder.GetString(1203344493))
            cboGenre.Items.Add(StringDecoder.GetString(1203344394))
            cboGenre.Items.Add(StringDecoder.GetString(1203344412))
            cboGenre.Items.Add(StringDecoder.GetString(1203344390))
            cboGenre.Items.Add(StringDecoder.GetString(1203344436))
            cboGenre.Items.Add(StringDecoder.GetString(1203344846))
            cboGenre.Items.Add(StringDecoder.GetString(1203344849))
            cboGenre.Items.Add(StringDecoder.GetString(1203344868))
            cboGenre.Items.Add(StringDecoder.GetString(1203344879))
            cboGenre.Items.Add(StringDecoder.GetString(1203344883))
            cboGenre.Items.Add(StringDecoder.GetString(1203341555))
            cboGenre.Items.Add(StringDecoder.GetString(1203344441))
            cboGenre.Items.Add(StringDecoder.GetString(1203344778))
            cboGenre.Items.Add(StringDecoder.GetString(1203344503))
            cboGenre.Items.Add(StringDecoder.GetString(1203344418))
            cboGenre.Items.Add(StringDecoder.GetString(1203344799))
            cboGenre.Items.Add(StringDecoder.GetString(1203344775))

            cboContinent.Items.Clear()
            ' These four strings are exactly the keys that PopulateCountryLanguage and
            ' PopulateCountryLanguage_ test, so each selection here has a country list.
            cboContinent.Items.Add(StringDecoder.GetString(1203340776))
            cboContinent.Items.Add(StringDecoder.GetString(1203340676))
            cboContinent.Items.Add(StringDecoder.GetString(1203340685))
            cboContinent.Items.Add(StringDecoder.GetString(1203340690))

            CDatabasesize.Items.Clear()
            ' Same order as the o.th values 1 to 4 in LoadStaffData and the cases in Save_xmlFile.
            ' Index 1 is the item LoadReadData falls back to.
            CDatabasesize.Items.Add(StringDecoder.GetString(1203347173))
            CDatabasesize.Items.Add(StringDecoder.GetString(1203307354))
            CDatabasesize.Items.Add(StringDecoder.GetString(1203347196))
            CDatabasesize.Items.Add(StringDecoder.GetString(1203347088))

            cboAutoSave.Items.Clear()
            ' In both LoadReadData and Save_xmlFile, index 0 stands for
            ' CustomerMarketDefaultDataDir = True and index 1 for False.
            cboAutoSave.Items.Add(StringDecoder.GetString(1203311523))
            cboAutoSave.Items.Add(StringDecoder.GetString(1203311537))

            cboFrequency.Items.Clear()
            ' Item 0 is the one selected when CustomerMarketDefaultDataDir is True but no location
            ' is stored.
            cboFrequency.Items.Add(StringDecoder.GetString(1203308452))
            cboFrequency.Items.Add(StringDecoder.GetString(1203311424))
            cboFrequency.Items.Add(StringDecoder.GetString(1203311442))
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Replaces cboCountry's items with the list for one of the four cboContinent keys and sets its
    ''' text to one of the entries just added. Any other key leaves cboCountry empty. The Loaded
    ''' handler calls it with the first key before LoadComboItems runs.
    ''' </summary>
    Private Sub PopulateCountryLanguage(ByVal sender As String)

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            cboCountry.Items.Clear()
            ' Keys are compared as exact strings.
            If sender = StringDecoder.GetString(1203340776) Then
                cboCountry.Items.Clear()
                cboCountry.Items.Add(StringDecoder.GetString(1203311161))
                cboCountry.Items.Add(StringDecoder.GetString(1203311567))
                cboCountry.Items.Add(StringDecoder.GetString(1203311582))
                cboCountry.Items.Add(StringDecoder.GetString(1203311587))
                cboCountry.Items.Add(StringDecoder.GetString(1203311606))
                cboCountry.Items.Add(StringDecoder.GetString(1203311492))
                cboCountry.Items.Add(StringDecoder.GetString(1203311497))
                cboCountry.Items.Add(StringDecoder.GetString(1203341545))
                cboCountry.Text = StringDecoder.GetString(1203341545)
            ElseIf sender = StringDecoder.GetString(1203340676) Then
                cboCountry.Items.Clear()
                cboCountry.Items.Add(StringDecoder.GetString(1203348678))
                cboCountry.Items.Add(StringDecoder.GetString(1203348692))
                cboCountry.Items.Add(StringDecoder.GetString(1203348696))
                cboCountry.Items.Add(StringDecoder.GetString(1203348719))
                cboCountry.Text = StringDecoder.GetString(1203348678)
            ElseIf sender = StringDecoder.GetString(1203340685) Then
                cboCountry.Items.Clear()
                cboCountry.Items.Add(StringDecoder.GetString(1203348735))
                cboCountry.Items.Add(StringDecoder.GetString(1203348620))
                cboCountry.Items.Add(StringDecoder.GetString(1203348626))
                cboCountry.Items.Add(StringDecoder.GetString(1203348652))
                cboCountry.Items.Add(StringDecoder.GetString(1203348659))
                cboCountry.Items.Add(StringDecoder.GetString(1203348551))
                cboCountry.Items.Add(StringDecoder.GetString(1203348555))
                cboCountry.Items.Add(StringDecoder.GetString(1203348568))
                cboCountry.Items.Add(StringDecoder.GetString(1203348590))
                cboCountry.Items.Add(StringDecoder.GetString(1203348595))
                cboCountry.Items.Add(StringDecoder.GetString(1203348480))
                cboCountry.Items.Add(StringDecoder.GetString(1203348502))
                cboCountry.Items.Add(StringDecoder.GetString(1203348516))
                cboCountry.Items.Add(StringDecoder.GetString(1203348521))
                cboCountry.Items.Add(StringDecoder.GetString(1203348543))
                cboCountry.Items.Add(StringDecoder.GetString(1203348941))
                cboCountry.Items.Add(StringDecoder.GetString(1203348962))
                cboCountry.Items.Add(StringDecoder.GetString(1203348977))
                cboCountry.Items.Add(StringDecoder.GetString(1203348871))
                cboCountry.Items.Add(StringDecoder.GetString(1203348892))
                cboCountry.Items.Add(StringDecoder.GetString(1203348898))
                cboCountry.Items.Add(StringDecoder.GetString(1203348912))
                cboCountry.Items.Add(StringDecoder.GetString(1203348806))
                cboCountry.Items.Add(StringDecoder.GetString(1203348811))
                cboCountry.Items.Add(StringDecoder.GetString(1203348827))
                cboCountry.Items.Add(StringDecoder.GetString(1203348843))
                cboCountry.Items.Add(StringDecoder.GetString(1203348863))
                cboCountry.Items.Add(StringDecoder.GetString(1203348749))
                cboCountry.Items.Add(StringDecoder.GetString(1203348769))
                cboCountry.Items.Add(StringDecoder.GetString(1203348784))
                cboCountry.Text = StringDecoder.GetString(1203348735)
            ElseIf sender = StringDecoder.GetString(1203340690) Then
                cboCountry.Items.Clear()
                cboCountry.Items.Add(StringDecoder.GetString(1203349186))
                cboCountry.Items.Add(StringDecoder.GetString(1203349206))
                cboCountry.Items.Add(StringDecoder.GetString(1203349223))
                cboCountry.Items.Add(StringDecoder.GetString(1203349238))
                cboCountry.Items.Add(StringDecoder.GetString(1203349242))
                cboCountry.Items.Add(StringDecoder.GetString(1203349134))
                cboCountry.Items.Add(StringDecoder.GetString(1203349150))
                cboCountry.Items.Add(StringDecoder.GetString(1203349155))
                cboCountry.Items.Add(StringDecoder.GetString(1203349175))
                cboCountry.Items.Add(StringDecoder.GetString(1203349060))
                cboCountry.Items.Add(StringDecoder.GetString(1203349078))
                cboCountry.Items.Add(StringDecoder.GetString(1203349083))
                cboCountry.Items.Add(StringDecoder.GetString(1203349102))
                cboCountry.Items.Add(StringDecoder.GetString(1203349116))
                cboCountry.Items.Add(StringDecoder.GetString(1203348995))
                cboCountry.Items.Add(StringDecoder.GetString(1203349014))
                cboCountry.Items.Add(StringDecoder.GetString(1203349018))
                cboCountry.Items.Add(StringDecoder.GetString(1203349033))
                cboCountry.Items.Add(StringDecoder.GetString(1203349051))
                cboCountry.Items.Add(StringDecoder.GetString(1203349455))
                cboCountry.Items.Add(StringDecoder.GetString(1203349468))
                cboCountry.Items.Add(StringDecoder.GetString(1203349487))
                cboCountry.Items.Add(StringDecoder.GetString(1203349503))
                cboCountry.Items.Add(StringDecoder.GetString(1203349391))
                cboCountry.Items.Add(StringDecoder.GetString(1203349395))
                cboCountry.Items.Add(StringDecoder.GetString(1203349410))
                cboCountry.Items.Add(StringDecoder.GetString(1203349431))
                cboCountry.Items.Add(StringDecoder.GetString(1203349322))
                cboCountry.Items.Add(StringDecoder.GetString(1203349336))
                cboCountry.Text = StringDecoder.GetString(1203349155)
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current controls and shows the confirmation only when SaveFailed stayed False. An
    ''' exception thrown by Save_xmlFile outside its own Try, such as the file failing to open,
    ''' lands in this Catch, so no message appears then either.
    ''' </summary>
    Private Sub Update_BtnClick(sender As Object, e As System.Windows.RoutedEventArgs) Handles bUpdate.Click

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            Call Save_xmlFile()
            If Not SaveFailed Then Call MsgBox(StringDecoder.GetString(1203256708), MsgBoxStyle.OkOnly)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Resets the fields in memory and redisplays them without touching the file; the reset reaches
    ''' the file only when a later Update or Return saves. The picture path, gender value,
    ''' combo-start value, user name, stored password and level keep their values.
    ''' </summary>
    Private Sub ReSetClick(sender As Object, e As System.Windows.RoutedEventArgs) Handles bReset.Click

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            ' Nothing gives strings Nothing, dates Date.MinValue, numbers 0 and Booleans False.
            ' LoadReadData then shows the default dates, the first item in most combos, item 1 in
            ' CDatabasesize, REasy and the default data path, and it leaves the currency radios
            ' unchanged.
            CustomerMarketID = Nothing
            CustomerMarketName = Nothing
            CustomerMarketCompanyStartingDate = Nothing
            CustomerMarketStaffAge = Nothing
            CustomerMarketOwnedByMe = Nothing
            CustomerMarketStaffNationality = Nothing
            CustomerMarketCountry = Nothing
            CustomerMarketContinent = Nothing
            CustomerMarketNoOfStaffType = Nothing
            CustomerMarketHaveStaff = Nothing
            CustomerMarketUserPicture = Nothing
            CustomerMarketUserPictureURL = Nothing
            CustomerMarketScoreFrequency = Nothing
            CustomerMarketScoreStartingDate = Nothing
            CustomerMarketEnableAutoSave = True
            CustomerMarketEnablePopulateCombo = True
            CustomerMarketDefaultDataDir = True
            ' CStr(True) gives "True", which LoadReadData looks up among the cboFrequency items.
            ' With no match, the current cboFrequency choice stays.
            CustomerMarketLocateDefaultDataDir = CStr(True)
            CustomerMarketEnableLoadDefaultData = False

            Call LoadReadData()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Sets initial picker dates, fills the lists, shows the cUserPref panel, then loads from one
    ''' of two sources chosen by o.rp. The file source enables every listed control. The o source
    ''' disables the date, radio, data-path and account controls, the same set Return_Click
    ''' disables.
    ''' </summary>
    Private Sub User_Preference_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' These defaults remain when the file is missing, because LoadReadData then never runs.
        DAge.SelectedDate = CDate(StringDecoder.GetString(1203256732))
        DStartDate.SelectedDate = (Now.AddDays(-7D))
        lLoad.SelectedIndex = 0
        ' Fills cboCountry before LoadComboItems fills cboContinent; LoadReadData later replaces
        ' this list through the cboContinent selection. Both lists must exist before either loader
        ' runs, because LoadReadData indexes the cboAutoSave and cboFrequency items directly.
        Call PopulateCountryLanguage(StringDecoder.GetString(1203340776))
        Call LoadComboItems()

        cUserPref.Visibility = System.Windows.Visibility.Visible
        CLabelPref.Visibility = System.Windows.Visibility.Collapsed
        cGamePref.Visibility = System.Windows.Visibility.Collapsed
        CLeaderboard.Visibility = System.Windows.Visibility.Collapsed
        ' Only this one value of o.rp selects the file source; any other value reads o through
        ' LoadStaffData.
        If o.rp = StringDecoder.GetString(1203364846) Then
            Call LoadCustomerMarketData_XMLFile()

            ' In this branch every listed control, including DAge and the radios, can be edited.
            ' txtPassword, bChangePassword, cboGender and chkRealDB are not touched in either
            ' branch.
            Me.txtFirstN.IsEnabled = True
            Me.txtSurname.IsEnabled = True
            Me.DAge.IsEnabled = True
            Me.CNat.IsEnabled = True

            Me.cboContinent.IsEnabled = True
            Me.cboCountry.IsEnabled = True
            Me.cboGenre.IsEnabled = True
            Me.txtCName.IsEnabled = True

            Me.RPound.IsEnabled = True
            Me.RDollar.IsEnabled = True
            Me.REuro.IsEnabled = True
            Me.REasy.IsEnabled = True
            Me.RNormal.IsEnabled = True
            Me.RHard.IsEnabled = True

            Me.cboHaveArtists.IsEnabled = True
            Me.CDatabasesize.IsEnabled = True
            Me.cbkDefaultData.IsEnabled = True
            Me.txtDataDir.IsEnabled = True
            Me.bBrowse.IsEnabled = True
            Me.DStartDate.IsEnabled = True

            Me.REnable.IsEnabled = True
            Me.RDisable.IsEnabled = True
            Me.cboAutoSave.IsEnabled = True
            Me.cboFrequency.IsEnabled = True
            Me.txtUsername.IsEnabled = True
            Me.bReset.IsEnabled = True
        Else
            Call LoadStaffData()

            Me.txtFirstN.IsEnabled = True
            Me.txtSurname.IsEnabled = True
            Me.DAge.IsEnabled = False
            Me.CNat.IsEnabled = True

            Me.cboContinent.IsEnabled = True
            Me.cboCountry.IsEnabled = True
            Me.cboGenre.IsEnabled = True
            Me.txtCName.IsEnabled = True

            Me.RPound.IsEnabled = False
            Me.RDollar.IsEnabled = False
            Me.REuro.IsEnabled = False
            Me.REasy.IsEnabled = False
            Me.RNormal.IsEnabled = False
            Me.RHard.IsEnabled = False

            Me.cboHaveArtists.IsEnabled = False
            Me.CDatabasesize.IsEnabled = False
            Me.cbkDefaultData.IsEnabled = False
            Me.txtDataDir.IsEnabled = False
            Me.bBrowse.IsEnabled = False
            Me.DStartDate.IsEnabled = False

            Me.REnable.IsEnabled = True
            Me.RDisable.IsEnabled = True
            Me.cboAutoSave.IsEnabled = False
            Me.cboFrequency.IsEnabled = False
            Me.txtUsername.IsEnabled = False
            Me.bReset.IsEnabled = False
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick a file, starting in the application base directory. Only the text box
    ''' changes until a save copies it into CustomerMarketUserPictureURL. The ShowDialog result is
    ''' not checked, but a cancelled dialog leaves FileName empty, so nothing changes.
    ''' </summary>
    Private Sub Browse_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bBrowse.Click

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim oDlg As New Microsoft.Win32.OpenFileDialog
        Try
            oDlg.Title = StringDecoder.GetString(1203311360)
            oDlg.Filter = StringDecoder.GetString(1203311403)
            oDlg.InitialDirectory = System.AppDomain.CurrentDomain.BaseDirectory
            oDlg.ShowDialog()
            If oDlg.FileName <> String.Empty Then
                ' Puts the chosen file's folder in o.rq and its full path in o.rr, then shows that
                ' full path.
                o.rq = System.IO.Path.GetDirectoryName(oDlg.FileName)
                o.rr = oDlg.FileName
                txtDataDir.Text = String.Empty
                txtDataDir.Text = o.rr
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            oDlg = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' When o.rp equals StringDecoder.GetString(1203364846), it only updates o.rm, o.rl and o.rp
    ''' and returns without saving. Otherwise it locks the same controls as the Loaded handler's o
    ''' branch and copies the editable values into o and BatchProcessor.AccountCodes(0). It then
    ''' saves the file and finally updates o.rp, o.rm and o.rl.
    ''' </summary>
    Private Sub Return_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bReturn.Click

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            If o.rp = StringDecoder.GetString(1203364846) Then
                ' Returns before any control is locked or anything is saved, so in this mode edits
                ' reach the file only through Update_BtnClick.
                o.rm = StringDecoder.GetString(1203364846)
                o.rl = True
                o.rp = StringDecoder.GetString(1203309834)
                Exit Sub
            End If

            Me.txtFirstN.IsEnabled = True
            Me.txtSurname.IsEnabled = True
            Me.DAge.IsEnabled = False
            Me.CNat.IsEnabled = True

            Me.cboContinent.IsEnabled = True
            Me.cboCountry.IsEnabled = True
            Me.cboGenre.IsEnabled = True
            Me.txtCName.IsEnabled = True

            Me.RPound.IsEnabled = False
            Me.RDollar.IsEnabled = False
            Me.REuro.IsEnabled = False
            Me.REasy.IsEnabled = False
            Me.RNormal.IsEnabled = False
            Me.RHard.IsEnabled = False

            Me.cboHaveArtists.IsEnabled = False
            Me.CDatabasesize.IsEnabled = False
            Me.cbkDefaultData.IsEnabled = False
            Me.txtDataDir.IsEnabled = False
            Me.bBrowse.IsEnabled = False
            Me.DStartDate.IsEnabled = False

            Me.REnable.IsEnabled = True
            Me.RDisable.IsEnabled = True
            Me.cboAutoSave.IsEnabled = False
            Me.cboFrequency.IsEnabled = False
            Me.txtUsername.IsEnabled = False
            Me.bReset.IsEnabled = False

            ' Only values that differ are written back into o.
            If o.rw <> txtFirstN.Text Then
                o.rw = txtFirstN.Text
            End If
            If o.rx <> txtSurname.Text Then
                o.rx = txtSurname.Text
            End If

            ' These are the same three strings that LoadStaffData turns back into 1, 3 and 2, so
            ' each radio survives the round trip.
            If RPound.IsChecked = True Then
                o.tf = StringDecoder.GetString(1203311471)
            End If
            If RDollar.IsChecked = True Then
                o.tf = StringDecoder.GetString(1203311480)
            End If
            If REuro.IsChecked = True Then
                o.tf = StringDecoder.GetString(1203311479)
            End If

            ' When the company text differs from o.rz, it goes to both o.rz and element 0 of
            ' BatchProcessor.AccountCodes, the element LoadStaffData reads.
            If o.rz <> txtCName.Text Then
                o.rz = txtCName.Text
                BatchProcessor.AccountCodes(0) = txtCName.Text
            End If

            ' When neither radio is checked, o.sd keeps its value.
            If REnable.IsChecked = True Then
                o.sd = True
            End If
            If RDisable.IsChecked = True Then
                o.sd = False
            End If

            ' The save result is not checked, so the o updates below happen even when SaveFailed
            ' is set.
            Call Save_xmlFile()
            o.rp = StringDecoder.GetString(1203309834)
            o.rm = o.rp
            o.rl = True

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Keeps REnable and RDisable exclusive in code. Unchecking raises Unchecked rather than
    ''' Checked, so the two handlers do not trigger each other in a loop.
    ''' </summary>
    Private Sub REnable_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles REnable.Checked

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            RDisable.IsChecked = False
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of REnable_Checked, keeping REnable and RDisable exclusive.
    ''' </summary>
    Private Sub RDisable_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles RDisable.Checked

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            REnable.IsChecked = False
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Picks a picture, starting in the application base directory, shows its full path in
    ''' txtUserPicture and previews it in IPreview. The path reaches CustomerMarketArtist only when
    ''' Save_xmlFile reads txtUserPicture.
    ''' </summary>
    Private Sub Locate_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bLocateUserPicture.Click

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            Dim odlg As New Microsoft.Win32.OpenFileDialog
            Dim _Image As String = String.Empty
            Dim _image_path As String = String.Empty
            odlg.Title = StringDecoder.GetString(1203311856)
            odlg.Filter = StringDecoder.GetString(1203311754)
            odlg.InitialDirectory = AppDomain.CurrentDomain.BaseDirectory()
            odlg.ShowDialog()
            If odlg.FileName <> String.Empty Then
                _Image = System.IO.Path.GetDirectoryName(odlg.FileName)
                _image_path = odlg.FileName

                txtUserPicture.Text = String.Empty
                txtUserPicture.Text = _image_path
                If _image_path <> String.Empty Then
                    Dim _bitmap_ As System.Windows.Media.Imaging.BitmapImage
                    _bitmap_ = New System.Windows.Media.Imaging.BitmapImage()
                    _bitmap_.BeginInit()
                    ' OpenFileDialog gives a full path, which satisfies UriKind.Absolute.
                    _bitmap_.UriSource = New Uri(odlg.FileName(), UriKind.Absolute)
                    _bitmap_.EndInit()
                    IPreview.Stretch = System.Windows.Media.Stretch.Fill
                    IPreview.Source = _bitmap_

                End If
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Repopulates cboCountry for the newly selected continent. SelectedValue is Nothing while
    ''' cboContinent is being cleared or has no selection; that case returns early, before ToString
    ''' would fail on it.
    ''' </summary>
    Private Sub Combo_Selection_Changed(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboContinent.SelectionChanged

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        If cboContinent.SelectedValue Is Nothing Then
            Exit Sub
        End If
        Dim str As String = cboContinent.SelectedValue.ToString
        Try
            Call PopulateCountryLanguage_(str)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            str = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same body and lists as PopulateCountryLanguage, but called from Combo_Selection_Changed
    ''' whenever the continent selection changes. Identical lists keep LoadReadData's country lookup
    ''' the same whichever method filled cboCountry.
    ''' </summary>
    Private Sub PopulateCountryLanguage_(ByVal sender As String)

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            cboCountry.Items.Clear()
            If sender = StringDecoder.GetString(1203340776) Then
                cboCountry.Items.Clear()
                cboCountry.Items.Add(StringDecoder.GetString(1203311161))
                cboCountry.Items.Add(StringDecoder.GetString(1203311567))
                cboCountry.Items.Add(StringDecoder.GetString(1203311582))
                cboCountry.Items.Add(StringDecoder.GetString(1203311587))
                cboCountry.Items.Add(StringDecoder.GetString(1203311606))
                cboCountry.Items.Add(StringDecoder.GetString(1203311492))
                cboCountry.Items.Add(StringDecoder.GetString(1203311497))
                cboCountry.Items.Add(StringDecoder.GetString(1203341545))
                cboCountry.Text = StringDecoder.GetString(1203341545)
            ElseIf sender = StringDecoder.GetString(1203340676) Then
                cboCountry.Items.Clear()
                cboCountry.Items.Add(StringDecoder.GetString(1203348678))
                cboCountry.Items.Add(StringDecoder.GetString(1203348692))
                cboCountry.Items.Add(StringDecoder.GetString(1203348696))
                cboCountry.Items.Add(StringDecoder.GetString(1203348719))
                cboCountry.Text = StringDecoder.GetString(1203348678)
            ElseIf sender = StringDecoder.GetString(1203340685) Then
                cboCountry.Items.Clear()
                cboCountry.Items.Add(StringDecoder.GetString(1203348735))
                cboCountry.Items.Add(StringDecoder.GetString(1203348620))
                cboCountry.Items.Add(StringDecoder.GetString(1203348626))
                cboCountry.Items.Add(StringDecoder.GetString(1203348652))
                cboCountry.Items.Add(StringDecoder.GetString(1203348659))
                cboCountry.Items.Add(StringDecoder.GetString(1203348551))
                cboCountry.Items.Add(StringDecoder.GetString(1203348555))
                cboCountry.Items.Add(StringDecoder.GetString(1203348568))
                cboCountry.Items.Add(StringDecoder.GetString(1203348590))
                cboCountry.Items.Add(StringDecoder.GetString(1203348595))
                cboCountry.Items.Add(StringDecoder.GetString(1203348480))
                cboCountry.Items.Add(StringDecoder.GetString(1203348502))
                cboCountry.Items.Add(StringDecoder.GetString(1203348516))
                cboCountry.Items.Add(StringDecoder.GetString(1203348521))
                cboCountry.Items.Add(StringDecoder.GetString(1203348543))
                cboCountry.Items.Add(StringDecoder.GetString(1203348941))
                cboCountry.Items.Add(StringDecoder.GetString(1203348962))
                cboCountry.Items.Add(StringDecoder.GetString(1203348977))
                cboCountry.Items.Add(StringDecoder.GetString(1203348871))
                cboCountry.Items.Add(StringDecoder.GetString(1203348892))
                cboCountry.Items.Add(StringDecoder.GetString(1203348898))
                cboCountry.Items.Add(StringDecoder.GetString(1203348912))
                cboCountry.Items.Add(StringDecoder.GetString(1203348806))
                cboCountry.Items.Add(StringDecoder.GetString(1203348811))
                cboCountry.Items.Add(StringDecoder.GetString(1203348827))
                cboCountry.Items.Add(StringDecoder.GetString(1203348843))
                cboCountry.Items.Add(StringDecoder.GetString(1203348863))
                cboCountry.Items.Add(StringDecoder.GetString(1203348749))
                cboCountry.Items.Add(StringDecoder.GetString(1203348769))
                cboCountry.Items.Add(StringDecoder.GetString(1203348784))
                cboCountry.Text = StringDecoder.GetString(1203348735)
            ElseIf sender = StringDecoder.GetString(1203340690) Then
                cboCountry.Items.Clear()
                cboCountry.Items.Add(StringDecoder.GetString(1203349186))
                cboCountry.Items.Add(StringDecoder.GetString(1203349206))
                cboCountry.Items.Add(StringDecoder.GetString(1203349223))
                cboCountry.Items.Add(StringDecoder.GetString(1203349238))
                cboCountry.Items.Add(StringDecoder.GetString(1203349242))
                cboCountry.Items.Add(StringDecoder.GetString(1203349134))
                cboCountry.Items.Add(StringDecoder.GetString(1203349150))
                cboCountry.Items.Add(StringDecoder.GetString(1203349155))
                cboCountry.Items.Add(StringDecoder.GetString(1203349175))
                cboCountry.Items.Add(StringDecoder.GetString(1203349060))
                cboCountry.Items.Add(StringDecoder.GetString(1203349078))
                cboCountry.Items.Add(StringDecoder.GetString(1203349083))
                cboCountry.Items.Add(StringDecoder.GetString(1203349102))
                cboCountry.Items.Add(StringDecoder.GetString(1203349116))
                cboCountry.Items.Add(StringDecoder.GetString(1203348995))
                cboCountry.Items.Add(StringDecoder.GetString(1203349014))
                cboCountry.Items.Add(StringDecoder.GetString(1203349018))
                cboCountry.Items.Add(StringDecoder.GetString(1203349033))
                cboCountry.Items.Add(StringDecoder.GetString(1203349051))
                cboCountry.Items.Add(StringDecoder.GetString(1203349455))
                cboCountry.Items.Add(StringDecoder.GetString(1203349468))
                cboCountry.Items.Add(StringDecoder.GetString(1203349487))
                cboCountry.Items.Add(StringDecoder.GetString(1203349503))
                cboCountry.Items.Add(StringDecoder.GetString(1203349391))
                cboCountry.Items.Add(StringDecoder.GetString(1203349395))
                cboCountry.Items.Add(StringDecoder.GetString(1203349410))
                cboCountry.Items.Add(StringDecoder.GetString(1203349431))
                cboCountry.Items.Add(StringDecoder.GetString(1203349322))
                cboCountry.Items.Add(StringDecoder.GetString(1203349336))
                cboCountry.Text = StringDecoder.GetString(1203349155)
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Checking chkRealDB unchecks cbkDefaultData, and the next handler does the reverse, so at
    ''' most one is checked, though both can be unchecked. LoadReadData depends on this when both
    ''' stored flags are True.
    ''' </summary>
    Private Sub chkRealDB_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles chkRealDB.Checked
        cbkDefaultData.IsChecked = False
    End Sub

    Private Sub cbkDefaultData_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles cbkDefaultData.Checked
        chkRealDB.IsChecked = False
    End Sub

    ''' <summary>
    ''' Clears both the box and the stored value, so the next save cannot match them. It then hashes
    ''' the user name together with whatever is typed next.
    ''' </summary>
    Private Sub ChangePassword_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bChangePassword.Click
        txtPassword.Password = Nothing
        CustomerMarketPasswordForPassword = Nothing
        txtPassword.Focus()
    End Sub

    ''' <summary>
    ''' Each menu item shows one panel and collapses the other three; each of these three handlers
    ''' collapses CLeaderboard.
    ''' </summary>
    Private Sub ListBoxItem1_Selected(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ListBoxItem1.Selected
        cUserPref.Visibility = System.Windows.Visibility.Visible
        CLabelPref.Visibility = System.Windows.Visibility.Collapsed
        cGamePref.Visibility = System.Windows.Visibility.Collapsed
        CLeaderboard.Visibility = System.Windows.Visibility.Collapsed
    End Sub

    Private Sub Menu_Selected(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ListBoxItem2.Selected
        cUserPref.Visibility = System.Windows.Visibility.Collapsed
        CLabelPref.Visibility = System.Windows.Visibility.Visible
        cGamePref.Visibility = System.Windows.Visibility.Collapsed
        CLeaderboard.Visibility = System.Windows.Visibility.Collapsed
    End Sub

    Private Sub ListBoxItem_Selected(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles ListBoxItem3.Selected
        cUserPref.Visibility = System.Windows.Visibility.Collapsed
        CLabelPref.Visibility = System.Windows.Visibility.Collapsed
        cGamePref.Visibility = System.Windows.Visibility.Visible
        CLeaderboard.Visibility = System.Windows.Visibility.Collapsed
    End Sub

End Class
