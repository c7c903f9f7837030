' Declares the Label fields of the WPF user control class User_Staff, split into a partial class
' file so that other parts of the same class can wire events to these labels and reach them by
' name.
Imports MySql.Data.MySqlClient
Imports Xceed.Wpf.Toolkit
Imports AutoUpdaterDotNET
Imports System.Windows.Threading
Imports System.Windows.Interop
Imports Ionic.Zip


Partial Public NotInheritable Class User_Staff
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Each WithEvents field starts as Nothing. Any method of this class declared with Handles on
    ''' one of these names is attached to whatever Label the field holds, and is moved to the new
    ''' Label when the field is reassigned.
    ''' </summary>
    Friend WithEvents StaffLabel04 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel05 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel06 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel09 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel13 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel14 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel15 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel17 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel18 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel20 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel22 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel24 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel26 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel28 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel29 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel30 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel31 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel32 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel33 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel34 As System.Windows.Controls.Label
    ''' <summary>
    ''' Friend access lets any code in the same assembly read or replace these labels. A replacement
    ''' takes its Handles-wired handlers along with it automatically.
    ''' </summary>
    Friend WithEvents StaffLabel36 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel37 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel39 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel41 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel43 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel45 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel46 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel47 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel51 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel52 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel53 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel54 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel58 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel59 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel61 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel63 As System.Windows.Controls.Label
    Friend WithEvents StaffLabel65 As System.Windows.Controls.Label
    ''' <summary>
    ''' Declaring a Label field does not put it on screen. A Label renders only once it is added to
    ''' this control's visual tree; the field just holds a reference to it.
    ''' </summary>
    Friend WithEvents StaffLabel67 As System.Windows.Controls.Label
End Class
