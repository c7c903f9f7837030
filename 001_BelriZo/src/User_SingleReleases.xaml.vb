' Declares a partial WPF user control that holds nine Date fields, one String field and four Long
' fields, all private by default.
Imports System
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Media
Imports System.Threading.Thread
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation


Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Each Date field starts as Date.MinValue until it is assigned.
    ''' </summary>
    Dim EndDate As Date
    Dim StartDate As Date
    Dim _dateStart As Date
    Dim _dateEnd As Date
    Dim _videoDeadline As Date
    Dim StartDate2 As Date
    Dim ExamDate As Date
    Dim DeadlineDate As Date
    Dim ReviewDate As Date
    Dim _currentDistributor As String
    ''' <summary>
    ''' These four Long fields start at zero until they are assigned.
    ''' </summary>
    Dim _lastCostNA As Long
    Dim _lastCostUK As Long
    Dim _lastCostEurope As Long
    Dim _lastCostAsia As Long

End Class
