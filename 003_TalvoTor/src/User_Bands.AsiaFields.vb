' Declares the Asia and Oceania input controls of the User_Bands user control as fields: one Xceed
' IntegerUpDown per country, a slider, a from/to pair of up-downs, and buttons and a canvas for
' Oceania, all Friend WithEvents so Handles clauses in other parts of this partial class can bind
' their events and code in the same assembly can reach them.
Partial Public NotInheritable Class User_Bands
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Because each field is WithEvents, assigning a new control to it moves any Handles-bound
    ''' handlers from the old instance to the new one, and while a field is Nothing those handlers
    ''' receive no events.
    ''' </summary>
    Friend WithEvents thailandUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents turkeyUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents burmaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents southKoreaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents russiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents iraqUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents malaysiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents uzbekistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents saudiArabiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents nepalUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents afghanistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents yemenUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents taiwanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents sriLankaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents kazakhstanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents cambodiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents uaeUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents israelUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents tajikistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents laosUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents jordanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents kyrgyzstanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents turkmenistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents singaporeUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents lebanonUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents omanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    ''' <summary>
    ''' Slider.Value is a Double, unlike the Integer? Value of the up-downs, so code moving numbers
    ''' between them needs a conversion.
    ''' </summary>
    Friend WithEvents asiaSlider As System.Windows.Controls.Slider



    ''' <summary>
    ''' The from and to boxes are independent IntegerUpDown instances, each limited only by its own
    ''' Minimum and Maximum.
    ''' </summary>
    Friend WithEvents fromAsiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents toAsiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents asiaRandomButton As System.Windows.Controls.Button

    Friend WithEvents artAustralasiaCanvas As System.Windows.Controls.Canvas

    Friend WithEvents oceaniaMaxButton As System.Windows.Controls.Button

    Friend WithEvents oceaniaMinButton As System.Windows.Controls.Button


    ''' <summary>
    ''' IntegerUpDown.Value is Integer?, so a cleared box yields Nothing rather than zero and
    ''' readers must handle that.
    ''' </summary>
    Friend WithEvents australiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents papuaNewGuineaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents newZealandUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents fijiUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents solomonIslandsUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents vanuatuUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents samoaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown


    Friend WithEvents kiribatiUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

End Class
