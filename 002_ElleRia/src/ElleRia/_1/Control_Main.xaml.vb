' Code-behind for a WPF control that lists data files from a folder under the application base
' directory and lets the user load, delete or copy the selected one. The parameterless
' Control_Main_Loaded rebuilds the list box. It runs on the Loaded event and again after each
' delete or copy, so the list follows the disk. Loading goes through CryptoHelper, which holds the
' loaded data and configuration, while the chosen path is kept in AppState.TextValue1. Every
' handler first sets the thread culture and UI culture from the same table entry, and most send
' exceptions to CryptoHelper.LogError rather than letting them escape.
Imports System.IO
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Namespace ElleRia._1
Public NotInheritable Class Control_Main
    ''' <summary>
    ''' Rebuilds lDatabases from the files matching a table-entry pattern. A failure inside the loop
    ''' is logged and leaves the list as far as it got.
    ''' </summary>
    Private Sub Control_Main_Loaded()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)

        Dim fiArr As FileInfo(), di As DirectoryInfo, aF As FileInfo
        Dim count As Integer = 0
        ' Holds at most 101 names (indices 0 to 100). Each file goes into the first empty slot, so
        ' a folder with more than 101 matches lists only the first 101 and skips the rest without
        ' error.
        Dim stringlist(100) As String

        di = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(1090246482))
        fiArr = di.GetFiles(StringTable.GetString(1090246324))

        Try
            lDatabases.Items.Clear()

            For Each aF In fiArr
                count = 0
                Do
                    ' Unset array elements are Nothing, which VB string comparison treats as equal
                    ' to String.Empty, so fresh slots count as empty. Because count is reset for
                    ' each file, the third file scans slots 0 and 1 before landing in slot 2.
                    If stringlist(count) = String.Empty Then
                        stringlist(count) = aF.ToString
                        lDatabases.Items.Add(stringlist(count))
                        Exit Do
                    End If
                    count = count + 1
                Loop While count <= 100

            Next
        Catch ex As Exception
            CryptoHelper.LogError(StringTable.GetString(1090255281) & ex.Message & StringTable.GetString(1090255256) & ex.ToString)
        Finally
            stringlist = Nothing
            count = 0
            di = Nothing
            fiArr = Nothing
            aF = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Handles the control's Loaded event by running the list rebuild. The inner method catches
    ''' only errors from its own Try, so this catch picks up what escapes it, such as a failure
    ''' reading the folder, which runs before the inner Try.
    ''' </summary>
    Private Sub Control_Main_Loaded(e As Object, s As RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Try

            Control_Main_Loaded()

        Catch ex As Exception
            CryptoHelper.LogError(StringTable.GetString(1090255281) & ex.Message & StringTable.GetString(1090255256) & ex.ToString)
        Finally

        End Try
    End Sub
    Private Sub bEdit_Click(sender As Object, e As RoutedEventArgs) Handles bEdit.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)

        Dim dbFolder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(1090246280))
        Dim dbFolderPath As String = dbFolder.FullName
        ' Kept so the previously loaded file can be restored if loading the new one fails.
        Dim previousFile As String = AppState.TextValue1

        Try
            If lDatabases.SelectedIndex <> -1 Then
                ' The previous data is cleared before the new file loads. The path is stored
                ' before loading; if the load fails, the previous file is restored below.
                CryptoHelper.ClearData()
                ' The path is built by plain concatenation, so the folder text must end with a
                ' separator for the name to land inside that folder.
                AppState.TextValue1 = dbFolderPath & CStr(lDatabases.SelectedItem)
                CryptoHelper.LoadFile(AppState.TextValue1)

                ' The configuration text and flag are set only after LoadFile returns, so a failed
                ' load never marks the helper as configured.
                CryptoHelper.ConfigText = StringTable.GetString(1090250095)
                CryptoHelper.IsConfigured = True
            Else
                MsgBox(StringTable.GetString(1090246379))
            End If
        Catch ex As Exception
            CryptoHelper.LogError(StringTable.GetString(1090255281) & ex.Message & StringTable.GetString(1090255256) & ex.ToString)
            CryptoHelper.ClearData()
            AppState.TextValue1 = previousFile
            ' With no previous path, as on a first load, the data stays cleared. If reloading the
            ' old file also fails, the data is cleared again so no partial data remains.
            If Not String.IsNullOrEmpty(previousFile) Then
                Try
                    CryptoHelper.LoadFile(previousFile)
                Catch reloadEx As Exception
                    CryptoHelper.ClearData()
                    CryptoHelper.LogError(StringTable.GetString(1090255281) & reloadEx.Message & StringTable.GetString(1090255256) & reloadEx.ToString)
                End Try
            End If
            ' Unlike the other handlers, this one also shows the error to the user.
            MsgBox(ex.Message)
        Finally
            dbFolder = Nothing
            dbFolderPath = Nothing
            previousFile = Nothing
        End Try

    End Sub
    Private Sub lDatabases_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lDatabases.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Try
            ' When the list is cleared during a rebuild, SelectedItem becomes Nothing and the
            ' label is blanked.
            lblDbName.Content = CType(lDatabases.SelectedItem, String)
        Catch ex As Exception
            CryptoHelper.LogError(StringTable.GetString(1090255281) & ex.Message & StringTable.GetString(1090255256) & ex.ToString)
        Finally

        End Try
    End Sub
    Private Sub bDelete_Click(sender As Object, e As RoutedEventArgs) Handles bDelete.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Dim MessageBoxMessage As String
        Dim MessageBoxStyle As MsgBoxStyle
        Dim MessageBoxTitle As String
        Dim myResult As MsgBoxResult
        Try
            MessageBoxMessage = StringTable.GetString(1090246350)
            ' The default button is No, so pressing Enter does not delete.
            MessageBoxStyle = vbQuestion + vbYesNo + vbDefaultButton2
            MessageBoxTitle = StringTable.GetString(1090246203)

            myResult = MsgBox(MessageBoxMessage, MessageBoxStyle, MessageBoxTitle)

            If myResult = MsgBoxResult.Yes Then
                ' The selection is checked only after the user confirms, so an empty selection
                ' still prompts first.
                If lDatabases.SelectedIndex <> -1 Then
                    Dim dbFolder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(1090246280))
                    Dim dbFolderPath As String = dbFolder.FullName
                    ' A file that is already gone is skipped silently; the label is still cleared
                    ' and the list is still rebuilt to match the disk.
                    If File.Exists(dbFolderPath & CStr(lDatabases.SelectedItem)) Then
                        File.Delete(dbFolderPath & CStr(lDatabases.SelectedItem))
                    End If

                    lblDbName.Content = String.Empty

                    Control_Main_Loaded()
                Else
                    MsgBox(StringTable.GetString(1090246146))
                End If
            End If

        Catch ex As Exception
            CryptoHelper.LogError(StringTable.GetString(1090255281) & ex.Message & StringTable.GetString(1090255256) & ex.ToString)
        Finally
            MessageBoxMessage = Nothing
            MessageBoxTitle = Nothing
            MessageBoxStyle = Nothing
            myResult = Nothing
        End Try
    End Sub

    Private Sub bErrocheck_Click(sender As Object, e As RoutedEventArgs) Handles bErrocheck.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)

        ' Only shows a fixed message; nothing is checked.
        MsgBox(StringTable.GetString(1090246246))
    End Sub
    Private Sub bMakeDuplicate_Click(sender As Object, e As RoutedEventArgs) Handles bMakeDuplicate.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)

        Dim dbFolder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(1090246280))
        Dim dbFolderPath As String = dbFolder.FullName

        Dim sourcePath, t As String
        Dim copyName As String = String.Empty
        Dim vbresult As MsgBoxResult
        Dim vbstyle As MsgBoxStyle
        vbstyle = vbOKOnly
        vbresult = 0
        Try
            If lDatabases.SelectedIndex <> -1 Then
                sourcePath = dbFolderPath & CStr(lDatabases.SelectedItem)

                ' Derives the copy name through late binding: a String member named by a table
                ' entry is called on the selected name with two table-entry arguments.
                copyName = CStr(CallByName(lDatabases.SelectedItem, StringTable.GetString(1090246238), CallType.Get, StringTable.GetString(1090246224), StringTable.GetString(1090245031)))
                t = dbFolderPath & copyName

                ' An existing target is overwritten only after a Yes, and the default is No.
                ' Declining leaves both files as they were, but the list is still rebuilt.
                If File.Exists(t) Then
                    vbstyle = vbQuestion + vbYesNo + vbDefaultButton2
                    vbresult = MsgBox(StringTable.GetString(1090245046) & t & StringTable.GetString(1090244998), vbstyle, StringTable.GetString(1090245066))
                    If (vbresult = MsgBoxResult.Yes) Then
                        File.Copy(sourcePath, t, True)
                    End If
                Else
                    ' Without the overwrite flag this copy throws if the target appeared since the
                    ' check. Like other errors here, that is only logged, with no message to the
                    ' user.
                    File.Copy(sourcePath, t)
                End If
                Control_Main_Loaded()
            Else
                MsgBox(StringTable.GetString(1090245085))
            End If
        Catch ex As Exception
            CryptoHelper.LogError(StringTable.GetString(1090255281) & ex.Message & StringTable.GetString(1090255256) & ex.ToString)
        Finally
            dbFolder = Nothing
            dbFolderPath = Nothing
            sourcePath = Nothing
            t = Nothing
            copyName = Nothing
            vbstyle = vbOKOnly
            vbresult = 0
        End Try
    End Sub
End Class
End Namespace
