Imports System.Windows
Imports System.Windows.Controls

Partial Public Class frmNewgame_popup
	Inherits Window

	Friend WithEvents FrequencyCombo As ComboBox
	Friend WithEvents DisableCheck As CheckBox
	Friend WithEvents GameStartBorder As Border
	Friend WithEvents AutosaveBorder As Border
	Friend WithEvents FrequencyBorder As Border
	Friend WithEvents UsernameBox As TextBox
	Friend WithEvents CreateAccountButton As Button
	Friend WithEvents PasswordBox As PasswordBox
	''' <summary>
	''' Text starts as the hint "Character Name", so reading it before the player types returns that
	''' hint, not an empty string.
	''' </summary>
	Friend WithEvents CharacterNameBox As TextBox
	Friend WithEvents AvailableHandlesButton As Button
	''' <summary>
	''' Sits at the same position and width as CharacterNameBox, so the two overlap.
	''' </summary>
	Friend WithEvents HandlesCombo As ComboBox

End Class
