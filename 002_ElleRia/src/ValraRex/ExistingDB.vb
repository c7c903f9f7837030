Imports Microsoft.Data.Sqlite

Namespace ValraRex
''' <summary>
''' The database UExistingDB opens: its file (DBPath), folder (ProjectName) and file name
''' (NewProject); how far the check has come (0 to 100), and the screen's answer to the hosting
''' window: Result ([NOTHING] = go on with the database, GOBACK = back to the start screen) and
''' LAUNCHEVENT, which asks the window to act on it.
''' </summary>
Friend Module ExistingDB

    Public Const [NOTHING] As Integer = 0
    Public Const GOBACK As Integer = 1

    Public DBPath As String
    Public ProjectName As String
    Public NewProject As String
    Public CHECKDBINTEGRITY_PERCENTAGE As Integer
    Public dotsAni_canceled As Boolean
    Public Result As Integer
    Public LAUNCHEVENT As Boolean

    ''' <summary>
    ''' The check thread: SQLite's integrity check of DBPath (half way), then the database is read
    ''' in, the editor's tables and this program's (100). A file that fails is reported and the
    ''' check stops short of 100.
    ''' </summary>
    Public Sub ChecksumCheck()
        Try
            CHECKDBINTEGRITY_PERCENTAGE = 0
            Using con As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = DBPath, .Mode = SqliteOpenMode.ReadOnly, .Pooling = False}.ToString)
                con.Open()
                Using cmd As SqliteCommand = con.CreateCommand
                    cmd.CommandText = "PRAGMA integrity_check"
                    Dim answer As String = CStr(cmd.ExecuteScalar)
                    If answer <> "ok" Then
                        CryptoHelper.ReportError("Integrity check: " & DBPath & vbCrLf & answer)
                        Exit Sub
                    End If
                End Using
            End Using
            CHECKDBINTEGRITY_PERCENTAGE = 50
            AppGlobals.ResetDatabaseStructure()
            AppState.TextValue1 = DBPath
            CryptoHelper.LoadFile(DBPath)
            AppGlobals.ReadTables(DBPath, Nothing)
            CHECKDBINTEGRITY_PERCENTAGE = 100
        Catch ex As Exception
            CryptoHelper.ReportError("Error: " & ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub

End Module
End Namespace
