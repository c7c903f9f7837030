Partial Public NotInheritable Class User_TopLists
    Inherits System.Windows.Controls.UserControl

End Class
