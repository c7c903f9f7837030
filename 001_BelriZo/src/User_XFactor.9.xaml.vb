Partial Public NotInheritable Class User_XFactor
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' WithEvents lets methods bind to these fields with a Handles clause. Assigning another
    ''' control to a field moves those handlers to the new control, and setting the field to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents LabelXF3 As System.Windows.Controls.Label

    Friend WithEvents Label04 As System.Windows.Controls.Label

    Friend WithEvents Label05 As System.Windows.Controls.Label

    Friend WithEvents Label06 As System.Windows.Controls.Label

    Friend WithEvents Label072 As System.Windows.Controls.Label

    Friend WithEvents Label08 As System.Windows.Controls.Label

    ''' <summary>
    ''' SelectionChanged can fire with SelectedItem Nothing and SelectedIndex -1, for example when
    ''' the items are cleared. Handlers must not assume that a selection exists.
    ''' </summary>
    Friend WithEvents CBox_XF_aspects As System.Windows.Controls.ComboBox

    Friend WithEvents Label10 As System.Windows.Controls.Label

    Friend WithEvents Label112 As System.Windows.Controls.Label

    Friend WithEvents Label122 As System.Windows.Controls.Label

    Friend WithEvents Image13 As System.Windows.Controls.Image

    Friend WithEvents Label142 As System.Windows.Controls.Label

    Friend WithEvents Label153 As System.Windows.Controls.Label

    Friend WithEvents Label16 As System.Windows.Controls.Label

    Friend WithEvents Label172 As System.Windows.Controls.Label

    ''' <summary>
    ''' Children of a Canvas keep their Canvas.Left and Canvas.Top positions and are not rearranged
    ''' when the control is resized.
    ''' </summary>
    Friend WithEvents Canvas18 As System.Windows.Controls.Canvas

    Friend WithEvents X_RB_Ziel_2 As System.Windows.Controls.Canvas

    Friend WithEvents X_RB2_Aspekt_Info As System.Windows.Controls.Label

    Friend WithEvents Image21 As System.Windows.Controls.Image

    Friend WithEvents Label223 As System.Windows.Controls.Label

    Friend WithEvents X_RB2_Bewertung As System.Windows.Controls.Label

    Friend WithEvents Label243 As System.Windows.Controls.Label

    Friend WithEvents Label25 As System.Windows.Controls.Label

    Friend WithEvents Canvas26 As System.Windows.Controls.Canvas

    Friend WithEvents Label272 As System.Windows.Controls.Label

    Friend WithEvents Image28 As System.Windows.Controls.Image

    Friend WithEvents Label293 As System.Windows.Controls.Label

    Friend WithEvents Canvas30 As System.Windows.Controls.Canvas

    Friend WithEvents X_RB1_Aspekt_Info As System.Windows.Controls.Label

    Friend WithEvents Label323 As System.Windows.Controls.Label

    Friend WithEvents X_RB1_Bewertung As System.Windows.Controls.Label

    Friend WithEvents Label342 As System.Windows.Controls.Label

    Friend WithEvents Label362 As System.Windows.Controls.Label

    ''' <summary>
    ''' WPF coerces Value into Minimum..Maximum, which is 0 to 100 by default. A rating outside that
    ''' range shows as an empty or full bar rather than failing. With Maximum 10, a Value of 7 fills
    ''' 70 percent of the bar.
    ''' </summary>
    Friend WithEvents ProgressBar37 As System.Windows.Controls.ProgressBar

    Friend WithEvents ProgressBar38 As System.Windows.Controls.ProgressBar

    Friend WithEvents Label39 As System.Windows.Controls.Label

    Friend WithEvents Label40 As System.Windows.Controls.Label

    Friend WithEvents Button41 As System.Windows.Controls.Button

    Friend WithEvents Button42 As System.Windows.Controls.Button

    Friend WithEvents Button43 As System.Windows.Controls.Button

    Friend WithEvents Canvas44 As System.Windows.Controls.Canvas

    Friend WithEvents Label452 As System.Windows.Controls.Label

    Friend WithEvents Label462 As System.Windows.Controls.Label

    Friend WithEvents Label47 As System.Windows.Controls.Label

    Friend WithEvents LbXF_CatName As System.Windows.Controls.Label

    Friend WithEvents Label50 As System.Windows.Controls.Label

    Friend WithEvents ProgressBar51 As System.Windows.Controls.ProgressBar

    Friend WithEvents ProgressBar52 As System.Windows.Controls.ProgressBar

    Friend WithEvents Label53 As System.Windows.Controls.Label

    Friend WithEvents Label54 As System.Windows.Controls.Label

    Friend WithEvents Canvas55 As System.Windows.Controls.Canvas

    Friend WithEvents Label56 As System.Windows.Controls.Label

    Friend WithEvents Label57 As System.Windows.Controls.Label

    Friend WithEvents Label58 As System.Windows.Controls.Label

    Friend WithEvents Label59 As System.Windows.Controls.Label

    Friend WithEvents ProgressBar62 As System.Windows.Controls.ProgressBar

    Friend WithEvents ProgressBar63 As System.Windows.Controls.ProgressBar

    Friend WithEvents Label642 As System.Windows.Controls.Label

    Friend WithEvents X_RB_i2_Popup As System.Windows.Controls.Label

    ''' <summary>
    ''' In Label content an underscore marks an access key and is not shown, while TextBlock text
    ''' shows it literally.
    ''' </summary>
    Friend WithEvents TextBlock66 As System.Windows.Controls.TextBlock

    Friend WithEvents Label672 As System.Windows.Controls.Label

    Friend WithEvents TextBlock68 As System.Windows.Controls.TextBlock

    Friend WithEvents Label69 As System.Windows.Controls.Label

    Friend WithEvents TextBlock70 As System.Windows.Controls.TextBlock

    Friend WithEvents Label71 As System.Windows.Controls.Label

    Friend WithEvents TextBlock72 As System.Windows.Controls.TextBlock

    Friend WithEvents ListBox73 As System.Windows.Controls.ListBox

    ''' <summary>
    ''' A Border holds at most one child, so several elements need a panel inside it.
    ''' </summary>
    Friend WithEvents ImageBorder20 As System.Windows.Controls.Border

    Friend WithEvents Canvas752 As System.Windows.Controls.Canvas

    Friend WithEvents L_XF_line_1_down As System.Windows.Controls.Label

    Friend WithEvents Image3 As System.Windows.Controls.Image

    Friend WithEvents L_XF_line_2_down As System.Windows.Controls.Label

    Friend WithEvents Label792 As System.Windows.Controls.Label

    Friend WithEvents ListBox80 As System.Windows.Controls.ListBox

    Friend WithEvents Border81 As System.Windows.Controls.Border

    Friend WithEvents Canvas82 As System.Windows.Controls.Canvas

    Friend WithEvents LbXF_InfoBottom As System.Windows.Controls.Label
End Class
