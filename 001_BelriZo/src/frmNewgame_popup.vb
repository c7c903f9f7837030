Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions
Partial Public Class frmNewgame_popup
    Inherits Window

    ''' <summary>
    ''' These controls are declared WithEvents so that Handles clauses in this class can bind to
    ''' their events.
    ''' </summary>
    Friend WithEvents label11 As Label
    Friend WithEvents textBlock2 As TextBlock
    Friend WithEvents RegisterButton As Button
    Friend WithEvents companyNameTextBox As TextBox
    Friend WithEvents haveArtistsCheckBox As CheckBox
    Friend WithEvents countryBasedImage As Image
    Friend WithEvents companyNameBorder As Border
    Friend WithEvents PreviewBorder As Border
    Friend WithEvents ErrorBorder As Border
    Friend WithEvents AccountBorder As Border
    Friend WithEvents FileBorder As Border
    Friend WithEvents label38 As Label
    Friend WithEvents HintText As TextBlock
    Friend WithEvents label3 As Label

    ''' <summary>
    ''' Handles both window load and checking UseLeaderboardCheck, so it undoes DisableInputFields.
    ''' It re-enables the four account inputs, then focuses the nickname box if a user name is
    ''' already filled in, and otherwise the user name box.
    ''' </summary>
    Private Sub OnWindowLoaded(e As Object, as1 As RoutedEventArgs) Handles Me.Loaded, UseLeaderboardCheck.Checked
        txtUser.IsEnabled = True
        txtPass.IsEnabled = True
        txtNickname.IsEnabled = True
        chk_nickname.IsEnabled = True

        If txtUser.Text <> String.Empty Then
            txtNickname.Focus()
        Else
            txtUser.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Sets the shared RecordStore._StopWindowCalling flag before closing. Owner must be set, or
    ''' Me.Owner.Focus throws a NullReferenceException before Close is reached.
    ''' </summary>
    Private Sub OnCloseClicked(e As Object, as1 As RoutedEventArgs) Handles bNewgameClose.Click
        RecordStore._StopWindowCalling = True
        Me.Owner.Focus()
        Me.Close()
    End Sub
    Private Sub OnHelpClicked(e As Object, as1 As RoutedEventArgs) Handles TosButton.Click
        ' Process.Start hands the decoded target to the shell, which opens it with its default
        ' handler.
        Process.Start(StringDecoder.GetString(1203313659))
    End Sub
    ''' <summary>
    ''' Disables the same four inputs that OnWindowLoaded enables; their contents are left
    ''' unchanged.
    ''' </summary>
    Private Sub DisableInputFields(e As Object, as1 As RoutedEventArgs) Handles UseLeaderboardCheck.Unchecked
        txtUser.IsEnabled = False
        txtPass.IsEnabled = False
        txtNickname.IsEnabled = False
        chk_nickname.IsEnabled = False
    End Sub
    ''' <summary>
    ''' Leaves only the footer canvas visible and puts focus on the password box.
    ''' </summary>
    Private Sub ShowLoginPanel(e As Object, as1 As RoutedEventArgs) Handles BackLoginButton.Click
        OverlayCanvas.Visibility = Visibility.Hidden
        labelCanvas.Visibility = Visibility.Hidden
        ButtonCanvas.Visibility = Visibility.Hidden
        FooterCanvas.Visibility = Visibility.Visible
        LeaderboardCanvas.Visibility = Visibility.Hidden
        txtPass.Focus()
    End Sub
    ''' <summary>
    ''' AgreeCheck and NewsletterCheck behave as an exclusive pair. Checking one writes a path under
    ''' the application base directory into RegionBox and unchecks the other. Unchecking raises only
    ''' the Unchecked event, so the two handlers do not call each other.
    ''' </summary>
    Private Sub OnBrowseDefaultClicked(e As Object, as1 As RoutedEventArgs) Handles AgreeCheck.Checked
        RegionBox.Text = AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311261)
        NewsletterCheck.IsChecked = False
    End Sub
    Private Sub OnBrowseSecondaryClicked(e As Object, as1 As RoutedEventArgs) Handles NewsletterCheck.Checked
        RegionBox.Text = AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311104)
        AgreeCheck.IsChecked = False
    End Sub
    ''' <summary>
    ''' The IsLoaded guard ignores selection changes raised while the window is still being built.
    ''' Index -1 (no selection) clears both labels, and indices 0 to 3 each set a hint and an error
    ''' text. Any higher index leaves the labels as they were.
    ''' </summary>
    Private Sub OnDifficultyChanged(e As Object, as1 As SelectionChangedEventArgs) Handles cmbGameMode.SelectionChanged
        Try
            If Me.IsLoaded Then
                Select Case cmbGameMode.SelectedIndex
                    Case -1
                        HintLabel.Content = String.Empty
                        ErrorLabel.Content = String.Empty
                    Case 0
                        HintLabel.Content = StringDecoder.GetString(1203313591)
                        ErrorLabel.Content = StringDecoder.GetString(1203313593)
                    Case 1
                        HintLabel.Content = StringDecoder.GetString(1203313474)
                        ErrorLabel.Content = StringDecoder.GetString(1203313492)
                    Case 2
                        HintLabel.Content = StringDecoder.GetString(1203313501)
                        ErrorLabel.Content = StringDecoder.GetString(1203313504)
                    Case 3
                        HintLabel.Content = StringDecoder.GetString(1203313514)
                        ErrorLabel.Content = StringDecoder.GetString(1203313591)
                End Select
            End If
        Finally
        End Try
    End Sub
    Private Sub OnLoginClicked(e As Object, as1 As RoutedEventArgs) Handles LoginButton.Click
        ' The culture is reset on every click. The True argument lets user overrides of that
        ' culture apply.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        DatabaseManager.OpenConnectionOnce()

        Dim cmdI As MySqlCommand
        Dim readerI As MySqlDataReader
        Dim selectI As String
        Dim toHash As String
        ' Only the user name is lower-cased, so the name part of the hash ignores case while the
        ' password part does not. For example, "Bob" with "pw" hashes "bobpw".
        toHash = txtUser.Text.ToLower & txtPass.Password

        Dim newHash As String = DatabaseManager.ComputeSha1Hex(toHash)

        ' The user name is escaped with MySqlHelper.EscapeString and the hash is the hex text from
        ' ComputeSha1Hex. Both are joined with decoded query fragments.
        selectI = StringDecoder.GetString(1203312710) & MySqlHelper.EscapeString(txtUser.Text) & StringDecoder.GetString(1203312767) & newHash & StringDecoder.GetString(1203312658)

        cmdI = New MySqlCommand(selectI, DatabaseManager.DbConnection)
        Try
            ' The query runs before the empty-field check, which only decides how its result is
            ' used.
            readerI = cmdI.ExecuteReader()
            If txtUser.Text <> String.Empty And txtPass.Password <> String.Empty Then
                ' Any returned row counts as a matching account. _databasePageShown carries this
                ' result into the branches below.
                If readerI.Read() Then
                    _databasePageShown = True
                Else

                    _databasePageShown = False
                End If
                ' Reads any remaining rows so the reader can be closed before the connection is
                ' closed and reopened.
                Do While readerI.Read()
                Loop
                readerI.Close()

                DatabaseManager.CloseConnection()

                DatabaseManager.OpenConnection()

                If _databasePageShown = True Then
                    Dim selectQueryI As String
                    ' The second query is keyed only on the escaped user name. Column index 2 of
                    ' each returned row becomes an entry in cmbNickname.
                    selectQueryI = StringDecoder.GetString(1203313533) & MySqlHelper.EscapeString(txtUser.Text) & StringDecoder.GetString(1203313457)
                    Dim commandI As MySqlCommand
                    commandI = New MySqlCommand(selectQueryI, DatabaseManager.DbConnection)
                    Dim myReaderI As MySqlDataReader
                    myReaderI = commandI.ExecuteReader()

                    cmbNickname.Items.Clear()
                    While myReaderI.Read
                        cmbNickname.Items.Add(myReaderI.GetString(2))
                    End While
                    ' With at least one nickname, the first is selected and a blue message is
                    ' shown. With none, a message box appears instead.
                    If cmbNickname.Items.Count > 0 Then
                        cmbNickname.SelectedIndex = 0
                        HandleWarningLabel.Content = StringDecoder.GetString(1203312685)
                        HandleWarningLabel.Foreground = Brushes.Blue
                    Else
                        If cmbNickname.Items.Count = 0 Then
                            MsgBox(StringDecoder.GetString(1203313870))
                        End If
                    End If
                    commandI.Dispose()
                    myReaderI.Dispose()

                    DatabaseManager.CloseConnection()
                    ' Exit Sub inside Try still runs the Finally block, which closes the
                    ' connection again and clears RecordStore._Password.
                    Exit Sub

                End If
                If _databasePageShown = False Then
                    MsgBox(StringDecoder.GetString(1203313853))
                    Exit Sub
                End If
            Else
                MsgBox(StringDecoder.GetString(1203313681))
                Exit Sub
            End If

        Catch ex As Exception
            ' The log entry gets both the message and the full exception text, and the message is
            ' also shown to the user.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
            MsgBox(ex.Message)
        Finally
            DatabaseManager.CloseConnection()
            RecordStore._Password = Nothing
            selectI = Nothing
            cmdI.Dispose()
            If readerI IsNot Nothing Then readerI.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fires on every change to txtNickname, so each keystroke repeats the credential query and may
    ''' add a nickname lookup. If the nickname box is empty, the credential query still runs, then
    ''' the method exits without touching the label.
    ''' </summary>
    Private Sub OnAccountNameChanged(e As Object, as1 As TextChangedEventArgs) Handles txtNickname.TextChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' CheckCheckBox for username existence
        DatabaseManager.OpenConnectionOnce()

        Dim cmdI As MySqlCommand
        Dim readerI As MySqlDataReader
        Dim selectI As String
        Dim toHash As String
        toHash = txtUser.Text.ToLower & txtPass.Password

        Dim newHash As String = DatabaseManager.ComputeSha1Hex(toHash)

        selectI = StringDecoder.GetString(1203312710) & MySqlHelper.EscapeString(txtUser.Text) & StringDecoder.GetString(1203312767) & newHash & StringDecoder.GetString(1203312658)

        cmdI = New MySqlCommand(selectI, DatabaseManager.DbConnection)

        Try
            readerI = cmdI.ExecuteReader()
            ' Checks run in this order: an empty nickname exits silently; an empty name or
            ' password gives a red warning; unmatched credentials give a red warning; otherwise
            ' the nickname is looked up.
            If txtNickname.Text <> String.Empty Then
                If txtUser.Text <> String.Empty And txtPass.Password <> String.Empty Then
                    If readerI.Read() Then
                        _databasePageShown = True
                    Else
                        _databasePageShown = False
                    End If
                    Do While readerI.Read()
                    Loop
                    readerI.Close()

                    DatabaseManager.CloseConnection()

                    DatabaseManager.OpenConnection()

                    If _databasePageShown = True Then
                        ' Removes six decoded substrings from a copy of the nickname before the
                        ' lookup. The text box itself keeps what was typed, so the label reports
                        ' on the stripped value.
                        Dim bad_signs As String = txtNickname.Text
                        bad_signs = bad_signs.Replace(StringDecoder.GetString(1203312129), String.Empty)
                        bad_signs = bad_signs.Replace(StringDecoder.GetString(1203312150), String.Empty)
                        bad_signs = bad_signs.Replace(StringDecoder.GetString(1203312155), String.Empty)
                        bad_signs = bad_signs.Replace(StringDecoder.GetString(1203312163), String.Empty)
                        bad_signs = bad_signs.Replace(StringDecoder.GetString(1203312183), String.Empty)
                        bad_signs = bad_signs.Replace(StringDecoder.GetString(1203312576), String.Empty)
                        Dim selectQueryI As String = StringDecoder.GetString(1203313086) & MySqlHelper.EscapeString(bad_signs) & StringDecoder.GetString(1203312658)
                        Dim commandI As MySqlCommand
                        commandI = New MySqlCommand(selectQueryI, DatabaseManager.DbConnection)
                        Dim myReaderI As MySqlDataReader
                        myReaderI = commandI.ExecuteReader()

                        Dim Napraskaná As Boolean = False
                        ' Any row for the stripped nickname marks it as taken, shown as a red
                        ' warning. No row gives the same blue message that OnLoginClicked shows
                        ' after a successful load.
                        If myReaderI.Read() Then
                            Napraskaná = True
                        Else
                            Napraskaná = False
                        End If
                        commandI.Dispose()
                        myReaderI.Dispose()
                        DatabaseManager.CloseConnection()

                        If Napraskaná = True Then
                            HandleWarningLabel.Content = StringDecoder.GetString(1203314175)
                            HandleWarningLabel.Foreground = Brushes.Red
                        Else
                            HandleWarningLabel.Content = StringDecoder.GetString(1203312685)
                            HandleWarningLabel.Foreground = Brushes.Blue
                        End If
                        Exit Sub
                    End If
                    If _databasePageShown = False Then
                        HandleWarningLabel.Content = StringDecoder.GetString(1203313853)
                        HandleWarningLabel.Foreground = Brushes.Red
                        Exit Sub
                    End If
                Else
                    HandleWarningLabel.Content = StringDecoder.GetString(1203314058)
                    HandleWarningLabel.Foreground = Brushes.Red
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            ' Here errors are only logged; no message box is shown.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            DatabaseManager.CloseConnection()
            RecordStore._Password = Nothing
            selectI = Nothing
            cmdI.Dispose()
            If readerI IsNot Nothing Then readerI.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Only the list entries are removed; HandleWarningLabel keeps its last text.
    ''' </summary>
    Private Sub OnClearListClicked(e As Object, as1 As RoutedEventArgs) Handles ClearButton.Click
        cmbNickname.Items.Clear()
    End Sub
    Private Sub OnInputKeyUp(e As Object, as1 As KeyEventArgs) Handles txtUser.KeyUp
        ' Runs after each key release, replacing the text with its CleanInput result.
        txtUser.Text = CleanInput(txtUser.Text)
    End Sub
    ''' <summary>
    ''' Removes every match of the decoded pattern. Regex.Replace throws ArgumentNullException if
    ''' strIn is Nothing.
    ''' </summary>
    Public Function CleanInput(ByVal strIn As String) As String
        ' Remove any bad characters
        Return Regex.Replace(strIn, StringDecoder.GetString(1203314103), String.Empty)
    End Function
    ''' <summary>
    ''' Enables the balance box and looks up the selected account in the parallel arrays
    ''' BatchProcessor.AccountCodes and BalanceTotals, indices 0 to 40. With no selection, CStr
    ''' gives Nothing, which VB compares equal to String.Empty, so the lookup is skipped. If the
    ''' selected code sits at index 3, the box shows CStr(BalanceTotals(3)). An array shorter than
    ''' 41 without an earlier match raises an exception, which is logged.
    ''' </summary>
    Private Sub OnCustomChecked(e As Object, as1 As RoutedEventArgs) Handles CustomCheckBox.Checked
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            startBalanceUpDown.IsEnabled = True
            label1.IsEnabled = False
            If CStr(AccountComboBox.SelectedItem) <> String.Empty Then
                For i = 0 To 40
                    If BatchProcessor.AccountCodes(i) = CStr(AccountComboBox.SelectedItem) Then
                        startBalanceUpDown.Text = CStr(BatchProcessor.BalanceTotals(i))
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
    ''' <summary>
    ''' The reverse of OnCustomChecked: label1 is enabled and the balance box disabled. The box
    ''' first gets a decoded default text, then the same lookup overwrites it with the stored
    ''' balance. So the default remains only when nothing is selected or none of the 41 codes
    ''' matches.
    ''' </summary>
    Private Sub OnCustomUnchecked(e As Object, as1 As RoutedEventArgs) Handles CustomCheckBox.Unchecked
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            label1.IsEnabled = True
            startBalanceUpDown.IsEnabled = False
            startBalanceUpDown.Text = StringDecoder.GetString(1203363732)
            If CStr(AccountComboBox.SelectedItem) <> String.Empty Then
                For i = 0 To 40
                    If BatchProcessor.AccountCodes(i) = CStr(AccountComboBox.SelectedItem) Then
                        startBalanceUpDown.Text = CStr(BatchProcessor.BalanceTotals(i))
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
End Class
