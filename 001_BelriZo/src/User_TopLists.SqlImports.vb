Imports System.Data.SqlClient
Imports MySql
Imports MySql.Data.MySqlClient
Imports System.Windows.Interop.Imaging
Imports System

Partial Public NotInheritable Class User_TopLists
    Inherits System.Windows.Controls.UserControl


End Class
