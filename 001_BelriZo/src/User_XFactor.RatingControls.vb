' Declares, as fields of a sealed WPF user control split across partial class files, the labels,
' images, border and canvas that its code works with. Every field is Friend WithEvents and starts
' as Nothing until assigned. Code in the same assembly can replace any of them, and assigning a
' new instance moves any Handles-clause handlers onto it.
Partial Public NotInheritable Class User_XFactor
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents LabelXF3 As System.Windows.Controls.Label


    Friend WithEvents Label05 As System.Windows.Controls.Label

    Friend WithEvents Label06 As System.Windows.Controls.Label

    Friend WithEvents Label072 As System.Windows.Controls.Label


    Friend WithEvents Label10 As System.Windows.Controls.Label


    Friend WithEvents Label122 As System.Windows.Controls.Label


    Friend WithEvents Label142 As System.Windows.Controls.Label


    Friend WithEvents Label16 As System.Windows.Controls.Label


    ''' <summary>
    ''' The only Canvas here, so it is the one field that can hold several child elements placed by
    ''' coordinates.
    ''' </summary>
    Friend WithEvents X_RB_Ziel_2 As System.Windows.Controls.Canvas

    ''' <summary>
    ''' Forms a pair with X_RB2_Bewertung, mirroring the X_RB1 pair further down.
    ''' </summary>
    Friend WithEvents X_RB2_Aspekt_Info As System.Windows.Controls.Label

    Friend WithEvents Image21 As System.Windows.Controls.Image

    Friend WithEvents Label223 As System.Windows.Controls.Label

    Friend WithEvents X_RB2_Bewertung As System.Windows.Controls.Label

    Friend WithEvents Label243 As System.Windows.Controls.Label


    Friend WithEvents Label272 As System.Windows.Controls.Label

    Friend WithEvents Image28 As System.Windows.Controls.Image

    Friend WithEvents Label293 As System.Windows.Controls.Label


    ''' <summary>
    ''' Counterpart of X_RB2_Aspekt_Info for the RB1 set.
    ''' </summary>
    Friend WithEvents X_RB1_Aspekt_Info As System.Windows.Controls.Label


    Friend WithEvents X_RB1_Bewertung As System.Windows.Controls.Label


    Friend WithEvents Label362 As System.Windows.Controls.Label


    Friend WithEvents Label39 As System.Windows.Controls.Label


    Friend WithEvents Label452 As System.Windows.Controls.Label


    Friend WithEvents Label47 As System.Windows.Controls.Label

    Friend WithEvents LbXF_CatName As System.Windows.Controls.Label

    Friend WithEvents Label50 As System.Windows.Controls.Label


    Friend WithEvents Label53 As System.Windows.Controls.Label


    Friend WithEvents Label56 As System.Windows.Controls.Label


    Friend WithEvents Label58 As System.Windows.Controls.Label


    Friend WithEvents Label642 As System.Windows.Controls.Label

    Friend WithEvents X_RB_i2_Popup As System.Windows.Controls.Label


    ''' <summary>
    ''' A Border wraps at most one child element.
    ''' </summary>
    Friend WithEvents ImageBorder20 As System.Windows.Controls.Border


    ''' <summary>
    ''' Paired with L_XF_line_2_down, declared just below Image3.
    ''' </summary>
    Friend WithEvents L_XF_line_1_down As System.Windows.Controls.Label

    Friend WithEvents Image3 As System.Windows.Controls.Image

    Friend WithEvents L_XF_line_2_down As System.Windows.Controls.Label


    ''' <summary>
    ''' Last field; like the others it stays Nothing until assigned.
    ''' </summary>
    Friend WithEvents LbXF_InfoBottom As System.Windows.Controls.Label
End Class
