Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Promotions
    Inherits System.Windows.Controls.UserControl

End Class
End Namespace
