Imports System.Windows.Threading
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Globalization.CultureInfo
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Partial Public NotInheritable Class User_Charts
    Inherits UserControl







End Class
