' Declares, as part of User_Staff, the WPF elements that hold the staff view's help texts for the
' general, marketing, security, finance, scouting and piracy topics, plus an initialization flag.
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.DataVisualization


Partial Public Class User_Staff

    Private _isInitialized As Boolean
    ''' <summary>
    ''' WithEvents lets methods of User_Staff attach handlers to these elements through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents border2 As Border
    Friend WithEvents canvas3 As Canvas
    Friend WithEvents label1 As Label
    Friend WithEvents generalText As TextBlock
    Friend WithEvents marketingText As TextBlock
    Friend WithEvents securityText As TextBlock
    Friend WithEvents financeText As TextBlock
    Friend WithEvents scoutingHelpText As TextBlock
    Friend WithEvents piracyHelpText As TextBlock
End Class
