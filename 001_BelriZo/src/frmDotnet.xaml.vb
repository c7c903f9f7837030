Imports System.Windows
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Threading

Public Class frmDotnet

    Private Sub btaPythonfromlink(sender As Object, e As RoutedEventArgs) Handles bDownload.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Process.Start("https://www.python.org/ftp/python/3.5.1/python-3.5.1-amd64.exe")
    End Sub
    Private Sub btnpycharmfromlink(sender As Object, e As RoutedEventArgs) Handles bContactus.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Process.Start("https://download.jetbrains.com/python/pycharm-professional-2016.2.2.exe")
    End Sub

    ''' <summary>
    ''' Closes only this dialog, so Unloaded and other close handlers run and the owner
    ''' is re-enabled.
    ''' </summary>
    Private Sub bttnclose(sender As Object, e As RoutedEventArgs) Handles bClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Undoes onloaded; Owner must still be set here or this throws.
    ''' </summary>
    Private Sub OnUnloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        ''' the class will set the mainwindow to be enabled when it is closed.
        Owner.IsEnabled = True
        Owner.Focus()
        RecordStore.tabselectedstr = String.Empty
    End Sub
    ''' <summary>
    ''' Owner must be assigned before the dialog is shown; it stays disabled until Unloaded.
    ''' </summary>
    Private Sub onloaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ''' the class will set the mainwindow to be disabled when it is opened.
        Owner.IsEnabled = False
    End Sub
End Class
