' Sets up the cymbal part of the band editor: on load it selects the first band and shows only the
' cymbal sound list, and picking a cymbal previews its audio file. Errors in these handlers are
' caught and shown through ShowMessage.
Imports System.Windows
Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Bands
    Inherits System.Windows.Controls.UserControl

    Private Sub Control_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' If BandList is empty, indexing item 0 throws, so the catch reports it and the
            ' remaining setup steps are skipped.
            BandList.SelectedItem = BandList.Items(0)
            UpdateSoundSelection()
            CymbalSoundList.Visibility = Windows.Visibility.Visible
            AlternateSoundList.Visibility = Windows.Visibility.Collapsed
            ExtraSoundList.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ShowMessage("There was a problem!!" & Chr(13) + ex.Message & Chr(13) + ex.ToString)
        Finally
        End Try
    End Sub
    Private Sub UpdateSoundSelection(ByVal sender As Object, ByVal e As Windows.Controls.SelectionChangedEventArgs)
        Try
            ' Only indices 0 to 3 preview a sound; any other value, such as -1 when nothing is
            ' selected, plays nothing.
            Select Case CymbalSoundList.SelectedIndex
                Case 0
                    PreviewSound("audio/hh.ogg")
                Case 1
                    PreviewSound("audio/hp.ogg")
                Case 2
                    PreviewSound("audio/highend.ogg")
                Case 3
                    PreviewSound("audio/RideHead.ogg")
            End Select
        Catch ex As Exception
            ShowMessage("There was a problem!!" & Chr(13) + ex.Message & Chr(13) + ex.ToString)
        Finally
        End Try
    End Sub
    Private Sub PlayCymbalChange(ByVal sender As Object, ByVal e As Windows.RoutedEventArgs)
        ' Nothing is played here; the handler only stores the path and sets PlaySoundRequested.
        SoundPath = "audio/Audition/CymbalChg.wav"
        PlaySoundRequested = True
    End Sub
End Class
End Namespace
