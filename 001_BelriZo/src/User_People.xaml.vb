' A WPF user control that builds its layout from XAML.
Imports MySql.Data.MySqlClient
Imports System.Windows.Controls

Partial Public NotInheritable Class User_People
    Inherits System.Windows.Controls.UserControl


    Dim _isInitialized As Boolean

    ''' <summary>
    ''' Named XAML elements exist only after InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
