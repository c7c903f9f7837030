' Runs a multi-step new-game wizard in one window that holds five canvases: OverlayCanvas,
' ButtonCanvas, PatternCanvas, FooterCanvas and LeaderboardCanvas. The Loaded handler shows
' OverlayCanvas first. Each Next handler checks the current panel's fields, then makes the next
' canvas visible. The Back handlers switch to an earlier canvas without any checks. Every panel
' switch in this file leaves exactly one canvas visible, which lets HandleReturnKey work out the
' current step from visibility alone. Browse and selection handlers store picked paths in
' GameState and load image previews. Every close button sets GameState.onclick_cancel before
' closing. Most handlers first reset the thread culture from a resource string, and they log
' exceptions through ErrorLogger instead of rethrowing them.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public Class frmNewgame_popup
    Inherits Window

#Region "textbox"
    ''' <summary>
    ''' Refills dependent items through PopulateItemsByKey using the combo's SelectedValue. It then
    ''' shows PasswordLabel only while nothing is selected. CStr(Nothing) gives an empty string, so
    ''' having no selection counts as empty.
    ''' </summary>
    Private Sub OnFolderSelectionChanged(ByVal e As Object, ByVal [as] As SelectionChangedEventArgs) Handles LanguageComboBox.SelectionChanged

        ' Resetting both cultures at the start of each handler makes parsing, formatting and
        ' resource lookups in that handler use the configured culture, whatever state the thread
        ' was in. The second argument True lets user overrides apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Dim text As String = Convert.ToString(Me.LanguageComboBox.SelectedValue)
        Try
            Call PopulateItemsByKey(text)

            If CStr(Me.LanguageComboBox.SelectedItem) = String.Empty Then
                Me.PasswordLabel.Visibility = Visibility.Visible
            Else
                Me.PasswordLabel.Visibility = Visibility.Hidden
            End If
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally
            text = Nothing
        End Try
    End Sub
#End Region

#Region "checkbox"
    ''' <summary>
    ''' Together with ClearSecondCheck, keeps EnableCheck and PatternCheck mutually exclusive.
    ''' Setting IsChecked to False raises Unchecked, not Checked, so the two handlers do not trigger
    ''' each other.
    ''' </summary>
    Private Sub ClearFirstCheck(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles EnableCheck.Checked

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Me.PatternCheck.IsChecked = False
    End Sub

    Private Sub ClearSecondCheck(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles PatternCheck.Checked

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Me.EnableCheck.IsChecked = False
    End Sub

#End Region

#Region "button"

    ''' <summary>
    ''' Lets the user pick a texture file, starting in a subfolder of the application directory. The
    ''' ShowDialog result is ignored. A cancelled dialog leaves FileName empty, so the state stays
    ''' unchanged.
    ''' </summary>
    Private Sub BrowseForImage(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles browseButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Dim ofdialog As New Microsoft.Win32.OpenFileDialog
        Try
            With ofdialog
                .Title = StringResources.GetString(1203311360)
                .Filter = StringResources.GetString(1203311403)
                .InitialDirectory = AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203311836)

                .ShowDialog()

                If ofdialog.FileName <> String.Empty Then
                    ' Both GameState fields are overwritten only when a file was actually chosen.
                    ' Other parts of the program read them after this dialog.
                    GameState.current_folder_gb = System.IO.Path.GetDirectoryName(ofdialog.FileName)
                    GameState.current_file_textures_gb = ofdialog.FileName
                    ' Clearing the box first makes the Text property change even when the same
                    ' file is picked again.
                    Me.RegionBox.Text = String.Empty
                    Me.RegionBox.Text = GameState.current_file_textures_gb

                    ' The chosen folder is compared as a plain string against two fixed subfolders
                    ' of the application directory, with no path normalization. A file from the
                    ' first subfolder checks NewsletterCheck. A file from the second checks
                    ' AgreeCheck. Any other location clears both. SaveNewGameEntry later branches
                    ' on AgreeCheck.
                    If System.IO.Path.GetDirectoryName(ofdialog.FileName) = AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203311104) Then
                        Me.NewsletterCheck.IsChecked = True
                        Me.AgreeCheck.IsChecked = False
                    ElseIf System.IO.Path.GetDirectoryName(ofdialog.FileName) = AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203311261) Then
                        Me.NewsletterCheck.IsChecked = False
                        Me.AgreeCheck.IsChecked = True
                    Else
                        Me.NewsletterCheck.IsChecked = False
                        Me.AgreeCheck.IsChecked = False
                    End If
                End If
            End With
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally
            ofdialog = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Picks a preview picture from anywhere, starting in the application directory. It shows the
    ''' full path in NicknameBox and loads the picture into AvatarImage.
    ''' </summary>
    Private Sub BrowseForPreviewImage(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles locateUserPictureButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Dim ofdialog As New Microsoft.Win32.OpenFileDialog
        Dim current_folder As String = String.Empty
        Dim current_file As String = String.Empty

        Try
            With ofdialog
                .Title = StringResources.GetString(1203311856)
                .Filter = StringResources.GetString(1203311754)
                .InitialDirectory = AppDomain.CurrentDomain.BaseDirectory
                .ShowDialog()

                If .FileName <> String.Empty Then
                    current_folder = System.IO.Path.GetDirectoryName(ofdialog.FileName)
                    current_file = ofdialog.FileName
                    Me.NicknameBox.Text = String.Empty
                    Me.NicknameBox.Text = current_file
                    Dim test1 As New BitmapImage()
                    test1.BeginInit()
                    ' UriKind.Absolute requires a rooted path, which the dialog's FileName
                    ' provides. A bad path or an unreadable image throws, and the exception is
                    ' logged by the Catch below.
                    test1.UriSource = New Uri(current_file, UriKind.Absolute)
                    test1.EndInit()

                    'set image source
                    Me.AvatarImage.Stretch = Stretch.Fill
                    Me.AvatarImage.Source = test1
                    ' The tooltip comes from a fixed entry of GameState.link_files, not from the
                    ' picked file.
                    Me.AvatarImage.ToolTip = GameState.link_files(ResourceKeys.IntValueTwo)
                    test1 = Nothing
                End If

            End With
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally
            ofdialog = Nothing
            current_folder = Nothing
            current_file = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows the pattern image that matches the selected difficulty item, and toggles
    ''' ServerSelectLabel when the selection is empty.
    ''' </summary>
    Private Sub UpdatePreviewForSelection(ByVal e As Object, ByVal [as] As SelectionChangedEventArgs) Handles DifficultyComboBox.SelectionChanged

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Dim i As Integer = 0
        Try
            ' SelectionChanged can fire while the window is still being built. The image lookup
            ' therefore runs only after Loaded, when GameState has been filled.
            If Me.IsLoaded = True Then
                ' In VB a string compared with Nothing is treated as empty, so this skips both the
                ' no-selection case and an empty item.
                If CStr(Me.DifficultyComboBox.SelectedItem) <> Nothing Then
                    ' Linear search over indices 0 to 200 that stops at the first match. Both
                    ' GameState arrays must reach index 200 whenever no earlier entry matches, or
                    ' the out-of-range exception is caught and logged. If nothing matches, the
                    ' previous image stays.
                    For i = 0 To 200
                        ' ProperCase on both sides makes the match ignore letter case. For
                        ' example, "stone" and "STONE" both become "Stone" and match.
                        If StrConv(GameState.link_pattern_material(i), VbStrConv.ProperCase) = StrConv(CStr(Me.DifficultyComboBox.SelectedItem), VbStrConv.ProperCase) Then
                            Dim test1 As New BitmapImage()
                            test1.BeginInit()
                            ' The image path is the application directory, then a fixed subfolder,
                            ' then the file name stored at the same index as the matched material.
                            test1.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203311618) & GameState.name_pattern_image(i), UriKind.Absolute)
                            test1.EndInit()
                            'set image source
                            Me.PatternImage.Stretch = Stretch.Fill
                            Me.PatternImage.Source = test1
                            Me.PatternImage.ToolTip = GameState.link_pattern_material(i) & StringResources.GetString(1203311647)
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Runs outside the IsLoaded check, so the label stays in step with the selection even
            ' before the window has loaded.
            If CStr(Me.DifficultyComboBox.SelectedItem) = String.Empty Then
                Me.ServerSelectLabel.Visibility = Visibility.Visible
            Else
                Me.ServerSelectLabel.Visibility = Visibility.Hidden
            End If
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Advances from OverlayCanvas to ButtonCanvas only when every field on the first panel is
    ''' filled. Otherwise it does nothing and shows no message.
    ''' </summary>
    Private Sub ShowPanelIfReady(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles ConfirmButton2.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Try
            ' SelectedDate is nullable. With no date chosen, the comparison yields Nothing, and If
            ' treats that as false. Because And does not short-circuit, all four tests are always
            ' evaluated.
            If Me.StartDatePicker.SelectedDate <> Date.MinValue And Me.GoalCombo.SelectedIndex <> -1 And Me.LanguageComboBox.Text <> String.Empty And Me.DifficultyComboBox.Text <> String.Empty Then
                Me.OverlayCanvas.Visibility = Visibility.Hidden
                Me.PatternCanvas.Visibility = Visibility.Hidden
                Me.ButtonCanvas.Visibility = Visibility.Visible
                Me.FooterCanvas.Visibility = Visibility.Hidden
                Me.LeaderboardCanvas.Visibility = Visibility.Hidden
                Me.PatternCheck.Focus()
            End If
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Every close button in this file runs these same three steps. Setting onclick_cancel before
    ''' closing lets the owner tell a dismissal apart from a completed wizard. Focusing the owner
    ''' first returns keyboard focus to it.
    ''' </summary>
    Private Sub CancelDialog(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles labelCloseButton.Click
        GameState.onclick_cancel = True
        Owner.Focus()
        Me.Close()
    End Sub

    Private Sub ExitDialog(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles personalCloseButton.Click
        GameState.onclick_cancel = True
        Owner.Focus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves from PatternCanvas to FooterCanvas. With AccountComboBox at index 0 or with nothing
    ''' selected, ImagePathBox must be filled, or a message is shown and the panel stays. For any
    ''' other index the step always advances, and a message is shown first when ImagePathBox has
    ''' text. For example, index 2 with a filled path shows the message and then opens FooterCanvas.
    ''' </summary>
    Private Sub ConfirmImageSelection(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles databaseNextButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Try
            If Me.AccountComboBox.SelectedIndex = 0 Or Me.AccountComboBox.SelectedIndex = -1 Then
                If Me.ImagePathBox.Text <> String.Empty Then
                    Me.OverlayCanvas.Visibility = Visibility.Hidden
                    Me.PatternCanvas.Visibility = Visibility.Hidden
                    Me.ButtonCanvas.Visibility = Visibility.Hidden
                    Me.FooterCanvas.Visibility = Visibility.Visible
                    Me.LeaderboardCanvas.Visibility = Visibility.Hidden
                    Me.ImagePathBox.Focus()
                Else
                    MsgBox(StringResources.GetString(1203311651), MsgBoxStyle.OkOnly)
                End If
            Else
                If Me.ImagePathBox.Text <> String.Empty Then
                    MsgBox(StringResources.GetString(1203312077), MsgBoxStyle.OkOnly)
                    Me.OverlayCanvas.Visibility = Visibility.Hidden
                    Me.PatternCanvas.Visibility = Visibility.Hidden
                    Me.ButtonCanvas.Visibility = Visibility.Hidden
                    Me.FooterCanvas.Visibility = Visibility.Visible
                    Me.LeaderboardCanvas.Visibility = Visibility.Hidden
                    Me.ImagePathBox.Focus()
                Else
                    Me.OverlayCanvas.Visibility = Visibility.Hidden
                    Me.PatternCanvas.Visibility = Visibility.Hidden
                    Me.ButtonCanvas.Visibility = Visibility.Hidden
                    Me.FooterCanvas.Visibility = Visibility.Visible
                    Me.LeaderboardCanvas.Visibility = Visibility.Hidden
                    Me.ImagePathBox.Focus()
                End If
            End If
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns to ButtonCanvas without validation or a culture reset.
    ''' </summary>
    Private Sub ShowDefaultPanel(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles databaseBackButton.Click

        Me.OverlayCanvas.Visibility = Visibility.Hidden
        Me.PatternCanvas.Visibility = Visibility.Hidden
        Me.ButtonCanvas.Visibility = Visibility.Visible
        Me.FooterCanvas.Visibility = Visibility.Hidden
        Me.LeaderboardCanvas.Visibility = Visibility.Hidden

        Me.PatternCheck.Focus()
    End Sub

    Private Sub DismissDialog(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles databaseCloseButton.Click
        GameState.onclick_cancel = True
        Owner.Focus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves from ButtonCanvas to PatternCanvas. It requires EmailBox text, then branches on
    ''' AgreeCheck, which BrowseForImage sets from the folder the texture came from.
    ''' </summary>
    Private Sub SaveNewGameEntry(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles personalNextButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If Me.EmailBox.Text <> String.Empty Then 'co ten nguoi choi
                Dim c_t As Boolean = True
                ' AgreeCheck.IsChecked is nullable, so an indeterminate check box matches neither
                ' this test nor the False test below. In that case the handler neither switches
                ' panels nor shows a message.
                If Me.AgreeCheck.IsChecked = c_t Then
                    Me.OverlayCanvas.Visibility = Visibility.Hidden
                    Me.PatternCanvas.Visibility = Visibility.Visible
                    Me.ButtonCanvas.Visibility = Visibility.Hidden
                    Me.FooterCanvas.Visibility = Visibility.Hidden
                    Me.LeaderboardCanvas.Visibility = Visibility.Hidden
                    Me.AgreeCheck.Focus()
                    c_t = True
                    If Me.AgreeCheck.IsChecked = c_t Then
                        ' Loads the file whose path BrowseForImage put in RegionBox. The inner
                        ' test checks AgreeCheck again after the panel switch and focus change,
                        ' and falls back to the fixed second subfolder when it is no longer
                        ' checked.
                        Call LoadPlayerFile(Me.RegionBox.Text) 'thiet lap ben nao co file thi hien thi cai do len tu dong khai vao image 1
                    Else
                        c_t = False
                        If Me.AgreeCheck.IsChecked = c_t Then
                            Call LoadPlayerFile(AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203311261))
                        End If
                    End If

                    ' A filled ImagePathBox hides the RegionBox path and PatternImage preview. An
                    ' empty one shows them.
                    If Me.ImagePathBox.Text <> String.Empty Then
                        Me.RegionBox.Visibility = Visibility.Hidden
                        Me.PatternImage.Visibility = Visibility.Hidden
                    Else
                        Me.RegionBox.Visibility = Visibility.Visible
                        Me.PatternImage.Visibility = Visibility.Visible
                    End If

                Else
                    c_t = False
                    ' With AgreeCheck cleared, a texture path in RegionBox is required. Otherwise
                    ' a message is shown and the panel stays.
                    If Me.AgreeCheck.IsChecked = c_t Then
                        If Me.RegionBox.Text <> String.Empty Then
                            Me.OverlayCanvas.Visibility = Visibility.Hidden
                            Me.PatternCanvas.Visibility = Visibility.Visible
                            Me.ButtonCanvas.Visibility = Visibility.Hidden
                            Me.FooterCanvas.Visibility = Visibility.Hidden
                            Me.LeaderboardCanvas.Visibility = Visibility.Hidden
                            Me.AgreeCheck.Focus()
                            Call LoadPlayerFile(Me.RegionBox.Text)
                            If Me.ImagePathBox.Text <> String.Empty Then
                                Me.RegionBox.Visibility = Visibility.Hidden
                                Me.PatternImage.Visibility = Visibility.Hidden
                            Else
                                Me.RegionBox.Visibility = Visibility.Visible
                                Me.PatternImage.Visibility = Visibility.Visible
                            End If
                        Else
                            MsgBox(StringResources.GetString(1203312022), MsgBoxStyle.OkOnly)
                        End If
                    End If
                End If
            Else
                MsgBox(StringResources.GetString(1203311975), MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub QuitDialog(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles settingsCloseButton.Click
        GameState.onclick_cancel = True
        Owner.Focus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Goes back to the first panel, OverlayCanvas, and puts focus on its date picker.
    ''' </summary>
    Private Sub ShowSecondaryPanel(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles personalBackButton.Click

        Me.OverlayCanvas.Visibility = Visibility.Visible
        Me.PatternCanvas.Visibility = Visibility.Hidden
        Me.ButtonCanvas.Visibility = Visibility.Hidden
        Me.FooterCanvas.Visibility = Visibility.Hidden
        Me.LeaderboardCanvas.Visibility = Visibility.Hidden
        Me.EndDatePicker.Focus()

    End Sub

    Private Sub ReturnToOwner(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles LoginCloseButton.Click
        GameState.onclick_cancel = True
        Owner.Focus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Goes back to PatternCanvas from the settings step.
    ''' </summary>
    Private Sub ShowAlternatePanel(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles settingsBackButton.Click

        Me.OverlayCanvas.Visibility = Visibility.Hidden
        Me.PatternCanvas.Visibility = Visibility.Visible
        Me.ButtonCanvas.Visibility = Visibility.Hidden
        Me.FooterCanvas.Visibility = Visibility.Hidden
        Me.LeaderboardCanvas.Visibility = Visibility.Hidden
        Me.AgreeCheck.Focus()
    End Sub

    ''' <summary>
    ''' The window-level KeyDown also receives Return presses that bubble up from child controls.
    ''' The canvases are tested in a fixed order, and the first visible one decides which Next
    ''' handler runs. KeyEventArgs derives from RoutedEventArgs, so it can be passed straight to
    ''' those handlers. e.Handled is left unset.
    ''' </summary>
    Private Sub HandleReturnKey(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Key = Key.Return Then
            If Me.OverlayCanvas.Visibility = Visibility.Visible Then
                ShowPanelIfReady(sender, e)
            ElseIf Me.PatternCanvas.Visibility = Visibility.Visible Then
                ConfirmImageSelection(sender, e)
            ElseIf Me.ButtonCanvas.Visibility = Visibility.Visible Then
                SaveNewGameEntry(sender, e)
            ElseIf Me.FooterCanvas.Visibility = Visibility.Visible Then
                SubmitNewGame(sender, e)
            ElseIf Me.LeaderboardCanvas.Visibility = Visibility.Visible Then
                CompleteNewGame(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prepares the wizard when the window loads. It disables the owner so the owner cannot be used
    ''' while this dialog is open, loads data in order, then shows the first panel.
    ''' </summary>
    Private Sub InitializeNewGame(ByVal e As Object, ByVal [as] As RoutedEventArgs) Handles Me.Loaded

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            ' With no Owner set, this throws. The exception is logged, and the rest of the setup,
            ' including the panel visibility, is skipped.
            Me.Owner.IsEnabled = False
            GameState.MaxIndex = 40
            'cac ham load thong tin can thiet
            Call ErrorLogger.ResetAllState()
            Call GameSetup.LoadConfiguration()
            Call PopulateAllLists()
            Call LoadSettings()

            Me.CustomCheckBox.IsChecked = False

            Me.StartDatePicker.IsEnabled = True
            Me.StartButton.IsEnabled = True

            'cac trang thai hien thi
            Me.OverlayCanvas.Visibility = Visibility.Visible
            Me.PatternCanvas.Visibility = Visibility.Hidden
            Me.ButtonCanvas.Visibility = Visibility.Hidden
            Me.FooterCanvas.Visibility = Visibility.Hidden
            Me.LeaderboardCanvas.Visibility = Visibility.Hidden

            ' Limits the calendar to dates up to one day after the moment the window loads. For
            ' example, a window opened at 10:00 allows dates up to the next day.
            Me.EndDatePicker.DisplayDateEnd = Now.AddDays(1)
            Me.EndDatePicker.Focus()
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
#End Region
End Class
