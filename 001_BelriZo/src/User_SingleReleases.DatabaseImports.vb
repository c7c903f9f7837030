Imports BelriZo.Library_Database
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl


End Class
