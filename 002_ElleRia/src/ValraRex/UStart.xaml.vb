' Two button handlers each store a different fixed string in [Shared].PlayerName and then set
' [Shared].ShowLoadMenu to True.
Imports System.Windows

Namespace ValraRex
    Public NotInheritable Class UStart

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub NewQuery(e As Object, s As RoutedEventArgs) Handles bCreateNewDB.Click
            [Shared].PlayerName = "|lk#Pc|h(|spa"
            [Shared].ShowLoadMenu = True
        End Sub

        Private Sub ExistingQuery(e As Object, s As RoutedEventArgs) Handles bEditExisting.Click
            ' This string differs from the one stored for bCreateNewDB, so PlayerName records
            ' which button was clicked.
            [Shared].PlayerName = "|lk#Pb|h(|spa"
            [Shared].ShowLoadMenu = True
        End Sub

    End Class
End Namespace
