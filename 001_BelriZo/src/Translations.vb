''' <summary>
''' Texts of the singles screen: the two parts of an error log line, and two captions.
''' </summary>
Module Translations
    Public ShortErrDlg1 As String = "Error: "
    Public ShortErrDlg3 As String = " Details: "
    Public Amount As String = "Amount"
    Public SelectBeforeDelete As String = "Select an entry before deleting."
End Module
