Imports System.IO
Imports System.Windows

Namespace ValraRex
'' <summary>
'' Interaction logic for UNewDatabase.xaml
'' </summary>
Partial Public NotInheritable Class UNewDatabase
    Private Sub bLocate_Click(sender As Object, e As RoutedEventArgs) Handles bLocate.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(dkhjn, True)
        '//Set the User Interface Culture
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(dkhjn, True)
        '//Create Folder Browser Dialogue
        Dim folderBrowserDlg As New System.Windows.Forms.FolderBrowserDialog()
        ' The dialog result is not checked; on cancel SelectedPath keeps its starting value, so
        ' the folder box can be cleared.
        folderBrowserDlg.ShowDialog()
        txtFolderlocation.Text = folderBrowserDlg.SelectedPath
    End Sub

    Private Sub bCreatenew_Click(sender As Object, e As RoutedEventArgs) Handles bCreatenew.Click
        Dim namesValid As Boolean = False
        Dim buildLists As Boolean = False
        ' namesValid becomes True only when both folder and file name are filled; only the first missing
        ' one is reported.
        If txtFolderlocation.Text <> String.Empty Then
            If Not txtFilename.Text = String.Empty Then
                namesValid = True
            Else
                '//Filename can NOT be empty
                MsgBox(hqihm)
            End If
        Else
            '//Folder location can NOT be empty
            MsgBox(hqing)
        End If
        '//Must select atleast 1 database to build
        If txtOfficialDB.Text <> String.Empty Then
            ' With an official database but no list ticked, buildLists stays False: the paths are
            ' still set and the screen still changes, but BuildDatabase is not called.
            If chkAwards.IsChecked = True OrElse chkFestivals.IsChecked = True OrElse chkCDPrice.IsChecked = True OrElse chkDistributor.IsChecked = True OrElse _
            chkGenre.IsChecked = True OrElse chkLabel.IsChecked = True OrElse chkPromotion.IsChecked = True OrElse chkVenues.IsChecked = True Then
                buildLists = True
            End If
        Else
            ' Without an official database the lists cannot be built, so ticking any list cancels
            ' the whole creation even if folder and file name are valid.
            If chkAwards.IsChecked = True OrElse chkFestivals.IsChecked = True OrElse chkCDPrice.IsChecked = True OrElse chkDistributor.IsChecked = True OrElse _
            chkGenre.IsChecked = True OrElse chkLabel.IsChecked = True OrElse chkPromotion.IsChecked = True OrElse chkVenues.IsChecked = True Then
                MsgBox(lrxj)
                namesValid = False
            End If
        End If

        If namesValid = True Then
            '//The new Dabase creation 
            AppGlobals.SetResourceLanguage()  '//SETS THE LANGUAGE FOR THE RESOURCE MANAGER
            AppGlobals.ResetDatabaseStructure()  '//RESET THE DAtabase Structure
            ' This overwrites the folder set when an official database was located.
            AppGlobals.DatabasePath = txtFolderlocation.Text & hmohn
            AppGlobals.DatabaseFileName = txtFilename.Text & hmohi
            If buildLists = True Then
                MsgBox(hldk)
                AppGlobals.BuildDatabase(txtOfficialDB.Text, chkAwards.IsChecked, chkFestivals.IsChecked, chkCDPrice.IsChecked, chkDistributor.IsChecked, chkGenre.IsChecked, chkLabel.IsChecked, chkPromotion.IsChecked, chkVenues.IsChecked)
            End If
            AppGlobals.NextScreen = dhqnh '//O41 determines the database to be opened and Language

            AppGlobals.ScreenChanged = True '//O41 = ON opens the database in NORMAL mode and caters For the Language in this session
        End If  '//namesValid = TRUE
    End Sub


    Private Sub bLocateOfficialDB_Click(sender As Object, e As RoutedEventArgs) Handles bLocateOfficialDB.Click
        Dim dlg As New System.Windows.Forms.OpenFileDialog()
        dlg.Title = lrpa
        dlg.Filter = hqxql
        dlg.InitialDirectory = AppDomain.CurrentDomain.BaseDirectory()
        dlg.ShowDialog()
        ' FileName stays empty when the dialog is cancelled, so the current selection is kept.
        If dlg.FileName <> String.Empty Then
            AppGlobals.DatabasePath = System.IO.Path.GetDirectoryName(dlg.FileName)
            ' This Path does NOT Include the database name
            AppGlobals.DatabaseFullName = dlg.FileName
            ' DatabaseFullName FULL name of the database e.g. E:\databases\Readings.V41DB

            txtOfficialDB.Text = AppGlobals.DatabaseFullName
        End If


    End Sub

    Private Sub bBack_Click(sender As Object, e As RoutedEventArgs) Handles bBack.Click
        '//O41 determines the database to be opened
        AppGlobals.NextScreen = dhqnl
        AppGlobals.ScreenChanged = True  '//The EDIT mode
    End Sub
End Class
End Namespace
