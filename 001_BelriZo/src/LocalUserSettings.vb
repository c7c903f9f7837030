''' <summary>
''' The local player's profile settings that User_YourProfile shows and changes: the picture
''' ("Default" or empty for the bundled one), auto-save and notifications.
''' </summary>
Module LocalUserSettings
    Public SettingUserImage As String = "Default"
    Public LocalUserAutoSave As Boolean
    Public LocalUserAutoSaveFrequency As String
    Public LocalUserAutoSaveName As String
    Public LocalUserShowNotifications As Boolean

    ''' <summary>
    ''' Shows the text to the player and writes it to the error log (User_News's error path).
    ''' </summary>
    Public Sub MessageToUserLogErrors(ByVal text As String)
        ScoreHelpers.WriteErrorLog(text)
        MsgBox(text)
    End Sub
End Module
