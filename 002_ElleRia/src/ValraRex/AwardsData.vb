Namespace ValraRex
''' <summary>
''' The awards (uAwards: slots 0 to 100, ten element columns used of twenty), the song genres they
''' choose from with each genre's parent category, and the award elements (UAward_Elements: slots 0
''' to 100). A deleted slot holds Nothing; an element column that names no genre holds 999.
''' ActivePage/MainNoRaise and vTabButtons_Entry/vOnlyOnce are the two screens' go-back requests to
''' the hosting window.
''' </summary>
Friend Module AwardsData

    Public arrayAwardnames(100) As String
    Public arrayAwardDate(100) As Date
    Public arrayAwardContinent(100) As String
    Public arrayAwardOpponentID(100) As Integer
    Public arrayAwardLive(100) As Boolean
    Public arrayAwardImage(100) As String
    Public arrayAwardARGenres(100, 19) As Integer

    Public arraySongGenres(100) As String
    Public arraySongGenresParentCategory(100) As Integer

    Public vElementName(100) As String
    Public vType(100) As Integer
    Public vElement(100) As String
    Public vGender(100) As String
    Public vGenre(100) As Integer
    Public vElementAorS(100) As String

    Public ActivePage As String
    Public MainNoRaise As Boolean
    Public vTabButtons_Entry As String
    Public vOnlyOnce As Boolean

    Public Const Awards_Const_Error As String = "Error: "
    Public Const Awards_Const_ErrorDetail As String = vbCrLf & vbCrLf
    Public Const Awards_Const_TotalElements As String = "Elements: "
    Public Const Awards_Const_AddStartErrorElement As String = "You Can Not Add an Element Without a Name, Gender, Genre, Type or Category!"
    Public Const TotalAwards_Const_ButtonAwards As String = "Awards"

    Public Const String_Empty As String = ""
    Public Const String_Male As String = "Male"
    Public Const String_Female As String = "Female"
    Public Const String_Instrument As String = "Instrument"
    Public Const String_Technique As String = "Technique"
    Public Const String_Theory As String = "Theory"
    Public Const String_Composition As String = "Composition"
    Public Const String_Piano As String = "Piano"
    Public Const String_Guitar As String = "Guitar"
    Public Const String_Drumkit As String = "Drumkit"
    Public Const String_String_Guitar As String = "String Guitar"
    Public Const String_Flute As String = "Flute"
    Public Const String_Clarinet As String = "Clarinet"
    Public Const String_Oboe As String = "Oboe"
    Public Const String_Trumpet As String = "Trumpet"
    Public Const String_French_Horn As String = "French Horn"
    Public Const String_Trombone As String = "Trombone"
    Public Const String_Tuba As String = "Tuba"
    Public Const String_Violin As String = "Violin"
    Public Const String_Viola As String = "Viola"
    Public Const String_Cello As String = "Cello"
    Public Const String_Bass As String = "Bass"
    Public Const String_Harp As String = "Harp"
    Public Const String_Timpani As String = "Timpani"

    Public Sub ShowError(ByVal text As String)
        CryptoHelper.ShowError(text)
    End Sub

    Public Sub MessageBox_Show(ByVal text As String)
        CryptoHelper.ShowError(text)
    End Sub

End Module
End Namespace
