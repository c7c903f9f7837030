Imports System.Configuration

''' <summary>
''' The program's settings, from its configuration file (App.config, beside the program as
''' BelriZo.exe.config): the game database's server, name, user and password, and the key of the
''' world data files.
''' </summary>
Module GameSetup

    ''' <summary>
    ''' Called when a new game is set up, before the login: reads the database settings and builds
    ''' the connection text that DatabaseManager opens.
    ''' </summary>
    Public Sub LoadConfiguration()
        DatabaseManager.ConnectionText = "server=" & Setting("DbServer") & ";database=" & Setting("DbName") &
            ";user id=" & Setting("DbUser") & ";password=" & Setting("DbPassword")
    End Sub

    ''' <summary>
    ''' The key of the world data files; StringCipher takes its first 8 characters as the DES key.
    ''' </summary>
    Public Function Encoding_Key() As String
        ' Read once: StringCipher asks for it on every line of a data file.
        If DataKey Is Nothing Then DataKey = Setting("EncodingKey")
        Return DataKey
    End Function

    Private DataKey As String

    Friend Function Setting(ByVal name As String) As String
        Dim item As KeyValueConfigurationElement = SettingsFile().AppSettings.Settings(name)
        If item Is Nothing Then Return String.Empty
        Return item.Value
    End Function

    Friend Function SettingsFile() As Configuration
        Return ConfigurationManager.OpenExeConfiguration(GetType(GameSetup).Assembly.Location)
    End Function

End Module
