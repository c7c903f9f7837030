' Builds a new save game on a background thread while this window shows each stage on a progress
' bar. When the window is first rendered, it deletes any existing save file in the application
' folder and starts the worker. The worker's CreateDB reads the public Dbsize, DBDirectory and
' Gamedate2 fields, so callers set them before showing the window. CreateDB seeds shared game
' state through the static helper modules and reports a percentage with a status text, which the
' UI thread copies to the bar and label. Reaching 100 marks the new game and closes the window;
' any failure leaves the bar below 100, and the completion handler closes it instead.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports System.Windows

Partial Public Class frmLoadNewgame

    ''' <summary>
    ''' Selects the size preset in CreateDB. Only "Large", "Medium", "Small" and "Micro" match; any
    ''' other value skips both size Select blocks, so the importer is not called and the team counts
    ''' keep whatever values they already held.
    ''' </summary>
    Public Dbsize As String
    ''' <summary>
    ''' Folder passed to DataFileImporter.LoadDataFile as the source of the data file.
    ''' </summary>
    Public DBDirectory As String
    ''' <summary>
    ''' Start date of the new game; CreateDB derives the stored current date and both start dates
    ''' from it.
    ''' </summary>
    Public Gamedate2 As Date
    Private progress As Integer
    Private status As String

    ''' <summary>
    ''' One worker per window, disposed once the bar reaches 100.
    ''' </summary>
    Private bw As New BackgroundWorker()


    ''' <summary>
    ''' The worker starts after the window is first drawn, so the progress bar is visible from 0. If
    ''' the old save file cannot be deleted, the error is logged, the worker never starts and the window closes.
    ''' </summary>
    Private Sub frmLoadNewgame_ContentRendered(ByVal e As Object, ByVal as2 As EventArgs) Handles Me.ContentRendered
        ' This sets only the UI thread's culture; CreateDB sets its own because it runs on a pool
        ' thread.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Dim strDBFile As String = String.Empty

        Try

            strDBFile = AppDomain.CurrentDomain.BaseDirectory & "\RoadToSuccessUST.s2s"

            If File.Exists(strDBFile) = True Then
                File.Delete(strDBFile)
            End If

            bw.WorkerReportsProgress = True
            AddHandler bw.DoWork, AddressOf Me.CreateDB
            AddHandler bw.RunWorkerCompleted, AddressOf Me.bw_RunWorkerCompleted
            AddHandler bw.ProgressChanged, AddressOf Me.bw_ProgressChanged

            ' CreateDB runs off the UI thread. Each ReportProgress call from it is raised as
            ' ProgressChanged on the UI thread, which owns PProgress and lblProgress.
            bw.RunWorkerAsync()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error:" & ex.Message & vbNewLine & ex.ToString())
            MessageBox.Show(Me, ex.Message)
            Me.Close()

        Finally
            strDBFile = Nothing
        End Try

    End Sub

    Private Sub bw_RunWorkerCompleted(ByVal e As Object, ByVal as2 As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' On success, PProgress_ValueChanged closes the window when the bar reaches 100, so this
        ' handler only closes a run that stopped short.
        If PProgress.Value < 100 Then
            Me.Close()
        End If
    End Sub


    Private Sub bw_ProgressChanged(ByVal e As Object, ByVal as2 As System.ComponentModel.ProgressChangedEventArgs)
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Try

            ' This runs on the UI thread. It reads the status text passed with each report, so each
            ' step assigns status before reporting.
            PProgress.Value = as2.ProgressPercentage
            lblProgress.Content = as2.UserState

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error:" & ex.Message & vbNewLine & ex.ToString())
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' this is used to create a new save game / db file
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateDB(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Try

            ' The game's year, e.g. 2011 for 1 July 2011: the seeders draw birth years back from it.
            ScoreHelpers.LastResultCode = Gamedate2.Year

            RecordStore.LeagueYear = 1
            RecordStore.CurrentDate = Gamedate2
            RecordStore.Now2 = Gamedate2
            ' Both start dates fall six months after the game date, e.g. 1 July 2011 gives 1
            ' January 2012.
            RecordBuilder.StartDate = RecordStore.Now2.AddMonths(6)
            TurnProcessor.StartDate = Gamedate2
            TurnProcessor.SyncDate = RecordStore.Now2.AddMonths(6)
            ScoreHelpers.LoadLabelTables()

            status = "Creating Database"
            bw.ReportProgress(5, status)

            ' Each preset passes the same two numbers that the next Select stores as NumTeams and
            ' NumTeamsStaff.
            Select Case Dbsize
                Case "Large" : DataFileImporter.LoadDataFile(DBDirectory, 1999, 99, DataFileImporter.IntValueOne)
                Case "Medium" : DataFileImporter.LoadDataFile(DBDirectory, 1499, 69, DataFileImporter.IntValueOne)
                Case "Small" : DataFileImporter.LoadDataFile(DBDirectory, 1199, 49, DataFileImporter.IntValueOne)
                Case "Micro" : DataFileImporter.LoadDataFile(DBDirectory, 799, 39, DataFileImporter.IntValueOne)
            End Select

            status = "Initializing Variables"
            bw.ReportProgress(10, status)

            Select Case Dbsize
                Case "Large" : RecordStore.NumTeams = 1999 : RecordStore.NumTeamsStaff = 99 : RecordStore.SelectedDBSizeNumeric = 0
                Case "Medium" : RecordStore.NumTeams = 1499 : RecordStore.NumTeamsStaff = 69 : RecordStore.SelectedDBSizeNumeric = 1
                Case "Small" : RecordStore.NumTeams = 1199 : RecordStore.NumTeamsStaff = 49 : RecordStore.SelectedDBSizeNumeric = 2
                Case "Micro" : RecordStore.NumTeams = 799 : RecordStore.NumTeamsStaff = 39 : RecordStore.SelectedDBSizeNumeric = 3
            End Select

            RecordStore.MaxIndex = 40

            ' If the import holds at least NumTeams teachers, C and D both equal NumTeams. If it
            ' holds fewer, D stays at NumTeams and C is one past the imported count, e.g. 500
            ' imported against 1499 gives C = 501, or C = 0 when none were imported.
            If DataFileImporter.ImportedTeacherCount >= RecordStore.NumTeams Then
                ScoreHelpers.RecordCountC = RecordStore.NumTeams
                ScoreHelpers.RecordCountD = RecordStore.NumTeams
            ElseIf DataFileImporter.ImportedTeacherCount < RecordStore.NumTeams Then
                If DataFileImporter.ImportedTeacherCount = 0 Then
                    ScoreHelpers.RecordCountC = 0
                    ScoreHelpers.RecordCountD = RecordStore.NumTeams
                Else
                    ScoreHelpers.RecordCountC = DataFileImporter.ImportedTeacherCount + 1
                    ScoreHelpers.RecordCountD = RecordStore.NumTeams
                End If
            End If

            ' Students follow the same rule against NumTeamsStaff, e.g. 30 imported against 49
            ' gives E = 31 and F = 49.
            If DataFileImporter.ImportedStudentCount >= RecordStore.NumTeamsStaff Then
                ScoreHelpers.RecordCountE = RecordStore.NumTeamsStaff
                ScoreHelpers.RecordCountF = RecordStore.NumTeamsStaff
            ElseIf DataFileImporter.ImportedStudentCount < RecordStore.NumTeamsStaff Then
                If DataFileImporter.ImportedStudentCount = 0 Then
                    ScoreHelpers.RecordCountE = 0
                    ScoreHelpers.RecordCountF = RecordStore.NumTeamsStaff
                Else
                    ScoreHelpers.RecordCountE = DataFileImporter.ImportedStudentCount + 1
                    ScoreHelpers.RecordCountF = RecordStore.NumTeamsStaff
                End If
            End If


            status = "Creating Styles"
            bw.ReportProgress(20, status)

            BatchProcessor.HelperStoryTypes()

            status = "Setting up Leagues"
            bw.ReportProgress(30, status)

            TurnProcessor.ReservedCount = 4
            DataSeeder.LoadLines()

            status = "Setting up Players"
            bw.ReportProgress(35, status)

            progress = 45

            ' Slots 0 and 1 of all five arrays are cleared first; slot 0 is then overwritten with
            ' shares of NumTeams.
            ScoreHelpers.CategoryCountsA(0) = 0
            ScoreHelpers.CategoryCountsB(0) = 0
            ScoreHelpers.CategoryCountsC(0) = 0
            ScoreHelpers.CategoryCountsD(0) = 0
            ScoreHelpers.CategoryCountsE(0) = 0

            ScoreHelpers.CategoryCountsA(1) = 0
            ScoreHelpers.CategoryCountsB(1) = 0
            ScoreHelpers.CategoryCountsC(1) = 0
            ScoreHelpers.CategoryCountsD(1) = 0
            ScoreHelpers.CategoryCountsE(1) = 0

            ' "/" yields a Double, and CInt rounds to the nearest integer with ties to even. For
            ' 1999 teams the shares are 1379, 320, 220, 60 and 20; the increment below raises A to
            ' 1380, so the five total 2000.
            ScoreHelpers.CategoryCountsA(0) = CInt(RecordStore.NumTeams * 69 / 100)
            ScoreHelpers.CategoryCountsB(0) = CInt(RecordStore.NumTeams * 16 / 100)
            ScoreHelpers.CategoryCountsC(0) = CInt(RecordStore.NumTeams * 11 / 100)
            ScoreHelpers.CategoryCountsD(0) = CInt(RecordStore.NumTeams * 3 / 100)
            ScoreHelpers.CategoryCountsE(0) = CInt(RecordStore.NumTeams * 1 / 100)

            ScoreHelpers.CategoryCountsA(0) += 1

            ' Called only once slot 0 of every array holds its share.
            ScoreHelpers.InitializeCategoryCounts()

            status = "Creating Players"
            bw.ReportProgress(50, status)

            DataSeeder.Populate()
            DataSeeder.Initialize()

            status = "Creating Managers"
            bw.ReportProgress(60, status)

            DataSeeder.GenerateScenario()

            status = "Creating Staff"
            bw.ReportProgress(70, status)

            ' From here on, each status is assigned before its step runs but reported after it, so
            ' a step's label appears once that step has finished. Of the last two assignments,
            ' only "Database Created" is ever reported.
            status = "Creating Dynamic Assistants"
            DataSeeder.RunStartup()
            bw.ReportProgress(80, status)

            status = "Creating Scouts"
            DataSeeder.BuildPairings()
            bw.ReportProgress(90, status)

            status = "Finalizing Database"
            DataSeeder.ValidateRecords()

            status = "Database Created"
            bw.ReportProgress(100, status)

        Catch ex As Exception
            ' A failure is only logged. Progress then never reaches 100, so the completed handler
            ' closes the window.
            ScoreHelpers.WriteErrorLog("Error:" & ex.Message & vbNewLine & ex.ToString())
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' ValueChanged fires on every report. Only the value 100, sent as the last report of a
    ''' successful CreateDB, ends the load.
    ''' </summary>
    Private Sub PProgress_ValueChanged(ByVal e As Object, ByVal as3 As RoutedPropertyChangedEventArgs(Of Double)) Handles PProgress.ValueChanged
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", True)

        Try

            If PProgress.Value = 100 Then

                RecordStore.NewGameState = True

                bw.Dispose()
                Me.Close()
                RecordStore.DBfilename = "RoadToSuccessUST.s2s"  '; ::IMPORTANT TO BE SET HERE::
                RecordStore.DBloadedFullPath = True

            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error:" & ex.Message & vbNewLine & ex.ToString())
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Despite its name, this handles Loaded and disables the owner window while the load runs.
    ''' Owner must therefore be set before the window is shown, or this line throws
    ''' NullReferenceException.
    ''' </summary>
    Private Sub Window_GotFocus(ByVal e As Object, ByVal as4 As RoutedEventArgs) Handles Me.Loaded
        Me.Owner.IsEnabled = False
    End Sub

    ''' <summary>
    ''' Handles Unloaded, re-enabling and refocusing the owner on both the success and the failure
    ''' close paths.
    ''' </summary>
    Private Sub Window_LostFocus(ByVal e As Object, ByVal as5 As RoutedEventArgs) Handles Me.Unloaded
        Me.Owner.IsEnabled = True
        Me.Owner.Focus()
    End Sub

End Class
