#Region "Imports"

Imports System.Windows
Imports System.Windows.Controls
Imports MySql.Data.MySqlClient
Imports Xceed.Wpf.Toolkit
Imports Xceed.Wpf.Toolkit.Primitives
Imports Xceed.Wpf.Toolkit.PropertyGrid.Editors
Imports System.Windows.Media.Animation

#End Region 'Imports

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl


End Class
