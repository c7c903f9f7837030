' Declares the controls for one part of the User_Bands user control: Xceed integer spinners (one
' per country plus a from/to pair), a slider, buttons and a canvas. Because they are WithEvents
' fields, assigning a new control to one detaches any Handles-clause handlers of the class from
' the old control and attaches them to the new one. Friend access lets other code in the same
' assembly reach them directly.
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

    ''' <summary>
    ''' This spinner sits with the Oceania slider and range controls, not with the European country
    ''' spinners below.
    ''' </summary>
    Friend WithEvents tongaUpDown As IntegerUpDown
    Friend WithEvents oceaniaSlider As Slider
    ''' <summary>
    ''' The IntegerUpDown Value is a nullable Integer, so code reading these spinners must allow for
    ''' an empty value.
    ''' </summary>
    Friend WithEvents fromOceaniaUpDown As IntegerUpDown
    Friend WithEvents toOceaniaUpDown As IntegerUpDown
    Friend WithEvents oceaniaRandomButton As Button
    ''' <summary>
    ''' A Canvas places its children at absolute coordinates instead of laying them out
    ''' automatically.
    ''' </summary>
    Friend WithEvents artEuropeCanvas As Canvas
    Friend WithEvents europeMaxButton As Button
    Friend WithEvents europeMinButton As Button
    ''' <summary>
    ''' Each country has its own field, so code that sets every country must name each one.
    ''' </summary>
    Friend WithEvents germanyUpDown As IntegerUpDown
    Friend WithEvents franceUpDown As IntegerUpDown
    Friend WithEvents unitedKingdomUpDown As IntegerUpDown
    Friend WithEvents italyUpDown As IntegerUpDown
    Friend WithEvents spainUpDown As IntegerUpDown
    Friend WithEvents ukraineUpDown As IntegerUpDown
    Friend WithEvents polandUpDown As IntegerUpDown
    Friend WithEvents romaniaUpDown As IntegerUpDown
    Friend WithEvents netherlandsUpDown As IntegerUpDown
    Friend WithEvents belgiumUpDown As IntegerUpDown
    Friend WithEvents greeceUpDown As IntegerUpDown
    Friend WithEvents portugalUpDown As IntegerUpDown
    Friend WithEvents czechRepublicUpDown As IntegerUpDown
    Friend WithEvents hungaryUpDown As IntegerUpDown
    Friend WithEvents swedenUpDown As IntegerUpDown
    Friend WithEvents belarusUpDown As IntegerUpDown
    Friend WithEvents austriaUpDown As IntegerUpDown
    Friend WithEvents switzerlandUpDown As IntegerUpDown
    Friend WithEvents bulgariaUpDown As IntegerUpDown
    Friend WithEvents serbiaUpDown As IntegerUpDown
    Friend WithEvents denmarkUpDown As IntegerUpDown
    Friend WithEvents finlandUpDown As IntegerUpDown
    Friend WithEvents slovakiaUpDown As IntegerUpDown
    Friend WithEvents norwayUpDown As IntegerUpDown
    Friend WithEvents georgiaUpDown As IntegerUpDown
    Friend WithEvents irelandUpDown As IntegerUpDown
    Friend WithEvents croatiaUpDown As IntegerUpDown
    Friend WithEvents bosniaHerzegovinaUpDown As IntegerUpDown
    Friend WithEvents moldovaUpDown As IntegerUpDown
    Friend WithEvents armeniaUpDown As IntegerUpDown
    Friend WithEvents lithuaniaUpDown As IntegerUpDown
    Friend WithEvents albaniaUpDown As IntegerUpDown

End Class
