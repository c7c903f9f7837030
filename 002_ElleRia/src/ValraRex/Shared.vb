Namespace ValraRex
''' <summary>
''' The start screen's request: UStart puts the chosen preset in PlayerName and sets ShowLoadMenu;
''' the window that hosts the screens takes the flag back and shows the screen the preset names.
''' </summary>
Public NotInheritable Class [Shared]

    Public Shared PlayerName As String
    Public Shared ShowLoadMenu As Boolean

End Class
End Namespace
