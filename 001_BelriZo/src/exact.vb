''' <summary>
''' Shows a message to the player.
''' </summary>
Module exact
    Public Sub show(ByVal s As String)
        MsgBox(s)
    End Sub
End Module
