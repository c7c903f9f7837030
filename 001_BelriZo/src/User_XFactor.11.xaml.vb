Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_XFactor
    Inherits System.Windows.Controls.UserControl

End Class
