Partial Public NotInheritable Class User_Eurovision
    Inherits System.Windows.Controls.UserControl

End Class
