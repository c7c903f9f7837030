''' <summary>
''' Keeps the program's windows and a set of shared service objects behind the My group that the
''' MyGroupCollection attribute names. Each window property it backs passes its stored window to
''' Create__Instance__, which returns that window or builds a new one, and passes it to
''' Dispose__Instance__ when it is cleared. A per-thread table marks the window types still being
''' built, so a window whose constructor asks for itself gets an error instead of a second copy.
''' </summary>
<Global.Microsoft.VisualBasic.HideModuleName()> _
Friend Module MyServices

    Private s_Computer As New My.ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer)
    Private s_User As New My.ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User)
    Private s_Windows As New My.ThreadSafeObjectProvider(Of WindowInstances)
    Private s_Log As New My.ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log)

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    <MyGroupCollection("System.Windows.Window", "Create__Instance__", "Dispose__Instance__", "My.MyWpfExtenstionModule.Windows")> _
    Friend NotInheritable Partial Class WindowInstances

        Public MainWindowInstance As ElleRia._1.MainWindow

        ''' <summary>
        ''' ThreadStatic gives each thread its own table, which starts as Nothing on every thread;
        ''' the next method creates it on first use.
        ''' </summary>
        <Global.System.ThreadStatic()> _
        Private Shared m_Hashtable As Global.System.Collections.Hashtable

        ''' <summary>
        ''' The My group's window properties call this: a window is made on first use and kept. A window
        ''' whose own constructor asks for itself through My.Windows is refused, as it is not made yet.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerHidden()> _
        Private Shared Function Create__Instance__(Of T As {New, Global.System.Windows.Window})(ByVal Instance As T) As T
            ' A window already stored is returned as it is, so a new one is built only when the
            ' stored one is Nothing.
            If Instance IsNot Nothing Then Return Instance
            If m_Hashtable Is Nothing Then m_Hashtable = New Global.System.Collections.Hashtable()
            ' A type is in the table only while its constructor runs. For example, if window A's
            ' constructor asks My.Windows for A, the key is still there, so this throws.
            If m_Hashtable.ContainsKey(GetType(T)) Then
                Throw New Global.System.InvalidOperationException("The window cannot be accessed via My.Windows from the Window constructor.")
            End If
            m_Hashtable.Add(GetType(T), Nothing)
            Try
                Return New T()
            Finally
                ' Removing the key in Finally means a constructor that throws does not leave its
                ' type blocked for later requests.
                m_Hashtable.Remove(GetType(T))
            End Try
        End Function

        <Global.System.Diagnostics.DebuggerHidden()> _
        Private Sub Dispose__Instance__(Of T As Global.System.Windows.Window)(ByRef instance As T)
            ' Clearing the reference means the next request builds a fresh window.
            instance = Nothing
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        <Global.System.Diagnostics.DebuggerHidden()> _
        Public Sub New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Public Overrides Function Equals(o As Object) As Boolean
            Return MyBase.Equals(o)
        End Function

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode()
        End Function

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Public Overrides Function ToString() As String
            Return MyBase.ToString()
        End Function

    End Class

End Module
