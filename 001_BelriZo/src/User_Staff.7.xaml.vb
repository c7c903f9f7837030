Imports MySql.Data.MySqlClient
Imports Xceed.Wpf.Toolkit
Imports AutoUpdaterDotNET
Imports System.Windows.Threading
Imports System.Windows.Interop
Imports Ionic.Zip


Partial Public NotInheritable Class User_Staff
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' These fields are set by the Connect method of IComponentConnector while InitializeComponent
    ''' loads the XAML. They stay Nothing until that call, so they must not be read from field
    ''' initializers or earlier in the constructor.
    ''' </summary>
    Friend WithEvents StaffLabel01 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel02 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel03 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel04 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel05 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel06 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel07 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel08 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel09 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel10 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel11 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel12 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel13 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel14 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel15 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel16 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel17 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel18 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel19 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel20 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel21 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel22 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel23 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel24 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel25 As System.Windows.Controls.Label
    ''' <summary>
    ''' Because these fields are WithEvents, any method with a Handles clause for them follows the
    ''' field. Assigning a different control to the field detaches the handlers from the old control
    ''' and attaches them to the new one.
    ''' </summary>
    Friend WithEvents StaffButton01 As System.Windows.Controls.Button
    Friend WithEvents StaffButton02 As System.Windows.Controls.Button
    ''' <summary>
    ''' LongUpDown.Value is a Nullable(Of Long), so a cleared selector gives Nothing, not zero.
    ''' Check HasValue before treating it as a number of hours. Minimum and Maximum only limit what
    ''' the control accepts, not values assigned in code.
    ''' </summary>
    Friend WithEvents StaffTimeUpDown01 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents StaffTimeUpDown02 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents StaffTimeUpDown03 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents StaffTimeUpDown04 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents StaffLabel26 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel27 As System.Windows.Controls.Label
    ''' <summary>
    ''' A Canvas does no layout of its own. Children appear where Canvas.Left and Canvas.Top put
    ''' them, and at the origin if those are unset.
    ''' </summary>
    Friend WithEvents StaffCanvas01 As System.Windows.Controls.Canvas
    Friend WithEvents StaffLabel28 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel29 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel30 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel31 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel32 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel33 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel34 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel35 As System.Windows.Controls.Label
    Friend WithEvents StaffButton03 As System.Windows.Controls.Button
    Friend WithEvents StaffLabel36 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel37 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel38 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel39 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel40 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel41 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel42 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel43 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel44 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel45 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel46 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel47 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel48 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel49 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel50 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel51 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel52 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel53 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel54 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel55 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel56 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel57 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel58 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel59 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel60 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel61 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel62 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel63 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel64 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel65 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel66 As System.Windows.Controls.Label
    Friend WithEvents StaffButton04 As System.Windows.Controls.Button
    Friend WithEvents StaffButton05 As System.Windows.Controls.Button
    ''' <summary>
    ''' The Nullable rule for StaffTimeUpDown01 to 04 applies to these four selectors as well.
    ''' </summary>
    Friend WithEvents StaffTimeUpDown05 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents StaffTimeUpDown06 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents StaffTimeUpDown07 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents StaffTimeUpDown08 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents StaffLabel67 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel68 As System.Windows.Controls.Label
    Friend WithEvents StaffButton06 As System.Windows.Controls.Button

End Class
