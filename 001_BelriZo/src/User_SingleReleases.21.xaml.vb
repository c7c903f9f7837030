Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl


End Class
