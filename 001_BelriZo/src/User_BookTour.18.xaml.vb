Imports MySql.Data.MySqlClient


Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

End Class
