Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

    Friend WithEvents label168 As Label
    Friend WithEvents tongaUpDown As IntegerUpDown
    Friend WithEvents oceaniaSlider As Slider
    Friend WithEvents label207 As Label
    Friend WithEvents label237 As Label
    Friend WithEvents fromOceaniaUpDown As IntegerUpDown
    Friend WithEvents label238 As Label
    Friend WithEvents toOceaniaUpDown As IntegerUpDown
    Friend WithEvents oceaniaRandomButton As Button
    Friend WithEvents artEuropeCanvas As Canvas
    Friend WithEvents europeMaxButton As Button
    Friend WithEvents europeMinButton As Button
    Friend WithEvents label121 As Label
    ''' <summary>
    ''' Friend makes these controls reachable from any code in this assembly, not only from this
    ''' screen. Renaming or removing one can therefore break callers outside this file as well as
    ''' the Handles clauses that name it.
    ''' </summary>
    Friend WithEvents germanyUpDown As IntegerUpDown
    Friend WithEvents label122 As Label
    Friend WithEvents franceUpDown As IntegerUpDown
    Friend WithEvents label123 As Label
    Friend WithEvents unitedKingdomUpDown As IntegerUpDown
    Friend WithEvents label124 As Label
    Friend WithEvents italyUpDown As IntegerUpDown
    Friend WithEvents label125 As Label
    Friend WithEvents spainUpDown As IntegerUpDown
    Friend WithEvents label126 As Label
    Friend WithEvents ukraineUpDown As IntegerUpDown
    Friend WithEvents label127 As Label
    Friend WithEvents polandUpDown As IntegerUpDown
    Friend WithEvents label128 As Label
    Friend WithEvents romaniaUpDown As IntegerUpDown
    Friend WithEvents label129 As Label
    Friend WithEvents netherlandsUpDown As IntegerUpDown
    Friend WithEvents label130 As Label
    Friend WithEvents belgiumUpDown As IntegerUpDown
    Friend WithEvents label131 As Label
    Friend WithEvents greeceUpDown As IntegerUpDown
    Friend WithEvents label132 As Label
    Friend WithEvents portugalUpDown As IntegerUpDown
    Friend WithEvents label133 As Label
    Friend WithEvents czechRepublicUpDown As IntegerUpDown
    Friend WithEvents label134 As Label
    Friend WithEvents hungaryUpDown As IntegerUpDown
    Friend WithEvents label135 As Label
    Friend WithEvents swedenUpDown As IntegerUpDown
    Friend WithEvents label136 As Label
    Friend WithEvents belarusUpDown As IntegerUpDown
    Friend WithEvents label137 As Label
    Friend WithEvents austriaUpDown As IntegerUpDown
    Friend WithEvents label138 As Label
    Friend WithEvents switzerlandUpDown As IntegerUpDown
    Friend WithEvents label139 As Label
    Friend WithEvents bulgariaUpDown As IntegerUpDown
    Friend WithEvents label140 As Label
    Friend WithEvents serbiaUpDown As IntegerUpDown
    Friend WithEvents label141 As Label
    Friend WithEvents denmarkUpDown As IntegerUpDown
    Friend WithEvents label142 As Label
    Friend WithEvents finlandUpDown As IntegerUpDown
    Friend WithEvents label143 As Label
    Friend WithEvents slovakiaUpDown As IntegerUpDown
    Friend WithEvents label144 As Label
    Friend WithEvents norwayUpDown As IntegerUpDown
    Friend WithEvents label145 As Label
    Friend WithEvents georgiaUpDown As IntegerUpDown
    Friend WithEvents label146 As Label
    Friend WithEvents irelandUpDown As IntegerUpDown
    Friend WithEvents label147 As Label
    Friend WithEvents croatiaUpDown As IntegerUpDown
    Friend WithEvents label148 As Label
    Friend WithEvents bosniaHerzegovinaUpDown As IntegerUpDown
    Friend WithEvents label149 As Label
    Friend WithEvents moldovaUpDown As IntegerUpDown
    Friend WithEvents label150 As Label
    Friend WithEvents armeniaUpDown As IntegerUpDown
    Friend WithEvents label151 As Label
    Friend WithEvents lithuaniaUpDown As IntegerUpDown
    Friend WithEvents label152 As Label
    Friend WithEvents albaniaUpDown As IntegerUpDown
    Friend WithEvents label153 As Label

End Class
