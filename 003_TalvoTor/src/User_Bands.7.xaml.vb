Partial Public NotInheritable Class User_Bands
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' WithEvents lets methods in this class attach to this control with Handles, so assigning a
    ''' new control to the field moves those handlers to it, and renaming the field breaks every
    ''' Handles clause that names it. The same holds for each WithEvents field below.
    ''' </summary>
    Friend WithEvents thailandUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label96 As System.Windows.Controls.Label

    Friend WithEvents turkeyUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label97 As System.Windows.Controls.Label

    Friend WithEvents burmaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label98 As System.Windows.Controls.Label

    Friend WithEvents southKoreaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label99 As System.Windows.Controls.Label

    Friend WithEvents russiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label100 As System.Windows.Controls.Label

    Friend WithEvents iraqUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label101 As System.Windows.Controls.Label

    Friend WithEvents malaysiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label102 As System.Windows.Controls.Label

    Friend WithEvents uzbekistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label103 As System.Windows.Controls.Label

    Friend WithEvents saudiArabiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label104 As System.Windows.Controls.Label

    Friend WithEvents nepalUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label105 As System.Windows.Controls.Label

    Friend WithEvents afghanistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label106 As System.Windows.Controls.Label

    Friend WithEvents yemenUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label107 As System.Windows.Controls.Label

    Friend WithEvents taiwanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label108 As System.Windows.Controls.Label

    Friend WithEvents sriLankaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label109 As System.Windows.Controls.Label

    Friend WithEvents kazakhstanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label110 As System.Windows.Controls.Label

    Friend WithEvents cambodiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label111 As System.Windows.Controls.Label

    Friend WithEvents uaeUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label112 As System.Windows.Controls.Label

    Friend WithEvents israelUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label113 As System.Windows.Controls.Label

    Friend WithEvents tajikistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label114 As System.Windows.Controls.Label

    Friend WithEvents laosUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label115 As System.Windows.Controls.Label

    Friend WithEvents jordanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label116 As System.Windows.Controls.Label

    Friend WithEvents kyrgyzstanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label117 As System.Windows.Controls.Label

    Friend WithEvents turkmenistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label118 As System.Windows.Controls.Label

    Friend WithEvents singaporeUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label119 As System.Windows.Controls.Label

    Friend WithEvents lebanonUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label120 As System.Windows.Controls.Label

    Friend WithEvents omanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    ''' <summary>
    ''' Slider.Value is a Double kept within Minimum..Maximum, so using it as a whole count needs an
    ''' explicit rounding or conversion step.
    ''' </summary>
    Friend WithEvents asiaSlider As System.Windows.Controls.Slider

    Friend WithEvents label205 As System.Windows.Controls.Label

    Friend WithEvents label235 As System.Windows.Controls.Label

    ''' <summary>
    ''' The from and to boxes are separate controls, and neither declaration ties one bound to the
    ''' other, so from can exceed to unless code that reads them checks for it.
    ''' </summary>
    Friend WithEvents fromAsiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label236 As System.Windows.Controls.Label

    Friend WithEvents toAsiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents asiaRandomButton As System.Windows.Controls.Button

    Friend WithEvents artAustralasiaCanvas As System.Windows.Controls.Canvas

    Friend WithEvents oceaniaMaxButton As System.Windows.Controls.Button

    Friend WithEvents oceaniaMinButton As System.Windows.Controls.Button

    Friend WithEvents label160 As System.Windows.Controls.Label

    Friend WithEvents australiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label161 As System.Windows.Controls.Label

    Friend WithEvents papuaNewGuineaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label162 As System.Windows.Controls.Label

    Friend WithEvents newZealandUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label163 As System.Windows.Controls.Label

    Friend WithEvents fijiUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label164 As System.Windows.Controls.Label

    Friend WithEvents solomonIslandsUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label165 As System.Windows.Controls.Label

    Friend WithEvents vanuatuUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label166 As System.Windows.Controls.Label

    Friend WithEvents samoaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents label167 As System.Windows.Controls.Label

    Friend WithEvents kiribatiUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

End Class
