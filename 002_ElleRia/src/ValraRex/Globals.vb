Namespace ValraRex
''' <summary>
''' The four record prices that UCDPrices edits, and its page request: PageRequest names the page
''' to show ("" is the one before), PageRequested asks the hosting window to show it.
''' </summary>
Friend Module Globals

    Public PriceCDSingle As Integer
    Public PriceCDAlbum As Integer
    Public PriceDigitalSingle As Integer
    Public PriceDigitalAlbum As Integer

    Public PageRequest As String
    Public PageRequested As Boolean

    Public Sub LogError(ByVal text As String)
        CryptoHelper.LogError(text)
    End Sub

End Module
End Namespace
