Imports MySql.Data.MySqlClient.MySqlConnection
Imports BelriZo.MySqlCredentials
Imports System.Data.Sql
Imports System.Windows
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Controls
Imports MySql.Data.MySqlClient

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl


End Class
