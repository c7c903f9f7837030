Imports System.Windows.Controls
Imports System.Windows.Markup

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl

End Class
