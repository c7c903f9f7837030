Imports System.Globalization.CultureInfo
Imports Ionic.Zip
Imports MySql.Data.MySqlClient
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Windows.Media.Animation


Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl


End Class
