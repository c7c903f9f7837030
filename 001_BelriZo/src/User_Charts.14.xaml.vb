Imports System.Windows.Controls.DataVisualization.Charting

Partial Public NotInheritable Class User_Charts
    Inherits System.Windows.Controls.UserControl
    
    
End Class
