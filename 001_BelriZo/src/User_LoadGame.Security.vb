Imports System.Text

Partial Public NotInheritable Class User_LoadGame

    ''' <summary>
    ''' The save file's header line is Base64 of UTF-8 text. Kept inside the load screen, so the
    ''' name does not hide System.Security for the rest of the program.
    ''' </summary>
    Private NotInheritable Class Security
        Public Shared Function DecodeFrom64(ByVal encodedData As String) As String
            Return Encoding.UTF8.GetString(Convert.FromBase64String(encodedData))
        End Function
    End Class

End Class
