' Handles the submit, reset and refresh buttons of a user control that updates one record and
' reorders a list of tokens. On submit, a record is found by two imported text values in either
' the normal or the admin event table. DataFileImporter.IntValueThree chooses the table and
' IntValueTwo chooses the row. The record's fields are updated and written back as one delimited
' string. A base amount is then posted through BatchProcessor and a deduction is taken from the
' matching balance table; for two of the three status values, an amount is also credited to a
' token. The three status branches share this shape and differ only in which key they write into
' the record and which amount they credit. Each completed submit and each reset sets the same
' refresh pair on RecordStore, and refresh rebuilds ListBoxSlot12 in an order set by
' ScoreHelpers.ComputePremium.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Threading
Imports System.Globalization
Imports System.ComponentModel
Imports System.Text
Imports D = System.Drawing
Imports Xceed.Wpf.Toolkit
Imports MySql.Data.MySqlClient

Partial Public NotInheritable Class User_SingleStart
    Inherits UserControl

#Region "CLASSES"

#End Region

#Region "SETTINGS"

#End Region

#Region "METHODS"

#End Region

#Region "FUNCTIONS"

#End Region

#Region "EVENTS"
    ''' <summary>
    ''' Runs only when ButtonSlot40 has content, StatusText and Category are set, and the first
    ''' balance total covers BaseAmount; otherwise one of two messages is shown and nothing changes.
    ''' A StatusText that matches none of the three decoded values falls through every branch, so
    ''' the click does nothing and shows nothing. Any exception is logged and swallowed, and steps
    ''' already done before it (a rewritten record, a posted transaction, a changed balance) are not
    ''' undone.
    ''' </summary>
    Private Sub OnSubmitClick(sender As Object, e As RoutedEventArgs) Handles SubmitButton.Click

        ' The culture set here stays on the UI thread after this handler returns, so later
        ' formatting on this thread uses it too; it decides how numbers such as the ComputeScore
        ' result become text when they are stored into record fields.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' i doubles as the match flag: after a scan loop it holds the index of the matched record
        ' (0 to 1000), or 1001 when nothing matched.
        Dim i As Integer = 0
        Dim XY() As String = Nothing


        Try
            ' And does not short-circuit, so all three parts are evaluated; a Nothing Content
            ' converts to Nothing, which VB string comparison treats as equal to String.Empty, so
            ' an empty button counts as unset.
            If Not CStr(ButtonSlot40.Content) = String.Empty And Not StatusText = String.Empty And Not Category = String.Empty Then

                ' BaseAmount must not exceed the first entry of BatchProcessor.BalanceTotals; a
                ' zero BaseAmount passes whenever that total is zero or more.
                If BatchProcessor.BalanceTotals(0) >= BaseAmount Then
                    ' First status branch: it marks the matched record and charges the base amount
                    ' and the deduction, but writes no key into the record and credits no token.
                    If StatusText = StringDecoder.GetString(1203284552) Then


                        ' IntValueThree picks the table (1 for Recent_Events, 2 for
                        ' Recent_Events_Admin) and IntValueTwo picks its row; columns 0 to 1000
                        ' are scanned, so the row needs at least 1001 columns or the scan throws
                        ' and the handler only logs.
                        Select Case DataFileImporter.IntValueThree
                            Case 1
                                For i = 0 To 1000
                                    ' Empty cells are skipped rather than ending the scan, so
                                    ' records may sit anywhere in the 1001 columns.
                                    If RecordStore.Recent_Events(DataFileImporter.IntValueTwo, i) <> String.Empty Then
                                        Dim QW As String = RecordStore.Recent_Events(DataFileImporter.IntValueTwo, i)
                                        ' Fields are split on a single caret and indices up to 40
                                        ' are read below, so a record with fewer than 41 fields
                                        ' throws IndexOutOfRangeException, which the Catch logs
                                        ' while the table stays unchanged.
                                        XY = QW.Split("^"c)
                                        ' A record matches when field 0 equals TextValueFour,
                                        ' field 2 equals TextValueThree and field 34 compares
                                        ' equal to False; only the first match in column order is
                                        ' used.
                                        If XY(0) = DataFileImporter.TextValueFour And XY(2) = DataFileImporter.TextValueThree And XY(34) = False Then

                                            ' Field 36 becomes the text True, field 38 the text 0
                                            ' and field 40 the ComputeScore result as text; field
                                            ' 34 keeps its value.
                                            XY(36) = True
                                            XY(38) = 0
                                            XY(40) = ComputeScore()

                                            ' The record is rebuilt only from the even-numbered
                                            ' fields 0 to 40, each followed by the decoded
                                            ' separator, and then Category, CurrentDescription and
                                            ' the text False are appended; fields at odd indices
                                            ' or past 40 are not written back. For example, a
                                            ' 45-field record yields 21 of its fields plus the
                                            ' three appended values.
                                            RecordStore.Recent_Events(DataFileImporter.IntValueTwo, i) = XY(0) & StringDecoder.GetString(1203355583) & XY(2) & StringDecoder.GetString(1203355583) & XY(4) & StringDecoder.GetString(1203355583) & XY(6) & StringDecoder.GetString(1203355583) & XY(8) & StringDecoder.GetString(1203355583) & XY(10) & StringDecoder.GetString(1203355583) & XY(12) & StringDecoder.GetString(1203355583) & XY(14) & StringDecoder.GetString(1203355583) & XY(16) & StringDecoder.GetString(1203355583) & XY(18) & StringDecoder.GetString(1203355583) & XY(20) & StringDecoder.GetString(1203355583) & XY(22) & StringDecoder.GetString(1203355583) & XY(24) & StringDecoder.GetString(1203355583) & XY(26) & StringDecoder.GetString(1203355583) & XY(28) & StringDecoder.GetString(1203355583) & XY(30) & StringDecoder.GetString(1203355583) & XY(32) & StringDecoder.GetString(1203355583) & XY(34) & StringDecoder.GetString(1203355583) & XY(36) & StringDecoder.GetString(1203355583) & XY(38) & StringDecoder.GetString(1203355583) & XY(40) & StringDecoder.GetString(1203355583) & Category & StringDecoder.GetString(1203355583) & CurrentDescription & StringDecoder.GetString(1203355583) & False
                                            ' Exit For leaves i at the matched column, and the
                                            ' check after the Select relies on that to tell a
                                            ' match from no match.
                                            Exit For

                                        End If
                                    End If
                                Next
                            ' Same scan and rewrite as Case 1, applied to the admin table.
                            Case 2
                                For i = 0 To 1000
                                    If RecordStore.Recent_Events_Admin(DataFileImporter.IntValueTwo, i) <> String.Empty Then

                                        Dim QW As String = RecordStore.Recent_Events_Admin(DataFileImporter.IntValueTwo, i)
                                        XY = QW.Split("^"c)
                                        If XY(0) = DataFileImporter.TextValueFour And XY(2) = DataFileImporter.TextValueThree And XY(34) = False Then

                                            XY(36) = True
                                            XY(38) = 0
                                            XY(40) = ComputeScore()

                                            RecordStore.Recent_Events_Admin(DataFileImporter.IntValueTwo, i) = XY(0) & StringDecoder.GetString(1203355583) & XY(2) & StringDecoder.GetString(1203355583) & XY(4) & StringDecoder.GetString(1203355583) & XY(6) & StringDecoder.GetString(1203355583) & XY(8) & StringDecoder.GetString(1203355583) & XY(10) & StringDecoder.GetString(1203355583) & XY(12) & StringDecoder.GetString(1203355583) & XY(14) & StringDecoder.GetString(1203355583) & XY(16) & StringDecoder.GetString(1203355583) & XY(18) & StringDecoder.GetString(1203355583) & XY(20) & StringDecoder.GetString(1203355583) & XY(22) & StringDecoder.GetString(1203355583) & XY(24) & StringDecoder.GetString(1203355583) & XY(26) & StringDecoder.GetString(1203355583) & XY(28) & StringDecoder.GetString(1203355583) & XY(30) & StringDecoder.GetString(1203355583) & XY(32) & StringDecoder.GetString(1203355583) & XY(34) & StringDecoder.GetString(1203355583) & XY(36) & StringDecoder.GetString(1203355583) & XY(38) & StringDecoder.GetString(1203355583) & XY(40) & StringDecoder.GetString(1203355583) & Category & StringDecoder.GetString(1203355583) & CurrentDescription & StringDecoder.GetString(1203355583) & False
                                            Exit For

                                        End If
                                    End If
                                Next
                        End Select
                        ' The loops leave i past 1000 when no record matched, and other IntValueThree values
                        ' scan no table. Nothing was rewritten then, so nothing is charged or shown.
                        If i > 1000 Or (DataFileImporter.IntValueThree <> 1 And DataFileImporter.IntValueThree <> 2) Then Exit Sub

                        ' Posts BaseAmount against the first account code, with a decoded label,
                        ' an empty fourth argument and a note built around TextValueThree; a zero
                        ' or negative BaseAmount posts nothing.
                        If BaseAmount > 0 Then BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203349504), BaseAmount, String.Empty, StringDecoder.GetString(1203260036) & DataFileImporter.TextValueThree & StringDecoder.GetString(1203259334))
                        ' The deduction comes off row IntValueTwo of the balance table that
                        ' matches where the record was found: Money_Active for 1,
                        ' Money_Active_Admin for 2. For example, a balance of 500 with a Deduction
                        ' of 120 leaves 380.
                        If Deduction > 0 Then
                            If DataFileImporter.IntValueThree = 1 Then
                                RecordStore.Money_Active(DataFileImporter.IntValueTwo) = RecordStore.Money_Active(DataFileImporter.IntValueTwo) - Deduction
                            ElseIf DataFileImporter.IntValueThree = 2 Then
                                RecordStore.Money_Active_Admin(DataFileImporter.IntValueTwo) = RecordStore.Money_Active_Admin(DataFileImporter.IntValueTwo) - Deduction
                            End If
                        End If
                        ' The message and the refresh pair come last, so they are reached only
                        ' after the record was rewritten and the charges were applied without an
                        ' exception.
                        MsgBox(StringDecoder.GetString(1203260062))
                        ' RecordStore.refresh and RefreshYN are shared state set by every
                        ' completed branch and by OnResetClick; this handler only sets them and
                        ' never reads or clears them.
                        RecordStore.refresh = StringDecoder.GetString(1203310405)
                        RecordStore.RefreshYN = True
                        Exit Sub

                    ElseIf StatusText = StringDecoder.GetString(1203284573) Then


                        Select Case DataFileImporter.IntValueThree

                            Case 1
                                For i = 0 To 1000
                                    If RecordStore.Recent_Events(DataFileImporter.IntValueTwo, i) <> String.Empty Then
                                        Dim QW As String = RecordStore.Recent_Events(DataFileImporter.IntValueTwo, i)
                                        XY = QW.Split("^"c)
                                        If XY(0) = DataFileImporter.TextValueFour And XY(2) = DataFileImporter.TextValueThree And XY(34) = False Then

                                            ' Field 0 is replaced by TextValueFour joined to
                                            ' PrimaryKey with a decoded separator, so on a later
                                            ' click this record matches by field 0 only if that
                                            ' combined text equals TextValueFour.
                                            XY(0) = DataFileImporter.TextValueFour & StringDecoder.GetString(1203336591) & PrimaryKey
                                            XY(36) = True
                                            ' PrimaryKey is also stored on its own in field 30,
                                            ' one of the even fields that the rebuild writes back.
                                            XY(30) = PrimaryKey
                                            XY(38) = 0
                                            XY(40) = ComputeScore()
                                            RecordStore.Recent_Events(DataFileImporter.IntValueTwo, i) = XY(0) & StringDecoder.GetString(1203355583) & XY(2) & StringDecoder.GetString(1203355583) & XY(4) & StringDecoder.GetString(1203355583) & XY(6) & StringDecoder.GetString(1203355583) & XY(8) & StringDecoder.GetString(1203355583) & XY(10) & StringDecoder.GetString(1203355583) & XY(12) & StringDecoder.GetString(1203355583) & XY(14) & StringDecoder.GetString(1203355583) & XY(16) & StringDecoder.GetString(1203355583) & XY(18) & StringDecoder.GetString(1203355583) & XY(20) & StringDecoder.GetString(1203355583) & XY(22) & StringDecoder.GetString(1203355583) & XY(24) & StringDecoder.GetString(1203355583) & XY(26) & StringDecoder.GetString(1203355583) & XY(28) & StringDecoder.GetString(1203355583) & XY(30) & StringDecoder.GetString(1203355583) & XY(32) & StringDecoder.GetString(1203355583) & XY(34) & StringDecoder.GetString(1203355583) & XY(36) & StringDecoder.GetString(1203355583) & XY(38) & StringDecoder.GetString(1203355583) & XY(40) & StringDecoder.GetString(1203355583) & Category & StringDecoder.GetString(1203355583) & CurrentDescription & StringDecoder.GetString(1203355583) & False
                                            Exit For

                                        End If
                                    End If
                                Next
                            ' Same tagging and rewrite as Case 1 of this branch, on the admin
                            ' table.
                            Case 2
                                For i = 0 To 1000
                                    If RecordStore.Recent_Events_Admin(DataFileImporter.IntValueTwo, i) <> String.Empty Then

                                        Dim QW As String = RecordStore.Recent_Events_Admin(DataFileImporter.IntValueTwo, i)
                                        XY = QW.Split("^"c)
                                        If XY(0) = DataFileImporter.TextValueFour And XY(2) = DataFileImporter.TextValueThree And XY(34) = False Then

                                            XY(0) = DataFileImporter.TextValueFour & StringDecoder.GetString(1203336591) & PrimaryKey
                                            XY(36) = True
                                            XY(30) = PrimaryKey
                                            XY(38) = 0
                                            XY(40) = ComputeScore()
                                            RecordStore.Recent_Events_Admin(DataFileImporter.IntValueTwo, i) = XY(0) & StringDecoder.GetString(1203355583) & XY(2) & StringDecoder.GetString(1203355583) & XY(4) & StringDecoder.GetString(1203355583) & XY(6) & StringDecoder.GetString(1203355583) & XY(8) & StringDecoder.GetString(1203355583) & XY(10) & StringDecoder.GetString(1203355583) & XY(12) & StringDecoder.GetString(1203355583) & XY(14) & StringDecoder.GetString(1203355583) & XY(16) & StringDecoder.GetString(1203355583) & XY(18) & StringDecoder.GetString(1203355583) & XY(20) & StringDecoder.GetString(1203355583) & XY(22) & StringDecoder.GetString(1203355583) & XY(24) & StringDecoder.GetString(1203355583) & XY(26) & StringDecoder.GetString(1203355583) & XY(28) & StringDecoder.GetString(1203355583) & XY(30) & StringDecoder.GetString(1203355583) & XY(32) & StringDecoder.GetString(1203355583) & XY(34) & StringDecoder.GetString(1203355583) & XY(36) & StringDecoder.GetString(1203355583) & XY(38) & StringDecoder.GetString(1203355583) & XY(40) & StringDecoder.GetString(1203355583) & Category & StringDecoder.GetString(1203355583) & CurrentDescription & StringDecoder.GetString(1203355583) & False
                                            Exit For

                                        End If
                                    End If
                                Next
                        End Select
                        ' Same guard as in the first branch: i above 1000 means the scan found
                        ' nothing, so no charge follows.
                        If i > 1000 Or (DataFileImporter.IntValueThree <> 1 And DataFileImporter.IntValueThree <> 2) Then Exit Sub

                        ' The charge and the deduction follow the same rules as in the first
                        ' branch.
                        If BaseAmount > 0 Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203349504), BaseAmount, String.Empty, StringDecoder.GetString(1203260036) & DataFileImporter.TextValueThree & StringDecoder.GetString(1203259334))
                        End If
                        If Deduction > 0 Then
                            If DataFileImporter.IntValueThree = 1 Then
                                RecordStore.Money_Active(DataFileImporter.IntValueTwo) = RecordStore.Money_Active(DataFileImporter.IntValueTwo) - Deduction
                            ElseIf DataFileImporter.IntValueThree = 2 Then
                                RecordStore.Money_Active_Admin(DataFileImporter.IntValueTwo) = RecordStore.Money_Active_Admin(DataFileImporter.IntValueTwo) - Deduction
                            End If
                        End If
                        ' PrimaryAmount goes to the first token whose code, decoded separator and
                        ' name together equal PrimaryKey, the same text form OnRefreshClick uses
                        ' for list entries. It is credited to Money_Active by token position even
                        ' when the record came from the admin table. If no token matches, nothing
                        ' is credited and no message says so.
                        If PrimaryAmount > 0 Then
                            ' Reusing i here does not affect the guard above, which has already
                            ' run; tokens 0 through num_toks inclusive are scanned and empty codes
                            ' are skipped.
                            For i = 0 To RecordStore.num_toks Step 1
                                If RecordStore.TokensCodeArray(i) <> String.Empty Then
                                    If RecordStore.TokensCodeArray(i) & StringDecoder.GetString(1203339491) & RecordStore.TokensNameArray(i) = PrimaryKey Then
                                        RecordStore.Money_Active(i) = RecordStore.Money_Active(i) + PrimaryAmount
                                        Exit For

                                    End If
                                End If
                            Next
                        End If


                        ' A decoded message different from the first branch's, followed by the
                        ' same refresh pair.
                        MsgBox(StringDecoder.GetString(1203260011))
                        RecordStore.refresh = StringDecoder.GetString(1203310405)
                        RecordStore.RefreshYN = True
                        Exit Sub
                    ElseIf StatusText = StringDecoder.GetString(1203284585) Then


                        ' Third status branch: the mirror of the second, using SecondaryKey and
                        ' SecondaryAmount, with the key written to field 28 instead of field 30.
                        Select Case DataFileImporter.IntValueThree

                            Case 1
                                For i = 0 To 1000
                                    If RecordStore.Recent_Events(DataFileImporter.IntValueTwo, i) <> String.Empty Then
                                        Dim QW As String = RecordStore.Recent_Events(DataFileImporter.IntValueTwo, i)
                                        XY = QW.Split("^"c)
                                        If XY(0) = DataFileImporter.TextValueFour And XY(2) = DataFileImporter.TextValueThree And XY(34) = False Then

                                            ' Field 0 becomes TextValueFour joined to
                                            ' SecondaryKey; the separator here is decoded from a
                                            ' different id than the one used with PrimaryKey.
                                            XY(0) = DataFileImporter.TextValueFour & StringDecoder.GetString(1203303863) & SecondaryKey
                                            XY(36) = True
                                            ' SecondaryKey goes to field 28 while PrimaryKey in
                                            ' the second branch goes to field 30, so the two
                                            ' branches tag different fields.
                                            XY(28) = SecondaryKey
                                            XY(38) = 0
                                            XY(40) = ComputeScore()
                                            RecordStore.Recent_Events(DataFileImporter.IntValueTwo, i) = XY(0) & StringDecoder.GetString(1203355583) & XY(2) & StringDecoder.GetString(1203355583) & XY(4) & StringDecoder.GetString(1203355583) & XY(6) & StringDecoder.GetString(1203355583) & XY(8) & StringDecoder.GetString(1203355583) & XY(10) & StringDecoder.GetString(1203355583) & XY(12) & StringDecoder.GetString(1203355583) & XY(14) & StringDecoder.GetString(1203355583) & XY(16) & StringDecoder.GetString(1203355583) & XY(18) & StringDecoder.GetString(1203355583) & XY(20) & StringDecoder.GetString(1203355583) & XY(22) & StringDecoder.GetString(1203355583) & XY(24) & StringDecoder.GetString(1203355583) & XY(26) & StringDecoder.GetString(1203355583) & XY(28) & StringDecoder.GetString(1203355583) & XY(30) & StringDecoder.GetString(1203355583) & XY(32) & StringDecoder.GetString(1203355583) & XY(34) & StringDecoder.GetString(1203355583) & XY(36) & StringDecoder.GetString(1203355583) & XY(38) & StringDecoder.GetString(1203355583) & XY(40) & StringDecoder.GetString(1203355583) & Category & StringDecoder.GetString(1203355583) & CurrentDescription & StringDecoder.GetString(1203355583) & False
                                            Exit For

                                        End If
                                    End If
                                Next
                            ' Admin-table version of the same tagging and rewrite.
                            Case 2
                                For i = 0 To 1000
                                    If RecordStore.Recent_Events_Admin(DataFileImporter.IntValueTwo, i) <> String.Empty Then

                                        Dim QW As String = RecordStore.Recent_Events_Admin(DataFileImporter.IntValueTwo, i)
                                        XY = QW.Split("^"c)
                                        If XY(0) = DataFileImporter.TextValueFour And XY(2) = DataFileImporter.TextValueThree And XY(34) = False Then

                                            XY(0) = DataFileImporter.TextValueFour & StringDecoder.GetString(1203303863) & SecondaryKey
                                            XY(36) = True
                                            XY(28) = SecondaryKey
                                            XY(38) = 0
                                            XY(40) = ComputeScore()
                                            RecordStore.Recent_Events_Admin(DataFileImporter.IntValueTwo, i) = XY(0) & StringDecoder.GetString(1203355583) & XY(2) & StringDecoder.GetString(1203355583) & XY(4) & StringDecoder.GetString(1203355583) & XY(6) & StringDecoder.GetString(1203355583) & XY(8) & StringDecoder.GetString(1203355583) & XY(10) & StringDecoder.GetString(1203355583) & XY(12) & StringDecoder.GetString(1203355583) & XY(14) & StringDecoder.GetString(1203355583) & XY(16) & StringDecoder.GetString(1203355583) & XY(18) & StringDecoder.GetString(1203355583) & XY(20) & StringDecoder.GetString(1203355583) & XY(22) & StringDecoder.GetString(1203355583) & XY(24) & StringDecoder.GetString(1203355583) & XY(26) & StringDecoder.GetString(1203355583) & XY(28) & StringDecoder.GetString(1203355583) & XY(30) & StringDecoder.GetString(1203355583) & XY(32) & StringDecoder.GetString(1203355583) & XY(34) & StringDecoder.GetString(1203355583) & XY(36) & StringDecoder.GetString(1203355583) & XY(38) & StringDecoder.GetString(1203355583) & XY(40) & StringDecoder.GetString(1203355583) & Category & StringDecoder.GetString(1203355583) & CurrentDescription & StringDecoder.GetString(1203355583) & False
                                            Exit For

                                        End If
                                    End If
                                Next
                        End Select
                        ' Same no-match guard as in the other branches.
                        If i > 1000 Or (DataFileImporter.IntValueThree <> 1 And DataFileImporter.IntValueThree <> 2) Then Exit Sub

                        If BaseAmount > 0 Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203349504), BaseAmount, String.Empty, StringDecoder.GetString(1203260036) & DataFileImporter.TextValueThree & StringDecoder.GetString(1203259334))
                        End If
                        If Deduction > 0 Then
                            If DataFileImporter.IntValueThree = 1 Then
                                RecordStore.Money_Active(DataFileImporter.IntValueTwo) = RecordStore.Money_Active(DataFileImporter.IntValueTwo) - Deduction
                            ElseIf DataFileImporter.IntValueThree = 2 Then
                                RecordStore.Money_Active_Admin(DataFileImporter.IntValueTwo) = RecordStore.Money_Active_Admin(DataFileImporter.IntValueTwo) - Deduction
                            End If
                        End If
                        ' SecondaryAmount is credited through the same token lookup as
                        ' PrimaryAmount, again to Money_Active by token position.
                        If SecondaryAmount > 0 Then
                            For i = 0 To RecordStore.num_toks Step 1
                                If RecordStore.TokensCodeArray(i) <> String.Empty Then
                                    If RecordStore.TokensCodeArray(i) & StringDecoder.GetString(1203339491) & RecordStore.TokensNameArray(i) = SecondaryKey Then
                                        RecordStore.Money_Active(i) = RecordStore.Money_Active(i) + SecondaryAmount
                                        Exit For

                                    End If
                                End If
                            Next
                        End If


                        ' Each branch shows its own decoded confirmation before setting the
                        ' refresh pair.
                        MsgBox(StringDecoder.GetString(1203260383))
                        RecordStore.refresh = StringDecoder.GetString(1203310405)
                        RecordStore.RefreshYN = True
                        Exit Sub
                    End If
                Else

                    ' Shown when BaseAmount exceeds BalanceTotals(0); no record or balance has
                    ' been touched at this point.
                    MsgBox(StringDecoder.GetString(1203260337))
                End If

            Else
                ' Shown when any of the three required inputs is empty.
                MsgBox(StringDecoder.GetString(1203260265))
            End If

        Catch ex As Exception
            ' The log entry joins a decoded prefix, the exception message, a decoded separator and
            ' the full exception text; the user sees no message for a failure.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            ' Runs on every exit, including the Exit Sub returns inside the Try.
            i = 0
            XY = Nothing
        End Try


    End Sub
    ''' <summary>
    ''' Sets only the shared refresh pair, exactly as a completed submit does, without touching any
    ''' record or balance.
    ''' </summary>
    Private Sub OnResetClick(sender As Object, e As RoutedEventArgs) Handles ResetButton.Click
        RecordStore.refresh = StringDecoder.GetString(1203310405)
        RecordStore.RefreshYN = True
    End Sub

    ''' <summary>
    ''' Rebuilds ListBoxSlot12: each entry is matched to a token and given a premium from
    ''' ScoreHelpers.ComputePremium, and the list is refilled in premium order without entries whose
    ''' premium is not positive. Several controls are reset first.
    ''' </summary>
    Private Sub OnRefreshClick(sender As Object, e As RoutedEventArgs) Handles RefreshButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' i walks the tokens, k walks the list entries and n finds the next free slot in the
        ' parallel arrays.
        Dim i, k, n As Integer


        ' a holds four join option values of one token, and b holds four decoded labels that move
        ' with them when a is sorted.
        Dim a(3) As Integer
        Dim b(3) As String

        ' as1 orders the join options and as2 orders the premiums; both are
        ' LegacyRecordTables.ReverseCaseInsensitiveComparer instances.
        Dim as1 As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim as2 As New LegacyRecordTables.ReverseCaseInsensitiveComparer

        ' Parallel arrays with 3001 slots each; slot n of every array describes the same list
        ' entry, and an empty items slot marks it as free.
        Dim items(3000) As String
        Dim joinOptions(3000) As Integer
        Dim joinEntries(3000) As Integer
        Dim joinTeams(3000) As Integer
        Dim joinKnockouts(3000) As Integer
        Dim joinAddOns(3000) As Integer
        Dim premiumValues(3000) As Long
        Try
            ' The controls are reset before the rebuild starts, so they stay reset even if the
            ' rebuild throws.
            KR_EVENT_LIST.Content = String.Empty
            ProgressBarSlot20.Value = 0
            ProgressBarSlot32.Value = 0
            ProgressBarSlot25.Value = 0
            KR_ENTRY.Value = 0
            GetButtonSlot02.Content = StringDecoder.GetString(1203303276)
            GetButtonSlot11.Content = StringDecoder.GetString(1203303276)
            GetButtonSlot06.Content = StringDecoder.GetString(1203303276)
            BUTTON_REBUY.Content = StringDecoder.GetString(1203303276)
            BUTTON_TEAM.Content = String.Empty

            ' Each list entry is looked up by the text form code, decoded separator, name; only
            ' the first token with that text is used, and an entry that matches no token gets no
            ' slot and so is missing from the rebuilt list.
            For k = 0 To ListBoxSlot12.Items.Count - 1 'TÄSSÄ SUORITETAAN TAPAHTUMALISTAN LAJITTELU
                For i = 0 To RecordStore.num_toks
                    If Not RecordStore.TokensCodeArray(i) = String.Empty And ListBoxSlot12.Items(k).ToString() = RecordStore.TokensCodeArray(i) & StringDecoder.GetString(1203339491) & RecordStore.TokensNameArray(i) Then
                        n = 0
                        ' Finds the lowest empty slot; slots fill in order, so entries land in
                        ' slots 0, 1, 2 in list order. If more than 3001 entries match, the loop
                        ' runs out and the extra entry is skipped.
                        Do
                            If items(n) = String.Empty Then

                                items(n) = RecordStore.TokensCodeArray(i) & StringDecoder.GetString(1203339491) & RecordStore.TokensNameArray(i)
                                joinOptions(n) = RecordStore.Join_Option(i)
                                joinEntries(n) = RecordStore.Join_Option_entry(i)
                                joinTeams(n) = RecordStore.Join_Option_team(i)
                                joinKnockouts(n) = RecordStore.Join_Option_knockout(i)
                                joinAddOns(n) = RecordStore.Join_Option_add_on(i)

                                ' Only four of the five join values go into a; the add-on value is
                                ' copied to joinAddOns but takes no part in the sort.
                                a(0) = RecordStore.Join_Option(i)
                                a(1) = RecordStore.Join_Option_entry(i)
                                a(2) = RecordStore.Join_Option_team(i)
                                a(3) = RecordStore.Join_Option_knockout(i)

                                b(0) = StringDecoder.GetString(1203340776)
                                b(1) = StringDecoder.GetString(1203340676)
                                b(2) = StringDecoder.GetString(1203340685)
                                b(3) = StringDecoder.GetString(1203340690)

                                ' Sorts a using as1 and moves b in step, so b(j) still belongs to
                                ' the value now at a(j); afterwards a(0) is whatever value as1
                                ' orders first.
                                Array.Sort(a, b, as1)

                                ' The premium comes from the token index and that first-ordered
                                ' join value. For example, a token at index 7 with options 3, 0,
                                ' 5, 1 passes 7 and whichever of those as1 sorts to position 0.
                                premiumValues(n) = ScoreHelpers.ComputePremium(i, a(0))

                                ' Exit For leaves the For i loop, so the Exit For below runs only
                                ' when no free slot was found; either way the token search for
                                ' this entry ends.
                                Exit For
                            End If
                            n = n + 1
                        Loop Until n > 3000
                        Exit For
                    End If
                Next
            Next

            ' Array.Sort moves each items entry together with its premiumValues key, and unused slots
            ' take part with key 0. The sort is not stable, so entries with equal premiums may
            ' come out in any order.
            Array.Sort(premiumValues, items, as2)


            ' The list is cleared only after every premium is computed, so an exception before
            ' this point leaves the old list intact.
            ListBoxSlot12.Items.Clear()
            ' Walking down from index 3000 adds entries in the reverse of the order as2 produced,
            ' skipping slots whose premium is 0 or less, including every unused slot. For example,
            ' premiums 40, 0 and 15 for entries A, B and C give a list of only A and C, in
            ' reversed as2 order.
            For i = 3000 To 0 Step -1
                If premiumValues(i) > 0 And Not items(i) = String.Empty Then
                    ListBoxSlot12.Items.Add(items(i))
                End If
            Next

            Exit Sub

        Catch ex As Exception
            ' Errors are logged under a decoded prefix different from the submit handler's and
            ' otherwise ignored; a failure while adding items can leave the list partly filled.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
            Exit Sub
        Finally
            ' Clears all locals on every exit path, including the Exit Sub inside the Try.
            i = 0
            k = 0
            n = 0
            a = Nothing
            b = Nothing
            as1 = Nothing
            as2 = Nothing
            items = Nothing
            joinOptions = Nothing
            joinEntries = Nothing
            joinTeams = Nothing
            joinKnockouts = Nothing
            joinAddOns = Nothing
            premiumValues = Nothing
        End Try
    End Sub

#End Region
End Class
