Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Windows
Imports System.Windows.Controls
Imports Ionic.Zip
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl


End Class
