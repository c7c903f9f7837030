' Declares the controls of this part of a WPF user control and handles two clicks. The promote
' button queues a single promotion request: it checks the selected artist and amount, and stores
' them in RecordBuilder only while no other request is pending. Each outcome shows a message box,
' and any exception is written to the error log. Clicking xZoomUser raises a help request by
' setting RecordStore fields that another part of the program reads.
Imports MySql.Data.MySqlClient
Imports System.Windows
Imports System.Windows.Controls.DataVisualization.Charting

Partial Public NotInheritable Class User_XFactor
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Friend WithEvents fields let Handles clauses in this class bind to their events. This one is
    ''' typed as the containing class itself, so one instance can keep a reference to another.
    ''' </summary>
    Friend WithEvents parentFactor As BelriZo.User_XFactor
    Friend WithEvents Func1 As System.Windows.Controls.Canvas
    Friend WithEvents Func11 As System.Windows.Controls.Canvas
    Friend WithEvents Func12 As System.Windows.Controls.Canvas
    Friend WithEvents label_IQ As System.Windows.Controls.Label
    Friend WithEvents label_x̅ As System.Windows.Controls.Label
    Friend WithEvents xZoom_x̅ As System.Windows.Controls.Image
    Friend WithEvents xBSLableStatic As System.Windows.Controls.Label
    Friend WithEvents Func3 As System.Windows.Controls.Canvas
    Friend WithEvents lCalendarWeek As System.Windows.Controls.Label
    Friend WithEvents xUserPic As System.Windows.Controls.Image
    Friend WithEvents dGeneralInformationWrite As System.Windows.Controls.TextBlock
    Friend WithEvents Func10 As System.Windows.Controls.Canvas
    Friend WithEvents xSizeWrite As System.Windows.Controls.Label
    Friend WithEvents xShow_SinceFunction As System.Windows.Controls.Image
    Friend WithEvents xField_xFunctionLable As System.Windows.Controls.Label
    Friend WithEvents label_Since As System.Windows.Controls.Label
    Friend WithEvents label_Title As System.Windows.Controls.Label
    Friend WithEvents lPreExterior As System.Windows.Controls.Label
    Friend WithEvents lPreStaff As System.Windows.Controls.Label
    Friend WithEvents lPreTeam As System.Windows.Controls.Label
    Friend WithEvents lPrePolitics As System.Windows.Controls.Label
    Friend WithEvents lPreTime As System.Windows.Controls.Label
    Friend WithEvents lPreSupport As System.Windows.Controls.Label
    Friend WithEvents lPreCharisma As System.Windows.Controls.Label
    Friend WithEvents lPreAuthority As System.Windows.Controls.Label
    Friend WithEvents lPreIntelligence As System.Windows.Controls.Label
    Friend WithEvents lPreMotivation As System.Windows.Controls.Label
    Friend WithEvents lPreSpace As System.Windows.Controls.Label
    Friend WithEvents lPreMeditation As System.Windows.Controls.Label
    Friend WithEvents lPreMentality As System.Windows.Controls.Label
    Friend WithEvents lPreCarrier As System.Windows.Controls.Label
    ''' <summary>
    ''' The s-prefixed labels match the lPre labels one to one, from Exterior to Carrier, with
    ''' sAAbitur as the only extra.
    ''' </summary>
    Friend WithEvents sExterior As System.Windows.Controls.Label
    Friend WithEvents sStaff As System.Windows.Controls.Label
    Friend WithEvents sTeam As System.Windows.Controls.Label
    Friend WithEvents sPolitics As System.Windows.Controls.Label
    Friend WithEvents sTime As System.Windows.Controls.Label
    Friend WithEvents sSupport As System.Windows.Controls.Label
    Friend WithEvents sCharisma As System.Windows.Controls.Label
    Friend WithEvents sAuthority As System.Windows.Controls.Label
    Friend WithEvents sIntelligence As System.Windows.Controls.Label
    Friend WithEvents sMotivation As System.Windows.Controls.Label
    Friend WithEvents sSpace As System.Windows.Controls.Label
    Friend WithEvents sMeditation As System.Windows.Controls.Label
    Friend WithEvents sMentality As System.Windows.Controls.Label
    Friend WithEvents sCarrier As System.Windows.Controls.Label
    Friend WithEvents sAAbitur As System.Windows.Controls.Label
    Friend WithEvents Func2 As System.Windows.Controls.Canvas
    Friend WithEvents label_MotivationMailList As System.Windows.Controls.Label
    Friend WithEvents motivationImage As System.Windows.Controls.Image
    Friend WithEvents optionList As System.Windows.Controls.ListBox
    Friend WithEvents label_MothWdtkAboTitle_OpenWindows As System.Windows.Controls.Label
    Friend WithEvents label_MothWdtkAboTitle_Others As System.Windows.Controls.Label
    Friend WithEvents lAMount As System.Windows.Controls.Label
    Friend WithEvents label_xMoth_xAbo_Title_Others As System.Windows.Controls.Label
    Friend WithEvents emptyfield As System.Windows.Controls.Label
    Friend WithEvents xified_IQ As System.Windows.Controls.Label
    Friend WithEvents Func7 As System.Windows.Controls.Canvas
    Friend WithEvents label_x̅_For_Xmin As System.Windows.Controls.Label
    Friend WithEvents trendImage As System.Windows.Controls.Image
    Friend WithEvents xLablex̅_Trend As System.Windows.Controls.Label
    Friend WithEvents xingw_N As System.Windows.Controls.Label
    Friend WithEvents xingw_IQ As System.Windows.Controls.Label
    Friend WithEvents xingw_Xmin As System.Windows.Controls.Label
    Friend WithEvents xingw_x̅ As System.Windows.Controls.Label
    Friend WithEvents xingw_Max As System.Windows.Controls.Label
    Friend WithEvents xingw_Approach As System.Windows.Controls.Label
    Friend WithEvents xingw_Performance As System.Windows.Controls.Label

    Private Sub labelXFactor(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles PromoteArtistButton.Click
        ' The culture is set on the calling thread before the Try block, so the later CLng parsing
        ' of the amount text follows this culture. Both overloads pass useUserOverride as True.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' In Visual Basic, comparing Nothing with String.Empty gives True, so an unset key
            ' also counts as no pending request. The ElseIf below is the exact opposite test, so
            ' one of the two branches always runs.
            If RecordBuilder.PendingKey = String.Empty Then
                If PromoteArtistsCombo.SelectedIndex <> -1 Then
                    ' CLng throws on text that is not numeric, and the Catch below logs that.
                    ' Fractional text is rounded first, so "0.4" becomes 0 and takes the rejection
                    ' branch.
                    If CLng(PromoteAmountUpDown.Text) > 0 Then
                        ' The key is the string form of the selected item. The key and the amount
                        ' are stored only after both checks pass, so a rejected click leaves
                        ' RecordBuilder unchanged.
                        RecordBuilder.PendingKey = CStr(PromoteArtistsCombo.SelectedItem)
                        RecordBuilder.PendingAmount = CLng(PromoteAmountUpDown.Text)
                        ' Confirms that the request was queued. From then on, each click reaches
                        ' the pending-request message until PendingKey is empty again.
                        MsgBox(StringDecoder.GetString(1203266724))
                    Else
                        ' Reached when the amount is zero or negative.
                        MsgBox(StringDecoder.GetString(1203266673))
                    End If
                ElseIf PromoteArtistsCombo.SelectedIndex = -1 Then
                    ' Reached when nothing is selected, which the combo box reports as index -1.
                    MsgBox(StringDecoder.GetString(1203266586))
                End If
            ElseIf RecordBuilder.PendingKey <> String.Empty Then
                ' Refuses a second request while one is pending, so the stored key and amount are
                ' never overwritten.
                MsgBox(StringDecoder.GetString(1203267015))
            End If
        Catch ex As Exception
            ' The log line is a decoded prefix, then the short message, a decoded separator, and
            ' the full exception text with its stack trace. The error is not shown to the user,
            ' and the empty Finally block adds nothing.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Asks the main window for help topic 17, as the key handler does, through the same three
    ''' RecordStore fields. The flag is set last, after the other two values.
    ''' </summary>
    Private Sub xZoomUser_IQ(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles xZoomUser.MouseLeftButtonDown
        RecordStore.CallHelpWindow = 17
        RecordStore.HelpWindowContents = StringDecoder.GetString(1203310482)
        RecordStore.HelpWindowToggle = True
    End Sub

End Class
