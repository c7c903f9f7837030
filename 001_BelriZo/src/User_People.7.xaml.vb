Partial Public NotInheritable Class User_People
    Inherits System.Windows.Controls.UserControl

End Class
