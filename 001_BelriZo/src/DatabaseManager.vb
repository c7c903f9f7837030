Imports System.Configuration
Imports System.Security.Cryptography
Imports System.Text
Imports MySql.Data.MySqlClient

''' <summary>
''' The connection to the game database (MySQL) that the login, the account register and the
''' reports use. GameSetup.LoadConfiguration builds ConnectionText from the program's settings.
''' Opening lets a failure (server down, wrong account) throw to the caller, whose Try/Catch or
''' Finally closes again; CloseConnection may be called at any time, also twice.
''' </summary>
Partial Module DatabaseManager
    Public DbConnection As MySqlConnection
    Friend ConnectionText As String = String.Empty

    ''' <summary>
    ''' Opens a fresh connection, closing the one before.
    ''' </summary>
    Public Sub OpenConnection()
        If ConnectionText = String.Empty Then GameSetup.LoadConfiguration()
        CloseConnection()
        DbConnection = New MySqlConnection(ConnectionText)
        DbConnection.Open()
    End Sub

    ''' <summary>
    ''' Opens the connection unless it is open already.
    ''' </summary>
    Public Sub OpenConnectionOnce()
        If DbConnection Is Nothing OrElse DbConnection.State <> ConnectionState.Open Then
            OpenConnection()
        End If
    End Sub

    Public Sub CloseConnection()
        If Not DbConnection Is Nothing Then
            DbConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Lower-case hex of the SHA-1 of the UTF-8 text.
    ''' </summary>
    Public Function ComputeSha1Hex(ByVal text As String) As String
        Dim result As New StringBuilder
        Using sha As SHA1 = SHA1.Create()
            For Each b As Byte In sha.ComputeHash(Encoding.UTF8.GetBytes(text))
                result.Append(b.ToString("x2"))
            Next
        End Using
        Return result.ToString()
    End Function

    ''' <summary>
    ''' After an account is registered, its name and password go into the program's settings.
    ''' </summary>
    Public Sub RewriteSettingsFile(ByVal user As String, ByVal password As String)
        Dim config As Configuration = GameSetup.SettingsFile()
        config.AppSettings.Settings.Remove("AccountUser")
        config.AppSettings.Settings.Add("AccountUser", user)
        config.AppSettings.Settings.Remove("AccountPassword")
        config.AppSettings.Settings.Add("AccountPassword", password)
        config.Save(ConfigurationSaveMode.Modified)
    End Sub
End Module
