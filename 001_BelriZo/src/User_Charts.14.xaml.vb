Imports System.Windows.Controls.DataVisualization.Charting

Partial Public NotInheritable Class User_Charts
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector
    
    Friend WithEvents Artist10Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales1Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales2Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales3Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales4Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales5Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales6Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales7Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales8Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales9Label As System.Windows.Controls.Label
    
    Friend WithEvents Sales10Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels1Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels2Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels3Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels4Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels5Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels6Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels7Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels8Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels9Label As System.Windows.Controls.Label
    
    Friend WithEvents Labels10Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre1Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre2Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre3Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre4Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre5Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre6Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre7Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre8Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre9Label As System.Windows.Controls.Label
    
    Friend WithEvents Genre10Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks1Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks2Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks3Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks4Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks5Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks6Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks7Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks8Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks9Label As System.Windows.Controls.Label
    
    Friend WithEvents Weeks10Label As System.Windows.Controls.Label
    
    ''' <summary>
    ''' The Border fields use the same WithEvents binding as the labels. The order of these
    ''' declarations has no effect on layout, which comes only from the markup.
    ''' </summary>
    Friend WithEvents Border1 As System.Windows.Controls.Border
    
    Friend WithEvents Border3 As System.Windows.Controls.Border
    
    Friend WithEvents Border4 As System.Windows.Controls.Border
    
    Friend WithEvents Border5 As System.Windows.Controls.Border
    
    Friend WithEvents Border6 As System.Windows.Controls.Border
    
    Friend WithEvents Border7 As System.Windows.Controls.Border
    
    Friend WithEvents Border8 As System.Windows.Controls.Border
    
    Friend WithEvents Border9 As System.Windows.Controls.Border
    
    Friend WithEvents Border10 As System.Windows.Controls.Border
    
    Friend WithEvents Border2 As System.Windows.Controls.Border
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _isInitialized Then
            Return
        End If
        _isInitialized = true
        Dim resourceLocater As System.Uri = New System.Uri(StringDecoder.GetString(1203243906),System.UriKind.Relative)
        
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
    
End Class
