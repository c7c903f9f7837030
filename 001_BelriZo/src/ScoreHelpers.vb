' Declares the module-wide state that the ScoreHelpers routines share: record counts and flags,
' category count and score arrays, the four label arrays LoadLabelTables fills, a set of score
' totals, and the Random used by RandomBetween.
Partial Module ScoreHelpers

#Region "Variables"
    Public RecordCountA, RecordCountB, RecordCountC, RecordCountD, RecordCountE, RecordCountF As Integer
    Public IsReportReady, IsCacheLoaded As Boolean
    ''' <summary>
    ''' Seeded once from the clock's ticks taken modulo Integer.MaxValue, so the CInt cannot
    ''' overflow. Every RandomBetween call draws from this one instance.
    ''' </summary>
    Private RandomGenerator As New Random(CInt(DateTime.Now.Ticks Mod Integer.MaxValue))
    ''' <summary>
    ''' Each bound is the top index, so CategoryScoreA(1) holds slots 0 and 1, the two that
    ''' InitializeCategoryCounts writes.
    ''' </summary>
    Public CategoryCountsA(1), CategoryCountsB(1), CategoryCountsC(1), CategoryCountsD(1), CategoryCountsE(1), CategoryScoreA(1), CategoryScoreB(1), CategoryScoreC(1), CategoryScoreD(1) As Integer
    Public LabelsA(7), LabelsB(3), LabelsC(14), LabelsD(11) As String

    Public LastResultCode As Integer
    Public ScoreTotalA As Integer
    Public ScoreTotalB As Integer
    Public ScoreTotalC As Integer
    Public ScoreTotalD As Integer
    Public ScoreTotalE As Integer
    Public ScoreTotalF As Integer
    Public ScoreTotalG As Integer
    Public ScoreTotalH As Integer
    Public ScoreTotalI As Integer
    Public ScoreTotalJ As Integer
    Public ScoreTotalK As Integer
    Public ScoreTotalL As Integer
    Public ScoreTotalM As Integer
    Public ScoreTotalN As Integer
    Public ScoreTotalO As Integer
    Public ScoreTotalP As Integer
    Public ScoreTotalQ As Integer
    Public ScoreTotalR As Integer
    Public ScoreTotalS As Integer
    Public ScoreTotalT As Integer
    Public ScoreTotalU As Integer
    Public ScoreTotalV As Integer
    Public ScoreTotalW As Integer
    Public ScoreTotalX As Integer

    Public IsLicenseValid As Boolean
    Public DefaultCulture, DefaultUICulture As String
    Public IsDebugMode As Boolean
    Public ErrorCount As Integer
#End Region
End Module
