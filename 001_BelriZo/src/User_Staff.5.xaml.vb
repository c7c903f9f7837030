Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_Staff
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents SetLabel01 As Label
    Friend WithEvents SetLabel02 As Label
    Friend WithEvents SetCanvas01 As Canvas
    Friend WithEvents SetLabel03 As Label
    Friend WithEvents SetLabel04 As Label
    Friend WithEvents SetLabel05 As Label
    Friend WithEvents SetLabel06 As Label
    Friend WithEvents SetLabel07 As Label
    Friend WithEvents SetLabel08 As Label
    Friend WithEvents SetLabel09 As Label
    Friend WithEvents SetLabel10 As Label
    Friend WithEvents SetButton02 As Button
    Friend WithEvents SetLabel11 As Label
    Friend WithEvents SetLabel12 As Label
    Friend WithEvents SetLabel13 As Label
    Friend WithEvents SetLabel14 As Label
    Friend WithEvents SetLabel15 As Label
    Friend WithEvents SetLabel16 As Label
    Friend WithEvents SetLabel17 As Label
    Friend WithEvents SetLabel18 As Label
    Friend WithEvents SetLabel19 As Label
    Friend WithEvents SetLabel20 As Label
    Friend WithEvents SetLabel21 As Label
    Friend WithEvents SetLabel22 As Label
    Friend WithEvents SetLabel23 As Label
    Friend WithEvents SetLabel24 As Label
    Friend WithEvents SetLabel25 As Label
    Friend WithEvents SetLabel26 As Label
    Friend WithEvents SetLabel27 As Label
    Friend WithEvents SetLabel28 As Label
    Friend WithEvents SetLabel29 As Label
    Friend WithEvents SetLabel30 As Label
    Friend WithEvents SetLabel31 As Label
    Friend WithEvents SetLabel32 As Label
    Friend WithEvents SetLabel33 As Label
    Friend WithEvents SetLabel34 As Label
    Friend WithEvents SetLabel35 As Label
    Friend WithEvents SetLabel36 As Label
    Friend WithEvents SetLabel37 As Label
    Friend WithEvents SetLabel38 As Label
    Friend WithEvents SetLabel39 As Label
    Friend WithEvents SetLabel40 As Label
    Friend WithEvents SetLabel41 As Label
    Friend WithEvents SetButton03 As Button
    Friend WithEvents SetButton04 As Button
    ''' <summary>
    ''' LongUpDown.Value is a Nullable(Of Long) and becomes Nothing when the box is cleared, so
    ''' code that reads these four inputs must handle a missing value. The control's Minimum and
    ''' Maximum limit what the spinner accepts.
    ''' </summary>
    Friend WithEvents SetLongUpDown01 As LongUpDown
    Friend WithEvents SetLongUpDown02 As LongUpDown
    Friend WithEvents SetLongUpDown03 As LongUpDown
    Friend WithEvents SetLongUpDown04 As LongUpDown
    Friend WithEvents SetLabel42 As Label
    Friend WithEvents SetLabel43 As Label
    Friend WithEvents SetCanvas02 As Canvas
    Friend WithEvents SetLabel44 As Label
    Friend WithEvents SetLabel45 As Label
    Friend WithEvents SetLabel46 As Label
    Friend WithEvents SetLabel47 As Label
    Friend WithEvents SetLabel48 As Label
    Friend WithEvents SetLabel49 As Label
    Friend WithEvents SetLabel50 As Label
    Friend WithEvents SetLabel51 As Label
    Friend WithEvents SetButton05 As Button
    Friend WithEvents SetLabel52 As Label
    Friend WithEvents SetLabel53 As Label
    Friend WithEvents SetLabel54 As Label
    Friend WithEvents SetLabel55 As Label
    Friend WithEvents SetLabel56 As Label
    Friend WithEvents SetLabel57 As Label
    Friend WithEvents SetLabel58 As Label
    Friend WithEvents SetLabel59 As Label
    Friend WithEvents SetLabel60 As Label
    Friend WithEvents SetLabel61 As Label
    Friend WithEvents SetLabel62 As Label
    Friend WithEvents SetLabel63 As Label
    Friend WithEvents SetLabel64 As Label
    Friend WithEvents SetLabel65 As Label
    Friend WithEvents SetLabel66 As Label
    Friend WithEvents SetLabel67 As Label
    Friend WithEvents SetLabel68 As Label
    Friend WithEvents SetLabel69 As Label
    Friend WithEvents SetLabel70 As Label
    Friend WithEvents SetLabel71 As Label
    Friend WithEvents SetLabel72 As Label
    Friend WithEvents SetLabel73 As Label
    Friend WithEvents SetLabel74 As Label
    Friend WithEvents SetLabelSlot01 As Label

End Class
