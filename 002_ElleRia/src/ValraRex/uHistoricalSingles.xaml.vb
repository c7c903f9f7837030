Imports System.Windows
Imports System.Windows.Controls

Namespace ValraRex
Partial Public NotInheritable Class uHistoricalSingles
    Inherits UserControl

    ''' <summary>
    ''' lSingles, txtElementName and other named controls stay Nothing until InitializeComponent
    ''' runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the InitializeComponent method.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
End Namespace
