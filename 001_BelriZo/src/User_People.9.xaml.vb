Imports MySql.Data.MySqlClient
Imports System.Windows.Threading
Imports Xceed.Wpf.Toolkit
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Effects
Imports System.Windows.Controls.DataVisualization.Charting
Imports Ionic.Zip

Partial Public NotInheritable Class User_People
    Inherits System.Windows.Controls.UserControl

End Class
