' The show buttons either store a show name in GameState and then set its GoTo_CurrentSeason flag,
' or only show a message.
Imports System.Windows
Imports System.Windows.Controls

Public NotInheritable Class User_Shows
    Inherits UserControl

    Private Sub XFactor_Click(sender As Object, e As RoutedEventArgs) Handles bXfactor.Click
        ' The name is set before the flag is raised.
        GameState.rm_ShowName = "X Factor"
        GameState.GoTo_CurrentSeason = True
    End Sub


    Private Sub TheVoice_Click(sender As Object, e As RoutedEventArgs) Handles bTheVoice.Click
        ' GameState is left untouched here.
        MsgBox("This show does not yet exist.")
    End Sub

    Private Sub JuniorEurovision_Click(sender As Object, e As RoutedEventArgs) Handles bEurovision.Click
        GameState.rm_ShowName = "Junior Eurovision"
        GameState.GoTo_CurrentSeason = True
    End Sub
End Class
