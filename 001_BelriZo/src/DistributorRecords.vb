' The distributor facilities and the records they carry, under the names the distributors
' screen reads. Names, owners, regions and the closed flag are the game's own distributor
' tables in RecordStore; the single rate is the rate the turns charge per unit.
Module DistributorRecords
    Public User_Distributors_Arr_Size(100) As Long
    Public User_Distributors_Arr_Cost_Album(100) As Double
    Public User_Distributors_Arr_Cost_Total(100) As Long

    Public ReadOnly Property User_Distributors_Arr_name As String()
        Get
            Return RecordStore.DistributorNames
        End Get
    End Property

    Public ReadOnly Property User_Distributors_Arr_owner As String()
        Get
            Return RecordStore.DistributorOwners
        End Get
    End Property

    Public ReadOnly Property User_Distributors_Arr_locations As Boolean(,)
        Get
            Return RecordStore.DistributorRegions
        End Get
    End Property

    Public ReadOnly Property User_Distributors_Arr_discontinued As Boolean()
        Get
            Return RecordStore.DistributorInactive
        End Get
    End Property

    Public ReadOnly Property User_Distributors_Arr_Cost_Single As Double()
        Get
            Return RecordStore.DistributorRates
        End Get
    End Property

    ' A record's title, its artist and the distributor it has in each region.
    Public ReadOnly Property User_Units_Arr_name As String()
        Get
            Return RecordStore.RecordTitles
        End Get
    End Property

    Public ReadOnly Property User_Units_Arr_make As String()
        Get
            Return RecordStore.RecordArtists
        End Get
    End Property

    Public ReadOnly Property User_Units_Arr_location As String(,)
        Get
            Return RecordStore.RecordDistributors
        End Get
    End Property

    ' The title and detail of the latest entry, as the studios screen writes them.
    Public ReadOnly Property EntryPrefix As String
        Get
            Return RecordStore.storeKeyPrefix
        End Get
    End Property

    Public ReadOnly Property EntrySuffix As String
        Get
            Return RecordStore.storeKeySuffix
        End Get
    End Property
End Module
