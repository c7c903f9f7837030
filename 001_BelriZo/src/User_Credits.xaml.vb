' WPF code-behind whose back button asks for a page change by writing a target page string and a
' request flag to shared GameState.
Imports System.Windows
Imports System.Windows.Media.Effects
Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports Ionic.Zip
Imports MySql.Data.MySqlClient
Imports System.Text
Imports System.Security.Cryptography
Imports System.Windows.Interop


Partial Public NotInheritable Class User_Credits
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub bBack_Click(sender As Object, e As RoutedEventArgs) Handles bBack.Click
        ' The page value is stored before the flag is raised, so it is already in place once
        ' PageRequested becomes true.
        GameState.RequestedPage = StringDecoder.GetString(1203364846)
        GameState.PageRequested = True
    End Sub
End Class
