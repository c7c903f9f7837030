' Declares WithEvents fields for one combo box, one check box and three borders on this partial
' WPF window, so other parts of the class can handle their events.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class frmNewgame_popup
	Inherits Window

	Friend WithEvents FrequencyCombo As ComboBox
	Friend WithEvents DisableCheck As CheckBox
	Friend WithEvents GameStartBorder As Border
	Friend WithEvents AutosaveBorder As Border
	Friend WithEvents FrequencyBorder As Border

End Class
