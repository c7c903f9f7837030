' Code-behind for a WPF user control that edits band records. The constructor builds the control
' from its markup, and each Loaded event fixes the thread's culture to US English and shows how
' many items the band list holds in a "Total Artists" label. The WithEvents fields reference the
' form's labels, combo boxes, text boxes, buttons and Xceed numeric up-down controls for band
' attributes, regional figures and contract terms. Declaring them WithEvents lets Handles clauses
' attach to their events.
Imports System.IO
Imports System.Windows.Controls

Namespace ValraRex
    Partial Public NotInheritable Class UBands
        Inherits UserControl

        ''' <summary>
        ''' InitializeComponent must run first, because it creates the controls declared in the
        ''' markup; touching a control before it would find the reference empty.
        ''' </summary>
        Sub New()

            ' This call is required by the designer.
            InitializeComponent()


            ' Add any initialization after the InitializeComponent() call.


        End Sub

        'these are the private variables
        Private bandstotal As Integer

        Friend WithEvents UBands As Global.ValraRex.UBands
        Friend WithEvents Label1 As Label
        Friend WithEvents Label2 As Label
        Friend WithEvents bDelete As Button
        Friend WithEvents bAddNew As Button
        Friend WithEvents bGoBack As Button
        Friend WithEvents TabControl1 As TabControl
        Friend WithEvents TabItem1 As TabItem
        Friend WithEvents Label3 As Label
        Friend WithEvents txtBandName As TextBox
        Friend WithEvents Label7 As Label
        Friend WithEvents cboContinent As ComboBox
        Friend WithEvents Label8 As Label
        Friend WithEvents cboCountry As ComboBox
        Friend WithEvents Separator1 As Separator
        Friend WithEvents Label9 As Label
        Friend WithEvents Label10 As Label
        ''' <summary>
        ''' IntegerUpDown exposes its Value as a nullable Integer, so code reading these attribute
        ''' spinners has to allow for an empty value.
        ''' </summary>
        Friend WithEvents IEnergy As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents IMotivation As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label11 As Label
        Friend WithEvents IAbility As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label12 As Label
        Friend WithEvents IVisual As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label13 As Label
        Friend WithEvents ICharisma As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label14 As Label
        Friend WithEvents IAttitude As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label15 As Label
        Friend WithEvents Ilive As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label16 As Label
        Friend WithEvents IRecording As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label17 As Label
        Friend WithEvents IDancing As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label20 As Label
        Friend WithEvents cboGenre As ComboBox
        Friend WithEvents Label4 As Label
        Friend WithEvents lArtists As ListBox
        Friend WithEvents Label5 As Label
        Friend WithEvents cboViews As ComboBox
        Friend WithEvents txtSearch As TextBox
        Friend WithEvents Label6 As Label
        Friend WithEvents cboBandType As ComboBox
        Friend WithEvents lblRole1 As Label
        Friend WithEvents txtSet1 As TextBox
        Friend WithEvents lblRole2 As Label
        Friend WithEvents txtSet2 As TextBox
        Friend WithEvents bSet2 As Button
        Friend WithEvents lblRole3 As Label
        Friend WithEvents txtSet3 As TextBox
        Friend WithEvents bSet3 As Button
        Friend WithEvents lblRole4 As Label
        Friend WithEvents txtSet4 As TextBox
        Friend WithEvents bSet4 As Button
        Friend WithEvents Label23 As Label
        Friend WithEvents IUSA As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label24 As Label
        Friend WithEvents IEurope As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label25 As Label
        Friend WithEvents IUK As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label26 As Label
        Friend WithEvents IAsia As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Separator2 As Separator
        Friend WithEvents Label27 As Label
        Friend WithEvents IAlbums As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label28 As Label
        Friend WithEvents IAlbumsRemaining As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label29 As Label
        ''' <summary>
        ''' The advance and sign-on amounts use LongUpDown, which holds 64-bit values, so amounts
        ''' above the Integer limit of 2,147,483,647 still fit.
        ''' </summary>
        Friend WithEvents IAdvance As Xceed.Wpf.Toolkit.LongUpDown
        Friend WithEvents Label30 As Label
        Friend WithEvents Isignon As Xceed.Wpf.Toolkit.LongUpDown
        Friend WithEvents Label31 As Label
        Friend WithEvents IRoyalty As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label32 As Label
        Friend WithEvents ITourRoyalty As Xceed.Wpf.Toolkit.IntegerUpDown
        Friend WithEvents Label33 As Label
        Friend WithEvents cboLabel As ComboBox
        Friend WithEvents bClear As Button
        Friend WithEvents bAddNew2 As Button

        Private changesmade As Boolean

        ''' <summary>
        ''' Loaded can fire more than once if the control is removed from the visual tree and added
        ''' again, so the count is recalculated on every load.
        ''' </summary>
        Private Sub frmmain() Handles Me.Loaded
            'we set the language of the form and messages to the ones the players speak
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
            'and we define the total number of bands
            Dim i As System.Int32 = 0
            ' An exception here is shown in an error box instead of escaping the Loaded handler.
            Try
                ' Resetting first means that if reading the list throws, the field holds zero
                ' rather than a count left over from an earlier load.
                bandstotal = 0 'we set the number of bands to zero by default

                ' The count reflects only the items present when Loaded fires; items added later
                ' do not update it.
                bandstotal = lBands.Items.Count 'we check the number of bands of the first list

                ' The & operator turns the integer into text, so a list of 12 items shows "Total
                ' Artists: 12".
                lblTotalArtists.Content = "Total Artists: " & bandstotal
            Catch ex As Exception
                ' Let the user know what went wrong.
                errorhandler.ShowErrorBox("The file could not be read:" & vbCrLf & ex.Message & vbCrLf & ex.ToString)
            Finally
            End Try
        End Sub

    End Class
End Namespace
