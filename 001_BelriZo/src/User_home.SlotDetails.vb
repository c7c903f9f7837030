' Handles clicks on four slot labels of the user home control by showing the chosen entry in a
' rich text detail pane, and clears the session tables after a confirmation box. Each slot pairs a
' visible label holding an entry name with a hidden label holding that entry's index into the
' parallel arrays ItemNames, ItemCodes, ItemStates and ItemNotes. A click checks that the pair
' still agree before anything is shown. The chosen name goes to _selectedEmailId and the subject
' label, and the pane and its canvas shrink when the entry's state flag is set. Controls are
' reached through private getters, and failures are written to the error log instead of being
' raised.
Imports System.Data
Imports Ionic.Zip
Imports MySql.Data.MySqlClient
Imports System.Drawing.Imaging
Imports System.Windows
Imports System.Windows.Documents
Partial Public Class User_home
    Inherits System.Windows.Controls.UserControl

    'Show news
    Private Sub RefreshDetailFromFirstSelector() Handles NewsLabel5.MouseLeftButtonDown
        'Set culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        ' The culture is set on the current UI thread itself, so it stays in effect after this
        ' handler returns and also governs the CType string-to-integer parsing below.
        Try
            ' An empty slot label means nothing is shown there, so the click does nothing and the
            ' pane keeps whatever it showed before.
            If CType(GetNewsLabel5().Content, String) <> String.Empty Then
                ' The hidden item label holds the index as text. CType parses it, and the name at
                ' that index must equal the visible text, so a slot left over from an older list
                ' falls to the clearing branch. A non-numeric index or one outside the arrays
                ' throws and is only logged.
                If CType(GetNewsLabel5().Content, String) = ItemNames(CType(GetNewsItemLabel5().Content, Integer)) Then
                    ' A new FlowDocument with one paragraph replaces the whole pane content rather
                    ' than appending to it.
                    Dim des As New FlowDocument()
                    Dim pr As New Paragraph()
                    pr.Inlines.Add(New Run(ItemCodes(CType(GetNewsItemLabel5().Content, Integer))))
                    des.Blocks.Add(pr)
                    GetDetailTextBox().Document = des
                    GetNewsCheck6().Content = StringDecoder.GetString(1203254509) + ItemNames(CType(GetNewsItemLabel5().Content, Integer))
                    ' Stores the entry name, not its index, as the selection.
                    _selectedEmailId = ItemNames(CType(GetNewsItemLabel5().Content, Integer))

                    ' A set state flag takes 53 units from both the text box (214 to 161) and the
                    ' canvas (226 to 173), so the canvas stays 12 taller than the box in both
                    ' layouts.
                    If ItemStates(CType(GetNewsItemLabel5().Content, Integer)) = True Then
                        GetDetailTextBox().Height = 161
                        GetNewsCheck1().Height = 173

                        ' The second canvas appears only when the flag is set and the note equals
                        ' one fixed StringDecoder string. Every other path hides it, so it never
                        ' stays visible from an earlier click.
                        If ItemNotes(CType(GetNewsItemLabel5().Content, Integer)) = StringDecoder.GetString(1203254525) Then
                            GetNewsCheck2().Visibility = Windows.Visibility.Visible
                        Else
                            GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                        End If
                    Else
                        GetDetailTextBox().Height = 214
                        GetNewsCheck1().Height = 226
                        GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                    End If
                Else
                    ' On a mismatched slot the pane is emptied and the full-height layout
                    ' restored, but _selectedEmailId and the subject label keep their previous
                    ' values.
                    GetDetailTextBox().Document.Blocks.Clear()
                    GetDetailTextBox().Height = 214
                    GetNewsCheck1().Height = 226
                    GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                End If

            End If
        Catch ex As Exception
            ' The log line joins a prefix, the message, a separator and the full exception text.
            ' Nothing is rethrown, so the controls stay as far as the handler got before the
            ' failure.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same logic as the first handler, for the pair NewsLabel6 and NewsItemLabel6. A change to one
    ''' of the four handlers must be copied to the others, or the slots will behave differently.
    ''' </summary>
    Private Sub RefreshDetailFromSecondSelector() Handles NewsLabel6.MouseLeftButtonDown
        'Set culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Try
            If CType(GetNewsLabel6().Content, String) <> String.Empty Then
                If CType(GetNewsLabel6().Content, String) = ItemNames(CType(GetNewsItemLabel6().Content, Integer)) Then
                    Dim des As New FlowDocument()
                    Dim pr As New Paragraph()
                    pr.Inlines.Add(New Run(ItemCodes(CType(GetNewsItemLabel6().Content, Integer))))
                    des.Blocks.Add(pr)
                    GetDetailTextBox().Document = des
                    GetNewsCheck6().Content = StringDecoder.GetString(1203254509) + ItemNames(CType(GetNewsItemLabel6().Content, Integer))
                    _selectedEmailId = ItemNames(CType(GetNewsItemLabel6().Content, Integer))
                    If ItemStates(CType(GetNewsItemLabel6().Content, Integer)) = True Then
                        GetDetailTextBox().Height = 161
                        GetNewsCheck1().Height = 173
                        If ItemNotes(CType(GetNewsItemLabel6().Content, Integer)) = StringDecoder.GetString(1203254525) Then
                            GetNewsCheck2().Visibility = Windows.Visibility.Visible
                        Else
                            GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                        End If
                    Else
                        GetDetailTextBox().Height = 214
                        GetNewsCheck1().Height = 226
                        GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                    End If
                Else
                    GetDetailTextBox().Document.Blocks.Clear()
                    GetDetailTextBox().Height = 214
                    GetNewsCheck1().Height = 226
                    GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Third copy of the slot logic, reading NewsLabel7 and NewsItemLabel7.
    ''' </summary>
    Private Sub RefreshDetailFromThirdSelector() Handles NewsLabel7.MouseLeftButtonDown
        'Set culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Try
            If CType(GetNewsLabel7().Content, String) <> String.Empty Then
                If CType(GetNewsLabel7().Content, String) = ItemNames(CType(GetNewsItemLabel7().Content, Integer)) Then
                    Dim des As New FlowDocument()
                    Dim pr As New Paragraph()
                    pr.Inlines.Add(New Run(ItemCodes(CType(GetNewsItemLabel7().Content, Integer))))
                    des.Blocks.Add(pr)
                    GetDetailTextBox().Document = des
                    GetNewsCheck6().Content = StringDecoder.GetString(1203254509) + ItemNames(CType(GetNewsItemLabel7().Content, Integer))
                    _selectedEmailId = ItemNames(CType(GetNewsItemLabel7().Content, Integer))
                    If ItemStates(CType(GetNewsItemLabel7().Content, Integer)) = True Then
                        GetDetailTextBox().Height = 161
                        GetNewsCheck1().Height = 173
                        If ItemNotes(CType(GetNewsItemLabel7().Content, Integer)) = StringDecoder.GetString(1203254525) Then
                            GetNewsCheck2().Visibility = Windows.Visibility.Visible
                        Else
                            GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                        End If
                    Else
                        GetDetailTextBox().Height = 214
                        GetNewsCheck1().Height = 226
                        GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                    End If
                Else
                    GetDetailTextBox().Document.Blocks.Clear()
                    GetDetailTextBox().Height = 214
                    GetNewsCheck1().Height = 226
                    GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Fourth copy of the slot logic, reading NewsLabel8 and NewsItemLabel8.
    ''' </summary>
    Private Sub RefreshDetailFromFourthSelector() Handles NewsLabel8.MouseLeftButtonDown
        'Set culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Try
            If CType(GetNewsLabel8().Content, String) <> String.Empty Then
                If CType(GetNewsLabel8().Content, String) = ItemNames(CType(GetNewsItemLabel8().Content, Integer)) Then
                    Dim des As New FlowDocument()
                    Dim pr As New Paragraph()
                    pr.Inlines.Add(New Run(ItemCodes(CType(GetNewsItemLabel8().Content, Integer))))
                    des.Blocks.Add(pr)
                    GetDetailTextBox().Document = des
                    GetNewsCheck6().Content = StringDecoder.GetString(1203254509) + ItemNames(CType(GetNewsItemLabel8().Content, Integer))
                    _selectedEmailId = ItemNames(CType(GetNewsItemLabel8().Content, Integer))

                    If ItemStates(CType(GetNewsItemLabel8().Content, Integer)) = True Then
                        GetDetailTextBox().Height = 161
                        GetNewsCheck1().Height = 173
                        If ItemNotes(CType(GetNewsItemLabel8().Content, Integer)) = StringDecoder.GetString(1203254525) Then
                            GetNewsCheck2().Visibility = Windows.Visibility.Visible
                        Else
                            GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                        End If
                    Else
                        GetDetailTextBox().Height = 214
                        GetNewsCheck1().Height = 226
                        GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                    End If
                Else
                    GetDetailTextBox().Document.Blocks.Clear()
                    GetDetailTextBox().Height = 214
                    GetNewsCheck1().Height = 226
                    GetNewsCheck2().Visibility = Windows.Visibility.Hidden
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then clears every session entry except those that have a non-empty
    ''' note and are also marked. Here e is the sender and s the event arguments, and both are
    ''' passed on to RefreshNewsList.
    ''' </summary>
    Private Sub ResetAllOnConfirm(ByVal e As Object, ByVal s As RoutedEventArgs) Handles bDeleteAll.Click
        'Set culture
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        Dim cnt As Integer = 0
        Dim str As String = String.Empty
        Dim response As Microsoft.VisualBasic.MsgBoxResult
        Dim mystyle As Microsoft.VisualBasic.MsgBoxStyle
        Dim url As String = String.Empty
        mystyle = MsgBoxStyle.OkOnly
        response = CType(0, MsgBoxResult)
        Try
            'Clear form

            mystyle = MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2
            ' OkCancel with DefaultButton2 makes Cancel the default, so pressing Enter leaves the
            ' tables untouched. Any answer other than Ok skips the reset.
            response = MsgBox(StringDecoder.GetString(1203254403), mystyle, StringDecoder.GetString(1203254461))

            If response = MsgBoxResult.Ok Then
                ' Indices 0 through 1000 inclusive make 1001 entries, so every session array needs
                ' at least that many elements. An exception partway through is logged and leaves
                ' the earlier entries already cleared.
                For cnt = 0 To 1000
                    ' VB string comparison treats Nothing as empty, so a missing note counts as
                    ' empty, and And evaluates both sides. For example, note "a" with marked True
                    ' is kept, while note "a" unmarked, or an empty note that is marked, is
                    ' cleared.
                    If SessionTables.SessionNotes(cnt) <> String.Empty And SessionTables.SessionMarked(cnt) Then
                    Else

                        ' All eleven parallel arrays are reset at the same index, so no entry is
                        ' left half filled.
                        SessionTables.SessionNotes(cnt) = Nothing
                        SessionTables.SessionExpiries(cnt) = Nothing
                        SessionTables.SessionRoles(cnt) = Nothing
                        SessionTables.SessionScopes(cnt) = Nothing
                        SessionTables.SessionOrigins(cnt) = Nothing
                        SessionTables.SessionFlagged(cnt) = False
                        SessionTables.SessionPinned(cnt) = False
                        SessionTables.SessionLabels(cnt) = Nothing
                        SessionTables.SessionMarked(cnt) = False
                        SessionTables.SessionTitles(cnt) = Nothing
                        SessionTables.SessionPaths(cnt) = Nothing
                    End If
                Next

                ' The subject and pane are cleared before the slots are rebuilt, since the entry
                ' they showed may just have been removed.
                GetNewsCheck6().Content = StringDecoder.GetString(1203254357)
                GetDetailTextBox().Document.Blocks.Clear()
                ' LoadItems(False) is called before the slots are rebuilt, so RefreshItemSlots
                ' sees whatever state it leaves behind.
                LoadItems(False)
                RefreshNewsList(e, s)
            End If


        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally

            cnt = 0
            str = Nothing
            url = Nothing
            mystyle = MsgBoxStyle.OkOnly
            response = CType(0, MsgBoxResult)
        End Try
    End Sub

    ''' <summary>
    ''' The controls that the e-mail pane reads through these getters: the four e-mail slots, the
    ''' text box with its frame and subject line, and the X Factor offer panel.
    ''' </summary>
    Private Function GetNewsLabel5() As System.Windows.Controls.Label
        ' The handlers reach each control only through these getters, so pointing a getter at
        ' another control changes all four handlers at once.
        Return NewsLabel5
    End Function
    Private Function GetNewsLabel6() As System.Windows.Controls.Label
        Return NewsLabel6
    End Function
    Private Function GetNewsLabel7() As System.Windows.Controls.Label
        Return NewsLabel7
    End Function
    Private Function GetNewsLabel8() As System.Windows.Controls.Label
        Return NewsLabel8
    End Function
    Private Function GetNewsItemLabel5() As System.Windows.Controls.Label
        Return NewsItemLabel5
    End Function
    Private Function GetNewsItemLabel6() As System.Windows.Controls.Label
        Return NewsItemLabel6
    End Function
    Private Function GetNewsItemLabel7() As System.Windows.Controls.Label
        Return NewsItemLabel7
    End Function
    Private Function GetNewsItemLabel8() As System.Windows.Controls.Label
        Return NewsItemLabel8
    End Function
    ''' <summary>
    ''' The handlers either replace this box's Document or clear its blocks, and resize it between
    ''' 161 and 214.
    ''' </summary>
    Private Function GetDetailTextBox() As System.Windows.Controls.RichTextBox
        Return txtDisplayEmail
    End Function
    ''' <summary>
    ''' The handlers keep this canvas 12 units taller than the text box in both layouts.
    ''' </summary>
    Private Function GetNewsCheck1() As System.Windows.Controls.Canvas
        Return cEmails
    End Function
    ''' <summary>
    ''' The handlers toggle this canvas between Visible and Hidden. Hidden keeps its layout space,
    ''' so showing it does not move other controls.
    ''' </summary>
    Private Function GetNewsCheck2() As System.Windows.Controls.Canvas
        Return CEmails_XFactorOffer1
    End Function
    Private Function GetNewsCheck6() As System.Windows.Controls.Label
        Return lblEmailSubject
    End Function

    ''' <summary>
    ''' Rebuilds the eight slots after the entries have changed.
    ''' </summary>
    Private Sub RefreshNewsList(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Sender and arguments are ignored. The event-handler signature only lets
        ' ResetAllOnConfirm forward its own arguments.
        RefreshItemSlots()
    End Sub
End Class
