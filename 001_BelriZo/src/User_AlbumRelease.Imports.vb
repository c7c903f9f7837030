Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Controls.DataVisualization
Imports System.Windows.Markup
Imports System.Drawing
Imports System.Resources
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports Ionic.Zip

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl


End Class
