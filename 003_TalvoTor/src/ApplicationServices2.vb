' Gives other code one place to keep references to the main window, the download restore window
' and the city popup. The fields are public and start as Nothing. The overrides only call the
' Object versions and, like the class, are hidden from IntelliSense.
Imports System.ComponentModel

<HideModuleName()>
Module ApplicationServices2

    <EditorBrowsable(EditorBrowsableState.Never)>
    Friend NotInheritable Class WindowHolder
        Public MainWindowInstance As TalvoTor.MainWindow
        Public DownloadRestoreWindow As TalvoTor.User_DownloadRestore
        Public CityPopupWindow As TalvoTor.User_Popup_City

        <EditorBrowsable(EditorBrowsableState.Never)>
        <DebuggerHidden()>
        Public Sub New()
        End Sub

        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Overrides Function Equals(ByVal o As Object) As Boolean
            Return MyBase.Equals(o)
        End Function

        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode()
        End Function

        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Overrides Function ToString() As String
            Return MyBase.ToString()
        End Function
    End Class

End Module
