' Returns text from ten slot labels to the list lb1, switches this control between two layouts of
' panels and buttons, and passes a screen-change request to GameState. Each slot handler copies
' one label's content into lb1 and then writes the empty-slot string, resource 1203329813, back
' into that label, so the value leaves the slot as it enters the list. The two layout handlers
' first set the thread's culture from resource 1203339487 and then set Visibility on the same
' group of elements. Exceptions in the slot and layout handlers are logged through ErrorLogger
' rather than rethrown.
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Media.Effects
Imports System.IO.Packaging
Imports System.Windows.Threading
Imports System.Text
Imports System.Globalization

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Moves slot 1's value into lb1. For example, if GetInfoLabel15 shows "Track A", one click
    ''' adds "Track A" to lb1 and resets the label to the empty-slot string. A second click then
    ''' hits the early exit, so the same value is not added twice.
    ''' </summary>
    Private Sub MoveSlot1ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot1ToListButton.Click

        Try
            ' A slot counts as empty if it holds the empty-slot string or "". VB's Or evaluates
            ' both sides. If Content cannot be converted by CStr, the exception goes to the Catch
            ' below and nothing is moved.
            If CStr(GetInfoLabel15.Content) = StringResources.GetString(1203329813) Or CStr(GetInfoLabel15.Content) = "" Then
                Exit Sub
            End If

            ' The item is added before the label is reset. If Add throws, the value is still in
            ' the slot and not lost.
            lb1.Items.Add(GetInfoLabel15.Content)
            GetInfoLabel15.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ' The log entry is resource 1203341522, then the message, then resource 1203339491,
            ' then the full exception text. Every handler in this file that logs uses the same
            ' layout.
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same move and checks as slot 1, applied to GetInfoLabel17.
    ''' </summary>
    Private Sub MoveSlot2ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot2ToListButton.Click

        Try
            If CStr(GetInfoLabel17.Content) = StringResources.GetString(1203329813) Or CStr(GetInfoLabel17.Content) = "" Then
                Exit Sub
            End If

            lb1.Items.Add(GetInfoLabel17.Content)
            GetInfoLabel17.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same move and checks as slot 1, applied to GetInfoLabel19.
    ''' </summary>
    Private Sub MoveSlot3ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot3ToListButton.Click

        Try

            If CStr(GetInfoLabel19.Content) = StringResources.GetString(1203329813) Or CStr(GetInfoLabel19.Content) = "" Then
                Exit Sub
            End If

            lb1.Items.Add(GetInfoLabel19.Content)
            GetInfoLabel19.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same move and checks as slot 1, applied to GetInfoLabel21.
    ''' </summary>
    Private Sub MoveSlot4ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot4ToListButton.Click

        Try
            If CStr(GetInfoLabel21.Content) = StringResources.GetString(1203329813) Or CStr(GetInfoLabel21.Content) = "" Then
                Exit Sub
            End If

            lb1.Items.Add(GetInfoLabel21.Content)
            GetInfoLabel21.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same move and checks as slot 1, applied to GetInfoLabel23.
    ''' </summary>
    Private Sub MoveSlot5ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot5ToListButton.Click

        Try

            If CStr(GetInfoLabel23.Content) = StringResources.GetString(1203329813) Or CStr(GetInfoLabel23.Content) = "" Then
                Exit Sub
            End If

            lb1.Items.Add(GetInfoLabel23.Content)
            GetInfoLabel23.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same move and checks as slot 1, applied to GetInfoLabel25.
    ''' </summary>
    Private Sub MoveSlot6ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot6ToListButton.Click

        Try

            If CStr(GetInfoLabel25.Content) = StringResources.GetString(1203329813) Or CStr(GetInfoLabel25.Content) = "" Then
                Exit Sub
            End If

            lb1.Items.Add(GetInfoLabel25.Content)
            GetInfoLabel25.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same move and checks as slot 1, applied to GetInfoLabel27.
    ''' </summary>
    Private Sub MoveSlot7ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot7ToListButton.Click

        Try

            If CStr(GetInfoLabel27.Content) = StringResources.GetString(1203329813) Or CStr(GetInfoLabel27.Content) = "" Then
                Exit Sub
            End If

            lb1.Items.Add(GetInfoLabel27.Content)
            GetInfoLabel27.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same move and checks as slot 1, applied to GetInfoLabel29.
    ''' </summary>
    Private Sub MoveSlot8ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot8ToListButton.Click

        Try
            If CStr(GetInfoLabel29.Content) = StringResources.GetString(1203329813) Or CStr(GetInfoLabel29.Content) = "" Then
                Exit Sub
            End If

            lb1.Items.Add(GetInfoLabel29.Content)
            GetInfoLabel29.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Slot 9 reads and resets rz9 rather than a GetInfoLabel control. Any renaming of the slot
    ''' labels has to keep this one in step.
    ''' </summary>
    Private Sub MoveSlot9ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot9ToListButton.Click

        Try
            If CStr(rz9.Content) = StringResources.GetString(1203329813) Or CStr(rz9.Content) = "" Then
                Exit Sub
            End If

            lb1.Items.Add(rz9.Content)
            rz9.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Slot 10 uses GetInfoLabel31. The slot labels run in odd numbers from 15 to 31, with slot 9
    ''' handled by rz9.
    ''' </summary>
    Private Sub MoveSlot10ToList(e As Object, args As System.Windows.RoutedEventArgs) Handles MoveSlot10ToListButton.Click

        Try
            If CStr(GetInfoLabel31.Content) = StringResources.GetString(1203329813) Or CStr(GetInfoLabel31.Content) = "" Then
                Exit Sub
            End If

            lb1.Items.Add(GetInfoLabel31.Content)
            GetInfoLabel31.Content = StringResources.GetString(1203329813)

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Switches to the layout where only GetAlbumButton1 is shown, but only while lb1 holds no
    ''' items. With a non-empty list the click changes nothing except the thread culture.
    ''' </summary>
    Private Sub OnLoadedShowEmptyState(e As Object, args As System.Windows.RoutedEventArgs) Handles LoadedShowEmptyStateButton.Click

        ' The culture is set outside the Try. An exception from building the CultureInfo therefore
        ' propagates instead of being logged.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If lb1.Items.Count = 0 Then

                ' RestoreSelectedTracks runs before any visibility change. If it throws, the Catch
                ' logs the error and the layout stays as it was.
                RestoreSelectedTracks()

                Canvas1.Visibility = Visibility.Collapsed
                Canvas22.Visibility = Visibility.Collapsed
                ' GetAlbumButton1 is the only element this branch makes visible. Everything else
                ' in the group is collapsed, including lb1 itself.
                GetAlbumButton1.Visibility = Visibility.Visible
                GetAlbumButton2.Visibility = Visibility.Collapsed
                lb1.Visibility = Visibility.Collapsed
                Canvas12.Visibility = Visibility.Collapsed
                Canvas2.Visibility = Visibility.Collapsed
                GetCanvasPanel01.Visibility = Visibility.Collapsed
                ReleaseLabel06.Visibility = Visibility.Collapsed

                GetCanvasPanel02.Visibility = Visibility.Collapsed

            End If
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the empty-state handler, this switch has no condition on lb1. It runs on every click.
    ''' </summary>
    Private Sub ShowContentState(e As Object, args As System.Windows.RoutedEventArgs) Handles ShowContentStateButton.Click

        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            ' Canvas1 is the only element made visible here. Both album buttons and the remaining
            ' panels are collapsed, the reverse of which album button shows in the empty state.
            Canvas1.Visibility = Visibility.Visible
            Canvas22.Visibility = Visibility.Collapsed
            GetAlbumButton1.Visibility = Visibility.Collapsed
            GetAlbumButton2.Visibility = Visibility.Collapsed
            lb1.Visibility = Visibility.Collapsed
            Canvas12.Visibility = Visibility.Collapsed
            Canvas2.Visibility = Visibility.Collapsed
            GetCanvasPanel01.Visibility = Visibility.Collapsed
            ReleaseLabel06.Visibility = Visibility.Collapsed

            GetCanvasPanel02.Visibility = Visibility.Collapsed
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally

        End Try

    End Sub


    Private Sub ResetAppState(e As Object, args As System.Windows.RoutedEventArgs) Handles ResetAppStateButton.Click

        ' The new screen name is stored first, and then ScreenChanged is raised for whatever reads
        ' GameState. There is no Try here, so an exception from either assignment or from
        ' GetString propagates to the caller.
        GameState.CurrentScreen = StringResources.GetString(1203310405)
        GameState.ScreenChanged = True

    End Sub

End Class
