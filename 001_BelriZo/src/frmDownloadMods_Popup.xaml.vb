' Shows a popup that disables its owner window while a background thread runs LoadItemTables. A
' zero-interval DispatcherTimer on the UI thread polls the shared CatalogLoaded flag. Once the
' flag is set, the tick handler aborts the thread and stops the timer. It then sets GVisibilty to
' "Up" with Refreesh_Visibility, clears the flag, re-enables and focuses the owner, and closes the
' popup. Exceptions in the loader or the tick are written to the error log instead of propagating.
Imports System.Threading


Public Class frmDownloadMods_Popup


    Dim UThread As System.Threading.Thread
    Dim UTimer As New System.Windows.Threading.DispatcherTimer

    Private Sub LoadItemsInBackground()

        ' Culture is per thread, so the worker sets en-US on itself; the Loaded and Tick handlers
        ' set it for the UI thread.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)

        Try
            LoadItemTables()
        Catch ex As Exception
            WriteErrorLog("An error has occured: " & ex.Message & ", " & ex.ToString)
        Finally

        End Try
        Return


    End Sub

    Private Sub detect(ByVal e As System.Object, ByVal r As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)

        Owner.IsEnabled = False

        AddHandler UTimer.Tick, AddressOf dispatcherTimer_Tick
        ' With a zero interval the dispatcher raises Tick as often as it can, so the flag is
        ' checked continuously.
        UTimer.Interval = New TimeSpan(0, 0, 0)
        UTimer.Start()

        UThread = New System.Threading.Thread(AddressOf LoadItemsInBackground)
        UThread.Start()

    End Sub

    'This timer event detects whether the loading thread has completed.
    Public Sub dispatcherTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)

        Try

            If CatalogLoaded = True Then

                UThread.Abort()
                UTimer.Stop()
                GVisibilty = "Up"
                Refreesh_Visibility = True
                ' Clearing the shared flag stops a later popup from closing on its first tick.
                CatalogLoaded = False
                Owner.IsEnabled = True
                Owner.Focus()
                Me.Close()

            End If
        Catch ex As Exception
            WriteErrorLog("An error has occured: " & ex.Message & ", " & ex.ToString)
        Finally

        End Try

    End Sub

End Class
