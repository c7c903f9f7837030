' Declares the WPF labels, text blocks, progress bars, a canvas, a check box and an image that
' this user control keeps as fields, so that the class's methods can read and set them. Each field
' is declared WithEvents, so methods of the class can handle its events through Handles clauses.
' Each field holds Nothing until an instance is assigned to it.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Controls.DataVisualization.Charting

Partial Public NotInheritable Class User_XFactor 
    Inherits UserControl

    ''' <summary>
    ''' Friend makes these fields reachable from any code in the same assembly, not only from this
    ''' class.
    ''' </summary>
    Friend WithEvents Label014 As Label
    Friend WithEvents Label03 As Label
    Friend WithEvents Label042 As Label
    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches Handles-bound handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents ProgressBar05 As ProgressBar
    Friend WithEvents ProgressBar06 As ProgressBar
    Friend WithEvents Label07 As Label
    Friend WithEvents Label083 As Label
    Friend WithEvents Label092 As Label
    Friend WithEvents TextBlock10 As TextBlock
    Friend WithEvents Label11 As Label
    Friend WithEvents TextBlock12 As TextBlock
    Friend WithEvents Label13 As Label
    Friend WithEvents TextBlock14 As TextBlock
    Friend WithEvents Label152 As Label
    Friend WithEvents TextBlock16 As TextBlock
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label213 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label252 As Label
    Friend WithEvents ProgressBar26 As ProgressBar
    Friend WithEvents ProgressBar27 As ProgressBar
    Friend WithEvents Label283 As Label
    Friend WithEvents Label294 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents TextBlock31 As TextBlock
    Friend WithEvents Label322 As Label
    Friend WithEvents TextBlock33 As TextBlock
    Friend WithEvents Label34 As Label
    Friend WithEvents TextBlock35 As TextBlock
    Friend WithEvents Label36 As Label
    Friend WithEvents TextBlock37 As TextBlock
    ''' <summary>
    ''' Children placed on a canvas are positioned by explicit coordinates rather than by layout
    ''' flow.
    ''' </summary>
    Friend WithEvents Canvas38 As Canvas
    Friend WithEvents Label392 As Label
    Friend WithEvents Label402 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents ProgressBar47 As ProgressBar
    Friend WithEvents ProgressBar48 As ProgressBar
    Friend WithEvents Label49 As Label
    Friend WithEvents Label502 As Label
    Friend WithEvents Label532 As Label
    Friend WithEvents Label55 As Label
    Friend WithEvents Label582 As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents Label61 As Label
    ''' <summary>
    ''' IsChecked on a check box is a nullable Boolean, so code reading it must handle Nothing as
    ''' well as True and False.
    ''' </summary>
    Friend WithEvents CheckBox68 As CheckBox
    Friend WithEvents Label693 As Label
    Friend WithEvents Label70 As Label
    ''' <summary>
    ''' Image here is the WPF Image control from System.Windows.Controls, not a bitmap type.
    ''' </summary>
    Friend WithEvents Image72 As Image
    Friend WithEvents TextBlock73 As TextBlock
    Friend WithEvents Label76 As Label
    Friend WithEvents Label77 As Label
    Friend WithEvents Label78 As Label
    Friend WithEvents Label80 As Label
    Friend WithEvents Label81 As Label
    Friend WithEvents ProgressBar82 As ProgressBar
    Friend WithEvents ProgressBar83 As ProgressBar
    Friend WithEvents Label84 As Label
    Friend WithEvents Label85 As Label
    Friend WithEvents Label86 As Label

End Class
