Imports System.IO

''' <summary>
''' The program log: User_LoadGame writes through Log.WLog(s), User_AwardsFestivals through a bare
''' Log(s). A type named Log would hide the bare call, so both are members of this module: Log(s)
''' writes the line, and Log() hands back the writer whose WLog(s) does the same. Each line goes,
''' with the time, to Log.txt in the program folder.
''' </summary>
Module LogWriter
    Public Sub Log(ByVal s As String)
        Log().WLog(s)
    End Sub

    Public Function Log() As LogFile
        Return New LogFile
    End Function
End Module

Friend NotInheritable Class LogFile
    Public Sub WLog(ByVal s As String)
        Using writer As StreamWriter = New StreamWriter(AppDomain.CurrentDomain.BaseDirectory & "Log.txt", True)
            writer.WriteLine(Now & " " & s)
        End Using
    End Sub
End Class
