Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports MySql.Data.MySqlClient
Imports System.Windows.Threading
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl


End Class
