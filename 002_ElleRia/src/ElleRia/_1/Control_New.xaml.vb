' A user control in which each handler first sets the current thread's culture and UI culture from
' a string-table entry. Start, given a non-empty name, stores a path built from the application
' base directory and that name in AppState.TextValue1. It then passes another base-directory path
' and every checkbox state to CryptoHelper.SQLiteDB_New. Back and Start both set
' CryptoHelper.ConfigText and IsConfigured.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls

Namespace ElleRia._1
Partial Public NotInheritable Class Control_New
    Inherits UserControl

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub BackScreen(sender As Object, e As RoutedEventArgs) Handles GoBackButton.Click
        ' Each handler sets both cultures itself, so none relies on another having run first.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)

        CryptoHelper.ConfigText = StringTable.GetString(1090250095)
        CryptoHelper.IsConfigured = True
    End Sub

    Private Sub NewFile_Click(sender As Object, e As RoutedEventArgs) Handles bStart.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)

        ' With an empty name nothing happens: no path is stored, SQLiteDB_New is not called and
        ' the configured flags stay unchanged.
        If txtDatabaseName.Text <> String.Empty Then
            AppState.TextValue1 = String.Concat(AppDomain.CurrentDomain.BaseDirectory, StringTable.GetString(1090246280), txtDatabaseName.Text, StringTable.GetString(1090246224))
            CryptoHelper.SQLiteDB_New(False, String.Concat(AppDomain.CurrentDomain.BaseDirectory, StringTable.GetString(1090244991)),
                         chkAwards.IsChecked, FestivalsCheck.IsChecked, chkCDPrice.IsChecked, DistributorCheck.IsChecked,
                         GenreCheck.IsChecked, chkLabel.IsChecked, PromotionCheck.IsChecked, VenuesCheck.IsChecked,
                         ProducersCheck.IsChecked, WritersCheck.IsChecked, ManufacturersCheck.IsChecked, StudiosCheck.IsChecked,
                         MerchandisersCheck.IsChecked, DistributorPhysicalCheck.IsChecked)
            ' These flags are set only after SQLiteDB_New returns, so an exception there leaves
            ' them unchanged.
            CryptoHelper.ConfigText = StringTable.GetString(1090250095)
            CryptoHelper.IsConfigured = True
        End If
    End Sub

    Private Sub ControlLoaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.GetString(1090254260), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.GetString(1090254260), True)

        txtDatabaseName.Focus()
    End Sub

End Class
End Namespace
