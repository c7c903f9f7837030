Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl
#Region "Variables"
#End Region


End Class
