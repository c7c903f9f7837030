' Declares the WPF element fields of a sealed user control whose other partial parts are merged
' into the same class by the compiler: a numbered run of country images from 9 to 47, plus a
' canvas and two labels for personal artist details. Because the class is NotInheritable, these
' fields can be reached only from its own parts or, being Friend, from other code in the same
' assembly.
Partial Public NotInheritable Class User_Eurovision
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The 39 image fields run in unbroken numeric order from 9 to 47. WithEvents means any method
    ''' with a Handles clause naming one of them is attached to whichever Image the field holds.
    ''' Assigning a new Image to the field detaches those handlers from the old element and attaches
    ''' them to the new one, and assigning Nothing leaves them unattached.
    ''' </summary>
    Friend WithEvents listCountry9Image As System.Windows.Controls.Image
    Friend WithEvents listCountry10Image As System.Windows.Controls.Image
    Friend WithEvents listCountry11Image As System.Windows.Controls.Image
    Friend WithEvents listCountry12Image As System.Windows.Controls.Image
    Friend WithEvents listCountry13Image As System.Windows.Controls.Image
    Friend WithEvents listCountry14Image As System.Windows.Controls.Image
    Friend WithEvents listCountry15Image As System.Windows.Controls.Image
    Friend WithEvents listCountry16Image As System.Windows.Controls.Image
    Friend WithEvents listCountry17Image As System.Windows.Controls.Image
    Friend WithEvents listCountry18Image As System.Windows.Controls.Image
    Friend WithEvents listCountry19Image As System.Windows.Controls.Image
    Friend WithEvents listCountry20Image As System.Windows.Controls.Image
    Friend WithEvents listCountry21Image As System.Windows.Controls.Image
    Friend WithEvents listCountry22Image As System.Windows.Controls.Image
    Friend WithEvents listCountry23Image As System.Windows.Controls.Image
    Friend WithEvents listCountry24Image As System.Windows.Controls.Image
    Friend WithEvents listCountry25Image As System.Windows.Controls.Image
    Friend WithEvents listCountry26Image As System.Windows.Controls.Image
    Friend WithEvents listCountry27Image As System.Windows.Controls.Image
    Friend WithEvents listCountry28Image As System.Windows.Controls.Image
    Friend WithEvents listCountry29Image As System.Windows.Controls.Image
    Friend WithEvents listCountry30Image As System.Windows.Controls.Image
    Friend WithEvents listCountry31Image As System.Windows.Controls.Image
    Friend WithEvents listCountry32Image As System.Windows.Controls.Image
    Friend WithEvents listCountry33Image As System.Windows.Controls.Image
    Friend WithEvents listCountry34Image As System.Windows.Controls.Image
    Friend WithEvents listCountry35Image As System.Windows.Controls.Image
    Friend WithEvents listCountry36Image As System.Windows.Controls.Image
    Friend WithEvents listCountry37Image As System.Windows.Controls.Image
    Friend WithEvents listCountry38Image As System.Windows.Controls.Image
    Friend WithEvents listCountry39Image As System.Windows.Controls.Image
    Friend WithEvents listCountry40Image As System.Windows.Controls.Image
    Friend WithEvents listCountry41Image As System.Windows.Controls.Image
    Friend WithEvents listCountry42Image As System.Windows.Controls.Image
    Friend WithEvents listCountry43Image As System.Windows.Controls.Image
    Friend WithEvents listCountry44Image As System.Windows.Controls.Image
    Friend WithEvents listCountry45Image As System.Windows.Controls.Image
    Friend WithEvents listCountry46Image As System.Windows.Controls.Image
    Friend WithEvents listCountry47Image As System.Windows.Controls.Image
    ''' <summary>
    ''' Unlike the images, this is a Canvas, so anything placed on it is positioned by explicit
    ''' coordinates rather than by a layout flow.
    ''' </summary>
    Friend WithEvents personalArtistsCanvas As System.Windows.Controls.Canvas
    ''' <summary>
    ''' Both labels are Friend, so any code in this assembly can change their content directly, not
    ''' only this class.
    ''' </summary>
    Friend WithEvents artistDobLabel As System.Windows.Controls.Label
    Friend WithEvents artistGenderLabel As System.Windows.Controls.Label
End Class
