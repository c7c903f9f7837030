Partial Public NotInheritable Class User_home
    Inherits System.Windows.Controls.UserControl
    
End Class
