Imports System.Windows.Controls
Imports MySql.Data.MySqlClient

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class User_home
    Inherits UserControl
    Implements System.Windows.Markup.IComponentConnector

    Dim _isInitialized As Boolean
    Dim _isUpdating As Boolean
    ''' <summary>
    ''' The bound in VB is the upper index, so each of these arrays holds 1001 entries, numbered 0
    ''' through 1000.
    ''' </summary>
    Dim _emailSubjects(1000) As String
    Dim _emailDates(1000) As DateTime
    Dim _emailSenders(1000) As String
    Dim _emailRead(1000) As Boolean

    Dim ItemCount As Integer = 0

    ''' <summary>
    ''' A bound of 4 gives five slots, numbered 0 through 4.
    ''' </summary>
    Dim _newsTitles(4) As String
    Dim _newsIds(4) As Integer

    ''' <summary>
    ''' DispatcherTimer raises Tick on the dispatcher thread that owns this control, so a Tick
    ''' handler can touch the controls directly.
    ''' </summary>
    Dim _refreshTimer As New System.Windows.Threading.DispatcherTimer()

    ''' <summary>
    ''' These arrays share the 1000 upper bound of the email arrays, so every index from 0 through
    ''' 1000 is valid in all of them.
    ''' </summary>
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
    ''' <summary>
    ''' WithEvents fields stay Nothing until InitializeComponent connects them to the XAML elements
    ''' through IComponentConnector. Setting one again moves its Handles event bindings to the new
    ''' object.
    ''' </summary>
    Friend WithEvents Canvas4 As Canvas
    Friend WithEvents mask As Border
    Friend WithEvents IuserPicture As Image
    Friend WithEvents lblUsername As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblUserBalance As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblGamedate As Label
    Friend WithEvents bSimContinious As Button
    Friend WithEvents bSimWeek As Button
    Friend WithEvents bSimDay As Button
    Friend WithEvents bSimMonth As Button
    Friend WithEvents bSim3Month As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents iSimdays As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents bSim6 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Canvas6 As Canvas
    Friend WithEvents ScrollNews As Primitives.ScrollBar
    Friend WithEvents bDelEmailIndiv As Button
    Friend WithEvents lblEmailSubject As Label
    Friend WithEvents cEmails As Canvas
    Friend WithEvents txtDisplayEmail As RichTextBox
    Friend WithEvents lblNoOfEmails As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents CEmails_XFactorOffer1 As Canvas
    Friend WithEvents lblEmail_XfactorOffer1 As Label
    Friend WithEvents bEmail_XfactorOffer1Accept As Button
    Friend WithEvents bEmail_XfactorOffer1Decline As Button
    Friend WithEvents bFilterMail As Button
    Friend WithEvents txtFilter As TextBlock
    Friend WithEvents CFilter As Canvas
    Friend WithEvents chkFilterOwn As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkUnresponded As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cboCatagories As ComboBox
    Friend WithEvents bDeleteAll As Button
    Friend WithEvents CScrollNews As Canvas
    Friend WithEvents lblNews1 As Label

    Dim _connectionUnmatched As Boolean

    ''' <summary>
    ''' InitializeComponent must run before any control field is read. Until then every WithEvents
    ''' field is still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
