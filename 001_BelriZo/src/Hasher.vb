''' <summary>
''' The kinds of password digest the account register can take.
''' </summary>
Enum HashKind
    mijnsleutel
End Enum

''' <summary>
''' The digest of an account password, as it is stored in the game database.
''' </summary>
Module Hasher
    Public Function ComputeDigest(ByVal kind As HashKind, ByVal text As String) As String
        Select Case kind
            Case HashKind.mijnsleutel
                Return DatabaseManager.ComputeSha1Hex(text)
        End Select
        Return String.Empty
    End Function
End Module
