Friend Module CryptoHelper

    Public ConfigText As String
    Public IsConfigured As Boolean
    Public ConfigPath As String
    Public RetryCount As Integer
    Public Timeout As Integer

    Private s_Key As Byte() = New Byte() {}
    Private s_IV As Byte() = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
    ''' <summary>
    ''' Mod 2147483647 keeps the seed between 0 and 2147483646, so CInt cannot overflow.
    ''' </summary>
    Private s_Random As New Random(CInt(DateTime.Now.Ticks Mod 2147483647L))

    Public NotInheritable Class ReverseCaseInsensitiveComparer
        Implements IComparer

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim comparer As New CaseInsensitiveComparer()
            ' Swapped arguments give descending, case-insensitive order.
            Return comparer.Compare(y, x)
        End Function

    End Class

End Module
