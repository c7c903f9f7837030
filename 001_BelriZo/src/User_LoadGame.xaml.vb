' Lists the saved-game files in the project folder, shows details decoded from the selected file,
' deletes one or all of them, and starts loading the chosen one. Loading runs two
' BackgroundWorkers in parallel: bgrWorker calls Loadclass.LoadGame, while bgrCopyFiles polls
' Loadclass.LoadProgress and reports it to the UI thread, where OnProgressChanged moves the
' progress bar. The load click must set Loadclass.FileNameSavegamPath and reset LoadProgress to 0
' before either worker starts. When progress reaches 100, shared navigation state
' (LoadMainWindowAfterSyncFinishState, OnlyCopyfinishLoadGame) is set. The back button sets the
' same state. After every delete, the list is rebuilt by clearing it and calling PLoadFile again.
Imports System.ComponentModel
Imports System.Threading
Imports System.Globalization
Imports System.Windows.Controls
Imports System.Windows.Controls.DataVisualization.Charting
Imports RoutedEventArgs = System.Windows.RoutedEventArgs

''' <summary>
''' Interaction logic for User_LoadGame.xaml
''' </summary>
Public NotInheritable Class User_LoadGame
    Inherits UserControl

    ''' <summary>
    ''' Reset to False when a load starts, and set to True only by OnProgressChanged once a progress
    ''' value of 100 arrives.
    ''' </summary>
    Private IsCopyFileFinished As Boolean = False
    ''' <summary>
    ''' Runs Loadclass.LoadGame off the UI thread through StartBackgroundWorkerAnimationPent.
    ''' </summary>
    Private bgrWorker As New Global.System.ComponentModel.BackgroundWorker()
    ''' <summary>
    ''' Runs DoCopyPictures, which relays Loadclass.LoadProgress to the progress bar through
    ''' ReportProgress.
    ''' </summary>
    Private bgrCopyFiles As New Global.System.ComponentModel.BackgroundWorker()

    ''' <summary>
    ''' Fills lLoad with one FileInfo item per saved-game file in the project folder. It appends to
    ''' the list, so callers that refresh must clear lLoad first.
    ''' </summary>
    Private Sub PLoadFile()


        ' Culture is per thread, so each handler and each worker body sets en-US itself instead of
        ' relying on the UI thread's setting.
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Try
            ' Creating the folder first means GetFiles finds an empty folder on a first run
            ' instead of throwing DirectoryNotFoundException.
            If Not System.IO.Directory.Exists(System.AppDomain.CurrentDomain.BaseDirectory & ProjectDirectory) Then
                ' Try to create the directory.
                System.IO.Directory.CreateDirectory(System.AppDomain.CurrentDomain.BaseDirectory & ProjectDirectory)
            End If

            Dim FileContent As String = String.Empty
            Dim DirInfo As New System.IO.DirectoryInfo(System.AppDomain.CurrentDomain.BaseDirectory & ProjectDirectory)
            Dim fileList As System.IO.FileInfo() = DirInfo.GetFiles("*" & extensionFileGame)
            Dim fileSave As System.IO.FileInfo

            For Each fileSave In fileList
                ' The items are FileInfo objects. Other handlers rebuild the full path by
                ' appending the item's ToString to the base directory and ProjectDirectory, so
                ' they rely on it giving the bare file name.
                lLoad.Items.Add(fileSave)
            Next

        Catch ex As Exception

            ' Errors are logged and swallowed, so the list may be left partly filled.
            Log.WLog(String.Concat("Exception in Script uc_load_game: ", ex.Message, "   ", ex.ToString))

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Reads the header of the selected file and shows a few of its fields in the labels. Any read
    ''' or parse error is logged and the labels keep their previous text.
    ''' </summary>
    Private Sub OnListSavegame_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lLoad.SelectionChanged
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Dim saveFileName As String = String.Empty
        Dim myList As New List(Of String)
        Dim name As String = String.Empty
        Dim version As String = String.Empty
        Dim time As String = String.Empty
        Dim txt As String = String.Empty
        Dim pic As String = String.Empty
        Dim labelName As String = String.Empty
        Dim manaTypeRealLife As String = String.Empty
        Dim icon As String = String.Empty
        Dim wpfstyle As Boolean
        Dim Mana1 As String = String.Empty
        Dim Mana2 As String = String.Empty
        Dim gameDate As String = String.Empty
        Dim Mana4 As String = String.Empty
        Dim Mana5 As String = String.Empty
        Dim Mana6 As String = String.Empty
        Dim Mana7 As String = String.Empty
        Dim Mana8 As String = String.Empty

        Try
            ' When a delete handler clears the items while an item was selected, this fires with
            ' SelectedItem set to Nothing, so the ToString call throws and the Catch logs it.
            If lLoad.Items.Count > 0 Then

                saveFileName = lLoad.SelectedItem.ToString
                Using sr As New System.IO.StreamReader(System.AppDomain.CurrentDomain.BaseDirectory & ProjectDirectory & saveFileName)

                    ' The first line of the file is read and discarded; the details come only from
                    ' the second line.
                    Dim line As String = sr.ReadLine()
                    line = sr.ReadLine()
                    Dim decodedLine As String = Security.DecodeFrom64(line)

                    ' Values sit at even indexes only, so the record needs at least 33 parts. For
                    ' example, "a#x#b" gives parts a, x, b, and indexes 0 and 2 pick a and b. A
                    ' shorter record throws IndexOutOfRangeException, which is caught below.
                    Dim lineParts() As String = decodedLine.Split(New Char() {"#"c})

                    name = lineParts(0)
                    version = lineParts(2)
                    time = lineParts(4)
                    txt = lineParts(6)
                    pic = lineParts(8)
                    labelName = lineParts(10)
                    manaTypeRealLife = lineParts(12)
                    icon = lineParts(14)
                    ' CBool accepts "True", "False" or a numeric string; any other text throws
                    ' InvalidCastException, which ends the method before the labels are set.
                    wpfstyle = CBool(lineParts(16))
                    Mana1 = lineParts(18)
                    Mana2 = lineParts(20)
                    gameDate = lineParts(22)
                    Mana4 = lineParts(24)
                    Mana5 = lineParts(26)
                    Mana6 = lineParts(28)
                    Mana7 = lineParts(30)
                    Mana8 = lineParts(32)

                    ' Only five values reach the screen: the file name, the field at index 22, the
                    ' fields at indexes 4 and 6 joined by three spaces, index 10, and index 0
                    ' shown as the version.
                    lblGametitle.Content = saveFileName
                    lblGamedate.Content = gameDate
                    lblGameCharacter.Content = String.Concat(time, "   ", txt)
                    lblGamelabelname.Content = labelName
                    lblGameVersion.Content = name

                    line = sr.ReadLine()

                End Using

            End If

        Catch ex As Exception

            Log.WLog(String.Concat("Exception in Script uc_load_game: ", ex.Message, "   ", ex.ToString))

        Finally

            saveFileName = Nothing

            version = Nothing
            time = Nothing
            txt = Nothing
            pic = Nothing
            labelName = Nothing
            manaTypeRealLife = Nothing
            icon = Nothing
            wpfstyle = Nothing
            Mana1 = Nothing
            Mana2 = Nothing
            gameDate = Nothing
            Mana4 = Nothing
            Mana5 = Nothing
            Mana6 = Nothing
            Mana7 = Nothing
            Mana8 = Nothing
            myList.Clear()

        End Try

    End Sub

    ''' <summary>
    ''' DoWork body for bgrWorker. LoadGame runs on a thread-pool thread, which does not inherit the
    ''' UI culture, so en-US is set here.
    ''' </summary>
    Private Sub StartBackgroundWorkerAnimationPent(sender As Object, e As DoWorkEventArgs)
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Loadclass.LoadGame()

    End Sub

    Private Sub bgrWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
    End Sub

    Private Sub bgrWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs)
    End Sub

    ''' <summary>
    ''' DoWork body for bgrCopyFiles. It only watches progress and never does the loading itself, so
    ''' it depends on LoadGame running at the same time in bgrWorker.
    ''' </summary>
    Private Sub DoCopyPictures(sender As Object, e As DoWorkEventArgs)
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        ' Polls every 100 ms until Loadclass.LoadProgress is exactly 100. LoadGame must end by
        ' setting that value, or this loop never exits.
        While Loadclass.LoadProgress <> 100
            System.Threading.Thread.Sleep(100)
            ' ReportProgress raises ProgressChanged on the UI thread, so OnProgressChanged can
            ' touch the progress bar. For example, LoadProgress 40 sets the bar to 40.
            bgrCopyFiles.ReportProgress(Loadclass.LoadProgress)
        End While

        ' After the loop this test is always true. If LoadProgress reached 100 during the last
        ' sleep, 100 is reported twice, once inside the loop and once here.
        If Loadclass.LoadProgress = 100 Then
            bgrCopyFiles.ReportProgress(Loadclass.LoadProgress)
            MsgBox(MsgLoadSavegame, MsgBoxStyle.OkOnly)
            ' These shared values are the only signal from this worker that loading ended. The
            ' shown code does not itself navigate.
            LoadMainWindowAfterSyncFinishState = PageGamePentagramm
            OnlyCopyfinishLoadGame = True
        End If

    End Sub

    Public Sub OnRunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)



    End Sub

    ''' <summary>
    ''' Runs on the UI thread because bgrCopyFiles was started from a UI click handler. It is the
    ''' only place the progress bar changes.
    ''' </summary>
    Public Sub OnProgressChanged(sender As Object, e As ProgressChangedEventArgs)
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        PLoadGamePro.Value = e.ProgressPercentage
        ' Because 100 can arrive twice, this branch, including both Dispose calls, can run twice
        ' in one load.
        If e.ProgressPercentage = 100 Then
            bgrWorker.Dispose()
            bgrCopyFiles.Dispose()
            IsCopyFileFinished = True
        End If

    End Sub

    ''' <summary>
    ''' The list is filled each time the control raises Loaded.
    ''' </summary>
    Private Sub uc_load_game_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        PLoadFile()
    End Sub

    ''' <summary>
    ''' Deletes the selected file from disk, then rebuilds the list and blanks the detail labels.
    ''' </summary>
    Private Sub OnBDelete1_Click(sender As Object, e As RoutedEventArgs) Handles bDelete1.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Dim currentlySelected As String = String.Empty

        Dim FileName As String

        Try
            ' SelectedIndex -1 means nothing is selected; currentlySelected stays empty and
            ' nothing is deleted.
            If lLoad.SelectedIndex <> -1 Then
                currentlySelected = lLoad.SelectedItem.ToString()
            End If

            If currentlySelected <> String.Empty And lLoad.Items.Count > 0 Then

                FileName = String.Concat(System.AppDomain.CurrentDomain.BaseDirectory, ProjectDirectory & currentlySelected)

                If System.IO.File.Exists(FileName) Then
                    System.IO.File.Delete(FileName)
                    ' The list is rebuilt from disk rather than removing one item, so it matches
                    ' the folder's actual contents.
                    lLoad.Items.Clear()
                    PLoadFile()

                    ' The labels still show the deleted file's details, so they are blanked by
                    ' hand.
                    lblGametitle.Content = String.Empty
                    lblGamedate.Content = String.Empty
                    lblGameCharacter.Content = String.Empty
                    lblGamelabelname.Content = String.Empty
                    lblGameVersion.Content = String.Empty

                End If

            End If

        Catch ex As Exception

            Log.WLog(String.Concat("Exception in Script uc_load_game: ", ex.Message, "   ", ex.ToString))

        Finally

            currentlySelected = Nothing
            FileName = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' After a Yes answer, deletes every file named in lLoad, then refreshes the list and reports
    ''' completion.
    ''' </summary>
    Private Sub OnBDeleteall_Click(sender As Object, e As RoutedEventArgs) Handles bDeleteall.Click
        Dim LoopCounter As Integer = 0
        Dim FileName As String
        Dim OneDeleted As Boolean = False
        Dim MsgBody As String = String.Empty
        Dim Msgbutton As MsgBoxStyle
        Dim Msgtitle As String = String.Empty
        Dim msgres As MsgBoxResult
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Try
            MsgBody = MsgdeleteAll

            ' DefaultButton2 makes No the default, so pressing Enter does not delete everything.
            Msgbutton = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
            Msgtitle = MsgdeleteAllTitel


            msgres = MsgBox(MsgBody, Msgbutton, Msgtitle)
            If (msgres = vbYes) Then

                If lLoad.Items.Count > 0 Then


                    Dim compareSavegameVersion As String

                    ' The loop reads the items but does not change them; the list is cleared only
                    ' after the loop, so indexes stay valid.
                    For LoopCounter = 0 To (lLoad.Items.Count - 1)

                        compareSavegameVersion = lLoad.Items.Item(LoopCounter).ToString

                        If compareSavegameVersion <> String.Empty Then

                            FileName = String.Concat(System.AppDomain.CurrentDomain.BaseDirectory, ProjectDirectory & compareSavegameVersion)

                            If System.IO.File.Exists(FileName) Then

                                System.IO.File.Delete(FileName)
                                OneDeleted = True

                            End If

                        End If

                    Next

                    ' If none of the listed files still existed, nothing was deleted, and the list
                    ' and labels are left as they were.
                    If OneDeleted Then

                        lLoad.Items.Clear()
                        PLoadFile()

                        lblGametitle.Content = String.Empty
                        lblGamedate.Content = String.Empty
                        lblGameCharacter.Content = String.Empty
                        lblGamelabelname.Content = String.Empty
                        lblGameVersion.Content = String.Empty

                        MsgBox(MsgdeleteAllFinish, MsgBoxStyle.OkOnly)

                    End If

                End If

            End If

        Catch ex As Exception

            Log.WLog(String.Concat("Exception in Script uc_load_game: ", ex.Message, "   ", ex.ToString))

        Finally

            LoopCounter = Nothing
            FileName = Nothing
            OneDeleted = Nothing
            MsgBody = Nothing
            Msgbutton = Nothing
            Msgtitle = Nothing
            msgres = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, records the chosen file for Loadclass and starts both workers.
    ''' </summary>
    Private Sub OnBLoad_Click(sender As Object, e As RoutedEventArgs) Handles bLoad.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)


        Dim currentlySelected As String = String.Empty
        Dim MsgBody As String = String.Empty
        Dim Msgbutton As MsgBoxStyle
        Dim Msgtitle As String = String.Empty
        Dim msgres As MsgBoxResult

        Try

            If lLoad.SelectedIndex = -1 Then
                currentlySelected = String.Empty
            Else
                currentlySelected = lLoad.SelectedItem.ToString()
            End If

            If currentlySelected <> String.Empty And lLoad.Items.Count > 0 Then

                MsgBody = qloadMsg

                Msgbutton = MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
                Msgtitle = qloadMsgTitel

                msgres = MsgBox(MsgBody, Msgbutton, Msgtitle)

                If (msgres = vbYes) Then

                    ' These assignments must come before RunWorkerAsync. If LoadProgress kept 100
                    ' from an earlier load, DoCopyPictures would skip its loop and finish at once.
                    Loadclass.FileNameSavegamPath = String.Concat(System.AppDomain.CurrentDomain.BaseDirectory, ProjectDirectory & currentlySelected)
                    Loadclass.LoadProgress = 0
                    IsCopyFileFinished = False
                    MainLoadFilename = lLoad.SelectedItem.ToString


                    bgrWorker.WorkerReportsProgress = True
                    ' Removing before adding keeps exactly one subscription per event across
                    ' repeated clicks. RemoveHandler on a handler that is not attached does
                    ' nothing.
                    RemoveHandler bgrWorker.DoWork, AddressOf StartBackgroundWorkerAnimationPent
                    RemoveHandler bgrWorker.RunWorkerCompleted, AddressOf bgrWorker_RunWorkerCompleted
                    RemoveHandler bgrWorker.ProgressChanged, AddressOf bgrWorker_ProgressChanged
                    AddHandler bgrWorker.DoWork, AddressOf StartBackgroundWorkerAnimationPent
                    AddHandler bgrWorker.RunWorkerCompleted, AddressOf bgrWorker_RunWorkerCompleted
                    AddHandler bgrWorker.ProgressChanged, AddressOf bgrWorker_ProgressChanged
                    ' RunWorkerAsync throws InvalidOperationException if the worker is still busy
                    ' from an earlier click; the Catch logs it, and bgrCopyFiles is then not
                    ' started.
                    bgrWorker.RunWorkerAsync()


                    bgrCopyFiles.WorkerReportsProgress = True
                    RemoveHandler bgrCopyFiles.DoWork, AddressOf DoCopyPictures
                    RemoveHandler bgrCopyFiles.RunWorkerCompleted, AddressOf OnRunWorkerCompleted
                    RemoveHandler bgrCopyFiles.ProgressChanged, AddressOf OnProgressChanged
                    AddHandler bgrCopyFiles.DoWork, AddressOf DoCopyPictures
                    AddHandler bgrCopyFiles.RunWorkerCompleted, AddressOf OnRunWorkerCompleted
                    AddHandler bgrCopyFiles.ProgressChanged, AddressOf OnProgressChanged
                    ' Started second, but it only polls LoadProgress, so its start order relative
                    ' to LoadGame does not change what it reports.
                    bgrCopyFiles.RunWorkerAsync()

                End If

            End If

        Catch ex As Exception

            Log.WLog(String.Concat("Exception in Script uc_load_game: ", ex.Message, "   ", ex.ToString))

        Finally

            currentlySelected = Nothing
            MsgBody = Nothing
            Msgbutton = Nothing
            Msgtitle = Nothing
            msgres = Nothing

        End Try

    End Sub

    Private Sub OnBWebsite_Click(sender As Object, e As RoutedEventArgs) Handles bWebsite.Click
        ' Hands the shared MiletixURL value to the shell to open with its default handler.
        Process.Start(MiletixURL)
    End Sub


    ''' <summary>
    ''' Copies the current screen value into the shared navigation state. If screen matches none of
    ''' the four pages, nothing is set.
    ''' </summary>
    Private Sub OnBBack_Click(sender As Object, e As RoutedEventArgs) Handles bBack.Click
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Try

            Select Case screen
                Case PageMainMenue
                    LoadMainWindowAfterSyncFinishState = PageMainMenue
                    OnlyCopyfinishLoadGame = True
                Case PageGameCircle
                    LoadMainWindowAfterSyncFinishState = PageGameCircle
                    OnlyCopyfinishLoadGame = True
                Case PageGamePentagramm
                    LoadMainWindowAfterSyncFinishState = PageGamePentagramm
                    OnlyCopyfinishLoadGame = True
                Case PageGameHexagramm
                    LoadMainWindowAfterSyncFinishState = PageGameHexagramm
                    OnlyCopyfinishLoadGame = True
            End Select

        Catch ex As Exception

            Log.WLog("Exception in Script uc_load_game: " & ex.Message & "   " & ex.ToString)

        Finally

        End Try

    End Sub

End Class
