Imports System.ComponentModel
Imports System.Windows.Threading

Namespace ValraRex
''' <summary>
''' Interaction logic for Window1.xaml
''' </summary>
Partial Public Class Window1
    Dim dbTimer As New DispatcherTimer()
    ''' <summary>
    ''' Worker shared by the save click and the three handlers below; it is created once with the
    ''' window.
    ''' </summary>
    Dim dbWorker As New BackgroundWorker()

    Private Sub bSave_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles bSave.Click
        ' Both the culture and the UI culture are set on the UI thread from the same culture name
        ' before any message text is shown; True applies the user's overrides.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(cn.bcx(3732), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(cn.bcx(3732), True)
        If txtDBname.Text <> String.Empty And txtDBLocation.Text <> String.Empty Then

            Dim message As String = cn.bcx(11543)

            ' DefaultButton2 makes No the default answer; only Yes saves anything, and any other
            ' answer leaves the settings untouched.
            Select Case MsgBox(message, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, cn.bcx(11422))

                Case MsgBoxResult.Yes
                    DBSettings.DBLocation = txtDBLocation.Text
                    ' The suffix is appended only when missing, compared case-insensitively, so a
                    ' name that already ends with it in any casing is kept as typed.
                    If txtDBname.Text.EndsWith(cn.bcx(11498), StringComparison.OrdinalIgnoreCase) Then
                        DBSettings.DBName = txtDBname.Text
                    Else
                        DBSettings.DBName = txtDBname.Text + cn.bcx(11498)
                    End If
                    ' Settings are saved before the worker starts.
                    DBSettings.SaveDB()

                    dbWorker.WorkerReportsProgress = True
                    dbWorker.WorkerSupportsCancellation = True

                    AddHandler dbWorker.DoWork, AddressOf DbWorker_DoWork
                    AddHandler dbWorker.RunWorkerCompleted, AddressOf DbWorker_RunWorkerCompleted
                    AddHandler dbWorker.ProgressChanged, AddressOf DbWorker_ProgressChanged

                    ' The completed and progress handlers are raised back on the UI thread.
                    dbWorker.RunWorkerAsync()

                    txtDBname.IsEnabled = False

            End Select
        End If

    End Sub


    Private Sub DbWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

    End Sub

    Private Sub DbWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' The message is shown first, then the window closes and focus returns to the owner.
        MsgBox(cn.bcx(11456))
        Me.Close()
        Owner.Focus()
    End Sub

    Private Sub DbWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' The bar takes its value from DBSettings.Progress, not from the event's percentage.
        PProgress.Value = DBSettings.Progress
    End Sub

    Private Sub Window1_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Stored values fill the boxes only when non-empty, so the designer's text otherwise
        ' remains.
        If DBSettings.DBName <> String.Empty Then
            txtDBname.Text = DBSettings.DBName
        End If

        If DBSettings.DBLocation <> String.Empty Then
            txtDBLocation.Text = DBSettings.DBLocation
        End If

    End Sub


    Private Sub Window1_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        Owner.Focus()
    End Sub

End Class
End Namespace
