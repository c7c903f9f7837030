Imports System.IO

Namespace ValraRex
''' <summary>
''' The save-database dialog's (Window1) name and folder, and how far the save has come (0 to 100).
''' </summary>
Friend Module DBSettings

    Public DBName As String
    Public DBLocation As String
    Public Progress As Integer

    ''' <summary>
    ''' Writes the open database to DBLocation\DBName: every table of the editor's, then this
    ''' program's. A file of that name is replaced.
    ''' </summary>
    Public Sub SaveDB()
        Try
            Progress = 0
            AppState.TextValue1 = Path.Combine(DBLocation, DBName)
            CryptoHelper.SQLiteDB_New(False, String.Empty, True, True, True, True, True, True, True, True, True, True, True, True, True, True)
            Progress = 50
            AppGlobals.WriteTables(AppState.TextValue1, Nothing)
            Progress = 100
        Catch ex As Exception
            CryptoHelper.ReportError("Error: " & ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub

End Module
End Namespace
