' Stand-in for the program's hidden string constants that UNewDatabase names (the culture, its
' messages, the path and file-name parts, the next-screen values, the dialog title and filter).
' Their text is not part of these files and is not decoded: each answers String.Empty.
Namespace ValraRex
Friend Module HiddenStrings

    Public ReadOnly Property dkhjn As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property hqihm As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property hqing As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property lrxj As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property hmohn As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property hmohi As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property hldk As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property dhqnh As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property dhqnl As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property lrpa As String
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property hqxql As String
        Get
            Return String.Empty
        End Get
    End Property

End Module
End Namespace
