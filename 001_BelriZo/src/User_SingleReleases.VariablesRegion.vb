Imports MySql.Data.MySqlClient
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl

#Region "Variables"
#End Region

End Class
