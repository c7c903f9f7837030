Namespace ValraRex
''' <summary>
''' The band editor's (UBands) data. Musicians, slots 0 to 3000: first name (bk) and last name (bl),
''' joined by the separator into the key the member boxes show, role (bu), whether a band has them
''' (bs) and which (bt), their optional value and its flag (bw, bv), and the band's settings copied
''' onto each member (df to dl). Bands, slots 0 to 500: name (fj) and the band's settings (fk to
''' gx, ih), with its size (fl) and optional value and flag (fn, fm).
''' </summary>
Friend Module d

    Public bk(3000) As String
    Public bl(3000) As String
    Public bu(3000) As String
    Public bs(3000) As Boolean
    Public bt(3000) As String
    Public bv(3000) As Boolean
    Public bw(3000) As String
    Public df(3000) As Integer
    Public dg(3000) As Integer
    Public dh(3000) As Long
    Public di(3000) As Integer
    Public dj(3000) As Long
    Public dk(3000) As Integer
    Public dl(3000) As Long

    Public fj(500) As String
    Public fk(500) As String
    Public fl(500) As Integer
    Public fm(500) As Boolean
    Public fn(500) As String
    Public fo(500) As String
    Public fp(500) As String
    Public fr(500) As Integer
    Public fs(500) As Integer
    Public ft(500) As Integer
    Public fu(500) As Integer
    Public fv(500) As Integer
    Public fw(500) As Integer
    Public fx(500) As Integer
    Public gc(500) As Integer
    Public gd(500) As Integer
    Public gj(500) As Integer
    Public gk(500) As Integer
    Public gl(500) As Integer
    Public gm(500) As Integer
    Public gr(500) As Integer
    Public gs(500) As Integer
    Public gt(500) As Long
    Public gu(500) As Long
    Public gw(500) As Long
    Public gx(500) As Integer
    Public ih(500) As Boolean

    Public Sub bqn(ByVal text As String)
        CryptoHelper.LogError(text)
    End Sub

End Module

''' <summary>
''' The same musicians and bands under the names UBands' category and style lists use: fn, gn and
''' cta are d's first name, last name and role, bandAssigned is d.bs and bn1 the band names (d.fj);
''' cn holds the country names, 1 to 13. Shared members of a class, as the names are only used
''' qualified and two of them (cn, ShowError) name other things in this namespace.
''' </summary>
Friend NotInheritable Class frmValraRex

    Public Shared cn(13) As String

    Public Shared ReadOnly Property fn As String()
        Get
            Return d.bk
        End Get
    End Property

    Public Shared ReadOnly Property gn As String()
        Get
            Return d.bl
        End Get
    End Property

    Public Shared ReadOnly Property cta As String()
        Get
            Return d.bu
        End Get
    End Property

    Public Shared ReadOnly Property bandAssigned As Boolean()
        Get
            Return d.bs
        End Get
    End Property

    Public Shared ReadOnly Property bn1 As String()
        Get
            Return d.fj
        End Get
    End Property

    Public Shared Sub ShowError(ByVal text As String)
        CryptoHelper.ShowError(text)
    End Sub

End Class

Friend Module errorhandler

    Public Sub ShowErrorBox(ByVal text As String)
        CryptoHelper.ShowError(text)
    End Sub

End Module
End Namespace
