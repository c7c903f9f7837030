Imports System.Net.Mail

Partial Public Class frmNewgame_popup
    Inherits System.Windows.Window

    ''' <summary>
    ''' The last step. With every required entry in place it hands the chosen world size, data file
    ''' and start date to frmLoadNewgame, whose CreateDB builds the world, and closes this dialog. A
    ''' player who logged in and picked a nickname takes part in the leaderboard under them.
    ''' </summary>
    Private Sub CompleteNewGame(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles CompleteLeaderboardButton.Click
        Try
            If ValidateInput() = False Then
                MsgBox(StringDecoder.GetString(1203311913))
                Exit Sub
            End If

            If cmbNickname.SelectedIndex <> -1 Then
                RecordStore.ActiveUser = txtUser.Text
                RecordStore.ActiveSession = CStr(cmbNickname.SelectedItem)
            End If

            Dim loadNewgame As New frmLoadNewgame
            loadNewgame.Dbsize = CStr(DatabaseComboBox.SelectedItem)
            loadNewgame.DBDirectory = RegionBox.Text
            loadNewgame.Gamedate2 = CDate(EndDatePicker.SelectedDate)
            loadNewgame.Owner = Me.Owner

            GameState.onclick_cancel = False
            Me.Close()
            loadNewgame.Show()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        End Try
    End Sub

End Class
