' The tables and state the "manufacture more" window (frmManufacture_more) reads and writes: the
' release it was opened for, the product and material tables it looks up, and the queue of
' manufacturing orders it adds to. Costs are booked through the game's ledger
' (BatchProcessor.PostTransaction) on the player's account (BatchProcessor.AccountCodes(0)).

' The release the window is opened for: cont 1 is an album (m_ tables), 2 a single (v_ tables).
Module ManufactureRelease
    Public cont As Integer
    Public club As String
    Public product As String
End Module

' Set when the window closes (confirmed or cancelled); info is cleared when it unloads.
Module ManufactureWindow
    Public vender_end As Boolean
    Public info As String
End Module

Module pers
    ' The accounts costs are booked on; entry 0 is the player's.
    Public ReadOnly Property AccountCodeList As String()
        Get
            Return BatchProcessor.AccountCodes
        End Get
    End Property
End Module

Module txtcultureInfo
    Public Const de_De As String = "de-DE"
End Module

Module txtcountry
    Public Const de_De As String = "Germany"
End Module

Module txtT
    ' How an order is stamped with the game date.
    Public Const tProd As String = "dd.MM.yyyy"
End Module

Module ManufactureOrders
    Public Const txtManufactBoost As String = "Manufacture more units"
    Public Const txtManufactBoost_1 As String = "Manufacturing"

    ' Albums (m_) and singles (v_): owner, title and the four materials of each.
    Public m_rt(2000) As String
    Public m_gname(2000) As String
    Public m_resA(2000, 3) As String
    Public v_rtL(2000) As String
    Public v_rtP(2000) As String
    Public v_resA(2000, 3) As String

    ' Materials: id, where it is made and its price per unit.
    Public a_id(150) As String
    Public a_ort(150) As String
    Public a_preis(150) As Long

    ' The order queue: stamp (Nothing = free slot), owner, product, units, material row, region
    ' (0 USA, 1 Europe, 2 UK, 3 Asia) and kind (cont).
    Public c_stamp(100) As String
    Public c_owner(100) As String
    Public c_prod(100) As String
    Public c_stueck(100) As Long
    Public c_res(100) As Integer
    Public c_spots(100) As Integer
    Public c_kind(100) As Integer

    ' The game date orders are stamped with.
    Public ReadOnly Property GameDate As Date
        Get
            Return RecordStore.Now2
        End Get
    End Property

    ' Books a cost in the ledger: account, category, amount, reference and note.
    Public Sub ccreate_finance_cost(ByVal accountCode As String, ByVal category As String, ByVal amount As Long, ByVal reference As String, ByVal note As String)
        BatchProcessor.PostTransaction(accountCode, category, amount, reference, note)
    End Sub
End Module
