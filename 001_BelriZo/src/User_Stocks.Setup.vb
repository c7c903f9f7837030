' Holds the User_Stocks control's setup step, which consists solely of running CalculateResults
' once.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives

Partial Public Class User_Stocks
    Inherits UserControl

    Private Sub InitializeControls()
        CalculateResults()
    End Sub

End Class
