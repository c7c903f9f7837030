Partial Public NotInheritable Class User_TopLists
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' WithEvents lets any method in this class bind to these controls with a Handles clause.
    ''' Assigning a new control to a field moves those handlers to the new instance. While a field
    ''' is Nothing, no handler runs and reading its members throws NullReferenceException.
    ''' </summary>
    Friend WithEvents TopListExtraLabel01 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel023 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel032 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel02 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel053 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel062 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel03 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel082 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel092 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel10 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel11 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel12 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel13 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel143 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel153 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel16 As System.Windows.Controls.Label
    ''' <summary>
    ''' Canvas does no automatic layout. Anything placed in it shows at its Canvas.Left and
    ''' Canvas.Top values, which default to 0. Children without them stack on top of each other at
    ''' the top-left corner.
    ''' </summary>
    Friend WithEvents TopListCanvas012 As System.Windows.Controls.Canvas
    Friend WithEvents TopListLabel182 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel193 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel202 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel212 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel233 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel242 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel04 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel273 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel28 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel292 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel05 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel313 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel32 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel33 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel343 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel353 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel36 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel373 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel382 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel39 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel06 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel413 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel423 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel432 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel44 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel07 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel462 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel473 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel48 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel49 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel502 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel08 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel532 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel542 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel552 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel562 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel57 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel09 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel59 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel603 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel10 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel62 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel632 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel643 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel662 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel11 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel68 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel69 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel702 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel722 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel73 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel742 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel752 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel76 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel77 As System.Windows.Controls.Label
    Friend WithEvents TopListExtraLabel12 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel80 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel813 As System.Windows.Controls.Label
    ''' <summary>
    ''' Like the other canvas, this panel does not arrange its children. Each child must be given
    ''' explicit coordinates or it overlaps the others at the origin.
    ''' </summary>
    Friend WithEvents TopListExtraCanvas01 As System.Windows.Controls.Canvas
    Friend WithEvents TopListExtraLabel13 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel842 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel853 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel862 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel87 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel882 As System.Windows.Controls.Label
    Friend WithEvents TopListLabel89 As System.Windows.Controls.Label
End Class
