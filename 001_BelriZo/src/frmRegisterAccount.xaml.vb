Imports System.Windows.Controls.Primitives
Imports MySql.Data.MySqlClient
Imports System.Windows.Controls.DataVisualization.Charting
''' <summary>
''' Registration window. On load it fills the continent and gender lists. Each field shows its
''' marker when it is left empty on losing focus. The username is looked up in the database when
''' that box is left. The register button inserts a row and closes the window unless something still
''' needs correcting.
''' </summary>
Public Class frmRegisterAccount
    ''' <summary>
    ''' Runs when the window is loaded. The continent list has to be filled here because
    ''' cboContinents decides which country list loadCountries builds.
    ''' </summary>
    Private Sub frmRegisterAccount_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        loadCountryCombo()
        RegisterAccountHost.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds cboCountries for one continent. The argument is compared with the same decoded
    ''' strings that loadCountryCombo adds to cboContinents, so each continent entry matches exactly
    ''' one branch. Text that matches no Case leaves the list empty after the Clear.
    ''' </summary>
    Private Sub loadCountries(ByVal continente As String)
        'check what combo has been selected
        cboCountries.Items.Clear()
        Select Case continente
            ' Matches the first continent entry added by loadCountryCombo and adds 52 country
            ' strings, in the order they appear in the drop-down.
            Case StringDecoder.GetString(1203314424)
                cboCountries.Items.Add(StringDecoder.GetString(1203314317))
                cboCountries.Items.Add(StringDecoder.GetString(1203314323))
                cboCountries.Items.Add(StringDecoder.GetString(1203314336))
                cboCountries.Items.Add(StringDecoder.GetString(1203314356))
                cboCountries.Items.Add(StringDecoder.GetString(1203314363))
                cboCountries.Items.Add(StringDecoder.GetString(1203314262))
                cboCountries.Items.Add(StringDecoder.GetString(1203314276))
                cboCountries.Items.Add(StringDecoder.GetString(1203314292))
                cboCountries.Items.Add(StringDecoder.GetString(1203314181))
                cboCountries.Items.Add(StringDecoder.GetString(1203314184))
                cboCountries.Items.Add(StringDecoder.GetString(1203314206))
                cboCountries.Items.Add(StringDecoder.GetString(1203314218))
                cboCountries.Items.Add(StringDecoder.GetString(1203314641))
                cboCountries.Items.Add(StringDecoder.GetString(1203314656))
                cboCountries.Items.Add(StringDecoder.GetString(1203314676))
                cboCountries.Items.Add(StringDecoder.GetString(1203314572))
                cboCountries.Items.Add(StringDecoder.GetString(1203314578))
                cboCountries.Items.Add(StringDecoder.GetString(1203314593))
                cboCountries.Items.Add(StringDecoder.GetString(1203314613))
                cboCountries.Items.Add(StringDecoder.GetString(1203314618))
                cboCountries.Items.Add(StringDecoder.GetString(1203314510))
                cboCountries.Items.Add(StringDecoder.GetString(1203314515))
                cboCountries.Items.Add(StringDecoder.GetString(1203314543))
                cboCountries.Items.Add(StringDecoder.GetString(1203314547))
                cboCountries.Items.Add(StringDecoder.GetString(1203314433))
                cboCountries.Items.Add(StringDecoder.GetString(1203314453))
                cboCountries.Items.Add(StringDecoder.GetString(1203314459))
                cboCountries.Items.Add(StringDecoder.GetString(1203314484))
                cboCountries.Items.Add(StringDecoder.GetString(1203314489))
                cboCountries.Items.Add(StringDecoder.GetString(1203314892))
                cboCountries.Items.Add(StringDecoder.GetString(1203314908))
                cboCountries.Items.Add(StringDecoder.GetString(1203314914))
                cboCountries.Items.Add(StringDecoder.GetString(1203314931))
                cboCountries.Items.Add(StringDecoder.GetString(1203314828))
                cboCountries.Items.Add(StringDecoder.GetString(1203314834))
                cboCountries.Items.Add(StringDecoder.GetString(1203314854))
                cboCountries.Items.Add(StringDecoder.GetString(1203314868))
                cboCountries.Items.Add(StringDecoder.GetString(1203314760))
                cboCountries.Items.Add(StringDecoder.GetString(1203314781))
                cboCountries.Items.Add(StringDecoder.GetString(1203314787))
                cboCountries.Items.Add(StringDecoder.GetString(1203314812))
                cboCountries.Items.Add(StringDecoder.GetString(1203314703))
                cboCountries.Items.Add(StringDecoder.GetString(1203314717))
                cboCountries.Items.Add(StringDecoder.GetString(1203314728))
                cboCountries.Items.Add(StringDecoder.GetString(1203314746))
                cboCountries.Items.Add(StringDecoder.GetString(1203315150))
                cboCountries.Items.Add(StringDecoder.GetString(1203315166))
                cboCountries.Items.Add(StringDecoder.GetString(1203315181))
                cboCountries.Items.Add(StringDecoder.GetString(1203315187))
                cboCountries.Items.Add(StringDecoder.GetString(1203315078))
                cboCountries.Items.Add(StringDecoder.GetString(1203315083))
                cboCountries.Items.Add(StringDecoder.GetString(1203315096))

            ' Matches the second continent entry and adds 50 entries. Some IDs here, such as
            ' 1203315129 and 1203315023, are also added by the next branch, so the same country
            ' text can appear under two continents.
            Case StringDecoder.GetString(1203340690)
                cboCountries.Items.Add(StringDecoder.GetString(1203315119))
                cboCountries.Items.Add(StringDecoder.GetString(1203315129))
                cboCountries.Items.Add(StringDecoder.GetString(1203315023))
                cboCountries.Items.Add(StringDecoder.GetString(1203315032))
                cboCountries.Items.Add(StringDecoder.GetString(1203349206))
                cboCountries.Items.Add(StringDecoder.GetString(1203315054))
                cboCountries.Items.Add(StringDecoder.GetString(1203315059))
                cboCountries.Items.Add(StringDecoder.GetString(1203349186))
                cboCountries.Items.Add(StringDecoder.GetString(1203349223))
                cboCountries.Items.Add(StringDecoder.GetString(1203349238))
                cboCountries.Items.Add(StringDecoder.GetString(1203314944))
                cboCountries.Items.Add(StringDecoder.GetString(1203314965))
                cboCountries.Items.Add(StringDecoder.GetString(1203314982))
                cboCountries.Items.Add(StringDecoder.GetString(1203349242))
                cboCountries.Items.Add(StringDecoder.GetString(1203349134))
                cboCountries.Items.Add(StringDecoder.GetString(1203314996))
                cboCountries.Items.Add(StringDecoder.GetString(1203315007))
                cboCountries.Items.Add(StringDecoder.GetString(1203349150))
                cboCountries.Items.Add(StringDecoder.GetString(1203349155))
                cboCountries.Items.Add(StringDecoder.GetString(1203349175))
                cboCountries.Items.Add(StringDecoder.GetString(1203315394))
                cboCountries.Items.Add(StringDecoder.GetString(1203349078))
                cboCountries.Items.Add(StringDecoder.GetString(1203315411))
                cboCountries.Items.Add(StringDecoder.GetString(1203349083))
                cboCountries.Items.Add(StringDecoder.GetString(1203349102))
                cboCountries.Items.Add(StringDecoder.GetString(1203349116))
                cboCountries.Items.Add(StringDecoder.GetString(1203315436))
                cboCountries.Items.Add(StringDecoder.GetString(1203315443))
                cboCountries.Items.Add(StringDecoder.GetString(1203349014))
                cboCountries.Items.Add(StringDecoder.GetString(1203315330))
                cboCountries.Items.Add(StringDecoder.GetString(1203348995))
                cboCountries.Items.Add(StringDecoder.GetString(1203349018))
                cboCountries.Items.Add(StringDecoder.GetString(1203315356))
                cboCountries.Items.Add(StringDecoder.GetString(1203349033))
                cboCountries.Items.Add(StringDecoder.GetString(1203349051))
                cboCountries.Items.Add(StringDecoder.GetString(1203315378))
                cboCountries.Items.Add(StringDecoder.GetString(1203349468))
                cboCountries.Items.Add(StringDecoder.GetString(1203349487))
                cboCountries.Items.Add(StringDecoder.GetString(1203349503))
                cboCountries.Items.Add(StringDecoder.GetString(1203349060))
                cboCountries.Items.Add(StringDecoder.GetString(1203349391))
                cboCountries.Items.Add(StringDecoder.GetString(1203349455))
                cboCountries.Items.Add(StringDecoder.GetString(1203315271))
                cboCountries.Items.Add(StringDecoder.GetString(1203349395))
                cboCountries.Items.Add(StringDecoder.GetString(1203349410))
                cboCountries.Items.Add(StringDecoder.GetString(1203315280))
                cboCountries.Items.Add(StringDecoder.GetString(1203349431))
                cboCountries.Items.Add(StringDecoder.GetString(1203315299))
                cboCountries.Items.Add(StringDecoder.GetString(1203349322))
                cboCountries.Items.Add(StringDecoder.GetString(1203349336))
            ' Matches the third continent entry and adds 49 entries. Several IDs are shared with
            ' the branch above, for example 1203314944, 1203314982 and 1203315394.
            Case StringDecoder.GetString(1203340685)
                cboCountries.Items.Add(StringDecoder.GetString(1203315324))
                cboCountries.Items.Add(StringDecoder.GetString(1203315129))
                cboCountries.Items.Add(StringDecoder.GetString(1203315202))
                cboCountries.Items.Add(StringDecoder.GetString(1203315023))
                cboCountries.Items.Add(StringDecoder.GetString(1203348543))
                cboCountries.Items.Add(StringDecoder.GetString(1203348568))
                cboCountries.Items.Add(StringDecoder.GetString(1203348941))
                cboCountries.Items.Add(StringDecoder.GetString(1203348962))
                cboCountries.Items.Add(StringDecoder.GetString(1203348977))
                cboCountries.Items.Add(StringDecoder.GetString(1203314944))
                cboCountries.Items.Add(StringDecoder.GetString(1203348871))
                cboCountries.Items.Add(StringDecoder.GetString(1203348480))
                cboCountries.Items.Add(StringDecoder.GetString(1203348892))
                cboCountries.Items.Add(StringDecoder.GetString(1203348898))
                cboCountries.Items.Add(StringDecoder.GetString(1203348735))
                cboCountries.Items.Add(StringDecoder.GetString(1203314982))
                cboCountries.Items.Add(StringDecoder.GetString(1203348620))
                cboCountries.Items.Add(StringDecoder.GetString(1203348555))
                cboCountries.Items.Add(StringDecoder.GetString(1203348912))
                cboCountries.Items.Add(StringDecoder.GetString(1203315216))
                cboCountries.Items.Add(StringDecoder.GetString(1203315238))
                cboCountries.Items.Add(StringDecoder.GetString(1203348551))
                cboCountries.Items.Add(StringDecoder.GetString(1203315394))
                cboCountries.Items.Add(StringDecoder.GetString(1203348806))
                cboCountries.Items.Add(StringDecoder.GetString(1203315256))
                cboCountries.Items.Add(StringDecoder.GetString(1203348811))
                cboCountries.Items.Add(StringDecoder.GetString(1203315668))
                cboCountries.Items.Add(StringDecoder.GetString(1203315685))
                cboCountries.Items.Add(StringDecoder.GetString(1203348843))
                cboCountries.Items.Add(StringDecoder.GetString(1203348863))
                cboCountries.Items.Add(StringDecoder.GetString(1203315705))
                cboCountries.Items.Add(StringDecoder.GetString(1203315598))
                cboCountries.Items.Add(StringDecoder.GetString(1203348626))
                cboCountries.Items.Add(StringDecoder.GetString(1203348595))
                cboCountries.Items.Add(StringDecoder.GetString(1203348516))
                cboCountries.Items.Add(StringDecoder.GetString(1203348652))
                cboCountries.Items.Add(StringDecoder.GetString(1203315615))
                cboCountries.Items.Add(StringDecoder.GetString(1203315378))
                cboCountries.Items.Add(StringDecoder.GetString(1203315629))
                cboCountries.Items.Add(StringDecoder.GetString(1203315646))
                cboCountries.Items.Add(StringDecoder.GetString(1203315523))
                cboCountries.Items.Add(StringDecoder.GetString(1203348769))
                cboCountries.Items.Add(StringDecoder.GetString(1203348659))
                cboCountries.Items.Add(StringDecoder.GetString(1203348590))
                cboCountries.Items.Add(StringDecoder.GetString(1203348784))
                cboCountries.Items.Add(StringDecoder.GetString(1203349410))
                cboCountries.Items.Add(StringDecoder.GetString(1203315538))
                cboCountries.Items.Add(StringDecoder.GetString(1203315552))
                cboCountries.Items.Add(StringDecoder.GetString(1203315581))
            ' Matches the fourth continent entry and adds 23 entries. ID 1203311497 is added again
            ' by the following branch.
            Case StringDecoder.GetString(1203340776)
                cboCountries.Items.Add(StringDecoder.GetString(1203315464))
                cboCountries.Items.Add(StringDecoder.GetString(1203311161))
                cboCountries.Items.Add(StringDecoder.GetString(1203311567))
                cboCountries.Items.Add(StringDecoder.GetString(1203315490))
                cboCountries.Items.Add(StringDecoder.GetString(1203311582))
                cboCountries.Items.Add(StringDecoder.GetString(1203315511))
                cboCountries.Items.Add(StringDecoder.GetString(1203311587))
                cboCountries.Items.Add(StringDecoder.GetString(1203315904))
                cboCountries.Items.Add(StringDecoder.GetString(1203315927))
                cboCountries.Items.Add(StringDecoder.GetString(1203315944))
                cboCountries.Items.Add(StringDecoder.GetString(1203315962))
                cboCountries.Items.Add(StringDecoder.GetString(1203315848))
                cboCountries.Items.Add(StringDecoder.GetString(1203315864))
                cboCountries.Items.Add(StringDecoder.GetString(1203315885))
                cboCountries.Items.Add(StringDecoder.GetString(1203311606))
                cboCountries.Items.Add(StringDecoder.GetString(1203311492))
                cboCountries.Items.Add(StringDecoder.GetString(1203315900))
                cboCountries.Items.Add(StringDecoder.GetString(1203315788))
                cboCountries.Items.Add(StringDecoder.GetString(1203315793))
                cboCountries.Items.Add(StringDecoder.GetString(1203315829))
                cboCountries.Items.Add(StringDecoder.GetString(1203315719))
                cboCountries.Items.Add(StringDecoder.GetString(1203311497))
                cboCountries.Items.Add(StringDecoder.GetString(1203315758))

            ' Matches the fifth continent entry and adds 14 entries.
            Case StringDecoder.GetString(1203315770)
                cboCountries.Items.Add(StringDecoder.GetString(1203316182))
                cboCountries.Items.Add(StringDecoder.GetString(1203316198))
                cboCountries.Items.Add(StringDecoder.GetString(1203316212))
                cboCountries.Items.Add(StringDecoder.GetString(1203316217))
                cboCountries.Items.Add(StringDecoder.GetString(1203316109))
                cboCountries.Items.Add(StringDecoder.GetString(1203316124))
                cboCountries.Items.Add(StringDecoder.GetString(1203316130))
                cboCountries.Items.Add(StringDecoder.GetString(1203316153))
                cboCountries.Items.Add(StringDecoder.GetString(1203316046))
                cboCountries.Items.Add(StringDecoder.GetString(1203316061))
                cboCountries.Items.Add(StringDecoder.GetString(1203316064))
                cboCountries.Items.Add(StringDecoder.GetString(1203311497))
                cboCountries.Items.Add(StringDecoder.GetString(1203316087))
                cboCountries.Items.Add(StringDecoder.GetString(1203315973))
            ' Matches the sixth continent entry and adds 14 entries. There is no Case Else, so any
            ' other text leaves the cleared list empty.
            Case StringDecoder.GetString(1203315989)
                cboCountries.Items.Add(StringDecoder.GetString(1203315995))
                cboCountries.Items.Add(StringDecoder.GetString(1203316011))
                cboCountries.Items.Add(StringDecoder.GetString(1203316030))
                cboCountries.Items.Add(StringDecoder.GetString(1203316429))
                cboCountries.Items.Add(StringDecoder.GetString(1203316452))
                cboCountries.Items.Add(StringDecoder.GetString(1203316456))
                cboCountries.Items.Add(StringDecoder.GetString(1203316474))
                cboCountries.Items.Add(StringDecoder.GetString(1203316365))
                cboCountries.Items.Add(StringDecoder.GetString(1203316369))
                cboCountries.Items.Add(StringDecoder.GetString(1203316392))
                cboCountries.Items.Add(StringDecoder.GetString(1203316412))
                cboCountries.Items.Add(StringDecoder.GetString(1203316298))
                cboCountries.Items.Add(StringDecoder.GetString(1203316318))
                cboCountries.Items.Add(StringDecoder.GetString(1203316323))
        End Select
    End Sub

    ''' <summary>
    ''' Fills cboContinents in the order whose strings the Case labels of loadCountries expect, and
    ''' cboGender with two choices. Items are appended and never cleared, so each call adds another
    ''' copy of every entry.
    ''' </summary>
    Private Sub loadCountryCombo()
        cboContinents.Items.Add(StringDecoder.GetString(1203314424))
        cboContinents.Items.Add(StringDecoder.GetString(1203340690))
        cboContinents.Items.Add(StringDecoder.GetString(1203340685))
        cboContinents.Items.Add(StringDecoder.GetString(1203340776))
        cboContinents.Items.Add(StringDecoder.GetString(1203315770))
        cboContinents.Items.Add(StringDecoder.GetString(1203315989))
        ' The gender entries are stored as plain text, and bRegister_Click writes that same text
        ' into the insert through CStr(cboGender.SelectedItem).
        cboGender.Items.Add(StringDecoder.GetString(1203307816))
        cboGender.Items.Add(StringDecoder.GetString(1203311156))
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on LostFocus of the password box. It shows the bPassword marker
    ''' while the box is empty and hides it otherwise. It only toggles the marker, and
    ''' bRegister_Click checks the password again on its own.
    ''' </summary>
    Private Sub txtpassword_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles txtPassword.LostFocus

        'verify if its empty or not
        'all the require fields
        If txtPassword.Password = String.Empty Then
            bPassword.Visibility = Windows.Visibility.Visible
        Else

            bPassword.Visibility = Windows.Visibility.Hidden
        End If
        
    End Sub

    ''' <summary>
    ''' Runs when the username box loses focus. An empty box shows bUsername. Otherwise the name is
    ''' looked up in the database and WarningExistsLabel is set, and bRegister_Click later reads
    ''' that label's visibility to decide whether registration may go ahead.
    ''' </summary>
    Private Sub txtusername_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles txtUsername.LostFocus

        'verify if its empty or not

        If txtUsername.Text = String.Empty Then
            bUsername.Visibility = Windows.Visibility.Visible
        Else
            Dim reader As MySqlDataReader = Nothing
            Dim command As MySqlCommand = Nothing
            Dim cmd As String

            ' The empty marker is hidden before the lookup, so it is cleared even if the query
            ' below fails.
            bUsername.Visibility = Windows.Visibility.Hidden

            ' The connection is opened before the Try, so an exception thrown by OpenConnection is
            ' not handled by the Catch below.
            DatabaseManager.OpenConnection()
            Try

            'verify if the username exists or not
            cmd = StringDecoder.GetString(1203316337) + MySqlHelper.EscapeString(txtUsername.Text) + StringDecoder.GetString(1203312658)
            command = New MySqlCommand(cmd, DatabaseManager.DbConnection)
            reader = command.ExecuteReader()


            'if the client already exists
            If reader.Read() Then
                WarningExistsLabel.Visibility = Windows.Visibility.Visible
            Else
                WarningExistsLabel.Visibility = Windows.Visibility.Hidden
            End If

            ' Reads past any remaining rows so the reader is exhausted before Finally closes it.
            Do While reader.Read()
            Loop
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
            ' The reader is closed before the shared connection, since MySQL does not allow
            ' another command on a connection while a reader is open on it. The Finally runs on
            ' success and also after the MsgBox in the Catch.
            If reader IsNot Nothing Then reader.Close()
            DatabaseManager.CloseConnection()
            If reader IsNot Nothing Then reader.Dispose()
            If command IsNot Nothing Then command.Dispose()
            If reader IsNot Nothing Then reader.Dispose()
            End Try
            cmd = Nothing

        End If

        
    End Sub

    ''' <summary>
    ''' Registers the account. Every field must be filled and WarningExistsLabel must be hidden
    ''' before the insert runs. On success the settings file is rewritten and the window closes.
    ''' keepOpen marks every path that should leave the window up for correction.
    ''' </summary>
    Private Sub bRegister_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles bRegister.Click
        Dim dt As DateTime = Nothing
        Dim dtsql As String = String.Empty
        Dim warning As Boolean
        Dim keepOpen As Boolean = False
        ' The digest is what goes into the database, while the plain text kept in nopwhash is what
        ' RewriteSettingsFile receives. Both are read from the same PasswordBox value before the
        ' Try.
        Dim hashpw As String = Hasher.ComputeDigest(HashKind.mijnsleutel, txtPassword.Password)
        Dim nopwhash As String = txtPassword.Password

        Try
            'query
            Dim query As String
            Dim command As MySqlCommand

            'to continue with the process, all fields must be filled in
            If Not txtUsername.Text = String.Empty And Not txtPassword.Password = String.Empty And Not DatePicker1.SelectedDate = Date.MinValue And Not cboContinents.SelectedIndex = -1 And Not cboCountries.SelectedIndex = -1 And Not cboGender.SelectedIndex = -1 And Not txtEmail.Text = String.Empty Then

                'check if theres any warnings (dont proceed until its correct)
                warning = False
                ' Here warning ends up True only when the duplicate-name label is hidden, meaning
                ' the insert may proceed. A visible label gives False and leads to the Else branch
                ' below.
                If WarningExistsLabel.Visibility = Windows.Visibility.Visible Then
                    warning = False
                Else
                    warning = True
                End If

                'proceed only if everything is correct
                If warning = True Then
                    ' The nullable date must hold a value here, because a missing date already
                    ' failed the condition above.
                    dt = DatePicker1.SelectedDate
                    ' Three ToString calls with separate format strings, joined twice by the
                    ' decoded separator 1203316269, give the text form of the date used in the
                    ' insert.
                    dtsql = dt.ToString(StringDecoder.GetString(1203341465)) + StringDecoder.GetString(1203316269) + dt.ToString(StringDecoder.GetString(1203316277)) + StringDecoder.GetString(1203316269) + dt.ToString(StringDecoder.GetString(1203310585))
                    'register account
                    DatabaseManager.OpenConnection()
                    'Create obj
                    query = StringDecoder.GetString(1203316286) + MySqlHelper.EscapeString(txtUsername.Text) + StringDecoder.GetString(1203313313) + hashpw + StringDecoder.GetString(1203313313) + dtsql + StringDecoder.GetString(1203313313) + CStr(cboContinents.SelectedItem) + StringDecoder.GetString(1203313313) + CStr(cboCountries.SelectedItem) + StringDecoder.GetString(1203313313) + CStr(cboGender.SelectedItem) + StringDecoder.GetString(1203313313) + MySqlHelper.EscapeString(txtEmail.Text) + StringDecoder.GetString(1203316546)
                    ' The query joins seven values with the decoded separator 1203313313, between
                    ' decoded head and tail fragments. The order is username, password digest,
                    ' date text, continent, country, gender and email. Only username and email go
                    ' through MySqlHelper.EscapeString, while the other values come from the
                    ' digest, the date formatting and the fixed combo lists.
                    command = New MySqlCommand(query, DatabaseManager.DbConnection)
                    'Execute obj
                    command.CommandText = query
                    ' Runs the insert. If it throws, the settings rewrite and the success message
                    ' are skipped, control jumps to the Catch, and the window stays open.
                    command.ExecuteNonQuery()
                    command.Dispose()
                    query = Nothing

                    ' Reached only after the insert succeeded. It passes the username and the
                    ' unhashed password saved in nopwhash.
                    DatabaseManager.RewriteSettingsFile(txtUsername.Text, nopwhash)

                    MsgBox(StringDecoder.GetString(1203316564))

                Else
                    ' Reached when the name is already taken. Focus returns to the username box,
                    ' so editing the name and leaving the box runs the lookup in
                    ' txtusername_GotFocus again.
                    MsgBox(StringDecoder.GetString(1203316588))
                    txtUsername.Focus()
                    keepOpen = True
                End If
            Else
                ' At least one field is empty or unselected, so the window stays open for the user
                ' to finish.
                MsgBox(StringDecoder.GetString(1203316524))
                keepOpen = True
            End If
        Catch ex As Exception
            ' Any failure closes the connection, shows the exception text and keeps the window
            ' open.
            DatabaseManager.CloseConnection()
            MsgBox(ex.Message)
            keepOpen = True
        Finally

            ' Runs on every path, so the connection is closed whether or not an insert was
            ' attempted.
            DatabaseManager.CloseConnection()

            ' keepOpen is still False only after a successful registration. That path sets
            ' GameState.rk, gives focus back to the owning window and closes this one. Me.Owner
            ' must be set by whoever opened this window, because Focus is called on it directly.
            If Not keepOpen Then
                GameState.rk = True
                Me.Owner.Focus()
                Me.Close()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Despite its name, this runs on LostFocus of DatePicker1. The marker shows when no date is
    ''' picked or the picked date equals Date.MinValue.
    ''' </summary>
    Private Sub DatePicker1_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles DatePicker1.LostFocus

        ' OrElse stops as soon as Not HasValue is True, so the comparison with Date.MinValue runs
        ' only when a date exists. The result is therefore always True or False, never Nothing.
        Dim today As Boolean? = (Not DatePicker1.SelectedDate.HasValue OrElse DatePicker1.SelectedDate = Date.MinValue)

        If today = True Then
            bDate.Visibility = Windows.Visibility.Visible
        Else
            bDate.Visibility = Windows.Visibility.Hidden
        End If

    End Sub

    ''' <summary>
    ''' Runs on LostFocus and shows bContinent while no continent is chosen. Filling the country
    ''' list on a continent choice is handled separately in cboContinents_SelectionChanged_1.
    ''' </summary>
    Private Sub cboContinents_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cboContinents.LostFocus

        'check if anything was selected
        'only proceed if something was selected
        If cboContinents.SelectedIndex = -1 Then
            bContinent.Visibility = Windows.Visibility.Visible
        Else
            bContinent.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Runs on LostFocus and shows bCountry while no country is chosen. The list is also in that
    ''' state right after a continent change clears it.
    ''' </summary>
    Private Sub cboCountrie_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cboCountries.LostFocus

        'check if anything was selected
        'only proceed if something was selected
        If cboCountries.SelectedIndex = -1 Then
            bCountry.Visibility = Windows.Visibility.Visible
        Else
            bCountry.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Runs on LostFocus and checks only whether the email box is empty, not the form of the text.
    ''' </summary>
    Private Sub txtEmail_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles txtEmail.LostFocus

        'verify if its empty or not
        If txtEmail.Text = String.Empty Then
            bEmail.Visibility = Windows.Visibility.Visible
        Else

            bEmail.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Runs on LostFocus of cboGender and shows bGender while neither of the two entries is
    ''' selected.
    ''' </summary>
    Private Sub cboGender_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cboGender.LostFocus

        'verify if its empty or not
        If cboGender.SelectedIndex = -1 Then
            bGender.Visibility = Windows.Visibility.Visible
        Else

            bGender.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Refills the country list whenever the continent selection changes. The -1 guard skips the
    ''' event where the selection is cleared, so loadCountries only ever receives the text of a real
    ''' entry.
    ''' </summary>
    Private Sub cboContinents_SelectionChanged_1(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboContinents.SelectionChanged
        'check if anything was selected
        'only proceed if something was selected
        If cboContinents.SelectedIndex <> -1 Then
            ' CStr of the selected item returns the same decoded string that loadCountryCombo
            ' added, which is exactly what the Case labels in loadCountries compare against.
            loadCountries(CStr(cboContinents.SelectedItem))
        End If
    End Sub

    ''' <summary>
    ''' Closes without registering. It sets GameState.rk just as a successful registration does,
    ''' then returns focus to the owner, so Me.Owner must be set here as well.
    ''' </summary>
    Private Sub bClose_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles bClose.Click

        GameState.rk = True
        Me.Owner.Focus()
        Me.Close()

    End Sub


End Class
