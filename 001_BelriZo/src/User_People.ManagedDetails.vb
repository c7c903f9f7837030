' Fills the management panel of the User_People control with the record picked in
' cbb_User_P_Manage. On every selection change the handler switches the UI thread to en-GB
' culture, clears each detail label and zeroes five circular progress bars. It then scans
' BatchProcessor's arrays for the first index whose generated name equals the selected text. That
' single index is used to read every other BatchProcessor array, so one record's fields are tied
' together only by their shared position. The index also feeds a Select Case table of
' StringDecoder strings that picks the title label. Any exception is passed to
' ScoreHelpers.WriteErrorLog and is not shown to the user, so the panel keeps whatever it had been
' given up to that point.
Imports System.Threading
Imports System.Globalization
Imports Microsoft.Win32
Imports Xceed.Wpf.Toolkit
Imports System.Data
Imports MySql.Data.MySqlClient
Imports Ionic.Zip

Partial Public NotInheritable Class User_People
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Runs each time cbb_User_P_Manage raises SelectionChanged, and the sender and event arguments
    ''' are never read. The second parameter is written as [as] because As is a Visual Basic keyword
    ''' and must be bracketed to serve as a name. All work happens on the UI thread that raised the
    ''' event, so the labels and progress bars can be set directly without dispatching.
    ''' </summary>
    Private Sub ShowSelectedDetails(ByVal e As System.Object, ByVal [as] As System.Windows.Controls.SelectionChangedEventArgs) Handles cbb_User_P_Manage.SelectionChanged
        ' The culture is set on the current thread and stays in effect after the handler returns,
        ' so later formatting on this UI thread also uses en-GB. Here it governs how CStr turns
        ' ItemDates into text (day before month) and how the numeric CStr calls below format
        ' decimals. The True argument lets the user's own overrides for en-GB apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)

        ' Index into the BatchProcessor arrays, shared by the search loop and every read of a
        ' matched record.
        Dim i As Integer = 0
        Try
            ' Every display is reset before the search so that a selection with no matching name
            ' leaves an empty panel. Without this reset, the previous record's values would stay
            ' on screen.
            lb_User_P_Manage_email.Content = String.Empty
            lb_User_P_Manage_UserNo.Content = String.Empty
            lb_User_P_Manage_PersonalDetails.Content = String.Empty
            ' The title label is only written inside the Select Case below, so this reset is also
            ' what it shows when the description matches none of the cases.
            lb_User_P_Manage_Title.Content = String.Empty
            lb_User_P_Manage_UserType.Content = String.Empty
            lb_User_P_Manage_Community.Content = String.Empty
            lb_User_P_Manage_CentreDisplay.Content = String.Empty
            ' The five score labels reset to the text "0" rather than to empty, matching the
            ' zeroed progress bars below.
            lb_User_P_Manage_LumenDisp.Content = "0"
            lb_User_P_Manage_NewHabitsDisp.Content = "0"
            lb_User_P_Manage_CareerDisp.Content = "0"
            lb_User_P_Manage_RelDisp.Content = "0"
            lb_User_P_Manage_HealthDisp.Content = "0"
            ' The progress bars are zeroed together with their labels so a failed or unmatched
            ' lookup never shows stale bar values.
            CircularProgressBarManage.Value = 0
            CircularProgressBarManage2.Value = 0
            CircularProgressBarManage3.Value = 0
            CircularProgressBarManage4.Value = 0
            CircularProgressBarManage5.Value = 0

            ' The search always starts from index 0, so when names repeat, the lowest matching
            ' index wins because the loop exits on the first hit.
            i = 0
            ' The bound is inclusive, so up to 251 entries (indices 0 to 250) are checked. Reading
            ' GeneratedNames(i) at each step means that array needs at least as many elements as
            ' the loop visits. An index beyond its end throws, and the Catch below logs the
            ' exception and ends the handler with the panel still reset.
            Do While i <= 250
                ' CStr turns the selected item into a string. If nothing is selected, CStr yields
                ' Nothing, which the Visual Basic = operator compares as an empty string, so only
                ' an empty name entry could then match. Example: if the selection equals
                ' GeneratedNames(3), indices 0, 1 and 2 fall through to the increment and index 3
                ' fills the panel.
                If CStr(Me.cbb_User_P_Manage.SelectedItem) = BatchProcessor.GeneratedNames(i) Then
                    ' The label gets the array entry, which by the test above is the same text as
                    ' the selection.
                    lb_User_P_Manage_email.Content = BatchProcessor.GeneratedNames(i)
                    ' The text is built from three pieces: the item's date converted with CStr
                    ' under the en-GB culture set above, a " , " separator, and the value
                    ' ScoreHelpers.MonthsBetween returns for that date and the literal #1/1/1700#.
                    ' A StringDecoder suffix is appended last. A Visual Basic date literal is
                    ' always read as month/day/year, so #1/1/1700# means 1 January 1700 whatever
                    ' the thread culture.
                    lb_User_P_Manage_UserNo.Content = CStr(BatchProcessor.ItemDates(i)) & " , " & ScoreHelpers.MonthsBetween(BatchProcessor.ItemDates(i), #1/1/1700#) & StringDecoder.GetString(1203249208)
                    ' ItemCodes and ItemDescriptions are read at the same index i, so they belong
                    ' to the matched name only because the arrays share ordering.
                    lb_User_P_Manage_PersonalDetails.Content = BatchProcessor.ItemCodes(i)
                    lb_User_P_Manage_UserType.Content = BatchProcessor.ItemDescriptions(i)
                    ' Select Case compares the description with each Case expression in order and
                    ' runs only the first branch whose value equals it. So every GetString call in
                    ' the earlier Case lines runs again on each selection before a match is found.
                    ' A description that equals none of the cases leaves the title empty from the
                    ' reset above.
                    Select Case BatchProcessor.ItemDescriptions(i)
                        ' This run of cases, through the one ending with 1203349336, all give the
                        ' title the string from StringDecoder.GetString(1203340690). Adding a
                        ' description to this group means adding another Case line that assigns
                        ' the same string.
                        Case StringDecoder.GetString(1203315119) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315032) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349206) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315054) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315059) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349186) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349223) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349238) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203256400) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349242) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349134) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203314996) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315007) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349150) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349155) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349175) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315394) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315330) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349060) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349078) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315411) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349083) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349102) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349033) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349116) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315436) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315443) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349014) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203348995) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349018) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349051) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349468) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349487) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349503) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349391) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349455) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315271) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349395) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203256416) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315280) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349431) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203315299) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349322) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        Case StringDecoder.GetString(1203349336) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340690)
                        ' From here through the case for 1203315552, every branch assigns the
                        ' string from StringDecoder.GetString(1203340685). Because only the first
                        ' equal Case runs, a description value that appears twice is handled by
                        ' whichever line comes first.
                        Case StringDecoder.GetString(1203348521) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348568) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203315202) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348568) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348962) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348977) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203314944) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348871) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348480) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348892) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348898) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348735) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348620) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348555) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348912) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203315216) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348502) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348551) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348806) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203315256) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348811) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203315668) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348843) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348626) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348595) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348516) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348652) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203315615) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203315523) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348769) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348659) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203348590) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        Case StringDecoder.GetString(1203315552) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340685)
                        ' This group, through the case for 1203314787, assigns the string from
                        ' StringDecoder.GetString(1203314424) for each listed description.
                        Case StringDecoder.GetString(1203314854) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314578) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314656) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314218) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314717) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203315166) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314543) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314317) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203315078) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314746) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314908) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314618) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314914) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203256434) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314459) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314323) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203256185) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314834) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314363) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314489) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314484) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203315083) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314781) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203315096) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314181) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314510) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203315181) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314760) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314728) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314336) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314703) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314262) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203315187) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314433) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314812) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203256072) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314572) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314868) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314547) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314931) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314593) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314828) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314356) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314453) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314676) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314613) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314515) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314892) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203315150) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314641) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203256332) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314184) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314292) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        Case StringDecoder.GetString(1203314787) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203314424)
                        ' This group, through the case for 1203316318, assigns the string from
                        ' StringDecoder.GetString(1203315995). For this first branch the tested
                        ' description and the assigned title come from the same GetString number,
                        ' so the title shown is the description itself.
                        Case StringDecoder.GetString(1203315995) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316456) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316011) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316369) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316412) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316323) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316030) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316429) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203256574) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316452) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316365) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316392) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316298) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        Case StringDecoder.GetString(1203316318) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315995)
                        ' A Case with a comma-separated list matches when the description equals
                        ' any entry in the list. This branch and the following ones, through the
                        ' case for 1203315793, assign the string from
                        ' StringDecoder.GetString(1203340776).
                        Case StringDecoder.GetString(1203315758), StringDecoder.GetString(1203341545), StringDecoder.GetString(1203315758) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203311492) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203311582) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315848) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203311587) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203256539) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315927) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315885) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315944) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315900) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315511) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315788) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203311606) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203311497) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203311161) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315490) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203311567) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315829) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315962) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315719) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315464) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315904) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        Case StringDecoder.GetString(1203315793) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203340776)
                        ' This last group, through the case for 1203256527, assigns the string
                        ' from StringDecoder.GetString(1203315770). There is no Case Else, so any
                        ' other description keeps the empty title.
                        Case StringDecoder.GetString(1203316212) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316109) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316182) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316061) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203315973) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316217) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316124) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316198) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316046) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316087) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316153) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203316064) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                        Case StringDecoder.GetString(1203256527) : lb_User_P_Manage_Title.Content = StringDecoder.GetString(1203315770)
                    End Select
                    ' ItemValues and ItemWeights pass through ScoreHelpers.FormatNumber before
                    ' display. Their formatting comes from that helper rather than from CStr.
                    lb_User_P_Manage_Community.Content = ScoreHelpers.FormatNumber(BatchProcessor.ItemValues(i))
                    lb_User_P_Manage_CentreDisplay.Content = ScoreHelpers.FormatNumber(BatchProcessor.ItemWeights(i))
                    ' Each of the five score labels shows CStr of a value from a different
                    ' BatchProcessor array, all at index i, followed by the same StringDecoder
                    ' suffix. For example, a BaseScores entry of 42 shows as "42" with that suffix
                    ' appended. CStr follows the en-GB culture set above, so a fractional value
                    ' uses a point as the decimal separator.
                    lb_User_P_Manage_LumenDisp.Content = CStr(BatchProcessor.BaseScores(i)) & StringDecoder.GetString(1203282612)
                    lb_User_P_Manage_NewHabitsDisp.Content = CStr(BatchProcessor.ItemStock(i)) & StringDecoder.GetString(1203282612)
                    lb_User_P_Manage_CareerDisp.Content = CStr(BatchProcessor.ItemLevels(i)) & StringDecoder.GetString(1203282612)
                    lb_User_P_Manage_RelDisp.Content = CStr(BatchProcessor.ItemFlags(i)) & StringDecoder.GetString(1203282612)
                    lb_User_P_Manage_HealthDisp.Content = CStr(BatchProcessor.ItemRanks(i)) & StringDecoder.GetString(1203282612)

                    ' The progress bars receive the same five raw values used for the labels, in
                    ' the same order: BaseScores, ItemStock, ItemLevels, ItemFlags and ItemRanks.
                    ' Each label and bar pair therefore always reflects one array entry.
                    CircularProgressBarManage.Value = BatchProcessor.BaseScores(i)
                    CircularProgressBarManage2.Value = BatchProcessor.ItemStock(i)
                    CircularProgressBarManage3.Value = BatchProcessor.ItemLevels(i)
                    CircularProgressBarManage4.Value = BatchProcessor.ItemFlags(i)
                    CircularProgressBarManage5.Value = BatchProcessor.ItemRanks(i)
                    ' Leaving the loop here stops the scan at the first matching name. Without
                    ' this line, the loop would never reach the increment for the matched index
                    ' and would never end.
                    Exit Do
                Else
                    ' The index only advances on a mismatch. If no name matches, the loop stops
                    ' once i passes 250, and the panel keeps the reset values.
                    i += 1
                End If
            Loop

        Catch ex As Exception
            ' The log entry combines a fixed error number, the exception message and the full
            ' exception text including its stack trace. This is the only trace of a failure, since
            ' nothing is shown to the user.
            ScoreHelpers.WriteErrorLog("Error #1651862 , " & ex.Message & vbCrLf & " , " & ex.ToString)
            ' Leaving here keeps whatever was already written before the exception. Because the
            ' reset at the top ran first, a failure during the search leaves blank labels and
            ' zeroed bars, while a failure partway through filling a record leaves that record
            ' partly shown.
            Exit Sub
        Finally
            ' This assignment runs whether the search matched, found nothing or raised an
            ' exception, just before the handler returns.
            i = 0
        End Try
    End Sub

End Class
