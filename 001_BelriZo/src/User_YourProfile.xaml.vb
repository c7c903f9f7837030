' Builds a profile view on load. It clears 28 achievement label and icon pairs, fills them
' first-fit from the shared NoticeShown flags, shows the first entry of several shared arrays as
' the user's details and picture, and copies shared auto-save and notification settings into
' controls. The Loaded handler must clear the slots before LoadAchievements runs, because
' LoadSingleAchievement treats an empty label as a free slot, and TotalAchievementsA counts the
' slots filled in that pass. The save button copies the controls back into the same shared
' variables and then shows a message; nothing is written to storage here.
Imports System.Data.OleDb
Imports Xceed
Imports Xceed.Wpf
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Public NotInheritable Class User_YourProfile

    ''' <summary>
    ''' Number of slots filled during the current LoadAchievements pass. LoadAchievements resets it
    ''' to 0 and LoadSingleAchievement adds one per placed name, so it can never exceed 28. For
    ''' example, five true flags give 5, which is then shown in lblTotalAchievements.
    ''' </summary>
    Dim TotalAchievementsA As Integer = 0

    ''' <summary>
    ''' Picks the picture source in three cases. An empty or "Default" setting uses the bundled
    ''' default image, a path that exists on disk uses that file, and any other value falls back to
    ''' the same default. Each case stretches the image to fill the control. On an exception the
    ''' error is logged and the control keeps whatever Source it had.
    ''' </summary>
    Private Sub LoadPicture()
        ' Every method in this class sets the thread to en-US first, because any of them can be
        ' the entry point. This fixes how FormatCurrency, FormatDateTime and CStr render numbers
        ' and dates regardless of the machine's regional settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-us", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-us", True)
        Dim iiPath As String    'The path of the Image
        Dim iiExists As Boolean = False 'Does the Image File Path Exist or Not
        Dim biDefault As BitmapImage = New BitmapImage     'Default Image
        Dim biCeoImage As BitmapImage = New BitmapImage    'Ceo Image
        Dim iiLocal As BitmapImage = New BitmapImage   'Local Ceo Image

        Try
            ' "Default" acts as a stored marker meaning no custom picture, the same as an empty
            ' setting.
            If SettingUserImage = String.Empty Or SettingUserImage = "Default" Then  'If there is not image

                biDefault.BeginInit()
                ' The path is built from the application base directory, so the default image is
                ' found no matter what the process working directory is.
                biDefault.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\resources\Default_User_Image.png", UriKind.Absolute)
                biDefault.EndInit()
                IuserPicture.Stretch = Stretch.Fill
                IuserPicture.Source = biDefault  'Set Image to ImageBox
                ' Clearing the local does not affect the control, which holds its own reference
                ' through Source. Exit Sub still runs the Finally block.
                biDefault = Nothing
                Exit Sub                            'Exit Sub
            End If

            iiPath = SettingUserImage

            ' File.Exists returns False rather than throwing for a missing file, an invalid path
            ' or one the process cannot access, so all of these take the default-image branch.
            If System.IO.File.Exists(iiPath) = True Then
                iiExists = True
            Else
                iiExists = False
            End If

            If iiExists = True Then
                biCeoImage.BeginInit()
                ' UriKind.Absolute needs a rooted path. A relative path that File.Exists resolved
                ' against the working directory makes this constructor throw, and the Catch logs
                ' the error and leaves the picture unchanged.
                biCeoImage.UriSource = New Uri(SettingUserImage, UriKind.Absolute)
                biCeoImage.EndInit()
                IuserPicture.Stretch = Stretch.Fill
                IuserPicture.Source = biCeoImage   'Set Image to ImageBox
                biCeoImage = Nothing
            Else
                iiLocal.BeginInit()
                iiLocal.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & "\resources\Default_User_Image.png", UriKind.Absolute)
                iiLocal.EndInit()
                IuserPicture.Stretch = Stretch.Fill
                IuserPicture.Source = iiLocal    'Set local Image as it failed
                iiLocal = Nothing
            End If

        Catch ex As Exception
            WriteErrorLog("Error: " & ex.Message & " - (" & ex.ToString)
        Finally
            iiExists = Nothing
            iiPath = Nothing
            biDefault = Nothing
            biCeoImage = Nothing
            iiLocal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows index 0 of each shared array in the detail labels and progress bars. Each score
    ''' appears twice: once as a bar value and once as text with an "out of" suffix. Everything sits
    ''' in one Try block, so an empty array or a value that cannot be converted stops the remaining
    ''' assignments at that point, LoadPicture included, and only the error is logged.
    ''' </summary>
    Private Sub LocalUserDetails()  'Set fields to correct values
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-us", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-us", True)
        Try
            lblCeoName.Content = GeneratedNames(0)
            ' ShortDate under the en-US culture set above gives month/day/year order. The label
            ' text ends with " (" as built here.
            lblCeoAge.Content = FormatDateTime(ItemDates(0), DateFormat.ShortDate) & " ("
            lblCeoNationality.Content = BatchProcessor.ItemDescriptions(0)
            lblCeoGender.Content = BatchProcessor.ItemCodes(0)
            ' CInt rounds a fractional score half to even before it reaches the bar, so 7.5 shows
            ' as 8 and 6.5 as 6. The other three bars take CDbl and keep fractions.
            pCeoFinancial.Value = CInt(BaseScores(0))
            pCeoRashness.Value = CDbl(ItemFlags(0))
            pCeoTemprement.Value = CDbl(ItemStock(0))
            pCeoCreativity.Value = CDbl(BatchProcessor.ItemLevels(0))
            ' The financial score is labelled against ten, while rashness, temperament and
            ' creativity are labelled against five through separate resource strings.
            lblCeoFinancial.Content = CStr(BaseScores(0)) & " " & My.Resources.ResourceStrings.OutOfTenText
            lblCeoRashness.Content = CStr(ItemFlags(0)) & " " & My.Resources.ResourceStrings.OutOfFiveText
            lblCeoTemprement.Content = CStr(ItemStock(0)) & " " & My.Resources.ResourceStrings.OutOfFiveText
            lblCeoCreativity.Content = CStr(BatchProcessor.ItemLevels(0)) & " " & My.Resources.ResourceStrings.OutOfFiveText
            lblCeoPoints.Content = ItemCharges(0)
            ' FormatCurrency follows the en-US culture set at the top, so 1234.5 is shown as
            ' "$1,234.50".
            lblMoney.Content = FormatCurrency(ItemWeights(0))
            lblSalary.Content = FormatCurrency(ItemValues(0))
            ' The picture is loaded last and is reached only if every assignment above succeeded.
            LoadPicture()


        Catch ex As Exception
            WriteErrorLog("Error: " & ex.Message & " - (" & ex.ToString)
        Finally

        End Try

    End Sub


    ''' <summary>
    ''' Tests 29 shared flags in a fixed order and passes the text for each true flag to
    ''' LoadSingleAchievement, so the If order decides which slot each name lands in. Flag pairs
    ''' 13/14, 15/16, 17/18, 25/26 and 27/28 share a text, so the same name can appear twice. Flags
    ''' 11, 12 and 29 pass literal English strings instead of resource text. There are 29 flags but
    ''' 28 slots, so if every flag is true the last name finds no free slot and is not counted.
    ''' </summary>
    Private Sub LoadAchievements()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-us", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-us", True)

        Try
            ' The count is reset on each pass, but the slots are not cleared here. Calling this
            ' without ClearInformation first would leave the earlier names in place and push new
            ' ones into later slots.
            TotalAchievementsA = 0
            If NoticeShown01 Then '1
                LoadSingleAchievement(My.Resources.ResourceStrings.CompanyCreatedText)
            End If
            If NoticeShown02 Then '2
                LoadSingleAchievement(My.Resources.ResourceStrings.DismissCeoText)
            End If
            If NoticeShown03 Then '3
                LoadSingleAchievement(My.Resources.ResourceStrings.HireCeoText)
            End If
            If NoticeShown04 Then '4
                LoadSingleAchievement(My.Resources.ResourceStrings.ShareOfferText)
            End If
            If NoticeShown05 Then '5
                LoadSingleAchievement(My.Resources.ResourceStrings.CompanyLaunchText)
            End If
            If NoticeShown06 Then '6
                LoadSingleAchievement(My.Resources.ResourceStrings.SoldCompanyText)
            End If
            If NoticeShown07 Then '7
                LoadSingleAchievement(My.Resources.ResourceStrings.AdvertisementCreatedText)
            End If
            If NoticeShown08 Then '8
                LoadSingleAchievement(My.Resources.ResourceStrings.FinancialEventText)
            End If
            If NoticeShown09 Then '9
                LoadSingleAchievement(My.Resources.ResourceStrings.StartProductDevelopmentEventText)
            End If
            If NoticeShown10 Then '10
                LoadSingleAchievement(My.Resources.ResourceStrings.BankSwitchText)
            End If
            If NoticeShown11 Then    '11
                LoadSingleAchievement("New Product")
            End If
            If NoticeShown12 Then    '12
                LoadSingleAchievement("New Service")
            End If
            If NoticeShown13 Then   '13
                LoadSingleAchievement(My.Resources.ResourceStrings.CourageCalmText)
            End If
            If NoticeShown14 Then   '14
                LoadSingleAchievement(My.Resources.ResourceStrings.CourageCalmText)
            End If
            If NoticeShown15 Then  '15
                LoadSingleAchievement(My.Resources.ResourceStrings.OpponentFireText)
            End If
            If NoticeShown16 Then  '16
                LoadSingleAchievement(My.Resources.ResourceStrings.OpponentFireText)
            End If
            If NoticeShown17 Then    '17
                LoadSingleAchievement(My.Resources.ResourceStrings.OpponentPrText)
            End If
            If NoticeShown18 Then    '18
                LoadSingleAchievement(My.Resources.ResourceStrings.OpponentPrText)
            End If
            If NoticeShown19 Then   '19
                LoadSingleAchievement(My.Resources.ResourceStrings.FailCeoText)
            End If
            If NoticeShown20 Then  '20
                LoadSingleAchievement(My.Resources.ResourceStrings.KearnReputationText)
            End If
            If NoticeShown21 Then '21
                LoadSingleAchievement(My.Resources.ResourceStrings.KearnFreebieText)
            End If
            If NoticeShown22 Then    '22
                LoadSingleAchievement(My.Resources.ResourceStrings.ViciousLinkText)
            End If
            If NoticeShown23 Then  '23
                LoadSingleAchievement(My.Resources.ResourceStrings.InvestmentChancePass)
            End If
            If NoticeShown24 Then  '24
                LoadSingleAchievement(My.Resources.ResourceStrings.InvestmentChanceFail)
            End If
            If NoticeShown25 Then  '25
                LoadSingleAchievement(My.Resources.ResourceStrings.LoanBankcruptText)
            End If
            If NoticeShown26 Then  '26
                LoadSingleAchievement(My.Resources.ResourceStrings.LoanBankcruptText)
            End If
            If NoticeShown27 Then '27
                LoadSingleAchievement(My.Resources.ResourceStrings.StockPlummetText)
            End If
            If NoticeShown28 Then '28
                LoadSingleAchievement(My.Resources.ResourceStrings.StockPlummetText)
            End If
            If NoticeShown29 Then '29
                LoadSingleAchievement("New Achievement")
            End If


            ' Builds the summary from TotalText, the count and AchievementsText, joined by single
            ' spaces. It runs only if no flag check threw.
            lblTotalAchievements.Content = My.Resources.ResourceStrings.TotalText & " " & CStr(TotalAchievementsA) & " " & My.Resources.ResourceStrings.AchievementsText
        Catch ex As Exception
            WriteErrorLog("Error: " & ex.Message & " - (" & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Places one name in the first slot, scanning 1 to 28, whose label reads as empty. It then
    ''' shows that slot's icon and increments TotalAchievementsA. When all 28 labels hold text, the
    ''' name is dropped silently and the count is unchanged. An empty name is written and counted,
    ''' but its slot still reads as empty, so the next call reuses that slot while the count stays
    ''' one higher than the visible names.
    ''' </summary>
    Private Sub LoadSingleAchievement(ByVal strAchievementName As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-us", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-us", True)

        ' Once a slot is taken, this flag makes every later check skip, so each call fills at most
        ' one slot.
        Dim bAllocated As Boolean = False   'If found Slot to put

        Try
            If bAllocated = False Then
                ' CStr of a label with no content gives Nothing, which VB compares as equal to
                ' String.Empty, so an unset label also counts as free. For example, with slots 1
                ' and 2 filled and slot 3 empty, the name goes into slot 3 and the count rises by
                ' one.
                If CStr(lblAchieve1.Content) = String.Empty Then  'If empty
                    lblAchieve1.Content = strAchievementName    'Write
                    IAchieve1.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve2.Content) = String.Empty Then  'If empty
                    lblAchieve2.Content = strAchievementName    'Write
                    IAchieve2.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve3.Content) = String.Empty Then  'If empty
                    lblAchieve3.Content = strAchievementName    'Write
                    IAchieve3.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve4.Content) = String.Empty Then  'If empty
                    lblAchieve4.Content = strAchievementName    'Write
                    IAchieve4.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve5.Content) = String.Empty Then  'If empty
                    lblAchieve5.Content = strAchievementName    'Write
                    IAchieve5.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve6.Content) = String.Empty Then  'If empty
                    lblAchieve6.Content = strAchievementName    'Write
                    IAchieve6.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve7.Content) = String.Empty Then  'If empty
                    lblAchieve7.Content = strAchievementName    'Write
                    IAchieve7.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve8.Content) = String.Empty Then  'If empty
                    lblAchieve8.Content = strAchievementName    'Write
                    IAchieve8.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve9.Content) = String.Empty Then  'If empty
                    lblAchieve9.Content = strAchievementName    'Write
                    IAchieve9.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve10.Content) = String.Empty Then  'If empty
                    lblAchieve10.Content = strAchievementName    'Write
                    IAchieve10.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve11.Content) = String.Empty Then  'If empty
                    lblAchieve11.Content = strAchievementName    'Write
                    IAchieve11.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve12.Content) = String.Empty Then  'If empty
                    lblAchieve12.Content = strAchievementName    'Write
                    IAchieve12.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve13.Content) = String.Empty Then  'If empty
                    lblAchieve13.Content = strAchievementName    'Write
                    IAchieve13.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve14.Content) = String.Empty Then  'If empty
                    lblAchieve14.Content = strAchievementName    'Write
                    IAchieve14.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve15.Content) = String.Empty Then  'If empty
                    lblAchieve15.Content = strAchievementName    'Write
                    IAchieve15.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve16.Content) = String.Empty Then  'If empty
                    lblAchieve16.Content = strAchievementName    'Write
                    IAchieve16.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve17.Content) = String.Empty Then  'If empty
                    lblAchieve17.Content = strAchievementName    'Write
                    IAchieve17.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve18.Content) = String.Empty Then  'If empty
                    lblAchieve18.Content = strAchievementName    'Write
                    IAchieve18.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve19.Content) = String.Empty Then  'If empty
                    lblAchieve19.Content = strAchievementName    'Write
                    IAchieve19.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve20.Content) = String.Empty Then  'If empty
                    lblAchieve20.Content = strAchievementName    'Write
                    IAchieve20.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve21.Content) = String.Empty Then  'If empty
                    lblAchieve21.Content = strAchievementName    'Write
                    IAchieve21.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve22.Content) = String.Empty Then  'If empty
                    lblAchieve22.Content = strAchievementName    'Write
                    IAchieve22.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve23.Content) = String.Empty Then  'If empty
                    lblAchieve23.Content = strAchievementName    'Write
                    IAchieve23.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve24.Content) = String.Empty Then  'If empty
                    lblAchieve24.Content = strAchievementName    'Write
                    IAchieve24.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve25.Content) = String.Empty Then  'If empty
                    lblAchieve25.Content = strAchievementName    'Write
                    IAchieve25.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve26.Content) = String.Empty Then  'If empty
                    lblAchieve26.Content = strAchievementName    'Write
                    IAchieve26.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            If bAllocated = False Then
                If CStr(lblAchieve27.Content) = String.Empty Then  'If empty
                    lblAchieve27.Content = strAchievementName    'Write
                    IAchieve27.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

            ' This is the last slot. If it is also filled, the scan ends without placing the name.
            If bAllocated = False Then
                If CStr(lblAchieve28.Content) = String.Empty Then  'If empty
                    lblAchieve28.Content = strAchievementName    'Write
                    IAchieve28.Visibility = Visibility.Visible  'Visible
                    bAllocated = True
                    TotalAchievementsA = TotalAchievementsA + 1
                End If
            End If

        Catch ex As Exception
            WriteErrorLog("Error: " & ex.Message & " - (" & ex.ToString)
        Finally
            bAllocated = False
        End Try
    End Sub

    ''' <summary>
    ''' Copies the shared auto-save and notification settings into their controls. Frequency is
    ''' stored as text and mapped to a drop-down index. This mapping must stay in step with the
    ''' reverse mapping in bSaveChanges_Click and with the item order of cboFrequency.
    ''' </summary>
    Private Sub LoadSettings()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-us", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-us", True)

        Try
            If LocalUserAutoSave Then  'If enabled
                chkAutoSave.IsChecked = True    'tick
            ElseIf LocalUserAutoSave = False Then  'if disabled
                chkAutoSave.IsChecked = False   'Untick
            Else    'if neither
                chkAutoSave.IsChecked = False   'Untick
            End If

            ' Only the exact strings "Hourly", "Daily" and "Weekly" are matched. Any other value
            ' leaves SelectedIndex as it was.
            Select Case LocalUserAutoSaveFrequency 'Convert from String to Drop-Down Index
                Case "Hourly"
                    cboFrequency.SelectedIndex = 0  'Index Zero
                Case "Daily"
                    cboFrequency.SelectedIndex = 1  'Index One
                Case "Weekly"
                    cboFrequency.SelectedIndex = 2  'Index Two
            End Select

            ' The stored name is shown unchanged, including an empty one.
            txtSavedname.Text = LocalUserAutoSaveName    'Set AutoSave Name

            If LocalUserShowNotifications Then 'If enabled
                chkNotifications.IsChecked = True   'tick
            ElseIf LocalUserShowNotifications = False Then 'if disabled
                chkNotifications.IsChecked = False  'Untick
            Else    'if neither
                chkNotifications.IsChecked = False  'Untick
            End If
        Catch ex As Exception
            WriteErrorLog("Error: " & ex.Message & " - (" & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Writes the control values back into the shared settings variables and then shows a message.
    ''' Any exception is logged and skips the message.
    ''' </summary>
    Private Sub bSaveChanges_Click(sender As Object, e As RoutedEventArgs) Handles bSaveChanges.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-us", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-us", True)
        Try
            'These only change the variables which are used by other codes.
            If chkAutoSave.IsChecked = True Then
                LocalUserAutoSave = True
            Else : LocalUserAutoSave = False
            End If

            ' Index 0 to 2 maps back to the three frequency strings. With no selection,
            ' SelectedIndex is -1 and the previous frequency is kept.
            Select Case cboFrequency.SelectedIndex
                Case 0
                    LocalUserAutoSaveFrequency = "Hourly"
                Case 1
                    LocalUserAutoSaveFrequency = "Daily"
                Case 2
                    LocalUserAutoSaveFrequency = "Weekly"
            End Select

            ' The text box value is copied as typed, and an empty name is accepted.
            LocalUserAutoSaveName = txtSavedname.Text  'Name Change

            If chkNotifications.IsChecked = True Then
                LocalUserShowNotifications = True
            Else : LocalUserShowNotifications = False
            End If

            ' The message appears only after every assignment above has succeeded.
            MsgBox(My.Resources.ResourceStrings.UnsavedSettingsText, MsgBoxStyle.OkOnly)

        Catch ex As Exception
            WriteErrorLog("Error: " & ex.Message & " - (" & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every Loaded event, which WPF can raise more than once if the control is added to
    ''' the visual tree again. Because the slots are reset first, each load rebuilds the profile
    ''' from scratch instead of adding to the previous pass.
    ''' </summary>
    Private Sub ClearInformation(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-us", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-us", True)
        Try
            ' Empty labels are what LoadSingleAchievement looks for, so this clearing must come
            ' before LoadAchievements.
            lblAchieve1.Content = String.Empty
            lblAchieve2.Content = String.Empty
            lblAchieve3.Content = String.Empty
            lblAchieve4.Content = String.Empty
            lblAchieve5.Content = String.Empty
            lblAchieve6.Content = String.Empty
            lblAchieve7.Content = String.Empty
            lblAchieve8.Content = String.Empty
            lblAchieve9.Content = String.Empty
            lblAchieve10.Content = String.Empty
            lblAchieve11.Content = String.Empty
            lblAchieve12.Content = String.Empty
            lblAchieve13.Content = String.Empty
            lblAchieve14.Content = String.Empty
            lblAchieve15.Content = String.Empty
            lblAchieve16.Content = String.Empty
            lblAchieve17.Content = String.Empty
            lblAchieve18.Content = String.Empty
            lblAchieve19.Content = String.Empty
            lblAchieve20.Content = String.Empty
            lblAchieve21.Content = String.Empty
            lblAchieve22.Content = String.Empty
            lblAchieve23.Content = String.Empty
            lblAchieve24.Content = String.Empty
            lblAchieve25.Content = String.Empty
            lblAchieve26.Content = String.Empty
            lblAchieve27.Content = String.Empty
            lblAchieve28.Content = String.Empty

            ' Hidden keeps each icon's layout space, so empty slots stay in place rather than
            ' collapsing the grid.
            IAchieve1.Visibility = Visibility.Hidden
            IAchieve2.Visibility = Visibility.Hidden
            IAchieve3.Visibility = Visibility.Hidden
            IAchieve4.Visibility = Visibility.Hidden
            IAchieve5.Visibility = Visibility.Hidden
            IAchieve6.Visibility = Visibility.Hidden
            IAchieve7.Visibility = Visibility.Hidden
            IAchieve8.Visibility = Visibility.Hidden
            IAchieve9.Visibility = Visibility.Hidden
            IAchieve10.Visibility = Visibility.Hidden
            IAchieve11.Visibility = Visibility.Hidden
            IAchieve12.Visibility = Visibility.Hidden
            IAchieve13.Visibility = Visibility.Hidden
            IAchieve14.Visibility = Visibility.Hidden
            IAchieve15.Visibility = Visibility.Hidden
            IAchieve16.Visibility = Visibility.Hidden
            IAchieve17.Visibility = Visibility.Hidden
            IAchieve18.Visibility = Visibility.Hidden
            IAchieve19.Visibility = Visibility.Hidden
            IAchieve20.Visibility = Visibility.Hidden
            IAchieve21.Visibility = Visibility.Hidden
            IAchieve22.Visibility = Visibility.Hidden
            IAchieve23.Visibility = Visibility.Hidden
            IAchieve24.Visibility = Visibility.Hidden
            IAchieve25.Visibility = Visibility.Hidden
            IAchieve26.Visibility = Visibility.Hidden
            IAchieve27.Visibility = Visibility.Hidden
            IAchieve28.Visibility = Visibility.Hidden

            ' LocalUserDetails and LoadSettings do not depend on the achievement slots. Each logs
            ' its own errors, so a failure in one still lets the next one run.
            LoadAchievements()
            LocalUserDetails()
            LoadSettings()
        Catch ex As Exception
            WriteErrorLog("Error: " & ex.Message & " - (" & ex.ToString)
        Finally

        End Try
    End Sub

End Class
