Imports MySql.Data.MySqlClient

Partial Module DatabaseManager

    ''' <summary>
    ''' Reports the signed-in user's points (ItemCharges(0)) for the session to the game database;
    ''' a failure throws to the caller, whose Catch logs it.
    ''' </summary>
    Public Sub InsertReport()
        Try
            OpenConnection()
            Using command As New MySqlCommand("INSERT INTO reports (username, session, points, reported) VALUES (@username, @session, @points, @reported)", DbConnection)
                command.Parameters.AddWithValue("@username", RecordStore.ActiveUser)
                command.Parameters.AddWithValue("@session", RecordStore.ActiveSession)
                command.Parameters.AddWithValue("@points", BatchProcessor.ItemCharges(0))
                command.Parameters.AddWithValue("@reported", RecordStore.Now2)
                command.ExecuteNonQuery()
            End Using
        Finally
            CloseConnection()
        End Try
    End Sub
End Module
