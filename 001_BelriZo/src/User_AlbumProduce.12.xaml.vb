Imports MySql.Data.MySqlClient
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Markup
Imports System.Windows.Media.Effects
Imports System.Windows.Media.Animation
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl

    Implements IComponentConnector
    Friend WithEvents ConfirmNoteText As System.Windows.Controls.TextBlock
    Friend WithEvents ConfirmTimeCaption As System.Windows.Controls.Label
    Friend WithEvents ConfirmTimeLabel As System.Windows.Controls.Label
    Friend WithEvents ConfirmProducerCaption As System.Windows.Controls.Label
    Friend WithEvents ConfirmProducerLabel As System.Windows.Controls.Label
    Friend WithEvents ConfirmStudioCaption As System.Windows.Controls.Label
    Friend WithEvents ConfirmStudioLabel As System.Windows.Controls.Label
    Friend WithEvents ConfirmCostCaption As System.Windows.Controls.Label
    Friend WithEvents ConfirmCostLabel As System.Windows.Controls.Label
    Friend WithEvents ConfirmArtistCostCaption As System.Windows.Controls.Label
    Friend WithEvents ConfirmArtistCostLabel As System.Windows.Controls.Label
    Friend WithEvents ConfirmPromptText As System.Windows.Controls.TextBlock
    Friend WithEvents AlbumTitleCaption As System.Windows.Controls.Label
    Friend WithEvents AlbumTitleBox As System.Windows.Controls.TextBox
    Friend WithEvents GenreCaption As System.Windows.Controls.Label
    Friend WithEvents GenreComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents GenreHintLabel As System.Windows.Controls.Label
    Friend WithEvents LabelPickProducerCanvas As System.Windows.Controls.Canvas
    Friend WithEvents ProducerPickCaption As System.Windows.Controls.Label
    Friend WithEvents ProducerPickHeaderLabel As System.Windows.Controls.Label
    Friend WithEvents ProducerPickHintLabel As System.Windows.Controls.Label
    Friend WithEvents ProducerPickBackButton As System.Windows.Controls.Button
    Friend WithEvents ProducerPickTitleText As System.Windows.Controls.TextBlock
    Friend WithEvents ProducersListBox As System.Windows.Controls.ListBox
    Friend WithEvents ConfirmProducerButton As System.Windows.Controls.Button
    Friend WithEvents ProducerListCaption As System.Windows.Controls.Label
    ''' <summary>
    ''' The region filters are independent check boxes rather than a single choice, so more than one
    ''' region can be ticked at a time.
    ''' </summary>
    Friend WithEvents ProducerNACheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents ProducerUKCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents ProducerEuropeCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents ProducerAsiaCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents ProducerPickExitButton As System.Windows.Controls.Button
    Friend WithEvents ProducerDetailCaption As System.Windows.Controls.Label
    Friend WithEvents ProducerNameLabel As System.Windows.Controls.Label
    Friend WithEvents Label79 As System.Windows.Controls.Label
    Friend WithEvents ProducerQualityLabel As System.Windows.Controls.Label
    Friend WithEvents Label81 As System.Windows.Controls.Label
    Friend WithEvents ProducerMarketingCaption As System.Windows.Controls.Label
    Friend WithEvents ProducerFeeCaption As System.Windows.Controls.Label
    Friend WithEvents ProducerCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents ProducerMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents ProducerFeeLabel As System.Windows.Controls.Label
    Friend WithEvents ProducerRoyaltyCaption As System.Windows.Controls.Label
    Friend WithEvents ProducerRoyaltyLabel As System.Windows.Controls.Label
    Friend WithEvents ProducerPlatCaption As System.Windows.Controls.Label
    Friend WithEvents ProducerPlatLabel As System.Windows.Controls.Label
    Friend WithEvents ProducerGoldCaption As System.Windows.Controls.Label
    Friend WithEvents ProducerGoldLabel As System.Windows.Controls.Label
    Friend WithEvents UseArtistButton As System.Windows.Controls.Button

    '''<summary>
    ''' InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements IComponentConnector.InitializeComponent
        If _isInitialized Then
            Return
        End If
        _isInitialized = true
        Dim resourceLocater As System.Uri = New System.Uri(StringDecoder.GetString(1203303991), System.UriKind.Relative)

        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
End Class
