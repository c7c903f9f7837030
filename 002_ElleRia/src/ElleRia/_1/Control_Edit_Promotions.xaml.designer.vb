Namespace ElleRia._1
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class Control_Edit_Promotions
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector

    Friend WithEvents MainGrid As System.Windows.Controls.Grid

    Friend WithEvents HeaderLabel As System.Windows.Controls.Label

    Friend WithEvents PromotionList As System.Windows.Controls.ListBox

    Friend WithEvents NewPromotionButton As System.Windows.Controls.Button

    Friend WithEvents DeletePromotionButton As System.Windows.Controls.Button

    Friend WithEvents SaveButton As System.Windows.Controls.Button

    Friend WithEvents PromotionsCanvas As System.Windows.Controls.Canvas

    Friend WithEvents NameLabel As System.Windows.Controls.Label

    Friend WithEvents PromotionNameBox As System.Windows.Controls.TextBox

    Friend WithEvents DayLabel As System.Windows.Controls.Label

    Friend WithEvents DayComboBox As System.Windows.Controls.ComboBox

    Friend WithEvents ContinentLabel As System.Windows.Controls.Label

    Friend WithEvents ContinentComboBox As System.Windows.Controls.ComboBox

    Friend WithEvents RatingLabel As System.Windows.Controls.Label

    Friend WithEvents RatingUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents LiveLabel As System.Windows.Controls.Label

    Friend WithEvents LiveCheckBox As System.Windows.Controls.CheckBox

    Friend WithEvents BioLabel As System.Windows.Controls.Label

    Friend WithEvents BioTextBox As System.Windows.Controls.TextBox

    Friend WithEvents ImageLabel As System.Windows.Controls.Label

    Friend WithEvents ImageComboBox As System.Windows.Controls.ComboBox

    Friend WithEvents AddWriterImage As System.Windows.Controls.Image

    Friend WithEvents DetailsTextBlock As System.Windows.Controls.TextBlock

    Friend WithEvents StudioDetailsButton As System.Windows.Controls.Button

    Friend WithEvents HintLabel As System.Windows.Controls.Label

    Friend WithEvents TotalArtistsLabel As System.Windows.Controls.Label

    Friend WithEvents GoBackButton As System.Windows.Controls.Button

    Friend WithEvents AlphabeticalButton As System.Windows.Controls.Button

    Friend WithEvents AlphaTextBlock As System.Windows.Controls.TextBlock

    Private _contentLoaded As Boolean

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/ValraRex;component/promotions/control_edit_promotions.xaml", System.UriKind.Relative)
        
        #ExternalSource("..\..\Promotions\Control_Edit_Promotions.xaml",1)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
        
        #End ExternalSource
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.MainGrid = CType(target,System.Windows.Controls.Grid)
            Return
        End If
        If (connectionId = 2) Then
            Me.HeaderLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 3) Then
            Me.PromotionList = CType(target,System.Windows.Controls.ListBox)
            Return
        End If
        If (connectionId = 4) Then
            Me.NewPromotionButton = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 5) Then
            Me.DeletePromotionButton = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 6) Then
            Me.SaveButton = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 7) Then
            Me.PromotionsCanvas = CType(target,System.Windows.Controls.Canvas)
            Return
        End If
        If (connectionId = 8) Then
            Me.NameLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 9) Then
            Me.PromotionNameBox = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 10) Then
            Me.DayLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 11) Then
            Me.DayComboBox = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 12) Then
            Me.ContinentLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 13) Then
            Me.ContinentComboBox = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 14) Then
            Me.RatingLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 15) Then
            Me.RatingUpDown = CType(target,Xceed.Wpf.Toolkit.IntegerUpDown)
            Return
        End If
        If (connectionId = 16) Then
            Me.LiveLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 17) Then
            Me.LiveCheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 18) Then
            Me.BioLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 19) Then
            Me.BioTextBox = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 20) Then
            Me.ImageLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 21) Then
            Me.ImageComboBox = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 22) Then
            Me.AddWriterImage = CType(target,System.Windows.Controls.Image)
            Return
        End If
        If (connectionId = 23) Then
            Me.DetailsTextBlock = CType(target,System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 24) Then
            Me.StudioDetailsButton = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 25) Then
            Me.HintLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 26) Then
            Me.TotalArtistsLabel = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 27) Then
            Me.GoBackButton = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 28) Then
            Me.AlphabeticalButton = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 29) Then
            Me.AlphaTextBlock = CType(target,System.Windows.Controls.TextBlock)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class
End Namespace
