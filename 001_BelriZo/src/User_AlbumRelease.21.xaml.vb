Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents artCelebCheck As Global.System.Windows.Controls.CheckBox
    Friend WithEvents artworkButton As Global.System.Windows.Controls.Button
    Friend WithEvents goBack4Button As Global.System.Windows.Controls.Button
    Friend WithEvents coverLocationText As Global.System.Windows.Controls.TextBox
    Friend WithEvents browseCoverButton As Global.System.Windows.Controls.Button
    Friend WithEvents exit2Button As Global.System.Windows.Controls.Button
    Friend WithEvents manufactureCanvas As Global.System.Windows.Controls.Canvas
    ''' <summary>
    ''' The regional combos, sliders and manufacture fields all list the regions in the same
    ''' order: Na, Uk, Europe, Asia.
    ''' </summary>
    Friend WithEvents manuNaCombo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents manuUkCombo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents manuEuropeCombo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents manuAsiaCombo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents trackNaSlider As Global.System.Windows.Controls.Slider
    Friend WithEvents trackUkSlider As Global.System.Windows.Controls.Slider
    Friend WithEvents trackEuropeSlider As Global.System.Windows.Controls.Slider
    Friend WithEvents trackAsiaSlider As Global.System.Windows.Controls.Slider
    ''' <summary>
    ''' The cost labels run in the reverse order, Asia first, so pair them with their region by
    ''' name rather than by position in this list.
    ''' </summary>
    Friend WithEvents costAsiaLabel As Global.System.Windows.Controls.Label
    Friend WithEvents costEuropeLabel As Global.System.Windows.Controls.Label
    Friend WithEvents costUkLabel As Global.System.Windows.Controls.Label
    Friend WithEvents costNaLabel As Global.System.Windows.Controls.Label
    Friend WithEvents totalCostsDisLabel As Global.System.Windows.Controls.Label
    Friend WithEvents goBack5Button As Global.System.Windows.Controls.Button
    Friend WithEvents manufactureButton As Global.System.Windows.Controls.Button
    ''' <summary>
    ''' Each region repeats the same triple of a quantity text box, a down button and an up
    ''' button. A region added or removed here touches three fields, not one.
    ''' </summary>
    Friend WithEvents naManufactureText As Global.System.Windows.Controls.TextBox
    Friend WithEvents naManufactureDownButton As Global.System.Windows.Controls.Button
    Friend WithEvents naManufactureUpButton As Global.System.Windows.Controls.Button
    Friend WithEvents ukManufactureText As Global.System.Windows.Controls.TextBox
    Friend WithEvents ukManufactureDownButton As Global.System.Windows.Controls.Button
    Friend WithEvents ukManufactureUpButton As Global.System.Windows.Controls.Button
    Friend WithEvents europeManufactureText As Global.System.Windows.Controls.TextBox
    Friend WithEvents europeManufactureDownButton As Global.System.Windows.Controls.Button
    Friend WithEvents europeManufactureUpButton As Global.System.Windows.Controls.Button
    Friend WithEvents asiaManufactureText As Global.System.Windows.Controls.TextBox
    Friend WithEvents asiaManufactureDownButton As Global.System.Windows.Controls.Button
    Friend WithEvents asiaManufactureUpButton As Global.System.Windows.Controls.Button
    Friend WithEvents exit3Button As Global.System.Windows.Controls.Button
    Friend WithEvents askMarketingNumbersButton As Global.System.Windows.Controls.Button
    Friend WithEvents manuDetailsButton As Global.System.Windows.Controls.Button
    Friend WithEvents albumDataButton As Global.System.Windows.Controls.Button
    ''' <summary>
    ''' The details canvas has its own list, region combo and label, separate from the
    ''' manufacturing controls above.
    ''' </summary>
    Friend WithEvents manuDetailsCanvas As Global.System.Windows.Controls.Canvas
    Friend WithEvents manufacturersList As Global.System.Windows.Controls.ListBox
    Friend WithEvents regionsCombo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents manuDetailsLabel As Global.System.Windows.Controls.Label

End Class
