' Fills the artist lists when the control loads, provided an editor database is set, and has a
' shared routine that reloads the main window's forms with a record-buffer flag raised.
Imports System.Windows
Imports System.Windows.Threading
Imports System.Data.SQLite

Partial Public NotInheritable Class User_artists
    Inherits System.Windows.Controls.UserControl

#Region "Events"
    Private Sub CheckSettingsThenLoad() Handles Me.Loaded
        ' An empty EditorDatabase skips FillArtistLists entirely.
        If AppState.EditorDatabase <> String.Empty Then
            FillArtistLists()
        End If
    End Sub

    Private Shared Sub ReloadMainWindowForms()
        Dim hostWindow = TryCast(Application.Current.MainWindow, MainWindow)
        RecordBuffers.CurrentText = StringTable.cka(2107485280)
        ' HasCurrent stays True only around the Load_Forms call and is cleared right after it
        ' returns.
        RecordBuffers.HasCurrent = True
        hostWindow.Load_Forms()
        RecordBuffers.HasCurrent = False
    End Sub
#End Region
End Class
