''' <summary>
''' A game-over dialog that shows ItemCharges(0) as the final score. Closing it resets all state,
''' keeps the old GVisibilty as PreviousVisibility, then requests the "Down" view.
''' </summary>
Public Class frmGameOver

    Private Sub initializeTheWindow(ByVal e As System.Object, ByVal Z As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        lblFinalScore.Content = FormatPlainNumber(ItemCharges(0))

    End Sub


    Private Sub bClose_Click(ByVal e As System.Object, ByVal Z As System.Windows.RoutedEventArgs) Handles bClose.Click

        ResetAllState()
        PreviousVisibility = GVisibilty
        GVisibilty = "Down"
        Refreesh_Visibility = True
        Owner.Focus()
        Me.Close()
    End Sub

End Class
