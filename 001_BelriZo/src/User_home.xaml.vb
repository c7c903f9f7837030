' Holds the state behind a WPF user control: parallel fixed-size arrays for email and item
' entries, five-slot news arrays, a dispatcher timer and flags, with the constructor only loading
' the XAML layout.
Imports System.Windows.Controls
Imports MySql.Data.MySqlClient

Partial Public NotInheritable Class User_home
    Inherits UserControl

    Dim _isInitialized As Boolean
    Dim _isUpdating As Boolean
    ''' <summary>
    ''' A bound of 1000 gives 1001 slots, indexes 0 to 1000.
    ''' </summary>
    Dim _emailSubjects(1000) As String
    Dim _emailDates(1000) As DateTime
    Dim _emailSenders(1000) As String
    Dim _emailRead(1000) As Boolean

    Dim ItemCount As Integer = 0

    ''' <summary>
    ''' A bound of 4 gives five slots, indexes 0 to 4.
    ''' </summary>
    Dim _newsTitles(4) As String
    Dim _newsIds(4) As Integer

    ''' <summary>
    ''' A DispatcherTimer raises Tick on the UI thread.
    ''' </summary>
    Dim _refreshTimer As New System.Windows.Threading.DispatcherTimer()

    Dim ItemNames(1000) As String
    Dim ItemDates(1000) As DateTime
    Dim ItemCodes(1000) As String
    Dim ImagePaths(1000) As String
    Dim ItemTags(1000) As String
    Dim ItemFlags(1000) As Boolean
    Dim IsBoldItem(1000) As Boolean
    Dim ItemCategories(1000) As String
    Dim ItemStates(1000) As Boolean
    Dim ItemNotes(1000) As String
    Dim newemailauthorimage(1000) As String

    Dim SlotOffset As Integer
    Dim _selectedEmailId As String

    Dim _connectionUnmatched As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
