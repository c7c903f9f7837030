Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl


End Class
