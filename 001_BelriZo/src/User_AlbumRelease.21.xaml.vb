Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl


End Class
