Imports System.Windows.Threading
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit
Imports MySql.Data.MySqlClient
Imports System.Threading.Thread
Partial Public NotInheritable Class User_Stocks
    Inherits UserControl


#Region "Variables"
#End Region
End Class
