Imports System.Windows.Threading, System.Windows.Media.Animation, MySql.Data.MySqlClient
Partial Public NotInheritable Class User_AlbumProduce : Inherits System.Windows.Controls.UserControl

End Class
