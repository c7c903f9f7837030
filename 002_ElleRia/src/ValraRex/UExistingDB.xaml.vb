' User control that lets the user pick an existing database file and then checks its integrity.
' bLocate_Click stores the chosen path in shared state (DBPath, ProjectName, NewProject).
' bEditDB_Click starts ChecksumCheck on its own thread and a DispatcherTimer that runs
' dotsAnimation. On each tick, dotsAnimation cycles the wait label and copies
' CHECKDBINTEGRITY_PERCENTAGE into the progress bar. At 100 it reports success and hands control
' on by setting Result and LAUNCHEVENT.
Imports System.Windows.Controls
Imports System.Windows
Imports Xceed.Wpf.Toolkit
Imports Microsoft.Win32
Imports System.Threading
Imports System.ComponentModel

Namespace ValraRex
Partial Public Class UExistingDB
    Inherits UserControl

    Private backgroundWorker1 As New BackgroundWorker
    Private mytimer As New System.Windows.Threading.DispatcherTimer
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    Private Sub bLocate_Click(sender As Object, e As RoutedEventArgs) Handles bLocate.Click

        ' Both cultures come from the resource setting, so the dialog texts below are looked up in
        ' that culture.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(My.Resources.curculture, True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(My.Resources.curculture, True)
        Dim ofd1 As New OpenFileDialog()
        ofd1.Title = My.Resources.pDialog
        ofd1.Filter = My.Resources.filterpdialog
        ofd1.InitialDirectory = AppDomain.CurrentDomain.BaseDirectory

        ofd1.ShowDialog()

        ' The ShowDialog result is ignored. Cancelling leaves FileName empty, so the stored paths
        ' stay unchanged.
        If Not ofd1.FileName = String.Empty Then
            ' Picking C:\data\x.db gives ProjectName C:\data and NewProject x.db.
            ProjectName = System.IO.Path.GetDirectoryName(ofd1.FileName)
            DBPath = ofd1.FileName
            Me.txtDatabaselocation.Text = DBPath
            NewProject = ofd1.SafeFileName
        End If
    End Sub

    Public Sub dotsAnimation(sender As Object, e As EventArgs)
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(My.Resources.curculture, True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(My.Resources.curculture, True)
        ' Steps the label through dots1 to dots5 and back to dots1; content matching none of them
        ' stays as it is.
        If CStr(lblPleasewait.Content) = My.Resources.pleasewaitdots1 Then
            lblPleasewait.Content = My.Resources.pleasewaitdots2
        ElseIf CStr(lblPleasewait.Content) = My.Resources.pleasewaitdots2 Then
            lblPleasewait.Content = My.Resources.pleasewaitdots3

        ElseIf CStr(lblPleasewait.Content) = My.Resources.pleasewaitdots3 Then
            lblPleasewait.Content = My.Resources.pleasewaitdots4

        ElseIf CStr(lblPleasewait.Content) = My.Resources.pleasewaitdots4 Then
            lblPleasewait.Content = My.Resources.pleasewaitdots5

        ElseIf CStr(lblPleasewait.Content) = My.Resources.pleasewaitdots5 Then
            lblPleasewait.Content = My.Resources.pleasewaitdots1
        End If
        ProgressBar1.Value = CHECKDBINTEGRITY_PERCENTAGE

        ' The flag makes the completion block run once, even though later ticks still read 100.
        If (CHECKDBINTEGRITY_PERCENTAGE = 100 And Not dotsAni_canceled) Then
            dotsAni_canceled = True
            ' The timer stops here, or it would hand off again on the next visit to this screen.
            mytimer.Stop()
            MsgBox(My.Resources.integrityok)
            Result = [NOTHING]
            LAUNCHEVENT = True
        End If
    End Sub

    Private Sub bEditDB_Click(sender As Object, e As RoutedEventArgs) Handles bEditDB.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(My.Resources.curculture, True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(My.Resources.curculture, True)
        Dim fileExists As Boolean
        fileExists = IO.File.Exists(DBPath)

        ' Both a non-empty location text and an existing file at DBPath are required.
        If Not txtDatabaselocation.Text = String.Empty And fileExists = True Then

            lblPleasewait.Content = My.Resources.pleasewaitdots1

            lblPleasewait.Visibility = Visibility.Visible

            AddHandler mytimer.Tick, AddressOf dotsAnimation
            ' With a zero interval the timer ticks as often as the dispatcher allows.
            mytimer.Interval = New TimeSpan(0, 0, 0)
            mytimer.Start()

            ' The check runs off the UI thread so the dispatcher stays free to process timer
            ' ticks.
            Dim thethread As New Thread(AddressOf ChecksumCheck)
            thethread.Start()

        End If
    End Sub

    
    Private Sub Page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Clearing the flag lets a later check report completion again.
        dotsAni_canceled = False
    End Sub

    Private Sub bBack_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles bBack.Click
        Result = GOBACK
        LAUNCHEVENT = True
    End Sub
End Class
End Namespace
