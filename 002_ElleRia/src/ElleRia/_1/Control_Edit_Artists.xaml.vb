' Declares a sealed, partial WPF user control whose fields reference a list box, text boxes, a
' date picker, combo boxes, check boxes and Xceed numeric up-down spinners, grouped with canvases,
' labels and separators. The constructor calls InitializeComponent, which loads the control's XAML
' and builds its element tree, so code should touch the controls only after construction finishes.
' Three private fields hold a string key, an integer index and a string filter as per-instance
' state.
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Artists
    Inherits UserControl

    ''' <summary>
    ''' Until assigned, the two String fields are Nothing and the Integer field is 0, so code that
    ''' reads them first must handle those defaults.
    ''' </summary>
    Private _currentKey As String
    Private _currentIndex As Integer
    Private _currentFilter As String

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses, and assigning a
    ''' different object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents GMain As Grid
    Friend WithEvents Label1 As Label
    Friend WithEvents lArtists As ListBox
    Friend WithEvents CPersonal As Canvas
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFirstname As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSurname As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents dArtistdate As DatePicker
    Friend WithEvents Label6 As Label
    Friend WithEvents cboGender As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cboContinent As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cboCountry As ComboBox
    Friend WithEvents Separator1 As Separator
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    ''' <summary>
    ''' IntegerUpDown spinners hold nullable 32-bit integers, so a cleared spinner yields Nothing
    ''' rather than 0, and reading code must allow for that.
    ''' </summary>
    Friend WithEvents IEnergy As IntegerUpDown
    Friend WithEvents IMotivation As IntegerUpDown
    Friend WithEvents Label11 As Label
    Friend WithEvents IAbility As IntegerUpDown
    Friend WithEvents Label12 As Label
    Friend WithEvents IVisual As IntegerUpDown
    Friend WithEvents Label13 As Label
    Friend WithEvents ICharisma As IntegerUpDown
    Friend WithEvents Label14 As Label
    Friend WithEvents IAttitude As IntegerUpDown
    Friend WithEvents Label15 As Label
    Friend WithEvents Ilive As IntegerUpDown
    Friend WithEvents Label16 As Label
    Friend WithEvents IRecording As IntegerUpDown
    Friend WithEvents Label17 As Label
    Friend WithEvents IDancing As IntegerUpDown
    Friend WithEvents Label18 As Label
    Friend WithEvents ISongwriting As IntegerUpDown
    Friend WithEvents Label19 As Label
    Friend WithEvents cboSongwriter As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents cboGenre As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents cboRole As ComboBox
    Friend WithEvents Label35 As Label
    Friend WithEvents iCurrentRating As IntegerUpDown
    Friend WithEvents Label36 As Label
    Friend WithEvents iPotentialRating As IntegerUpDown
    Friend WithEvents chkSuperstar As CheckBox
    Friend WithEvents chk1HitWonder As CheckBox
    Friend WithEvents Label37 As Label
    Friend WithEvents Separator5 As Separator
    Friend WithEvents CReputation As Canvas
    Friend WithEvents Label22 As Label
    Friend WithEvents IUSA As IntegerUpDown
    Friend WithEvents Label23 As Label
    Friend WithEvents IEurope As IntegerUpDown
    Friend WithEvents Label24 As Label
    Friend WithEvents IUK As IntegerUpDown
    Friend WithEvents Label25 As Label
    Friend WithEvents IAsia As IntegerUpDown
    Friend WithEvents Separator3 As Separator
    Friend WithEvents Label26 As Label
    Friend WithEvents IAlbums As IntegerUpDown
    Friend WithEvents Label27 As Label
    Friend WithEvents IAlbumsRemaining As IntegerUpDown
    Friend WithEvents Label28 As Label
    ''' <summary>
    ''' LongUpDown holds 64-bit values, as do Isignon and LContractSalary, so amounts above the
    ''' Integer limit of 2,147,483,647 fit here but would overflow if copied into an Integer.
    ''' </summary>
    Friend WithEvents IAdvance As LongUpDown
    Friend WithEvents Label29 As Label
    Friend WithEvents Isignon As LongUpDown
    Friend WithEvents Label30 As Label
    Friend WithEvents IRoyalty As IntegerUpDown
    Friend WithEvents Label31 As Label
    Friend WithEvents ITourRoyalty As IntegerUpDown
    Friend WithEvents Label32 As Label
    Friend WithEvents cboLabel As ComboBox
    Friend WithEvents Separator4 As Separator
    Friend WithEvents chkMemberofBand As CheckBox
    Friend WithEvents Label33 As Label
    Friend WithEvents cboBand As ComboBox
    Friend WithEvents Label34 As Label
    Friend WithEvents cboAIBandpick As ComboBox
    Friend WithEvents Separator2 As Separator
    Friend WithEvents Label38 As Label
    Friend WithEvents cboContractShow As ComboBox
    Friend WithEvents Label39 As Label
    Friend WithEvents cboCurrentRole As ComboBox
    Friend WithEvents Label40 As Label
    Friend WithEvents iCurrentLength As IntegerUpDown
    Friend WithEvents Label41 As Label
    Friend WithEvents LContractSalary As LongUpDown
    Friend WithEvents Label42 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents cboXfactorContinent As ComboBox
    Friend WithEvents Label44 As Label
    Friend WithEvents cboXfactorCountry As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblTotalArtists As Label
    ''' <summary>
    ''' txtAlpha is a TextBlock rather than a TextBox, so it only displays text and takes no
    ''' keyboard input.
    ''' </summary>
    Friend WithEvents txtAlpha As TextBlock


    ''' <summary>
    ''' InitializeComponent must run first, because it creates the elements defined in the XAML;
    ''' touching the controls before it runs finds them not yet built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
