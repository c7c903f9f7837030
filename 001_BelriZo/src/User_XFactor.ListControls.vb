' Declares the element fields of a sealed WPF user control: six images, four canvases, two list
' boxes, a progress bar, a text block, a border and many labels, each a Friend WithEvents field
' that any code in the assembly can reach.
Imports System.Windows.Threading
Imports System.Windows.Controls

Partial Public NotInheritable Class User_XFactor
    Inherits UserControl

    ''' <summary>
    ''' Each field starts as Nothing, so touching a member of any of these controls before its field
    ''' is assigned raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents Label01 As Label
    Friend WithEvents Label043 As Label
    Friend WithEvents Image05 As Image
    Friend WithEvents ListBox06 As ListBox
    Friend WithEvents Canvas08 As Canvas
    Friend WithEvents Label09 As Label
    Friend WithEvents Image10 As Image
    Friend WithEvents Label132 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Image16 As Image
    Friend WithEvents Label17 As Label
    Friend WithEvents Label192 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label242 As Label
    ''' <summary>
    ''' Being WithEvents, assigning a new ProgressBar here moves any Handles-bound handlers from the
    ''' old instance to the new one.
    ''' </summary>
    Friend WithEvents ProgressBar026 As ProgressBar
    Friend WithEvents Label27 As Label
    Friend WithEvents TextBlock30 As TextBlock
    Friend WithEvents Label33 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label403 As Label
    Friend WithEvents Label422 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents ListBox58 As ListBox
    Friend WithEvents Border59 As Border
    Friend WithEvents Canvas60 As Canvas
    Friend WithEvents Label612 As Label
    Friend WithEvents Image62 As Image
    Friend WithEvents Label65 As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents Label692 As Label
    Friend WithEvents Canvas71 As Canvas
    Friend WithEvents Image73 As Image
    Friend WithEvents Label79 As Label
    Friend WithEvents Image80 As Image
    Friend WithEvents Canvas81 As Canvas
    Friend WithEvents Label82 As Label
    Friend WithEvents Label83 As Label
    Friend WithEvents Label842 As Label

End Class
