Imports System.IO, MySql.Data.MySqlClient, System.Text.RegularExpressions
Imports System.Windows.Controls

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl


End Class
