' Defines a sealed, partial WPF user control whose constructor only builds its XAML content, and
' whose private fields start at zero, empty strings or False.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Media.Effects
Imports System.Windows.Media.Animation

Partial Public NotInheritable Class User_SingleStart
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Numeric fields start at 0 and text fields at String.Empty, so reads before assignment never
    ''' see Nothing.
    ''' </summary>
    Dim StatFirst As Integer = 0
    Dim StatSecond As Integer = 0
    Dim StatThird As Integer = 0
    Dim _fourthIntState As Integer = 0
    Dim SelectedKey As String = String.Empty
    Dim SecondaryAmount As Long = 0
    Dim SecondaryKey As String = String.Empty
    Dim PrimaryAmount As Long = 0
    Dim PrimaryKey As String = String.Empty
    Dim _fourthLongState As Long = 0
    Dim Category As String = String.Empty
    Dim CurrentDescription As String = String.Empty
    Dim Increment As Long = 0
    Dim _sixthTextState As String = String.Empty
    Dim IsReversed As Boolean = False
    Dim BaseAmount As Long = 0
    Dim Deduction As Long = 0
    Dim StatusText As String = String.Empty
    Dim _computedResult As Integer = 0
    Dim ReadyStatus As String = String.Empty

    ''' <summary>
    ''' WithEvents lets Handles clauses on this field attach to whatever instance it holds.
    ''' </summary>
    Friend WithEvents SingleStartScreen As User_SingleStart

    Dim _isInitialized As Boolean

    ''' <summary>
    ''' InitializeComponent loads the XAML markup, so named elements exist only after it returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
