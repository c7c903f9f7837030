' Keeps program-wide values in public module fields, which Visual Basic treats as shared and
' reachable anywhere without the module name; until assigned, they hold type defaults: False, 0,
' Nothing, and January 1 of year 1.
Partial Module DataFileImporter
    Public BoolFlagOne As Boolean
    Public IntValueOne As Integer
    ''' <summary>
    ''' Both names are typed String by the one As clause.
    ''' </summary>
    Public TextValueOne, TextValueTwo As String
    Public DateValueOne As Date
    Public TextValueThree As String
    Public IntValueTwo As Integer
    Public IntValueThree As Integer
    Public IntValueFour As Integer
    Public TextValueFour As String
    Public TextValueFive As String
    Public IntValueFive As Integer
    Public BoolFlagTwo As Boolean
    Public IntValueSix As Integer
    Public TextValueSix As String
    Public IntValueSeven As Integer
    Public TextValueSeven As String
    Public IntValueEight As Integer
    Public BoolFlagThree As Boolean
    Public ImportedTeacherCount As Integer
    Public ImportedStudentCount As Integer
    Public DateValueTwo As Date
    Public VersionText As String
End Module
