Imports MySql.Data.MySqlClient

Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl


End Class
