''' <summary>
''' Game events (what happened, to the person or group of kind and index or name, and the text)
''' go, one line each, to the program log.
''' </summary>
Module EventLogger
    Public Sub az(ByVal eventType As String, ByVal kind As Integer, ByVal subject As Object, Optional ByVal text As String = "")
        Log(eventType & " " & CStr(kind) & " " & CStr(subject) & " " & text)
    End Sub

    Public Sub LogEvent(ByVal eventType As String, ByVal kind As Integer, ByVal subject As Object, Optional ByVal text As String = "")
        Log(eventType & " " & CStr(kind) & " " & CStr(subject) & " " & text)
    End Sub
End Module
