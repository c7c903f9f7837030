' Declares the controls of a WPF user control for editing bands and shows how many bands its list
' holds. The fields cover a band list, an artist list, search and view pickers, and numeric
' editors for personal, reputation and contract values. LoadBands sets the thread culture from a
' user setting, counts the entries in lBands and writes that count into lblTotalArtists. Any error
' during the count is logged through FileIO rather than raised.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Namespace ElleRia._1
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated>
Partial Public NotInheritable Class Control_Edit_Bands
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Holds the number of entries in lBands as counted by the last run of LoadBands.
    ''' </summary>
    Private ITotalBands As Integer
    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers to each control, and a handler runs only
    ''' once its field refers to a live control.
    ''' </summary>
    Friend WithEvents GMain As Grid
    Friend WithEvents Label1 As Label
    Friend WithEvents lBands As ListBox
    Friend WithEvents bNewArtist As Button
    Friend WithEvents bDeleteArtist As Button
    Friend WithEvents CPersonal As Canvas
    ''' <summary>
    ''' The IntegerUpDown editors come from the Xceed toolkit and hold the band's numeric
    ''' attributes.
    ''' </summary>
    Friend WithEvents IAttitude As IntegerUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents txtBandName As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cboContinent As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cboCountry As ComboBox
    Friend WithEvents Separator1 As Separator
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents IEnergy As IntegerUpDown
    Friend WithEvents IMotivation As IntegerUpDown
    Friend WithEvents Label11 As Label
    Friend WithEvents IAbility As IntegerUpDown
    Friend WithEvents Label12 As Label
    Friend WithEvents IVisual As IntegerUpDown
    Friend WithEvents Label13 As Label
    Friend WithEvents ICharisma As IntegerUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Ilive As IntegerUpDown
    Friend WithEvents Label16 As Label
    Friend WithEvents IRecording As IntegerUpDown
    Friend WithEvents Label17 As Label
    Friend WithEvents IDancing As IntegerUpDown
    Friend WithEvents Label20 As Label
    Friend WithEvents cboGenre As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Separator3 As Separator
    Friend WithEvents Label35 As Label
    Friend WithEvents iCurrentRating As IntegerUpDown
    Friend WithEvents Label36 As Label
    Friend WithEvents iPotentialRating As IntegerUpDown
    Friend WithEvents chkSuperstar As CheckBox
    Friend WithEvents chk1HitWonder As CheckBox
    Friend WithEvents Label37 As Label
    Friend WithEvents CReputation As Canvas
    Friend WithEvents Label23 As Label
    Friend WithEvents IUSA As IntegerUpDown
    Friend WithEvents Label24 As Label
    Friend WithEvents IEurope As IntegerUpDown
    Friend WithEvents Label25 As Label
    Friend WithEvents IUK As IntegerUpDown
    Friend WithEvents Label26 As Label
    Friend WithEvents IAsia As IntegerUpDown
    Friend WithEvents Separator2 As Separator
    Friend WithEvents Label27 As Label
    Friend WithEvents IAlbums As IntegerUpDown
    Friend WithEvents Label28 As Label
    Friend WithEvents IAlbumsRemaining As IntegerUpDown
    Friend WithEvents Label29 As Label
    ''' <summary>
    ''' These two fields use LongUpDown instead of IntegerUpDown, so they accept values beyond the
    ''' Integer range.
    ''' </summary>
    Friend WithEvents IAdvance As LongUpDown
    Friend WithEvents Label30 As Label
    Friend WithEvents Isignon As LongUpDown
    Friend WithEvents Label31 As Label
    Friend WithEvents IRoyalty As IntegerUpDown
    Friend WithEvents Label32 As Label
    Friend WithEvents ITourRoyalty As IntegerUpDown
    Friend WithEvents Label33 As Label
    Friend WithEvents cboLabel As ComboBox
    Friend WithEvents bClear As Button
    Friend WithEvents bPersonal As Button
    Friend WithEvents bReputation As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents lblTotalArtists As Label
    Friend WithEvents bMembers As Button
    Friend WithEvents CMembers As Canvas
    Friend WithEvents Label5 As Label
    Friend WithEvents lArtists As ListBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cboViews As ComboBox
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents bSearch As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents cboBandType As ComboBox
    Friend WithEvents lblRole1 As Label
    ''' <summary>
    ''' The five role rows each pair a label, a text box and a set button.
    ''' </summary>
    Friend WithEvents txtSet1 As TextBox
    Friend WithEvents bSet1 As Button
    Friend WithEvents lblRole2 As Label
    Friend WithEvents txtSet2 As TextBox
    Friend WithEvents bSet2 As Button
    Friend WithEvents lblRole3 As Label
    Friend WithEvents txtSet3 As TextBox
    Friend WithEvents bSet3 As Button
    Friend WithEvents lblRole4 As Label
    Friend WithEvents txtSet4 As TextBox
    Friend WithEvents bSet4 As Button
    Friend WithEvents lblRole5 As Label
    Friend WithEvents txtSet5 As TextBox
    Friend WithEvents bSet5 As Button
    Friend WithEvents bSave As Button
    Friend WithEvents bGoBack As Button
    Private InChange As Boolean

    ''' <summary>
    ''' The constructor only builds the visual tree, so lblTotalArtists keeps its initial content
    ''' until LoadBands runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Loads band screen defaults
    Private Sub LoadBands()
        ' The culture name comes from My.Settings.SeparatorNumber, and True lets user overrides of
        ' that culture apply. Both cultures change for the whole current thread, not just this
        ' control. This line sits outside the Try, so an unknown culture name raises an exception
        ' to the caller.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(My.Settings.SeparatorNumber, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(My.Settings.SeparatorNumber, True)
        Const i As Integer = 0
        Try
            'count how many bands are in the list

            ITotalBands = 0
            ' The count covers whatever items lBands holds when this runs. For example, a list of
            ' 3 bands gives 3, and an empty list gives 0.
            ITotalBands = lBands.Items.Count()

            ' An Integer assigned to Content is shown through its ToString, so a count of 3
            ' appears as "3".
            lblTotalArtists.Content = ITotalBands

        Catch ex As Exception
            ' The log entry holds both the short message and the full exception text with its
            ' stack trace. The exception is not rethrown, so the caller carries on and the label
            ' keeps its earlier content.
            FileIO.WriteToErrorReport("Error in Load Band " & ex.Message & "   " & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
