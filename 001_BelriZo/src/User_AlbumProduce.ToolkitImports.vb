Imports MySql.Data.MySqlClient
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Markup
Imports System.Windows.Media.Effects
Imports System.Windows.Media.Animation
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl


End Class
