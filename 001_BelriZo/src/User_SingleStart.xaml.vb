Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Media.Effects
Imports System.Windows.Media.Animation

Partial Public NotInheritable Class User_SingleStart
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' These explicit zero initializers equal the type defaults, so removing them would not change
    ''' the starting state.
    ''' </summary>
    Dim StatFirst As Integer = 0
    Dim StatSecond As Integer = 0
    Dim StatThird As Integer = 0
    Dim _fourthIntState As Integer = 0
    ''' <summary>
    ''' The text fields start as String.Empty rather than Nothing. Members such as Length or Trim
    ''' can be called on them before their first assignment without a NullReferenceException.
    ''' </summary>
    Dim SelectedKey As String = String.Empty
    ''' <summary>
    ''' The amount fields are Long, so values above 2,147,483,647 fit. Arithmetic that mixes them
    ''' with the Integer fields widens to Long, for example 2,000,000,000 + 500,000,000 stays exact.
    ''' </summary>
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
    ''' Each WithEvents field drives the Handles clauses that name it. Assigning a new object moves
    ''' those handlers to it, and assigning Nothing detaches them. This field is typed as this same
    ''' class, so its handlers fire only while it refers to an instance.
    ''' </summary>
    Friend WithEvents SingleStartScreen As User_SingleStart
    Friend WithEvents C1st As System.Windows.Controls.Canvas
    Friend WithEvents lblEmailSubject As System.Windows.Controls.Label
    Friend WithEvents Label1 As System.Windows.Controls.Label
    Friend WithEvents Label5 As System.Windows.Controls.Label
    Friend WithEvents Label6 As System.Windows.Controls.Label
    Friend WithEvents Label7 As System.Windows.Controls.Label
    Friend WithEvents Label8 As System.Windows.Controls.Label
    Friend WithEvents lblSelectSongmarketing As System.Windows.Controls.Label
    Friend WithEvents lblSelectSongcommercial As System.Windows.Controls.Label
    Friend WithEvents lblSelectSongquality As System.Windows.Controls.Label
    Friend WithEvents lblSelectSongname As System.Windows.Controls.Label
    Friend WithEvents Label2 As System.Windows.Controls.Label
    Friend WithEvents lblSelectWriters As System.Windows.Controls.Label
    Friend WithEvents bProgress2Types As System.Windows.Controls.Button
    Friend WithEvents bSongDetailBack As System.Windows.Controls.Button
    Friend WithEvents bExit1 As System.Windows.Controls.Button
    Friend WithEvents cSingleType As System.Windows.Controls.Canvas
    Friend WithEvents Label3 As System.Windows.Controls.Label
    Friend WithEvents Label10 As System.Windows.Controls.Label
    Friend WithEvents Label11 As System.Windows.Controls.Label
    Friend WithEvents bBack2Details As System.Windows.Controls.Button
    Friend WithEvents bExit6 As System.Windows.Controls.Button
    Friend WithEvents cCollaboration As System.Windows.Controls.Canvas
    Friend WithEvents txtCollabinfo As System.Windows.Controls.TextBlock
    Friend WithEvents lCollabs As System.Windows.Controls.ListBox
    Friend WithEvents bCollabHighest As System.Windows.Controls.Button
    Friend WithEvents bCollabABC As System.Windows.Controls.Button
    Friend WithEvents bCollabCheapest As System.Windows.Controls.Button
    Friend WithEvents bCollabZyx As System.Windows.Controls.Button
    Friend WithEvents lblCollabName As System.Windows.Controls.Label
    Friend WithEvents lblCollabTop2 As System.Windows.Controls.Label
    Friend WithEvents lblCollabTop3 As System.Windows.Controls.Label
    ''' <summary>
    ''' WPF coerces a ProgressBar Value into its Minimum to Maximum range. A stat outside that range
    ''' is drawn as an empty or full bar instead of raising an error.
    ''' </summary>
    Friend WithEvents pCollabNA As System.Windows.Controls.ProgressBar
    Friend WithEvents lblCollabNA As System.Windows.Controls.Label
    Friend WithEvents lblCollabTop5 As System.Windows.Controls.Label
    Friend WithEvents lblCollabTop7 As System.Windows.Controls.Label
    Friend WithEvents lblCollabTop4 As System.Windows.Controls.Label
    Friend WithEvents pCollabEurope As System.Windows.Controls.ProgressBar
    Friend WithEvents lblCollabEurope As System.Windows.Controls.Label
    Friend WithEvents lblCollabTop8 As System.Windows.Controls.Label
    Friend WithEvents pCollabRecording As System.Windows.Controls.ProgressBar
    Friend WithEvents lblCollabRecording As System.Windows.Controls.Label
    Friend WithEvents lblCollabTop6 As System.Windows.Controls.Label
    Friend WithEvents lblCollabFee As System.Windows.Controls.Label
    Friend WithEvents pCollabUK As System.Windows.Controls.ProgressBar
    Friend WithEvents lblCollabUK As System.Windows.Controls.Label
    Friend WithEvents pCollabAsia As System.Windows.Controls.ProgressBar
    Friend WithEvents lblCollabAsia As System.Windows.Controls.Label
    Friend WithEvents Label4 As System.Windows.Controls.Label
    Friend WithEvents lblCollabAllowed As System.Windows.Controls.Label
    Friend WithEvents Label12 As System.Windows.Controls.Label
    Friend WithEvents lblCollabGenre As System.Windows.Controls.Label
    Friend WithEvents bConfirmCollab As System.Windows.Controls.Button
    Friend WithEvents Label9 As System.Windows.Controls.Label
    Friend WithEvents Label36 As System.Windows.Controls.Label
    Friend WithEvents txtCollabSearch As System.Windows.Controls.TextBox
    Friend WithEvents bCollabSearch As System.Windows.Controls.Button
    Friend WithEvents cDJRemix As System.Windows.Controls.Canvas
    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock
    Friend WithEvents Label28 As System.Windows.Controls.Label
    Friend WithEvents lblDJAllows As System.Windows.Controls.Label
    Friend WithEvents bDJRemixConfirm As System.Windows.Controls.Button
    Friend WithEvents lblDJName As System.Windows.Controls.Label
    Friend WithEvents lblDJTop3 As System.Windows.Controls.Label
    Friend WithEvents lblDJTop4 As System.Windows.Controls.Label
    ''' <summary>
    ''' The DJ bars clamp out-of-range values the same way as the collaboration bars.
    ''' </summary>
    Friend WithEvents pDJAbility As System.Windows.Controls.ProgressBar
    Friend WithEvents lblDJAbility As System.Windows.Controls.Label
    Friend WithEvents lblDJTop5 As System.Windows.Controls.Label
    Friend WithEvents pDJRecording As System.Windows.Controls.ProgressBar
    Friend WithEvents lblDJRecording As System.Windows.Controls.Label
    Friend WithEvents lblDJTop7 As System.Windows.Controls.Label
    Friend WithEvents lblDJFee As System.Windows.Controls.Label
    Friend WithEvents lDJList As System.Windows.Controls.ListBox
    Friend WithEvents bRemixOBHighest As System.Windows.Controls.Button
    Friend WithEvents bRemixOBABC As System.Windows.Controls.Button
    Friend WithEvents bRemixOBLowest As System.Windows.Controls.Button
    Friend WithEvents bRemixOBZyx As System.Windows.Controls.Button
    Friend WithEvents Label38 As System.Windows.Controls.Label
    Friend WithEvents txtDJSearch As System.Windows.Controls.TextBox
    Friend WithEvents bDjSearch As System.Windows.Controls.Button
    Friend WithEvents cProducer As System.Windows.Controls.Canvas
    Friend WithEvents Label14 As System.Windows.Controls.Label
    Friend WithEvents Label15 As System.Windows.Controls.Label
    Friend WithEvents Label16 As System.Windows.Controls.Label
    ''' <summary>
    ''' The "Producers" labels (lblProducersName through lblProducersGold) are declared with
    ''' cProducer. The "Producer" labels (lblProducerName through lblProducerGold) are declared with
    ''' cLabelPickProducer. The names differ by one letter, so writing to the wrong set updates the
    ''' other panel.
    ''' </summary>
    Friend WithEvents lblProducersName As System.Windows.Controls.Label
    Friend WithEvents Label17 As System.Windows.Controls.Label
    Friend WithEvents Label18 As System.Windows.Controls.Label
    Friend WithEvents lblProducersQuality As System.Windows.Controls.Label
    Friend WithEvents Label19 As System.Windows.Controls.Label
    Friend WithEvents Label20 As System.Windows.Controls.Label
    Friend WithEvents Label21 As System.Windows.Controls.Label
    Friend WithEvents lblProducersCommercial As System.Windows.Controls.Label
    Friend WithEvents lblProducersMarketing As System.Windows.Controls.Label
    Friend WithEvents lblProducersFee As System.Windows.Controls.Label
    Friend WithEvents Label22 As System.Windows.Controls.Label
    Friend WithEvents lblProducersRoyalty As System.Windows.Controls.Label
    Friend WithEvents bProgress2Studio As System.Windows.Controls.Button
    Friend WithEvents bBackFromProducer As System.Windows.Controls.Button
    Friend WithEvents Label24 As System.Windows.Controls.Label
    Friend WithEvents lblProducersPlat As System.Windows.Controls.Label
    Friend WithEvents Label133 As System.Windows.Controls.Label
    Friend WithEvents lblProducersGold As System.Windows.Controls.Label
    Friend WithEvents bExit4 As System.Windows.Controls.Button
    Friend WithEvents cStudio As System.Windows.Controls.Canvas
    Friend WithEvents Label23 As System.Windows.Controls.Label
    Friend WithEvents Label25 As System.Windows.Controls.Label
    Friend WithEvents Label26 As System.Windows.Controls.Label
    ''' <summary>
    ''' The lblStudio labels are declared with cStudio and the lblLSStudio labels with
    ''' cStudioLabelPick. Each studio panel has its own set, so filling one does not fill the other.
    ''' </summary>
    Friend WithEvents lblStudioName As System.Windows.Controls.Label
    Friend WithEvents Label27 As System.Windows.Controls.Label
    Friend WithEvents lblStudioContinent As System.Windows.Controls.Label
    Friend WithEvents Label29 As System.Windows.Controls.Label
    Friend WithEvents lblStudioCountry As System.Windows.Controls.Label
    Friend WithEvents Label30 As System.Windows.Controls.Label
    Friend WithEvents lblStudioQuality As System.Windows.Controls.Label
    Friend WithEvents Label31 As System.Windows.Controls.Label
    Friend WithEvents lblStudioFee As System.Windows.Controls.Label
    Friend WithEvents Label32 As System.Windows.Controls.Label
    Friend WithEvents lblStudioOwner As System.Windows.Controls.Label
    Friend WithEvents lblStudioBooked As System.Windows.Controls.Label
    Friend WithEvents bProgressToFinal As System.Windows.Controls.Button
    Friend WithEvents bBackFromStudio As System.Windows.Controls.Button
    Friend WithEvents bExit2 As System.Windows.Controls.Button
    Friend WithEvents cButtons As System.Windows.Controls.Canvas
    Friend WithEvents bNormal As System.Windows.Controls.Button
    Friend WithEvents bCollaboration As System.Windows.Controls.Button
    Friend WithEvents bDjRemix As System.Windows.Controls.Button
    Friend WithEvents txtSingleInfo1 As System.Windows.Controls.TextBlock
    Friend WithEvents txtSingleInfo2 As System.Windows.Controls.TextBlock
    Friend WithEvents txtSingleInfo3 As System.Windows.Controls.TextBlock
    Friend WithEvents cFinal As System.Windows.Controls.Canvas
    Friend WithEvents Label33 As System.Windows.Controls.Label
    Friend WithEvents Label34 As System.Windows.Controls.Label
    Friend WithEvents bConfirmProduction As System.Windows.Controls.Button
    Friend WithEvents bBackfromConfirm As System.Windows.Controls.Button
    Friend WithEvents txtConfNote As System.Windows.Controls.TextBlock
    Friend WithEvents Label35 As System.Windows.Controls.Label
    Friend WithEvents lblConfirmTime As System.Windows.Controls.Label
    Friend WithEvents Label37 As System.Windows.Controls.Label
    Friend WithEvents lblConfirmProducer As System.Windows.Controls.Label
    Friend WithEvents Label39 As System.Windows.Controls.Label
    Friend WithEvents lblConfirmStudio As System.Windows.Controls.Label
    Friend WithEvents Label41 As System.Windows.Controls.Label
    Friend WithEvents lblConfirmCostLabel As System.Windows.Controls.Label
    Friend WithEvents Label43 As System.Windows.Controls.Label
    Friend WithEvents lblConfirmCostArtist As System.Windows.Controls.Label
    Friend WithEvents bExit7 As System.Windows.Controls.Button
    Friend WithEvents cStudioLabelPick As System.Windows.Controls.Canvas
    Friend WithEvents Label62 As System.Windows.Controls.Label
    Friend WithEvents Label63 As System.Windows.Controls.Label
    Friend WithEvents Label64 As System.Windows.Controls.Label
    Friend WithEvents lblLSStudioName As System.Windows.Controls.Label
    Friend WithEvents Label130 As System.Windows.Controls.Label
    Friend WithEvents lblLSStudioContinent As System.Windows.Controls.Label
    Friend WithEvents Label134 As System.Windows.Controls.Label
    Friend WithEvents lblLSStudioCountry As System.Windows.Controls.Label
    Friend WithEvents Label136 As System.Windows.Controls.Label
    Friend WithEvents lblLSStudioQuality As System.Windows.Controls.Label
    Friend WithEvents Label138 As System.Windows.Controls.Label
    Friend WithEvents lblLSStudioFee As System.Windows.Controls.Label
    Friend WithEvents Label140 As System.Windows.Controls.Label
    Friend WithEvents lblLSStudioOwner As System.Windows.Controls.Label
    Friend WithEvents Label142 As System.Windows.Controls.Label
    Friend WithEvents bLabelStudioSelectNext As System.Windows.Controls.Button
    Friend WithEvents bGoBackLabelselectstudio As System.Windows.Controls.Button
    Friend WithEvents TextBlock4 As System.Windows.Controls.TextBlock
    Friend WithEvents lStudioList As System.Windows.Controls.ListBox
    Friend WithEvents bConfirmStudio As System.Windows.Controls.Button
    Friend WithEvents Label143 As System.Windows.Controls.Label
    ''' <summary>
    ''' The Asia studio filter is named AsiaCheckBox, not chkAsia. Any Handles clause or element
    ''' name must use these exact spellings or the binding is lost.
    ''' </summary>
    Friend WithEvents chkNA As System.Windows.Controls.CheckBox
    Friend WithEvents chkUK As System.Windows.Controls.CheckBox
    Friend WithEvents chkEurope As System.Windows.Controls.CheckBox
    Friend WithEvents AsiaCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents bExit3 As System.Windows.Controls.Button
    Friend WithEvents cLabelPickProducer As System.Windows.Controls.Canvas
    Friend WithEvents Label13 As System.Windows.Controls.Label
    Friend WithEvents Label40 As System.Windows.Controls.Label
    Friend WithEvents Label55 As System.Windows.Controls.Label
    Friend WithEvents bLabelPickProducerBack As System.Windows.Controls.Button
    Friend WithEvents TextBlock2 As System.Windows.Controls.TextBlock
    Friend WithEvents lProducers As System.Windows.Controls.ListBox
    Friend WithEvents bConfirmproducer As System.Windows.Controls.Button
    Friend WithEvents Label56 As System.Windows.Controls.Label
    ''' <summary>
    ''' The producer filters are separate controls from the studio filters above, so ticking a
    ''' region in one list leaves the other list's checkboxes unchanged.
    ''' </summary>
    Friend WithEvents chkProducerNA As System.Windows.Controls.CheckBox
    Friend WithEvents chkProducerUK As System.Windows.Controls.CheckBox
    Friend WithEvents chkProducerEurope As System.Windows.Controls.CheckBox
    Friend WithEvents chkProducerAsia As System.Windows.Controls.CheckBox
    Friend WithEvents bLabelPickProducerExit As System.Windows.Controls.Button
    Friend WithEvents Label42 As System.Windows.Controls.Label
    Friend WithEvents lblProducerName As System.Windows.Controls.Label
    Friend WithEvents Label45 As System.Windows.Controls.Label
    Friend WithEvents lblProducerQuality As System.Windows.Controls.Label
    Friend WithEvents Label47 As System.Windows.Controls.Label
    Friend WithEvents Label48 As System.Windows.Controls.Label
    Friend WithEvents Label49 As System.Windows.Controls.Label
    Friend WithEvents lblProducerCommercial As System.Windows.Controls.Label
    Friend WithEvents lblProducerMarketing As System.Windows.Controls.Label
    Friend WithEvents lblProducerFee As System.Windows.Controls.Label
    Friend WithEvents Label53 As System.Windows.Controls.Label
    Friend WithEvents lblProducerRoyalty As System.Windows.Controls.Label
    Friend WithEvents Label57 As System.Windows.Controls.Label
    Friend WithEvents lblProducerPlat As System.Windows.Controls.Label
    Friend WithEvents Label59 As System.Windows.Controls.Label
    Friend WithEvents lblProducerGold As System.Windows.Controls.Label
    Friend WithEvents bProducerUseArtist As System.Windows.Controls.Button

    ''' <summary>
    ''' This field has no initializer and starts as False on every new instance.
    ''' </summary>
    Dim _isInitialized As Boolean

    ''' <summary>
    ''' InitializeComponent must run before anything touches a control field. Until it returns,
    ''' every control field above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
