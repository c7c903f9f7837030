' Declares one private Boolean field in this partial user control class.
Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl

    ''' <summary>
    ''' Visual Basic initializes it to False until some code sets it.
    ''' </summary>
    Private _isAutoSelecting As Boolean

End Class
