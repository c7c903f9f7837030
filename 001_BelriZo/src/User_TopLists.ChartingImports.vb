Imports System.Windows.Controls
Imports BelriZo.MySQL_Facility
Imports System.Windows.Controls.DataVisualization
Imports System.Windows.Controls.DataVisualization.Charting

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl
#Region "Fields"
#End Region
End Class
