Imports System.Windows.Controls

Partial Public Class User_SingleReleases
    Inherits UserControl

    Friend WithEvents Exit3Button As Button
    Friend WithEvents AskMarketingNumbersButton As Button
    Friend WithEvents ManuDetailsButton As Button
    Friend WithEvents AlbumDataButton As Button

#Region "Manufacturer Details"
    Friend WithEvents ManuDetailsCanvas As Canvas
    Friend WithEvents ManufacturersList As ListBox
    Friend WithEvents RegionsComboBox As ComboBox
    Friend WithEvents ManuViewChargeLabel As Label
    Friend WithEvents DetailLabel53 As Label
    Friend WithEvents DetailLabel54 As Label
    Friend WithEvents DetailLabel59 As Label
    Friend WithEvents DetailLabel65 As Label
    Friend WithEvents ManuViewQualityLabel As Label
    Friend WithEvents ManuViewOutputLabel As Label
    Friend WithEvents ManuViewSizeLabel As Label
    Friend WithEvents ManuViewLabelLabel As Label
    Friend WithEvents DetailLabel48 As Label
    Friend WithEvents DetailLabel49 As Label
    Friend WithEvents DetailLabel85 As Label
#End Region

#Region "Album Data"
    Friend WithEvents SizeComboBox As ComboBox
    Friend WithEvents AlbumDataCanvas As Canvas
    Friend WithEvents DetailLabel50 As Label
    Friend WithEvents LastNaLabel As Label
    Friend WithEvents DetailLabel51 As Label
    Friend WithEvents DetailLabel52 As Label
    Friend WithEvents LastUkLabel As Label
    Friend WithEvents DetailLabel60 As Label
    Friend WithEvents LastEuropeLabel As Label
    Friend WithEvents DetailLabel61 As Label
    Friend WithEvents LastAsiaLabel As Label
#End Region

End Class
