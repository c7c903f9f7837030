Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.DataVisualization


Partial Public Class User_Staff

    ''' <summary>
    ''' Defaults to False until something sets it.
    ''' </summary>
    Private _isInitialized As Boolean
    ''' <summary>
    ''' WithEvents lets methods of this class bind with Handles; assigning a different control to
    ''' one of these fields moves those handlers to the new control and detaches them from the old
    ''' one.
    ''' </summary>
    Friend WithEvents help5Button As Button
    Friend WithEvents help6Button As Button
    Friend WithEvents border2 As Border
    Friend WithEvents help1Button As Button
    Friend WithEvents help2Button As Button
    Friend WithEvents help3Button As Button
    Friend WithEvents help4Button As Button
    Friend WithEvents canvas3 As Canvas
    Friend WithEvents label1 As Label
    Friend WithEvents generalHelpCanvas As Canvas
    Friend WithEvents generalText As TextBlock
    Friend WithEvents marketingHelpCanvas As Canvas
    Friend WithEvents marketingText As TextBlock
    Friend WithEvents securityHelpCanvas As Canvas
    Friend WithEvents securityText As TextBlock
    Friend WithEvents financeHelpCanvas As Canvas
    Friend WithEvents financeText As TextBlock
    Friend WithEvents scoutingHelpCanvas As Canvas
    Friend WithEvents scoutingHelpText As TextBlock
    Friend WithEvents piracyHelpCanvas As Canvas
    Friend WithEvents piracyHelpText As TextBlock
End Class
