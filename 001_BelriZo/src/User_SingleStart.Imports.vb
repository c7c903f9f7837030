Imports System.Windows.Controls
Imports System.Windows.Threading
Imports Xceed.Wpf.Toolkit
Imports MySql.Data.MySqlClient
Imports Ionic.Zip

Partial Public NotInheritable Class User_SingleStart : Inherits UserControl

End Class
