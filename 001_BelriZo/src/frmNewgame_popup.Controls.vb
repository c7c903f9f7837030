' Declares the controls of a WPF new-game popup window as assembly-visible fields of this partial
' class: player detail inputs, database options, and difficulty and currency choices. Each field
' uses WithEvents, so handler methods in other parts of the class can bind to these controls with
' Handles clauses. The fields stay Nothing until they are assigned.
Imports MySql.Data.MySqlClient
Imports System.Windows.Controls

Partial Public Class frmNewgame_popup
    Inherits System.Windows.Window


    ''' <summary>
    ''' Reassigning any of these WithEvents fields detaches Handles-bound handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents surnameTextBox As TextBox
    Friend WithEvents label4 As Label
    Friend WithEvents textBlock1 As TextBlock
    Friend WithEvents label6 As Label
    Friend WithEvents dateOfBirthPicker As DatePicker
    Friend WithEvents label7 As Label
    Friend WithEvents userPictureTextBox As TextBox
    Friend WithEvents userPictureImage As Image
    Friend WithEvents label8 As Label
    Friend WithEvents nationalityComboBox As ComboBox
    Friend WithEvents surnameBorder As Border
    Friend WithEvents firstNameBorder As Border
    Friend WithEvents dateOfBirthBorder As Border
    Friend WithEvents nationalityBorder As Border
    Friend WithEvents label27 As Label
    Friend WithEvents genderComboBox As ComboBox
    Friend WithEvents genderBorder As Border
    ''' <summary>
    ''' The order of the declarations does not affect where controls appear; their placement is set
    ''' wherever these fields are assigned.
    ''' </summary>
    Friend WithEvents databaseCanvas As Canvas
    Friend WithEvents label9 As Label
    Friend WithEvents textBlock3 As TextBlock
    Friend WithEvents label16 As Label
    Friend WithEvents label17 As Label
    Friend WithEvents dataDirectoryTextBox As TextBox
    Friend WithEvents databaseSizeComboBox As ComboBox
    Friend WithEvents label18 As Label
    Friend WithEvents defaultDataCheckBox As CheckBox
    Friend WithEvents textBlock4 As TextBlock
    Friend WithEvents databaseSizeBorder As Border
    Friend WithEvents customDatabaseBorder As Border
    Friend WithEvents label19 As Label
    Friend WithEvents saveGameNameTextBox As TextBox
    Friend WithEvents saveGameNameBorder As Border
    Friend WithEvents label33 As Label
    Friend WithEvents realDatabaseCheckBox As CheckBox
    Friend WithEvents label34 As Label
    ''' <summary>
    ''' Because these are Labels, any limit they show is set through Content, not Text.
    ''' </summary>
    Friend WithEvents maxArtistsLabel As Label
    Friend WithEvents label36 As Label
    Friend WithEvents maxBandsLabel As Label
    Friend WithEvents settingsCanvas As Canvas
    Friend WithEvents label12 As Label
    Friend WithEvents textBlock5 As TextBlock
    Friend WithEvents settingsFinishButton As Button
    Friend WithEvents label20 As Label
    Friend WithEvents label21 As Label
    Friend WithEvents label22 As Label
    Friend WithEvents label23 As Label
    ''' <summary>
    ''' WPF makes RadioButtons exclusive by shared parent or GroupName; nothing here sets which of
    ''' these five share a group.
    ''' </summary>
    Friend WithEvents easyRadioButton As RadioButton
    Friend WithEvents poundRadioButton As RadioButton
    Friend WithEvents normalRadioButton As RadioButton
    Friend WithEvents hardRadioButton As RadioButton
    Friend WithEvents dollarRadioButton As RadioButton
End Class
