Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl


End Class
