' Shows four prices from Globals in text boxes when the control loads, and on Save writes them
' back only if all four parse as positive integers. Go Back sets an empty PageRequest and raises
' PageRequested. Failures in either path are passed to Globals.LogError.
Imports System.Windows

Namespace ValraRex
Public NotInheritable Class UCDPrices

    Private Sub bGoBack_Click(sender As Object, e As RoutedEventArgs) Handles bGoBack.Click
        Globals.PageRequest = ""
        Globals.PageRequested = True
    End Sub

    Private Sub LoadPrices()
        Try
            iCDsingle.Text = CStr(Globals.PriceCDSingle)
            iDigitalSingle.Text = CStr(Globals.PriceDigitalSingle)
            iCDAlbum.Text = CStr(Globals.PriceCDAlbum)
            iDigitalAlbum.Text = CStr(Globals.PriceDigitalAlbum)
        Catch ex As Exception
            Globals.LogError("" & ex.Message & "" & ex.ToString())
        End Try
    End Sub

    Private Sub bSave_Click(sender As Object, e As RoutedEventArgs) Handles bSave.Click
        Try
            ' And does not short-circuit, so all four texts go through CInt; non-numeric text
            ' throws before any price changes, and one zero entry keeps all four old prices.
            If CInt(iCDsingle.Text) > 0 And CInt(iDigitalSingle.Text) > 0 And CInt(iCDAlbum.Text) > 0 And CInt(iDigitalAlbum.Text) > 0 Then
                Globals.PriceCDSingle = CInt(iCDsingle.Text)
                Globals.PriceDigitalSingle = CInt(iDigitalSingle.Text)
                Globals.PriceCDAlbum = CInt(iCDAlbum.Text)
                Globals.PriceDigitalAlbum = CInt(iDigitalAlbum.Text)
            End If
        Catch ex As Exception
            Globals.LogError("" & ex.Message & "" & ex.ToString())
        End Try
    End Sub

    Private Sub UCDPrices_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        LoadPrices()
    End Sub

End Class
End Namespace
