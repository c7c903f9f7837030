Partial Public NotInheritable Class User_artists
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector

    Friend WithEvents Ability2FilterBox As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents Ability2FilterLabel As System.Windows.Controls.Label
    Friend WithEvents Ability2FilterCombo As System.Windows.Controls.ComboBox
    Friend WithEvents ApplyFilterButton As System.Windows.Controls.Button
    Friend WithEvents ResetFilterButton As System.Windows.Controls.Button
    Friend WithEvents AbcButton As System.Windows.Controls.Button
    Friend WithEvents ZyxButton As System.Windows.Controls.Button
    Friend WithEvents TotalArtistsLabel As System.Windows.Controls.Label

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _designerReady Then
            Return
        End If
        _designerReady = True
        Dim resourceLocater As System.Uri = New System.Uri("/TalvoTor;component/user_artists.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

End Class
