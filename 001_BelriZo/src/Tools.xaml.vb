Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl
    Implements System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' Set by the first InitializeComponent call, so later calls skip reloading the layout.
    ''' </summary>
    Private _isAutoSelecting As Boolean
    Friend WithEvents place16Button As Button
    Friend WithEvents autoSelectButton As Button

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _isAutoSelecting Then
            Return
        End If
        _isAutoSelecting = True
        Dim resourceLocater As System.Uri = New System.Uri(StringDecoder.GetString(1203241252), System.UriKind.Relative)

        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
End Class
