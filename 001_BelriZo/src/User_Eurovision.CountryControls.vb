Partial Public NotInheritable Class User_Eurovision
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Only the label for country 13 appears here; from country 14 onward each number has an Image
    ''' field followed by a Label field with the same numeric suffix, so code that matches them by
    ''' name must keep both names in step.
    ''' </summary>
    Friend WithEvents country13Label As System.Windows.Controls.Label
    ''' <summary>
    ''' Because these fields are declared WithEvents, any of them can be named in a Handles clause
    ''' in the class, and assigning a new control to a field moves such handlers from the old
    ''' control to the new one, while assigning Nothing leaves them attached to nothing.
    ''' </summary>
    Friend WithEvents country14Image As System.Windows.Controls.Image
    Friend WithEvents country14Label As System.Windows.Controls.Label
    Friend WithEvents country15Image As System.Windows.Controls.Image
    Friend WithEvents country15Label As System.Windows.Controls.Label
    Friend WithEvents country16Image As System.Windows.Controls.Image
    Friend WithEvents country16Label As System.Windows.Controls.Label
    Friend WithEvents country17Image As System.Windows.Controls.Image
    Friend WithEvents country17Label As System.Windows.Controls.Label
    Friend WithEvents country18Image As System.Windows.Controls.Image
    Friend WithEvents country18Label As System.Windows.Controls.Label
    Friend WithEvents country19Image As System.Windows.Controls.Image
    Friend WithEvents country19Label As System.Windows.Controls.Label
    Friend WithEvents country20Image As System.Windows.Controls.Image
    Friend WithEvents country20Label As System.Windows.Controls.Label
    ''' <summary>
    ''' None of the fields has an initializer, so each holds Nothing until the partial class assigns
    ''' it a control, and using a member of one before that raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents country21Image As System.Windows.Controls.Image
    Friend WithEvents country21Label As System.Windows.Controls.Label
    Friend WithEvents country22Image As System.Windows.Controls.Image
    Friend WithEvents country22Label As System.Windows.Controls.Label
    Friend WithEvents country23Image As System.Windows.Controls.Image
    Friend WithEvents country23Label As System.Windows.Controls.Label
    Friend WithEvents country24Image As System.Windows.Controls.Image
    Friend WithEvents country24Label As System.Windows.Controls.Label
    Friend WithEvents country25Image As System.Windows.Controls.Image
    Friend WithEvents country25Label As System.Windows.Controls.Label
    Friend WithEvents country26Image As System.Windows.Controls.Image
    Friend WithEvents country26Label As System.Windows.Controls.Label
    Friend WithEvents country27Image As System.Windows.Controls.Image
    Friend WithEvents country27Label As System.Windows.Controls.Label
    Friend WithEvents country28Image As System.Windows.Controls.Image
    Friend WithEvents country28Label As System.Windows.Controls.Label
    Friend WithEvents country29Image As System.Windows.Controls.Image
    Friend WithEvents country29Label As System.Windows.Controls.Label
    Friend WithEvents country30Image As System.Windows.Controls.Image
    Friend WithEvents country30Label As System.Windows.Controls.Label
    ''' <summary>
    ''' Because the fields are Friend rather than Private, any code in the same assembly can read or
    ''' replace them, and replacing one also changes which control its WithEvents handlers listen
    ''' to.
    ''' </summary>
    Friend WithEvents country31Image As System.Windows.Controls.Image
    Friend WithEvents country31Label As System.Windows.Controls.Label
    Friend WithEvents country32Image As System.Windows.Controls.Image
    Friend WithEvents country32Label As System.Windows.Controls.Label
    Friend WithEvents country33Image As System.Windows.Controls.Image
    Friend WithEvents country33Label As System.Windows.Controls.Label
    Friend WithEvents country34Image As System.Windows.Controls.Image
    Friend WithEvents country34Label As System.Windows.Controls.Label
    Friend WithEvents country35Image As System.Windows.Controls.Image
    Friend WithEvents country35Label As System.Windows.Controls.Label
    Friend WithEvents country36Image As System.Windows.Controls.Image
    Friend WithEvents country36Label As System.Windows.Controls.Label
    Friend WithEvents country37Image As System.Windows.Controls.Image
    Friend WithEvents country37Label As System.Windows.Controls.Label
    Friend WithEvents country38Image As System.Windows.Controls.Image
    Friend WithEvents country38Label As System.Windows.Controls.Label
    Friend WithEvents country39Image As System.Windows.Controls.Image
    Friend WithEvents country39Label As System.Windows.Controls.Label
    Friend WithEvents country40Image As System.Windows.Controls.Image
    Friend WithEvents country40Label As System.Windows.Controls.Label
    Friend WithEvents country41Image As System.Windows.Controls.Image
    ''' <summary>
    ''' Renaming or removing an Image and Label pair also means updating every Handles clause and
    ''' reference that names it, since a Handles clause that names a missing WithEvents field does
    ''' not compile.
    ''' </summary>
    Friend WithEvents country41Label As System.Windows.Controls.Label
    ''' <summary>
    ''' Country 42 closes the range that starts at country 13, which gives thirty countries in this
    ''' class.
    ''' </summary>
    Friend WithEvents country42Image As System.Windows.Controls.Image
    ''' <summary>
    ''' As the last declaration, this label pairs with country42Image above under the same suffix
    ''' rule that links every earlier pair.
    ''' </summary>
    Friend WithEvents country42Label As System.Windows.Controls.Label

End Class
