''' <summary>
''' Keeps the program's shared state in module-level fields: six groups of same-shaped arrays sized
''' 9, 39, 17, 36, 29 and 10, a pair of current and previous text and index buffers, and a list of
''' slot names with its count. Alongside them sit a descending case-insensitive comparer, one
''' logging routine that five wrapper names call, and read-only SQLite lookups. ReadValue and
''' FillList each open their own connection to DatabaseFile on every call. Both turn any failure
''' into a line in ErrorLogFile through ReportError, so callers get 0 or a partly filled list
''' instead of an exception.
''' </summary>
Module RecordTables

    ''' <summary>
    ''' In one declaration the trailing As clause types every name, so all four arrays are String.
    ''' An upper bound of 8 gives nine elements, indexes 0 to 8. String elements start as Nothing,
    ''' numbers as 0 and flags as False.
    ''' </summary>
    Public Group9Text1(8), Group9Text2(8), Group9Text3(8), Group9Text4(8) As String
    Public Group9Long1(8) As Long
    Public Group9Real1(8) As Double
    Public Group9Text5(8) As String
    Public Group9Int1(8) As Integer
    Public Group9Text6(8) As String
    Public Group9Int2(8), Group9Int3(8) As Integer
    Public Group9Text7(8), Group9Text8(8), Group9Text9(8), Group9Text10(8), Group9Text11(8) As String
    Public Group9Int4(8), Group9Int5(8), Group9Int6(8), Group9Int7(8), Group9Int8(8), Group9Int9(8) As Integer
    ''' <summary>
    ''' Group9Matrix is 9 by 5: the first index runs 0 to 8 like the other Group9 arrays, and the
    ''' second runs 0 to 4.
    ''' </summary>
    Public Group9Matrix(8, 4) As String
    Public Group9Long2(8), Group9Long3(8), Group9Long4(8), Group9Long5(8), Group9Long6(8), Group9Long7(8), Group9Long8(8) As Long
    Public Group9Int10(8) As Integer
    Public Group9Long9(8) As Long
    Public Group9Int11(8) As Integer
    Public Group9Real2(8) As Double
    Public Group9Flag1(8), Group9Flag2(8), Group9Flag3(8) As Boolean
    Public Group9Real3(8), Group9Real4(8) As Double
    Public Group9Flag4(8) As Boolean
    Public Group9Text12(8), Group9Text13(8) As String
    Public Group9Int12(8) As Integer
    Public Group9Text14(8), Group9Text15(8) As String
    Public Group9Int13(8), Group9Int14(8), Group9Int15(8) As Integer
    Public Group9Flag5(8), Group9Flag6(8) As Boolean

    ''' <summary>
    ''' The Group39 set repeats the Group9 layout exactly: 15 text, 15 integer, 9 long, 4 double and
    ''' 6 boolean arrays plus a matrix. Each has upper bound 38, so 39 elements, and one index
    ''' reaches the same position in every array of the group.
    ''' </summary>
    Public Group39Text1(38), Group39Text2(38), Group39Text3(38), Group39Text4(38) As String
    Public Group39Long1(38) As Long
    Public Group39Real1(38) As Double
    Public Group39Text5(38) As String
    Public Group39Int1(38) As Integer
    Public Group39Text6(38) As String
    Public Group39Int2(38), Group39Int3(38) As Integer
    Public Group39Text7(38), Group39Text8(38), Group39Text9(38), Group39Text10(38), Group39Text11(38) As String
    Public Group39Int4(38), Group39Int5(38), Group39Int6(38), Group39Int7(38), Group39Int8(38), Group39Int9(38) As Integer
    ''' <summary>
    ''' 39 by 5: first index 0 to 38, second 0 to 4.
    ''' </summary>
    Public Group39Matrix(38, 4) As String
    Public Group39Long2(38), Group39Long3(38), Group39Long4(38), Group39Long5(38), Group39Long6(38), Group39Long7(38), Group39Long8(38) As Long
    Public Group39Int10(38) As Integer
    Public Group39Long9(38) As Long
    Public Group39Int11(38) As Integer
    Public Group39Real2(38) As Double
    Public Group39Flag1(38), Group39Flag2(38), Group39Flag3(38) As Boolean
    Public Group39Real3(38), Group39Real4(38) As Double
    Public Group39Flag4(38) As Boolean
    Public Group39Text12(38), Group39Text13(38) As String
    Public Group39Int12(38) As Integer
    Public Group39Text14(38), Group39Text15(38) As String
    Public Group39Int13(38), Group39Int14(38), Group39Int15(38) As Integer
    Public Group39Flag5(38), Group39Flag6(38) As Boolean

    ''' <summary>
    ''' Same layout with upper bound 16, so 17 elements per array, indexes 0 to 16.
    ''' </summary>
    Public Group17Text1(16), Group17Text2(16), Group17Text3(16), Group17Text4(16) As String
    Public Group17Long1(16) As Long
    Public Group17Real1(16) As Double
    Public Group17Text5(16) As String
    Public Group17Int1(16) As Integer
    Public Group17Text6(16) As String
    Public Group17Int2(16), Group17Int3(16) As Integer
    Public Group17Text7(16), Group17Text8(16), Group17Text9(16), Group17Text10(16), Group17Text11(16) As String
    Public Group17Int4(16), Group17Int5(16), Group17Int6(16), Group17Int7(16), Group17Int8(16), Group17Int9(16) As Integer
    Public Group17Matrix(16, 4) As String
    Public Group17Long2(16), Group17Long3(16), Group17Long4(16), Group17Long5(16), Group17Long6(16), Group17Long7(16), Group17Long8(16) As Long
    Public Group17Int10(16) As Integer
    Public Group17Long9(16) As Long
    Public Group17Int11(16) As Integer
    Public Group17Real2(16) As Double
    Public Group17Flag1(16), Group17Flag2(16), Group17Flag3(16) As Boolean
    Public Group17Real3(16), Group17Real4(16) As Double
    Public Group17Flag4(16) As Boolean
    Public Group17Text12(16), Group17Text13(16) As String
    Public Group17Int12(16) As Integer
    Public Group17Text14(16), Group17Text15(16) As String
    Public Group17Int13(16), Group17Int14(16), Group17Int15(16) As Integer
    Public Group17Flag5(16), Group17Flag6(16) As Boolean

    ''' <summary>
    ''' Same layout with upper bound 35, so 36 elements per array.
    ''' </summary>
    Public Group36Text1(35), Group36Text2(35), Group36Text3(35), Group36Text4(35) As String
    Public Group36Long1(35) As Long
    Public Group36Real1(35) As Double
    Public Group36Text5(35) As String
    Public Group36Int1(35) As Integer
    Public Group36Text6(35) As String
    Public Group36Int2(35), Group36Int3(35) As Integer
    Public Group36Text7(35), Group36Text8(35), Group36Text9(35), Group36Text10(35), Group36Text11(35) As String
    Public Group36Int4(35), Group36Int5(35), Group36Int6(35), Group36Int7(35), Group36Int8(35), Group36Int9(35) As Integer
    Public Group36Matrix(35, 4) As String
    Public Group36Long2(35), Group36Long3(35), Group36Long4(35), Group36Long5(35), Group36Long6(35), Group36Long7(35), Group36Long8(35) As Long
    Public Group36Int10(35) As Integer
    Public Group36Long9(35) As Long
    Public Group36Int11(35) As Integer
    Public Group36Real2(35) As Double
    Public Group36Flag1(35), Group36Flag2(35), Group36Flag3(35) As Boolean
    Public Group36Real3(35), Group36Real4(35) As Double
    Public Group36Flag4(35) As Boolean
    Public Group36Text12(35), Group36Text13(35) As String
    Public Group36Int12(35) As Integer
    Public Group36Text14(35), Group36Text15(35) As String
    Public Group36Int13(35), Group36Int14(35), Group36Int15(35) As Integer
    Public Group36Flag5(35), Group36Flag6(35) As Boolean

    ''' <summary>
    ''' Same layout with upper bound 28, so 29 elements per array.
    ''' </summary>
    Public Group29Text1(28), Group29Text2(28), Group29Text3(28), Group29Text4(28) As String
    Public Group29Long1(28) As Long
    Public Group29Real1(28) As Double
    Public Group29Text5(28) As String
    Public Group29Int1(28) As Integer
    Public Group29Text6(28) As String
    Public Group29Int2(28), Group29Int3(28) As Integer
    Public Group29Text7(28), Group29Text8(28), Group29Text9(28), Group29Text10(28), Group29Text11(28) As String
    Public Group29Int4(28), Group29Int5(28), Group29Int6(28), Group29Int7(28), Group29Int8(28), Group29Int9(28) As Integer
    Public Group29Matrix(28, 4) As String
    Public Group29Long2(28), Group29Long3(28), Group29Long4(28), Group29Long5(28), Group29Long6(28), Group29Long7(28), Group29Long8(28) As Long
    Public Group29Int10(28) As Integer
    Public Group29Long9(28) As Long
    Public Group29Int11(28) As Integer
    Public Group29Real2(28) As Double
    Public Group29Flag1(28), Group29Flag2(28), Group29Flag3(28) As Boolean
    Public Group29Real3(28), Group29Real4(28) As Double
    Public Group29Flag4(28) As Boolean
    Public Group29Text12(28), Group29Text13(28) As String
    Public Group29Int12(28) As Integer
    Public Group29Text14(28), Group29Text15(28) As String
    Public Group29Int13(28), Group29Int14(28), Group29Int15(28) As Integer
    Public Group29Flag5(28), Group29Flag6(28) As Boolean

    ''' <summary>
    ''' Same layout with upper bound 9, so 10 elements per array. An index of 10 raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Group10Text1(9), Group10Text2(9), Group10Text3(9), Group10Text4(9) As String
    Public Group10Long1(9) As Long
    Public Group10Real1(9) As Double
    Public Group10Text5(9) As String
    Public Group10Int1(9) As Integer
    Public Group10Text6(9) As String
    Public Group10Int2(9), Group10Int3(9) As Integer
    Public Group10Text7(9), Group10Text8(9), Group10Text9(9), Group10Text10(9), Group10Text11(9) As String
    Public Group10Int4(9), Group10Int5(9), Group10Int6(9), Group10Int7(9), Group10Int8(9), Group10Int9(9) As Integer
    Public Group10Matrix(9, 4) As String
    Public Group10Long2(9), Group10Long3(9), Group10Long4(9), Group10Long5(9), Group10Long6(9), Group10Long7(9), Group10Long8(9) As Long
    Public Group10Int10(9) As Integer
    Public Group10Long9(9) As Long
    Public Group10Int11(9) As Integer
    Public Group10Real2(9) As Double
    Public Group10Flag1(9), Group10Flag2(9), Group10Flag3(9) As Boolean
    Public Group10Real3(9), Group10Real4(9) As Double
    Public Group10Flag4(9) As Boolean
    Public Group10Text12(9), Group10Text13(9) As String
    Public Group10Int12(9) As Integer
    Public Group10Text14(9), Group10Text15(9) As String
    Public Group10Int13(9), Group10Int14(9), Group10Int15(9) As Integer
    Public Group10Flag5(9), Group10Flag6(9) As Boolean
End Module

Module RecordBuffers

    Public CurrentText As String
    Public HasCurrent As Boolean
    Public PreviousText As String
    Public CurrentIndex As Integer
    Public PreviousIndex As Integer

    ''' <summary>
    ''' SlotNames holds 201 entries, indexes 0 to 200. SlotCount is a separate field starting at 0,
    ''' so code that fills SlotNames must keep it in step and stay below 201.
    ''' </summary>
    Public SlotNames(200) As String
    Public SlotCount As Integer = 0

    ''' <summary>
    ''' Implements the non-generic IComparer, so it can be handed to Array.Sort or ArrayList.Sort to
    ''' get descending, case-insensitive order. For example, "b", "A", "c" sorts as "c", "b", "A".
    ''' </summary>
    Public NotInheritable Class ReverseComparer
        Implements IComparer

        Public Function Compare(ByVal first As Object, ByVal second As Object) As Integer Implements System.Collections.IComparer.Compare

            ' The default constructor uses the current thread's culture, read again on every call.
            ' The arguments are swapped to reverse the order. Nothing sorts below any value in
            ' CaseInsensitiveComparer, so reversing puts Nothing entries last.
            Return New CaseInsensitiveComparer().Compare(second, first)

        End Function
    End Class

    ''' <summary>
    ''' The editor's SQLite database, which ships beside the program (made from TalvoTor.sql), and
    ''' its error log, relative to the working folder.
    ''' </summary>
    Public DatabaseFile As String = AppDomain.CurrentDomain.BaseDirectory & "TalvoTor.db"
    ''' <summary>
    ''' This is a relative path, so each write resolves it against the process's current directory
    ''' at that moment. That folder can differ from BaseDirectory, which DatabaseFile uses.
    ''' </summary>
    Public ErrorLogFile As String = "Error_Log.txt"

    ''' <summary>
    ''' The one error report of the editor: appends the time and the message as one line to
    ''' ErrorLogFile. LogError, ShowError, LogEvent, LogMessage and ReportError all end here.
    ''' </summary>
    Public Sub Error_Log(ByVal message As String)
        ' Every exception is swallowed, so logging never throws to its caller, and a failed write
        ' is lost without trace.
        Try
            ' AppendAllText creates the file if it is missing and opens and closes it on every
            ' call. Each entry is a 24-hour timestamp, a space, the message and a line break.
            ' Messages built with vbNewLine and ex.ToString, as ReadValue and FillList build them,
            ' span several lines in the file.
            System.IO.File.AppendAllText(ErrorLogFile, Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & message & vbNewLine)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' These five wrappers pass the message through unchanged and add no level or prefix, so their
    ''' entries look alike in the log.
    ''' </summary>
    Public Sub LogError(ByVal message As String)
        Error_Log(message)
    End Sub

    Public Sub ShowError(ByVal message As String)
        Error_Log(message)
    End Sub

    Public Sub LogEvent(ByVal message As String)
        Error_Log(message)
    End Sub

    Public Sub LogMessage(ByVal message As String)
        Error_Log(message)
    End Sub

    Public Sub ReportError(ByVal message As String)
        Error_Log(message)
    End Sub

    ''' <summary>
    ''' Reads one value of a stored record, as the given SQL column expression (for example
    ''' "COALESCE(xall,0)") gives it for the row of table tbl, record id and keys key1 to key4 in the
    ''' records table. A missing record reads as 0; a database that can't be read is reported and reads as 0.
    ''' </summary>
    Public Function ReadValue(ByVal tbl As Integer, ByVal id As Integer, ByVal column As String, ByVal key1 As Integer, ByVal key2 As Integer, ByVal key3 As Integer, ByVal key4 As Integer) As Long
        Dim value As Object = Nothing
        Try
            ' A fresh read-only connection is opened and disposed on every call, so these reads
            ' never create or change the database file.
            Using connection As New SqliteConnection("Data Source=" & DatabaseFile & ";Mode=ReadOnly")
                connection.Open()
                Using command As SqliteCommand = connection.CreateCommand()
                    ' The column text is pasted into the statement, while the six keys are bound
                    ' parameters. For example, "COALESCE(xall,0)" yields SELECT COALESCE(xall,0)
                    ' FROM records WHERE tbl = @tbl and so on. The column must therefore be a
                    ' valid SQL expression.
                    command.CommandText = "SELECT " & column & " FROM records WHERE tbl = @tbl AND id = @id AND key1 = @key1 AND key2 = @key2 AND key3 = @key3 AND key4 = @key4"
                    command.Parameters.AddWithValue("@tbl", tbl)
                    command.Parameters.AddWithValue("@id", id)
                    command.Parameters.AddWithValue("@key1", key1)
                    command.Parameters.AddWithValue("@key2", key2)
                    command.Parameters.AddWithValue("@key3", key3)
                    command.Parameters.AddWithValue("@key4", key4)
                    ' ExecuteScalar returns the first column of the first matching row, so if
                    ' several rows match only one counts. With no row it returns Nothing.
                    value = command.ExecuteScalar()
                End Using
            End Using
            ' CLng turns Nothing into 0 and rounds a fractional value half to even, so 2.5 reads
            ' as 2. Text that is not a number throws and goes to the Catch.
            Return CLng(value)
        Catch ex As Exception
            ' The report names the id and the column but not tbl or the four keys.
            ReportError("Failed to read record " & id & " " & column & " " & ex.Message & vbNewLine & ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The stored value (xall) of the record for the selected group and number, so the same pair
    ''' of keys reads the same value again; a missing record reads as 0 and is not reported.
    ''' </summary>
    Public Function GetRecordValue(ByVal group As Double, ByVal number As Double) As Double
        ' CInt rounds half to even, so group 2.5 becomes 2 and 3.5 becomes 4. A value outside
        ' Integer range throws here, before ReadValue's Try, and reaches the caller. The Long
        ' result widens to Double, so a fractional xall comes back rounded.
        Return ReadValue(CInt(group), CInt(number), "COALESCE(xall,0)", 0, 0, 0, 0)
    End Function

    ''' <summary>
    ''' Add to a list or combo box the entries stored under one key (a band category, an award
    ''' type, a period) in the item_lists table, in their stored order. clearFirst empties the list
    ''' before; the screens clear it themselves and pass False. A failed read is reported.
    ''' </summary>
    Public Sub LoadItemList(ByVal list As Object, ByVal key As String, ByVal clearFirst As Boolean)
        FillList(list, key, clearFirst)
    End Sub

    ''' <summary>
    ''' Same as LoadItemList: it passes all three arguments to FillList unchanged.
    ''' </summary>
    Public Sub FillPeriodList(ByVal list As Object, ByVal key As String, ByVal clearFirst As Boolean)
        FillList(list, key, clearFirst)
    End Sub

    ''' <summary>
    ''' The list parameter is typed Object, so Items.Clear and Items.Add are looked up at run time.
    ''' An object without them raises an error that the Catch reports.
    ''' </summary>
    Public Sub FillList(ByVal list As Object, ByVal key As String, ByVal clearFirst As Boolean)
        Try
            ' Clearing happens before the database is opened, so a failed read leaves the list
            ' empty rather than holding its old entries.
            If clearFirst = True Then list.Items.Clear()
            Using connection As New SqliteConnection("Data Source=" & DatabaseFile & ";Mode=ReadOnly")
                connection.Open()
                Using command As SqliteCommand = connection.CreateCommand()
                    ' Items come back in rowid order, which gives the stored order the summary
                    ' above refers to.
                    command.CommandText = "SELECT item FROM item_lists WHERE list_key = @key ORDER BY rowid"
                    ' A Nothing key is bound as an empty string, so it matches only rows whose
                    ' list_key is empty.
                    command.Parameters.AddWithValue("@key", If(key, String.Empty))
                    Using reader As SqliteDataReader = command.ExecuteReader()
                        Do While reader.Read()
                            ' Items are added one at a time. If a row fails partway, for instance
                            ' because GetString throws on a NULL item, the entries already added
                            ' stay in the list.
                            list.Items.Add(reader.GetString(0))
                        Loop
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' A Nothing key joins the message as empty text.
            ReportError("Failed to read the list " & key & " " & ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub

End Module
